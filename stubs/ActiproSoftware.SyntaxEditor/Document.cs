// Stand-in for ActiproSoftware.SyntaxEditor: the document, kept in a WinForms RichTextBox: text, lines, undo, indicators, outlining state, lexing, highlighting, HTML/RTF export.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Text;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace ActiproSoftware.SyntaxEditor
{
	/// <summary>
	/// Holds the text with "\n" line ends. After each change it records an undo entry that stores
	/// the whole previous text. Half a second after the last edit or resize, it relexes the whole
	/// text with one regular expression. Several members below ignore some of their arguments or do
	/// nothing.
	/// </summary>
	public enum LineEndStyle { Native }
	public enum HtmlExportType { InlineSpans }

	public class Document
	{
		internal RichTextBox Box = new RichTextBox();
		internal event EventHandler TextChanged;
		internal event SyntaxLanguageEventHandler LanguageLoading;
		internal List<Indicator> IndicatorList = new List<Indicator>();
		SyntaxLanguage language;
		string last = "";
		bool busy;
		Timer timer = new Timer();
		public bool Modified, AutoCaseCorrectEnabled, LineModificationMarkingEnabled;
		public CharacterCasing AutoCharacterCasing;
		public Color LineModificationMarkingColor = Color.Yellow;
		public UndoRedo UndoRedo = new UndoRedo();
		public IndicatorCollection Indicators;
		public DocumentLineCollection Lines;
		public Outlining Outlining = new Outlining();
		public TokenCollection Tokens = new TokenCollection();

		public Document()
		{
			Box.HideSelection = false;
			Box.AcceptsTab = true;
			Box.DetectUrls = false;
			Box.TextChanged += delegate { if (!busy) Changed(); };
			Box.VisibleChanged += delegate { if (Box.Visible) Reparse(); };
			Box.SizeChanged += delegate { timer.Stop(); timer.Start(); };
			timer.Interval = 500;
			timer.Tick += delegate { if (AutoCaseCorrectEnabled) CaseCorrectText(1, Lines.Count); Reparse(); };
			UndoRedo.Document = this;
			Indicators = new IndicatorCollection(this, -1);
			Lines = new DocumentLineCollection(this);
		}

		public string Text
		{
			get { return Box.Text; }
			set { SetText(value); Changed(); Reparse(); }
		}

		public int Length { get { return Box.TextLength; } }

		public SyntaxLanguage Language
		{
			get { return language; }
			set { language = value; Reparse(); }
		}

		void SetText(string text)
		{
			busy = true;
			Box.Select(0, 0);
			Box.Text = text.Replace("\r\n", "\n").Replace('\r', '\n');
			busy = false;
		}

		void Changed()
		{
			string text = Box.Text;
			if (text == last) return;
			UndoRedo.Record(text.Length > last.Length ? "Insert" : text.Length < last.Length ? "Delete" : "Replace", last);
			Edited();
		}

		void Edited()
		{
			last = Box.Text;
			Modified = true;
			if (TextChanged != null) TextChanged(this, EventArgs.Empty);
			Repaint();
			timer.Stop();
			timer.Start();
		}

		internal void Restore(string text)
		{
			int i = 0;
			while (i < text.Length && i < last.Length && text[i] == last[i]) i++;
			SetText(text);
			Box.Select(i, 0);
			Edited();
			Reparse();
		}

		public void LoadFile(string path)
		{
			SetText(File.ReadAllText(path));
			last = Box.Text;
			Modified = false;
			UndoRedo.UndoStack.Clear();
			UndoRedo.RedoStack.Clear();
			Reparse();
		}

		public void SaveFile(string path, LineEndStyle style)
		{
			File.WriteAllText(path, GetText(style));
			Modified = false;
		}

		internal void Repaint() { if (Box.Parent != null) Box.Parent.Invalidate(); }

		/// <summary>
		/// The style argument is ignored here: every "\n" becomes Environment.NewLine, whereas the
		/// library writes the line ends the style asks for.
		/// </summary>
		public string GetText(LineEndStyle style) { return Box.Text.Replace("\n", Environment.NewLine); }

		public string GetSubstring(int offset, int length) { return Box.Text.Substring(offset, length); }

		/// <summary>
		/// encryptionKey is not read here, so only the plain format that SyntaxLanguage.LoadFromXml
		/// parses can be loaded, while the library uses the key to decrypt encrypted definitions.
		/// </summary>
		public void LoadLanguageFromXml(string path, int encryptionKey)
		{
			SyntaxLanguage l = SyntaxLanguage.LoadFromXml(path, SyntaxLanguageLoaderFlags.None);
			if (LanguageLoading != null) LanguageLoading(this, new SyntaxLanguageEventArgs(l));
			Language = l;
		}

		/// <summary>
		/// Writes back the XML exactly as it was loaded and ignores encryptionKey, so later changes
		/// to the language object never reach the file, unlike the library, which writes out the
		/// language itself.
		/// </summary>
		public void SaveLanguageToXml(string path, int encryptionKey) { language.Xml.Save(path); }

		// Lexes the text with the language's default state (child states' scopes, then its pattern groups, then
		// plain words) and colours the box through RTF once it shows, and again after a resize (Mono misplaces runs otherwise).
		public void Reparse()
		{
			timer.Stop();
			Tokens.Clear();
			Lex(Box.Text);
			if (!Box.Visible) return;
			busy = true;
			int start = Box.SelectionStart, length = Box.SelectionLength;
			Box.Rtf = ToRtf(Box.Font, 0, Box.TextLength);
			Box.Select(start, length);
			busy = false;
		}

		void Lex(string text)
		{
			LexicalState state = language == null ? new LexicalState("DefaultState") : language.DefaultLexicalState;
			List<object> parts = new List<object>();
			StringBuilder p = new StringBuilder();
			foreach (LexicalState child in state.ChildLexicalStates)
				foreach (LexicalScope scope in child.LexicalScopes)
				{
					p.Append("(?<g" + parts.Count + ">" + scope.StartLexicalPatternGroup.Pattern + ")|");
					parts.Add(child);
				}
			foreach (LexicalPatternGroup g in state.LexicalPatternGroups)
			{
				p.Append("(?<g" + parts.Count + ">" + g.Pattern + ")|");
				parts.Add(g);
			}
			RegexOptions options = language == null ? RegexOptions.Multiline : language.Options;
			Regex regex = new Regex(p + @"\w+", options);
			Match m = regex.Match(text);
			while (m.Success)
			{
				int i = 0, end = m.Index + m.Length;
				while (i < parts.Count && !m.Groups["g" + i].Success) i++;
				Token t = new Token(language, state, "WordToken", null, m.Index);
				if (i < parts.Count && parts[i] is LexicalState)
				{
					t.LexicalState = (LexicalState)parts[i];
					t.Key = t.LexicalState.DefaultTokenKey ?? t.LexicalState.Key;
					t.Style = t.LexicalState.DefaultHighlightingStyle;
					Match e = new Regex(t.LexicalState.LexicalScopes[0].EndLexicalPatternGroup.Pattern, options).Match(text, end);
					end = e.Success ? e.Index + e.Length : text.Length;
				}
				else if (i < parts.Count)
				{
					LexicalPatternGroup g = (LexicalPatternGroup)parts[i];
					t.Key = g.TokenKey;
					t.Style = g.Style;
					if (g.Words != null) t.Word = Array.Find(g.Words, w => String.Compare(w, m.Value, true) == 0);
				}
				end = Math.Max(end, m.Index + 1);
				t.Text = text.Substring(m.Index, Math.Min(end, text.Length) - m.Index);
				t.Length = t.Text.Length;
				Tokens.Add(t);
				m = end > text.Length ? Match.Empty : regex.Match(text, end);
			}
		}

		public void CaseCorrectText(int firstLine, int lastLine)
		{
			int start = LineStart(firstLine - 1), end = lastLine < Lines.Count ? LineStart(lastLine) : Length, caret = Box.SelectionStart;
			StringBuilder b = new StringBuilder(Box.Text);
			foreach (Token t in Tokens)
				if (t.Word != null && t.StartOffset >= start && t.StartOffset < end && (!timer.Enabled || caret < t.StartOffset || caret > t.StartOffset + t.Length))
				{
					string word = AutoCharacterCasing == CharacterCasing.Upper ? t.Word.ToUpper() : AutoCharacterCasing == CharacterCasing.Lower ? t.Word.ToLower() : t.Word;
					b.Remove(t.StartOffset, t.Length).Insert(t.StartOffset, word);
				}
			int length = Box.SelectionLength;
			if (b.ToString() != Box.Text) Text = b.ToString();
			Box.Select(caret, length);
		}

		/// <summary>
		/// Empty: this stub keeps no line-modification marks, and LineModificationMarkingEnabled
		/// and LineModificationMarkingColor are read nowhere in it, whereas the library recolours
		/// its marks.
		/// </summary>
		public void ChangeLineModificationMarkColor(Color oldColor, Color newColor) { }

		public void SaveFileAsRtf(string path, Font font, LineEndStyle style) { File.WriteAllText(path, ToRtf(font, 0, Length)); }

		public string GetSubstringAsRtf(Font font, int offset, int length, LineEndStyle style) { return ToRtf(font, offset, length); }

		string ToRtf(Font font, int start, int length)
		{
			string text = Box.Text;
			List<Color> colors = new List<Color>();
			StringBuilder b = new StringBuilder();
			int pos = start, end = start + length;
			foreach (Token t in Tokens)
			{
				if (t.Style == null || t.StartOffset + t.Length <= pos || t.StartOffset >= end) continue;
				int te = Math.Min(t.StartOffset + t.Length, end);
				RtfText(b, text, pos, t.StartOffset - pos);
				HighlightingStyle s = t.Style;
				b.Append("{");
				if (!s.ForeColor.IsEmpty) b.Append(@"\cf" + ColorIndex(colors, s.ForeColor));
				if (!s.BackColor.IsEmpty) b.Append(@"\highlight" + ColorIndex(colors, s.BackColor));
				b.Append((s.Bold ? @"\b" : "") + (s.Italic ? @"\i" : "") + (s.Underline ? @"\ul" : "") + " ");
				RtfText(b, text, Math.Max(t.StartOffset, pos), te - Math.Max(t.StartOffset, pos));
				b.Append("}");
				pos = te;
			}
			RtfText(b, text, pos, end - pos);
			StringBuilder table = new StringBuilder();
			foreach (Color c in colors) table.Append(@"\red" + c.R + @"\green" + c.G + @"\blue" + c.B + ";");
			return @"{\rtf1\ansi\deff0{\fonttbl{\f0 " + font.Name + @";}}{\colortbl ;" + table + @"}\f0\fs" + (int)(font.SizeInPoints * 2) + " " + b + "}";
		}

		static int ColorIndex(List<Color> colors, Color c)
		{
			if (!colors.Contains(c)) colors.Add(c);
			return colors.IndexOf(c) + 1;
		}

		static void RtfText(StringBuilder b, string text, int start, int length)
		{
			for (int i = start; i < start + length; i++)
			{
				char c = text[i];
				if (c == '\\' || c == '{' || c == '}') b.Append('\\').Append(c);
				else if (c == '\n') b.Append("\\par\n");
				else if (c == '\t') b.Append("\\tab ");
				else if (c > 127) b.Append("\\u" + (short)c + "?");
				else b.Append(c);
			}
		}

		public void SaveFileAsHtml(string path, HtmlExportType type, LineEndStyle style)
		{
			string text = Box.Text;
			StringBuilder b = new StringBuilder("<html>\n<head>\n<title>" + Html(Path.GetFileName(path)) + "</title>\n</head>\n<body>\n<pre style=\"font-family: " + Box.Font.Name + "\">");
			int pos = 0;
			foreach (Token t in Tokens)
			{
				if (t.Style == null) continue;
				HighlightingStyle s = t.Style;
				b.Append(Html(text.Substring(pos, t.StartOffset - pos)) + "<span style=\"");
				if (!s.ForeColor.IsEmpty) b.Append("color: " + ColorTranslator.ToHtml(s.ForeColor) + "; ");
				if (!s.BackColor.IsEmpty) b.Append("background-color: " + ColorTranslator.ToHtml(s.BackColor) + "; ");
				b.Append((s.Bold ? "font-weight: bold; " : "") + (s.Italic ? "font-style: italic; " : "") + (s.Underline ? "text-decoration: underline; " : ""));
				b.Append("\">" + Html(t.Text) + "</span>");
				pos = t.StartOffset + t.Length;
			}
			b.Append(Html(text.Substring(pos)) + "</pre>\n</body>\n</html>\n");
			File.WriteAllText(path, b.ToString().Replace("\n", Environment.NewLine));
		}

		static string Html(string s) { return s.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;"); }

		/// <summary>
		/// Lex makes tokens only for pattern matches and words. An offset in whitespace or
		/// punctuation therefore lies in no token, and CurrentToken is null, whereas the library's
		/// tokens cover every offset of the text.
		/// </summary>
		public TextStream GetTextStream(int offset) { return new TextStream(Tokens.GetTokenAtOffset(offset)); }

		public TokenStream GetTokenStream(int index) { return new TokenStream(Tokens, index); }

		internal int LineStart(int line)
		{
			int offset = 0;
			for (int i = 0; i < line && offset >= 0; i++) offset = Box.Text.IndexOf('\n', offset) + 1;
			return offset;
		}

		internal Position PositionOf(int offset)
		{
			string text = Box.Text.Substring(0, offset);
			Position p = new Position();
			p.Line = text.Split('\n').Length - 1;
			p.Character = offset - text.LastIndexOf('\n') - 1;
			return p;
		}
	}

	public class Position
	{
		public int Line, Character;
	}

	public class UndoStack : List<string[]>
	{
		public string GetName(int index) { return this[Count - 1 - index][0]; }
	}

	public class UndoRedo
	{
		internal Document Document;
		public UndoStack UndoStack = new UndoStack(), RedoStack = new UndoStack();

		internal void Record(string name, string text)
		{
			UndoStack.Add(new string[] { name, text });
			if (UndoStack.Count > 100) UndoStack.RemoveAt(0);
			RedoStack.Clear();
		}

		public void Undo() { Move(UndoStack, RedoStack); }

		public void Redo() { Move(RedoStack, UndoStack); }

		void Move(UndoStack from, UndoStack to)
		{
			if (from.Count == 0) return;
			string[] e = from[from.Count - 1];
			from.RemoveAt(from.Count - 1);
			to.Add(new string[] { e[0], Document.Text });
			Document.Restore(e[1]);
		}
	}

	public class DocumentLineCollection
	{
		Document document;

		internal DocumentLineCollection(Document document) { this.document = document; }

		public int Count { get { return document.Text.Split('\n').Length; } }

		public DocumentLine this[int index] { get { return new DocumentLine(document, index); } }
	}

	public class DocumentLine
	{
		Document document;
		int index;

		internal DocumentLine(Document document, int index) { this.document = document; this.index = index; }

		public int StartOffset { get { return document.LineStart(index); } }

		public IndicatorCollection Indicators { get { return new IndicatorCollection(document, index); } }
	}

	public class Indicator
	{
		public string Name;
		public int Line, Offset, Length;
		protected Document Document;

		public Indicator(string name) { Name = name; }

		internal void Attach(Document document)
		{
			Document = document;
			document.IndicatorList.Add(this);
			document.Repaint();
		}
	}

	public class BookmarkIndicator : Indicator
	{
		public const string DefaultName = "Bookmark";

		public BookmarkIndicator() : base(DefaultName) { }
	}

	public class BreakpointIndicator : Indicator
	{
		public const string DefaultName = "Breakpoint";

		public BreakpointIndicator() : base(DefaultName) { }
	}

	// The document's indicators (line -1), or those on one line.
	public class IndicatorCollection
	{
		Document document;
		int line;

		internal IndicatorCollection(Document document, int line) { this.document = document; this.line = line; }

		public void Add(Indicator indicator, int line)
		{
			indicator.Line = line;
			indicator.Offset = document.LineStart(line);
			indicator.Attach(document);
		}

		public void Add(Indicator indicator, int offset, int length)
		{
			indicator.Line = document.PositionOf(offset).Line;
			indicator.Offset = offset;
			indicator.Length = length;
			indicator.Attach(document);
		}

		public bool Contains(string name) { return document.IndicatorList.Exists(i => Matches(i, name)); }

		public void Clear(string name)
		{
			document.IndicatorList.RemoveAll(i => Matches(i, name));
			document.Repaint();
		}

		public void Clear() { Clear(null); }

		bool Matches(Indicator i, string name) { return (name == null || i.Name == name) && (line < 0 || i.Line == line); }
	}

	public enum OutliningMode { None, Manual, Automatic }

	public class Outlining
	{
		public OutliningMode Mode;
		public OutliningNode RootNode = new OutliningNode();

		public void Clear() { RootNode.Clear(); }

		public void Remove(OutliningNode node, bool keepChildren) { RootNode.RemoveNode(node, keepChildren); }
	}

	public class OutliningNode : List<OutliningNode>
	{
		public int StartOffset, EndOffset;
		public bool Expanded = true;

		public OutliningNode FindNodeRecursive(int offset)
		{
			foreach (OutliningNode n in this)
				if (offset >= n.StartOffset && offset <= n.EndOffset) return n.FindNodeRecursive(offset) ?? n;
			return null;
		}

		public void CollapseDescendants() { foreach (OutliningNode n in this) { n.Expanded = false; n.CollapseDescendants(); } }

		public void ExpandDescendants() { foreach (OutliningNode n in this) { n.Expanded = true; n.ExpandDescendants(); } }

		public void ToggleExpansion() { Expanded = !Expanded; }

		internal bool RemoveNode(OutliningNode node, bool keepChildren)
		{
			if (Remove(node))
			{
				if (keepChildren) AddRange(node);
				return true;
			}
			return Exists(n => n.RemoveNode(node, keepChildren));
		}
	}

	[Flags]
	public enum LexicalParseFlags { BeginsHierarchy = 1, EndsHierarchy = 2 }

	public class Token
	{
		public SyntaxLanguage Language;
		public LexicalState LexicalState;
		public string Key, Text;
		public int StartOffset, Length, NestingDepth;
		internal HighlightingStyle Style;
		internal string Word;

		internal Token(SyntaxLanguage language, LexicalState state, string key, HighlightingStyle style, int startOffset)
		{
			Language = language; LexicalState = state; Key = key; Style = style; StartOffset = startOffset;
		}

		public bool IsEndOfDocument { get { return Length == 0; } }

		/// <summary>
		/// Always false here, so no token begins or ends a hierarchy, whereas in the library this
		/// is true for tokens that carry the flag.
		/// </summary>
		public bool HasFlag(LexicalParseFlags flag) { return false; }
	}

	public class TokenCollection : List<Token>
	{
		public int IndexOf(int offset) { return FindIndex(t => offset >= t.StartOffset && offset < t.StartOffset + t.Length); }

		public Token GetTokenAtOffset(int offset) { int i = IndexOf(offset); return i < 0 ? null : this[i]; }
	}

	public class TextStream
	{
		public Token CurrentToken;

		internal TextStream(Token token) { CurrentToken = token; }
	}

	public class TokenStream
	{
		TokenCollection tokens;
		public int Position;

		internal TokenStream(TokenCollection tokens, int position) { this.tokens = tokens; Position = position; }

		public Token ReadReverse() { return tokens[--Position]; }
	}
}
