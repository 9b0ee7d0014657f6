/*
 * Menu and toolbar event handlers for the main MDI window; most of them act on the active document
 * window, which they get by casting ActiveMdiChild to frmChild1. Text commands insert fixed
 * markers or citation templates at the caret of that window's textForm1. Word commands send the
 * selected text to thesaurus1.ThesaurusEngine or a RapidSpell checker and show the results in
 * textForm1's context popup. Drawing commands pass fixed command strings ending in " |" to
 * SetActiveChildText. The largest handler sorts the document's words into nouns, adjectives,
 * adverbs and verbs using embedded word lists, asks the user to style them in a Language dialog,
 * fills an XML template with the choices, writes it to Languages\TXT.xml and loads that file back
 * into the document. Nearly every handler wraps its work in an empty catch, so failures leave the
 * document unchanged and show no message.
 */
#region Using directives

using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.IO;
using System.Reflection;
using TD.SandBar;

#endregion

namespace Ralvetro
{
    public partial class frmMain : System.Windows.Forms.Form
    {
        /// <summary>
        /// Builds a highlighting language from the words of the current document. Each word list is
        /// applied in a fixed order (nouns, adjectives, adverbs, verbs), and every word that is
        /// classified is removed from Contents before the next pass. The result is that a word
        /// found in an earlier list is never offered in a later category.
        /// </summary>
        private void LanguageFromDocument_Activate(object sender, System.EventArgs e)
        {
            string Contents = "";
            string Adjective = "";
            string Noun = "";
            string Adverb = "";
            string Verb = "";
            string TempWord = "";
            int i = 0;

            // The cast throws InvalidCastException if the active MDI child is another form type;
            // this happens outside any try, so the exception reaches the caller. With no active
            // child, Contents stays empty and no words are found, but the dialog still opens.
            Ralvetro.frmChild1 ActiveChild1 = (frmChild1)ActiveMdiChild;
            if (ActiveChild1 != null)
            {
                // Carriage returns are removed and the text is lowercased so that each line of
                // Contents can be compared with exact string equality against the lowercased word
                // lists.
                Contents = GetAlphabeticText(ActiveChild1.textForm1.GetText());
                Contents = Contents.Replace("\r", "").ToLower();
            }

            // All four word lists are manifest resources of this assembly. Each list is read
            // completely, has carriage returns removed, is lowercased, and is split on newlines
            // into one word per entry.
            Assembly LanguageFromDocument = Assembly.GetExecutingAssembly();

            string[] StringArray2;

            StreamReader myStreamReader2 = new StreamReader(LanguageFromDocument.GetManifestResourceStream("RalvetroStandard.WordListNouns.txt"));
            string str2 = myStreamReader2.ReadToEnd();
            myStreamReader2.Close();
            str2 = str2.Replace("\r", "").ToLower();
            string WordsString2 = str2;
            StringArray2 = WordsString2.Split('\n');


            string[] StringArray3;
            StreamReader myStreamReader4;

            string[] StringArray5;
            string[] StringArray6;



            string[] StringArray9;
            string[] StringArray10;
            StreamReader myStreamReader10;

            Language frmLanguage;


            StreamReader objReader;
            StreamWriter objWriter;

            // The split happens once, before the loop, so removals from Contents inside the loop
            // do not change the lines visited in this pass; they only affect the adjective, adverb
            // and verb passes that follow.
            StringArray3 = Contents.Split('\n');
            i = 0;

            // For each line of the document, the loop searches the noun list for an entry equal to
            // the whole line. Each word found is appended to Noun, followed by a space.
            foreach (string TempLine3 in StringArray3)
            {
                i = 0;
                // Skips any line that already occurs anywhere inside Noun, so a repeated word is
                // added only once. For example, with Contents "cat\nrun\ncat\n" and "cat" in the
                // list, the first "cat" makes Noun "cat " and the second "cat" is skipped here.
                if (Noun.LastIndexOf(TempLine3) < 0)
                {
                    foreach (string TempWord2 in StringArray2)
                    {
                        // i is reset for every line and raised on the first match, so a line is
                        // handled only once even if the list holds the same word twice.
                        if (i <= 0 && TempLine3 == TempWord2)
                        {
                            i = i + 1;
                            TempWord = TempWord2.Replace("\r", "");
                            // Words of one character are rejected. LastIndexOf returns -1 when the
                            // word is absent, which passes; the test also lets a word through when
                            // it is found only at position 0 or 1 of Noun.
                            if (TempWord.Length > 1 && Noun.LastIndexOf(TempWord) <= 1)
                            {
                                Noun = Noun + TempWord + " ";
                                // The plural form is added as well when the word plus "s" appears
                                // in Contents past position 0. For example, with "dog" matched and
                                // "dogs" present later in the text, Noun gains "dog dogs ".
                                if (Contents.LastIndexOf(TempWord + "s") > 0)
                                {
                                    Noun = Noun + TempWord + "s ";
                                }
                                // Removes every occurrence of the word followed by a newline, so
                                // the later passes no longer see it. In the example above,
                                // "cat\nrun\ncat\n" becomes "run\n".
                                Contents = Contents.Replace((TempWord + "\n"), "");
                            }
                        }

                    }
                }
            }

            Adjective = "";




            // The adjective pass works like the noun pass, with two differences: it has no plural
            // step, and it runs only over the lines left after the nouns were removed.
            myStreamReader4 = new StreamReader(LanguageFromDocument.GetManifestResourceStream("RalvetroStandard.WordListAdjectives.txt"));
            string str4 = myStreamReader4.ReadToEnd();
            myStreamReader4.Close();
            str4 = str4.Replace("\r", "").ToLower();
            string WordsString4 = str4;
            StringArray5 = WordsString4.Split('\n');

            // Contents is split again here so that words already classified as nouns are no longer
            // candidates.
            StringArray6 = Contents.Split('\n');
            i = 0;
            foreach (string TempLine6 in StringArray6)
            {
                i = 0;
                if (Adjective.LastIndexOf(TempLine6) < 0)
                {
                    foreach (string TempWord2 in StringArray5)
                    {
                        if (i <= 0 && TempLine6 == TempWord2)
                        {
                            i = i + 1;
                            TempWord = TempWord2.Replace("\r", "");
                            if (TempWord.Length > 1 && Adjective.LastIndexOf(TempWord) <= 1)
                            {
                                Adjective = Adjective + TempWord + " ";
                                Contents = Contents.Replace((TempWord + "\n"), "");
                            }
                        }
                    }
                }
            }


            Adverb = "";




            // The adverb pass uses the same matching and removal steps, and runs on what remains
            // after the nouns and adjectives were taken out.
            StreamReader myStreamReader7 = new StreamReader(LanguageFromDocument.GetManifestResourceStream("RalvetroStandard.WordListAdverbs.txt"));
            string str7 = myStreamReader7.ReadToEnd();
            myStreamReader7.Close();
            str7 = str7.Replace("\r", "").ToLower();
            string WordsString7 = str7;
            string[] StringArray8 = WordsString7.Split('\n');

            StringArray9 = Contents.Split('\n');
            i = 0;
            foreach (string TempLine9 in StringArray9)
            {
                i = 0;
                if (Adverb.LastIndexOf(TempLine9) < 0)
                {
                    foreach (string TempWord2 in StringArray8)
                    {
                        if (i <= 0 && TempLine9 == TempWord2)
                        {
                            i = i + 1;
                            TempWord = TempWord2.Replace("\r", "");
                            if (TempWord.Length > 1 && Adverb.LastIndexOf(TempWord) <= 1)
                            {
                                Adverb = Adverb + TempWord + " ";
                                Contents = Contents.Replace((TempWord + "\n"), "");
                            }
                        }
                    }
                }
            }


            Verb = "";



            // The verb pass comes last, so it only sees lines that matched none of the three
            // earlier lists.
            myStreamReader10 = new StreamReader(LanguageFromDocument.GetManifestResourceStream("RalvetroStandard.WordListVerbs.txt"));
            string str10 = myStreamReader10.ReadToEnd();
            myStreamReader10.Close();
            str10 = str10.Replace("\r", "").ToLower();
            string WordsString10 = str10;
            StringArray10 = WordsString10.Split('\n');

            string[] StringArray11;

            StringArray11 = Contents.Split('\n');
            i = 0;
            foreach (string TempLine11 in StringArray11)
            {
                i = 0;
                if (Verb.LastIndexOf(TempLine11) < 0)
                {
                    foreach (string TempWord2 in StringArray10)
                    {
                        if (i <= 0 && TempLine11 == TempWord2)
                        {
                            i = i + 1;
                            TempWord = TempWord2.Replace("\r", "");
                            if (TempWord.Length > 1 && Verb.LastIndexOf(TempWord) <= 1)
                            {
                                Verb = Verb + TempWord + " ";
                                Contents = Contents.Replace((TempWord + "\n"), "");
                            }
                        }
                    }
                }

            }

            // The four space-separated word strings are passed to the Language dialog together
            // with ten empty strings. Everything after this point runs only when the dialog closes
            // with OK.
            frmLanguage = new Language(Noun, Verb, Adjective, Adverb, "", "", "", "", "", "", "", "", "", "");
            if (frmLanguage.ShowDialog() == DialogResult.OK)
            {
                try
                {

                    string strOut = "";
                    // The template path is built by removing the executable's file name from its
                    // full path, which leaves the program folder, and then appending
                    // Languages\TXTTemplate.xml.
                    string strFileName = Application.ExecutablePath.Replace(GetExeName(), "") + "Languages\\TXTTemplate.xml";
                    FileInfo objFileInfo = new FileInfo(strFileName);

                    // If the template is missing, strOut stays empty. In that case every
                    // replacement does nothing and an empty TXT.xml is written.
                    if (objFileInfo.Exists)
                    {
                        objReader = File.OpenText(strFileName);
                        strOut = objReader.ReadToEnd();
                        objReader.Close();

                    }

                    // The two-digit placeholders must be replaced before the one-digit ones,
                    // because "--w1" is a prefix of "--w10". If "--w1" ran first, "--w10" would
                    // become the w1 text followed by a literal "0". The same ordering is kept for
                    // the f, b, l, i and u groups below.
                    strOut = strOut.Replace("--w10", frmLanguage.w10.Text);
                    strOut = strOut.Replace("--w11", frmLanguage.w11.Text);
                    strOut = strOut.Replace("--w12", frmLanguage.w12.Text);
                    strOut = strOut.Replace("--w13", frmLanguage.w13.Text);
                    strOut = strOut.Replace("--w1", frmLanguage.w1.Text);
                    strOut = strOut.Replace("--w2", frmLanguage.w2.Text);
                    strOut = strOut.Replace("--w3", frmLanguage.w3.Text);
                    strOut = strOut.Replace("--w4", frmLanguage.w4.Text);
                    strOut = strOut.Replace("--w5", frmLanguage.w5.Text);
                    strOut = strOut.Replace("--w6", frmLanguage.w6.Text);
                    strOut = strOut.Replace("--w7", frmLanguage.w7.Text);
                    strOut = strOut.Replace("--w8", frmLanguage.w8.Text);
                    strOut = strOut.Replace("--w9", frmLanguage.w9.Text);

                    // Each colour is written as the name of its KnownColor. A BackColor that is
                    // not a known colour converts to 0, so "0" is what lands in the XML.
                    strOut = strOut.Replace("--f10", frmLanguage.f10.BackColor.ToKnownColor().ToString());
                    strOut = strOut.Replace("--b10", frmLanguage.b10.BackColor.ToKnownColor().ToString());
                    // Checkbox states are written as bool.ToString(), which yields "True" or
                    // "False".
                    strOut = strOut.Replace("--l10", frmLanguage.l10.Checked.ToString());
                    strOut = strOut.Replace("--i10", frmLanguage.i10.Checked.ToString());
                    strOut = strOut.Replace("--u10", frmLanguage.u10.Checked.ToString());

                    strOut = strOut.Replace("--f11", frmLanguage.f11.BackColor.ToKnownColor().ToString());
                    strOut = strOut.Replace("--b11", frmLanguage.b11.BackColor.ToKnownColor().ToString());
                    strOut = strOut.Replace("--l11", frmLanguage.l11.Checked.ToString());
                    strOut = strOut.Replace("--i11", frmLanguage.i11.Checked.ToString());
                    strOut = strOut.Replace("--u11", frmLanguage.u11.Checked.ToString());

                    strOut = strOut.Replace("--f12", frmLanguage.f12.BackColor.ToKnownColor().ToString());
                    strOut = strOut.Replace("--b12", frmLanguage.b12.BackColor.ToKnownColor().ToString());
                    strOut = strOut.Replace("--l12", frmLanguage.l12.Checked.ToString());
                    strOut = strOut.Replace("--i12", frmLanguage.i12.Checked.ToString());
                    strOut = strOut.Replace("--u12", frmLanguage.u12.Checked.ToString());

                    strOut = strOut.Replace("--f13", frmLanguage.f13.BackColor.ToKnownColor().ToString());
                    strOut = strOut.Replace("--b13", frmLanguage.b13.BackColor.ToKnownColor().ToString());
                    strOut = strOut.Replace("--l13", frmLanguage.l13.Checked.ToString());
                    strOut = strOut.Replace("--i13", frmLanguage.i13.Checked.ToString());
                    strOut = strOut.Replace("--u13", frmLanguage.u13.Checked.ToString());

                    // The single-digit groups 1 to 9 come only after groups 10 to 13 are done, for
                    // the prefix reason given above.
                    strOut = strOut.Replace("--f1", frmLanguage.f1.BackColor.ToKnownColor().ToString());
                    strOut = strOut.Replace("--b1", frmLanguage.b1.BackColor.ToKnownColor().ToString());
                    strOut = strOut.Replace("--l1", frmLanguage.l1.Checked.ToString());
                    strOut = strOut.Replace("--i1", frmLanguage.i1.Checked.ToString());
                    strOut = strOut.Replace("--u1", frmLanguage.u1.Checked.ToString());

                    strOut = strOut.Replace("--f2", frmLanguage.f2.BackColor.ToKnownColor().ToString());
                    strOut = strOut.Replace("--b2", frmLanguage.b2.BackColor.ToKnownColor().ToString());
                    strOut = strOut.Replace("--l2", frmLanguage.l2.Checked.ToString());
                    strOut = strOut.Replace("--i2", frmLanguage.i2.Checked.ToString());
                    strOut = strOut.Replace("--u2", frmLanguage.u2.Checked.ToString());

                    strOut = strOut.Replace("--f3", frmLanguage.f3.BackColor.ToKnownColor().ToString());
                    strOut = strOut.Replace("--b3", frmLanguage.b3.BackColor.ToKnownColor().ToString());
                    strOut = strOut.Replace("--l3", frmLanguage.l3.Checked.ToString());
                    strOut = strOut.Replace("--i3", frmLanguage.i3.Checked.ToString());
                    strOut = strOut.Replace("--u3", frmLanguage.u3.Checked.ToString());

                    strOut = strOut.Replace("--f4", frmLanguage.f4.BackColor.ToKnownColor().ToString());
                    strOut = strOut.Replace("--b4", frmLanguage.b4.BackColor.ToKnownColor().ToString());
                    strOut = strOut.Replace("--l4", frmLanguage.l4.Checked.ToString());
                    strOut = strOut.Replace("--i4", frmLanguage.i4.Checked.ToString());
                    strOut = strOut.Replace("--u4", frmLanguage.u4.Checked.ToString());

                    strOut = strOut.Replace("--f5", frmLanguage.f5.BackColor.ToKnownColor().ToString());
                    strOut = strOut.Replace("--b5", frmLanguage.b5.BackColor.ToKnownColor().ToString());
                    strOut = strOut.Replace("--l5", frmLanguage.l5.Checked.ToString());
                    strOut = strOut.Replace("--i5", frmLanguage.i5.Checked.ToString());
                    strOut = strOut.Replace("--u5", frmLanguage.u5.Checked.ToString());

                    strOut = strOut.Replace("--f6", frmLanguage.f6.BackColor.ToKnownColor().ToString());
                    strOut = strOut.Replace("--b6", frmLanguage.b6.BackColor.ToKnownColor().ToString());
                    strOut = strOut.Replace("--l6", frmLanguage.l6.Checked.ToString());
                    strOut = strOut.Replace("--i6", frmLanguage.i6.Checked.ToString());
                    strOut = strOut.Replace("--u6", frmLanguage.u6.Checked.ToString());

                    strOut = strOut.Replace("--f7", frmLanguage.f7.BackColor.ToKnownColor().ToString());
                    strOut = strOut.Replace("--b7", frmLanguage.b7.BackColor.ToKnownColor().ToString());
                    strOut = strOut.Replace("--l7", frmLanguage.l7.Checked.ToString());
                    strOut = strOut.Replace("--i7", frmLanguage.i7.Checked.ToString());
                    strOut = strOut.Replace("--u7", frmLanguage.u7.Checked.ToString());

                    strOut = strOut.Replace("--f8", frmLanguage.f8.BackColor.ToKnownColor().ToString());
                    strOut = strOut.Replace("--b8", frmLanguage.b8.BackColor.ToKnownColor().ToString());
                    strOut = strOut.Replace("--l8", frmLanguage.l8.Checked.ToString());
                    strOut = strOut.Replace("--i8", frmLanguage.i8.Checked.ToString());
                    strOut = strOut.Replace("--u8", frmLanguage.u8.Checked.ToString());

                    strOut = strOut.Replace("--f9", frmLanguage.f9.BackColor.ToKnownColor().ToString());
                    strOut = strOut.Replace("--b9", frmLanguage.b9.BackColor.ToKnownColor().ToString());
                    strOut = strOut.Replace("--l9", frmLanguage.l9.Checked.ToString());
                    strOut = strOut.Replace("--i9", frmLanguage.i9.Checked.ToString());
                    strOut = strOut.Replace("--u9", frmLanguage.u9.Checked.ToString());

                    // The filled template overwrites Languages\TXT.xml in the program folder on
                    // every successful run.
                    string strFilePath = Application.ExecutablePath.Replace(GetExeName(), "") + "Languages\\TXT.xml";
                    objWriter = new StreamWriter(strFilePath);
                    objWriter.Write(strOut);
                    objWriter.Close();

                    // The active child is read again here. If no child is active at this point,
                    // the next call throws, and the exception is discarded by the empty catch.
                    ActiveChild1 = (Ralvetro.frmChild1)ActiveMdiChild;
                    // This path is built by a different route from strFilePath, replacing the
                    // executable's name with the relative file name. It still points to the same
                    // TXT.xml that was just written.
                    ActiveChild1.textForm1.OpenLanguageFile(Application.ExecutablePath.Replace(GetExeName(), "Languages\\TXT.xml"));
                }
                catch
                {

                }
            }
        }

        private void TextIndex_Activate(object sender, System.EventArgs e)
        {

        }

        private void List_Insert_Trademark_Activate(object sender, System.EventArgs e)
        {
            // This passes a key name to InsertText, not literal text. AddText, further down, is
            // the helper that inserts its argument literally.
            InsertText("Trademark");
        }

        private void List_Copyright_Line_Activate(object sender, System.EventArgs e)
        {
            InsertText("Copyright");
        }

        private void Insert_Text_ArtInText_Activate(object sender, System.EventArgs e)
        {
            // An empty file name returned from the image dialog means nothing is inserted.
            string strFilename = GetImageOpenFile("Select Image");
            if (strFilename != "")
            {
                Ralvetro.frmChild1 ActiveChild1 = (frmChild1)ActiveMdiChild;
                if (ActiveChild1 != null)
                {
                    try
                    {
                        // The chosen path is wrapped in <AIT> tags and inserted at the caret of
                        // the active text view.
                        ActiveChild1.textForm1.InsertText("<AIT>" + strFilename + "</AIT>");
                    }
                    catch
                    {
                    }
                }
            }
        }

        private void Insert_Text_AHead_Activate(object sender, System.EventArgs e)
        {
            Ralvetro.frmChild1 ActiveChild1 = (frmChild1)ActiveMdiChild;
            if (ActiveChild1 != null)
            {
                try
                {
                    // Inserts the {A} marker. The B and C handlers below differ from this one only
                    // in the marker letter.
                    ActiveChild1.textForm1.InsertText("{A}");
                }
                catch
                {
                }
            }
        }

        private void Insert_BHead_Activate(object sender, System.EventArgs e)
        {
            Ralvetro.frmChild1 ActiveChild1 = (frmChild1)ActiveMdiChild;
            if (ActiveChild1 != null)
            {
                try
                {
                    ActiveChild1.textForm1.InsertText("{B}");
                }
                catch
                {
                }
            }
        }

        private void Insert_CHead_Activate(object sender, System.EventArgs e)
        {
            Ralvetro.frmChild1 ActiveChild1 = (frmChild1)ActiveMdiChild;
            if (ActiveChild1 != null)
            {
                try
                {
                    ActiveChild1.textForm1.InsertText("{C}");
                }
                catch
                {
                }
            }
        }

        private void SpellCheck_Activate(object sender, System.EventArgs e)
        {
            DocumentSpellCheck();
        }

        /// <summary>
        /// Runs only when the text tab of the active document is selected; the image and diagram
        /// tabs are ignored. The whole text goes into the dialog, and on OK the document text is
        /// replaced completely with the dialog's textBox1 contents. On any other result the
        /// document is left untouched.
        /// </summary>
        private void DocumentSpellCheck()
        {
            Ralvetro.frmChild1 ActiveChild1 = (frmChild1)ActiveMdiChild;
            if (ActiveChild1 != null)
            {
                try
                {
                    System.Windows.Forms.TabPage ActiveChild1TabPage = ActiveChild1.tab.SelectedTab;
                    if (ActiveChild1.tab.SelectedTab == ActiveChild1.tabText)
                    {
                        string sText = ActiveChild1.textForm1.GetText();
                        SpellCheck dlgSpellCheck = new SpellCheck(sText);
                        if (dlgSpellCheck.ShowDialog() == System.Windows.Forms.DialogResult.OK)
                        {
                            sText = dlgSpellCheck.textBox1.Text;
                            ActiveChild1.textForm1.SetText(sText);
                        }
                    }
                }
                catch
                {
                }
            }
        }

        private void Thesaurus_Activate(object sender, System.EventArgs e)
        {
            DocumentThesaurus();
        }

        /// <summary>
        /// Follows the same steps as DocumentSpellCheck, using the thesaurus dialog: the full text
        /// goes in, and it is replaced with the dialog's text only when the result is OK.
        /// </summary>
        private void DocumentThesaurus()
        {
            Ralvetro.frmChild1 ActiveChild1 = (frmChild1)ActiveMdiChild;
            if (ActiveChild1 != null)
            {
                try
                {
                    System.Windows.Forms.TabPage ActiveChild1TabPage = ActiveChild1.tab.SelectedTab;
                    if (ActiveChild1.tab.SelectedTab == ActiveChild1.tabText)
                    {
                        string sText = ActiveChild1.textForm1.GetText();
                        ThesaurusForm dlgThesaurus = new ThesaurusForm(sText);
                        if (dlgThesaurus.ShowDialog() == System.Windows.Forms.DialogResult.OK)
                        {
                            sText = dlgThesaurus.textBox1.Text;
                            ActiveChild1.textForm1.SetText(sText);
                        }
                    }
                }
                catch
                {

                }
            }
        }

        private void Insert_IntroductionParagraph_Activate(object sender, System.EventArgs e)
        {
            // Each paragraph command passes a key beginning with "Paragraph" to InsertText. The
            // handlers differ only in that key.
            InsertText("ParagraphIntroduction");
        }

        private void Insert_SupportParagraph_Activate(object sender, System.EventArgs e)
        {
            InsertText("ParagraphSupport");
        }

        private void Insert_Transition_Activate(object sender, System.EventArgs e)
        {
            InsertText("ParagraphTransition");
        }

        private void Insert_ExplanationParagraph_Activate(object sender, System.EventArgs e)
        {
            InsertText("ParagraphExplanation");
        }

        private void Insert_ChoiceParagraph_Activate(object sender, System.EventArgs e)
        {
            InsertText("ParagraphChoice");
        }

        private void Insert_EvaluationParagraph_Activate(object sender, System.EventArgs e)
        {
            InsertText("ParagraphEvaluation");
        }

        private void Insert_SummaryParagraph_Activate(object sender, System.EventArgs e)
        {
            InsertText("ParagraphSummary");
        }


        /// <summary>
        /// Inserts sText literally at the caret of the active document's text view. With no active
        /// document, nothing happens.
        /// </summary>
        private void AddText(string sText)
        {
            Ralvetro.frmChild1 ActiveChild1 = (frmChild1)ActiveMdiChild;
            if (ActiveChild1 != null)
            {
                try
                {
                    ActiveChild1.textForm1.InsertText(sText);
                }
                catch
                {
                }
            }
        }

        private void menuButtonItem1_Activate_1(object sender, System.EventArgs e)
        {
            // The citation templates below all begin with "#." and use capitalised placeholder
            // words (LastName, Initials, Year and so on) that the user replaces by hand.
            AddText("#. LastName Initials. Title. JournalName Year;Issue:PageRange.");
        }

        private void menuButtonItem2_Activate_2(object sender, System.EventArgs e)
        {
            AddText("#. LastName Initials, Editor. Proceedings Title. Proceedings or Conference Name; Year Mnth PageRange; City; Year.");
        }

        private void menuButtonItem9_Activate(object sender, System.EventArgs e)
        {
            AddText("#. LastName Initials. City: Publisher; Year.");
        }

        private void Insert_TechnicalReport_Activate(object sender, System.EventArgs e)
        {
            AddText("#. LastName Initials (Department, Organization, City, State). Title. Pages");
        }

        private void Insert_Thesis_Activate(object sender, System.EventArgs e)
        {
            AddText("#. LastName Initials. Title [dissertation]. City (State): University; Year. Available from: Department, City, State; Number.");
        }

        private void Insert_Patent_Activate(object sender, System.EventArgs e)
        {
            AddText("#. LastName Initials, inventors; Organization, assignee. Title. US patent Patenet#. Year Mnth Day.");
        }

        private void Insert_WebPage_Activate(object sender, System.EventArgs e)
        {
            AddText("#. LastName Initials. Year. Web Site Name: Title. Available at http://URL Accessed Year Mnth Day.");
        }

        private void Insert_Standard_Activate(object sender, System.EventArgs e)
        {
            AddText("#. StandardName StandardNumber. Area—SubArea—Standard. City: StandardsOrganization; Year.");
        }

        private void Insert_Letter_Activate(object sender, System.EventArgs e)
        {
            AddText("#. LastName Initials, Organization., City. Personal communication. Month Day, Year.");
        }

        private void ThesaurusWordLookup_Activate(object sender, System.EventArgs e)
        {
            GetSynonyms();
        }

        /// <summary>
        /// Looks up synonyms for the current selection and lists them in the text view's popup,
        /// where the user can pick a replacement.
        /// </summary>
        private void GetSynonyms()
        {
            Ralvetro.frmChild1 ActiveChild1 = (frmChild1)ActiveMdiChild;
            if (ActiveChild1 != null)
            {
                try
                {
                    string sText = ActiveChild1.textForm1.GetSelectedText();
                    System.Collections.ArrayList words = thesaurus1.ThesaurusEngine.GetAllSynonyms(sText);
                    ActiveChild1.textForm1.ShowContextPopup(words);
                }
                catch
                {

                }
            }
        }

        private void GetSuggestions()
        {
            string sResult = "";
            Ralvetro.frmChild1 ActiveChild1 = (frmChild1)ActiveMdiChild;
            if (ActiveChild1 != null)
            {
                try
                {
                    string sText = ActiveChild1.textForm1.GetSelectedText();
                    System.Collections.ArrayList synonyms = thesaurus1.ThesaurusEngine.GetAllSynonyms(sText);
                    // Asks the engine for alphabetical suggestions with a limit argument of 300,
                    // then keeps only those that contain the selected text. For example, with
                    // selection "run", a suggestion "runner" is kept and "rust" is dropped. The
                    // match is case-sensitive.
                    System.Collections.ArrayList words = thesaurus1.ThesaurusEngine.GetAlphabeticalSuggestions(sText, 300);
                    System.Collections.ArrayList result = new System.Collections.ArrayList();
                    for (int i = 0; i < words.Count; i++)
                    {
                        sResult = words[i].ToString();
                        int iTextIndex = sResult.LastIndexOf(sText);
                        if (iTextIndex > -1)
                        {
                            result.Add(sResult);
                        }
                    }
                    ActiveChild1.textForm1.ShowContextPopup(result);
                }
                catch
                {

                }
            }
        }

        private void GetMatchingTerms()
        {
            Ralvetro.frmChild1 ActiveChild1 = (frmChild1)ActiveMdiChild;
            if (ActiveChild1 != null)
            {
                try
                {
                    string sText = ActiveChild1.textForm1.GetSelectedText();
                    // The engine returns Term objects. Each entry is overwritten in place with a
                    // display string of the form "Value (WordType Type)", so the popup receives
                    // plain strings rather than Term instances.
                    System.Collections.ArrayList iTerms = thesaurus1.ThesaurusEngine.GetMatchingTerms(sText);
                    for (int i = 0; i < iTerms.Count; i++)
                    {
                        Keyoti.Thesaurus.Model.Term t = (Keyoti.Thesaurus.Model.Term)iTerms[i];
                        string sTerm = t.Value + " (" + t.WordType + " " + t.Type + ")";
                        iTerms[i] = sTerm;
                    }

                    ActiveChild1.textForm1.ShowContextPopup(iTerms);
                }
                catch
                {
                }
            }
        }

        private void GetRelatedWords()
        {
            Ralvetro.frmChild1 ActiveChild1 = (frmChild1)ActiveMdiChild;
            if (ActiveChild1 != null)
            {
                try
                {
                    // The selected text is passed unchanged to the related-words lookup, and the
                    // resulting list goes straight to the popup.
                    string sText = ActiveChild1.textForm1.GetSelectedText();
                    System.Collections.ArrayList words = thesaurus1.ThesaurusEngine.GetRelatedWords(sText);
                    ActiveChild1.textForm1.ShowContextPopup(words);
                }
                catch
                {

                }
            }
        }

        private void Language_Suggestions_Activate(object sender, System.EventArgs e)
        {
            GetSuggestions();
        }

        private void Language_MatchingWords_Activate(object sender, System.EventArgs e)
        {
            GetMatchingTerms();
        }

        private void RelatedWords_Activate(object sender, System.EventArgs e)
        {
            GetRelatedWords();
        }

        private void Language_SpellAsYouGo_Activate(object sender, System.EventArgs e)
        {
            SpellSuggestions();
        }

        /// <summary>
        /// Checks only the selected text. For each misspelt word, the word and its suggestions are
        /// written to the console and the suggestions are shown in the popup. The inner catch lets
        /// the loop move on to the next bad word if finding suggestions fails.
        /// </summary>
        private void SpellSuggestions()
        {
            Ralvetro.frmChild1 ActiveChild1 = (frmChild1)ActiveMdiChild;
            if (ActiveChild1 != null)
            {
                try
                {

                    System.String sampleText =
    ActiveChild1.textForm1.GetSelectedText();

                    Keyoti.RapidSpell.RapidSpellChecker myChecker =
                        new Keyoti.RapidSpell.RapidSpellChecker();
                    //Check our string
                    myChecker.Check(sampleText);
                    Keyoti.RapidSpell.BadWord currentBadWord;
                    while ((currentBadWord = myChecker.NextBadWord()) != null)
                    {
                        System.Console.WriteLine(currentBadWord.GetWord() +
                            "- is not spelt correctly. Suggestions:");


                        try
                        {
                            System.Collections.ArrayList suggestions =
                                myChecker.FindSuggestions();
                            for (int i = 0; i < suggestions.Count; ++i)
                            {
                                System.Console.WriteLine(suggestions[i]);
                            }
                            ActiveChild1.textForm1.ShowContextPopup(suggestions);
                        }
                        catch 
                        {
                        }
                    }

                    //This shows us the amended text:
                    System.Console.WriteLine(myChecker.GetAmendedText());
                }
                catch
                {

                }
            }
        }

        /// <summary>
        /// The toolbar handlers from here on call the same helpers as the matching menu items, so a
        /// menu command and its toolbar button behave alike.
        /// </summary>
        private void toolDocumentSpelling_Activate(object sender, System.EventArgs e)
        {
            DocumentSpellCheck();
        }

        private void toolDocumentThesaurus_Activate(object sender, System.EventArgs e)
        {
            DocumentThesaurus();
        }

        private void toolSpellingSuggestions_Activate(object sender, System.EventArgs e)
        {
            SpellSuggestions();
        }

        private void toolSynonyms_Activate(object sender, System.EventArgs e)
        {
            GetSynonyms();
        }

        private void toolAlternatives_Activate(object sender, System.EventArgs e)
        {
            GetSuggestions();
        }

        private void toolRelatedWords_Activate(object sender, System.EventArgs e)
        {
            GetRelatedWords();
        }

        private void toolDefinitions_Activate(object sender, System.EventArgs e)
        {
            GetMatchingTerms();
        }

        private void toolWordFinder2_Activate(object sender, System.EventArgs e)
        {
            FindWords();
        }

        private void toolSyntaxHighlighting_Activate(object sender, System.EventArgs e)
        {
            SyntaxHighlighting();
        }

        private void toolWordFinder_Activate(object sender, System.EventArgs e)
        {

        }

        /// <summary>
        /// Copies an image only when the image or diagram tab is selected; with the text tab
        /// selected it does nothing. A non-frmChild1 active window makes the cast throw, and that
        /// exception is swallowed.
        /// </summary>
        private void CopyImage_Activate(object sender, System.EventArgs e)
        {
            Form ActiveChild1 = this.ActiveMdiChild;
            if (ActiveChild1 != null)
            {
                try
                {
                    Ralvetro.frmChild1 SelectedForm = (Ralvetro.frmChild1)ActiveMdiChild;
                    if (SelectedForm.tab.SelectedTab == SelectedForm.tabImage)
                    {
                        SelectedForm.imageForm1.EditCopyImage();
                    }
                    if (SelectedForm.tab.SelectedTab == SelectedForm.tabDiagram)
                    {
                        SelectedForm.diagramForm1.EditCopyImage();
                    }
                }
                catch
                {
                }
            }
        }

        private void ASPNETForm_Activate(object sender, System.EventArgs e)
        {
            FileSaveasASPNET();
        }

        private void PublishRTF_Activate(object sender, System.EventArgs e)
        {
            // Saving as RTF is requested through the same command-string path as the drawing
            // tools, rather than through a dedicated method.
            SetActiveChildText("File Save as Rich Text File |");
        }

        private void PDFFromFile_Activate(object sender, System.EventArgs e)
        {
            PDFImages();
        }

        private void PDFFromView_Activate(object sender, System.EventArgs e)
        {
            PDFImage();
        }

        private void PDFSplice_Activate(object sender, System.EventArgs e)
        {
            ToolPDFSplice();
        }

        private void PDFSplit_Activate(object sender, System.EventArgs e)
        {
            ToolPDFSplit();
        }

        private void EmailAttach_Activate(object sender, System.EventArgs e)
        {
            EmailAttachment();
        }

        private void PublishSWF_Activate(object sender, System.EventArgs e)
        {
            CreateSWF();
        }

        private void Format_Document_Properties_Activate(object sender, System.EventArgs e)
        {
            FormatDocumentProperties();
        }

        private void menuShrinkToolWidthOnePixel_Activate(object sender, System.EventArgs e)
        {
            // The one-pixel and ten-pixel diameter commands differ only by the trailing "Large"
            // word in the command string.
            SetActiveChildText("Decrease Diameter |");
        }

        private void menuEnlargeToolWidthOnePixel_Activate(object sender, System.EventArgs e)
        {
            SetActiveChildText("Increase Diameter |");
        }

        private void menuShrinkToolWidthTenPixels_Activate(object sender, System.EventArgs e)
        {
            SetActiveChildText("Decrease Diameter Large |");
        }

        private void menuEnlargeToolWidthTenPixels_Activate(object sender, System.EventArgs e)
        {
            SetActiveChildText("Increase Diameter Large |");
        }

        private void menuEraserSoft_Activate(object sender, System.EventArgs e)
        {
            // Tools that need no setup beyond selection are sent as command strings. The brush
            // tools below call their own methods instead.
            SetActiveChildText("Eraser Soft |");
        }

        private void menuEraserHard_Activate(object sender, System.EventArgs e)
        {
            SetActiveChildText("Eraser Hard |");
        }

        private void menuClay_Activate(object sender, System.EventArgs e)
        {
            SetActiveChildText("Clay |");
        }

        private void menuBlackMopBrush_Activate(object sender, System.EventArgs e)
        {
            BlackMopBrush();
        }

        private void menuWhiteMopBrush_Activate(object sender, System.EventArgs e)
        {
            WhiteMopBrush();
        }

        private void menuFlatBrush_Activate(object sender, System.EventArgs e)
        {
            FlatBrush();
        }

        private void menuOvalWashBrush_Activate(object sender, System.EventArgs e)
        {
            OvalWashBrush();
        }

        private void menuSkyWashBrush_Activate(object sender, System.EventArgs e)
        {
            SkyWashBrush();
        }

        private void menuTechnicalPen_Activate(object sender, System.EventArgs e)
        {
            SetActiveChildText("Pen Technical |");
        }

        private void menuPencil_Activate(object sender, System.EventArgs e)
        {
            SetActiveChildText("Pencil Black |");
        }

        private void menuColoredPencil_Activate(object sender, System.EventArgs e)
        {
            SetActiveChildText("Pencil Colored |");
        }

        private void menuScriptLinerBrush_Activate(object sender, System.EventArgs e)
        {
            ScriptLinerBrush();
        }

        private void menuHighlinerBrush_Activate(object sender, System.EventArgs e)
        {
            HighlinerBrush();
        }

        private void menuRoundBrush_Activate(object sender, System.EventArgs e)
        {
            RoundBrush();
        }

        private void menuRollerballPen_Activate(object sender, System.EventArgs e)
        {
            SetActiveChildText("Pen Rollerball |");
        }

        private void menuDirectX3dRectangle_Activate(object sender, System.EventArgs e)
        {
            DirectX3DRectangle();
        }

        private void menuDirectX3DPolygon_Activate(object sender, System.EventArgs e)
        {
            DirectX3DPolygon();
        }

        private void menuDecreaseRaysByOne_Activate(object sender, System.EventArgs e)
        {
            // The ray-length commands follow the same pattern as the diameter commands: the larger
            // step is chosen by adding "Large" to the command string.
            SetActiveChildText("Decrease Length |");
        }

        private void menuIncreaseRaysByOne_Activate(object sender, System.EventArgs e)
        {
            SetActiveChildText("Increase Length |");
        }

        private void menuDecreaseRaysByTen_Activate(object sender, System.EventArgs e)
        {
            SetActiveChildText("Decrease Length Large |");
        }


    }//public class frmMain
}//namespace Ralvetro
