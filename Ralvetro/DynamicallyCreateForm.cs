/*
 * A modal dialog that builds a SyntaxEditor syntax language when OK is pressed and exposes it
 * through the Language property. The checked radio button picks one of three builders. One builds
 * a line-colorizing logging language from nothing. The other two load the XML and C# definitions
 * from files under the constructor's path prefix and link them, so a region inside the XML
 * switches to C# lexing. Callers construct the form with the path, show it, then read Language,
 * which is null if no language was built.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

using ActiproSoftware.SyntaxEditor;

namespace Ralvetro
{
	/// <summary>
	/// Dynamically creates a language, loading from XML
	/// </summary>
	public class DynamicallyCreateForm : System.Windows.Forms.Form
	{
		/// <summary>
		/// Null until one of the three Create methods runs; each of them replaces it, and the
		/// Language property returns it.
		/// </summary>
		private SyntaxLanguage language;
		/// <summary>
		/// Prefix joined straight onto the definition file names with no separator added, so it
		/// must already end with one, for example a folder path ending in a backslash.
		/// </summary>
		private string languagePath;
		private System.Windows.Forms.Button cancelButton;
		private System.Windows.Forms.Button okButton;
		private System.Windows.Forms.Label headingLabel;
		private System.Windows.Forms.RadioButton loggingRadioButton;
		private System.Windows.Forms.RadioButton directiveXmlToCSharpRadioButton;
		private System.Windows.Forms.RadioButton scriptXmlToCSharpRadioButton;
		/// <summary>
		/// Nothing is added to this container in InitializeComponent, so it stays null and Dispose
		/// skips it.
		/// </summary>
		private System.ComponentModel.Container components = null;

		/// <summary>
		/// The path is only stored here; no file is read until OK is clicked with an XML-based
		/// option checked.
		/// </summary>
		public DynamicallyCreateForm(string languagePath)
		{
	//
	// Required for Windows Form Designer support
	//
			InitializeComponent();
			this.languagePath = languagePath;
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			// Managed components are released only on an explicit Dispose, not when called from a
			// finalizer.
			if (disposing)
			{
				if (components != null)	components.Dispose();
			}
			base.Dispose(disposing);
		}

		#region Windows Form Designer generated code
		/// <summary>
		/// Because loggingRadioButton starts checked and all three radio buttons share the form as
		/// parent, exactly one option is selected when the dialog opens.
		/// </summary>
		private void InitializeComponent()
		{
			this.cancelButton = new System.Windows.Forms.Button();
			this.okButton = new System.Windows.Forms.Button();
			this.loggingRadioButton = new System.Windows.Forms.RadioButton();
			this.headingLabel = new System.Windows.Forms.Label();
			this.directiveXmlToCSharpRadioButton = new System.Windows.Forms.RadioButton();
			this.scriptXmlToCSharpRadioButton = new System.Windows.Forms.RadioButton();
			this.SuspendLayout();
			// 
			// cancelButton
			// 
			this.cancelButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
			this.cancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.cancelButton.Location = new System.Drawing.Point(527, 137);
			this.cancelButton.Name = "cancelButton";
			this.cancelButton.TabIndex = 4;
			this.cancelButton.Text = "Cancel";
			this.cancelButton.Click += new System.EventHandler(this.cancelButton_Click);
			// 
			// okButton
			// 
			this.okButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
			this.okButton.DialogResult = System.Windows.Forms.DialogResult.OK;
			this.okButton.Location = new System.Drawing.Point(444, 137);
			this.okButton.Name = "okButton";
			this.okButton.TabIndex = 3;
			this.okButton.Text = "OK";
			this.okButton.Click += new System.EventHandler(this.okButton_Click);
			// 
			// loggingRadioButton
			// 
			this.loggingRadioButton.Anchor = (System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right;
			this.loggingRadioButton.Checked = true;
			this.loggingRadioButton.Location = new System.Drawing.Point(32, 48);
			this.loggingRadioButton.Name = "loggingRadioButton";
			this.loggingRadioButton.Size = new System.Drawing.Size(560, 24);
			this.loggingRadioButton.TabIndex = 0;
			this.loggingRadioButton.TabStop = true;
			this.loggingRadioButton.Text = "Creates a logging language from scratch that colorizes lines.  Perfect for an FTP" +
				" logging display.";
			// 
			// headingLabel
			// 
			this.headingLabel.Anchor = (System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right;
			this.headingLabel.Location = new System.Drawing.Point(16, 16);
			this.headingLabel.Name = "headingLabel";
			this.headingLabel.Size = new System.Drawing.Size(576, 40);
			this.headingLabel.TabIndex = 4;
			this.headingLabel.Text = "SyntaxEditor allows for instant creation of languages.  Even multiple lanugages ma" +
				"y be linked together.  The following examples show a lot of this dynamic functio" +
				"nality.";
			// 
			// directiveXmlToCSharpRadioButton
			// 
			this.directiveXmlToCSharpRadioButton.Anchor = (System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right;
			this.directiveXmlToCSharpRadioButton.Location = new System.Drawing.Point(32, 72);
			this.directiveXmlToCSharpRadioButton.Name = "directiveXmlToCSharpRadioButton";
			this.directiveXmlToCSharpRadioButton.Size = new System.Drawing.Size(560, 24);
			this.directiveXmlToCSharpRadioButton.TabIndex = 1;
			this.directiveXmlToCSharpRadioButton.Text = "Loads the XML language definition and transitions to C# code inside a <% %> scopes" +
				".";
			// 
			// scriptXmlToCSharpRadioButton
			// 
			this.scriptXmlToCSharpRadioButton.Anchor = (System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right;
			this.scriptXmlToCSharpRadioButton.Location = new System.Drawing.Point(32, 96);
			this.scriptXmlToCSharpRadioButton.Name = "scriptXmlToCSharpRadioButton";
			this.scriptXmlToCSharpRadioButton.Size = new System.Drawing.Size(560, 24);
			this.scriptXmlToCSharpRadioButton.TabIndex = 2;
			this.scriptXmlToCSharpRadioButton.Text = "Loads the XML language definition and transitions to C# code inside a script tag" +
				" block";
			// 
			// DynamicallyCreateForm
			// 
			this.AcceptButton = this.okButton;
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.CancelButton = this.cancelButton;
			this.ClientSize = new System.Drawing.Size(610, 168);
			this.Controls.Add(this.scriptXmlToCSharpRadioButton);
			this.Controls.Add(this.directiveXmlToCSharpRadioButton);
			this.Controls.Add(this.loggingRadioButton);
			this.Controls.Add(this.headingLabel);
			this.Controls.Add(this.okButton);
			this.Controls.Add(this.cancelButton);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "DynamicallyCreateForm";
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = "Dynamic Language Creation";
			this.Load += new System.EventHandler(this.DynamicallyCreateForm_Load);
			this.ResumeLayout(false);

		}
		#endregion

		/// <summary>
		/// The button's DialogResult of Cancel becomes the dialog result, and the language field is
		/// left as it was.
		/// </summary>
		private void cancelButton_Click(object sender, System.EventArgs e)
		{
			this.Close();
		}

		/// <summary>
		/// If a definition file fails to load and throws, Close is never reached and the exception
		/// leaves this handler.
		/// </summary>
		private void okButton_Click(object sender, System.EventArgs e)
		{
			// Build the language
			if (this.loggingRadioButton.Checked) CreateLoggingLanguage();
			else if (this.directiveXmlToCSharpRadioButton.Checked) CreateDirectiveXmlToCSharpLanguage();
			else if (this.scriptXmlToCSharpRadioButton.Checked) CreateScriptXmlToCSharpLanguage();

			// Close the dialog
			this.Close();	
		}

		/// <summary>
		/// Builds XML with C# inside &lt;% %&gt; blocks, reusing the loaded XML language's
		/// DefaultState and DefaultStyle.
		/// </summary>
		private void CreateDirectiveXmlToCSharpLanguage()
		{
			// Load the SyntaxLanguage from the XML document
			this.language = SyntaxLanguage.LoadFromXml(this.languagePath + @"ActiproSoftware.XML.xml", SyntaxLanguageLoaderFlags.None);

			// Since we need a C# language, load that from XML as well
			SyntaxLanguage cSharpLanguage = SyntaxLanguage.LoadFromXml(this.languagePath + @"ActiproSoftware.CSharp.xml", SyntaxLanguageLoaderFlags.None);


			// Sample text shown for the language, containing one directive block.
			this.language.ExampleText = @"<tagblock>
	<!-- This ASP-style directive block transitions to C# language -->
	<%
		// C# comment
		for (int i = 0; i < 10; i++) {
		}
	%>
</tagblock>
";


			// Both languages are put in update mode before their states are edited, and each is
			// taken out of it once the edits are done.
			this.language.IsUpdating = true;
			cSharpLanguage.IsUpdating = true;


			// Add a highlighting style for the ASP directive delimiters
			this.language.HighlightingStyles.Add(new HighlightingStyle("ASPDirectiveDelimiterStyle", null, Color.Black, Color.Yellow, false, false, false));

			// Create a new lexical state for ASP directive blocks, and base it on the default state
			LexicalState aspLexicalState = new LexicalState("ASPDirectiveState");
			// Text in this state that no pattern matches gets this token key and the XML default
			// style.
			aspLexicalState.DefaultTokenKey = "ASPDirectiveDefaultToken";
			aspLexicalState.DefaultHighlightingStyle = language.HighlightingStyles["DefaultStyle"];
			// Pointing the transition at the C# DefaultState makes the content between the
			// delimiters lex as C#.
			aspLexicalState.LexicalStateTransitionLexicalState = cSharpLanguage.LexicalStates["DefaultState"];

			// Add the lexical state to the language, and a include a link to the ASP lexical state from the default lexical state
			language.LexicalStates.Add(aspLexicalState);
			// Inserted at index 0, ahead of the XML default state's existing child states, rather
			// than appended after them.
			language.LexicalStates["DefaultState"].ChildLexicalStates.Insert(0, aspLexicalState);

			// Add a lexical scope within the ASP lexical state
			LexicalScope aspLexicalScope = new LexicalScope();
			// The scope opens on the literal sequence "<%" and closes on "%>", and both delimiters
			// get the yellow-background style added above.
			aspLexicalState.LexicalScopes.Add(aspLexicalScope);
			aspLexicalScope.StartLexicalPatternGroup = new LexicalPatternGroup(LexicalPatternType.Sequence, "ASPDirectiveStartToken", language.HighlightingStyles["ASPDirectiveDelimiterStyle"], "<%");
			aspLexicalScope.EndLexicalPatternGroup = new LexicalPatternGroup(LexicalPatternType.Sequence, "ASPDirectiveEndToken", language.HighlightingStyles["ASPDirectiveDelimiterStyle"], "%>");
			cSharpLanguage.IsUpdating = false;
			
			language.IsUpdating = false;
		}

		/// <summary>
		/// Builds XML with C# inside script tag blocks, reusing the XML language's TagNameStyle,
		/// TagDelimiterStyle, StartTagAttributeState and DefaultState.
		/// </summary>
		private void CreateScriptXmlToCSharpLanguage()
		{
			// Load the SyntaxLanguage from the XML document
			this.language = SyntaxLanguage.LoadFromXml(this.languagePath + @"ActiproSoftware.XML.xml", SyntaxLanguageLoaderFlags.None);

			// Since we need a C# language, load that from XML as well
			SyntaxLanguage cSharpLanguage = SyntaxLanguage.LoadFromXml(this.languagePath + @"ActiproSoftware.CSharp.xml", SyntaxLanguageLoaderFlags.None);

			this.language.ExampleText = @"<tagblock>
	<!-- This script block transitions to C# language -->
	<script>
		// C# comment
		for (int i = 0; i < 10; i++) {
		}
	</script>
</tagblock>
";

			
			this.language.IsUpdating = true;
			cSharpLanguage.IsUpdating = true;

			
			// Create a new lexical state for the script tag, which actually is temporarily inside the XML start tag state
			LexicalState scriptStartTagLexicalState = new LexicalState("ScriptStartTagState");
			scriptStartTagLexicalState.DefaultTokenKey = "ScriptStartTagDefaultToken";
			// The script start tag's unmatched text is styled like an ordinary XML tag name.
			scriptStartTagLexicalState.DefaultHighlightingStyle = language.HighlightingStyles["TagNameStyle"];
			
			// Add the XML start tag attribute state as a child state
			scriptStartTagLexicalState.ChildLexicalStates.Add(language.LexicalStates["StartTagAttributeState"]);

			// Add the lexical state to the language, and a include a link to the new lexical state from the default lexical state
			language.LexicalStates.Add(scriptStartTagLexicalState);
			// Placed first among the XML default state's children, ahead of the existing child
			// states.
			language.LexicalStates["DefaultState"].ChildLexicalStates.Insert(0, scriptStartTagLexicalState);

			// Add a lexical scope within the script start tag lexical state
			LexicalScope scriptStartTagLexicalScope = new LexicalScope();
			scriptStartTagLexicalState.LexicalScopes.Add(scriptStartTagLexicalScope);
			// The start pattern is the two-part sequence "<" then "script"; the end pattern is a
			// regular expression for the closing ">" of the start tag, with an optional slash.
			scriptStartTagLexicalScope.StartLexicalPatternGroup = new LexicalPatternGroup(LexicalPatternType.Sequence, "StartTagStartToken", language.HighlightingStyles["TagDelimiterStyle"], "<", "script");
			scriptStartTagLexicalScope.EndLexicalPatternGroup = new LexicalPatternGroup(LexicalPatternType.RegularExpression, "StartTagEndToken", language.HighlightingStyles["TagDelimiterStyle"], @"/? >");
			// After the start tag closes, lexing hands over to the C# DefaultState until the
			// sequence "</" then "script" is found.
			scriptStartTagLexicalScope.LexicalStateTransition = new LexicalScopeLexicalStateTransition(cSharpLanguage.LexicalStates["DefaultState"], new LexicalPatternGroup(LexicalPatternType.Sequence, "EndTagStartToken", language.HighlightingStyles["TagDelimiterStyle"], "</", "script"));
			cSharpLanguage.IsUpdating = false;

			language.IsUpdating = false;
		}

		/// <summary>
		/// Builds the logging language entirely in code; no file is loaded, so languagePath is not
		/// used.
		/// </summary>
		private void CreateLoggingLanguage()
		{
			// Dynamically build the syntax language
			this.language = new SyntaxLanguage("Logging", false);
			// One line for each kind of message, plus a plain line that stays in the default
			// style.
			this.language.ExampleText = @"This is a regular text message.
INFO   : This is a sample info message.
WARNING: This is a sample warning.
ERROR  : This is a sample error.
";


			// Get the default style to support inheritance within the syntax editor
			HighlightingStyle defaultStyle = language.HighlightingStyles["DefaultStyle"];


			// Add some highlighting styles
			language.HighlightingStyles.Add(new HighlightingStyle("InfoMessageDelimiterStyle", null, Color.DarkGreen, Color.Empty, true, false, false));
			// Each message type gets a darker delimiter style whose first flag is true and a
			// lighter body style, all with an empty background.
			language.HighlightingStyles.Add(new HighlightingStyle("InfoMessageDefaultStyle", null, Color.Green, Color.Empty, false, false, false));
			language.HighlightingStyles.Add(new HighlightingStyle("WarningMessageDelimiterStyle", null, Color.DarkBlue, Color.Empty, true, false, false));
			language.HighlightingStyles.Add(new HighlightingStyle("WarningMessageDefaultStyle", null, Color.Blue, Color.Empty, false, false, false));
			language.HighlightingStyles.Add(new HighlightingStyle("ErrorMessageDelimiterStyle", null, Color.DarkRed, Color.Empty, true, false, false));
			language.HighlightingStyles.Add(new HighlightingStyle("ErrorMessageDefaultStyle", null, Color.Red, Color.Empty, false, false, false));


			// Add a lexical state for each message type
			LexicalState infoMessageState = new LexicalState("InfoMessageState");
			// The scope starts at a line beginning with INFO, optional whitespace and a colon, and
			// ends at the line terminator. For "INFO   : text", "INFO   :" gets the delimiter
			// style and " text" the green body style.
			infoMessageState.DefaultTokenKey = "InfoMessageDefaultToken";
			infoMessageState.DefaultHighlightingStyle = language.HighlightingStyles["InfoMessageDefaultStyle"];
			infoMessageState.LexicalScopes.Add(new LexicalScope());
			infoMessageState.LexicalScopes[0].StartLexicalPatternGroup = new LexicalPatternGroup(LexicalPatternType.RegularExpression, "InfoMessageStartToken", language.HighlightingStyles["InfoMessageDelimiterStyle"], @"^INFO \s* :");
			infoMessageState.LexicalScopes[0].EndLexicalPatternGroup = new LexicalPatternGroup(LexicalPatternType.RegularExpression, "InfoMessageEndToken", language.HighlightingStyles["InfoMessageDelimiterStyle"], @"{LineTerminatorMacro}");
			language.LexicalStates.Add(infoMessageState);

			// Same shape as the info state, matching lines that begin with WARNING.
			LexicalState warningMessageState = new LexicalState("WarningMessageState");
			warningMessageState.DefaultTokenKey = "WarningMessageDefaultToken";
			warningMessageState.DefaultHighlightingStyle = language.HighlightingStyles["WarningMessageDefaultStyle"];
			warningMessageState.LexicalScopes.Add(new LexicalScope());
			warningMessageState.LexicalScopes[0].StartLexicalPatternGroup = new LexicalPatternGroup(LexicalPatternType.RegularExpression, "WarningMessageStartToken", language.HighlightingStyles["WarningMessageDelimiterStyle"], @"^WARNING \s* :");
			warningMessageState.LexicalScopes[0].EndLexicalPatternGroup = new LexicalPatternGroup(LexicalPatternType.RegularExpression, "WarningMessageEndToken", language.HighlightingStyles["WarningMessageDelimiterStyle"], @"{LineTerminatorMacro}");
			language.LexicalStates.Add(warningMessageState);

			// Same shape again, matching lines that begin with ERROR.
			LexicalState errorMessageState = new LexicalState("ErrorMessageState");
			errorMessageState.DefaultTokenKey = "ErrorMessageDefaultToken";
			errorMessageState.DefaultHighlightingStyle = language.HighlightingStyles["ErrorMessageDefaultStyle"];
			errorMessageState.LexicalScopes.Add(new LexicalScope());
			errorMessageState.LexicalScopes[0].StartLexicalPatternGroup = new LexicalPatternGroup(LexicalPatternType.RegularExpression, "ErrorMessageStartToken", language.HighlightingStyles["ErrorMessageDelimiterStyle"], @"^ERROR \s* :");
			errorMessageState.LexicalScopes[0].EndLexicalPatternGroup = new LexicalPatternGroup(LexicalPatternType.RegularExpression, "ErrorMessageEndToken", language.HighlightingStyles["ErrorMessageDelimiterStyle"], @"{LineTerminatorMacro}");
			language.LexicalStates.Add(errorMessageState);


			// Create the default lexical state
			LexicalState defaultState = new LexicalState("DefaultState");
			// No DefaultTokenKey is set here; any text outside the three child states uses the
			// language's DefaultStyle.
			defaultState.DefaultHighlightingStyle = defaultStyle;

			// Add the child lexical states
			defaultState.ChildLexicalStates.Add(infoMessageState);
			defaultState.ChildLexicalStates.Add(warningMessageState);
			defaultState.ChildLexicalStates.Add(errorMessageState);


			// Add the default lexical state to the language
			language.LexicalStates.Add(defaultState);
			// Set after the state is added to the language's collection.
			language.DefaultLexicalState = defaultState;


			// Finalize
			language.IsUpdating = false;
		}

		/// <summary>
		/// Null if the dialog was cancelled or closed before OK built a language.
		/// </summary>
		public SyntaxLanguage Language
		{
			get { return this.language; }
		}

		/// <summary>
		/// Wired to the form's Load event in InitializeComponent; it does nothing.
		/// </summary>
		private void DynamicallyCreateForm_Load(object sender, System.EventArgs e)
		{
		
		}
	}
}
