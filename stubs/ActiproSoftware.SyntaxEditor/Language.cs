// Stand-in for ActiproSoftware.SyntaxEditor: languages (styles, lexical states, pattern groups), read from its own plain XML format (see LoadFromXml).
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Text.RegularExpressions;
using System.Xml;

namespace ActiproSoftware.SyntaxEditor
{
	/// <summary>
	/// SyntaxLanguage.LoadFromXml builds one default lexical state and gives every element its own
	/// style. Each Span element becomes a child state with a start and end regular-expression
	/// scope, and each other element becomes an explicit word group. Document.Lex then joins these
	/// patterns into a single regular expression.
	/// </summary>
	public class Keyed
	{
		public string Key;
	}

	public class KeyedList<T> : List<T> where T : Keyed
	{
		public T this[string key] { get { return Find(x => x.Key == key); } }
	}

	public class HighlightingStyle : Keyed
	{
		public string Name { get; set; }
		public Color ForeColor { get; set; }
		public Color BackColor { get; set; }
		public bool Bold { get; set; }
		public bool Italic { get; set; }
		public bool Underline { get; set; }

		public HighlightingStyle(string key, string name, Color foreColor, Color backColor, bool bold, bool italic, bool underline)
		{
			Key = key; Name = name; ForeColor = foreColor; BackColor = backColor; Bold = bold; Italic = italic; Underline = underline;
		}
	}

	public enum LexicalPatternType { Explicit, RegularExpression, Sequence }

	public class LexicalPatternGroup
	{
		public string TokenKey;
		public HighlightingStyle Style;
		internal string Pattern;
		internal string[] Words;

		public LexicalPatternGroup(LexicalPatternType type, string tokenKey, HighlightingStyle style, params string[] patterns)
		{
			TokenKey = tokenKey; Style = style;
			string[] p = new string[patterns.Length];
			for (int i = 0; i < p.Length; i++)
			{
				string s = patterns[i];
				if (type == LexicalPatternType.RegularExpression) p[i] = s.Replace("{LineTerminatorMacro}", @"\n");
				else p[i] = (Char.IsLetterOrDigit(s[0]) ? @"\b" : "") + Regex.Escape(s) + (Char.IsLetterOrDigit(s[s.Length - 1]) ? @"\b" : "");
			}
			if (type == LexicalPatternType.Explicit) Words = patterns;
			Pattern = "(?:" + String.Join(type == LexicalPatternType.Sequence ? @"\s*" : "|", p) + ")";
		}
	}

	public class LexicalScope
	{
		public LexicalPatternGroup StartLexicalPatternGroup, EndLexicalPatternGroup;
		public LexicalScopeLexicalStateTransition LexicalStateTransition;
	}

	public class LexicalScopeLexicalStateTransition
	{
		public LexicalState LexicalState;
		public LexicalPatternGroup PatternGroup;

		public LexicalScopeLexicalStateTransition(LexicalState lexicalState, LexicalPatternGroup patternGroup)
		{
			LexicalState = lexicalState; PatternGroup = patternGroup;
		}
	}

	public class LexicalState : Keyed
	{
		public string DefaultTokenKey;
		public HighlightingStyle DefaultHighlightingStyle;
		public LexicalState LexicalStateTransitionLexicalState;
		public List<LexicalState> ChildLexicalStates = new List<LexicalState>();
		public List<LexicalScope> LexicalScopes = new List<LexicalScope>();
		public List<LexicalPatternGroup> LexicalPatternGroups = new List<LexicalPatternGroup>();

		public LexicalState(string key) { Key = key; }
	}

	public class AutoReplaceEntry
	{
		public string FindText, ReplaceText;

		public AutoReplaceEntry(string findText, string replaceText) { FindText = findText; ReplaceText = replaceText; }
	}

	public interface ISemanticParser { }

	public enum SyntaxLanguageLoaderFlags { None }

	public class InvalidLanguageDefinitionException : Exception
	{
		public InvalidLanguageDefinitionException(string message, Exception inner) : base(message, inner) { }
	}

	public class SyntaxLanguageCollection : List<SyntaxLanguage>
	{
		public override string ToString() { return String.Join(", ", ConvertAll(l => l.Key).ToArray()); }
	}

	public class SyntaxLanguage : Keyed
	{
		public ISemanticParser SemanticParser;
		public string ExampleText = "";
		public bool IsUpdating, CaseSensitive;
		public KeyedList<HighlightingStyle> HighlightingStyles = new KeyedList<HighlightingStyle>();
		public KeyedList<LexicalState> LexicalStates = new KeyedList<LexicalState>();
		public LexicalState DefaultLexicalState;
		public List<AutoReplaceEntry> AutoReplace = new List<AutoReplaceEntry>();
		internal XmlDocument Xml;

		public SyntaxLanguage(string key, bool caseSensitive)
		{
			Key = key; CaseSensitive = caseSensitive;
			HighlightingStyles.Add(new HighlightingStyle("DefaultStyle", null, Color.Empty, Color.Empty, false, false, false));
		}

		public static SyntaxLanguageCollection GetLanguageCollection(SyntaxLanguage language)
		{
			SyntaxLanguageCollection c = new SyntaxLanguageCollection();
			c.Add(language);
			return c;
		}

		// <Language Key= CaseSensitive=> holds <Words> (space-separated words) and <Span Start= End=> (regular
		// expressions; no End: to the line's end), each with Fore, Back (colour names), Bold, Italic, Underline.
		public static SyntaxLanguage LoadFromXml(string path, SyntaxLanguageLoaderFlags flags)
		{
			// flags is not read here, and a file in the library's own language-definition schema
			// is not understood: each of its non-Span elements would be taken as a
			// whitespace-separated word list.
			XmlDocument xml = new XmlDocument();
			try { xml.Load(path); }
			catch (XmlException e) { throw new InvalidLanguageDefinitionException(path + ": " + e.Message, e); }
			XmlElement root = xml.DocumentElement;
			SyntaxLanguage l = new SyntaxLanguage(root.GetAttribute("Key"), IsTrue(root.GetAttribute("CaseSensitive")));
			l.Xml = xml;
			LexicalState state = new LexicalState("DefaultState");
			state.DefaultHighlightingStyle = l.HighlightingStyles["DefaultStyle"];
			foreach (XmlElement e in root.SelectNodes("*"))
			{
				HighlightingStyle style = new HighlightingStyle(e.Name + l.HighlightingStyles.Count + "Style", null, ToColor(e.GetAttribute("Fore")), ToColor(e.GetAttribute("Back")),
					IsTrue(e.GetAttribute("Bold")), IsTrue(e.GetAttribute("Italic")), IsTrue(e.GetAttribute("Underline")));
				l.HighlightingStyles.Add(style);
				if (e.Name == "Span")
				{
					LexicalState span = new LexicalState(style.Key.Replace("Style", "State"));
					span.DefaultHighlightingStyle = style;
					LexicalScope scope = new LexicalScope();
					scope.StartLexicalPatternGroup = new LexicalPatternGroup(LexicalPatternType.RegularExpression, span.Key + "Start", style, e.GetAttribute("Start"));
					scope.EndLexicalPatternGroup = new LexicalPatternGroup(LexicalPatternType.RegularExpression, span.Key + "End", style, e.HasAttribute("End") ? e.GetAttribute("End") : "$");
					span.LexicalScopes.Add(scope);
					l.LexicalStates.Add(span);
					state.ChildLexicalStates.Add(span);
				}
				else
				{
					string[] words = e.InnerText.Split(new char[] { ' ', '\t', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
					if (words.Length > 0) state.LexicalPatternGroups.Add(new LexicalPatternGroup(LexicalPatternType.Explicit, style.Key.Replace("Style", "Token"), style, words));
				}
			}
			l.LexicalStates.Add(state);
			l.DefaultLexicalState = state;
			return l;
		}

		static bool IsTrue(string s) { return String.Compare(s, "True", true) == 0; }

		static Color ToColor(string s)
		{
			Color c = Color.FromName(s);
			return c.IsKnownColor ? c : Color.Empty;
		}

		internal RegexOptions Options
		{
			get { return RegexOptions.Multiline | RegexOptions.IgnorePatternWhitespace | (CaseSensitive ? 0 : RegexOptions.IgnoreCase); }
		}
	}
}
