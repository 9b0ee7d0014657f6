/*
 * Wraps one SyntaxEditor control in a UserControl that a host drives through public methods for
 * loading, saving, exporting, editing, outlining, choosing a language and rewriting text. The menu
 * click handlers and the public wrappers send most commands to ExecuteAppAction, which switches on
 * the private AppAction enum; other handlers split and join the whole document text themselves.
 * Little state is shared between calls: sCurrentFile holds the path set by LoadFile, FileOpen,
 * FileSave or FileSaveAs, bDirty is set by change events and cleared by the save methods that take
 * a file name, and saveFileDialog.FileName doubles as the default save name. Language definitions
 * come from XML files in the Languages folder beside the program or are built in code in the
 * public language field. Helper text comes from Library and Dictionary folders, found by string
 * replacement on the executable path. Static helpers read and write whole files and report
 * failures through the shared Error property.
 */
using System;
using System.Drawing;
using System.Data;
using System.Diagnostics;
using System.Drawing.Design;
using System.Drawing.Imaging;
using System.Drawing.Printing;
using System.ComponentModel;
using System.Windows.Forms;
using System.IO;
using System.Reflection;
using System.Resources;
using System.Runtime.InteropServices;
using System.Collections;
using System.Collections.Specialized;
using ActiproSoftware.Drawing;
using ActiproSoftware.SyntaxEditor;
using Microsoft.Win32;

namespace Ralvetro
{
	/// <summary>
	/// UserControl that hosts one SyntaxEditor document and exposes menu actions and public methods
	/// for file, edit, bookmark, outlining, language and split-view operations. The main menu built
	/// here is not attached to any form by this class, so a host has to show it or call the public
	/// methods.
	/// </summary>
	public class TextForm : System.Windows.Forms.UserControl
	{
		// Private class members
		//
		private enum AppAction
		{
			// File Commands
			FileNew,
			/// <summary>
			/// toolBar_ButtonClick matches member names through Enum.Parse on a button's Tag text,
			/// so renaming a member also means changing every Tag that names it.
			/// </summary>
			FileOpen,
			FileSave,
			FileSaveAs,
			/// <summary>
			/// ExecuteAppAction writes export.html for this member, while
			/// fileSaveAsHtmlMenuItem_Click runs its own export to default.htm and then edits it.
			/// </summary>
			FileSaveAsHtml,
			FileSaveAsRtf,
			FilePrint,
			FilePageSetup,
			FilePrintPreview,

			// Edit Commands
			EditCut,
			EditCopy,
			EditPaste,
			EditDelete,
			EditUndo,
			EditRedo,
			EditIndent,
			EditOutdent,
			/// <summary>
			/// ExecuteAppAction comments and uncomments with the "//" prefix for these two members,
			/// whatever language is loaded.
			/// </summary>
			EditCommentSelection,
			EditUncommentSelection,
			EditMakeLowercase,
			EditMakeUppercase,
			EditDeleteHorizontalWhitespace,

			// Bookmark Commands
			EditToggleBookmark,
			EditNextBookmark,
			EditPreviousBookmark,
			EditClearBookmarks,

			// Outlining Commands
			OutliningHideSelection,
			OutliningToggleOutliningExpansion,
			OutliningToggleAllOutlining,
			OutliningStopOutlining,
			OutliningStopHidingCurrent,
			OutliningStartAutomaticOutlining,

			// Tools Commands
			ToolsHighlightingStyleEditor,
			/// <summary>
			/// Opens SingleLineModeForm with languagePath, so that form gets the same Languages
			/// folder that the XML definitions are read from.
			/// </summary>
			ToolsSingleLineModeDemo,

			// Window Commands
			WindowNoSplits,
			/// <summary>
			/// The split members set HorizontalSplitPosition and VerticalSplitPosition either to
			/// half the editor's client size or to 0; ExecuteAppAction has the details.
			/// </summary>
			WindowSplitFourWay,
			WindowSplitHorizontally,
			WindowSplitVertically,
		}

		/// <summary>
		/// Win32 call that adds the given window to the clipboard viewer chain and returns the
		/// handle of the window that was next in that chain; the handle is passed as an int here.
		/// </summary>
		[DllImport("User32.dll")]
		protected static extern int SetClipboardViewer(int hWndNewViewer);

		/// <summary>
		/// Win32 call that takes a window out of the clipboard viewer chain and links its
		/// predecessor to hWndNewNext.
		/// </summary>
		[DllImport("User32.dll",CharSet=System.Runtime.InteropServices.CharSet.Auto)]
		public static extern bool ChangeClipboardChain(IntPtr hWndRemove,IntPtr hWndNewNext);

		/// <summary>
		/// WndProc uses this to forward clipboard chain messages unchanged to nextClipboardViewer;
		/// the return value is not used.
		/// </summary>
		[DllImport("user32.dll",CharSet=System.Runtime.InteropServices.CharSet.Auto)]
		public static extern int SendMessage(IntPtr hwnd,int wMsg,IntPtr wParam,IntPtr lParam);
		
		/// <summary>
		/// Shell notification call; Associate calls it once, after writing its registry keys.
		/// </summary>
		[DllImport("shell32.dll")]
		private static extern void SHChangeNotify(int wEventId, int uFlags, int dwItem1, int dwItem2);

		/// <summary>
		/// Passed to LoadLanguageFromXml and SaveLanguageToXml; a definition saved with one key can
		/// only be loaded with the same key, so changing it makes earlier encrypted files
		/// unreadable.
		/// </summary>
		private const int EncryptionKey = 5800141;	
		/// <summary>
		/// Next window in the clipboard viewer chain; WndProc forwards clipboard messages to it and
		/// replaces it when WM_CHANGECBCHAIN removes that window.
		/// </summary>
		private IntPtr nextClipboardViewer;
		/// <summary>
		/// Shared by all instances and the static file helpers; holds the message of the most
		/// recent failed read or write and is never cleared on success.
		/// </summary>
		private static string error = "" ;
		/// <summary>
		/// Prefix joined directly to file names such as "ActiproSoftware.CSharp.xml", so it
		/// must end with a path separator: the Languages folder beside the program.
		/// </summary>
		private string languagePath = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Languages\\");
		/// <summary>
		/// Empty until LoadFile, FileOpen or FileSaveAs assigns it; GetCurrentPath, GetFileInfo and
		/// FileExplore slice it at the last backslash.
		/// </summary>
		private string sCurrentFile = "";
		/// <summary>
		/// The same instance goes to every FindReplaceForm that EditFind opens, so any settings a
		/// form stores in it are seen by the next form.
		/// </summary>
		private FindReplaceOptions findReplaceOptions = new FindReplaceOptions();
		/// <summary>
		/// Public and replaced by NewLanguage, NewLanguageFromFile and mDynamicLanguage_Click;
		/// AddTerm adds styles and states to whatever this holds, so it has to be set before
		/// AddTerm runs.
		/// </summary>
		public SyntaxLanguage language;
		/// <summary>
		/// Member names other than None and Custom double as file-name parts:
		/// LoadXmlLanguageDefinition loads "ActiproSoftware." + name + ".xml", so a rename also
		/// needs the definition file renamed.
		/// </summary>
		public enum Language
		{
			None,
			CSharp,
			VBDotNet,
			SQL,
			/// <summary>
			/// TXT has no menu item and is reached through NaturalLanguage; if the loaded
			/// definition's key is "TXT", editor_DocumentSyntaxLanguageLoading attaches the SQL
			/// semantic parser to it.
			/// </summary>
			TXT,
			XML,
			HTML,
			CSS,
			JScript,
			VBScript,
			Python,
			INIFile,
			/// <summary>
			/// Custom is the one member that asks for a file through openFileDialog instead of
			/// building the file name from languagePath.
			/// </summary>
			Custom,
		}

		private System.Windows.Forms.MenuItem mTableSort;
		private System.Windows.Forms.MenuItem mInsertTable;
		private System.Windows.Forms.MenuItem mTable;
		private System.Windows.Forms.MenuItem menuItem8;
		private System.Windows.Forms.MenuItem mStripFirstColumn;
		private System.Windows.Forms.MenuItem mStripColumn1;
		private System.Windows.Forms.MenuItem mStripThirdColumn;
		private System.Windows.Forms.MenuItem mStripFourthCOlumn;
		private System.Windows.Forms.MenuItem mStripFifthColumn;
		private System.Windows.Forms.MenuItem mStripSixthColumn;
		private System.Windows.Forms.MenuItem mStripSeventhColumn;
		private System.Windows.Forms.MenuItem mSystem;
		private System.Windows.Forms.MenuItem mRemoveDuplicates;
		private System.Windows.Forms.MenuItem mSort;
		private System.Windows.Forms.MenuItem menuItem9;
		private System.Windows.Forms.MenuItem mFramework;
		private System.Windows.Forms.MenuItem menuItem10;
		private System.Windows.Forms.MenuItem menuItem15;
		/// <summary>
		/// Its FileName also acts as the remembered save target. LoadFile, LoadStartupDocument,
		/// FileOpen, the HTML menu export and the encrypted language save all set it, and FileSave,
		/// FileSaveAs and AppAction.FileSave read it as their default.
		/// </summary>
		private System.Windows.Forms.SaveFileDialog saveFileDialog;
		private System.Windows.Forms.MenuItem mHelpOnTheWeb;
		/// <summary>
		/// editor_SelectionChanged fills the first five status panels from the caret token;
		/// SetStatusMessage writes only to messagePanel.
		/// </summary>
		private System.Windows.Forms.StatusBarPanel positionPanel;
		private System.Windows.Forms.StatusBarPanel languagePanel;
		private System.Windows.Forms.StatusBarPanel statePanel;
		private System.Windows.Forms.StatusBarPanel tokenPanel;
		private System.Windows.Forms.StatusBarPanel hierarchyLevelPanel;
		private System.Windows.Forms.StatusBarPanel messagePanel;
		private System.Windows.Forms.MenuItem helpAboutMenuItem;
		private System.Windows.Forms.MenuItem helpMenuItem;
		private System.Windows.Forms.MenuItem menuItem24;
		private System.Windows.Forms.MenuItem mBuild;
		private System.Windows.Forms.MenuItem mSaveCompileAndRun;
		private System.Windows.Forms.MenuItem mInsertSQL;
		private System.Windows.Forms.MenuItem mInsertFlash;
		private System.Windows.Forms.MenuItem mModeEditor;
		private System.Windows.Forms.MenuItem menuItem13;
		private System.Windows.Forms.MenuItem mModeSearch;
		private System.Windows.Forms.MenuItem menuItem25;
		private System.Windows.Forms.MenuItem mClickOnce;
		private System.Windows.Forms.MenuItem mDICOM;
		private System.Windows.Forms.MenuItem mDirectXXFile;
		private System.Windows.Forms.MenuItem mInsertASPNET;
		private System.Windows.Forms.MenuItem menuItem21;
		private System.Windows.Forms.MenuItem mHyperlink;
		private System.Windows.Forms.MenuItem mFormattedTextBlock;
		private System.Windows.Forms.MenuItem mHelloWorld;
		private System.Windows.Forms.MenuItem mGenerics;
		private System.Windows.Forms.MenuItem mInsertCSharp;
		private System.Windows.Forms.MenuItem toolsHighlightingStyleEditorMenuItem;
		private System.Windows.Forms.MenuItem menuItem26;
		private System.Windows.Forms.MenuItem mAutoFormat;
		private System.Windows.Forms.MenuItem menuItem18;
		private System.Windows.Forms.MenuItem menuItem6;
		private System.Windows.Forms.MenuItem singleLineModeDemoMenuItem;
		private System.Windows.Forms.MenuItem mFont;
		private System.Windows.Forms.MenuItem menuItem14;
		private System.Windows.Forms.MenuItem editIndentMenuItem;
		private System.Windows.Forms.MenuItem editOutdentMenuItem;
		private System.Windows.Forms.MenuItem editCommentSelectionMenuItem;
		private System.Windows.Forms.MenuItem editUncommentSelectionMenuItem;
		private System.Windows.Forms.MenuItem editMakeUppercaseMenuItem;
		private System.Windows.Forms.MenuItem editMakeLowercaseMenuItem;
		private System.Windows.Forms.MenuItem editDeleteHorizontalWhitespaceMenuItem;
		private System.Windows.Forms.MenuItem menuItem5;
		private System.Windows.Forms.MenuItem menuItem12;
		private System.Windows.Forms.MenuItem languageReparseDocumentMenuItem;
		/// <summary>
		/// Context menu of five items that redoNamesMenuItem_Popup fills with the names of up to
		/// five pending redo actions, newest first.
		/// </summary>
		private System.Windows.Forms.ContextMenu redoNames;
		private System.Windows.Forms.MenuItem redoName1MenuItem;
		private System.Windows.Forms.MenuItem redoName2MenuItem;
		private System.Windows.Forms.MenuItem redoName3MenuItem;
		private System.Windows.Forms.MenuItem redoName4MenuItem;
		private System.Windows.Forms.MenuItem redoName5MenuItem;
		private System.Windows.Forms.MenuItem languageNoneMenuItem;
		private System.Windows.Forms.MenuItem languageDynamicallyCreateMenuItem;
		private System.Windows.Forms.MenuItem languageCustomMenuItem;
		private System.Windows.Forms.MenuItem languageINIFileMenuItem;
		private System.Windows.Forms.MenuItem languagePythonMenuItem;
		private System.Windows.Forms.MenuItem languageHTMLMenuItem;
		private System.Windows.Forms.MenuItem languageXMLMenuItem;
		private System.Windows.Forms.MenuItem languageSQLMenuItem;
		private System.Windows.Forms.MenuItem languageVBScriptMenuItem;
		private System.Windows.Forms.MenuItem languageJScriptMenuItem;
		private System.Windows.Forms.MenuItem languageCSSMenuItem;
		/// <summary>
		/// Undo counterpart of redoNames, filled by undoNamesMenuItem_Popup from the undo stack.
		/// </summary>
		private System.Windows.Forms.ContextMenu undoNames;
		private System.Windows.Forms.MenuItem undoName1MenuItem;
		private System.Windows.Forms.MenuItem undoName2MenuItem;
		private System.Windows.Forms.MenuItem undoName3MenuItem;
		private System.Windows.Forms.MenuItem undoName4MenuItem;
		private System.Windows.Forms.MenuItem undoName5MenuItem;
		private System.Windows.Forms.ImageList imageList;
		private System.Windows.Forms.Panel uiToolBarDockAreaPanel;
		private System.Windows.Forms.Panel controlContainerPanel;
		/// <summary>
		/// Created hidden; mSystem_Click fills it with sorted member names and UpdateList empties
		/// it.
		/// </summary>
		private System.Windows.Forms.ListBox listBox1;
		/// <summary>
		/// The only editor instance. Selection-based commands go through its SelectedView, so when
		/// the view is split only the view with focus is affected, while document commands act on
		/// the shared Document.
		/// </summary>
		private ActiproSoftware.SyntaxEditor.SyntaxEditor editor;
		private System.Windows.Forms.StatusBar statusBar;
		private System.Windows.Forms.MenuItem mInsertFile;
		private System.Windows.Forms.MenuItem mRevert;
		private System.Windows.Forms.MenuItem mClose;
		private System.Windows.Forms.MenuItem fileNewMenuItem;
		private System.Windows.Forms.MenuItem mSaveAs;
		private System.Windows.Forms.MenuItem fileSaveMenuItem;
		private System.Windows.Forms.MenuItem menuItem19;
		private System.Windows.Forms.MenuItem fileMenuItem;
		private System.Windows.Forms.MenuItem fileOpenMenuItem;
		private System.Windows.Forms.MenuItem mSaveandClose;
		private System.Windows.Forms.MenuItem fileSaveAsHtmlMenuItem;
		private System.Windows.Forms.MenuItem fileSaveAsRtfMenuItem;
		private System.Windows.Forms.MenuItem fileSeparatorMenuItem;
		private System.Windows.Forms.MenuItem mSelectFolder;
		private System.Windows.Forms.MenuItem mExplore;
		private System.Windows.Forms.MenuItem mFindInFolder;
		private System.Windows.Forms.MenuItem menuItem2;
		private System.Windows.Forms.MenuItem mAssociate;
		private System.Windows.Forms.MenuItem mAssociateASPX;
		private System.Windows.Forms.MenuItem menuItem1;
		private System.Windows.Forms.MenuItem fileAutoLoadLanguageExampleTextMenuItem;
		private System.Windows.Forms.MenuItem menuItem3;
		private System.Windows.Forms.MenuItem filePageSetupMenuItem;
		private System.Windows.Forms.MenuItem filePrintPreviewMenuItem;
		private System.Windows.Forms.MenuItem filePrintMenuItem;
		private System.Windows.Forms.MenuItem menuItem4;
		private System.Windows.Forms.MenuItem mSendTo;
		private System.Windows.Forms.MenuItem mProperties;
		private System.Windows.Forms.MenuItem menuItem20;
		private System.Windows.Forms.MenuItem mAcquireText;
		private System.Windows.Forms.MenuItem menuItem22;
		private System.Windows.Forms.MenuItem fileExitMenuItem;
		private System.Windows.Forms.MenuItem editSeparatorMenuItem;
		private System.Windows.Forms.MenuItem languageVBDotNetMenuItem;
		private System.Windows.Forms.MenuItem languageCSharpMenuItem;
		private System.Windows.Forms.MenuItem searchGoToLineMenuItem;
		private System.Windows.Forms.MenuItem editDeleteMenuItem;
		private System.Windows.Forms.MenuItem editClearBookmarksMenuItem;
		private System.Windows.Forms.MenuItem editCopyMenuItem;
		private System.Windows.Forms.MenuItem editMarkLineModificationsMenuItem;
		private System.Windows.Forms.MenuItem editUndoMenuItem;
		private System.Windows.Forms.MenuItem editMenuItem;
		private System.Windows.Forms.MenuItem editRedoMenuItem;
		private System.Windows.Forms.MenuItem editCutMenuItem;
		private System.Windows.Forms.MenuItem editPasteMenuItem;
		private System.Windows.Forms.MenuItem menuItem23;
		private System.Windows.Forms.MenuItem mClear;
		private System.Windows.Forms.MenuItem mSelectAll;
		private System.Windows.Forms.MenuItem menuItem11;
		private System.Windows.Forms.MenuItem searchFindMenuItem;
		private System.Windows.Forms.MenuItem mFindNext;
		private System.Windows.Forms.MenuItem mFindPrevious;
		private System.Windows.Forms.MenuItem menuItem7;
		private System.Windows.Forms.MenuItem mUnderscoresToSpaces;
		private System.Windows.Forms.MenuItem mSpacesToCommas;
		private System.Windows.Forms.MenuItem mFindDelete;
		private System.Windows.Forms.MenuItem menuItem16;
		/// <summary>
		/// Shared by AppAction.FileOpen, the Custom language choice and the encrypted language
		/// load, and each sets Filter before showing it. AppAction.FileSave also uses its FileName
		/// as a fallback save name.
		/// </summary>
		private System.Windows.Forms.OpenFileDialog openFileDialog;
		private System.Windows.Forms.MenuItem editNextBookmarkMenuItem;
		private System.Windows.Forms.MenuItem outliningHideSelectionMenuItem;
		private System.Windows.Forms.MenuItem editPreviousBookmarkMenuItem;
		private System.Windows.Forms.MenuItem editToggleBookmarkMenuItem;
		private System.Windows.Forms.MenuItem outliningToggleAllOutliningMenuItem;
		private System.Windows.Forms.MenuItem outliningToggleOutliningExpansionMenuItem;
		private System.Windows.Forms.MenuItem outliningStopHidingCurrentMenuItem;
		private System.Windows.Forms.MenuItem editBookmarksMenuItem;
		private System.Windows.Forms.MenuItem languageSaveToEncryptedXmlMenuItem;
		private System.Windows.Forms.MenuItem languageLoadFromEncryptedXmlMenuItem;
		private System.Windows.Forms.MenuItem languageMenuItem;
		private System.Windows.Forms.MenuItem mDynamicLanguage;
		private System.Windows.Forms.MenuItem mDictionary;
		private System.Windows.Forms.MenuItem mAdjectiveDictionary;
		private System.Windows.Forms.MenuItem mVerbDictionary;
		private System.Windows.Forms.MenuItem mLoadNounDictionary;
		private System.Windows.Forms.MenuItem menuItem28;
		private System.Windows.Forms.MenuItem menuItem27;
		private System.Windows.Forms.MenuItem windowNoSplitsMenuItem;
		private System.Windows.Forms.MenuItem mCommonText;
		private System.Windows.Forms.MenuItem mInsert;
		private System.Windows.Forms.MenuItem menuItem29;
		private System.Windows.Forms.MenuItem windowSplitFourWayMenuItem;
		private System.Windows.Forms.MainMenu mainMenu;
		private System.Windows.Forms.MenuItem mView;
		private System.Windows.Forms.MenuItem windowSplitHorizontallyMenuItem;
		private System.Windows.Forms.MenuItem windowSplitVerticallyMenuItem;
		private System.Windows.Forms.MenuItem outliningStartAutomaticOutliningMenuItem;
		private System.Windows.Forms.MenuItem outliningStopOutliningMenuItem;
		private System.Windows.Forms.Panel panel2;
		private System.ComponentModel.IContainer components;

		// Private instance members
		//
		private bool bDirty = false;

		/// <summary>
		/// Builds the controls and wires the events InitializeComponent attaches: load, drag and
		/// drop, language loading and document text change.
		/// </summary>
		public TextForm()
		{
            InitializeComponent();
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			// Only the image list is created in the components container; the other controls are
			// children of this control, so base.Dispose releases them through the Controls tree.
			if ( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}


		#region Windows Form Designer generated code
		/// <summary>
		/// Designer layout: uiToolBarDockAreaPanel holds controlContainerPanel, which holds panel2
		/// with the editor inside, plus the hidden listBox1 and the status bar. Each item's Index
		/// sets its order inside its parent menu. Menu items get text, shortcuts and check state
		/// here but no Click handlers, and only the editor and this control get event handlers.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(TextForm));
			ActiproSoftware.SyntaxEditor.Document document1 = new ActiproSoftware.SyntaxEditor.Document();
			this.mTableSort = new System.Windows.Forms.MenuItem();
			this.mInsertTable = new System.Windows.Forms.MenuItem();
			this.mTable = new System.Windows.Forms.MenuItem();
			this.menuItem8 = new System.Windows.Forms.MenuItem();
			this.mStripFirstColumn = new System.Windows.Forms.MenuItem();
			this.mStripColumn1 = new System.Windows.Forms.MenuItem();
			this.mStripThirdColumn = new System.Windows.Forms.MenuItem();
			this.mStripFourthCOlumn = new System.Windows.Forms.MenuItem();
			this.mStripFifthColumn = new System.Windows.Forms.MenuItem();
			this.mStripSixthColumn = new System.Windows.Forms.MenuItem();
			this.mStripSeventhColumn = new System.Windows.Forms.MenuItem();
			this.mSystem = new System.Windows.Forms.MenuItem();
			this.mRemoveDuplicates = new System.Windows.Forms.MenuItem();
			this.mSort = new System.Windows.Forms.MenuItem();
			this.menuItem9 = new System.Windows.Forms.MenuItem();
			this.mFramework = new System.Windows.Forms.MenuItem();
			this.menuItem10 = new System.Windows.Forms.MenuItem();
			this.menuItem15 = new System.Windows.Forms.MenuItem();
			this.saveFileDialog = new System.Windows.Forms.SaveFileDialog();
			this.mHelpOnTheWeb = new System.Windows.Forms.MenuItem();
			this.positionPanel = new System.Windows.Forms.StatusBarPanel();
			this.languagePanel = new System.Windows.Forms.StatusBarPanel();
			this.statePanel = new System.Windows.Forms.StatusBarPanel();
			this.tokenPanel = new System.Windows.Forms.StatusBarPanel();
			this.hierarchyLevelPanel = new System.Windows.Forms.StatusBarPanel();
			this.messagePanel = new System.Windows.Forms.StatusBarPanel();
			this.helpAboutMenuItem = new System.Windows.Forms.MenuItem();
			this.helpMenuItem = new System.Windows.Forms.MenuItem();
			this.menuItem24 = new System.Windows.Forms.MenuItem();
			this.mBuild = new System.Windows.Forms.MenuItem();
			this.mSaveCompileAndRun = new System.Windows.Forms.MenuItem();
			this.mInsertSQL = new System.Windows.Forms.MenuItem();
			this.mInsertFlash = new System.Windows.Forms.MenuItem();
			this.mModeEditor = new System.Windows.Forms.MenuItem();
			this.menuItem13 = new System.Windows.Forms.MenuItem();
			this.mModeSearch = new System.Windows.Forms.MenuItem();
			this.menuItem25 = new System.Windows.Forms.MenuItem();
			this.mClickOnce = new System.Windows.Forms.MenuItem();
			this.mDICOM = new System.Windows.Forms.MenuItem();
			this.mDirectXXFile = new System.Windows.Forms.MenuItem();
			this.mInsertASPNET = new System.Windows.Forms.MenuItem();
			this.menuItem21 = new System.Windows.Forms.MenuItem();
			this.mHyperlink = new System.Windows.Forms.MenuItem();
			this.mFormattedTextBlock = new System.Windows.Forms.MenuItem();
			this.mHelloWorld = new System.Windows.Forms.MenuItem();
			this.mGenerics = new System.Windows.Forms.MenuItem();
			this.mInsertCSharp = new System.Windows.Forms.MenuItem();
			this.toolsHighlightingStyleEditorMenuItem = new System.Windows.Forms.MenuItem();
			this.menuItem26 = new System.Windows.Forms.MenuItem();
			this.mAutoFormat = new System.Windows.Forms.MenuItem();
			this.menuItem18 = new System.Windows.Forms.MenuItem();
			this.menuItem6 = new System.Windows.Forms.MenuItem();
			this.singleLineModeDemoMenuItem = new System.Windows.Forms.MenuItem();
			this.mFont = new System.Windows.Forms.MenuItem();
			this.menuItem14 = new System.Windows.Forms.MenuItem();
			this.editIndentMenuItem = new System.Windows.Forms.MenuItem();
			this.editOutdentMenuItem = new System.Windows.Forms.MenuItem();
			this.editCommentSelectionMenuItem = new System.Windows.Forms.MenuItem();
			this.editUncommentSelectionMenuItem = new System.Windows.Forms.MenuItem();
			this.editMakeUppercaseMenuItem = new System.Windows.Forms.MenuItem();
			this.editMakeLowercaseMenuItem = new System.Windows.Forms.MenuItem();
			this.editDeleteHorizontalWhitespaceMenuItem = new System.Windows.Forms.MenuItem();
			this.menuItem5 = new System.Windows.Forms.MenuItem();
			this.menuItem12 = new System.Windows.Forms.MenuItem();
			this.languageReparseDocumentMenuItem = new System.Windows.Forms.MenuItem();
			this.redoNames = new System.Windows.Forms.ContextMenu();
			this.redoName1MenuItem = new System.Windows.Forms.MenuItem();
			this.redoName2MenuItem = new System.Windows.Forms.MenuItem();
			this.redoName3MenuItem = new System.Windows.Forms.MenuItem();
			this.redoName4MenuItem = new System.Windows.Forms.MenuItem();
			this.redoName5MenuItem = new System.Windows.Forms.MenuItem();
			this.languageNoneMenuItem = new System.Windows.Forms.MenuItem();
			this.languageDynamicallyCreateMenuItem = new System.Windows.Forms.MenuItem();
			this.languageCustomMenuItem = new System.Windows.Forms.MenuItem();
			this.languageINIFileMenuItem = new System.Windows.Forms.MenuItem();
			this.languagePythonMenuItem = new System.Windows.Forms.MenuItem();
			this.languageHTMLMenuItem = new System.Windows.Forms.MenuItem();
			this.languageXMLMenuItem = new System.Windows.Forms.MenuItem();
			this.languageSQLMenuItem = new System.Windows.Forms.MenuItem();
			this.languageVBScriptMenuItem = new System.Windows.Forms.MenuItem();
			this.languageJScriptMenuItem = new System.Windows.Forms.MenuItem();
			this.languageCSSMenuItem = new System.Windows.Forms.MenuItem();
			this.undoNames = new System.Windows.Forms.ContextMenu();
			this.undoName1MenuItem = new System.Windows.Forms.MenuItem();
			this.undoName2MenuItem = new System.Windows.Forms.MenuItem();
			this.undoName3MenuItem = new System.Windows.Forms.MenuItem();
			this.undoName4MenuItem = new System.Windows.Forms.MenuItem();
			this.undoName5MenuItem = new System.Windows.Forms.MenuItem();
			this.imageList = new System.Windows.Forms.ImageList(this.components);
			this.uiToolBarDockAreaPanel = new System.Windows.Forms.Panel();
			this.controlContainerPanel = new System.Windows.Forms.Panel();
			this.panel2 = new System.Windows.Forms.Panel();
			this.editor = new ActiproSoftware.SyntaxEditor.SyntaxEditor();
			this.listBox1 = new System.Windows.Forms.ListBox();
			this.statusBar = new System.Windows.Forms.StatusBar();
			this.mInsertFile = new System.Windows.Forms.MenuItem();
			this.mRevert = new System.Windows.Forms.MenuItem();
			this.mClose = new System.Windows.Forms.MenuItem();
			this.fileNewMenuItem = new System.Windows.Forms.MenuItem();
			this.mSaveAs = new System.Windows.Forms.MenuItem();
			this.fileSaveMenuItem = new System.Windows.Forms.MenuItem();
			this.menuItem19 = new System.Windows.Forms.MenuItem();
			this.fileMenuItem = new System.Windows.Forms.MenuItem();
			this.fileOpenMenuItem = new System.Windows.Forms.MenuItem();
			this.mSaveandClose = new System.Windows.Forms.MenuItem();
			this.fileSaveAsHtmlMenuItem = new System.Windows.Forms.MenuItem();
			this.fileSaveAsRtfMenuItem = new System.Windows.Forms.MenuItem();
			this.fileSeparatorMenuItem = new System.Windows.Forms.MenuItem();
			this.mSelectFolder = new System.Windows.Forms.MenuItem();
			this.mExplore = new System.Windows.Forms.MenuItem();
			this.mFindInFolder = new System.Windows.Forms.MenuItem();
			this.menuItem2 = new System.Windows.Forms.MenuItem();
			this.mAssociate = new System.Windows.Forms.MenuItem();
			this.mAssociateASPX = new System.Windows.Forms.MenuItem();
			this.menuItem1 = new System.Windows.Forms.MenuItem();
			this.fileAutoLoadLanguageExampleTextMenuItem = new System.Windows.Forms.MenuItem();
			this.menuItem3 = new System.Windows.Forms.MenuItem();
			this.filePageSetupMenuItem = new System.Windows.Forms.MenuItem();
			this.filePrintPreviewMenuItem = new System.Windows.Forms.MenuItem();
			this.filePrintMenuItem = new System.Windows.Forms.MenuItem();
			this.menuItem4 = new System.Windows.Forms.MenuItem();
			this.mSendTo = new System.Windows.Forms.MenuItem();
			this.mProperties = new System.Windows.Forms.MenuItem();
			this.menuItem20 = new System.Windows.Forms.MenuItem();
			this.mAcquireText = new System.Windows.Forms.MenuItem();
			this.menuItem22 = new System.Windows.Forms.MenuItem();
			this.fileExitMenuItem = new System.Windows.Forms.MenuItem();
			this.editSeparatorMenuItem = new System.Windows.Forms.MenuItem();
			this.languageVBDotNetMenuItem = new System.Windows.Forms.MenuItem();
			this.languageCSharpMenuItem = new System.Windows.Forms.MenuItem();
			this.searchGoToLineMenuItem = new System.Windows.Forms.MenuItem();
			this.editDeleteMenuItem = new System.Windows.Forms.MenuItem();
			this.editClearBookmarksMenuItem = new System.Windows.Forms.MenuItem();
			this.editCopyMenuItem = new System.Windows.Forms.MenuItem();
			this.editMarkLineModificationsMenuItem = new System.Windows.Forms.MenuItem();
			this.editUndoMenuItem = new System.Windows.Forms.MenuItem();
			this.editMenuItem = new System.Windows.Forms.MenuItem();
			this.editRedoMenuItem = new System.Windows.Forms.MenuItem();
			this.editCutMenuItem = new System.Windows.Forms.MenuItem();
			this.editPasteMenuItem = new System.Windows.Forms.MenuItem();
			this.menuItem23 = new System.Windows.Forms.MenuItem();
			this.mClear = new System.Windows.Forms.MenuItem();
			this.mSelectAll = new System.Windows.Forms.MenuItem();
			this.menuItem11 = new System.Windows.Forms.MenuItem();
			this.searchFindMenuItem = new System.Windows.Forms.MenuItem();
			this.mFindNext = new System.Windows.Forms.MenuItem();
			this.mFindPrevious = new System.Windows.Forms.MenuItem();
			this.menuItem7 = new System.Windows.Forms.MenuItem();
			this.mUnderscoresToSpaces = new System.Windows.Forms.MenuItem();
			this.mSpacesToCommas = new System.Windows.Forms.MenuItem();
			this.mFindDelete = new System.Windows.Forms.MenuItem();
			this.menuItem16 = new System.Windows.Forms.MenuItem();
			this.openFileDialog = new System.Windows.Forms.OpenFileDialog();
			this.editNextBookmarkMenuItem = new System.Windows.Forms.MenuItem();
			this.outliningHideSelectionMenuItem = new System.Windows.Forms.MenuItem();
			this.editPreviousBookmarkMenuItem = new System.Windows.Forms.MenuItem();
			this.editToggleBookmarkMenuItem = new System.Windows.Forms.MenuItem();
			this.outliningToggleAllOutliningMenuItem = new System.Windows.Forms.MenuItem();
			this.outliningToggleOutliningExpansionMenuItem = new System.Windows.Forms.MenuItem();
			this.outliningStopHidingCurrentMenuItem = new System.Windows.Forms.MenuItem();
			this.editBookmarksMenuItem = new System.Windows.Forms.MenuItem();
			this.languageSaveToEncryptedXmlMenuItem = new System.Windows.Forms.MenuItem();
			this.languageLoadFromEncryptedXmlMenuItem = new System.Windows.Forms.MenuItem();
			this.languageMenuItem = new System.Windows.Forms.MenuItem();
			this.mDynamicLanguage = new System.Windows.Forms.MenuItem();
			this.mDictionary = new System.Windows.Forms.MenuItem();
			this.mAdjectiveDictionary = new System.Windows.Forms.MenuItem();
			this.mVerbDictionary = new System.Windows.Forms.MenuItem();
			this.mLoadNounDictionary = new System.Windows.Forms.MenuItem();
			this.menuItem28 = new System.Windows.Forms.MenuItem();
			this.menuItem27 = new System.Windows.Forms.MenuItem();
			this.windowNoSplitsMenuItem = new System.Windows.Forms.MenuItem();
			this.mCommonText = new System.Windows.Forms.MenuItem();
			this.mInsert = new System.Windows.Forms.MenuItem();
			this.menuItem29 = new System.Windows.Forms.MenuItem();
			this.windowSplitFourWayMenuItem = new System.Windows.Forms.MenuItem();
			this.mainMenu = new System.Windows.Forms.MainMenu();
			this.mView = new System.Windows.Forms.MenuItem();
			this.windowSplitHorizontallyMenuItem = new System.Windows.Forms.MenuItem();
			this.windowSplitVerticallyMenuItem = new System.Windows.Forms.MenuItem();
			this.outliningStartAutomaticOutliningMenuItem = new System.Windows.Forms.MenuItem();
			this.outliningStopOutliningMenuItem = new System.Windows.Forms.MenuItem();
			((System.ComponentModel.ISupportInitialize)(this.positionPanel)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.languagePanel)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.statePanel)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.tokenPanel)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.hierarchyLevelPanel)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.messagePanel)).BeginInit();
			this.uiToolBarDockAreaPanel.SuspendLayout();
			this.controlContainerPanel.SuspendLayout();
			this.panel2.SuspendLayout();
			this.SuspendLayout();
			// 
			// mTableSort
			// 
			this.mTableSort.Enabled = false;
			this.mTableSort.Index = 1;
			this.mTableSort.Text = "&Sort";
			// 
			// mInsertTable
			// 
			this.mInsertTable.Enabled = false;
			this.mInsertTable.Index = 0;
			this.mInsertTable.Text = "&Insert";
			// 
			// mTable
			// 
			this.mTable.Index = 10;
			this.mTable.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
																																					this.mInsertTable,
																																					this.mTableSort,
																																					this.menuItem8,
																																					this.mStripFirstColumn,
																																					this.mStripColumn1,
																																					this.mStripThirdColumn,
																																					this.mStripFourthCOlumn,
																																					this.mStripFifthColumn,
																																					this.mStripSixthColumn,
																																					this.mStripSeventhColumn});
			this.mTable.Text = "T&able";
			// 
			// menuItem8
			// 
			this.menuItem8.Index = 2;
			this.menuItem8.Text = "-";
			// 
			// mStripFirstColumn
			// 
			this.mStripFirstColumn.Index = 3;
			this.mStripFirstColumn.Text = "Crop To First Column";
			// 
			// mStripColumn1
			// 
			this.mStripColumn1.Index = 4;
			this.mStripColumn1.Text = "Crop To Second Column";
			// 
			// mStripThirdColumn
			// 
			this.mStripThirdColumn.Index = 5;
			this.mStripThirdColumn.Text = "Crop To Third Column";
			// 
			// mStripFourthCOlumn
			// 
			this.mStripFourthCOlumn.Index = 6;
			this.mStripFourthCOlumn.Text = "Crop To Fourth Column";
			// 
			// mStripFifthColumn
			// 
			this.mStripFifthColumn.Index = 7;
			this.mStripFifthColumn.Text = "Crop To Fifth Column";
			// 
			// mStripSixthColumn
			// 
			this.mStripSixthColumn.Index = 8;
			this.mStripSixthColumn.Text = "Crop To Sixth Column";
			// 
			// mStripSeventhColumn
			// 
			this.mStripSeventhColumn.Index = 9;
			this.mStripSeventhColumn.Text = "Crop To Seventh Column";
			// 
			// mSystem
			// 
			this.mSystem.Index = 0;
			this.mSystem.Text = "System";
			// 
			// mRemoveDuplicates
			// 
			this.mRemoveDuplicates.Index = 16;
			this.mRemoveDuplicates.Text = "Remove Duplicate Lines";
			// 
			// mSort
			// 
			this.mSort.Index = 15;
			this.mSort.Text = "Sort Lines";
			// 
			// menuItem9
			// 
			this.menuItem9.Index = 14;
			this.menuItem9.Text = "-";
			// 
			// mFramework
			// 
			this.mFramework.Index = 8;
			this.mFramework.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
																																							 this.mSystem});
			this.mFramework.Text = "Framework";
			// 
			// menuItem10
			// 
			this.menuItem10.Index = 19;
			this.menuItem10.Text = "-";
			// 
			// menuItem15
			// 
			this.menuItem15.Index = 17;
			this.menuItem15.Text = "-";
			// 
			// mHelpOnTheWeb
			// 
			this.mHelpOnTheWeb.Index = 1;
			this.mHelpOnTheWeb.Shortcut = System.Windows.Forms.Shortcut.F1;
			this.mHelpOnTheWeb.Text = "&Help on the Web";
			// 
			// positionPanel
			// 
			this.positionPanel.Width = 150;
			// 
			// languagePanel
			// 
			this.languagePanel.Width = 50;
			// 
			// statePanel
			// 
			this.statePanel.Width = 150;
			// 
			// tokenPanel
			// 
			this.tokenPanel.Width = 250;
			// 
			// hierarchyLevelPanel
			// 
			this.hierarchyLevelPanel.Width = 25;
			// 
			// messagePanel
			// 
			this.messagePanel.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring;
			this.messagePanel.Text = "Ready";
			this.messagePanel.Width = 247;
			// 
			// helpAboutMenuItem
			// 
			this.helpAboutMenuItem.Enabled = false;
			this.helpAboutMenuItem.Index = 0;
			this.helpAboutMenuItem.Text = "&About Ralvetro NetLingua...";
			// 
			// helpMenuItem
			// 
			this.helpMenuItem.Index = 11;
			this.helpMenuItem.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
																																									this.helpAboutMenuItem,
																																									this.mHelpOnTheWeb});
			this.helpMenuItem.Text = "&Help";
			// 
			// menuItem24
			// 
			this.menuItem24.Index = 11;
			this.menuItem24.Text = "-";
			// 
			// mBuild
			// 
			this.mBuild.Index = 5;
			this.mBuild.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
																																					 this.mSaveCompileAndRun});
			this.mBuild.Text = "&Build";
			// 
			// mSaveCompileAndRun
			// 
			this.mSaveCompileAndRun.Index = 0;
			this.mSaveCompileAndRun.Shortcut = System.Windows.Forms.Shortcut.F5;
			this.mSaveCompileAndRun.Text = "Save Compile and Run";
			// 
			// mInsertSQL
			// 
			this.mInsertSQL.Index = 8;
			this.mInsertSQL.Text = "SQL";
			// 
			// mInsertFlash
			// 
			this.mInsertFlash.Index = 7;
			this.mInsertFlash.Text = "Flash";
			// 
			// mModeEditor
			// 
			this.mModeEditor.Index = 0;
			this.mModeEditor.Shortcut = System.Windows.Forms.Shortcut.F2;
			this.mModeEditor.Text = "Click to Edit";
			// 
			// menuItem13
			// 
			this.menuItem13.Index = 6;
			this.menuItem13.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
																																								this.mModeEditor,
																																								this.mModeSearch,
																																								this.menuItem25,
																																								this.mClickOnce,
																																								this.mDICOM,
																																								this.mDirectXXFile});
			this.menuItem13.Text = "I&nternet";
			// 
			// mModeSearch
			// 
			this.mModeSearch.Index = 1;
			this.mModeSearch.Shortcut = System.Windows.Forms.Shortcut.F3;
			this.mModeSearch.Text = "Click to Search Internet";
			// 
			// menuItem25
			// 
			this.menuItem25.Index = 2;
			this.menuItem25.Text = "-";
			// 
			// mClickOnce
			// 
			this.mClickOnce.Index = 3;
			this.mClickOnce.Text = "ClickOnce";
			// 
			// mDICOM
			// 
			this.mDICOM.Index = 4;
			this.mDICOM.Text = "DICOM";
			// 
			// mDirectXXFile
			// 
			this.mDirectXXFile.Index = 5;
			this.mDirectXXFile.Text = "DirectX X File";
			// 
			// mInsertASPNET
			// 
			this.mInsertASPNET.Index = 6;
			this.mInsertASPNET.Text = "ASP.NET";
			// 
			// menuItem21
			// 
			this.menuItem21.Index = 4;
			this.menuItem21.Text = "-";
			// 
			// mHyperlink
			// 
			this.mHyperlink.Enabled = false;
			this.mHyperlink.Index = 3;
			this.mHyperlink.Text = "Hyperlink";
			// 
			// mFormattedTextBlock
			// 
			this.mFormattedTextBlock.Enabled = false;
			this.mFormattedTextBlock.Index = 2;
			this.mFormattedTextBlock.Text = "Formatted Text Block";
			// 
			// mHelloWorld
			// 
			this.mHelloWorld.Index = 1;
			this.mHelloWorld.Text = "Hello World";
			// 
			// mGenerics
			// 
			this.mGenerics.Index = 0;
			this.mGenerics.Text = "Generics";
			// 
			// mInsertCSharp
			// 
			this.mInsertCSharp.Index = 5;
			this.mInsertCSharp.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
																																									this.mGenerics,
																																									this.mHelloWorld});
			this.mInsertCSharp.Text = "C#";
			// 
			// toolsHighlightingStyleEditorMenuItem
			// 
			this.toolsHighlightingStyleEditorMenuItem.Index = 3;
			this.toolsHighlightingStyleEditorMenuItem.Text = "Style...";
			// 
			// menuItem26
			// 
			this.menuItem26.Index = 2;
			this.menuItem26.Text = "-";
			// 
			// mAutoFormat
			// 
			this.mAutoFormat.Index = 1;
			this.mAutoFormat.Text = "AutoFormat";
			// 
			// menuItem18
			// 
			this.menuItem18.Index = 8;
			this.menuItem18.Text = "-";
			// 
			// menuItem6
			// 
			this.menuItem6.Index = 5;
			this.menuItem6.Text = "-";
			// 
			// singleLineModeDemoMenuItem
			// 
			this.singleLineModeDemoMenuItem.Index = 4;
			this.singleLineModeDemoMenuItem.Text = "Single-Line Style...";
			// 
			// mFont
			// 
			this.mFont.Index = 0;
			this.mFont.Text = "&Font";
			// 
			// menuItem14
			// 
			this.menuItem14.Index = 7;
			this.menuItem14.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
																																								this.mFont,
																																								this.mAutoFormat,
																																								this.menuItem26,
																																								this.toolsHighlightingStyleEditorMenuItem,
																																								this.singleLineModeDemoMenuItem,
																																								this.menuItem6,
																																								this.editIndentMenuItem,
																																								this.editOutdentMenuItem,
																																								this.menuItem18,
																																								this.editCommentSelectionMenuItem,
																																								this.editUncommentSelectionMenuItem,
																																								this.menuItem24,
																																								this.editMakeUppercaseMenuItem,
																																								this.editMakeLowercaseMenuItem,
																																								this.menuItem9,
																																								this.mSort,
																																								this.mRemoveDuplicates,
																																								this.menuItem15,
																																								this.editDeleteHorizontalWhitespaceMenuItem,
																																								this.menuItem10});
			this.menuItem14.Text = "Format";
			// 
			// editIndentMenuItem
			// 
			this.editIndentMenuItem.Index = 6;
			this.editIndentMenuItem.Text = "Indent";
			// 
			// editOutdentMenuItem
			// 
			this.editOutdentMenuItem.Index = 7;
			this.editOutdentMenuItem.Text = "Outdent";
			// 
			// editCommentSelectionMenuItem
			// 
			this.editCommentSelectionMenuItem.Index = 9;
			this.editCommentSelectionMenuItem.Text = "Comment Selection";
			// 
			// editUncommentSelectionMenuItem
			// 
			this.editUncommentSelectionMenuItem.Index = 10;
			this.editUncommentSelectionMenuItem.Text = "Uncomment Selection";
			// 
			// editMakeUppercaseMenuItem
			// 
			this.editMakeUppercaseMenuItem.Index = 12;
			this.editMakeUppercaseMenuItem.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftU;
			this.editMakeUppercaseMenuItem.Text = "Make Uppercase";
			// 
			// editMakeLowercaseMenuItem
			// 
			this.editMakeLowercaseMenuItem.Index = 13;
			this.editMakeLowercaseMenuItem.Shortcut = System.Windows.Forms.Shortcut.CtrlU;
			this.editMakeLowercaseMenuItem.Text = "Make Lowercase";
			// 
			// editDeleteHorizontalWhitespaceMenuItem
			// 
			this.editDeleteHorizontalWhitespaceMenuItem.Index = 18;
			this.editDeleteHorizontalWhitespaceMenuItem.Text = "Delete Horizontal Whitespace";
			// 
			// menuItem5
			// 
			this.menuItem5.Index = 10;
			this.menuItem5.Text = "-";
			// 
			// menuItem12
			// 
			this.menuItem12.Index = 5;
			this.menuItem12.Text = "-";
			// 
			// languageReparseDocumentMenuItem
			// 
			this.languageReparseDocumentMenuItem.Index = 4;
			this.languageReparseDocumentMenuItem.Text = "Reparse Document";
			this.languageReparseDocumentMenuItem.Visible = false;

			// redoNames
			// 

			this.redoNames.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
																																							 this.redoName1MenuItem,
																																							 this.redoName2MenuItem,
																																							 this.redoName3MenuItem,
																																							 this.redoName4MenuItem,
																																							 this.redoName5MenuItem});
			// 
			// redoName1MenuItem
			// 
			this.redoName1MenuItem.Index = 0;
			this.redoName1MenuItem.Text = "Redo1";
			// 
			// redoName2MenuItem
			// 
			this.redoName2MenuItem.Index = 1;
			this.redoName2MenuItem.Text = "Redo2";
			// 
			// redoName3MenuItem
			// 
			this.redoName3MenuItem.Index = 2;
			this.redoName3MenuItem.Text = "Redo3";
			// 
			// redoName4MenuItem
			// 
			this.redoName4MenuItem.Index = 3;
			this.redoName4MenuItem.Text = "Redo4";
			// 
			// redoName5MenuItem
			// 
			this.redoName5MenuItem.Index = 4;
			this.redoName5MenuItem.Text = "Redo5";
			// 
			// languageNoneMenuItem
			// 
			this.languageNoneMenuItem.Checked = true;
			this.languageNoneMenuItem.Index = 11;
			this.languageNoneMenuItem.RadioCheck = true;
			this.languageNoneMenuItem.Text = "&None";
			// 
			// languageDynamicallyCreateMenuItem
			// 
			this.languageDynamicallyCreateMenuItem.Index = 3;
			this.languageDynamicallyCreateMenuItem.Text = "Dynamically Create";
			this.languageDynamicallyCreateMenuItem.Visible = false;
			// 
			// languageCustomMenuItem
			// 
			this.languageCustomMenuItem.Index = 22;
			this.languageCustomMenuItem.Text = "Custom...";
			// 
			// languageINIFileMenuItem
			// 
			this.languageINIFileMenuItem.Index = 21;
			this.languageINIFileMenuItem.RadioCheck = true;
			this.languageINIFileMenuItem.Text = "&INI File";
			// 
			// languagePythonMenuItem
			// 
			this.languagePythonMenuItem.Index = 20;
			this.languagePythonMenuItem.RadioCheck = true;
			this.languagePythonMenuItem.Text = "&Python";
			// 
			// languageHTMLMenuItem
			// 
			this.languageHTMLMenuItem.Index = 16;
			this.languageHTMLMenuItem.RadioCheck = true;
			this.languageHTMLMenuItem.Text = "&HTML";
			// 
			// languageXMLMenuItem
			// 
			this.languageXMLMenuItem.Index = 15;
			this.languageXMLMenuItem.RadioCheck = true;
			this.languageXMLMenuItem.Text = "&XML";
			// 
			// languageSQLMenuItem
			// 
			this.languageSQLMenuItem.Index = 14;
			this.languageSQLMenuItem.RadioCheck = true;
			this.languageSQLMenuItem.Text = "S&QL";
			// 
			// languageVBScriptMenuItem
			// 
			this.languageVBScriptMenuItem.Index = 19;
			this.languageVBScriptMenuItem.RadioCheck = true;
			this.languageVBScriptMenuItem.Text = "VBScrip&t";
			// 
			// languageJScriptMenuItem
			// 
			this.languageJScriptMenuItem.Index = 18;
			this.languageJScriptMenuItem.RadioCheck = true;
			this.languageJScriptMenuItem.Text = "&JScript";
			// 
			// languageCSSMenuItem
			// 
			this.languageCSSMenuItem.Index = 17;
			this.languageCSSMenuItem.RadioCheck = true;
			this.languageCSSMenuItem.Text = "C&SS";
			// 
			// undoNames
			// 
			this.undoNames.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
																																							 this.undoName1MenuItem,
																																							 this.undoName2MenuItem,
																																							 this.undoName3MenuItem,
																																							 this.undoName4MenuItem,
																																							 this.undoName5MenuItem});
			// 
			// undoName1MenuItem
			// 
			this.undoName1MenuItem.Index = 0;
			this.undoName1MenuItem.Text = "Undo1";
			// 
			// undoName2MenuItem
			// 
			this.undoName2MenuItem.Index = 1;
			this.undoName2MenuItem.Text = "Undo2";
			// 
			// undoName3MenuItem
			// 
			this.undoName3MenuItem.Index = 2;
			this.undoName3MenuItem.Text = "Undo3";
			// 
			// undoName4MenuItem
			// 
			this.undoName4MenuItem.Index = 3;
			this.undoName4MenuItem.Text = "Undo4";
			// 
			// undoName5MenuItem
			// 
			this.undoName5MenuItem.Index = 4;
			this.undoName5MenuItem.Text = "Undo5";
			// 
			// imageList
			// 
			this.imageList.ImageSize = new System.Drawing.Size(16, 16);
			this.imageList.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageList.ImageStream")));
			this.imageList.TransparentColor = System.Drawing.Color.Transparent;
			// 
			// uiToolBarDockAreaPanel
			// 
			this.uiToolBarDockAreaPanel.Controls.Add(this.controlContainerPanel);
			this.uiToolBarDockAreaPanel.Dock = System.Windows.Forms.DockStyle.Fill;
			this.uiToolBarDockAreaPanel.Location = new System.Drawing.Point(0, 0);
			this.uiToolBarDockAreaPanel.Name = "uiToolBarDockAreaPanel";
			this.uiToolBarDockAreaPanel.Size = new System.Drawing.Size(888, 560);
			this.uiToolBarDockAreaPanel.TabIndex = 14;
			// 
			// controlContainerPanel
			// 
			this.controlContainerPanel.Controls.Add(this.panel2);
			this.controlContainerPanel.Controls.Add(this.listBox1);
			this.controlContainerPanel.Controls.Add(this.statusBar);
			this.controlContainerPanel.Dock = System.Windows.Forms.DockStyle.Fill;
			this.controlContainerPanel.Location = new System.Drawing.Point(0, 0);
			this.controlContainerPanel.Name = "controlContainerPanel";
			this.controlContainerPanel.Size = new System.Drawing.Size(888, 560);
			this.controlContainerPanel.TabIndex = 8;
			this.controlContainerPanel.Paint += new System.Windows.Forms.PaintEventHandler(this.controlContainerPanel_Paint);
			// 
			// panel2
			// 
			this.panel2.Controls.Add(this.editor);
			this.panel2.Dock = System.Windows.Forms.DockStyle.Fill;
			this.panel2.Location = new System.Drawing.Point(0, 0);
			this.panel2.Name = "panel2";
			this.panel2.Size = new System.Drawing.Size(888, 539);
			this.panel2.TabIndex = 9;
			// 
			// editor
			// 
			this.editor.AllowDrop = true;
			this.editor.BracketHighlightingVisible = true;
			this.editor.Dock = System.Windows.Forms.DockStyle.Fill;
			this.editor.DockPadding.All = 10;
			this.editor.Document = document1;
			this.editor.LineNumberMarginVisible = true;
			this.editor.Location = new System.Drawing.Point(0, 0);
			this.editor.Name = "editor";
			this.editor.Size = new System.Drawing.Size(888, 539);
			this.editor.TabIndex = 1;
			this.editor.UnicodeEnabled = true;
			this.editor.WordWrap = ActiproSoftware.SyntaxEditor.WordWrapType.Whitespace;
			this.editor.DragOver += new System.Windows.Forms.DragEventHandler(this.editor_DragOver);
			this.editor.DocumentSyntaxLanguageLoading += new ActiproSoftware.SyntaxEditor.SyntaxLanguageEventHandler(this.editor_DocumentSyntaxLanguageLoading);
			this.editor.DocumentTextChanged += new ActiproSoftware.SyntaxEditor.DocumentModificationEventHandler(this.editor_DocumentTextChanged);
			this.editor.DragDrop += new System.Windows.Forms.DragEventHandler(this.editor_DragDrop);

			this.editor.MouseHover += new System.EventHandler(this.editor_MouseHover);
			this.editor.DragLeave += new System.EventHandler(this.editor_DragLeave);
			this.editor.Click += new System.EventHandler(this.editor_Click_1);
			this.editor.DragEnter += new System.Windows.Forms.DragEventHandler(this.editor_DragEnter);
			// 
			// listBox1
			// 
			this.listBox1.Location = new System.Drawing.Point(472, 24);
			this.listBox1.Name = "listBox1";
			this.listBox1.Size = new System.Drawing.Size(88, 134);
			this.listBox1.TabIndex = 2;
			this.listBox1.Visible = false;
			// 
			// statusBar
			// 
			this.statusBar.Location = new System.Drawing.Point(0, 539);
			this.statusBar.Name = "statusBar";
			this.statusBar.Panels.AddRange(new System.Windows.Forms.StatusBarPanel[] {
																																									this.positionPanel,
																																									this.languagePanel,
																																									this.statePanel,
																																									this.tokenPanel,
																																									this.hierarchyLevelPanel,
																																									this.messagePanel});
			this.statusBar.ShowPanels = true;
			this.statusBar.Size = new System.Drawing.Size(888, 21);
			this.statusBar.TabIndex = 3;
			// 
			// mInsertFile
			// 
			this.mInsertFile.Enabled = false;
			this.mInsertFile.Index = 1;
			this.mInsertFile.Text = "&File";
			// 
			// mRevert
			// 
			this.mRevert.Enabled = false;
			this.mRevert.Index = 3;
			this.mRevert.Shortcut = System.Windows.Forms.Shortcut.CtrlR;
			this.mRevert.Text = "Revert";
			// 
			// mClose
			// 
			this.mClose.Index = 2;
			this.mClose.Text = "Close";
			// 
			// fileNewMenuItem
			// 
			this.fileNewMenuItem.Index = 0;
			this.fileNewMenuItem.Shortcut = System.Windows.Forms.Shortcut.CtrlN;
			this.fileNewMenuItem.Text = "&New";
			// 
			// mSaveAs
			// 
			this.mSaveAs.Index = 6;
			this.mSaveAs.Text = "Save &As";
			// 
			// fileSaveMenuItem
			// 
			this.fileSaveMenuItem.Index = 5;
			this.fileSaveMenuItem.Shortcut = System.Windows.Forms.Shortcut.CtrlS;
			this.fileSaveMenuItem.Text = "&Save";
			// 
			// menuItem19
			// 
			this.menuItem19.Index = 4;
			this.menuItem19.Text = "-";
			// 
			// fileMenuItem
			// 
			this.fileMenuItem.Index = 0;
			this.fileMenuItem.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
																																									this.fileNewMenuItem,
																																									this.fileOpenMenuItem,
																																									this.mClose,
																																									this.mRevert,
																																									this.menuItem19,
																																									this.fileSaveMenuItem,
																																									this.mSaveAs,
																																									this.mSaveandClose,
																																									this.fileSaveAsHtmlMenuItem,
																																									this.fileSaveAsRtfMenuItem,
																																									this.fileSeparatorMenuItem,
																																									this.mSelectFolder,
																																									this.mExplore,
																																									this.mFindInFolder,
																																									this.menuItem2,
																																									this.mAssociate,
																																									this.mAssociateASPX,
																																									this.menuItem1,
																																									this.fileAutoLoadLanguageExampleTextMenuItem,
																																									this.menuItem3,
																																									this.filePageSetupMenuItem,
																																									this.filePrintPreviewMenuItem,
																																									this.filePrintMenuItem,
																																									this.menuItem4,
																																									this.mSendTo,
																																									this.mProperties,
																																									this.menuItem20,
																																									this.mAcquireText,
																																									this.menuItem22,
																																									this.fileExitMenuItem});
			this.fileMenuItem.Text = "&File";
			// 
			// fileOpenMenuItem
			// 
			this.fileOpenMenuItem.Index = 1;
			this.fileOpenMenuItem.Shortcut = System.Windows.Forms.Shortcut.CtrlO;
			this.fileOpenMenuItem.Text = "&Open...";
			// 
			// mSaveandClose
			// 
			this.mSaveandClose.Enabled = false;
			this.mSaveandClose.Index = 7;
			this.mSaveandClose.Shortcut = System.Windows.Forms.Shortcut.F4;
			this.mSaveandClose.Text = "Save and Close";
			// 
			// fileSaveAsHtmlMenuItem
			// 
			this.fileSaveAsHtmlMenuItem.Index = 8;
			this.fileSaveAsHtmlMenuItem.Shortcut = System.Windows.Forms.Shortcut.CtrlW;
			this.fileSaveAsHtmlMenuItem.Text = "Save as Web Pa&ge";
			// 
			// fileSaveAsRtfMenuItem
			// 
			this.fileSaveAsRtfMenuItem.Index = 9;
			this.fileSaveAsRtfMenuItem.Text = "Save as RTF";
			// 
			// fileSeparatorMenuItem
			// 
			this.fileSeparatorMenuItem.Index = 10;
			this.fileSeparatorMenuItem.Text = "-";
			// 
			// mSelectFolder
			// 
			this.mSelectFolder.Index = 11;
			this.mSelectFolder.Text = "Se&lect Folder";
			// 
			// mExplore
			// 
			this.mExplore.Index = 12;
			this.mExplore.Text = "&Explore Folder";
			// 
			// mFindInFolder
			// 
			this.mFindInFolder.Index = 13;
			this.mFindInFolder.Text = "&Find In Folder";
			// 
			// menuItem2
			// 
			this.menuItem2.Index = 14;
			this.menuItem2.Text = "-";
			// 
			// mAssociate
			// 
			this.mAssociate.Index = 15;
			this.mAssociate.Text = "Associate .TXT File Type";
			// 
			// mAssociateASPX
			// 
			this.mAssociateASPX.Index = 16;
			this.mAssociateASPX.Text = "Associate .NET File Types";
			// 
			// menuItem1
			// 
			this.menuItem1.Index = 17;
			this.menuItem1.Text = "-";
			// 
			// fileAutoLoadLanguageExampleTextMenuItem
			// 
			this.fileAutoLoadLanguageExampleTextMenuItem.Checked = true;
			this.fileAutoLoadLanguageExampleTextMenuItem.Index = 18;
			this.fileAutoLoadLanguageExampleTextMenuItem.Text = "Auto-Load Language Example Text";
			this.fileAutoLoadLanguageExampleTextMenuItem.Visible = false;
			// 
			// menuItem3
			// 
			this.menuItem3.Index = 19;
			this.menuItem3.Text = "-";
			this.menuItem3.Visible = false;
			// 
			// filePageSetupMenuItem
			// 
			this.filePageSetupMenuItem.Index = 20;
			this.filePageSetupMenuItem.Text = "Page Se&tup...";
			// 
			// filePrintPreviewMenuItem
			// 
			this.filePrintPreviewMenuItem.Index = 21;
			this.filePrintPreviewMenuItem.Text = "Print Previe&w...";
			// 
			// filePrintMenuItem
			// 
			this.filePrintMenuItem.Index = 22;
			this.filePrintMenuItem.Shortcut = System.Windows.Forms.Shortcut.CtrlP;
			this.filePrintMenuItem.Text = "&Print...";
			// 
			// menuItem4
			// 
			this.menuItem4.Index = 23;
			this.menuItem4.Text = "-";
			// 
			// mSendTo
			// 
			this.mSendTo.Enabled = false;
			this.mSendTo.Index = 24;
			this.mSendTo.Text = "Sen&d To...";
			// 
			// mProperties
			// 
			this.mProperties.Enabled = false;
			this.mProperties.Index = 25;
			this.mProperties.Text = "Propert&ies...";
			// 
			// menuItem20
			// 
			this.menuItem20.Index = 26;
			this.menuItem20.Text = "-";
			// 
			// mAcquireText
			// 
			this.mAcquireText.Enabled = false;
			this.mAcquireText.Index = 27;
			this.mAcquireText.Text = "Acquire Text";
			// 
			// menuItem22
			// 
			this.menuItem22.Index = 28;
			this.menuItem22.Text = "-";
			// 
			// fileExitMenuItem
			// 
			this.fileExitMenuItem.Index = 29;
			this.fileExitMenuItem.Text = "E&xit";
			// 
			// editSeparatorMenuItem
			// 
			this.editSeparatorMenuItem.Index = 3;
			this.editSeparatorMenuItem.Text = "-";
			// 
			// languageVBDotNetMenuItem
			// 
			this.languageVBDotNetMenuItem.Index = 13;
			this.languageVBDotNetMenuItem.RadioCheck = true;
			this.languageVBDotNetMenuItem.Text = "&VB.NET";
			// 
			// languageCSharpMenuItem
			// 
			this.languageCSharpMenuItem.Index = 12;
			this.languageCSharpMenuItem.RadioCheck = true;
			this.languageCSharpMenuItem.Text = "&C#";
			// 
			// searchGoToLineMenuItem
			// 
			this.searchGoToLineMenuItem.Index = 20;
			this.searchGoToLineMenuItem.Shortcut = System.Windows.Forms.Shortcut.CtrlG;
			this.searchGoToLineMenuItem.Text = "&Go To...";
			// 
			// editDeleteMenuItem
			// 
			this.editDeleteMenuItem.Index = 7;
			this.editDeleteMenuItem.Text = "&Delete";
			// 
			// editClearBookmarksMenuItem
			// 
			this.editClearBookmarksMenuItem.Index = 3;
			this.editClearBookmarksMenuItem.Text = "Clear Bookmarks";
			// 
			// editCopyMenuItem
			// 
			this.editCopyMenuItem.Index = 5;
			this.editCopyMenuItem.Shortcut = System.Windows.Forms.Shortcut.CtrlC;
			this.editCopyMenuItem.Text = "&Copy";
			// 
			// editMarkLineModificationsMenuItem
			// 
			this.editMarkLineModificationsMenuItem.Checked = true;
			this.editMarkLineModificationsMenuItem.Index = 2;
			this.editMarkLineModificationsMenuItem.Text = "Mark Line Modifications";
			// 
			// editUndoMenuItem
			// 
			this.editUndoMenuItem.Enabled = false;
			this.editUndoMenuItem.Index = 0;
			this.editUndoMenuItem.Shortcut = System.Windows.Forms.Shortcut.CtrlZ;
			this.editUndoMenuItem.Text = "&Undo";
			// 
			// editMenuItem
			// 
			this.editMenuItem.Index = 1;
			this.editMenuItem.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
																																								 this.editUndoMenuItem,
																																								 this.editRedoMenuItem,
																																								 this.editMarkLineModificationsMenuItem,
																																								 this.editSeparatorMenuItem,
																																								 this.editCutMenuItem,
																																								 this.editCopyMenuItem,
																																								 this.editPasteMenuItem,
																																								 this.editDeleteMenuItem,
																																								 this.menuItem23,
																																								 this.mClear,
																																								 this.mSelectAll,
																																								 this.menuItem11,
																																								 this.searchFindMenuItem,
																																								 this.mFindNext,
																																								 this.mFindPrevious,
																																								 this.menuItem7,
																																								 this.mUnderscoresToSpaces,
																																								 this.mSpacesToCommas,
																																								 this.mFindDelete,
																																								 this.menuItem16,
																																								 this.searchGoToLineMenuItem});
			this.editMenuItem.Text = "&Edit";
			// 
			// editRedoMenuItem
			// 
			this.editRedoMenuItem.Enabled = false;
			this.editRedoMenuItem.Index = 1;
			this.editRedoMenuItem.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftZ;
			this.editRedoMenuItem.Text = "&Redo";
			// 
			// editCutMenuItem
			// 
			this.editCutMenuItem.Index = 4;
			this.editCutMenuItem.Shortcut = System.Windows.Forms.Shortcut.CtrlX;
			this.editCutMenuItem.Text = "Cu&t";
			// 
			// editPasteMenuItem
			// 
			this.editPasteMenuItem.Index = 6;
			this.editPasteMenuItem.Shortcut = System.Windows.Forms.Shortcut.CtrlV;
			this.editPasteMenuItem.Text = "&Paste";
			// 
			// menuItem23
			// 
			this.menuItem23.Index = 8;
			this.menuItem23.Text = "-";
			// 
			// mClear
			// 
			this.mClear.Index = 9;
			this.mClear.Text = "Cle&ar";
			// 
			// mSelectAll
			// 
			this.mSelectAll.Enabled = false;
			this.mSelectAll.Index = 10;
			this.mSelectAll.Text = "Select A&ll";
			// 
			// menuItem11
			// 
			this.menuItem11.Index = 11;
			this.menuItem11.Text = "-";
			// 
			// searchFindMenuItem
			// 
			this.searchFindMenuItem.Index = 12;
			this.searchFindMenuItem.Shortcut = System.Windows.Forms.Shortcut.CtrlF;
			this.searchFindMenuItem.Text = "&Find/Replace...";
			// 
			// mFindNext
			// 
			this.mFindNext.Index = 13;
			this.mFindNext.Shortcut = System.Windows.Forms.Shortcut.F3;
			this.mFindNext.Text = "Find &Next";
			// 
			// mFindPrevious
			// 
			this.mFindPrevious.Index = 14;
			this.mFindPrevious.Shortcut = System.Windows.Forms.Shortcut.F2;
			this.mFindPrevious.Text = "Find P&revious";
			// 
			// menuItem7
			// 
			this.menuItem7.Index = 15;
			this.menuItem7.Text = "-";
			// 
			// mUnderscoresToSpaces
			// 
			this.mUnderscoresToSpaces.Index = 16;
			this.mUnderscoresToSpaces.Text = "Replace Underscores With Spaces";
			// 
			// mSpacesToCommas
			// 
			this.mSpacesToCommas.Index = 17;
			this.mSpacesToCommas.Text = "Replace Spaces With Commas";
			// 
			// mFindDelete
			// 
			this.mFindDelete.Enabled = false;
			this.mFindDelete.Index = 18;
			this.mFindDelete.Text = "Find and Delete Selected";
			// 
			// menuItem16
			// 
			this.menuItem16.Index = 19;
			this.menuItem16.Text = "-";
			// 
			// editNextBookmarkMenuItem
			// 
			this.editNextBookmarkMenuItem.Index = 1;
			this.editNextBookmarkMenuItem.Text = "Next Bookmark";
			// 
			// outliningHideSelectionMenuItem
			// 
			this.outliningHideSelectionMenuItem.Index = 5;
			this.outliningHideSelectionMenuItem.Text = "Hide Selection";
			// 
			// editPreviousBookmarkMenuItem
			// 
			this.editPreviousBookmarkMenuItem.Index = 2;
			this.editPreviousBookmarkMenuItem.Text = "Previous Bookmark";
			// 
			// editToggleBookmarkMenuItem
			// 
			this.editToggleBookmarkMenuItem.Index = 0;
			this.editToggleBookmarkMenuItem.Text = "Toggle Bookmark";
			// 
			// outliningToggleAllOutliningMenuItem
			// 
			this.outliningToggleAllOutliningMenuItem.Index = 9;
			this.outliningToggleAllOutliningMenuItem.Text = "Toggle All Outlining";
			// 
			// outliningToggleOutliningExpansionMenuItem
			// 
			this.outliningToggleOutliningExpansionMenuItem.Index = 8;
			this.outliningToggleOutliningExpansionMenuItem.Text = "Toggle Outlining Expansion";
			// 
			// outliningStopHidingCurrentMenuItem
			// 
			this.outliningStopHidingCurrentMenuItem.Index = 6;
			this.outliningStopHidingCurrentMenuItem.Text = "Stop Hiding";
			// 
			// editBookmarksMenuItem
			// 
			this.editBookmarksMenuItem.Index = 3;
			this.editBookmarksMenuItem.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
																																										 this.editToggleBookmarkMenuItem,
																																										 this.editNextBookmarkMenuItem,
																																										 this.editPreviousBookmarkMenuItem,
																																										 this.editClearBookmarksMenuItem});
			this.editBookmarksMenuItem.Text = "&Bookmarks";
			// 
			// languageSaveToEncryptedXmlMenuItem
			// 
			this.languageSaveToEncryptedXmlMenuItem.Index = 1;
			this.languageSaveToEncryptedXmlMenuItem.RadioCheck = true;
			this.languageSaveToEncryptedXmlMenuItem.Text = "Save to Encrypted XML...";
			this.languageSaveToEncryptedXmlMenuItem.Visible = false;
			// 
			// languageLoadFromEncryptedXmlMenuItem
			// 
			this.languageLoadFromEncryptedXmlMenuItem.Index = 0;
			this.languageLoadFromEncryptedXmlMenuItem.Text = "Load from Encrypted XML...";
			this.languageLoadFromEncryptedXmlMenuItem.Visible = false;
			// 
			// languageMenuItem
			// 
			this.languageMenuItem.Index = 9;
			this.languageMenuItem.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
																																									this.languageLoadFromEncryptedXmlMenuItem,
																																									this.languageSaveToEncryptedXmlMenuItem,
																																									this.mDynamicLanguage,
																																									this.languageDynamicallyCreateMenuItem,
																																									this.languageReparseDocumentMenuItem,
																																									this.menuItem12,
																																									this.mDictionary,
																																									this.mAdjectiveDictionary,
																																									this.mVerbDictionary,
																																									this.mLoadNounDictionary,
																																									this.menuItem5,
																																									this.languageNoneMenuItem,
																																									this.languageCSharpMenuItem,
																																									this.languageVBDotNetMenuItem,
																																									this.languageSQLMenuItem,
																																									this.languageXMLMenuItem,
																																									this.languageHTMLMenuItem,
																																									this.languageCSSMenuItem,
																																									this.languageJScriptMenuItem,
																																									this.languageVBScriptMenuItem,
																																									this.languagePythonMenuItem,
																																									this.languageINIFileMenuItem,
																																									this.languageCustomMenuItem});
			this.languageMenuItem.Text = "&Language";
			// 
			// mDynamicLanguage
			// 
			this.mDynamicLanguage.Index = 2;
			this.mDynamicLanguage.Text = "Dynamic Language";
			// 
			// mDictionary
			// 
			this.mDictionary.Index = 6;
			this.mDictionary.Text = "Load Adverb Dictionary";
			// 
			// mAdjectiveDictionary
			// 
			this.mAdjectiveDictionary.Index = 7;
			this.mAdjectiveDictionary.Text = "Load Adjective Dictionary";
			// 
			// mVerbDictionary
			// 
			this.mVerbDictionary.Index = 8;
			this.mVerbDictionary.Text = "Load Verb Dictionary";
			// 
			// mLoadNounDictionary
			// 
			this.mLoadNounDictionary.Index = 9;
			this.mLoadNounDictionary.Text = "Load Noun Dictionary";
			// 
			// menuItem28
			// 
			this.menuItem28.Index = 7;
			this.menuItem28.Text = "-";
			// 
			// menuItem27
			// 
			this.menuItem27.Index = 4;
			this.menuItem27.Text = "-";
			// 
			// windowNoSplitsMenuItem
			// 
			this.windowNoSplitsMenuItem.Checked = true;
			this.windowNoSplitsMenuItem.Index = 3;
			this.windowNoSplitsMenuItem.RadioCheck = true;
			this.windowNoSplitsMenuItem.Text = "&No Splits";
			// 
			// mCommonText
			// 
			this.mCommonText.Enabled = false;
			this.mCommonText.Index = 0;
			this.mCommonText.Text = "Common Text";
			// 
			// mInsert
			// 
			this.mInsert.Index = 4;
			this.mInsert.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
																																						this.mCommonText,
																																						this.mInsertFile,
																																						this.mFormattedTextBlock,
																																						this.mHyperlink,
																																						this.menuItem21,
																																						this.mInsertCSharp,
																																						this.mInsertASPNET,
																																						this.mInsertFlash,
																																						this.mInsertSQL});
			this.mInsert.Text = "&Insert";
			// 
			// menuItem29
			// 
			this.menuItem29.Index = 10;
			this.menuItem29.Text = "-";
			// 
			// windowSplitFourWayMenuItem
			// 
			this.windowSplitFourWayMenuItem.Index = 2;
			this.windowSplitFourWayMenuItem.RadioCheck = true;
			this.windowSplitFourWayMenuItem.Text = "Split &Four-Way";
			// 
			// mainMenu
			// 
			this.mainMenu.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
																																						 this.fileMenuItem,
																																						 this.editMenuItem,
																																						 this.mView,
																																						 this.editBookmarksMenuItem,
																																						 this.mInsert,
																																						 this.mBuild,
																																						 this.menuItem13,
																																						 this.menuItem14,
																																						 this.mFramework,
																																						 this.languageMenuItem,
																																						 this.mTable,
																																						 this.helpMenuItem});
			// 
			// mView
			// 
			this.mView.Index = 2;
			this.mView.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
																																					 this.windowSplitHorizontallyMenuItem,
																																					 this.windowSplitVerticallyMenuItem,
																																					 this.windowSplitFourWayMenuItem,
																																					 this.windowNoSplitsMenuItem,
																																					 this.menuItem27,
																																					 this.outliningHideSelectionMenuItem,
																																					 this.outliningStopHidingCurrentMenuItem,
																																					 this.menuItem28,
																																					 this.outliningToggleOutliningExpansionMenuItem,
																																					 this.outliningToggleAllOutliningMenuItem,
																																					 this.menuItem29,
																																					 this.outliningStartAutomaticOutliningMenuItem,
																																					 this.outliningStopOutliningMenuItem});
			this.mView.Text = "&View";
			// 
			// windowSplitHorizontallyMenuItem
			// 
			this.windowSplitHorizontallyMenuItem.Index = 0;
			this.windowSplitHorizontallyMenuItem.RadioCheck = true;
			this.windowSplitHorizontallyMenuItem.Text = "Split &Horizontally";
			// 
			// windowSplitVerticallyMenuItem
			// 
			this.windowSplitVerticallyMenuItem.Index = 1;
			this.windowSplitVerticallyMenuItem.RadioCheck = true;
			this.windowSplitVerticallyMenuItem.Text = "Split &Vertically";
			// 
			// outliningStartAutomaticOutliningMenuItem
			// 
			this.outliningStartAutomaticOutliningMenuItem.Index = 11;
			this.outliningStartAutomaticOutliningMenuItem.Text = "Start Automatic Outlining";
			// 
			// outliningStopOutliningMenuItem
			// 
			this.outliningStopOutliningMenuItem.Index = 12;
			this.outliningStopOutliningMenuItem.Text = "Stop Outlining";
			// 
			// TextForm
			// 
			this.Controls.Add(this.uiToolBarDockAreaPanel);
			this.Name = "TextForm";
			this.Size = new System.Drawing.Size(888, 560);
			this.Load += new System.EventHandler(this.TextForm_Load);
			this.DragEnter += new System.Windows.Forms.DragEventHandler(this.TextForm_DragEnter);
			this.DragLeave += new System.EventHandler(this.TextForm_DragLeave);
			this.DragDrop += new System.Windows.Forms.DragEventHandler(this.TextForm_DragDrop);
			this.DragOver += new System.Windows.Forms.DragEventHandler(this.TextForm_DragOver);
			((System.ComponentModel.ISupportInitialize)(this.positionPanel)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.languagePanel)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.statePanel)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.tokenPanel)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.hierarchyLevelPanel)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.messagePanel)).EndInit();
			this.uiToolBarDockAreaPanel.ResumeLayout(false);
			this.controlContainerPanel.ResumeLayout(false);
			this.panel2.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		#endregion

		/// <summary>
		/// Attached to Load in InitializeComponent; the body is empty, so loading the control runs
		/// nothing extra.
		/// </summary>
		private void TextForm_Load(object sender, System.EventArgs e)
		{
		
		}

		private void controlContainerPanel_Paint(object sender, System.Windows.Forms.PaintEventArgs e)
		{
		
		}

		#region Public methods
		//
		public void AutoOutline()
		{
			// RefreshOutlining rebuilds the nodes for the new mode; Manual and None instead
			// reparse the document.
			editor.Document.Outlining.Mode = OutliningMode.Automatic;
			editor.RefreshOutlining();
		}
		public void ManualOutline()
		{
			editor.Document.Outlining.Mode = OutliningMode.Manual;
			editor.Document.Reparse();
		}
		public void NoOutline()
		{
			editor.Document.Outlining.Mode = OutliningMode.None;
			editor.Document.Reparse();
		}
		/// <summary>
		/// True after any text change or modified-state change since construction or since the last
		/// FileSave, FileSaveAs or FileSaveNoDialog call. The AppAction save paths, LoadFile and
		/// FileOpen never reset it.
		/// </summary>
		public bool GetDirty()
		{
			return bDirty;
		}
		/// <summary>
		/// Splits at either slash kind, unlike GetFileInfo and LoadFiles, which split only at
		/// backslashes.
		/// </summary>
		public string GetCurrentPath()
		{

			// Example: "C:\docs\a.txt" gives "C:\docs"; a name with no folder gives "".
			string s = sCurrentFile.Substring(0,Math.Max(0,sCurrentFile.LastIndexOfAny(new char[] {'\\','/'})));
			return s;
		}
		public void LoadStartupDocument(string sFileName )
		{
			// Runs before the null check, so the save dialog name is reset even when no file is
			// loaded.
			saveFileDialog.FileName = sFileName;
			if(sFileName != null && sFileName != "")
			{
				// The same filter string is used by AppAction.FileOpen and by every save path; the
				// first entry, all files, is the one selected by default.
				openFileDialog.Filter = "All Documents (*.*)|*.*|C# Documents (*.cs)|*.cs|SQL Documents (*.sql)|*.sql|XML Documents (*.xml)|*.xml";
				openFileDialog.FileName = sFileName;
				saveFileDialog.FileName = sFileName;
				// Unlike LoadFile and FileOpen, this path never sets sCurrentFile, so GetFilename,
				// GetCurrentPath and GetFileInfo keep returning the earlier value after a startup
				// load.
				editor.Document.LoadFile(sFileName);
				editor.Select();
			
				// After loading, the caret is put at the start and scrolled into view so the top
				// of the file shows.
				editor.SelectedView.Selection.MoveToDocumentStart();
				editor.SelectedView.ScrollToCaret();
			}
		}
		/// <summary>
		/// These public wrappers run the same AppAction commands as the menu handlers, so the
		/// behavior of each command is kept in ExecuteAppAction alone.
		/// </summary>
		public void FilePageSetup()
		{
			this.ExecuteAppAction(AppAction.FilePageSetup);
		}

		public void FilePrint()
		{
			this.ExecuteAppAction(AppAction.FilePrint);
		}

		public void FilePrintPreview()
		{
			this.ExecuteAppAction(AppAction.FilePrintPreview);
		}

		public void EditUndo()
		{
			this.ExecuteAppAction(AppAction.EditUndo);
		
		}
		public void EditRedo()
		{
			this.ExecuteAppAction(AppAction.EditRedo);
		}

		public void EditCut()
		{
			this.ExecuteAppAction(AppAction.EditCut);
		}
		public void EditCopy()
		{
			this.ExecuteAppAction(AppAction.EditCopy);
		}
		public void EditPaste()
		{
			this.ExecuteAppAction(AppAction.EditPaste);
		}
		public void EditDelete()
		{
			this.ExecuteAppAction(AppAction.EditDelete);
		}
		public void EditClear()
		{
			// Replaces the whole text through the document; bookmarks and selection on removed
			// lines go with it.
			editor.Document.Text = "";
		}
		public void EditSelectAll()
		{
			this.editor.SelectedView.Selection.SelectAll();
		}
		public  void EditDuplicate()
		{

		}

		/// <summary>
		/// A new modeless form is made on every call, so several find windows can be open at once,
		/// all sharing findReplaceOptions and this editor.
		/// </summary>
		public void EditFind()
		{
			FindReplaceForm form = new FindReplaceForm(this,editor,findReplaceOptions);
			form.Show();
		}

		/// <summary>
		/// Sets the direction first; the first call only turns incremental search on, and later
		/// calls search again in the set direction.
		/// </summary>
		public void EditFindPrevious()
		{
			// Go to the previous match
			editor.SelectedView.FindReplace.IncrementalSearch.SearchUp = true;
			if (!editor.SelectedView.FindReplace.IncrementalSearch.Active)
				editor.SelectedView.FindReplace.IncrementalSearch.Active = true;
			else editor.SelectedView.FindReplace.IncrementalSearch.PerformSearch();
		}

		public void EditFindNext()
		{
			// Go to next match
			editor.SelectedView.FindReplace.IncrementalSearch.SearchUp = false;
			if (!editor.SelectedView.FindReplace.IncrementalSearch.Active)
				editor.SelectedView.FindReplace.IncrementalSearch.Active = true;
			else editor.SelectedView.FindReplace.IncrementalSearch.PerformSearch();
		}

		public void EditReplaceSpecialUnderscoresWithSpaces()
		{
			string sText = editor.Document.Text;
			// Split and Join together swap every '_' for a space across the whole document, not
			// only the selection. "a_b_c" becomes "a b c".
			string [] words = sText.Split('_');
			string sWord = string.Join(" ",words);
			editor.Document.Text = sWord;
		}
		public void EditReplaceSpecialSpacesWithCommas()
		{
			string sText = editor.Document.Text;
			// Every single space becomes a comma, so runs of spaces give runs of commas: "a  b"
			// becomes "a,,b".
			string [] words = sText.Split(' ');
			string sWord = string.Join(",",words);
			editor.Document.Text = sWord;
		}
		/// <summary>
		/// Modal over this control; GoToLineForm receives the editor itself rather than a line
		/// number.
		/// </summary>
		public void EditGoto()
		{
			GoToLineForm dialog = new GoToLineForm(editor);
			dialog.ShowDialog(this);
		}
		public void BookmarksToggle()
		{
			this.ExecuteAppAction(AppAction.EditToggleBookmark);
		}

		public void BookmarksNext()
		{
			this.ExecuteAppAction(AppAction.EditNextBookmark);
		}

		public void BookmarksPrevious()
		{
			this.ExecuteAppAction(AppAction.EditPreviousBookmark);
		}

		public void BookmarksClear()
		{
			this.ExecuteAppAction(AppAction.EditClearBookmarks);
		}
		public void BookmarksAddToFavorites()
		{

		}
		public void BookmarksOrganizeFavorites()
		{

		}
		#endregion


		#region Public Load language from file methods
		/// <summary>
		/// Unlike LoadXmlLanguageDefinition, this catches nothing and leaves the menu check marks
		/// alone, so a bad path or an invalid definition throws to the caller.
		/// </summary>
		public void OpenLanguageFile(string sFileName)
		{
			// Key 0 loads a plain, unencrypted definition.
			this.editor.Document.LoadLanguageFromXml(sFileName, 0);
		}
		#endregion

		#region Event handlers
		//
		private void editClearBookmarksMenuItem_Click(object sender, System.EventArgs e)
		{
			this.ExecuteAppAction(AppAction.EditClearBookmarks);
		}

		private void editCommentSelectionMenuItem_Click(object sender, System.EventArgs e)
		{
			this.ExecuteAppAction(AppAction.EditCommentSelection);
		}

		private void editCopyMenuItem_Click(object sender, System.EventArgs e)
		{
			this.ExecuteAppAction(AppAction.EditCopy);
		}

		private void editCutMenuItem_Click(object sender, System.EventArgs e)
		{
			this.ExecuteAppAction(AppAction.EditCut);
		}

		private void editDeleteHorizontalWhitespaceMenuItem_Click(object sender, System.EventArgs e)
		{
			this.ExecuteAppAction(AppAction.EditDeleteHorizontalWhitespace);
		}
		
		private void editDeleteMenuItem_Click(object sender, System.EventArgs e)
		{
			this.ExecuteAppAction(AppAction.EditDelete);
		}

		private void editIndentMenuItem_Click(object sender, System.EventArgs e)
		{
			this.ExecuteAppAction(AppAction.EditIndent);
		}

		private void editMakeLowercaseMenuItem_Click(object sender, System.EventArgs e)
		{
			this.ExecuteAppAction(AppAction.EditMakeLowercase);
		}

		private void editMakeUppercaseMenuItem_Click(object sender, System.EventArgs e)
		{
			this.ExecuteAppAction(AppAction.EditMakeUppercase);
		}

		private void editMarkLineModificationsMenuItem_Click(object sender, System.EventArgs e)
		{
			// Flips the flag; editMenuItem_Popup reads it back to sync the check mark.
			editor.Document.LineModificationMarkingEnabled = !editor.Document.LineModificationMarkingEnabled;
		}

		private void editMenuItem_Popup(object sender, System.EventArgs e)
		{
			// Update the line modification marking enabled menu item
			editMarkLineModificationsMenuItem.Checked = editor.Document.LineModificationMarkingEnabled;
		}

		private void editNextBookmarkMenuItem_Click(object sender, System.EventArgs e)
		{
			this.ExecuteAppAction(AppAction.EditNextBookmark);		
		}

		private void editOutdentMenuItem_Click(object sender, System.EventArgs e)
		{
			this.ExecuteAppAction(AppAction.EditOutdent);
		}

		private void editPasteMenuItem_Click(object sender, System.EventArgs e)
		{
			this.ExecuteAppAction(AppAction.EditPaste);
		}

		private void editPreviousBookmarkMenuItem_Click(object sender, System.EventArgs e)
		{
			this.ExecuteAppAction(AppAction.EditPreviousBookmark);
		}

		private void editRedoMenuItem_Click(object sender, System.EventArgs e)
		{
			this.ExecuteAppAction(AppAction.EditRedo);
		}

		private void editToggleBookmarkMenuItem_Click(object sender, System.EventArgs e)
		{
			this.ExecuteAppAction(AppAction.EditToggleBookmark);
		}

		private void editUncommentSelectionMenuItem_Click(object sender, System.EventArgs e)
		{
			this.ExecuteAppAction(AppAction.EditUncommentSelection);
		}

		private void editUndoMenuItem_Click(object sender, System.EventArgs e)
		{
			this.ExecuteAppAction(AppAction.EditUndo);
		}
		private void fileExitMenuItem_Click(object sender, System.EventArgs e)
		{
		}

		private void fileAutoLoadLanguageExampleTextMenuItem_Click(object sender, System.EventArgs e)
		{
			fileAutoLoadLanguageExampleTextMenuItem.Checked = !fileAutoLoadLanguageExampleTextMenuItem.Checked;
		}

		private void fileNewMenuItem_Click(object sender, System.EventArgs e)
		{
			this.ExecuteAppAction(AppAction.FileNew);
		}

		private void fileOpenMenuItem_Click(object sender, System.EventArgs e)
		{
			this.ExecuteAppAction(AppAction.FileOpen);
		}

		private void filePageSetupMenuItem_Click(object sender, System.EventArgs e)
		{
			this.ExecuteAppAction(AppAction.FilePageSetup);
		}

		private void filePrintMenuItem_Click(object sender, System.EventArgs e)
		{
			this.ExecuteAppAction(AppAction.FilePrint);
		}

		private void filePrintPreviewMenuItem_Click(object sender, System.EventArgs e)
		{
			this.ExecuteAppAction(AppAction.FilePrintPreview);
		}

		private void fileSaveMenuItem_Click(object sender, System.EventArgs e)
		{
			this.ExecuteAppAction(AppAction.FileSave);
		}

		private void fileSaveAsHtmlMenuItem_Click(object sender, System.EventArgs e)
		{
			// Writes to a fixed file beside the executable, overwriting any earlier export.
			string sFileName = Path.GetDirectoryName(Application.ExecutablePath) + "\\default.htm";

            // Exports the whole document with its current highlighting into the fixed file named
            // above, with the platform's native line endings.
            editor.Document.SaveFileAsHtml(
				sFileName,
				HtmlExportType.InlineSpans,
				LineEndStyle.Native
				);
			// From here a plain Save defaults to default.htm rather than the source file the
			// editor held before.
			saveFileDialog.FileName = sFileName;
			// The exported HTML is loaded back into the editor so its text can be rewritten; from
			// here the editor holds the HTML, not the source.
			editor.Document.LoadFile(sFileName);
			fileAutoLoadLanguageExampleTextMenuItem.Checked = false;
			string sSource = sFileName;
			string sLanguage = "";
			// File name without folder and last four characters: "C:\app\default.htm" gives
			// "default". Assumes a three-letter extension.
			sLanguage = sSource.Substring(1 + sSource.LastIndexOf("\\"));
			sLanguage = sLanguage.Substring(0, sLanguage.Length-4);

			string sText =  editor.Document.Text;
			// These replacements match the exact strings the HTML export writes; if the library
			// changes that text they silently stop matching.
			sText = sText.Replace("Actipro SyntaxEditor Document Text", sLanguage);
			// The credit line becomes the running application's culture name, product name and
			// product version, joined with " - ".
			sText = sText.Replace("Code highlighting produced by Actipro SyntaxEditor", "Culture - " + Application.CurrentCulture + " - " + Application.ProductName + " - " + Application.ProductVersion);
			// The export's link target is swapped for another fixed address.
			sText = sText.Replace("http://www.ActiproSoftware.com/Products/DotNet/", "http://www.vendor.example/");

 
			editor.Document.Text = sText;
			// Written back over the same file, so the page on disk has the replaced text before it
			// is opened.
			editor.Document.SaveFile(sFileName,LineEndStyle.Native);

			// The line-change marks are recolored to lime after the save, the same step the save
			// commands take.
			editor.Document.ChangeLineModificationMarkColor(editor.Document.LineModificationMarkingColor, System.Drawing.Color.Lime);
			// Opens the saved page with the shell's default handler for its extension.
			Process p = new Process();
			p.StartInfo.FileName = sFileName;
			p.Start();
		}

		private void fileSaveAsRtfMenuItem_Click(object sender, System.EventArgs e)
		{
			this.ExecuteAppAction(AppAction.FileSaveAsRtf);
		}

		private void helpAboutMenuItem_Click(object sender, System.EventArgs e)
		{
		}

		private void languageCSharpMenuItem_Click(object sender, System.EventArgs e)
		{
			this.LoadXmlLanguageDefinition(Language.CSharp);
		}
		
		private void languageVBDotNetMenuItem_Click(object sender, System.EventArgs e)
		{
			this.LoadXmlLanguageDefinition(Language.VBDotNet);
		}

		private void languageCSSMenuItem_Click(object sender, System.EventArgs e)
		{
			this.LoadXmlLanguageDefinition(Language.CSS);
		}

		private void languageCustomMenuItem_Click(object sender, System.EventArgs e)
		{
			this.LoadXmlLanguageDefinition(Language.Custom);
		}

		private void languageDynamicallyCreateMenuItem_Click(object sender, System.EventArgs e)
		{
			this.DynamicallyCreateLanguageDefinition();
		}

		private void languageHTMLMenuItem_Click(object sender, System.EventArgs e)
		{
			this.LoadXmlLanguageDefinition(Language.HTML);
		}

		private void languageINIFileMenuItem_Click(object sender, System.EventArgs e)
		{
			this.LoadXmlLanguageDefinition(Language.INIFile);
		}

		private void languageJScriptMenuItem_Click(object sender, System.EventArgs e)
		{
			this.LoadXmlLanguageDefinition(Language.JScript);
		}
	
		private void languageLoadFromEncryptedXmlMenuItem_Click(object sender, System.EventArgs e)
		{
			this.LoadEncryptedXmlLanguageDefinition();
		}

		private void languageNoneMenuItem_Click(object sender, System.EventArgs e)
		{
			this.LoadXmlLanguageDefinition(Language.None);
		}
	
		private void languagePythonMenuItem_Click(object sender, System.EventArgs e)
		{
			this.LoadXmlLanguageDefinition(Language.Python);
		}

		private void languageReparseDocumentMenuItem_Click(object sender, System.EventArgs e)
		{
		
			editor.Document.Reparse();
		}

		private void languageSaveToEncryptedXmlMenuItem_Click(object sender, System.EventArgs e)
		{
			this.SaveEncryptedXmlLanguageDefinition();
		}

		private void languageSQLMenuItem_Click(object sender, System.EventArgs e)
		{
			this.LoadXmlLanguageDefinition(Language.SQL);
		}

		private void languageVBScriptMenuItem_Click(object sender, System.EventArgs e)
		{
			this.LoadXmlLanguageDefinition(Language.VBScript);
		}

		private void languageXMLMenuItem_Click(object sender, System.EventArgs e)
		{
			this.LoadXmlLanguageDefinition(Language.XML);
		}

		public void OutlineHideSelection()
		{
			this.ExecuteAppAction(AppAction.OutliningHideSelection);
		}

		/// <summary>
		/// Public name for OutliningToggleAllOutlining, which collapses or expands every node
		/// together, not only the one at the caret.
		/// </summary>
		public void ToggleOutlining()
		{
			this.ExecuteAppAction(AppAction.OutliningToggleAllOutlining);
		}
		private void outliningHideSelectionMenuItem_Click(object sender, System.EventArgs e)
		{
			this.ExecuteAppAction(AppAction.OutliningHideSelection);
		}

		private void outliningMenuItem_Popup(object sender, System.EventArgs e)
		{
			// Hide Selection and Stop Hiding apply only to manual outlining; toggle items need
			// some outlining mode to be on.
			outliningHideSelectionMenuItem.Visible = (editor.Document.Outlining.Mode == OutliningMode.Manual);
			outliningStartAutomaticOutliningMenuItem.Visible = (editor.Document.Outlining.Mode != OutliningMode.Automatic);
			outliningStopHidingCurrentMenuItem.Visible = (editor.Document.Outlining.Mode == OutliningMode.Manual);
			outliningStopOutliningMenuItem.Visible = true;
			outliningToggleAllOutliningMenuItem.Visible = (editor.Document.Outlining.Mode != OutliningMode.None);
			outliningToggleOutliningExpansionMenuItem.Visible = (editor.Document.Outlining.Mode != OutliningMode.None);
		}

		private void outliningStartAutomaticOutliningMenuItem_Click(object sender, System.EventArgs e)
		{
			this.ExecuteAppAction(AppAction.OutliningStartAutomaticOutlining);
		}

		private void outliningStopHidingCurrentMenuItem_Click(object sender, System.EventArgs e)
		{
			this.ExecuteAppAction(AppAction.OutliningStopHidingCurrent);
		}

		private void outliningStopOutliningMenuItem_Click(object sender, System.EventArgs e)
		{
			this.ExecuteAppAction(AppAction.OutliningStopOutlining);
		}

		private void outliningToggleAllOutliningMenuItem_Click(object sender, System.EventArgs e)
		{
			this.ExecuteAppAction(AppAction.OutliningToggleAllOutlining);
		}

		private void outliningToggleOutliningExpansionMenuItem_Click(object sender, System.EventArgs e)
		{
			this.ExecuteAppAction(AppAction.OutliningToggleOutliningExpansion);
		}

		private void redoNamesMenuItem_Popup(object sender, System.EventArgs e)
		{
			// Redo stack count; index count - 1 is the action redone first.
			int count = editor.Document.UndoRedo.RedoStack.Count;
			// With an empty stack the first item stays visible but disabled as a placeholder, and
			// the rest are hidden.
			if (count == 0)
			{
				// Disable the redo to menu item if the redo stack is empty
				this.redoName1MenuItem.Visible = true;
				this.redoName1MenuItem.Enabled = false;
				this.redoName1MenuItem.Text = "(No Actions)";
				this.redoName2MenuItem.Visible = this.redoName3MenuItem.Visible = this.redoName4MenuItem.Visible = this.redoName5MenuItem.Visible = false;
			}
			else
			{
				// count is at least 1 in this branch, so item one is always visible here; Enabled
				// is set again because the empty case disables it.
				this.redoName1MenuItem.Visible = (count >= 1);
				this.redoName1MenuItem.Enabled = true;
				this.redoName2MenuItem.Visible = (count >= 2);
				this.redoName3MenuItem.Visible = (count >= 3);
				this.redoName4MenuItem.Visible = (count >= 4);
				this.redoName5MenuItem.Visible = (count >= 5);

				// Retrieve text
				if (count >= 1) this.redoName1MenuItem.Text = editor.Document.UndoRedo.RedoStack.GetName(count - 1);
				if (count >= 2) this.redoName2MenuItem.Text = editor.Document.UndoRedo.RedoStack.GetName(count - 2);
				if (count >= 3) this.redoName3MenuItem.Text = editor.Document.UndoRedo.RedoStack.GetName(count - 3);
				if (count >= 4) this.redoName4MenuItem.Text = editor.Document.UndoRedo.RedoStack.GetName(count - 4);
				if (count >= 5) this.redoName5MenuItem.Text = editor.Document.UndoRedo.RedoStack.GetName(count - 5);
			}
		}
	
		private void redoName1MenuItem_Click(object sender, System.EventArgs e)
		{
			// Item n performs n redos in order, matching the names shown by
			// redoNamesMenuItem_Popup.
			for (int i = 0; i < 1; i++)
				editor.Document.UndoRedo.Redo();
		}

		private void redoName2MenuItem_Click(object sender, System.EventArgs e)
		{
			for (int i = 0; i < 2; i++)
				editor.Document.UndoRedo.Redo();
		}

		private void redoName3MenuItem_Click(object sender, System.EventArgs e)
		{
			for (int i = 0; i < 3; i++)
				editor.Document.UndoRedo.Redo();
		}

		private void redoName4MenuItem_Click(object sender, System.EventArgs e)
		{
			for (int i = 0; i < 4; i++)
				editor.Document.UndoRedo.Redo();
		}

		private void redoName5MenuItem_Click(object sender, System.EventArgs e)
		{
			for (int i = 0; i < 5; i++)
				editor.Document.UndoRedo.Redo();
		}
		private void searchFindMenuItem_Click(object sender, System.EventArgs e)
		{
		}
		private void searchGoToLineMenuItem_Click(object sender, System.EventArgs e)
		{
			GoToLineForm dialog = new GoToLineForm(editor);
			dialog.ShowDialog(this);
		}
		
		private void searchIncrementalSearchMenuItem_Click(object sender, System.EventArgs e)
		{
			// Go to next match
			editor.SelectedView.FindReplace.IncrementalSearch.SearchUp = false;
			if (!editor.SelectedView.FindReplace.IncrementalSearch.Active)
				editor.SelectedView.FindReplace.IncrementalSearch.Active = true;
			else editor.SelectedView.FindReplace.IncrementalSearch.PerformSearch();
		}

		private void searchReverseIncrementalSearchMenuItem_Click(object sender, System.EventArgs e)
		{
			// Go to the previous match
			editor.SelectedView.FindReplace.IncrementalSearch.SearchUp = true;
			if (!editor.SelectedView.FindReplace.IncrementalSearch.Active)
				editor.SelectedView.FindReplace.IncrementalSearch.Active = true;
			else editor.SelectedView.FindReplace.IncrementalSearch.PerformSearch();
		}
		
		private void toolBar_ButtonClick(object sender, System.Windows.Forms.ToolBarButtonClickEventArgs e)
		{
			// Throws if a button's Tag is missing or names no AppAction member.
			AppAction action = (AppAction)Enum.Parse(typeof(AppAction), e.Button.Tag.ToString());
			this.ExecuteAppAction(action);
		}

		private void toolsHighlightingStyleEditorMenuItem_Click(object sender, System.EventArgs e)
		{
			this.ExecuteAppAction(AppAction.ToolsHighlightingStyleEditor);
		}

		private void singleLineModeDemoMenuItem_Click(object sender, System.EventArgs e)
		{
			this.ExecuteAppAction(AppAction.ToolsSingleLineModeDemo);
		}

		/// <summary>
		/// Mirrors redoNamesMenuItem_Popup for the undo stack: item n undoes n actions, newest
		/// first.
		/// </summary>
		private void undoNamesMenuItem_Popup(object sender, System.EventArgs e)
		{
			int count = editor.Document.UndoRedo.UndoStack.Count;
			if (count == 0)
			{
				// Disable the undo to menu item if the undo stack is empty
				this.undoName1MenuItem.Visible = true;
				this.undoName1MenuItem.Enabled = false;
				this.undoName1MenuItem.Text = "(No Actions)";
				this.undoName2MenuItem.Visible = this.undoName3MenuItem.Visible = this.undoName4MenuItem.Visible = this.undoName5MenuItem.Visible = false;
			}
			else
			{
				this.undoName1MenuItem.Visible = (count >= 1);
				this.undoName1MenuItem.Enabled = true;
				this.undoName2MenuItem.Visible = (count >= 2);
				this.undoName3MenuItem.Visible = (count >= 3);
				this.undoName4MenuItem.Visible = (count >= 4);
				this.undoName5MenuItem.Visible = (count >= 5);

				// Retrieve text
				if (count >= 1) this.undoName1MenuItem.Text = editor.Document.UndoRedo.UndoStack.GetName(count - 1);
				if (count >= 2) this.undoName2MenuItem.Text = editor.Document.UndoRedo.UndoStack.GetName(count - 2);
				if (count >= 3) this.undoName3MenuItem.Text = editor.Document.UndoRedo.UndoStack.GetName(count - 3);
				if (count >= 4) this.undoName4MenuItem.Text = editor.Document.UndoRedo.UndoStack.GetName(count - 4);
				if (count >= 5) this.undoName5MenuItem.Text = editor.Document.UndoRedo.UndoStack.GetName(count - 5);
			}
		}

		private void undoName1MenuItem_Click(object sender, System.EventArgs e)
		{
			for (int i = 0; i < 1; i++)
				editor.Document.UndoRedo.Undo();
		}

		private void undoName2MenuItem_Click(object sender, System.EventArgs e)
		{
			for (int i = 0; i < 2; i++)
				editor.Document.UndoRedo.Undo();
		}

		private void undoName3MenuItem_Click(object sender, System.EventArgs e)
		{
			for (int i = 0; i < 3; i++)
				editor.Document.UndoRedo.Undo();
		}

		private void undoName4MenuItem_Click(object sender, System.EventArgs e)
		{
			for (int i = 0; i < 4; i++)
				editor.Document.UndoRedo.Undo();
		}

		private void undoName5MenuItem_Click(object sender, System.EventArgs e)
		{
			for (int i = 0; i < 5; i++)
				editor.Document.UndoRedo.Undo();
		}

		private void windowMenuItem_Popup(object sender, System.EventArgs e)
		{
			// A split position of 0 means no split on that axis; the four checks cover every
			// combination of the two.
			windowNoSplitsMenuItem.Checked = ((editor.HorizontalSplitPosition == 0) && (editor.VerticalSplitPosition == 0));
			windowSplitFourWayMenuItem.Checked = ((editor.HorizontalSplitPosition > 0) && (editor.VerticalSplitPosition > 0));
			windowSplitHorizontallyMenuItem.Checked = ((editor.HorizontalSplitPosition > 0) && (editor.VerticalSplitPosition == 0));
			windowSplitVerticallyMenuItem.Checked = ((editor.HorizontalSplitPosition == 0) && (editor.VerticalSplitPosition > 0));
		}

		private void windowNoSplitsMenuItem_Click(object sender, System.EventArgs e)
		{
			this.ExecuteAppAction(AppAction.WindowNoSplits);
		}

		private void windowSplitFourWayMenuItem_Click(object sender, System.EventArgs e)
		{
			this.ExecuteAppAction(AppAction.WindowSplitFourWay);
		}

		private void windowSplitHorizontallyMenuItem_Click(object sender, System.EventArgs e)
		{
			this.ExecuteAppAction(AppAction.WindowSplitHorizontally);
		}

		private void windowSplitVerticallyMenuItem_Click(object sender, System.EventArgs e)
		{
			this.ExecuteAppAction(AppAction.WindowSplitVertically);
		}

		private void editor_AutoReplacePerformed(object sender, ActiproSoftware.SyntaxEditor.AutoReplaceEventArgs e)
		{
			this.WriteLine("AutoReplacePerformed: " + e.ToString());
		}

		private void editor_ClipboardChanged(object sender, ActiproSoftware.SyntaxEditor.ClipboardChangedEventArgs e)
		{
		}

		private void editor_ContextMenuRequested(object sender, ActiproSoftware.SyntaxEditor.ContextMenuRequestEventArgs e)
		{
			this.WriteLine("ContextMenuRequested: " + e.MenuLocation);
		}

		private void editor_CustomDataObjectText(object sender, ActiproSoftware.SyntaxEditor.CustomDataObjectTextEventArgs e)
		{
			this.WriteLine("Custom DataObject query from " + e.Source);

			// Only file-drop data is handled; for any other format e.Text is left as the event
			// supplied it.
			if (e.DataObject.GetDataPresent(DataFormats.FileDrop)) 
			{
				object data = e.DataObject.GetData(DataFormats.FileDrop);
				// Only the first dropped path becomes the text; any further files are ignored.
				if ((data is String[]) && (((String[])data).Length > 0))
					e.Text = ((String[])data)[0];
			}
		}

		private void editor_DocumentIndicatorAdded(object sender, ActiproSoftware.SyntaxEditor.IndicatorEventArgs e)
		{
			this.WriteLine("IndicatorAdded: " + e.ToString());
		}

		private void editor_DocumentIndicatorRemoved(object sender, ActiproSoftware.SyntaxEditor.IndicatorEventArgs e)
		{
			this.WriteLine("IndicatorRemoved: " + e.ToString());
		}

		private void editor_DocumentIndicatorResized(object sender, ActiproSoftware.SyntaxEditor.IndicatorEventArgs e)
		{
			this.WriteLine("IndicatorResized: " + e.ToString());
		}

		private void editor_DocumentModifiedChanged(object sender, System.EventArgs e)
		{
			this.WriteLine("DocumentModifiedChanged: Modified=" + editor.Document.Modified);
			// Set on any modified-state change, including one back to unmodified, so bDirty can
			// stay true after an undo to the saved state.
			bDirty = true;
		}

		private void editor_DocumentSyntaxLanguageLoaded(object sender, ActiproSoftware.SyntaxEditor.SyntaxLanguageEventArgs e)
		{
			// Auto-replace typo fixes are added only to the C# language, after it finishes
			// loading.
			if (e.Language.Key == "C#")
			{
				// add autoreplace entries for cs
				e.Language.AutoReplace.AddRange(new AutoReplaceEntry[] {
																						 new AutoReplaceEntry("itn", "int"),
																						 new AutoReplaceEntry("fro", "for"),
																						 new AutoReplaceEntry("stirng", "string"),
																					 });
			}
			SyntaxLanguageCollection languages = SyntaxLanguage.GetLanguageCollection(e.Language);
			this.WriteLine("SyntaxLanguageLoaded: " + languages.ToString());
		}
		private void SetInfoText(string Text)
		{
		}
		private void editor_DocumentSyntaxLanguageLoading(object sender, ActiproSoftware.SyntaxEditor.SyntaxLanguageEventArgs e)
		{
			// Attach any associated language semantic parser
			switch (e.Language.Key)
			{
				case "C#":
					e.Language.SemanticParser = new SemanticCSharpParser();
					break;

				case "CSS":
					e.Language.SemanticParser = new SemanticCssParser();
					break;

				case "HTML":
					e.Language.SemanticParser = new SemanticHtmlParser();
					break;

				case "SQL":
					e.Language.SemanticParser = new SemanticSqlParser();
					break;

				case "TXT":
					// A language keyed "TXT" gets the same SQL semantic parser as SQL itself.
					e.Language.SemanticParser = new SemanticSqlParser();
					break;

				case "VB.NET":
					e.Language.SemanticParser = new SemanticVBDotNetParser();
					break;
			}
		

			SyntaxLanguageCollection languages = SyntaxLanguage.GetLanguageCollection(e.Language);
			this.WriteLine("SyntaxLanguageLoading: " + languages.ToString());
		}

		private void editor_DocumentTextChanged(object sender, ActiproSoftware.SyntaxEditor.DocumentModificationEventArgs e)
		{
			// Set on every change event; only FileSave, FileSaveAs and FileSaveNoDialog clear it
			// again.
			bDirty = true;
		}

		/// <summary>
		/// Every outcome is keyed to the line holding the selection's end. Ctrl-click clears all
		/// indicators on that line. If that line already has a breakpoint, a DisappearingIndicator
		/// made with 2000 is laid over the selection. Otherwise a BreakpointIndicator is added over
		/// the selection's offset and length.
		/// </summary>
		private void editor_IndicatorMarginClick(object sender, ActiproSoftware.SyntaxEditor.IndicatorMarginClickEventArgs e)
		{
			// Return if no text is selected
			if (editor.SelectedView.Selection.Length == 0)
			{
				System.Windows.Forms.MessageBox.Show("Please select some text and re-click within the indicator margin to set a breakpoint over the selected text.");
				return;
			}

			// Debug
			this.WriteLine("IndicatorMarginClick: " + e.ToString());

			// Determine if breakpoint indicator needs to be added
			if (Control.ModifierKeys == Keys.Control)
				editor.Document.Lines[editor.SelectedView.Selection.EndPosition.Line].Indicators.Clear();
			else if (editor.Document.Lines[editor.SelectedView.Selection.EndPosition.Line].Indicators.Contains(BreakpointIndicator.DefaultName))
				editor.Document.Indicators.Add(new DisappearingIndicator(2000), editor.SelectedView.Selection.FirstOffset, editor.SelectedView.Selection.Length);
			else editor.Document.Indicators.Add(new BreakpointIndicator(), editor.SelectedView.Selection.FirstOffset, editor.SelectedView.Selection.Length);
		}

		private void editor_IncrementalSearch(object sender, ActiproSoftware.SyntaxEditor.IncrementalSearchEventArgs e)
		{
			// Update status bar
			switch (e.EventType)
			{
				// Deactivation puts back the same "Ready" text that InitializeComponent gives the
				// message panel.
				case IncrementalSearchEventType.Deactivated:
					SetStatusMessage("Ready");
					break;

				case IncrementalSearchEventType.Activated:
				case IncrementalSearchEventType.Search:
					// An empty search text or at least one result counts as found; only non-empty
					// text with no results shows "(not found)".
					if ((editor.SelectedView.FindReplace.IncrementalSearch.FindText.Length == 0) || (((System.Collections.ReadOnlyCollectionBase)e.ResultSet).Count > 0))
					{
						string s = "Incremental Search: " + editor.SelectedView.FindReplace.IncrementalSearch.FindText;
						// The direction is read from the view, so searches started by
						// EditFindPrevious or the reverse search handlers show the "Reverse "
						// prefix.
						if (editor.SelectedView.FindReplace.IncrementalSearch.SearchUp) s = "Reverse " + s;
						SetStatusMessage(s);
					}
					else
					{
						string s = "Incremental Search: " + editor.SelectedView.FindReplace.IncrementalSearch.FindText + " (not found)";
						if (editor.SelectedView.FindReplace.IncrementalSearch.SearchUp) s = "Reverse " + s;
						SetStatusMessage(s);
					}
					break;
			}
		}

		private void editor_IntelliPromptMemberListClosing(object sender, System.ComponentModel.CancelEventArgs e)
		{
			// SelectedItem is read only when not cancelled; it is assumed non-null then.
			if (e.Cancel)
				this.WriteLine("IntelliPromptMemberListClosing: (Cancelled)");
			else this.WriteLine("IntelliPromptMemberListClosing: Perform auto-complete for " + editor.IntelliPrompt.MemberList.SelectedItem.Text);
		}

		private void editor_IntelliPromptMemberListSelectedItemChanged(object sender, System.EventArgs e)
		{
			this.WriteLine("IntelliPromptMemberListSelectedItemChanged: " + editor.IntelliPrompt.MemberList.SelectedItem.Text);
		}

		/// <summary>
		/// Only the identifier System inside C# text gets a tip; the tip uses the same bold markup
		/// as the member list descriptions.
		/// </summary>
		private void editor_IntelliPromptQuickInfoRequested(object sender, ActiproSoftware.SyntaxEditor.IntelliPromptQuickInfoEventArgs e)
		{
			SyntaxLanguage language = e.Token.Language;
			if ((language.Key == "C#") && (e.Token.Key == "IdentifierToken") && (e.Token.Text == "System"))
				e.ToolTipText = "namespace <b>System</b>";
		}

		private void editor_KeyPress(object sender, System.Windows.Forms.KeyPressEventArgs e)
		{
			// Show the info tip when the user types the "(" of an Invalidate method call
			if (e.KeyChar == '(')
			{
				// The offset sits where the '(' is about to go, which is why the ten characters
				// just before it are compared with "Invalidate".
				int offset = editor.SelectedView.Selection.EndOffset;
				TextStream textStream = editor.Document.GetTextStream(offset);
				// The language comes from the token at that offset, so in a document mixing
				// languages only C# regions qualify.
				SyntaxLanguage language = textStream.CurrentToken.Language;
				// The offset >= 10 guard keeps GetSubstring from starting before the document; 10
				// is the length of "Invalidate". The tip is anchored at the start of that word.
				if ((language.Key == "C#") && (offset >= 10) && (editor.Document.GetSubstring(offset - 10, 10) == "Invalidate"))
				{
					// Clearing first drops any earlier tip entries; the two entries then describe
					// the two Invalidate overloads.
					editor.IntelliPrompt.InfoTip.Info.Clear();
					editor.IntelliPrompt.InfoTip.Info.Add("void <b>Control.Invalidate</b>()<br/>Invalidates the entire surface of the control and causes the control to be redrawn.");
					editor.IntelliPrompt.InfoTip.Info.Add("void Control.Invalidate(<b>System.Drawing.Rectangle rc</b>, bool invalidateChildren)<br/><b>rc:</b> A System.Drawing.Rectangle object that represents the region to invalidate.");
					editor.IntelliPrompt.InfoTip.Show(offset - 10);
				}
			}
		}

		private void editor_OverwriteModeChanged(object sender, System.EventArgs e)
		{
			this.WriteLine("OverwriteModeChanged: " + (editor.OverwriteMode ? "Overwrite" : "Insert") + " mode");
		}

		private void editor_SelectedViewChanged(object sender, System.EventArgs e)
		{
			this.WriteLine("SelectedViewChanged");
		}

		private void editor_SelectionChanged(object sender, ActiproSoftware.SyntaxEditor.SelectionEventArgs e)
		{
			// Update status bar
			this.positionPanel.Text = "Ln " + e.DisplayPosition.Line + "\tCol " + e.DisplayCharacterColumn + "\tCh " + e.DisplayPosition.Character;
			// The token at the caret drives the language, state and token panels; " (*)" marks a
			// caret on the first character of the token.
			Token token = editor.Document.Tokens.GetTokenAtOffset(editor.Caret.Offset);
			this.languagePanel.Text = token.Language.Key;
			this.statePanel.Text = token.LexicalState.Key;
			this.tokenPanel.Text = token.Key + ((editor.Caret.Offset == token.StartOffset) ? " (*)" : String.Empty);
			// Hierarchy panel: "n>" opens a level, "<n" closes one, "!n" is end of document, plain
			// n otherwise.
			if (token.HasFlag(LexicalParseFlags.BeginsHierarchy))
				hierarchyLevelPanel.Text = token.NestingDepth + ">";
			else if (token.HasFlag(LexicalParseFlags.EndsHierarchy))
				hierarchyLevelPanel.Text = "<" + token.NestingDepth;
			else if (token.IsEndOfDocument)
				hierarchyLevelPanel.Text = "!" + token.NestingDepth;
			else hierarchyLevelPanel.Text = token.NestingDepth.ToString();
		}

		/// <summary>
		/// Handles the <see cref="SyntaxEditor.SmartIndent"/> event of the <b>SyntaxEditor</b> control.
		/// </summary>
		/// <param name="sender">The source of the event.</param>
		/// <param name="e">An <see cref="SmartIndentEventArgs"/> that contains the event data.</param>
		private void editor_SmartIndent(object sender, ActiproSoftware.SyntaxEditor.SmartIndentEventArgs e)
		{
		}

		private void editor_Trigger(object sender, ActiproSoftware.SyntaxEditor.TriggerEventArgs e)
		{
			// Debug
			this.WriteLine("Trigger: " + e.ToString());

			// Check if the language is C#
			if (editor.Document.Language.Key == "C#")
			{
				// Trigger keys come from the loaded language definition; keys other than the two
				// cases below do nothing.
				switch (e.Trigger.Key)
				{
					case "MemberListTrigger":
						// Get a stream of tokens starting at the '.'
						TokenStream stream = editor.Document.GetTokenStream(editor.Document.Tokens.IndexOf(editor.SelectedView.Selection.EndOffset - 1));
						string typeName = String.Empty;

						// Build type name by crawling backwards
						int dimensions = 0;
						// Identifiers, native types and single dots are prepended until any other
						// token; setting Position to 0 ends the loop.
						while (stream.Position > 0)
						{
							// Retrieve the next previous token in the stream
							Token token = stream.ReadReverse();

							switch (token.Key)
							{
								case "IdentifierToken":
								case "NativeTypeToken":
									// Include this token
									typeName = token.Text + typeName;
									break;

								case "PunctuationToken":
									if ((token.Length == 1) && (token.Text == "."))
									{
										// Include this token
										typeName = token.Text + typeName;
										// Counts dots in the collected name; alias mapping below
										// applies only to a name with none, so "int" maps to
										// "System.Int32" but "a.int" does not.
										dimensions++;
									}
									else
										// Force loop to exit
										stream.Position = 0;
									break;

								default:
									// Force loop to exit
									stream.Position = 0;
									break;
							}
						}

						// Skipped when the crawl found nothing, for example when the token before
						// the dot is a closing parenthesis, which ends the loop with an empty
						// name.
						if ((typeName.Length > 0) && (dimensions == 0))
						{
							// Map native type to framework type
							switch (typeName)
							{
								case "bool": typeName = "System.Boolean"; break;
								case "byte": typeName = "System.Byte"; break;
								case "char": typeName = "System.Char"; break;
								case "decimal": typeName = "System.Decimal"; break;
								case "double": typeName = "System.Double"; break;
								case "short": typeName = "System.Int16"; break;
								case "int": typeName = "System.Int32"; break;
								case "long": typeName = "System.Int64"; break;
								case "object": typeName = "System.Object"; break;
								case "sbyte": typeName = "System.SByte"; break;
								case "float": typeName = "System.Single"; break;
								case "string": typeName = "System.String"; break;
								case "ushort": typeName = "System.UInt16"; break;
								case "uint": typeName = "System.UInt32"; break;
								case "ulong": typeName = "System.UInt64"; break;
								case "void": typeName = "System.Void"; break;
							}
						}

						// Attempt to list members based on the type name
						if (typeName.Length > 0)
						{
							// Retrieve the member list
							IntelliPromptMemberList memberList = editor.IntelliPrompt.MemberList;
							// Both trigger cases share the editor's one member list, so each sets
							// its image list and clears it before adding entries.
							memberList.ImageList = SyntaxEditor.ReflectionImageList;
							memberList.Clear();

							// Perform default IntelliPrompt member list call
							System.Reflection.Assembly[] assemblies = System.AppDomain.CurrentDomain.GetAssemblies();
							// The first loaded assembly that defines the type wins; members are
							// added from that one only.
							foreach (System.Reflection.Assembly assembly in assemblies)
							{
								// Case-sensitive lookup that returns null instead of throwing, so
								// a partial or misspelled name moves on to the next assembly.
								System.Type type = assembly.GetType(typeName, false, false);
								if (type != null)
								{
									memberList.AddReflectionForTypeMembers(type, IntelliPromptTypeMemberFlags.AnyAccess | IntelliPromptTypeMemberFlags.AnyStatisticConstant);
									break;
								}
							}

							// Check if no members were added
							if (memberList.Count == 0)
							{
								// Create a list for the specific type name to search for
								StringCollection typeList = new StringCollection();
								// This fallback runs when no loaded type matched, for example when
								// typeName is a namespace such as "System", and looks for that
								// exact name across all loaded assemblies.
								typeList.Add(typeName);

								// Create an array of flags for each assembly, since we just want the specific type
								IntelliPromptNamespaceAndTypeFlags[] flags = new IntelliPromptNamespaceAndTypeFlags[assemblies.Length];
								// One flag entry per assembly, matched by index to the assemblies
								// array, each asking for public items with the exact name.
								for (int i = 0; i < flags.Length; i++)
									flags[i] = IntelliPromptNamespaceAndTypeFlags.AccessibilityPublic | IntelliPromptNamespaceAndTypeFlags.IncludeExact;

								// Search for the type
								memberList.AddReflectionForAssemblyNamespacesAndTypes(assemblies, flags, typeList);

								// Perform custom description changes
								foreach (IntelliPromptMemberListItem memberListItem in memberList)
								{
									// Image index 22 in the reflection image list is treated as a
									// namespace entry; its Tag holds the namespace name.
									if (memberListItem.ImageIndex == 22)
									{
										memberListItem.Description = String.Format("namespace <b>{0}</b>", memberListItem.Tag.ToString());
									}
									else if (memberListItem.Tag is System.Type)
									{
										System.Type type = (System.Type)memberListItem.Tag;
										     // Order matters: enums and other structs are value
										     // types, and delegates are classes, so the more
										     // specific tests come first.
										     if (type.IsEnum)					memberListItem.Description = String.Format("enum <b>{0}</b>", type.FullName);
										else if (type.IsInterface)					memberListItem.Description = String.Format("interface <b>{0}</b>", type.FullName);
										else if (type.IsValueType)					memberListItem.Description = String.Format("struct <b>{0}</b>", type.FullName);
										else if (type.IsSubclassOf(typeof(Delegate)))	memberListItem.Description = String.Format("delegate <b>{0}</b>", type.FullName);
										else										memberListItem.Description = String.Format("class <b>{0}</b>", type.FullName);
									}
								}
							}

							// Display the member list if something was added to it
							if (memberList.Count > 0)
								memberList.Show();
						}
						break;

					// Offers a fixed list of XML documentation tags; nothing here depends on the
					// text before the caret.
					case "XMLCommentTagListTrigger":
						// Retrieve the member list
						IntelliPromptMemberList memberListXML = editor.IntelliPrompt.MemberList;
						memberListXML.ImageList = SyntaxEditor.ReflectionImageList;
						// One image index for every XML comment tag entry. The extra two strings
						// on some items are text placed before and after the caret on completion.
						int index = 43;

						// Perform default IntelliPrompt member list call
						memberListXML.Clear();
						memberListXML.Add(new IntelliPromptMemberListItem("c", index, "Indicates that text within the tag should be marked as code.  Use &lt;code&gt; to indicate multiple lines as code."));
						memberListXML.Add(new IntelliPromptMemberListItem("code", index, "Indicates multiple lines as code. Use &lt;c&gt; to indicate that text within a description should be marked as code."));
						memberListXML.Add(new IntelliPromptMemberListItem("example", index, "Specifies an example of how to use a method or other library member."));
						memberListXML.Add(new IntelliPromptMemberListItem("exception", index, "Specifies which exceptions a class can throw.", "exception cref=\"", "\""));
						memberListXML.Add(new IntelliPromptMemberListItem("include", index, "Refers to comments in another file that describe the types and members in your source code.", "include file='", "' path='[@name=\"\"]'/>"));
						memberListXML.Add(new IntelliPromptMemberListItem("list", index, "Provides a container for list items.", "list type=\"", "\""));
						memberListXML.Add(new IntelliPromptMemberListItem("listheader", index, "Defines the heading row of either a table or definition list."));
						memberListXML.Add(new IntelliPromptMemberListItem("item", index, "Defines an item in a table or definition list."));
						memberListXML.Add(new IntelliPromptMemberListItem("term", index, "A term to define, which will be defined in text."));
						memberListXML.Add(new IntelliPromptMemberListItem("description", index, "Either an item in a bullet or numbered list or the definition of a term."));
						memberListXML.Add(new IntelliPromptMemberListItem("para", index, "Provides a paragraph container."));
						memberListXML.Add(new IntelliPromptMemberListItem("param", index, "Describes one of the parameters for the method.", "param name=\"", "\"/>"));
						memberListXML.Add(new IntelliPromptMemberListItem("paramref", index, "Indicates that a word is a parameter.", "paramref name=\"", "\"/>"));
						memberListXML.Add(new IntelliPromptMemberListItem("permission", index, "Documents the access of a member.", "permission cref=\"", "\""));
						memberListXML.Add(new IntelliPromptMemberListItem("remarks", index, "Specifies overview information about a class or other type."));
						memberListXML.Add(new IntelliPromptMemberListItem("returns", index, "Describes the return value for a method declaration."));
						memberListXML.Add(new IntelliPromptMemberListItem("see", index, "Specifies a link from within text.", "see cref=\"", "\"/>"));
						memberListXML.Add(new IntelliPromptMemberListItem("seealso", index, "Specifies the text that you might want to appear in a See Also section.", "seealso cref=\"", "\"/>"));
						memberListXML.Add(new IntelliPromptMemberListItem("summary", index, "Describes a member for a type."));
						memberListXML.Add(new IntelliPromptMemberListItem("value", index, "Describes the value for a property declaration."));

						// Display the member list if something was added to it
						if (memberListXML.Count > 0)
							memberListXML.Show();
						break;
				}
			}
		}

		private void editor_ViewSplitAdded(object sender, ActiproSoftware.SyntaxEditor.SyntaxEditorSplitEventArgs e)
		{
			this.WriteLine("ViewSplitAdded: " + e.ToString());
		}

		private void editor_ViewSplitMoved(object sender, ActiproSoftware.SyntaxEditor.SyntaxEditorSplitEventArgs e)
		{
		}

		private void editor_ViewSplitRemoved(object sender, ActiproSoftware.SyntaxEditor.SyntaxEditorSplitEventArgs e)
		{
			this.WriteLine("ViewSplitRemoved: " + e.ToString());
		}

		#endregion
		#region Private methods
		/// <summary>
		/// Dynamically creates a language definition.  Note that Actipro SyntaxEditor language definitions can be
		/// embedded as *.NETMODULE files as embedded resources and/or as *.XML files.  Alternatively, language
		/// definitions can also be created entirely in code.  Using this method allows for dynamically created language
		/// definitions at runtime.
		/// </summary>
		private void DynamicallyCreateLanguageDefinition()
		{
			// Uncheck all language menu items
			foreach (MenuItem menuItem in this.languageMenuItem.MenuItems)
				menuItem.Checked = false;

			// This is the one place that sets the flag item true; FileNew and the HTML exports set
			// it false.
			this.fileAutoLoadLanguageExampleTextMenuItem.Checked = true;

			// The form receives the same Languages folder path that the XML definitions are read
			// from.
			DynamicallyCreateForm dynamicallyCreateForm = new DynamicallyCreateForm(languagePath);
			dynamicallyCreateForm.ShowDialog(this);
			// A null Language means the dialog was closed without making one; the document keeps
			// its current language.
			if (dynamicallyCreateForm.Language != null) editor.Document.Language = dynamicallyCreateForm.Language;
		}
		/// <summary>
		/// Loads the plain text (TXT) language definition.
		/// </summary>
		public void NaturalLanguage()
		{
			LoadXmlLanguageDefinition(Ralvetro.TextForm.Language.TXT);
		
		}

		public void NewLanguageFromFile(string sFile)
		{
			try
			{
				// Both definitions are loaded from languagePath; any failure, such as a missing
				// file, is swallowed and the document keeps its language.
				language = SyntaxLanguage.LoadFromXml(languagePath + "ActiproSoftware.XML.xml", 0);
				// The C# definition is loaded only so its DefaultState can serve the directive
				// scope; it is never assigned to the document.
				SyntaxLanguage cSharpLanguage = SyntaxLanguage.LoadFromXml(languagePath + "ActiproSoftware.CSharp.xml", 0);

				// Customize some things
				language.ExampleText = "<tagblock>\r\n\t" +
					"<!-- This ASP-style directive block transitions to C# language -->\r\n\t" +
					"<%\r\n\t\t" +
					"// C# comment\r\n\t\t" +
					"for (int i = 0; i < 10; i++) {\r\n\t\t" +
					"}\r\n\t" +
					"%>\r\n" +
					"</tagblock>\r\n";

				// Turn off updating for the current language and the C# language
				language.IsUpdating = true;
				// Both languages are marked as updating while states are added; only the XML
				// language is set back to false below.
				cSharpLanguage.IsUpdating = true;

				// Add highlighting styles
				language.HighlightingStyles.Add(new HighlightingStyle("ASPDirectiveDelimiterStyle", null, Color.Black, Color.Yellow, false, false, false));

				// Insert the new lexical state
				LexicalState lexicalState = new LexicalState("ASPDirectiveState");
				lexicalState.DefaultTokenKey = "ASPDirectiveDefaultToken";
				// Uses the XML language's own DefaultStyle, so directive text that nothing else
				// claims is drawn like plain XML text.
				lexicalState.DefaultHighlightingStyle = language.HighlightingStyles["DefaultStyle"];
				// Text inside the new scope is lexed with the C# default state, which gives
				// highlighted C# between "<%" and "%>".
				lexicalState.LexicalStateTransitionLexicalState = cSharpLanguage.LexicalStates["DefaultState"];
				language.LexicalStates.Add(lexicalState);

				// Insert the new lexical state as a child lexical state of the default lexical state
				language.LexicalStates["DefaultState"].ChildLexicalStates.Insert(0, lexicalState);			// insert at 0 index so has higher priority over HTML

				LexicalScope lexicalScope = new LexicalScope();
				lexicalState.LexicalScopes.Add(new LexicalScope());
				// Explicit patterns match the literal text "<%" and "%>", both drawn in the
				// yellow-background delimiter style added above.
				lexicalState.LexicalScopes[0].StartLexicalPatternGroup = new LexicalPatternGroup(LexicalPatternType.Explicit, "ASPDirectiveStartToken", language.HighlightingStyles["ASPDirectiveDelimiterStyle"], @"<%");
				lexicalState.LexicalScopes[0].EndLexicalPatternGroup = new LexicalPatternGroup(LexicalPatternType.Explicit, "ASPDirectiveEndToken", language.HighlightingStyles["ASPDirectiveDelimiterStyle"], @"%>");

				// Resume updating for the current language
				language.IsUpdating = false;

				// Set the language
				editor.Document.Language = (SyntaxLanguage)language;
			}
			catch
			{

			}
		}

		/// <summary>
		/// Dynamically creates a language definition.  Note that Actipro SyntaxEditor language definitions can be
		/// embedded as *.NETMODULE files as embedded resources and/or as *.XML files.  Alternatively, language
		/// definitions can also be created entirely in code.  Using this method allows for dynamically created language
		/// definitions at runtime.
		/// </summary>
		public void NewLanguage()
		{
			// Built from nothing: styles first, then one child state per line prefix, then the
			// default state that holds them.
			language = new SyntaxLanguage("Logging", false);

			// Customize some languages
			language.ExampleText =	"This is a regular text message.\r\n" +
									"A. Idea 1.\r\n"+
									"B. Idea 2.\r\n"+
									"C. Idea 3.\r\n";

			// Read before the custom styles are added; a new SyntaxLanguage already has a style
			// under the key DefaultStyle.
			HighlightingStyle defaultStyle = language.HighlightingStyles["DefaultStyle"];

			// Add additional highlighting styles
			language.HighlightingStyles.Add(new HighlightingStyle("InfoMessageDelimiterStyle", null, Color.DarkGreen, Color.Empty, true, false, false));
			language.HighlightingStyles.Add(new HighlightingStyle("InfoMessageDefaultStyle", null, Color.Green, Color.Empty, false, false, false));
			language.HighlightingStyles.Add(new HighlightingStyle("WarningMessageDelimiterStyle", null, Color.DarkBlue, Color.Empty, true, false, false));
			language.HighlightingStyles.Add(new HighlightingStyle("WarningMessageDefaultStyle", null, Color.Blue, Color.Empty, false, false, false));
			language.HighlightingStyles.Add(new HighlightingStyle("ErrorMessageDelimiterStyle", null, Color.DarkRed, Color.Empty, true, false, false));
			language.HighlightingStyles.Add(new HighlightingStyle("ErrorMessageDefaultStyle", null, Color.Red, Color.Empty, false, false, false));

			// Info Messages
			LexicalState lexicalState = new LexicalState("InfoMessageState");
			lexicalState.DefaultTokenKey = "InfoMessageDefaultToken";
			lexicalState.DefaultHighlightingStyle = language.HighlightingStyles["InfoMessageDefaultStyle"];
			lexicalState.LexicalScopes.Add(new LexicalScope());
			// Regex patterns: a line starting with "A", optional whitespace and any character
			// opens this state; line end closes it. The other states use "B" and "1".
			lexicalState.LexicalScopes[0].StartLexicalPatternGroup = new LexicalPatternGroup(LexicalPatternType.RegularExpression, "InfoMessageStartToken", language.HighlightingStyles["InfoMessageDelimiterStyle"], @"^A \s* .");
			// {LineTerminatorMacro} ends each message state at the line break, so a message color
			// never runs past its own line.
			lexicalState.LexicalScopes[0].EndLexicalPatternGroup = new LexicalPatternGroup(LexicalPatternType.RegularExpression, "InfoMessageEndToken", language.HighlightingStyles["InfoMessageDelimiterStyle"], @"{LineTerminatorMacro}");
			language.LexicalStates.Add(lexicalState);

			// Warning Messages
			LexicalState lexicalState2 = new LexicalState("WarningMessageState");
			lexicalState2.DefaultTokenKey = "WarningMessageDefaultToken";
			lexicalState2.DefaultHighlightingStyle = language.HighlightingStyles["WarningMessageDefaultStyle"];
			lexicalState2.LexicalScopes.Add(new LexicalScope());
			lexicalState2.LexicalScopes[0].StartLexicalPatternGroup = new LexicalPatternGroup(LexicalPatternType.RegularExpression, "WarningMessageStartToken", language.HighlightingStyles["WarningMessageDelimiterStyle"], @"^B \s* .");
			lexicalState2.LexicalScopes[0].EndLexicalPatternGroup = new LexicalPatternGroup(LexicalPatternType.RegularExpression, "WarningMessageEndToken", language.HighlightingStyles["WarningMessageDelimiterStyle"], @"{LineTerminatorMacro}");
			language.LexicalStates.Add(lexicalState2);

			// Error Messages
			LexicalState lexicalState3 = new LexicalState("ErrorMessageState");
			lexicalState3.DefaultTokenKey = "ErrorMessageDefaultToken";
			lexicalState3.DefaultHighlightingStyle = language.HighlightingStyles["ErrorMessageDefaultStyle"];
			lexicalState3.LexicalScopes.Add(new LexicalScope());
			lexicalState3.LexicalScopes[0].StartLexicalPatternGroup = new LexicalPatternGroup(LexicalPatternType.RegularExpression, "ErrorMessageStartToken", language.HighlightingStyles["ErrorMessageDelimiterStyle"], @"^1 \s* .");
			lexicalState3.LexicalScopes[0].EndLexicalPatternGroup = new LexicalPatternGroup(LexicalPatternType.RegularExpression, "ErrorMessageEndToken", language.HighlightingStyles["ErrorMessageDelimiterStyle"], @"{LineTerminatorMacro}");
			language.LexicalStates.Add(lexicalState3);

			// Create the default state
			LexicalState defaultLexicalState = new LexicalState("DefaultState");
			defaultLexicalState.DefaultHighlightingStyle = defaultStyle;
			// Child order sets which start pattern is tried first; the three prefixes here cannot
			// match the same line start.
			defaultLexicalState.ChildLexicalStates.Add(lexicalState);
			defaultLexicalState.ChildLexicalStates.Add(lexicalState2);
			defaultLexicalState.ChildLexicalStates.Add(lexicalState3);

			language.LexicalStates.Add(defaultLexicalState);
			// The default state must be added and set as default before IsUpdating is cleared and
			// the language applied.
			language.DefaultLexicalState = defaultLexicalState;
			language.IsUpdating = false;
			// Set the language
			editor.Document.Language = (SyntaxLanguage)language;
		}
		private void ExecuteAppAction(AppAction action)
		{
			// Every AppAction member has a case here. Edit cases act on the focused view, document
			// cases on editor.Document, and file cases use the two shared dialogs.
			switch (action)
			{
				// Edit Commands
				case AppAction.EditClearBookmarks:
					// Removes bookmark indicators only; breakpoint and other indicators stay where
					// they are.
					editor.Document.Indicators.Clear(BookmarkIndicator.DefaultName);
					break;
				case AppAction.EditCommentSelection:
					editor.SelectedView.CommentLines("//");
					break;
				case AppAction.EditCopy:
					editor.SelectedView.CopyToClipboard();
					break;
				case AppAction.EditCut:
					editor.SelectedView.CutToClipboard();
					break;
				case AppAction.EditDelete:
					editor.SelectedView.Delete();
					break;
				case AppAction.EditDeleteHorizontalWhitespace:
					editor.SelectedView.DeleteHorizontalWhitespace();
					break;
				case AppAction.EditIndent:
					editor.SelectedView.Indent();
					break;
				case AppAction.EditMakeLowercase:
					editor.SelectedView.ChangeCharacterCasing(CharacterCasing.Lower);
					break;
				case AppAction.EditMakeUppercase:
					editor.SelectedView.ChangeCharacterCasing(CharacterCasing.Upper);
					break;
				case AppAction.EditNextBookmark:
					editor.SelectedView.GotoNextLineIndicator(BookmarkIndicator.DefaultName);
					break;
				case AppAction.EditOutdent:
					editor.SelectedView.Outdent();
					break;
				case AppAction.EditPaste:
					editor.SelectedView.PasteFromClipboard();
					break;
				case AppAction.EditPreviousBookmark:
					editor.SelectedView.GotoPreviousLineIndicator(BookmarkIndicator.DefaultName);
					break;
				case AppAction.EditRedo:
					editor.Document.UndoRedo.Redo();
					break;
				case AppAction.EditToggleBookmark:
					// Toggle tests the selection's end line but adds on its first line, so with a
					// multi-line selection the two can differ.
					if (editor.Document.Lines[editor.SelectedView.Selection.EndPosition.Line].Indicators.Contains(BookmarkIndicator.DefaultName))
						editor.Document.Lines[editor.SelectedView.Selection.EndPosition.Line].Indicators.Clear(BookmarkIndicator.DefaultName);
					else editor.Document.Indicators.Add(new BookmarkIndicator(), editor.SelectedView.Selection.FirstPosition.Line);
					break;
				case AppAction.EditUncommentSelection:
					editor.SelectedView.UncommentLines("//");
					break;
				case AppAction.EditUndo:
					editor.Document.UndoRedo.Undo();
					break;

				// File Commands
				case AppAction.FileNew:
					// Clears text only; file name, language and dirty flag stay as they were.
					editor.Text = "";
					this.fileAutoLoadLanguageExampleTextMenuItem.Checked = false;
					break;
				case AppAction.FileOpen:
					openFileDialog.Filter = "All Documents (*.*)|*.*|C# Documents (*.cs)|*.cs|SQL Documents (*.sql)|*.sql|XML Documents (*.xml)|*.xml";
					// Cancel leaves the document and every remembered file name untouched.
					if (openFileDialog.ShowDialog() == DialogResult.Cancel) break;
					// LoadFile records the name both in sCurrentFile and as the default save name.
					this.LoadFile(openFileDialog.FileName);
					break;
				case AppAction.FilePageSetup:
					PageSetupDialog psd = new PageSetupDialog();
					// The page setup dialog edits the editor's own PrintDocument, so its choices
					// carry into later Print and PrintPreview calls.
					psd.Document = (PrintDocument)editor.PrintSettings.PrintDocument;
					psd.ShowDialog(this);
					break;
				case AppAction.FilePrint:
					// The title is emptied before each print and preview, so any title set
					// elsewhere is replaced.
					editor.PrintSettings.DocumentTitle = "";
					editor.Print(true);
					break;
				case AppAction.FilePrintPreview:
					editor.PrintSettings.DocumentTitle = "";
					editor.PrintPreview();
					break;
				case AppAction.FileSave:
					// Falls back to the last opened file name when no save name is set yet.
					if (saveFileDialog.FileName == "")
					{
						saveFileDialog.FileName =  openFileDialog.FileName;
					}
					saveFileDialog.Filter= "All Documents (*.*)|*.*|C# Documents (*.cs)|*.cs|SQL Documents (*.sql)|*.sql|XML Documents (*.xml)|*.xml";
					// The dialog always opens, even when a name is known, so this Save works like
					// Save As with a preset name; cancel writes nothing.
					if (saveFileDialog.ShowDialog() == DialogResult.Cancel) break;

					// Line-change marks are recolored to lime before writing, so lines edited
					// before this save look different from later edits.
					editor.Document.ChangeLineModificationMarkColor(editor.Document.LineModificationMarkingColor, System.Drawing.Color.Lime);
					// Unlike the public FileSave, this path leaves sCurrentFile, Document.Modified
					// and bDirty unchanged.
					editor.Document.SaveFile(saveFileDialog.FileName, LineEndStyle.Native);
					break;
				case AppAction.FileSaveAs:
					// Same as the FileSave case but without the fallback to the open dialog's
					// name.
					saveFileDialog.Filter= "All Documents (*.*)|*.*|C# Documents (*.cs)|*.cs|SQL Documents (*.sql)|*.sql|XML Documents (*.xml)|*.xml";
					if (saveFileDialog.ShowDialog() == DialogResult.Cancel) break;

					editor.Document.ChangeLineModificationMarkColor(editor.Document.LineModificationMarkingColor, System.Drawing.Color.Lime);
					editor.Document.SaveFile(saveFileDialog.FileName, LineEndStyle.Native);
					break;
				case AppAction.FileSaveAsHtml:
					// Fixed export file beside the executable, overwritten each time, then opened
					// with its default handler.
					string sFileName = Path.GetDirectoryName(Application.ExecutablePath) + "\\export.html";

					editor.Document.SaveFileAsHtml(
						sFileName,
						HtmlExportType.InlineSpans,
						LineEndStyle.Native
						);
					Process p = new Process();
					p.StartInfo.FileName = sFileName;
					p.Start();

					break;
				case AppAction.FileSaveAsRtf:
					// The RTF is written with the editor's current font to a fixed export.rtf
					// beside the executable, replacing any earlier one, and then opened with its
					// default program.
					string sRTFFileName = Path.GetDirectoryName(Application.ExecutablePath) + "\\export.rtf";

					editor.Document.SaveFileAsRtf(
						sRTFFileName,
						editor.Font,
						LineEndStyle.Native
						);
					Process p1 = new Process();
					p1.StartInfo.FileName = sRTFFileName;
					p1.Start();
					break;

				// Outlining Commands
				case AppAction.OutliningHideSelection:
					// A null return means no node was made from the selection, and the case does
					// nothing.
					OutliningNode node = editor.SelectedView.CreateOutliningNodeFromSelection(null);
					if (node != null)
					{
						// The selection is moved past the new node's end before collapsing it, so
						// the selection lies outside the hidden range.
						editor.SelectedView.Selection.StartOffset = node.EndOffset + 1;
						node.Expanded = false;
					}
					break;
				case AppAction.OutliningStartAutomaticOutlining:
					// Only the mode changes here; unlike AutoOutline, no refresh is asked for.
					editor.Document.Outlining.Mode = OutliningMode.Automatic;
					break;
				case AppAction.OutliningStopOutlining:
					// Clears every node and then stays in manual mode rather than None, so Hide
					// Selection still works afterward.
					editor.Document.Outlining.Clear();
					editor.Document.Outlining.Mode = OutliningMode.Manual;
					editor.RefreshOutlining();
					break;
				case AppAction.OutliningStopHidingCurrent:
					// Looks for a node containing the caret offset; a null result means the caret
					// is outside every node and nothing is removed.
					OutliningNode matchingNode = editor.Document.Outlining.RootNode.FindNodeRecursive(editor.Caret.Offset);
					if (matchingNode != null)
					{
						// The span is captured before Remove, so the refresh can cover the text
						// the node covered.
						ActiproSoftware.Drawing.Range r = new ActiproSoftware.Drawing.Range(matchingNode.StartOffset, matchingNode.EndOffset);
						editor.Document.Outlining.Remove(matchingNode, false);
						editor.RefreshOutlining(r.Min, r.Max);
					}
					break;
				case AppAction.OutliningToggleAllOutlining:
					// Default is the first top-level node's state; a node at the caret, or ending
					// just before it, takes precedence. Expanded means collapse all, else expand
					// all.
					bool isExpanding = true;
					if (editor.Document.Outlining.RootNode.Count > 0) isExpanding = editor.Document.Outlining.RootNode[0].Expanded;
					OutliningNode currentNode = editor.Document.Outlining.RootNode.FindNodeRecursive(editor.Caret.Offset);
					if (currentNode != null)
						isExpanding = currentNode.Expanded;
					else if (editor.Caret.Offset > 0)
					{
						// Example: with the caret at offset 40 just after a node that covers 39
						// but not 40, nothing holds 40, so the node found at 39 decides.
						currentNode = editor.Document.Outlining.RootNode.FindNodeRecursive(editor.Caret.Offset - 1);
						if (currentNode != null) isExpanding = currentNode.Expanded;
					}
					if (isExpanding) editor.Document.Outlining.RootNode.CollapseDescendants();
					else editor.Document.Outlining.RootNode.ExpandDescendants();
					break;
				case AppAction.OutliningToggleOutliningExpansion:
					// Same caret-or-one-before lookup as the toggle-all case, but only the node
					// found is flipped.
					OutliningNode currentNode2 = editor.Document.Outlining.RootNode.FindNodeRecursive(editor.Caret.Offset);
					if (currentNode2 != null)
						currentNode2.ToggleExpansion();
					else if (editor.Caret.Offset > 0)
					{
						currentNode2 = editor.Document.Outlining.RootNode.FindNodeRecursive(editor.Caret.Offset - 1);
						if (currentNode2 != null) currentNode2.ToggleExpansion();
					}
					break;

				// Tools Commands
				case AppAction.ToolsHighlightingStyleEditor:
					StyleEditorForm styleEditorForm = new StyleEditorForm(this.editor);
					styleEditorForm.ShowDialog(this);
					break;
				case AppAction.ToolsSingleLineModeDemo:
					SingleLineModeForm sinleLineModeForm = new SingleLineModeForm(this.languagePath);
					sinleLineModeForm.ShowDialog(this);
					break;

				// Window Commands
				case AppAction.WindowNoSplits:
					// Update split type
					editor.SplitType = SyntaxEditorSplitType.Horizontal | SyntaxEditorSplitType.Vertical;

					// Only a split that exists is reset, and setting its position to 0 takes it
					// away.
					if (editor.HasHorizontalSplit) editor.HorizontalSplitPosition = 0;
					if (editor.HasVerticalSplit) editor.VerticalSplitPosition = 0;
					break;
				case AppAction.WindowSplitFourWay:
					// Update split type
					editor.SplitType = SyntaxEditorSplitType.Horizontal | SyntaxEditorSplitType.Vertical;

					// Only a missing split is added, at half the client size; a client height of
					// 539 gives a split at 269.
					if (editor.HasHorizontalSplit == false) editor.HorizontalSplitPosition = editor.ClientRectangle.Height/2;
					// Example: a client width of 888 gives a vertical split at 444.
					if (editor.HasVerticalSplit == false) editor.VerticalSplitPosition = editor.ClientRectangle.Width/2;
					break;
				case AppAction.WindowSplitHorizontally:
					// Update split type
					editor.SplitType = SyntaxEditorSplitType.Horizontal | SyntaxEditorSplitType.Vertical;

					// Any vertical split is removed first so only the horizontal one is left; an
					// existing horizontal split keeps its position.
					if (editor.HasVerticalSplit) editor.VerticalSplitPosition = 0;
					if (editor.HasHorizontalSplit == false) editor.HorizontalSplitPosition = editor.ClientRectangle.Height/2;
					break;
				case AppAction.WindowSplitVertically:
					// Update split type
					editor.SplitType = SyntaxEditorSplitType.Horizontal | SyntaxEditorSplitType.Vertical;

					if (editor.HasHorizontalSplit) editor.HorizontalSplitPosition = 0;
					if (editor.HasVerticalSplit == false) editor.VerticalSplitPosition = editor.ClientRectangle.Width/2;
					break;
			}
		}
		/// <summary>
		/// Nothing is caught here: a missing or unreadable file throws to the caller, and
		/// sCurrentFile keeps its old value.
		/// </summary>
		public void LoadFile(string sFileName)
		{
			saveFileDialog.FileName = sFileName;
			
			// saveFileDialog is pointed at the file first so a later Save defaults to it;
			// sCurrentFile is set only after loading returns.
			editor.Document.LoadFile(sFileName);
			sCurrentFile = sFileName;
		}

		public void InsertFile(string sFilename)
		{
			editor.Select();
			string data = "";
			// On a failed read ReadFromFile leaves data empty, so nothing visible is inserted; the
			// reason is left in Error.
			ReadFromFile(sFilename, out data);
			editor.SelectedView.InsertText(data);
		}
		/// <summary>
		/// Unlike AppendText, this does not focus the editor first; LoadFiles calls it three times
		/// for each file.
		/// </summary>
		public void InsertText(string sText)
		{
			editor.SelectedView.InsertText(sText);
		}

		/// <summary>
		/// Loads an Encrypted XML language definition.
		/// </summary>
		private void LoadEncryptedXmlLanguageDefinition()
		{
			// Uncheck all language menu items
			foreach (MenuItem menuItem in this.languageMenuItem.MenuItems)
				menuItem.Checked = false;

			try
			{
				// The filter accepts every file, since encrypted definitions have no fixed
				// extension here.
				openFileDialog.Filter = "Encrypted XML Language Definitions (*.*)|*.*";
				// Returning on cancel comes after the check marks were cleared, so no language
				// item stays checked.
				if (openFileDialog.ShowDialog() == DialogResult.Cancel) return;
			
				Console.WriteLine("Load from encrypted XML: " + openFileDialog.FileName);

				// Load
				DateTime dt = DateTime.Now;
				// Uses the shared key; the message and stack trace go to the console, not the
				// user.
				editor.Document.LoadLanguageFromXml(openFileDialog.FileName, EncryptionKey);
				Console.WriteLine("Load complete: " + ((TimeSpan)(DateTime.Now - dt)));
			}
			catch (Exception ex)
			{
				Console.WriteLine("AN EXCEPTION OCCURRED WHILE LOADING A LANGUAGE DEFINITION:");
				Console.WriteLine(ex.Message);
				// A definition error is reported by message alone; other exceptions also print the
				// stack trace.
				if (!(ex is InvalidLanguageDefinitionException))
					Console.WriteLine(ex.StackTrace);
			}
		}

		/// <summary>
		/// Turning correction on also fixes the existing text; turning it off only reparses and
		/// leaves earlier corrections in place. Both branches keep AutoCharacterCasing at Normal.
		/// </summary>
		public void CaseCorrect(bool bCorrect)
		{
			if (bCorrect)
			{
				editor.Document.AutoCaseCorrectEnabled = true;
				editor.Document.AutoCharacterCasing = CharacterCasing.Normal;
				// Case correction runs over lines 1 to the line count.
				editor.Document.CaseCorrectText(1, editor.Document.Lines.Count);
			}
			else
			{
				editor.Document.AutoCaseCorrectEnabled = false;
				editor.Document.AutoCharacterCasing = CharacterCasing.Normal;
				editor.Document.Reparse();
			}
		}
		/// <summary>
		/// The library takes the font first and then the offset and length; the result uses the
		/// platform's native line endings.
		/// </summary>
		public string GetRTF(int iOffset, int iLength, System.Drawing.Font fFont)
		{
			return editor.Document.GetSubstringAsRtf(fFont, iOffset,iLength, LineEndStyle.Native);
		}
		/// <summary>
		/// Returns the text with native line endings, which can differ from the line endings inside
		/// the document.
		/// </summary>
		public string GetText()
		{
			return editor.Document.GetText(LineEndStyle.Native);
		}
		/// <summary>
		/// Replaces the whole document and reparses it, so tokens and highlighting follow the new
		/// text.
		/// </summary>
		public void SetText(string sText)
		{
			editor.Document.Text = sText;
			editor.Document.Reparse();
		}
		/// <summary>
		/// Menu check marks are updated before loading, so they show the requested language even if
		/// the user cancels or loading fails.
		/// </summary>
		public void LoadXmlLanguageDefinition(Language language)
		{
			this.languageNoneMenuItem.Checked = (language == Language.None);
			this.languageCSharpMenuItem.Checked = (language == Language.CSharp);
			this.languageVBDotNetMenuItem.Checked = (language == Language.VBDotNet);
			this.languageCSSMenuItem.Checked = (language == Language.CSS);
			this.languageHTMLMenuItem.Checked = (language == Language.HTML);
			this.languageJScriptMenuItem.Checked = (language == Language.JScript);
			this.languageSQLMenuItem.Checked = (language == Language.SQL);
			this.languageXMLMenuItem.Checked = (language == Language.XML);
			this.languageVBScriptMenuItem.Checked = (language == Language.VBScript);
			this.languagePythonMenuItem.Checked = (language == Language.Python);
			this.languageINIFileMenuItem.Checked = (language == Language.INIFile);
			this.languageCustomMenuItem.Checked = (language == Language.Custom);

			try
			{
				string fileName;
				// Language.None loads nothing and sets no language, as at the start.
				switch (language)
				{
					case Language.None:
						editor.Document.Language = null;
						break;
					case Language.CSharp:
					case Language.VBDotNet:
					case Language.SQL:
					case Language.TXT:
					case Language.XML:
					case Language.HTML:
					case Language.CSS:
					case Language.JScript:
					case Language.VBScript:
					case Language.Python:
					case Language.INIFile:
					case Language.Custom:
						if (language == Language.Custom)
						{
							// Allow the user to browse for the XML file
							openFileDialog.Filter = "XML Language Definitions (*.xml)|*.xml";
							if (openFileDialog.ShowDialog() == DialogResult.Cancel) break;
							// Strips the last four characters, assumed ".xml", because ".xml" is
							// appended again below.
							fileName = openFileDialog.FileName.Substring(0, openFileDialog.FileName.Length - 4);
						}
						else fileName = languagePath + "ActiproSoftware." + language.ToString();

						// Load
						Console.WriteLine("Load from XML: " + fileName + ".xml");
						DateTime dt = DateTime.Now;
						editor.Document.LoadLanguageFromXml(fileName + ".xml", 0);

						break;
				}
			}
			catch (Exception ex)
			{
				Console.WriteLine("AN EXCEPTION OCCURRED WHILE LOADING A LANGUAGE DEFINITION:");
				Console.WriteLine(ex.Message);
				if (!(ex is InvalidLanguageDefinitionException))
					Console.WriteLine(ex.StackTrace);
			}
		}

		/// <summary>
		/// Saves the current language to an encrypted XML file.
		/// </summary>
		private void SaveEncryptedXmlLanguageDefinition()
		{
			try
			{
				// This reuses saveFileDialog, so afterward its FileName is the definition file and
				// a later document Save defaults to it.
				saveFileDialog.Filter = "Encrypted XML Language Definitions (*.*)|*.*";
				if (saveFileDialog.ShowDialog() == DialogResult.Cancel) return;

				// Debug
				Console.WriteLine("Save to encrypted XML: " + saveFileDialog.FileName);

				// Save
				DateTime dt = DateTime.Now;
				// Saves whatever language the document has now, whether it was loaded from XML or
				// built in code.
				editor.Document.SaveLanguageToXml(saveFileDialog.FileName, EncryptionKey);
				Console.WriteLine("Save complete: " + ((TimeSpan)(DateTime.Now - dt)));
			}
			catch (Exception ex)
			{
				Console.WriteLine("AN EXCEPTION OCCURRED WHILE SAVING A LANGUAGE DEFINITION:");
				Console.WriteLine(ex.Message);
				Console.WriteLine(ex.StackTrace);
			}
		}
		#endregion
		#region Private debug methods
		//
		public void SetStatusMessage(string text)
		{
			// Writes to the last panel, which springs to fill the status bar width;
			// editor_IncrementalSearch is the caller in this class.
			this.messagePanel.Text = text;
		}
		
		public void WriteLine(string text)
		{
		}
		#endregion

		private void mAssociate_Click(object sender, System.EventArgs e)
		{
			Associate(".txt");
		}

		/// <summary>
		/// Writes under HKEY_CLASSES_ROOT: the extension points to appName, which holds the
		/// description and an open command passing the file as a quoted "%1". This needs rights to
		/// write there; any failure is ignored.
		/// </summary>
		private void Associate(string extension)
		{
			// Name used in the Registry
			string appName = "RalvetroNetLingua";
			// Description of the file type
			string friendlyName = "Text Document";
			// Your application's executable file name
			string executable = Application.ExecutablePath;

			RegistryKey regkey, ver, cmdkey;
			ver = null;
			regkey = null;
			cmdkey = null;

			// ensure proper format - ".xxx"
			if(extension.Substring(0,1)!=".") extension = "."+extension;
			try
			{
				// Associate File Extension
				regkey = Registry.ClassesRoot.CreateSubKey(extension);
				// The default value of the extension key names the program entry written next,
				// which holds the description and the open command.
				regkey.SetValue("", appName);
				// Add Generic Info
				ver = Registry.ClassesRoot.CreateSubKey(appName);
				ver.SetValue("", friendlyName);
				// Set up Command
				cmdkey = Registry.ClassesRoot.CreateSubKey(
					appName + @"\Shell\Open\Command");
				cmdkey.SetValue("", "\"" + executable + "\" \"%1\"");
			}
			catch(Exception ex)
			{
				// A failure such as missing rights is shown in a message box, and the shell is
				// still notified afterward.
				System.Windows.Forms.MessageBox.Show(ex.Message);
			}
			finally
			{
				// Each key is closed only if created, since a failure can stop partway.
				if(regkey!=null) regkey.Close();
				if(ver!=null) ver.Close();
				if(cmdkey!=null) cmdkey.Close();
			}

			// Notify the shell
			SHChangeNotify(0x8000000,0,0,0);
		}

		private void editor_Click(object sender, System.EventArgs e)
		{

		}

		/// <summary>
		/// The browser is named by its executable and found through the system's normal program
		/// lookup; the URL is its only argument.
		/// </summary>
		private void OpenWeb(string sURL)
		{
			string browser = @"iexplore.exe";
			// Quoting keeps a URL or path with spaces as one argument.
			string theUrl = "\"" + sURL + "\"";  // must wrap with quotes incase there are spaces in path
			Process.Start(browser, theUrl);
		}

		private void mAssociateASPX_Click(object sender, System.EventArgs e)
		{
			// Every extension is pointed at the same program entry, so all six open with this
			// executable and show the same description.
			Associate(".aspx");
			Associate(".master");
			Associate(".sitemap");
			Associate(".config");
			Associate(".cs");
			Associate(".vb");
		}

		/// <summary>
		/// Adds a top-level Dictionary item at the end of mainMenu and routes its clicks to
		/// CustomMenu_Click.
		/// </summary>
		private void InitializeMyMainMenu()
		{
			string text = "&Dictionary";
			this.mainMenu.MenuItems.Add(text,new EventHandler(this.CustomMenu_Click));
		}
		protected void CustomMenu_Click(System.Object sender, System.EventArgs e)
		{
			// Determines which menu item posted the event. 
			MenuItem item = (MenuItem)sender;
			string text = item.Text;
			// Dispatch is on the item text, so changing the text in InitializeMyMainMenu needs a
			// matching case here.
			switch(text)
			{
				case "&Dictionary":
					// Sets this control's own Text to the item text plus " clicked".
					this.Text = text + " clicked";
					break;
				
			}
		}

		private void InitializeRegistry()
		{
		}

		/// <summary>
		/// Builds a log-style language in code: lines starting with INFO, WARNING or ERROR, spaces
		/// and a colon each open a colored state that ends at the line break, and AddTerm adds a
		/// TEST state the same way.
		/// </summary>
		private void mDynamicLanguage_Click(object sender, System.EventArgs e)
		{
			language = new SyntaxLanguage("Logging", false);

			// Customize some languages
			language.ExampleText =	"This is a regular text message.\r\n" +
				"INFO   : This is a sample info message.\r\n"+
				"WARNING: This is a sample warning.\r\n"+
				"ERROR  : This is a sample error.\r\n";

			HighlightingStyle defaultStyle = language.HighlightingStyles["DefaultStyle"];

			// Add additional highlighting styles
			language.HighlightingStyles.Add(new HighlightingStyle("InfoMessageDelimiterStyle", null, Color.DarkGreen, Color.Empty, true, false, false));
			language.HighlightingStyles.Add(new HighlightingStyle("InfoMessageDefaultStyle", null, Color.Green, Color.Empty, false, false, false));
			language.HighlightingStyles.Add(new HighlightingStyle("WarningMessageDelimiterStyle", null, Color.DarkBlue, Color.Empty, true, false, false));
			language.HighlightingStyles.Add(new HighlightingStyle("WarningMessageDefaultStyle", null, Color.Blue, Color.Empty, false, false, false));
			language.HighlightingStyles.Add(new HighlightingStyle("ErrorMessageDelimiterStyle", null, Color.DarkRed, Color.Empty, true, false, false));
			language.HighlightingStyles.Add(new HighlightingStyle("ErrorMessageDefaultStyle", null, Color.Red, Color.Empty, false, false, false));


			// Info Messages
			LexicalState lexicalState = new LexicalState("InfoMessageState");
			lexicalState.DefaultTokenKey = "InfoMessageDefaultToken";
			lexicalState.DefaultHighlightingStyle = language.HighlightingStyles["InfoMessageDefaultStyle"];
			lexicalState.LexicalScopes.Add(new LexicalScope());
			// Example: the sample line "INFO   : This is a sample info message." matches, with \s*
			// taking the spaces before the colon.
			lexicalState.LexicalScopes[0].StartLexicalPatternGroup = new LexicalPatternGroup(LexicalPatternType.RegularExpression, "InfoMessageStartToken", language.HighlightingStyles["InfoMessageDelimiterStyle"], @"^INFO \s* :");
			lexicalState.LexicalScopes[0].EndLexicalPatternGroup = new LexicalPatternGroup(LexicalPatternType.RegularExpression, "InfoMessageEndToken", language.HighlightingStyles["InfoMessageDelimiterStyle"], @"{LineTerminatorMacro}");
			language.LexicalStates.Add(lexicalState);

			// Warning Messages
			LexicalState lexicalState2 = new LexicalState("WarningMessageState");
			lexicalState2.DefaultTokenKey = "WarningMessageDefaultToken";
			lexicalState2.DefaultHighlightingStyle = language.HighlightingStyles["WarningMessageDefaultStyle"];
			lexicalState2.LexicalScopes.Add(new LexicalScope());
			lexicalState2.LexicalScopes[0].StartLexicalPatternGroup = new LexicalPatternGroup(LexicalPatternType.RegularExpression, "WarningMessageStartToken", language.HighlightingStyles["WarningMessageDelimiterStyle"], @"^WARNING \s* :");
			lexicalState2.LexicalScopes[0].EndLexicalPatternGroup = new LexicalPatternGroup(LexicalPatternType.RegularExpression, "WarningMessageEndToken", language.HighlightingStyles["WarningMessageDelimiterStyle"], @"{LineTerminatorMacro}");
			language.LexicalStates.Add(lexicalState2);

			// Error Messages
			LexicalState lexicalState3 = new LexicalState("ErrorMessageState");
			lexicalState3.DefaultTokenKey = "ErrorMessageDefaultToken";
			lexicalState3.DefaultHighlightingStyle = language.HighlightingStyles["ErrorMessageDefaultStyle"];
			lexicalState3.LexicalScopes.Add(new LexicalScope());
			lexicalState3.LexicalScopes[0].StartLexicalPatternGroup = new LexicalPatternGroup(LexicalPatternType.RegularExpression, "ErrorMessageStartToken", language.HighlightingStyles["ErrorMessageDelimiterStyle"], @"^ERROR \s* :");
			lexicalState3.LexicalScopes[0].EndLexicalPatternGroup = new LexicalPatternGroup(LexicalPatternType.RegularExpression, "ErrorMessageEndToken", language.HighlightingStyles["ErrorMessageDelimiterStyle"], @"{LineTerminatorMacro}");
			language.LexicalStates.Add(lexicalState3);

			// Create the default state
			LexicalState defaultLexicalState = new LexicalState("DefaultState");
			defaultLexicalState.DefaultHighlightingStyle = defaultStyle;
			defaultLexicalState.ChildLexicalStates.Add(lexicalState);
			defaultLexicalState.ChildLexicalStates.Add(lexicalState2);
			defaultLexicalState.ChildLexicalStates.Add(lexicalState3);

			// Adds a fourth state before the default state is registered; AddTerm also registers
			// its own state and styles.
			AddTerm("TEST" ,"TEST" , "TEST" ,"TEST" ,Color.Red,Color.DarkRed, defaultLexicalState);
			language.LexicalStates.Add(defaultLexicalState);
			language.DefaultLexicalState = defaultLexicalState;
			// Set the language


			editor.Document.Language = (SyntaxLanguage)language;
			// Here the language is applied before IsUpdating is cleared.
			language.IsUpdating = false;
		
		}

		/// <summary>
		/// Makes one lexical state named sName for lines starting with sTerm, optional whitespace
		/// and ':' ending at the line end, and adds it as a child of lexicalState. sName must be
		/// new to this language, since its style names are derived from it.
		/// </summary>
		private void AddTerm(string sName, string sTokenName, string sTerm, string sStyleName,Color cDelimColor,Color cDefaultColor, LexicalState lexicalState)
		{
			LexicalState lexicalState1 = new LexicalState(sName);
			lexicalState1.DefaultTokenKey = sName + "DefaultToken";
			// Both styles here pass true as the first flag, while the hand-built languages pass
			// true only for their delimiter styles.
			language.HighlightingStyles.Add(new HighlightingStyle(sName + "DelimiterStyle", null, cDelimColor, Color.Empty, true, false, false));
			language.HighlightingStyles.Add(new HighlightingStyle(sName + "DefaultStyle", null, cDefaultColor, Color.Empty, true, false, false));
			lexicalState1.DefaultHighlightingStyle = language.HighlightingStyles[sName + "DefaultStyle"];
			lexicalState1.LexicalScopes.Add(new LexicalScope());
			// Example: sTerm "TEST" gives the pattern "^TEST \s* :", which matches a line such as
			// "TEST : ok".
			lexicalState1.LexicalScopes[0].StartLexicalPatternGroup = new LexicalPatternGroup(LexicalPatternType.RegularExpression, sTokenName + "StartToken", language.HighlightingStyles[sName + "DelimiterStyle"], @"^" + sTerm + " \\s* :");
			lexicalState1.LexicalScopes[0].EndLexicalPatternGroup = new LexicalPatternGroup(LexicalPatternType.RegularExpression, sTokenName + "EndToken", language.HighlightingStyles[sName + "DelimiterStyle"], @"{LineTerminatorMacro}");
			language.LexicalStates.Add(lexicalState1);
			// The state is added both to the language and to the parent's children, the same two
			// steps the hand-built states take.
			lexicalState.ChildLexicalStates.Add(lexicalState1);
		}

		private void InsertFromFile(string sFileName, string sText)
		{
			editor.Select();
			string data = "";
			// Relative part under the executable's folder, for example "Library\CSharp.txt".
			string FileName = "Library\\" + sFileName;
			// Replacing the executable's file name with "" gives its folder, assuming the
			// executable is named "NetLingua.exe".
			string path = System.Windows.Forms.Application.ExecutablePath.Replace("NetLingua.exe","") + FileName;
			ReadFromFile(path, out data);
			// Sections are marked like "[Comment]" and "[/Comment]"; sText has to match the
			// bracketed name exactly, since IndexOf compares case-sensitively.
			string sStartToken = "[" + sText + "]";
			string sEndToken = "[/" + sText + "]";
			// Searches from index 1, so a token at the very start of the file is not found.
			int iStart = data.IndexOf(sStartToken,1,data.Length-1);
			int iEnd = data.IndexOf(sEndToken,1,data.Length-1);
			// Skips the start token plus one character, typically a line break. Example:
			// "x[C]\nab[/C]" has iStart 1 and iEnd 7, giving start 5 and length 7 - 1 - 4 = 2, so
			// "ab".
			data = data.Substring(iStart + sStartToken.Length + 1, iEnd - iStart - sEndToken.Length);
			editor.SelectedView.InsertText(data);
		}
		/// <summary>
		/// Focuses the editor first, then inserts at the focused view's caret.
		/// </summary>
		public void AppendText(string sText)
		{
			editor.Select();
			editor.SelectedView.InsertText(sText);
		}

		private void mCsharpComment_Click(object sender, System.EventArgs e)
		{
			InsertFromFile("CSharp.txt","Comment");
		}

		public static string Error 
		{
			get { return error; }
		}

		/// <summary>
		/// File.CreateText creates or overwrites as UTF-8. Returns false and sets Error on failure.
		/// </summary>
		public static bool WriteToFile(string fileName, string data)
		{
			bool ok = true;
			// Open a stream to write with:
			try 
			{
				// A failure to create is reported as "Cannot create file"; a failure while writing
				// is reported as "Cannot write to file", and the stream is closed in that case
				// too.
				StreamWriter sw = File.CreateText(fileName);

				// Write to the file:
				try 
				{
					sw.Write(data);
				}
				catch (Exception e)
				{
					error = "Cannot write to file: " + fileName + "\r\n" + e.Message;
					ok = false;
				}
				finally
				{
					// Close the stream:
					sw.Close();
				}
			}
			catch (Exception e)
			{
				error = "Cannot create file: " + fileName + "\r\n" + e.Message;
				ok = false;
			}
			// return the result:
			return ok;
		}
		/// <summary>
		/// Writes one line per entry with the platform line terminator; same error rules as the
		/// string overload.
		/// </summary>
		public static bool WriteToFile(string fileName, StringCollection data)
		{
			bool ok = true;
			// Open a stream to write with:
			try 
			{
				StreamWriter sw = File.CreateText(fileName);

				// Write to the file:
				try 
				{
					foreach (string line in data)
					{
						// WriteLine adds Environment.NewLine after each entry, so the file ends
						// with a line break, and an empty collection gives an empty file.
						sw.WriteLine(line);
					}
				}
				catch (Exception e)
				{
					error = "Cannot write to file: " + fileName + "\r\n" + e.Message;
					ok = false;
				}
				finally
				{
					// Close the stream:
					sw.Close();
				}
			}
			catch (Exception e)
			{
				error = "Cannot create file: " + fileName + "\r\n" + e.Message;
				ok = false;
			}
			// return the result:
			return ok;
		}
		/// <summary>
		/// data is always assigned, "" when the file cannot be opened. Returns false with the
		/// reason in Error.
		/// </summary>
		public static bool ReadFromFile(string fileName, out string data)
		{
			bool ok = true;
			data = "";
			// Open a stream to read with:
			try 
			{
				// File.OpenText reads as UTF-8 unless a byte-order mark at the start names another
				// encoding.
				StreamReader sr = File.OpenText(fileName);

				// Read from the file:
				try 
				{
					data = sr.ReadToEnd();
				}
				catch (Exception e)
				{
					error = "Cannot read from file: " + fileName + "\r\n" + e.Message;
					ok = false;
				}
				finally
				{
					// Close the stream:
					sr.Close();
				}
			}
			catch (Exception e)
			{
				error = "Cannot open file: " + fileName + "\r\n" + e.Message;
				ok = false;
			}
			// return the result:
			return ok;
		}
		private void UpdateList()
		{
			listBox1.Items.Clear();
			this.listBox1.SuspendLayout();
			this.listBox1.ResumeLayout();

		}

		private void Form1_Load(object sender, System.EventArgs e)
		{
		}

		private void mSaveCompileAndRun_Click(object sender, System.EventArgs e)
		{
			// Folder of the executable with a trailing separator, found by removing the
			// executable's file name from its path.
			string sPath = System.Windows.Forms.Application.ExecutablePath.Replace("NetLingua.exe","");
			// The batch file sits beside the executable and is overwritten on every run.
			string sRun  = System.Windows.Forms.Application.ExecutablePath.Replace("NetLingua.exe","compile.bat");
			string sPathCS = "C:\\WINDOWS\\Microsoft.NET\\Framework\\v2.0.40607\\csc.exe";
			string sUnsafe = "";
			// Index must be above 0, so "unsafe" at the very start of the text does not add the
			// /unsafe switch.
			if(editor.Document.Text.LastIndexOf("unsafe")>0)
				sUnsafe = " /unsafe ";
			else
				sUnsafe = "";
			string sFileName = sPath+"temp.cs";
			string sExecutable = "";
			// Drops ".cs" and adds ".EXE": "...\temp.cs" becomes "...\temp.EXE".
			sExecutable = sFileName.Substring(0,sFileName.Length-3);
			sExecutable += ".EXE";
			// The document is always saved to temp.cs here, whatever file it came from;
			// sCurrentFile and bDirty are not changed.
			editor.Document.SaveFile(sFileName,LineEndStyle.Native);
			// The batch compiles temp.cs, runs the result and pauses so the console stays open;
			// the compiler path is fixed here.
			string sCommand = "\"" + sPathCS + "\" " + sUnsafe + "\"" + sFileName + "\"\n";
			sCommand = sCommand + "\"" + sExecutable + "\"\n" ;
			sCommand += "pause\n";
			StreamWriter objStreamWriter;
			objStreamWriter = new StreamWriter(sRun);
			objStreamWriter.WriteLine(sCommand);
			objStreamWriter.Close();
			// The batch runs in its own console, and this method returns without waiting for the
			// compile or the run.
			System.Diagnostics.Process.Start(sRun);
		}

		private void menuItem12_Click(object sender, System.EventArgs e)
		{
			InsertFromFile("CSharp.txt","Hello World");
		}
		/// <summary>
		/// Process.Start returns at once, so the compile and run commands are started one right
		/// after the other with no wait between them.
		/// </summary>
		private void SaveCompileAndRun(string sSaveFile,string sCompileCommand, string sRunCommand)
		{
			editor.Document.SaveFile(sSaveFile,LineEndStyle.Native);
			System.Diagnostics.Process.Start(sCompileCommand);
			System.Diagnostics.Process.Start(sRunCommand);


		}
		public static bool ReadFromFile(string fileName, out StringCollection data)
		{
			bool ok = true;
			// Reads line by line without line terminators; a read failure keeps the lines already
			// added.
			data = new StringCollection();
			// Open a stream to read with:
			try 
			{
				StreamReader sr = File.OpenText(fileName);

				// Read from the file:
				try 
				{
					string line;
					do
					{
						line = sr.ReadLine();
						if (line != null)
							data.Add(line);
					} while(line != null);
				}
				catch (Exception e)
				{
					error = "Cannot read from file: " + fileName + "\r\n" + e.Message;
					ok = false;
				}
				finally
				{
					// Close the stream:
					sr.Close();
				}
			}
			catch (Exception e)
			{
				error = "Cannot open file: " + fileName + "\r\n" + e.Message;
				ok = false;
			}
			// return the result:
			return ok;
		}
		/// <summary>
		/// Only takes part in the clipboard chain if the window was registered with
		/// SetClipboardViewer; each handled message is passed on to keep the chain intact.
		/// </summary>
		protected override void WndProc(ref Message m)
		{
            switch(m.Msg)
            {
                case 0x0308:                       // WM_DRAWCLIPBOARD 
                    // Call code to update clipboard viewer.
                    this.DisplayClipboardData();
                    // Every window that belongs to the clipboard viewer chain must
                    // pass this message to the next window in the chain, when it 
                    // processes this message.  
                    SendMessage(nextClipboardViewer, m.Msg, m.WParam, m.LParam); 
                    break;

                // The WM_CHANGECBCHAIN message is sent to the first window 
                // in the clipboard viewer chain when a window is being 
                // removed from the chain.
                case 0x030D:                       // WM_CHANGECBCHAIN 
                    // The window leaving the chain is our next viewer, so we link to its
                    // successor; otherwise the message is passed down the chain.
                    if (m.WParam == nextClipboardViewer)
                    {
                        nextClipboardViewer = m.LParam;
                    }
                    else
                    {
                        SendMessage(nextClipboardViewer, m.Msg, m.WParam, m.LParam);
                    }
                    break;
                default:
                    // Every other message goes to the base control, so normal painting and input
                    // keep working.
                    base.WndProc(ref m);
                    break;
            }
		}
		/// <summary>
		/// Reads the clipboard's data object on each change notice; a failure, such as the
		/// clipboard being held by another program, is shown in a message box.
		/// </summary>
		private void DisplayClipboardData()
		{
			try 
			{
				IDataObject iData = new DataObject();
				iData = Clipboard.GetDataObject();
				if (iData.GetDataPresent(DataFormats.Rtf))
				{
				}
				if (iData.GetDataPresent(DataFormats.Text))
				{
					string sTextFont = iData.GetData(DataFormats.Text).ToString() + "\n";

				}

			}
			catch(Exception exp)
			{
				System.Windows.Forms.MessageBox.Show(exp.ToString());
			}
		}

		private void OpenLocalDocument(string sFileName)
		{
			string sDictionaryFolder = "Dictionary\\" + sFileName;
			// Reads the named file from the Dictionary folder beside "NetLingua.exe" and replaces
			// the whole document; a missing file throws.
			StreamReader sr = File.OpenText(System.Windows.Forms.Application.ExecutablePath.Replace("NetLingua.exe",sDictionaryFolder));
			string sText = sr.ReadToEnd();
			sr.Close();
			editor.Document.Text = sText;
		}
		private void mDictionary_Click(object sender, System.EventArgs e)
		{
			OpenLocalDocument("WordListAbverbs.txt");
		}

		private void mAdjectiveDictionary_Click(object sender, System.EventArgs e)
		{
			OpenLocalDocument("WordListAdjectives.txt");
		}

		private void mVerbDictionary_Click(object sender, System.EventArgs e)
		{
			OpenLocalDocument("WordListVerbs.txt");
		}

		private void mLoadNounDictionary_Click(object sender, System.EventArgs e)
		{
			OpenLocalDocument("WordListNouns.txt");
		}

		private void mClickOnce_Click(object sender, System.EventArgs e)
		{
			StartFromFile("URL.txt","ClickOnce");
		}
		private void StartFromFile(string sFileName, string sText)
		{
			string data = "";
			string FileName = "Library\\" + sFileName;
			// Example: data "[DICOM]u[/DICOM]" gives iStart 0 and iEnd 8, so Substring(7, 8 - 0 -
			// 8 + 1) is "u", which is passed to the shell.
			string path = System.Windows.Forms.Application.ExecutablePath.Replace("NetLingua.exe","") + "\\" + FileName;
			ReadFromFile(path, out data);
			string sStartToken = "[" + sText + "]";
			string sEndToken = "[/" + sText + "]";
			// The search starts at index 0 here, unlike InsertFromFile's index 1, so a token at
			// the very start of the file is found.
			int iStart = data.IndexOf(sStartToken,0,data.Length-1);
			int iEnd = data.IndexOf(sEndToken,0,data.Length-1);
			// iEnd > 0 skips the launch when no end token exists.
			if(iEnd>0)
			{
				data = data.Substring(iStart + sStartToken.Length , iEnd - iStart - sEndToken.Length+1);
				// Process.Start hands the extracted text to the shell, so a web address opens in
				// the default browser.
				Process.Start(data);
			}
		}

		private void mDICOM_Click(object sender, System.EventArgs e)
		{
			StartFromFile("URL.txt","DICOM");
		}

		private void mDirectXXFile_Click(object sender, System.EventArgs e)
		{
			StartFromFile("URL.txt","XFile");
		}

		private void mModeEditor_Click(object sender, System.EventArgs e)
		{
		
		}

		private void mModeSearch_Click(object sender, System.EventArgs e)
		{
		
		}

		/// <summary>
		/// Same transform as EditReplaceSpecialSpacesWithCommas, run from the menu.
		/// </summary>
		private void mSpacesToCommas_Click(object sender, System.EventArgs e)
		{
			string sText = editor.Document.Text;
			string [] words = sText.Split(' ');
			string sWord = string.Join(",",words);
			editor.Document.Text = sWord;
		}

		private void mStripColumn1_Click(object sender, System.EventArgs e)
		{
			StripWord(1);
		}
		/// <summary>
		/// Keeps word iColumnNumber (0-based) of each line, split on single spaces. Lines with
		/// fewer words are dropped: "a b c" with column 1 gives "b".
		/// </summary>
		private void StripWord(int iColumnNumber)
		{
			string sOriginal = editor.Document.Text;
			string sNew = "";
			// The document is emptied first and then refilled with the kept words, each followed
			// by "\n".
			editor.Document.Text="";
			string [] LineItem = sOriginal.Split('\n');
			foreach(string sLineItem in LineItem)
			{
				// Trim drops a '\r' left by splitting on '\n', so Windows line ends do not carry
				// into the result; for column 0 a blank line still gives one empty word and is
				// kept as an empty line.
				string [] words = sLineItem.Split(' ');					
				if(words.Length>iColumnNumber)
					sNew = sNew + words[iColumnNumber].Trim().ToString()+"\n";
			}
			editor.Document.Text = sNew;
		}

		private void mStripFirstColumn_Click(object sender, System.EventArgs e)
		{
			StripWord(0);
		}

		private void mStripThirdColumn_Click(object sender, System.EventArgs e)
		{
			StripWord(2);
		}

		private void mStripFourthCOlumn_Click(object sender, System.EventArgs e)
		{
			StripWord(3);
		}

		private void mStripFifthColumn_Click(object sender, System.EventArgs e)
		{
			StripWord(4);
		}

		private void mStripSixthColumn_Click(object sender, System.EventArgs e)
		{
			StripWord(5);
		}

		private void mStripSeventhColumn_Click(object sender, System.EventArgs e)
		{
			StripWord(6);
		}

		private void mUnderscoresToSpaces_Click(object sender, System.EventArgs e)
		{
			string sText = editor.Document.Text;
			string [] words = sText.Split('_');
			string sWord = string.Join(" ",words);
			editor.Document.Text = sWord;
		}

		private void mSort_Click(object sender, System.EventArgs e)
		{
			Sort();
		}
		private void Sort()
		{
			string sText = editor.Document.Text;
			// Splitting on '\n' keeps any '\r' at line ends; Array.Sort orders the lines with the
			// current culture's string comparison.
			string [] words = sText.Split('\n');
			System.Array.Sort(words);
			// Example: "b\na\nc" becomes "a\nb\nc".
			string sWord = string.Join("\n",words);
			editor.Document.Text = sWord;
		}
		/// <summary>
		/// Trims each item and keeps the first copy, so " a" and "a" count as one. Contains is a
		/// linear scan, so cost grows with the square of the count.
		/// </summary>
		public string[] RemoveDups(string[] items, bool sort)
		{
			ArrayList uniqueList = new ArrayList();
			for(int j=0; j<items.Length; j++)
			{
				if(!uniqueList.Contains(items[j].Trim()))
					uniqueList.Add(items[j].Trim());
			}
			if (sort) uniqueList.Sort();
			string[] uniques = new string[uniqueList.Count];
			uniqueList.CopyTo(uniques);
			return uniques;
		}

		private void mRemoveDuplicates_Click(object sender, System.EventArgs e)
		{
			string sText = editor.Document.Text;
			string [] words = sText.Split('\n');
			// Trimming also strips '\r', so the joined text uses bare '\n' line ends. Example:
			// "b\na\nb" gives "a\nb", sorted and with the repeat gone.
			words = this.RemoveDups(words,true);
			string sWord = string.Join("\n",words);
			editor.Document.Text = sWord;
		}

		private void mSystem_Click(object sender, System.EventArgs e)
		{
			// Starts from the document text, so the editor's own lines are mixed into the sorted
			// list along with the member names.
			string sText = editor.Document.Text;
			Type mys;
			mys = typeof(System.Windows.Forms.Application);
			// Lists Application's public methods, interfaces and fields into the hidden listBox1,
			// sorted; entries of one character or less are skipped.
			MemberInfo [] aInfo = mys.GetMethods();
			sText = sText + mys.Namespace+ "\n";
			foreach (MemberInfo myInfo in aInfo)
			{
				sText = sText + myInfo + "\n";
			}
			MemberInfo [] aInfo2 = mys.GetInterfaces();
			foreach (MemberInfo myInfo in aInfo2)
			{
				sText = sText + myInfo + "\n";
			}
			MemberInfo [] aInfo3 = mys.GetFields();
			foreach (MemberInfo myInfo in aInfo3)
			{
				sText = sText + myInfo + "\n";
			}
			string sFrameWork = sText;
			string [] words = sFrameWork.Split('\n');
			System.Array.Sort(words);
			listBox1.Items.Clear();
			foreach(string s in words)
			{
				if(s.Length>1)
					listBox1.Items.Add(s);
			}
		}

		private void mSelectFolder_Click(object sender, System.EventArgs e)
		{
			SelectDirectory();	
		}
		private void SelectDirectory()
		{
			DirectoryOperation dirOper = new DirectoryOperation("Select a Web File Output Folder");
			dirOper.ShowDialog();
		}

		private void mFindPrevious_Click(object sender, System.EventArgs e)
		{
			// Go to the previous match
			editor.SelectedView.FindReplace.IncrementalSearch.SearchUp = true;
			if (!editor.SelectedView.FindReplace.IncrementalSearch.Active)
				editor.SelectedView.FindReplace.IncrementalSearch.Active = true;
			else editor.SelectedView.FindReplace.IncrementalSearch.PerformSearch();
		}

		private void mFindNext_Click(object sender, System.EventArgs e)
		{
			// Go to next match
			editor.SelectedView.FindReplace.IncrementalSearch.SearchUp = false;
			if (!editor.SelectedView.FindReplace.IncrementalSearch.Active)
				editor.SelectedView.FindReplace.IncrementalSearch.Active = true;
			else editor.SelectedView.FindReplace.IncrementalSearch.PerformSearch();
		}

		private void mRevert_Click(object sender, System.EventArgs e)
		{
		
		}

		private void mClear_Click(object sender, System.EventArgs e)
		{
			editor.Document.Text="";
		}

		private void mSelectAll_Click(object sender, System.EventArgs e)
		{
		
		}

		private void mFramework_Click(object sender, System.EventArgs e)
		{
		
		}

		private void mHelpOnTheWeb_Click(object sender, System.EventArgs e)
		{
			// Opens a fixed help address through OpenWeb.
			this.OpenWeb("http://www.vendor.example/?app=NetLingua");
		}

		private void mExplore_Click(object sender, System.EventArgs e)
		{
		
		}

		private void mFindInFolder_Click(object sender, System.EventArgs e)
		{
		
		}

		private void editor_Click_1(object sender, System.EventArgs e)
		{

		}

		private void toolBar_ButtonClick_1(object sender, System.Windows.Forms.ToolBarButtonClickEventArgs e)
		{
		}

		public void FileNew()
		{
		}

		public void FileSave(string sFilename)
		{
			// An empty name, or one whose only dot is at index 0, skips the suggested name; the
			// dialog still opens.
			if(sFilename!="" && sFilename.LastIndexOf(".")>0)
			{
				// Example: "C:\a\b.cs" gives sExt ".cs" and sFile "C:\a\b.txt". The default is
				// used only when no save name is set yet.
				string sExt = sFilename.Replace(sFilename.Substring(0,sFilename.LastIndexOf(".")),"");
				string sFile = sFilename.Replace(sExt,".txt");
				if (saveFileDialog.FileName == "")
				{
					saveFileDialog.FileName = sFile;
				}
			}
			saveFileDialog.Filter= "All Documents (*.*)|*.*|C# Documents (*.cs)|*.cs|SQL Documents (*.sql)|*.sql|XML Documents (*.xml)|*.xml";
			if (saveFileDialog.ShowDialog() != DialogResult.Cancel)
			{
	
				editor.Document.ChangeLineModificationMarkColor(editor.Document.LineModificationMarkingColor, System.Drawing.Color.Lime);
				editor.Document.SaveFile(saveFileDialog.FileName, LineEndStyle.Native);
				// Unlike AppAction.FileSave, a successful save here updates sCurrentFile and
				// clears both Modified and bDirty.
				sCurrentFile = saveFileDialog.FileName;
				editor.Document.Modified = false;
			bDirty = false;			
			}

		}
		/// <summary>
		/// Writes straight to sFilename with no dialog; sCurrentFile and Modified stay as they were
		/// and only bDirty is cleared.
		/// </summary>
		public void  FileSaveNoDialog(string sFilename)
		{

			editor.Document.ChangeLineModificationMarkColor(editor.Document.LineModificationMarkingColor, System.Drawing.Color.Lime);
			editor.Document.SaveFile(sFilename, LineEndStyle.Native);
			bDirty = false;			

		}
		public void FileSaveAs(string sFilename)
		{
			string sFile="";
			if(sFilename.Length>0)
			{
				if(sFilename.LastIndexOf(".")>0)
				{
					// Same extension swap as FileSave; a file without a dot leaves sFile empty.
					string sExt = sFilename.Replace(sFilename.Substring(0,sFilename.LastIndexOf(".")),"");
					if(sExt=="")
					{
						sFile = "";
					}
					else
					{
						sFile = sFilename.Replace(sExt,".txt");
					}
				}
				// Only a dialog with no name takes the suggestion; a name already there from an
				// earlier load or save wins.
				if (saveFileDialog.FileName == "")
				{
					saveFileDialog.FileName = sFile;
				}
			}
			saveFileDialog.Filter= "All Documents (*.*)|*.*|C# Documents (*.cs)|*.cs|SQL Documents (*.sql)|*.sql|XML Documents (*.xml)|*.xml";
			if (saveFileDialog.ShowDialog() != DialogResult.Cancel) 
			{

				editor.Document.ChangeLineModificationMarkColor(editor.Document.LineModificationMarkingColor, System.Drawing.Color.Lime);
				editor.Document.SaveFile(saveFileDialog.FileName, LineEndStyle.Native);
			sCurrentFile = saveFileDialog.FileName;		
			editor.Document.Modified = false;
			bDirty = false;
			}
		}
		public string GetFilename()
		{
			return sCurrentFile;
		}
		public string GetFileInfo()
		{
			string s ="";
			// "words" is the token count, which also counts whitespace and punctuation tokens.
			s += sCurrentFile.Substring(1 + sCurrentFile.LastIndexOf("\\"));
			s+= "    lines: " + editor.Document.Lines.Count;
			s+= "    words: " + editor.Document.Tokens.Count;
			s+= "    characters: " + editor.Document.Length;
			return s;
		}
		public string GetSelectedText()
		{
			return editor.SelectedView.SelectedText;
		}
		public void FileOpen(string sFileName)
		{
			
			try
			{
				// A failed load is swallowed, and sCurrentFile is set only after loading returns.
				saveFileDialog.FileName = sFileName;
				editor.Document.LoadFile(sFileName);
				sCurrentFile = sFileName;
			}
			catch
			{
			}
			// Runs even when loading failed, so the text already there is also brought to the top.
			if(editor.Document.Text.Length>0)
			{
				editor.Select();
				editor.SelectedView.Selection.MoveToDocumentStart();
				editor.SelectedView.ScrollToCaret();
			}			
		}

		public void FileSaveasWebPage(string sExtension)
		{
			// A local dialog hides the field of the same name, so this export does not change the
			// shared save name.
			SaveFileDialog saveFileDialog = new SaveFileDialog();
			saveFileDialog.ShowHelp=false;

			if(sCurrentFile!="" && sCurrentFile.LastIndexOf(".")>0)
			{
				// sPath keeps the trailing backslash: "C:\a\b.cs" gives "C:\a\".
				string sPath = sCurrentFile.Substring(0,sCurrentFile.LastIndexOfAny(new char[] {'\\','/'})+1);
				// Example: "C:\a\b.cs" gives sPath "C:\a\", sExt ".cs" and sName "b.cs", since "."
				// + sExt is "..cs" and is not found; with "htm" the suggested name is
				// "C:\a\b.cs.htm".
				string sExt = sCurrentFile.Replace(sCurrentFile.Substring(0,sCurrentFile.LastIndexOf(".")),"");
				string sName = sCurrentFile.Replace(sPath,"").Replace("."+sExt,"");
				saveFileDialog.FileName = sPath+sName+"."+sExtension;
			}

			saveFileDialog.DefaultExt = sExtension;
			saveFileDialog.AddExtension=true;
			saveFileDialog.RestoreDirectory=true;
			saveFileDialog.Title="Save Web Page";
            // An existing file of the same name is overwritten without asking.
            saveFileDialog.OverwritePrompt=false;
			saveFileDialog.CheckPathExists=true;

			if (saveFileDialog.ShowDialog() == DialogResult.OK)
			{
				// Save the original text
				string sText = editor.Document.Text;

				// Export HTML
				editor.Document.SaveFileAsHtml(
					saveFileDialog.FileName,
					HtmlExportType.InlineSpans,
					LineEndStyle.Native
					);
				// Reloading the exported file puts the HTML into the editor so its fixed phrases
				// can be replaced; the original text is put back further down.
				editor.Document.LoadFile(saveFileDialog.FileName);
				fileAutoLoadLanguageExampleTextMenuItem.Checked = false;

				string sModified =  editor.Document.Text;
				// The page title text becomes the saved file's name without its folder.
				sModified = sModified.Replace("Actipro SyntaxEditor Document Text", saveFileDialog.FileName.Substring(1 + saveFileDialog.FileName.LastIndexOf("\\")));
				sModified = sModified.Replace("Code highlighting produced by Actipro SyntaxEditor", "Culture - " + Application.CurrentCulture + " - " + Application.ProductName + " - " + Application.ProductVersion);
				sModified = sModified.Replace("http://www.ActiproSoftware.com/Products/DotNet/", "http://www.vendor.example/");

 
				editor.Document.Text = sModified;
				// Save the file
				editor.Document.SaveFile(saveFileDialog.FileName,LineEndStyle.Native);
				editor.Document.ChangeLineModificationMarkColor(editor.Document.LineModificationMarkingColor, System.Drawing.Color.Lime);

				// Open the original text
				editor.Document.Text = sText;

                

				// Show the HTML page if the extension is HTM or XML
				if (sExtension == "htm" || sExtension == "xml")
					Process.Start(saveFileDialog.FileName);

			}
		}
  

		/// <summary>
		/// Writes the fixed export.rtf beside the executable, not a file beside sCurrentFile.
		/// </summary>
		public void FileSaveasRichTextFile()
		{
			this.ExecuteAppAction(AppAction.FileSaveAsRtf);
		}
		public void FileExplore()
		{
			string sTargetURI = sCurrentFile;
			string Folder = "";
			if(sTargetURI!="")
			{
				// A name with no folder is explored from the program's folder.
				if(sCurrentFile.IndexOfAny(new char[] {'\\','/'})>=0)
					Folder = sTargetURI.Substring(0,sTargetURI.LastIndexOfAny(new char[] {'\\','/'}));
				else
					Folder = Application.StartupPath;
				// Asks the shell to run the explore verb on the folder, with this control's window
				// as owner.
				ShellExecute firstshell = new ShellExecute();
				firstshell.Verb="explore";
				firstshell.Path = Folder;
				firstshell.OwnerHandle = this.Handle;
				firstshell.Execute();
			}

		}
		/// <summary>
		/// Returns the selected text by offset and length, read from the document instead of from
		/// the view.
		/// </summary>
		public string GetSelectedToken()
		{
			return editor.Document.GetSubstring(editor.SelectedView.Selection.FirstOffset, editor.SelectedView.Selection.Length);
		}

		private void editor_MouseHover(object sender, System.EventArgs e)
		{
		}
		/// <summary>
		/// Each entry shows the same text as label and description; an empty list shows nothing,
		/// and any failure is swallowed so no list appears.
		/// </summary>
		public void ShowContextPopup(System.Collections.ArrayList sSynonyms)
		{
			try
			{
				IntelliPromptMemberList memberList = editor.IntelliPrompt.MemberList;
				memberList.ImageList = SyntaxEditor.ReflectionImageList;
				int index = 19;

				// Perform default IntelliPrompt member list call
				memberList.Clear();

				int iCount = sSynonyms.Count;
				for(int i=0;i<iCount;i++)
				{
					memberList.Add(new IntelliPromptMemberListItem(sSynonyms[i].ToString(), index, sSynonyms[i].ToString()));
				}
				// Display the member list if something was added to it
				if (memberList.Count > 0)
					memberList.Show();
			}
			catch
			{
			}
		}
		public void LoadFiles(ArrayList files)
		{
			// Each file adds three lines at the caret; a name that throws, such as one shorter
			// than three characters after the folder, is skipped.
			foreach(string sFile in files)
			{
				try
				{
					// Strips the folder, then the last three characters: "C:\p\pic.jpg" gives
					// "{A}pic.", then the full path in an <AIT> line and a blank line.
					string sNewFile = sFile.Substring(0,sFile.LastIndexOf("\\")+1);
					sNewFile = sFile.Replace(sNewFile,"");
					InsertText("{A}"+sNewFile.Substring(0,sNewFile.Length-3)+"\r\n");
					InsertText("<AIT>" + sFile + "</AIT>\r\n");
					InsertText("\r\n");
				}
				catch(Exception)
				{

				}
			}

		}
		public ArrayList GetFiles(System.Windows.Forms.DragEventArgs e)
		{
			ArrayList files = new ArrayList();
			// Files are taken only when the source allows copy. Only .jpg, .png and .bmp are kept,
			// and for a folder only its direct files.
			if ((e.AllowedEffect & DragDropEffects.Copy) == DragDropEffects.Copy) 
			{
				// drag/drop from Explorer
				Array myFilenames = e.Data.GetData("FileDrop") as Array;
				if (myFilenames != null) 
				{
					foreach (string filename in myFilenames)
					{
						// ToLower makes ".JPG" and ".jpg" match the same way.
						string ext = Path.GetExtension(filename).ToLower();

						// only image files are accepted
						if (ext == ".jpg" || ext == ".png" || ext == ".bmp")
						{
							files.Add(filename);
						}
						else if (Directory.Exists(filename))
						{
							// directory
							foreach (string subfile in Directory.GetFiles(filename))
							{
								ext = Path.GetExtension(subfile).ToLower();
								if (ext == ".jpg" || ext == ".png" || ext == ".bmp")
								{
									files.Add(subfile);
								}
							}
						}
					}
				}
			}

			return files;
		   
		}

		/// <summary>
		/// Dropped images become text entries through LoadFiles rather than being opened; focus
		/// then returns to this control.
		/// </summary>
		private void editor_DragDrop(object sender, System.Windows.Forms.DragEventArgs e)
		{
			ArrayList files = this.GetFiles(e);
			this.LoadFiles(files);
			this.Select();
		}

		/// <summary>
		/// Copy is accepted for every drag, whatever its data; GetFiles does the filtering at drop
		/// time.
		/// </summary>
		private void editor_DragEnter(object sender, System.Windows.Forms.DragEventArgs e)
		{
			e.Effect= DragDropEffects.Copy;
		}

		private void TextForm_DragDrop(object sender, System.Windows.Forms.DragEventArgs e)
		{

			ArrayList files = this.GetFiles(e);
			this.LoadFiles(files);
			this.Select();
		}

		private void TextForm_DragEnter(object sender, System.Windows.Forms.DragEventArgs e)
		{
			e.Effect= DragDropEffects.Copy;
		}



		private void editor_DragOver(object sender, System.Windows.Forms.DragEventArgs e)
		{
		
		}

		private void editor_DragLeave(object sender, System.EventArgs e)
		{
		
		}

		private void TextForm_DragOver(object sender, System.Windows.Forms.DragEventArgs e)
		{
		
		}

		private void TextForm_DragLeave(object sender, System.EventArgs e)
		{
		
		}
	}
}
