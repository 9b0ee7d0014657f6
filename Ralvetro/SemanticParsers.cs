using ActiproSoftware.SyntaxEditor;

namespace Ralvetro
{
	// The semantic parsers TextForm attaches to a language as it loads. The stand-in editor's
	// lexer colours the text by itself and keeps outlining as plain state, so they add nothing.
	public class SemanticCSharpParser : ISemanticParser { }
	public class SemanticCssParser : ISemanticParser { }
	public class SemanticHtmlParser : ISemanticParser { }
	public class SemanticSqlParser : ISemanticParser { }
	public class SemanticVBDotNetParser : ISemanticParser { }
}
