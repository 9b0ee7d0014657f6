/*
 * Searches built-in part-of-speech word lists embedded in the assembly, and a user-chosen text
 * file, and writes every result into ResultsBox. Find filters the list picked by the radio buttons
 * by the search text. Find In and the Questions, Contractions, Quotations and Exclamations buttons
 * list the file lines that hold a term. The Nouns, Verbs, Adjectives and Adverbs buttons count,
 * for each list word, the file lines containing it. filePath is the shared state: the first file
 * search prompts for a file, and later ones reuse it until its Clear button empties it.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.IO;


namespace Ralvetro
{
	public class WordFinder : System.Windows.Forms.Form
	{
		private System.Windows.Forms.RadioButton verb;
		private System.Windows.Forms.RadioButton noun;
		private System.Windows.Forms.RadioButton adje;
		private System.Windows.Forms.RadioButton adve;
		private System.Windows.Forms.Button Find;
		private System.Windows.Forms.Button button2;
		private System.Windows.Forms.Button button3;
		public System.Windows.Forms.RichTextBox ResultsBox;
		private System.Windows.Forms.Button Clear;
		private System.Windows.Forms.TextBox txtFind;
		private System.Windows.Forms.Button FindInFiles;
		private System.Windows.Forms.TextBox filePath;
		private System.Windows.Forms.Button button1;
		private System.Windows.Forms.Button Adjectives;
		private System.Windows.Forms.Label label2;
		private System.Windows.Forms.Button Nouns;
		private System.Windows.Forms.Button Verbs;
		private System.Windows.Forms.Button Adverbs;
		private System.Windows.Forms.Label label3;
		private System.Windows.Forms.GroupBox groupBox1;
		private System.Windows.Forms.Button button4;
		private System.Windows.Forms.Button button5;
		private System.Windows.Forms.Button button6;
		private System.Windows.Forms.Button button7;

		private System.ComponentModel.Container components = null;
		private string sFilePath = "";
		/// <summary>
		/// These hold the constructor arguments, and nothing outside the constructor reads these
		/// fields; the sFileText locals in FindFromResource and FindFromFile are separate variables
		/// that hide this one.
		/// </summary>
		private string sFileText = "";
		private string sFileAction = "";
		private int iOutput = 0;

		/// <summary>
		/// A non-empty sAction names a word-list resource; the match against sText runs at
		/// construction, so ResultsBox is filled before the form is shown.
		/// </summary>
		public WordFinder(string sPath, string sText, string sAction, int iOutputMode)
		{
			InitializeComponent();

			sFilePath = sPath;
			sFileText = sText;
			sFileAction = sAction;
			iOutput = iOutputMode;

			// With an empty action the form opens with an empty results box, ready for interactive
			// searching.
			if (sFileAction != "")
			{
				MatchWordsInText(sFileText, sFileAction, iOutput);
			}			
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null)
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}
		/// <summary>
		/// Besides layout, this wires the buttons whose names don't show their role: button1
		/// empties filePath, button2 is OK, button3 is Cancel, and button4 to button7 search the
		/// file for "?", "'", a double quote and "!". adje starts checked, and the file controls
		/// sit inside groupBox1.
		/// </summary>
		private void InitializeComponent()
		{
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(WordFinder));
			this.txtFind = new System.Windows.Forms.TextBox();
			this.verb = new System.Windows.Forms.RadioButton();
			this.noun = new System.Windows.Forms.RadioButton();
			this.adje = new System.Windows.Forms.RadioButton();
			this.adve = new System.Windows.Forms.RadioButton();
			this.Find = new System.Windows.Forms.Button();
			this.button2 = new System.Windows.Forms.Button();
			this.button3 = new System.Windows.Forms.Button();
			this.ResultsBox = new System.Windows.Forms.RichTextBox();
			this.Clear = new System.Windows.Forms.Button();
			this.FindInFiles = new System.Windows.Forms.Button();
			this.filePath = new System.Windows.Forms.TextBox();
			this.button1 = new System.Windows.Forms.Button();
			this.Adjectives = new System.Windows.Forms.Button();
			this.label2 = new System.Windows.Forms.Label();
			this.Nouns = new System.Windows.Forms.Button();
			this.Verbs = new System.Windows.Forms.Button();
			this.Adverbs = new System.Windows.Forms.Button();
			this.label3 = new System.Windows.Forms.Label();
			this.groupBox1 = new System.Windows.Forms.GroupBox();
			this.button7 = new System.Windows.Forms.Button();
			this.button6 = new System.Windows.Forms.Button();
			this.button5 = new System.Windows.Forms.Button();
			this.button4 = new System.Windows.Forms.Button();
			this.groupBox1.SuspendLayout();
			this.SuspendLayout();
			// 
			// txtFind
			// 
			this.txtFind.Location = new System.Drawing.Point(8, 8);
			this.txtFind.Name = "txtFind";
			this.txtFind.Size = new System.Drawing.Size(440, 20);
			this.txtFind.TabIndex = 1;
			this.txtFind.Text = "";
			// 
			// verb
			// 
			this.verb.Location = new System.Drawing.Point(464, 72);
			this.verb.Name = "verb";
			this.verb.Size = new System.Drawing.Size(88, 16);
			this.verb.TabIndex = 2;
			this.verb.Text = "Verb";
			// 
			// noun
			// 
			this.noun.Location = new System.Drawing.Point(464, 56);
			this.noun.Name = "noun";
			this.noun.Size = new System.Drawing.Size(88, 16);
			this.noun.TabIndex = 3;
			this.noun.Text = "Noun";
			// 
			// adje
			// 
			this.adje.Checked = true;
			this.adje.Location = new System.Drawing.Point(544, 56);
			this.adje.Name = "adje";
			this.adje.Size = new System.Drawing.Size(88, 16);
			this.adje.TabIndex = 4;
			this.adje.TabStop = true;
			this.adje.Text = "Adjective";
			// 
			// adve
			// 
			this.adve.Location = new System.Drawing.Point(544, 72);
			this.adve.Name = "adve";
			this.adve.Size = new System.Drawing.Size(88, 16);
			this.adve.TabIndex = 5;
			this.adve.Text = "Adverb";
			// 
			// Find
			// 
			this.Find.Location = new System.Drawing.Point(464, 8);
			this.Find.Name = "Find";
			this.Find.TabIndex = 6;
			this.Find.Text = "&Find";
			this.Find.Click += new System.EventHandler(this.Find_Click);
			// 
			// button2
			// 
			this.button2.DialogResult = System.Windows.Forms.DialogResult.OK;
			this.button2.Location = new System.Drawing.Point(464, 432);
			this.button2.Name = "button2";
			this.button2.TabIndex = 7;
			this.button2.Text = "&OK";
			this.button2.Click += new System.EventHandler(this.button2_Click);
			// 
			// button3
			// 
			this.button3.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.button3.Location = new System.Drawing.Point(544, 432);
			this.button3.Name = "button3";
			this.button3.TabIndex = 8;
			this.button3.Text = "&Cancel";
			this.button3.Click += new System.EventHandler(this.button3_Click);
			// 
			// ResultsBox
			// 
			this.ResultsBox.Location = new System.Drawing.Point(8, 32);
			this.ResultsBox.Name = "ResultsBox";
			this.ResultsBox.Size = new System.Drawing.Size(440, 424);
			this.ResultsBox.TabIndex = 9;
			this.ResultsBox.Text = "";
			// 
			// Clear
			// 
			this.Clear.Location = new System.Drawing.Point(544, 8);
			this.Clear.Name = "Clear";
			this.Clear.TabIndex = 10;
			this.Clear.Text = "&Clear";
			this.Clear.Click += new System.EventHandler(this.Clear_Click);
			// 
			// FindInFiles
			// 
			this.FindInFiles.Location = new System.Drawing.Point(8, 48);
			this.FindInFiles.Name = "FindInFiles";
			this.FindInFiles.TabIndex = 11;
			this.FindInFiles.Text = "&Find In...";
			this.FindInFiles.Click += new System.EventHandler(this.FindInFiles_Click);
			// 
			// filePath
			// 
			this.filePath.Location = new System.Drawing.Point(8, 24);
			this.filePath.Name = "filePath";
			this.filePath.Size = new System.Drawing.Size(152, 20);
			this.filePath.TabIndex = 12;
			this.filePath.Text = "";
			// 
			// button1
			// 
			this.button1.Location = new System.Drawing.Point(88, 48);
			this.button1.Name = "button1";
			this.button1.TabIndex = 13;
			this.button1.Text = "&Clear";
			this.button1.Click += new System.EventHandler(this.button1_Click);
			// 
			// Adjectives
			// 
			this.Adjectives.Location = new System.Drawing.Point(544, 368);
			this.Adjectives.Name = "Adjectives";
			this.Adjectives.TabIndex = 15;
			this.Adjectives.Text = "&Adjectives";
			this.Adjectives.Click += new System.EventHandler(this.Adjectives_Click);
			// 
			// label2
			// 
			this.label2.Location = new System.Drawing.Point(456, 40);
			this.label2.Name = "label2";
			this.label2.Size = new System.Drawing.Size(100, 16);
			this.label2.TabIndex = 16;
			this.label2.Text = "Parts of Speech:";
			// 
			// Nouns
			// 
			this.Nouns.Location = new System.Drawing.Point(464, 368);
			this.Nouns.Name = "Nouns";
			this.Nouns.TabIndex = 17;
			this.Nouns.Text = "&Nouns";
			this.Nouns.Click += new System.EventHandler(this.Nouns_Click);
			// 
			// Verbs
			// 
			this.Verbs.Location = new System.Drawing.Point(464, 392);
			this.Verbs.Name = "Verbs";
			this.Verbs.TabIndex = 18;
			this.Verbs.Text = "&Verbs";
			this.Verbs.Click += new System.EventHandler(this.Verbs_Click);
			// 
			// Adverbs
			// 
			this.Adverbs.Location = new System.Drawing.Point(544, 392);
			this.Adverbs.Name = "Adverbs";
			this.Adverbs.TabIndex = 19;
			this.Adverbs.Text = "&Adverbs";
			this.Adverbs.Click += new System.EventHandler(this.Adverbs_Click);
			// 
			// label3
			// 
			this.label3.Location = new System.Drawing.Point(464, 344);
			this.label3.Name = "label3";
			this.label3.Size = new System.Drawing.Size(160, 16);
			this.label3.TabIndex = 20;
			this.label3.Text = "Calculate Word Count:";
			// 
			// groupBox1
			// 
			this.groupBox1.Controls.Add(this.button7);
			this.groupBox1.Controls.Add(this.button6);
			this.groupBox1.Controls.Add(this.button5);
			this.groupBox1.Controls.Add(this.button4);
			this.groupBox1.Controls.Add(this.FindInFiles);
			this.groupBox1.Controls.Add(this.filePath);
			this.groupBox1.Controls.Add(this.button1);
			this.groupBox1.Location = new System.Drawing.Point(456, 104);
			this.groupBox1.Name = "groupBox1";
			this.groupBox1.Size = new System.Drawing.Size(176, 320);
			this.groupBox1.TabIndex = 21;
			this.groupBox1.TabStop = false;
			this.groupBox1.Text = "Find In File";
			// 
			// button7
			// 
			this.button7.Location = new System.Drawing.Point(48, 160);
			this.button7.Name = "button7";
			this.button7.Size = new System.Drawing.Size(88, 23);
			this.button7.TabIndex = 25;
			this.button7.Text = "&Exclamations";
			this.button7.Click += new System.EventHandler(this.button7_Click);
			// 
			// button6
			// 
			this.button6.Location = new System.Drawing.Point(48, 136);
			this.button6.Name = "button6";
			this.button6.Size = new System.Drawing.Size(88, 23);
			this.button6.TabIndex = 24;
			this.button6.Text = "&Quotations";
			this.button6.Click += new System.EventHandler(this.button6_Click);
			// 
			// button5
			// 
			this.button5.Location = new System.Drawing.Point(48, 112);
			this.button5.Name = "button5";
			this.button5.Size = new System.Drawing.Size(88, 23);
			this.button5.TabIndex = 23;
			this.button5.Text = "&Contractions";
			this.button5.Click += new System.EventHandler(this.button5_Click);
			// 
			// button4
			// 
			this.button4.Location = new System.Drawing.Point(48, 88);
			this.button4.Name = "button4";
			this.button4.Size = new System.Drawing.Size(88, 23);
			this.button4.TabIndex = 22;
			this.button4.Text = "&Questions";
			this.button4.Click += new System.EventHandler(this.button4_Click);
			// 
			// WordFinder
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(632, 461);
			this.Controls.Add(this.Adverbs);
			this.Controls.Add(this.Verbs);
			this.Controls.Add(this.Nouns);
			this.Controls.Add(this.label2);
			this.Controls.Add(this.Adjectives);
			this.Controls.Add(this.Clear);
			this.Controls.Add(this.ResultsBox);
			this.Controls.Add(this.button3);
			this.Controls.Add(this.button2);
			this.Controls.Add(this.Find);
			this.Controls.Add(this.adve);
			this.Controls.Add(this.adje);
			this.Controls.Add(this.txtFind);
			this.Controls.Add(this.noun);
			this.Controls.Add(this.verb);
			this.Controls.Add(this.label3);
			this.Controls.Add(this.groupBox1);
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.Name = "WordFinder";
			this.Text = "Word Finder / Concordance";
			this.groupBox1.ResumeLayout(false);
			this.ResumeLayout(false);

		}

		private void Find_Click(object sender, System.EventArgs e)
		{
			FindFromResource();
		}

		/// <summary>
		/// Lists the entries of the chosen built-in word list that contain the search text,
		/// ignoring case.
		/// </summary>
		private void FindFromResource()
		{
			string sWordMask = "";
			string sMatches = "";

			ResultsBox.Clear();

			// The radio buttons share one container, so only one is checked; adje starts checked,
			// so a list is always chosen.
			if (noun.Checked == true)
			{
				sWordMask = "WordListNouns.txt";
			}

			if (adje.Checked == true)
			{
				sWordMask = "WordListAdjectives.txt";
			}

			if (verb.Checked == true)
			{
				sWordMask = "WordListVerbs.txt";
			}

			if (adve.Checked == true)
			{
				sWordMask = "WordListAdverbs.txt";
			}

            // Only the assembly running this code is searched, so the word lists must be embedded
            // in it. If the prefixed name matches no resource, the stream is null and the
            // StreamReader constructor throws.
            System.Reflection.Assembly a = System.Reflection.Assembly.GetExecutingAssembly();
            // Embedded resource names carry the "RalvetroStandard." prefix before the file name,
            // so the bare list name alone would not be found.
            sWordMask = "RalvetroStandard." + sWordMask;
			StreamReader myFileStreamReader = new StreamReader(a.GetManifestResourceStream(sWordMask));
			string sFileText = myFileStreamReader.ReadToEnd();
			myFileStreamReader.Close();

			// An empty search box shows the whole list unchanged.
			if (txtFind.Text.Length < 1)
			{
				sMatches = sFileText;
			}
			else
			{
				string[] sFile = sFileText.Split('\n');

				foreach (string s in sFile)
				{
					// LastIndexOf > -1 is a plain contains test on lowercased copies, so the
					// search text "FUL" keeps entries such as "careful" as well as "full".
					if (s.ToLower().LastIndexOf(txtFind.Text.ToLower()) > -1)
					{
						// Splitting on '\n' leaves a trailing '\r' on CRLF lines; stripping it
						// makes every result line end with exactly one "\r\n".
						sMatches = sMatches + s.Replace("\r", "") + "\r\n";
					}
				}
			}
			ResultsBox.Text = sMatches;
		}

		/// <summary>
		/// Shows each line of sFile that contains sSearchTerm anywhere, ignoring case; punctuation
		/// terms such as "?" work the same way.
		/// </summary>
		private void FindFromFile(string sFile, string sSearchTerm)
		{
		    // The box is cleared first, so an unreadable or missing file leaves it empty and shows
		    // no error.
		    try {
		        string sMatches = "";

		        ResultsBox.Clear();

		        // File.OpenText reads the file as UTF-8 text.
		        StreamReader objReader = File.OpenText(sFile);
		        string sFileText = objReader.ReadToEnd();
		        objReader.Close();

		        string[] sFileLines = sFileText.Split('\n');

		        foreach (string s in sFileLines)
		        {
		            // An empty term is found in every string, so Find In with an empty search box
		            // lists every line of the file.
		            if (s.ToLower().LastIndexOf(sSearchTerm.ToLower()) > -1)
		            {
		                sMatches = sMatches + s.Replace("\r", "") + "\r\n";
		            }
		        }
			    ResultsBox.Text = sMatches;
            } catch { }
		}

		/// <summary>
		/// Cancel closes the same way; only the DialogResult set on the button tells it apart from
		/// OK.
		/// </summary>
		private void button3_Click(object sender, System.EventArgs e)
		{
			Close();
		}

		private void Clear_Click(object sender, System.EventArgs e)
		{
			// Clears only the results, not filePath or the search text.
			ResultsBox.Clear();
		}

		private void FindInFiles_Click(object sender, System.EventArgs e)
		{
			FindInFile(txtFind.Text);
		}

		/// <summary>
		/// With no remembered path the user picks a file, and that path is kept for later searches
		/// until button1 empties it; cancelling the dialog does nothing.
		/// </summary>
		private void FindInFile(string sTerm)
		{
			if (filePath.Text=="")
			{
				OpenFileDialog openFileDialog1 = new OpenFileDialog();
				openFileDialog1.Filter = "All text files|*.*";
				openFileDialog1.DefaultExt = ".txt";
				openFileDialog1.Title = "Select file to search";
				openFileDialog1.AddExtension = true;
				openFileDialog1.ShowHelp = false;

				if (openFileDialog1.ShowDialog() == DialogResult.OK)
				{
					FindFromFile(openFileDialog1.FileName, sTerm);
					filePath.Text = openFileDialog1.FileName;
				}
			}
			else
			{
				// A path typed into filePath is used as it is, without showing the dialog.
				FindFromFile(filePath.Text, sTerm);
			}
		}

		private void button1_Click(object sender, System.EventArgs e)
		{
			// After this, the next file search or word count prompts for a file again.
			filePath.Text = "";
		}

        /// <summary>
        /// Counts matching lines, not occurrences: for list entry "art", the lines "start art" and
        /// "Art" give "art\t(2)".
        /// </summary>
        private void MatchWords(string sFile, string sResource)
        {
            string sMatches = "";

            ResultsBox.Clear();

            System.Reflection.Assembly a = System.Reflection.Assembly.GetExecutingAssembly();
            // The list is read outside the try, so a missing resource throws to the caller. An
            // unreadable file only ends the method and leaves the box cleared.
            StreamReader myResourceStreamReader = new StreamReader(a.GetManifestResourceStream("RalvetroStandard." + sResource));
            string sResourceText = myResourceStreamReader.ReadToEnd();
            myResourceStreamReader.Close();
            string[] sResourceText2 = sResourceText.Split('\n');

            string sFileText;
            try
            {
                StreamReader objReader = File.OpenText(sFile);
                sFileText = objReader.ReadToEnd();
                objReader.Close();
            }
            catch
            {
                return;
            }
            string[] sFile2 = sFileText.Split('\n');

            int iHits = 0;

            // Output follows the list's order, not the order in which words appear in the file.
            foreach (string s in sResourceText2)
            {
                // The count is reset for each list entry, so each reported count belongs to one
                // word; entries shorter than two characters never count.
                iHits = 0;
                foreach (string o in sFile2)
                {
                    // Substring test, so a list word also counts inside longer words on the line.
                    if (s.Replace("\r", "").Length > 1 && o.ToLower().LastIndexOf(s.Replace("\r", "").ToLower()) > -1)
                    {
                        iHits++;
                    }
                }

                if (iHits > 0)
                {
                    sMatches = sMatches + s.Replace("\r", "") + "\t(" + iHits.ToString() + ")\r\n";
                }
            }

            // ResultsBox was cleared at the start, so appending leaves only this run's results.
            ResultsBox.Text = ResultsBox.Text + sMatches;
        }

        private void MatchResourceToFile(string sResourceFile)
        {
            // This follows the same path rule as FindInFile: it prompts when filePath is empty and
            // keeps the chosen file, and otherwise uses the stored path.
            if (filePath.Text == "")
            {
                OpenFileDialog openFileDialog1 = new OpenFileDialog();
                openFileDialog1.Filter = "All text files|*.*";
                openFileDialog1.DefaultExt = ".txt";
                openFileDialog1.Title = "Select file to search";
                openFileDialog1.AddExtension = true;
                openFileDialog1.ShowHelp = false;

                if (openFileDialog1.ShowDialog() == DialogResult.OK)
                {
                    MatchWords(openFileDialog1.FileName, sResourceFile);
                    filePath.Text = openFileDialog1.FileName;
                }
            }
            else
            {
                MatchWords(filePath.Text, sResourceFile);
            }
        }

        /// <summary>
        /// Unlike MatchWords, a line counts only when it equals the list word exactly, ignoring
        /// case, so sText is expected to hold one word per line.
        /// </summary>
        private void MatchWordsInText(string sText, string sResource, int iOutputType)
        {
            string sMatches = "";
            string sMatchWord = "";

            ResultsBox.Clear();

            System.Reflection.Assembly a = System.Reflection.Assembly.GetExecutingAssembly();
            StreamReader myResourceStreamReader = new StreamReader(a.GetManifestResourceStream("RalvetroStandard." + sResource));
            string sResourceText = myResourceStreamReader.ReadToEnd();
            myResourceStreamReader.Close();
            string[] sResourceText2 = sResourceText.Split('\n');

            string sFileText = sText;
            // The text is split on '\n', and each piece has '\r' removed before comparing, so CRLF
            // and LF text match alike.
            string[] sFile2 = sFileText.Split('\n');

            int iHits = 0;

            // Results follow list order: a list of "cat" and "dog" with text "dog\ncat" gives "cat
            // dog " in any mode other than 0, trailing space included.
            foreach (string s in sResourceText2)
            {
                iHits = 0;
                foreach (string o in sFile2)
                {
                    // Example: list "cat" and text "Cat\r\ncat\r\ndog" give "cat\t(2)\r\n" in mode
                    // 0.
                    if (o.Replace("\r","").ToLower() == s.Replace("\r", "").ToLower())
                    {
                        iHits++;
                    }
                }

                if (iHits > 0)
                {
                    sMatchWord = s.Replace("\r", "");

                    // List entries shorter than two characters, including blank lines, are never
                    // reported.
                    if (sMatchWord.Length > 1)
                    {
                        // Mode 0 gives one "word\t(count)" line per word; any other value gives
                        // the words separated by spaces, without counts.
                        if (iOutputType == 0)
                        {
                            sMatches = sMatches + sMatchWord + "\t(" + iHits.ToString() + ")\r\n";
                        }
                        else
                        {
                            sMatches = sMatches + sMatchWord + " ";
                        }
                    }
                }
            }

            // Appending to the box cleared at the start leaves only this run's words.
            ResultsBox.Text = ResultsBox.Text + sMatches;
        }

		/// <summary>
		/// The four count buttons differ only in the list name, which MatchWords prefixes with
		/// "RalvetroStandard.".
		/// </summary>
		private void Adjectives_Click(object sender, System.EventArgs e)
		{
			MatchResourceToFile("WordListAdjectives.txt");
		}

		private void Nouns_Click(object sender, System.EventArgs e)
		{
			MatchResourceToFile("WordListNouns.txt");
		}

		private void Verbs_Click(object sender, System.EventArgs e)
		{
			MatchResourceToFile("WordListVerbs.txt");
		}

		private void Adverbs_Click(object sender, System.EventArgs e)
		{
			MatchResourceToFile("WordListAdverbs.txt");
		}

		/// <summary>
		/// Questions lists the file lines that contain a question mark, using the same
		/// remembered-path rule.
		/// </summary>
		private void button4_Click(object sender, System.EventArgs e)
		{
			FindInFile("?");
		}

		/// <summary>
		/// Contractions lists lines with an apostrophe; any single quote counts, not only one
		/// inside a word.
		/// </summary>
		private void button5_Click(object sender, System.EventArgs e)
		{
			FindInFile("'");
		}

		/// <summary>
		/// Quotations lists lines containing a double quote character.
		/// </summary>
		private void button6_Click(object sender, System.EventArgs e)
		{
			FindInFile("\"");
		}

		/// <summary>
		/// Exclamations lists lines containing "!".
		/// </summary>
		private void button7_Click(object sender, System.EventArgs e)
		{
			FindInFile("!");
		}

		/// <summary>
		/// Closes with the OK result set on the button; ResultsBox is public, so whoever holds the
		/// form can read the results.
		/// </summary>
		private void button2_Click(object sender, System.EventArgs e)
		{
			Close();
		}
	}
}
