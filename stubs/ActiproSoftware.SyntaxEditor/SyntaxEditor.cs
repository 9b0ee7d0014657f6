// Stand-in for ActiproSoftware.SyntaxEditor: the editor control, showing its document's RichTextBox, with its view (selection, find/replace, incremental search, bookmarks), printing and IntelliPrompt pop-ups.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace ActiproSoftware.SyntaxEditor
{
	/// <summary>
	/// The editor is a UserControl that shows the document's RichTextBox, with the view, caret,
	/// printing and IntelliPrompt as thin wrappers over that box. OnPaint draws bookmark bars as
	/// its only margin mark.
	/// </summary>
	public delegate void SyntaxLanguageEventHandler(object sender, SyntaxLanguageEventArgs e);
	public delegate void DocumentModificationEventHandler(object sender, DocumentModificationEventArgs e);

	public enum WordWrapType { None, Whitespace }

	[Flags]
	public enum SyntaxEditorSplitType { None = 0, Horizontal = 1, Vertical = 2 }

	public class SyntaxEditor : UserControl
	{
		/// <summary>
		/// Created empty here, while the library's list comes filled with its standard symbol
		/// images.
		/// </summary>
		public static ImageList ReflectionImageList = new ImageList();
		Document document;
		WordWrapType wordWrap;
		int printLine;
		/// <summary>
		/// Plain fields that nothing in this stub reads, so setting them changes nothing on screen,
		/// unlike the library's properties.
		/// </summary>
		public bool BracketHighlightingVisible, LineNumberMarginVisible, UnicodeEnabled, OverwriteMode;
		/// <summary>
		/// Split positions are only stored: no second view appears, and HasHorizontalSplit and
		/// HasVerticalSplit just test them for being above zero.
		/// </summary>
		public int HorizontalSplitPosition, VerticalSplitPosition;
		public SyntaxEditorSplitType SplitType;
		public EditorView SelectedView;
		public Caret Caret;
		public PrintSettings PrintSettings = new PrintSettings();
		public IntelliPrompt IntelliPrompt;
		public event SyntaxLanguageEventHandler DocumentSyntaxLanguageLoading;
		public event DocumentModificationEventHandler DocumentTextChanged;

		public SyntaxEditor()
		{
			Font = new Font(FontFamily.GenericMonospace, 10);
			SelectedView = new EditorView(this);
			Caret = new Caret(this);
			IntelliPrompt = new IntelliPrompt(this);
			Document = new Document();
			PrintSettings.PrintDocument.BeginPrint += delegate { printLine = 0; };
			PrintSettings.PrintDocument.PrintPage += PrintPage;
		}

		public Document Document
		{
			get { return document; }
			set
			{
				Controls.Clear();
				document = value;
				RichTextBox box = value.Box;
				box.Dock = DockStyle.Fill;
				box.WordWrap = wordWrap != WordWrapType.None;
				box.AllowDrop = true;
				box.DragEnter += delegate(object s, DragEventArgs e) { OnDragEnter(e); };
				box.DragDrop += delegate(object s, DragEventArgs e) { OnDragDrop(e); };
				box.KeyDown += SelectedView.FindReplace.IncrementalSearch.KeyDown;
				box.KeyPress += SelectedView.FindReplace.IncrementalSearch.KeyPress;
				box.VScroll += delegate { Invalidate(); };
				value.TextChanged += delegate { if (DocumentTextChanged != null) DocumentTextChanged(this, new DocumentModificationEventArgs()); };
				value.LanguageLoading += delegate(object s, SyntaxLanguageEventArgs e) { if (DocumentSyntaxLanguageLoading != null) DocumentSyntaxLanguageLoading(this, e); };
				Controls.Add(box);
			}
		}

		public WordWrapType WordWrap
		{
			get { return wordWrap; }
			set { wordWrap = value; document.Box.WordWrap = value != WordWrapType.None; }
		}

		public bool HasHorizontalSplit { get { return HorizontalSplitPosition > 0; } }

		public bool HasVerticalSplit { get { return VerticalSplitPosition > 0; } }

		public new void Select() { document.Box.Focus(); }

		// Marks the bookmarked lines in the padding left of the text.
		protected override void OnPaint(PaintEventArgs e)
		{
			base.OnPaint(e);
			RichTextBox box = document.Box;
			foreach (Indicator i in document.IndicatorList)
				if (i is BookmarkIndicator)
				{
					Point p = box.GetPositionFromCharIndex(document.LineStart(i.Line));
					if (p.Y >= 0 && p.Y < box.Height) e.Graphics.FillRectangle(Brushes.RoyalBlue, 1, box.Top + p.Y + 2, Math.Max(box.Left - 2, 2), Font.Height - 4);
				}
		}

		/// <summary>
		/// Both overloads do nothing, and outlining nodes are never drawn or folded here, whereas
		/// the library redraws its outlining.
		/// </summary>
		public void RefreshOutlining() { }

		public void RefreshOutlining(int startOffset, int endOffset) { }

		public void Print(bool showDialog)
		{
			PrintDialog dialog = new PrintDialog();
			dialog.Document = PrintSettings.PrintDocument;
			if (!showDialog || dialog.ShowDialog(this) == DialogResult.OK) PrintSettings.PrintDocument.Print();
		}

		public void PrintPreview()
		{
			PrintPreviewDialog dialog = new PrintPreviewDialog();
			dialog.Document = PrintSettings.PrintDocument;
			// Mono's preview would print through the status-dialog controller that the Print dialog left on the
			// document, and leaves its own there after, which a print then went through: it is set aside meanwhile
			PrintController controller = PrintSettings.PrintDocument.PrintController;
			PrintSettings.PrintDocument.PrintController = null;
			dialog.ShowDialog(this);
			PrintSettings.PrintDocument.PrintController = controller;
		}

		// Lays the document's lines out in the margins, wrapping long ones, as many pages as they need.
		void PrintPage(object sender, PrintPageEventArgs e)
		{
			string[] lines = document.Text.Split('\n');
			Rectangle m = e.MarginBounds;
			float y = m.Top;
			// Mono's printer Graphics places text in points; this maps the page's hundredths of an inch onto them
			if (!PrintSettings.PrintDocument.PrintController.IsPreview)
			{
				e.Graphics.PageUnit = GraphicsUnit.Point;
				e.Graphics.Transform = new System.Drawing.Drawing2D.Matrix(0.72f, 0, 0, 0.72f, 0, 0); // the Graphics carries over from page to page
			}
			while (printLine < lines.Length)
			{
				float h = Math.Max(Font.GetHeight(e.Graphics), e.Graphics.MeasureString(lines[printLine], Font, m.Width).Height);
				if (y + h > m.Bottom && y > m.Top) break;
				e.Graphics.DrawString(lines[printLine++], Font, Brushes.Black, new RectangleF(m.Left, y, m.Width, h));
				y += h;
			}
			e.HasMorePages = printLine < lines.Length;
		}
	}

	public class PrintSettings
	{
		public PrintDocument PrintDocument = new PrintDocument();

		public string DocumentTitle
		{
			get { return PrintDocument.DocumentName; }
			set { PrintDocument.DocumentName = value; }
		}
	}

	public class Caret
	{
		SyntaxEditor editor;

		internal Caret(SyntaxEditor editor) { this.editor = editor; }

		public int Offset
		{
			get { return editor.Document.Box.SelectionStart; }
			set { editor.Document.Box.Select(value, 0); }
		}
	}

	public class EditorView
	{
		internal SyntaxEditor Editor;
		public Selection Selection;
		public FindReplace FindReplace;

		internal EditorView(SyntaxEditor editor)
		{
			Editor = editor;
			Selection = new Selection(this);
			FindReplace = new FindReplace(this);
		}

		internal RichTextBox Box { get { return Editor.Document.Box; } }

		public string SelectedText { get { return Box.SelectedText; } }

		public void InsertText(string text) { Box.SelectedText = text.Replace("\r\n", "\n"); }

		public void ScrollToCaret() { Box.ScrollToCaret(); }

		public void CutToClipboard() { Box.Cut(); }

		public void CopyToClipboard() { Box.Copy(); }

		public void PasteFromClipboard() { InsertText(Clipboard.GetText()); }

		public void Delete()
		{
			if (Box.SelectionLength == 0 && Box.SelectionStart < Box.TextLength) Box.SelectionLength = 1;
			InsertText("");
		}

		public void DeleteHorizontalWhitespace()
		{
			string text = Box.Text;
			int start = Box.SelectionStart, end = start;
			while (start > 0 && (text[start - 1] == ' ' || text[start - 1] == '\t')) start--;
			while (end < text.Length && (text[end] == ' ' || text[end] == '\t')) end++;
			Box.Select(start, end - start);
			InsertText("");
		}

		public void Indent() { EditLines(l => "\t" + l); }

		public void Outdent() { EditLines(l => l.StartsWith("\t") ? l.Substring(1) : l.TrimStart(' ')); }

		public void CommentLines(string prefix) { EditLines(l => prefix + l); }

		public void UncommentLines(string prefix) { EditLines(l => l.StartsWith(prefix) ? l.Substring(prefix.Length) : l); }

		public void ChangeCharacterCasing(CharacterCasing casing)
		{
			int start = Box.SelectionStart, length = Box.SelectionLength;
			InsertText(casing == CharacterCasing.Upper ? SelectedText.ToUpper() : SelectedText.ToLower());
			Box.Select(start, length);
		}

		// Applies the change to every line the selection touches, and selects them.
		void EditLines(Converter<string, string> change)
		{
			string text = Box.Text;
			int start = Editor.Document.LineStart(Editor.Document.PositionOf(Box.SelectionStart).Line);
			int end = text.IndexOf('\n', Math.Max(start, Box.SelectionStart + Box.SelectionLength - 1));
			if (end < 0) end = text.Length;
			string lines = String.Join("\n", Array.ConvertAll(text.Substring(start, end - start).Split('\n'), change));
			Box.Select(start, end - start);
			InsertText(lines);
			Box.Select(start, lines.Length);
		}

		/// <summary>
		/// tag is not read, and the node is added straight under the root rather than nested inside
		/// any node that already contains the selection, as the library would do.
		/// </summary>
		public OutliningNode CreateOutliningNodeFromSelection(object tag)
		{
			OutliningNode node = new OutliningNode();
			node.StartOffset = Selection.FirstOffset;
			node.EndOffset = Selection.EndOffset;
			Editor.Document.Outlining.RootNode.Add(node);
			return node;
		}

		public void GotoNextLineIndicator(string name) { GotoLineIndicator(name, true); }

		public void GotoPreviousLineIndicator(string name) { GotoLineIndicator(name, false); }

		// Goes to the nearest line after (or before) the caret's that holds the named indicator, wrapping round.
		void GotoLineIndicator(string name, bool next)
		{
			List<int> lines = new List<int>();
			foreach (Indicator i in Editor.Document.IndicatorList)
				if (i.Name == name) lines.Add(i.Line);
			if (lines.Count == 0) return;
			lines.Sort();
			int line = Selection.FirstPosition.Line;
			int k = next ? lines.FindIndex(l => l > line) : lines.FindLastIndex(l => l < line);
			if (k < 0) k = next ? 0 : lines.Count - 1;
			Box.Select(Editor.Document.LineStart(lines[k]), 0);
			Box.ScrollToCaret();
		}
	}

	public class Selection
	{
		EditorView view;

		internal Selection(EditorView view) { this.view = view; }

		public int StartOffset
		{
			get { return view.Box.SelectionStart; }
			set { view.Box.Select(value, 0); }
		}

		public int FirstOffset { get { return view.Box.SelectionStart; } }

		public int EndOffset { get { return view.Box.SelectionStart + view.Box.SelectionLength; } }

		public int Length { get { return view.Box.SelectionLength; } }

		public Position FirstPosition { get { return view.Editor.Document.PositionOf(FirstOffset); } }

		public Position EndPosition { get { return view.Editor.Document.PositionOf(EndOffset); } }

		public void SelectAll() { view.Box.SelectAll(); }

		public void MoveToDocumentStart() { view.Box.Select(0, 0); }
	}

	public class FindReplaceOptions
	{
		public string FindText = "", ReplaceText = "";
		public bool MatchCase, MatchWholeWord, SearchUp;

		internal Regex Regex
		{
			get
			{
				string p = Regex.Escape(FindText);
				if (MatchWholeWord) p = @"\b" + p + @"\b";
				return new Regex(p, (MatchCase ? 0 : RegexOptions.IgnoreCase) | (SearchUp ? RegexOptions.RightToLeft : 0));
			}
		}
	}

	public class FindReplace
	{
		EditorView view;
		public IncrementalSearch IncrementalSearch;

		internal FindReplace(EditorView view)
		{
			this.view = view;
			IncrementalSearch = new IncrementalSearch(view);
		}

		// Selects the next match after the selection (before it, searching up), wrapping round the document.
		public bool FindNext(FindReplaceOptions options)
		{
			RichTextBox box = view.Box;
			Regex r = options.Regex;
			Match m = options.SearchUp ? r.Match(box.Text, 0, box.SelectionStart) : r.Match(box.Text, box.SelectionStart + box.SelectionLength);
			if (!m.Success) m = r.Match(box.Text);
			if (m.Success)
			{
				box.Select(m.Index, m.Length);
				box.ScrollToCaret();
			}
			return m.Success;
		}

		public bool Replace(FindReplaceOptions options)
		{
			Match m = options.Regex.Match(view.SelectedText);
			if (m.Success && m.Length == view.SelectedText.Length && m.Length > 0) view.InsertText(options.ReplaceText);
			return FindNext(options);
		}

		public int ReplaceAll(FindReplaceOptions options)
		{
			Regex r = options.Regex;
			int count = r.Matches(view.Box.Text).Count;
			if (count > 0) view.Editor.Document.Text = r.Replace(view.Box.Text, options.ReplaceText.Replace("$", "$$"));
			return count;
		}
	}

	// While active, typed characters extend FindText and select its next match; Backspace shortens it; Enter or Escape end it.
	public class IncrementalSearch
	{
		EditorView view;
		bool active;
		public bool SearchUp;
		public string FindText = "";

		internal IncrementalSearch(EditorView view) { this.view = view; }

		public bool Active
		{
			get { return active; }
			set { active = value; FindText = ""; }
		}

		public void PerformSearch()
		{
			FindReplaceOptions options = new FindReplaceOptions();
			options.FindText = FindText;
			options.SearchUp = SearchUp;
			if (FindText.Length > 0) view.FindReplace.FindNext(options);
		}

		internal void KeyDown(object sender, KeyEventArgs e)
		{
			if (!active || (e.KeyCode != Keys.Back && e.KeyCode != Keys.Escape && e.KeyCode != Keys.Enter)) return;
			e.Handled = e.SuppressKeyPress = true;
			if (e.KeyCode == Keys.Back && FindText.Length > 0) Search(FindText.Substring(0, FindText.Length - 1));
			else if (e.KeyCode != Keys.Back) Active = false;
		}

		internal void KeyPress(object sender, KeyPressEventArgs e)
		{
			if (!active || Char.IsControl(e.KeyChar)) return;
			e.Handled = true;
			Search(FindText + e.KeyChar);
		}

		void Search(string text)
		{
			RichTextBox box = view.Box;
			box.Select(SearchUp ? box.SelectionStart + text.Length : box.SelectionStart, 0);
			FindText = text;
			PerformSearch();
		}
	}

	public class IntelliPrompt
	{
		public IntelliPromptMemberList MemberList;
		public InfoTip InfoTip;

		internal IntelliPrompt(SyntaxEditor editor)
		{
			MemberList = new IntelliPromptMemberList(editor);
			InfoTip = new InfoTip(editor);
		}
	}

	public class InfoTip
	{
		SyntaxEditor editor;
		ToolTip tip = new ToolTip();
		public List<string> Info = new List<string>();

		internal InfoTip(SyntaxEditor editor) { this.editor = editor; }

		/// <summary>
		/// Markup is stripped: "&lt;br/&gt;" becomes a line break and every other tag is removed,
		/// so the formatting the library's info tips show is lost.
		/// </summary>
		public void Show(int offset)
		{
			Point p = editor.Document.Box.GetPositionFromCharIndex(offset);
			tip.Show(Regex.Replace(String.Join("\n", Info.ToArray()).Replace("<br/>", "\n"), "<[^>]*>", ""), editor.Document.Box, p.X, p.Y + editor.Font.Height);
		}
	}

	[Flags]
	public enum IntelliPromptTypeMemberFlags { AnyAccess = 1, AnyStatisticConstant = 2 }

	[Flags]
	public enum IntelliPromptNamespaceAndTypeFlags { AccessibilityPublic = 1, IncludeExact = 2 }

	public class IntelliPromptMemberListItem
	{
		public string Text, Description, PreText, PostText;
		public int ImageIndex;
		public object Tag;

		public IntelliPromptMemberListItem(string text, int imageIndex, string description) : this(text, imageIndex, description, text, "") { }

		public IntelliPromptMemberListItem(string text, int imageIndex, string description, string preText, string postText)
		{
			Text = text; ImageIndex = imageIndex; Description = description; PreText = preText; PostText = postText;
		}

		public override string ToString() { return Text; }
	}

	// A pop-up menu at the caret; the chosen item takes the place of the selection.
	public class IntelliPromptMemberList : List<IntelliPromptMemberListItem>
	{
		SyntaxEditor editor;
		public ImageList ImageList;
		public IntelliPromptMemberListItem SelectedItem;

		internal IntelliPromptMemberList(SyntaxEditor editor) { this.editor = editor; }

		/// <summary>
		/// Shown as a ContextMenuStrip, so typing while it is open does not narrow the list as the
		/// library's member list does.
		/// </summary>
		public void Show()
		{
			RichTextBox box = editor.Document.Box;
			ContextMenuStrip menu = new ContextMenuStrip();
			foreach (IntelliPromptMemberListItem item in this)
			{
				ToolStripItem menuItem = menu.Items.Add(item.Text);
				menuItem.Tag = item;
				menuItem.ToolTipText = item.Description;
			}
			menu.ItemClicked += delegate(object s, ToolStripItemClickedEventArgs e) { Commit((IntelliPromptMemberListItem)e.ClickedItem.Tag); };
			SelectedItem = this[0];
			Point p = box.GetPositionFromCharIndex(box.SelectionStart);
			menu.Show(box, p.X, p.Y + editor.Font.Height);
			menu.Items[0].Select();
		}

		internal void Commit(IntelliPromptMemberListItem item)
		{
			SelectedItem = item;
			editor.SelectedView.InsertText(item.PreText + item.PostText);
		}

		/// <summary>
		/// flags is not read here. Every public member that the type reports is listed, except
		/// methods with special names such as property accessors, each name only once, sorted by
		/// text.
		/// </summary>
		public void AddReflectionForTypeMembers(Type type, IntelliPromptTypeMemberFlags flags)
		{
			foreach (System.Reflection.MemberInfo m in type.GetMembers())
				if (!(m is System.Reflection.MethodBase && ((System.Reflection.MethodBase)m).IsSpecialName) && !Exists(i => i.Text == m.Name))
					Add(new IntelliPromptMemberListItem(m.Name, 0, m.MemberType + " " + m.Name));
			Sort((a, b) => String.Compare(a.Text, b.Text));
		}

		/// <summary>
		/// flags is not read here: only the given type names are looked up in each assembly, so no
		/// namespace items are ever added.
		/// </summary>
		public void AddReflectionForAssemblyNamespacesAndTypes(System.Reflection.Assembly[] assemblies, IntelliPromptNamespaceAndTypeFlags[] flags, System.Collections.Specialized.StringCollection typeNames)
		{
			foreach (System.Reflection.Assembly a in assemblies)
				foreach (string name in typeNames)
				{
					Type t = a.GetType(name, false);
					if (t != null) Add(new IntelliPromptMemberListItem(t.Name, 0, t.FullName) { Tag = t });
				}
		}
	}
}
