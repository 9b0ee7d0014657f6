/*
 * Sets the text, images, shortcuts and Activate handlers on the main form's menu items.
 */
#pragma warning disable 1591

namespace Ralvetro {
    
    
    /// <summary>
    /// Represents the main form of the application.
    ///
    /// </summary>
    public partial class frmMain : System.Windows.Forms.Form {
        /// <summary>
        /// Images and icons are loaded from frmMain's resources under keys named after each item.
        /// </summary>
        private void InitializeComponentPart2() {
            System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(frmMain));
            // ------ menuOutline_Reference_Manual -----
            this.Outline_Reference_Manual.Activate += new System.EventHandler(this.ReferenceManual_Activate);
            // ------ menuOutline_eBook -----
            this.Outline_eBook.BeginGroup = true;
            this.Outline_eBook.Image = ((System.Drawing.Image)(resources.GetObject("Outline_eBook.Image")));
            this.Outline_eBook.Text = "&eBook";
            this.Outline_eBook.Activate += new System.EventHandler(this.eBook_Activate);
            // ------ menuOutline_FAQ_and_Example_Book -----
            this.Outline_FAQ_and_Example_Book.Image = ((System.Drawing.Image)(resources.GetObject("Outline_FAQ_and_Example_Book.Image")));
            this.Outline_FAQ_and_Example_Book.Text = "FA&Q and Example";
            this.Outline_FAQ_and_Example_Book.Activate += new System.EventHandler(this.FAQandExampleBook_Activate);
            // ------ menuOutline_Project_Book -----
            this.Outline_Project_Book.Image = ((System.Drawing.Image)(resources.GetObject("Outline_Project_Book.Image")));
            this.Outline_Project_Book.Text = "&Project";
            this.Outline_Project_Book.Activate += new System.EventHandler(this.ProjectBook_Activate);
            // ------ menuOutline_Subject_Area_Book -----
            this.Outline_Subject_Area_Book.Image = ((System.Drawing.Image)(resources.GetObject("Outline_Subject_Area_Book.Image")));
            this.Outline_Subject_Area_Book.Text = "&Subject Area";
            this.Outline_Subject_Area_Book.Activate += new System.EventHandler(this.SubjectAreaBook_Activate);
            // ------ menuOutline_Multiple_Author_Book -----
            this.Outline_Multiple_Author_Book.Image = ((System.Drawing.Image)(resources.GetObject("Outline_Multiple_Author_Book.Image")));
            this.Outline_Multiple_Author_Book.Text = "&Multiple Author";
            this.Outline_Multiple_Author_Book.Activate += new System.EventHandler(this.MultipleAuthorBook_Activate);
            // ------ menuInsert_Text -----
            this.Insert_Text_Menu.Items.AddRange(new TD.SandBar.ToolbarItemBase[] {
                        this.Insert_Text_Copyright_Line,
                        this.Insert_Text_Trademark,
                        this.Insert_Text_AHead,
                        this.Insert_BHead,
                        this.Insert_CHead,
                        this.Insert_Text_ArtInText,
                        this.Insert_Text_Bulleted_List,
                        this.Insert_Text_Numbered_List,
                        this.Insert_Text_Variable_List,
                        this.Insert_IntroductionParagraph,
                        this.Insert_SupportParagraph,
                        this.Insert_Transition,
                        this.Insert_ExplanationParagraph,
                        this.Insert_ChoiceParagraph,
                        this.Insert_EvaluationParagraph,
                        this.Insert_SummaryParagraph,
                        this.InsertFootnoteReference});
            this.Insert_Text_Menu.Text = "&Insert";
            // ------ menuInsert_Text_Copyright_Line -----
            this.Insert_Text_Copyright_Line.Text = "&Copyright Line";
            this.Insert_Text_Copyright_Line.Activate += new System.EventHandler(this.List_Copyright_Line_Activate);
            // ------ menuInsert_Text_Trademark -----
            this.Insert_Text_Trademark.BeginGroup = true;
            this.Insert_Text_Trademark.Text = "Trade&mark Line";
            this.Insert_Text_Trademark.Activate += new System.EventHandler(this.List_Insert_Trademark_Activate);
            // ------ menuInsert_Text_AHead -----
            this.Insert_Text_AHead.BeginGroup = true;
            this.Insert_Text_AHead.Text = "Insert Outline &A-Head";
            this.Insert_Text_AHead.Activate += new System.EventHandler(this.Insert_Text_AHead_Activate);
            // ------ menuInsert_BHead -----
            this.Insert_BHead.Text = "Insert Outline &B-Head";
            this.Insert_BHead.Activate += new System.EventHandler(this.Insert_BHead_Activate);
            // ------ menuInsert_CHead -----
            this.Insert_CHead.Text = "Insert Outline &C-Head";
            this.Insert_CHead.Activate += new System.EventHandler(this.Insert_CHead_Activate);
            // ------ menuInsert_Text_ArtInText -----
            this.Insert_Text_ArtInText.BeginGroup = true;
            this.Insert_Text_ArtInText.Text = "A&rt In Text";
            this.Insert_Text_ArtInText.Activate += new System.EventHandler(this.Insert_Text_ArtInText_Activate);
            // ------ menuInsert_Text_Bulleted_List -----
            this.Insert_Text_Bulleted_List.BeginGroup = true;
            this.Insert_Text_Bulleted_List.Image = ((System.Drawing.Image)(resources.GetObject("Insert_Text_Bulleted_List.Image")));
            this.Insert_Text_Bulleted_List.Text = "&Bulleted List";
            this.Insert_Text_Bulleted_List.Activate += new System.EventHandler(this.menuBulletPoints_Activate);
            // ------ menuInsert_Text_Numbered_List -----
            this.Insert_Text_Numbered_List.Image = ((System.Drawing.Image)(resources.GetObject("Insert_Text_Numbered_List.Image")));
            this.Insert_Text_Numbered_List.Text = "&Numbered List";
            this.Insert_Text_Numbered_List.Activate += new System.EventHandler(this.menuNumberList_Activate);
            // ------ menuInsert_Text_Variable_List -----
            this.Insert_Text_Variable_List.Image = ((System.Drawing.Image)(resources.GetObject("Insert_Text_Variable_List.Image")));
            this.Insert_Text_Variable_List.Text = "&Variable List";
            this.Insert_Text_Variable_List.Activate += new System.EventHandler(this.VariableList_Activate);
            // ------ menuInsert_IntroductionParagraph -----
            this.Insert_IntroductionParagraph.BeginGroup = true;
            this.Insert_IntroductionParagraph.Text = "&Introduction Paragraph";
            this.Insert_IntroductionParagraph.Activate += new System.EventHandler(this.Insert_IntroductionParagraph_Activate);
            // ------ menuInsert_SupportParagraph -----
            this.Insert_SupportParagraph.Text = "&Support Paragraph";
            this.Insert_SupportParagraph.Activate += new System.EventHandler(this.Insert_SupportParagraph_Activate);
            // ------ menuInsert_Transition -----
            this.Insert_Transition.Text = "&Transition";
            this.Insert_Transition.Activate += new System.EventHandler(this.Insert_Transition_Activate);
            // ------ menuInsert_ExplanationParagraph -----
            this.Insert_ExplanationParagraph.Text = "&Explanation Paragraph";
            this.Insert_ExplanationParagraph.Activate += new System.EventHandler(this.Insert_ExplanationParagraph_Activate);
            // ------ menuInsert_ChoiceParagraph -----
            this.Insert_ChoiceParagraph.Text = "C&hoice Paragraph";
            this.Insert_ChoiceParagraph.Activate += new System.EventHandler(this.Insert_ChoiceParagraph_Activate);
            // ------ menuInsert_EvaluationParagraph -----
            this.Insert_EvaluationParagraph.Text = "E&valuation Paragraph";
            this.Insert_EvaluationParagraph.Activate += new System.EventHandler(this.Insert_EvaluationParagraph_Activate);
            // ------ menuInsert_SummaryParagraph -----
            this.Insert_SummaryParagraph.Text = "S&ummary Paragraph";
            this.Insert_SummaryParagraph.Activate += new System.EventHandler(this.Insert_SummaryParagraph_Activate);
            // ------ menuInsert_FootnoteReference -----
            this.InsertFootnoteReference.Items.AddRange(new TD.SandBar.ToolbarItemBase[] {
                        this.Insert_Book,
                        this.Insert_WebPage,
                        this.Insert_Patent,
                        this.Insert_TechnicalReport,
                        this.Insert_Thesis,
                        this.Insert_JournalArticle,
                        this.Insert_Proceedings,
                        this.Insert_Standard,
                        this.Insert_Letter});
            this.InsertFootnoteReference.Text = "&Footnotes and References";
            // ------ menuInsert_Book -----
            this.Insert_Book.Text = "&Book";
            this.Insert_Book.Activate += new System.EventHandler(this.menuButtonItem9_Activate);
            // ------ menuInsert_WebPage -----
            this.Insert_WebPage.Text = "&Web Page";
            this.Insert_WebPage.Activate += new System.EventHandler(this.Insert_WebPage_Activate);
            // ------ menuInsert_Patent -----
            this.Insert_Patent.Text = "&Patent";
            this.Insert_Patent.Activate += new System.EventHandler(this.Insert_Patent_Activate);
            // ------ menuInsert_TechnicalReport -----
            this.Insert_TechnicalReport.Text = "&Technical Report";
            this.Insert_TechnicalReport.Activate += new System.EventHandler(this.Insert_TechnicalReport_Activate);
            // ------ menuInsert_Thesis -----
            this.Insert_Thesis.Text = "T&hesis";
            this.Insert_Thesis.Activate += new System.EventHandler(this.Insert_Thesis_Activate);
            // ------ menuInsert_JournalArticle -----
            this.Insert_JournalArticle.Text = "&Journal Article";
            this.Insert_JournalArticle.Activate += new System.EventHandler(this.menuButtonItem1_Activate_1);
            // ------ menuInsert_Proceedings -----
            this.Insert_Proceedings.Text = "&Proceedings";
            this.Insert_Proceedings.Activate += new System.EventHandler(this.menuButtonItem2_Activate_2);
            // ------ menuInsert_Standard -----
            this.Insert_Standard.Text = "&Standard";
            this.Insert_Standard.Activate += new System.EventHandler(this.Insert_Standard_Activate);
            // ------ menuInsert_Letter -----
            this.Insert_Letter.Text = "&Letter";
            this.Insert_Letter.Activate += new System.EventHandler(this.Insert_Letter_Activate);
            // ------ menuGrammar -----
            this.Grammar_Menu.Items.AddRange(new TD.SandBar.ToolbarItemBase[] {
                        this.SpellCheck,
                        this.Thesaurus,
                        this.Language_SpellAsYouGo,
                        this.Language_MatchingWords,
                        this.RelatedWords,
                        this.ThesaurusWordLookup,
                        this.Language_Suggestions,
                        this.Language_Word_Finder,
                        this.Language_Noun_Substrings,
                        this.Language_Verb_Substrings,
                        this.Language_Adjective_Substrings,
                        this.Language_Adverb_Substrings,
                        this.menuBuildKeywordList,
                        this.menuFindPictorialReference,
                        this.menuBrowseForNewsReferences,
                        this.menuBrowseForWebReferences,
                        this.menuBrowseForBookReferences,
                        this.menuBrowseForGovernmentReferences});
            this.Grammar_Menu.Text = "&Grammar";
            // ------ menuGrammar_SpellCheck -----
            this.SpellCheck.Image = ((System.Drawing.Image)(resources.GetObject("SpellCheck.Image")));
            this.SpellCheck.Text = "Check Document Spell &Check";
            this.SpellCheck.Activate += new System.EventHandler(this.SpellCheck_Activate);
            // ------ menuGrammar_Thesaurus -----
            this.Thesaurus.Image = ((System.Drawing.Image)(resources.GetObject("Thesaurus.Image")));
            this.Thesaurus.Text = "Check Document Using &Thesaurus";
            this.Thesaurus.Activate += new System.EventHandler(this.Thesaurus_Activate);
            // ------ menuGrammar_SpellAsYouGo -----
            this.Language_SpellAsYouGo.BeginGroup = true;
            this.Language_SpellAsYouGo.Image = ((System.Drawing.Image)(resources.GetObject("Language_SpellAsYouGo.Image")));
            this.Language_SpellAsYouGo.Shortcut = System.Windows.Forms.Shortcut.CtrlL;
            this.Language_SpellAsYouGo.Text = "List Spe&lling Suggestions";
            this.Language_SpellAsYouGo.Activate += new System.EventHandler(this.Language_SpellAsYouGo_Activate);
            // ------ menuGrammar_MatchingWords -----
            this.Language_MatchingWords.BeginGroup = true;
            this.Language_MatchingWords.Image = ((System.Drawing.Image)(resources.GetObject("Language_MatchingWords.Image")));
            this.Language_MatchingWords.Shortcut = System.Windows.Forms.Shortcut.F7;
            this.Language_MatchingWords.Text = "List &Definitions";
            this.Language_MatchingWords.Activate += new System.EventHandler(this.Language_MatchingWords_Activate);
            // ------ menuGrammar_RelatedWords -----
            this.RelatedWords.Image = ((System.Drawing.Image)(resources.GetObject("RelatedWords.Image")));
            this.RelatedWords.Shortcut = System.Windows.Forms.Shortcut.F8;
            this.RelatedWords.Text = "List &Related Words";
            this.RelatedWords.Activate += new System.EventHandler(this.RelatedWords_Activate);
            // ------ menuGrammar_ThesaurusWordLookup -----
            this.ThesaurusWordLookup.Image = ((System.Drawing.Image)(resources.GetObject("ThesaurusWordLookup.Image")));
            this.ThesaurusWordLookup.Shortcut = System.Windows.Forms.Shortcut.F9;
            this.ThesaurusWordLookup.Text = "List S&ynonyms";
            this.ThesaurusWordLookup.Activate += new System.EventHandler(this.ThesaurusWordLookup_Activate);
            // ------ menuGrammar_Suggestions -----
            this.Language_Suggestions.Image = ((System.Drawing.Image)(resources.GetObject("Language_Suggestions.Image")));
            this.Language_Suggestions.Shortcut = System.Windows.Forms.Shortcut.F10;
            this.Language_Suggestions.Text = "List Alternative Words and &Phrases";
            this.Language_Suggestions.Activate += new System.EventHandler(this.Language_Suggestions_Activate);
            // ------ menuGrammar_Word_Finder -----
            this.Language_Word_Finder.BeginGroup = true;
            this.Language_Word_Finder.Image = ((System.Drawing.Image)(resources.GetObject("Language_Word_Finder.Image")));
            this.Language_Word_Finder.Text = "Word &Finder and Concordance";
            this.Language_Word_Finder.Activate += new System.EventHandler(this.menuWordFinder_Activate);
            // ------ menuGrammar_Noun_Substrings -----
            this.Language_Noun_Substrings.Text = "Build &Noun Concordance";
            this.Language_Noun_Substrings.Activate += new System.EventHandler(this.ListNouns_Activate);
            // ------ menuGrammar_Verb_Substrings -----
            this.Language_Verb_Substrings.Text = "Build &Verb Concordance";
            this.Language_Verb_Substrings.Activate += new System.EventHandler(this.ExtractVerbSubstrings_Activate);
            // ------ menuGrammar_Adjective_Substrings -----
            this.Language_Adjective_Substrings.Text = "Build &Adjective Concordance";
            this.Language_Adjective_Substrings.Activate += new System.EventHandler(this.ExtractAdjectiveSubstrings_Activate);
            // ------ menuGrammar_Adverb_Substrings -----
            this.Language_Adverb_Substrings.Text = "Build A&dverb Concordance";
            this.Language_Adverb_Substrings.Activate += new System.EventHandler(this.ExtractAdverbSubstrings_Activate);
            // ------ menuGrammar_BuildKeywordList -----
            this.menuBuildKeywordList.Text = "Build &Keyword List";
            this.menuBuildKeywordList.Activate += new System.EventHandler(this.menuBuildKeywordList_Activate);
            // ------ menuGrammar_FindPictorialReference -----
            this.menuFindPictorialReference.BeginGroup = true;
            this.menuFindPictorialReference.Image = ((System.Drawing.Image)(resources.GetObject("menuFindPictorialReference.Image")));
            this.menuFindPictorialReference.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftP;
            this.menuFindPictorialReference.Text = "Browse For &Pictorial References";
            this.menuFindPictorialReference.Activate += new System.EventHandler(this.menuFindPictorialReference_Activate);
            // ------ menuGrammar_BrowseForNewsReferences -----
            this.menuBrowseForNewsReferences.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftN;
            this.menuBrowseForNewsReferences.Text = "Browse For &News References";
            this.menuBrowseForNewsReferences.Activate += new System.EventHandler(this.menuBrowseForNewsReferences_Activate);
            // ------ menuGrammar_BrowseForWebReferences -----
            this.menuBrowseForWebReferences.Image = ((System.Drawing.Image)(resources.GetObject("menuBrowseForWebReferences.Image")));
            this.menuBrowseForWebReferences.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftW;
            this.menuBrowseForWebReferences.Text = "Browse For Web References";
            this.menuBrowseForWebReferences.Activate += new System.EventHandler(this.menuBrowseForWebReferences_Activate);
            // ------ menuGrammar_BrowseForBookReferences -----
            this.menuBrowseForBookReferences.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftB;
            this.menuBrowseForBookReferences.Text = "Browse For Book References";
            this.menuBrowseForBookReferences.Activate += new System.EventHandler(this.menuBrowseForBookReferences_Activate);
            // ------ menuGrammar_BrowseForGovernmentReferences -----
            this.menuBrowseForGovernmentReferences.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftG;
            this.menuBrowseForGovernmentReferences.Text = "Browse For Government References";
            this.menuBrowseForGovernmentReferences.Activate += new System.EventHandler(this.menuBrowseForGovernmentReferences_Activate);
            // ------ menuLanguage -----
            this.Language_Menu.Items.AddRange(new TD.SandBar.ToolbarItemBase[] {
                        this.Language_Syntax_Highlighting,
                        this.Language_From_Document,
                        this.Language_CS,
                        this.Language_VB,
                        this.Language_VBS,
                        this.Language_SQL,
                        this.Language_XML,
                        this.Language_XSD,
                        this.Language_XSL,
                        this.Language_WSDL,
                        this.Language_DTD,
                        this.Language_HTML,
                        this.Language_ASPX,
                        this.Language_JS,
                        this.Language_CSS,
                        this.Language_JSP,
                        this.Language_PY,
                        this.Language_Execute_as_Windows_Script});
            this.Language_Menu.Text = "&Language";
            // ------ menuLanguage_Syntax_Highlighting -----
            this.Language_Syntax_Highlighting.BeginGroup = true;
            this.Language_Syntax_Highlighting.Image = ((System.Drawing.Image)(resources.GetObject("Language_Syntax_Highlighting.Image")));
            this.Language_Syntax_Highlighting.Text = "&Syntax Highlighting";
            this.Language_Syntax_Highlighting.Activate += new System.EventHandler(this.menuLanguage_Activate);
            // ------ menuLanguage_From_Document -----
            this.Language_From_Document.Text = "Syntax From &Document";
            this.Language_From_Document.Activate += new System.EventHandler(this.LanguageFromDocument_Activate);
            // ------ menuLanguage_CS -----
            this.Language_CS.BeginGroup = true;
            this.Language_CS.Image = ((System.Drawing.Image)(resources.GetObject("Language_CS.Image")));
            this.Language_CS.Text = "&C# (CS)";
            this.Language_CS.Activate += new System.EventHandler(this.menuCSharp_Activate);
            // ------ menuLanguage_VB -----
            this.Language_VB.Image = ((System.Drawing.Image)(resources.GetObject("Language_VB.Image")));
            this.Language_VB.Text = "&Visual Basic (VB)";
            this.Language_VB.Activate += new System.EventHandler(this.menuVisualBasic_Activate);
            // ------ menuLanguage_VBS -----
            this.Language_VBS.Image = ((System.Drawing.Image)(resources.GetObject("Language_VBS.Image")));
            this.Language_VBS.Text = "V&BScript (VBS)";
            this.Language_VBS.Activate += new System.EventHandler(this.menuVBScript_Activate);
            // ------ menuLanguage_SQL -----
            this.Language_SQL.Image = ((System.Drawing.Image)(resources.GetObject("Language_SQL.Image")));
            this.Language_SQL.Text = "Structured &Query Language (SQL)";
            this.Language_SQL.Activate += new System.EventHandler(this.menuSQL_Activate);
            // ------ menuLanguage_XML -----
            this.Language_XML.BeginGroup = true;
            this.Language_XML.Image = ((System.Drawing.Image)(resources.GetObject("Language_XML.Image")));
            this.Language_XML.Text = "E&xtensible Markup Language (XML)";
            this.Language_XML.Activate += new System.EventHandler(this.menuXML_Activate);
            // ------ menuLanguage_XSD -----
            this.Language_XSD.Image = ((System.Drawing.Image)(resources.GetObject("Language_XSD.Image")));
            this.Language_XSD.Text = "XML Schema &Definition (XSD)";
            this.Language_XSD.Activate += new System.EventHandler(this.menuXSD_Activate);
            // ------ menuLanguage_XSL -----
            this.Language_XSL.Image = ((System.Drawing.Image)(resources.GetObject("Language_XSL.Image")));
            this.Language_XSL.Text = "Extensible &Stylesheet Language (XSL)";
            this.Language_XSL.Activate += new System.EventHandler(this.menuXSL_Activate);
            // ------ menuLanguage_WSDL -----
            this.Language_WSDL.Image = ((System.Drawing.Image)(resources.GetObject("Language_WSDL.Image")));
            this.Language_WSDL.Text = "&Web Services Description Language (WSDL)";
            this.Language_WSDL.Activate += new System.EventHandler(this.menuWSDL_Activate);
            // ------ menuLanguage_DTD -----
            this.Language_DTD.Image = ((System.Drawing.Image)(resources.GetObject("Language_DTD.Image")));
            this.Language_DTD.Text = "&Document Type Definition (DTD)";
            this.Language_DTD.Activate += new System.EventHandler(this.menuDTD_Activate);
            // ------ menuLanguage_HTML -----
            this.Language_HTML.BeginGroup = true;
            this.Language_HTML.Image = ((System.Drawing.Image)(resources.GetObject("Language_HTML.Image")));
            this.Language_HTML.Text = "&HyperText Markup Language (HTML)";
            this.Language_HTML.Activate += new System.EventHandler(this.menuHTM_Activate);
            // ------ menuLanguage_ASPX -----
            this.Language_ASPX.Image = ((System.Drawing.Image)(resources.GetObject("Language_ASPX.Image")));
            this.Language_ASPX.Text = "&ASP.NET (ASPX)";
            this.Language_ASPX.Activate += new System.EventHandler(this.menuASPX_Activate);
            // ------ menuLanguage_JS -----
            this.Language_JS.Image = ((System.Drawing.Image)(resources.GetObject("Language_JS.Image")));
            this.Language_JS.Text = "&JavaScript (JS)";
            this.Language_JS.Activate += new System.EventHandler(this.menuJS_Activate);
            // ------ menuLanguage_CSS -----
            this.Language_CSS.Image = ((System.Drawing.Image)(resources.GetObject("Language_CSS.Image")));
            this.Language_CSS.Text = "Cascading St&yle Sheet (CSS)";
            this.Language_CSS.Activate += new System.EventHandler(this.menuCSS_Activate);
            // ------ menuLanguage_JSP -----
            this.Language_JSP.BeginGroup = true;
            this.Language_JSP.Image = ((System.Drawing.Image)(resources.GetObject("Language_JSP.Image")));
            this.Language_JSP.Text = "JavaSer&ver Pages (JSP)";
            this.Language_JSP.Activate += new System.EventHandler(this.menuJSP_Activate);
            // ------ menuLanguage_PY -----
            this.Language_PY.BeginGroup = true;
            this.Language_PY.Image = ((System.Drawing.Image)(resources.GetObject("Language_PY.Image")));
            this.Language_PY.Text = "&Python (PY)";
            this.Language_PY.Activate += new System.EventHandler(this.menuPY_Activate);
            // ------ menuLanguage_Execute_as_Windows_Script -----
            this.Language_Execute_as_Windows_Script.BeginGroup = true;
            this.Language_Execute_as_Windows_Script.Shortcut = System.Windows.Forms.Shortcut.F5;
            this.Language_Execute_as_Windows_Script.Text = "&Execute as Windows Script";
            this.Language_Execute_as_Windows_Script.Activate += new System.EventHandler(this.menuButtonItem1_Activate);
            // ------ menuBookmarks -----
            this.Bookmarks_Menu.Items.AddRange(new TD.SandBar.ToolbarItemBase[] {
                        this.Bookmarks_Add_To_Favorites,
                        this.Bookmarks_Organize_Favorites,
                        this.Bookmarks_Toggle,
                        this.Bookmarks_Previous,
                        this.Bookmarks_Next,
                        this.Bookmarks_Clear});
            this.Bookmarks_Menu.Text = "&Bookmarks";
            // ------ menuBookmarks_Add_To_Favorites -----
            this.Bookmarks_Add_To_Favorites.Enabled = false;
            this.Bookmarks_Add_To_Favorites.Text = "&Add To Web Bookmarks";
            this.Bookmarks_Add_To_Favorites.Activate += new System.EventHandler(this.Bookmarks_Add_To_Favorites_Activate);
            // ------ menuBookmarks_Organize_Favorites -----
            this.Bookmarks_Organize_Favorites.Enabled = false;
            this.Bookmarks_Organize_Favorites.Text = "&Organize Web Bookmarks";
            this.Bookmarks_Organize_Favorites.Activate += new System.EventHandler(this.Bookmarks_Organize_Favorites_Activate);
            // ------ menuBookmarks_Toggle -----
            this.Bookmarks_Toggle.BeginGroup = true;
            this.Bookmarks_Toggle.Icon = ((System.Drawing.Icon)(resources.GetObject("Bookmarks_Toggle.Icon")));
            this.Bookmarks_Toggle.Shortcut = System.Windows.Forms.Shortcut.CtrlB;
            this.Bookmarks_Toggle.Text = "Bookmark &Toggle";
            this.Bookmarks_Toggle.Activate += new System.EventHandler(this.Bookmarks_Toggle_Activate);
            // ------ menuBookmarks_Previous -----
            this.Bookmarks_Previous.Shortcut = System.Windows.Forms.Shortcut.AltF1;
            this.Bookmarks_Previous.Text = "&Previous";
            this.Bookmarks_Previous.Activate += new System.EventHandler(this.Bookmarks_Previous_Activate);
            // ------ menuBookmarks_Next -----
            this.Bookmarks_Next.Shortcut = System.Windows.Forms.Shortcut.AltF2;
            this.Bookmarks_Next.Text = "&Next";
            this.Bookmarks_Next.Activate += new System.EventHandler(this.Bookmarks_Next_Activate);
            // ------ menuBookmarks_Clear -----
            this.Bookmarks_Clear.Text = "&Clear";
            this.Bookmarks_Clear.Activate += new System.EventHandler(this.Bookmarks_Clear_Activate);
            // ------ menuImage -----
            this.Image_Menu.Items.AddRange(new TD.SandBar.ToolbarItemBase[] {
                        this.CopyImage,
                        this.menuDesignToIllustration,
                        this.menuIllustrationToDesign,
                        this.Image_Mode,
                        this.Image_Adjustments,
                        this.Image_Resize,
                        this.Image_Crop,
                        this.Image_Rotate,
                        this.Image_Screen_Capture,
                        this.Image_Flood_Fill,
                        this.Image_Iconify_16,
                        this.Image_Iconify_32,
                        this.Image_Iconify_48,
                        this.Image_Iconify_96,
                        this.Image_Iconify_Custom,
                        this.File_Revert,
                        this.File_Rename});
            this.Image_Menu.Text = "&Image";
            // ------ menuImage_CopyImage -----
            this.CopyImage.Shortcut = System.Windows.Forms.Shortcut.CtrlI;
            this.CopyImage.Text = "&Copy Image";
            this.CopyImage.Activate += new System.EventHandler(this.CopyImage_Activate);
            // ------ menuImage_DesignToIllustration -----
            this.menuDesignToIllustration.BeginGroup = true;
            this.menuDesignToIllustration.Text = "Design To &Illustration";
            this.menuDesignToIllustration.Activate += new System.EventHandler(this.menuDesignToIllustration_Activate);
            // ------ menuImage_IllustrationToDesign -----
            this.menuIllustrationToDesign.Text = "Illustration To &Design";
            this.menuIllustrationToDesign.Activate += new System.EventHandler(this.menuIllustrationToDesign_Activate);
            // ------ menuImage_Mode -----
            this.Image_Mode.BeginGroup = true;
            this.Image_Mode.Items.AddRange(new TD.SandBar.ToolbarItemBase[] {
                        this.Image_Mode_Black_and_White,
                        this.Image_Mode_Grayscale,
                        this.Image_Mode_Transparent_GIF});
            this.Image_Mode.Text = "&Mode";
            // ------ menuImage_Mode_Black_and_White -----
            this.Image_Mode_Black_and_White.Text = "&Black and White";
            this.Image_Mode_Black_and_White.Activate += new System.EventHandler(this.Image_Mode_Black_and_White_Activate);
            // ------ menuImage_Mode_Grayscale -----
            this.Image_Mode_Grayscale.Text = "&Grayscale";
            this.Image_Mode_Grayscale.Activate += new System.EventHandler(this.Image_Mode_Grayscale_Activate);
            // ------ menuImage_Mode_Transparent_GIF -----
            this.Image_Mode_Transparent_GIF.Text = "&Transparent GIF";
            this.Image_Mode_Transparent_GIF.Activate += new System.EventHandler(this.Image_Mode_Transparent_GIF_Activate);
            // ------ menuImage_Adjustments -----
            this.Image_Adjustments.BeginGroup = true;
            this.Image_Adjustments.Items.AddRange(new TD.SandBar.ToolbarItemBase[] {
                        this.Image_Adjustments_Contrast,
                        this.Image_Adjustments_Color,
                        this.Image_Adjustments_Gamma,
                        this.Image_Adjustments_Invert});
            this.Image_Adjustments.Text = "&Adjustments";
            // ------ menuImage_Adjustments_Contrast -----
            this.Image_Adjustments_Contrast.Text = "Brightness/Contrast";
            this.Image_Adjustments_Contrast.Activate += new System.EventHandler(this.Image_Adjustments_Contrast_Activate);
            // ------ menuImage_Adjustments_Color -----
            this.Image_Adjustments_Color.BeginGroup = true;
            this.Image_Adjustments_Color.Text = "Color";
            this.Image_Adjustments_Color.Activate += new System.EventHandler(this.Image_Adjustments_Color_Activate);
            // ------ menuImage_Adjustments_Gamma -----
            this.Image_Adjustments_Gamma.Text = "Gamma";
            this.Image_Adjustments_Gamma.Activate += new System.EventHandler(this.Image_Adjustments_Gamma_Activate);
            // ------ menuImage_Adjustments_Invert -----
            this.Image_Adjustments_Invert.BeginGroup = true;
            this.Image_Adjustments_Invert.Text = "Invert";
            this.Image_Adjustments_Invert.Activate += new System.EventHandler(this.Image_Adjustments_Invert_Activate);
            // ------ menuImage_Resize -----
            this.Image_Resize.BeginGroup = true;
            this.Image_Resize.Text = "Resi&ze";
            this.Image_Resize.Activate += new System.EventHandler(this.Image_Resize_Activate);
            // ------ menuImage_Crop -----
            this.Image_Crop.Shortcut = System.Windows.Forms.Shortcut.F6;
            this.Image_Crop.Text = "Cro&p";
            this.Image_Crop.Activate += new System.EventHandler(this.Image_Crop_Activate);
            // ------ menuImage_Rotate -----
            this.Image_Rotate.Items.AddRange(new TD.SandBar.ToolbarItemBase[] {
                        this.menuRotate180degrees,
                        this.menuRotate90Clockwise,
                        this.menuRotate90Counter,
                        this.Image_Rotate_Flip_Horizontal,
                        this.Image_Rotate_Flip_Vertical,
                        this.menuRotateSpecifiedAmount,
                        this.menuRotateSpecifiedAmountCounter});
            this.Image_Rotate.Text = "Ro&tate";
            // ------ menuImage_Rotate_180degrees -----
            this.menuRotate180degrees.Image = ((System.Drawing.Image)(resources.GetObject("menuRotate180degrees.Image")));
            this.menuRotate180degrees.Text = "180 Degrees";
            this.menuRotate180degrees.Activate += new System.EventHandler(this.menuRotate180degrees_Activate);
            // ------ menuImage_Rotate_90Clockwise -----
            this.menuRotate90Clockwise.Image = ((System.Drawing.Image)(resources.GetObject("menuRotate90Clockwise.Image")));
            this.menuRotate90Clockwise.Text = "90 Degrees Clockwise";
            this.menuRotate90Clockwise.Activate += new System.EventHandler(this.menuRotate90Clockwise_Activate);
            // ------ menuImage_Rotate_90Counter -----
            this.menuRotate90Counter.Text = "90 Degrees Counter-clockwise";
            this.menuRotate90Counter.Activate += new System.EventHandler(this.menuRotate90Counter_Activate);
            // ------ menuImage_Rotate_Flip_Horizontal -----
            this.Image_Rotate_Flip_Horizontal.BeginGroup = true;
            this.Image_Rotate_Flip_Horizontal.Text = "Flip &Horizontal";
            this.Image_Rotate_Flip_Horizontal.Activate += new System.EventHandler(this.Image_Rotate_Flip_Horizontal_Activate);
            // ------ menuImage_Rotate_Flip_Vertical -----
            this.Image_Rotate_Flip_Vertical.Text = "Flip &Vertical";
            this.Image_Rotate_Flip_Vertical.Activate += new System.EventHandler(this.Image_Rotate_Flip_Vertical_Activate);
            // ------ menuImage_Rotate_RotateSpecifiedAmount -----
            this.menuRotateSpecifiedAmount.BeginGroup = true;
            this.menuRotateSpecifiedAmount.Image = ((System.Drawing.Image)(resources.GetObject("menuRotateSpecifiedAmount.Image")));
            this.menuRotateSpecifiedAmount.Text = "Rotate Specified Amount...";
            this.menuRotateSpecifiedAmount.Activate += new System.EventHandler(this.menuRotateSpecifiedAmount_Activate);
            // ------ menuImage_Rotate_RotateSpecifiedAmountCounter -----
            this.menuRotateSpecifiedAmountCounter.Text = "Rotate Specified Amount Counter-clockwise";
            this.menuRotateSpecifiedAmountCounter.Activate += new System.EventHandler(this.menuRotateSpecifiedAmountCounter_Activate);
            // ------ menuImage_Screen_Capture -----
            this.Image_Screen_Capture.BeginGroup = true;
            this.Image_Screen_Capture.Image = ((System.Drawing.Image)(resources.GetObject("Image_Screen_Capture.Image")));
            this.Image_Screen_Capture.Shortcut = System.Windows.Forms.Shortcut.CtrlE;
            this.Image_Screen_Capture.Text = "Scr&een Capture";
            this.Image_Screen_Capture.Activate += new System.EventHandler(this.Image_Screen_Capture_Activate);
            // ------ menuImage_Flood_Fill -----
            this.Image_Flood_Fill.BeginGroup = true;
            this.Image_Flood_Fill.Text = "&Fill Selected Area";
            this.Image_Flood_Fill.Activate += new System.EventHandler(this.menuFill_Activate);
            // ------ menuImage_Iconify_16 -----
            this.Image_Iconify_16.BeginGroup = true;
            this.Image_Iconify_16.Text = "&16x16 Images From Selected";
            this.Image_Iconify_16.Activate += new System.EventHandler(this.Iconify16_Activate);
            // ------ menuImage_Iconify_32 -----
            this.Image_Iconify_32.Text = "&32x32 Images From Selected";
            this.Image_Iconify_32.Activate += new System.EventHandler(this.Iconify_Activate);
            // ------ menuImage_Iconify_48 -----
            this.Image_Iconify_48.Text = "&48x48 Images From Selected";
            this.Image_Iconify_48.Activate += new System.EventHandler(this.Iconify48_Activate);
            // ------ menuImage_Iconify_96 -----
            this.Image_Iconify_96.Text = "&96x96 Images From Selected";
            this.Image_Iconify_96.Activate += new System.EventHandler(this.Iconify96_Activate);
            // ------ menuImage_Iconify_Custom -----
            this.Image_Iconify_Custom.BeginGroup = true;
            this.Image_Iconify_Custom.Text = "C&ustom Images From Selected";
            this.Image_Iconify_Custom.Activate += new System.EventHandler(this.IconifyCustom_Activate);
            // ------ menuImage_Revert -----
            this.File_Revert.BeginGroup = true;
            this.File_Revert.Shortcut = System.Windows.Forms.Shortcut.CtrlR;
            this.File_Revert.Text = "&Revert";
            this.File_Revert.Activate += new System.EventHandler(this.File_Revert_Activate);
            // ------ menuImage_Rename -----
            this.File_Rename.Shortcut = System.Windows.Forms.Shortcut.CtrlM;
            this.File_Rename.Text = "Rena&me";
            this.File_Rename.Activate += new System.EventHandler(this.File_Rename_Activate);
            // ------ menuColor -----
            this.Color_Menu.Items.AddRange(new TD.SandBar.ToolbarItemBase[] {
                        this.Color_Wheel,
                        this.Color_Picker,
                        this.Color_Dropper});
            this.Color_Menu.Text = "&Color";
            // ------ menuColor_Wheel -----
            this.Color_Wheel.Image = ((System.Drawing.Image)(resources.GetObject("Color_Wheel.Image")));
            this.Color_Wheel.Shortcut = System.Windows.Forms.Shortcut.CtrlL;
            this.Color_Wheel.Text = "&Wheel";
            this.Color_Wheel.Activate += new System.EventHandler(this.menuColors_Activate);
            // ------ menuColor_Picker -----
            this.Color_Picker.Image = ((System.Drawing.Image)(resources.GetObject("Color_Picker.Image")));
            this.Color_Picker.Text = "&Picker";
            this.Color_Picker.Activate += new System.EventHandler(this.menuCustomColorPicker_Activate);
            // ------ menuColor_Dropper -----
            this.Color_Dropper.Image = ((System.Drawing.Image)(resources.GetObject("Color_Dropper.Image")));
            this.Color_Dropper.Text = "&Dropper";
            this.Color_Dropper.Activate += new System.EventHandler(this.menuColorDropper_Activate);
            // ------ menuTechnique -----
            this.Technique_Menu.Items.AddRange(new TD.SandBar.ToolbarItemBase[] {
                        this.Technique_Photo_To_Sketch,
                        this.Technique_Erase_Noise,
                        this.Technique_Replace_With_White,
                        this.Technique_Replace_With_Black,
                        this.Technique_Replace_Black_With_Brush_Strokes,
                        this.menuDirectX3dRectangle,
                        this.menuDirectX3DPolygon});
            this.Technique_Menu.Text = "&Technique";
            // ------ menuTechnique_Photo_To_Sketch -----
            this.Technique_Photo_To_Sketch.Shortcut = System.Windows.Forms.Shortcut.CtrlK;
            this.Technique_Photo_To_Sketch.Text = "Photo To S&ketch";
            this.Technique_Photo_To_Sketch.Activate += new System.EventHandler(this.menuPhotoToSketch_Activate);
            // ------ menuTechnique_Erase_Noise -----
            this.Technique_Erase_Noise.Shortcut = System.Windows.Forms.Shortcut.CtrlN;
            this.Technique_Erase_Noise.Text = "Erase &Noise";
            this.Technique_Erase_Noise.Activate += new System.EventHandler(this.menuEraseNoise_Activate);
            // ------ menuTechnique_Replace_With_White -----
            this.Technique_Replace_With_White.BeginGroup = true;
            this.Technique_Replace_With_White.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftW;
            this.Technique_Replace_With_White.Text = "Replace With &White";
            this.Technique_Replace_With_White.Activate += new System.EventHandler(this.menuReplaceWithWhite_Activate);
            // ------ menuTechnique_Replace_With_Black -----
            this.Technique_Replace_With_Black.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftB;
            this.Technique_Replace_With_Black.Text = "Replace With Blac&k";
            this.Technique_Replace_With_Black.Activate += new System.EventHandler(this.menuReplaceWithBlack_Activate);
            // ------ menuTechnique_Replace_Black_With_Brush_Strokes -----
            this.Technique_Replace_Black_With_Brush_Strokes.Text = "Rep&lace Black With Brush Strokes";
            this.Technique_Replace_Black_With_Brush_Strokes.Activate += new System.EventHandler(this.menuReplaceStrokes_Activate);
            // ------ menuTechnique_DirectX3dRectangle -----
            this.menuDirectX3dRectangle.BeginGroup = true;
            this.menuDirectX3dRectangle.Image = ((System.Drawing.Image)(resources.GetObject("menuDirectX3dRectangle.Image")));
            this.menuDirectX3dRectangle.Text = "DirectX 3D &Rectangle";
            this.menuDirectX3dRectangle.Activate += new System.EventHandler(this.menuDirectX3dRectangle_Activate);
            // ------ menuTechnique_DirectX3DPolygon -----
            this.menuDirectX3DPolygon.Image = ((System.Drawing.Image)(resources.GetObject("menuDirectX3DPolygon.Image")));
            this.menuDirectX3DPolygon.Text = "DirectX 3D &Polygon";
            this.menuDirectX3DPolygon.Activate += new System.EventHandler(this.menuDirectX3DPolygon_Activate);
            // ------ menuTool -----
            this.Tool_Menu.Items.AddRange(new TD.SandBar.ToolbarItemBase[] {
                        this.menuShrinkToolWidthOnePixel,
                        this.menuEnlargeToolWidthOnePixel,
                        this.menuShrinkToolWidthTenPixels,
                        this.menuEnlargeToolWidthTenPixels,
                        this.menuEraserSoft,
                        this.menuEraserHard,
                        this.menuClay,
                        this.menuFlatBrush,
                        this.menuFilbertBrush,
                        this.menuOvalWashBrush,
                        this.menuBlackMopBrush,
                        this.menuWhiteMopBrush,
                        this.menuSquareWashBrush,
                        this.menuSkyWashBrush,
                        this.menuTechnicalPen,
                        this.menuPencil,
                        this.menuColoredPencil,
                        this.menuScriptLinerBrush,
                        this.menuHighlinerBrush,
                        this.menuRoundBrush,
                        this.menuRollerballPen,
                        this.menuDipPen,
                        this.AntiAlias});
            this.Tool_Menu.Text = "&Tool";
            // ------ menuTool_ShrinkToolWidthOnePixel -----
            this.menuShrinkToolWidthOnePixel.Image = ((System.Drawing.Image)(resources.GetObject("menuShrinkToolWidthOnePixel.Image")));
            this.menuShrinkToolWidthOnePixel.Shortcut = System.Windows.Forms.Shortcut.ShiftF1;
            this.menuShrinkToolWidthOnePixel.Text = "&Shrink Width One Pixel";
            this.menuShrinkToolWidthOnePixel.Activate += new System.EventHandler(this.menuShrinkToolWidthOnePixel_Activate);
            // ------ menuTool_EnlargeToolWidthOnePixel -----
            this.menuEnlargeToolWidthOnePixel.Image = ((System.Drawing.Image)(resources.GetObject("menuEnlargeToolWidthOnePixel.Image")));
            this.menuEnlargeToolWidthOnePixel.Shortcut = System.Windows.Forms.Shortcut.ShiftF2;
            this.menuEnlargeToolWidthOnePixel.Text = "&Enlarge Width One Pixel";
            this.menuEnlargeToolWidthOnePixel.Activate += new System.EventHandler(this.menuEnlargeToolWidthOnePixel_Activate);
            // ------ menuTool_ShrinkToolWidthTenPixels -----
            this.menuShrinkToolWidthTenPixels.Image = ((System.Drawing.Image)(resources.GetObject("menuShrinkToolWidthTenPixels.Image")));
            this.menuShrinkToolWidthTenPixels.Shortcut = System.Windows.Forms.Shortcut.ShiftF3;
            this.menuShrinkToolWidthTenPixels.Text = "Shrink Width Ten P&ixels";
            this.menuShrinkToolWidthTenPixels.Activate += new System.EventHandler(this.menuShrinkToolWidthTenPixels_Activate);
            // ------ menuTool_EnlargeToolWidthTenPixels -----
            this.menuEnlargeToolWidthTenPixels.Image = ((System.Drawing.Image)(resources.GetObject("menuEnlargeToolWidthTenPixels.Image")));
            this.menuEnlargeToolWidthTenPixels.Shortcut = System.Windows.Forms.Shortcut.ShiftF4;
            this.menuEnlargeToolWidthTenPixels.Text = "Enlarge Width Ten Pi&xels";
            this.menuEnlargeToolWidthTenPixels.Activate += new System.EventHandler(this.menuEnlargeToolWidthTenPixels_Activate);
            // ------ menuTool_EraserSoft -----
            this.menuEraserSoft.BeginGroup = true;
            this.menuEraserSoft.Image = ((System.Drawing.Image)(resources.GetObject("menuEraserSoft.Image")));
            this.menuEraserSoft.Text = "Eraser &Soft";
            this.menuEraserSoft.Activate += new System.EventHandler(this.menuEraserSoft_Activate);
            // ------ menuTool_EraserHard -----
            this.menuEraserHard.Image = ((System.Drawing.Image)(resources.GetObject("menuEraserHard.Image")));
            this.menuEraserHard.Text = "Eraser &Hard";
            this.menuEraserHard.Activate += new System.EventHandler(this.menuEraserHard_Activate);
            // ------ menuTool_Clay -----
            this.menuClay.BeginGroup = true;
            this.menuClay.Image = ((System.Drawing.Image)(resources.GetObject("menuClay.Image")));
            this.menuClay.Text = "&Clay";
            this.menuClay.Activate += new System.EventHandler(this.menuClay_Activate);
            // ------ menuTool_FlatBrush -----
            this.menuFlatBrush.BeginGroup = true;
            this.menuFlatBrush.Image = ((System.Drawing.Image)(resources.GetObject("menuFlatBrush.Image")));
            this.menuFlatBrush.Text = "&Flat Brush";
            this.menuFlatBrush.Activate += new System.EventHandler(this.menuFlatBrush_Activate);
            // ------ menuTool_FilbertBrush -----
            this.menuFilbertBrush.Image = ((System.Drawing.Image)(resources.GetObject("menuFilbertBrush.Image")));
            this.menuFilbertBrush.Text = "F&ilbert Brush";
            this.menuFilbertBrush.Activate += new System.EventHandler(this.BrushFilbert_Activate);
            // ------ menuTool_OvalWashBrush -----
            this.menuOvalWashBrush.Image = ((System.Drawing.Image)(resources.GetObject("menuOvalWashBrush.Image")));
            this.menuOvalWashBrush.Text = "&Oval Wash Brush";
            this.menuOvalWashBrush.Activate += new System.EventHandler(this.menuOvalWashBrush_Activate);
            // ------ menuTool_BlackMopBrush -----
            this.menuBlackMopBrush.BeginGroup = true;
            this.menuBlackMopBrush.Image = ((System.Drawing.Image)(resources.GetObject("menuBlackMopBrush.Image")));
            this.menuBlackMopBrush.Text = "&Black Mop Brush";
            this.menuBlackMopBrush.Activate += new System.EventHandler(this.menuBlackMopBrush_Activate);
            // ------ menuTool_WhiteMopBrush -----
            this.menuWhiteMopBrush.Image = ((System.Drawing.Image)(resources.GetObject("menuWhiteMopBrush.Image")));
            this.menuWhiteMopBrush.Text = "&White Mop Brush";
            this.menuWhiteMopBrush.Activate += new System.EventHandler(this.menuWhiteMopBrush_Activate);
            // ------ menuTool_SquareWashBrush -----
            this.menuSquareWashBrush.Image = ((System.Drawing.Image)(resources.GetObject("menuSquareWashBrush.Image")));
            this.menuSquareWashBrush.Text = "S&quare Wash Brush";
            this.menuSquareWashBrush.Activate += new System.EventHandler(this.Brush7_Activate);
            // ------ menuTool_SkyWashBrush -----
            this.menuSkyWashBrush.Image = ((System.Drawing.Image)(resources.GetObject("menuSkyWashBrush.Image")));
            this.menuSkyWashBrush.Text = "Sk&y Wash Brush";
            this.menuSkyWashBrush.Activate += new System.EventHandler(this.menuSkyWashBrush_Activate);
            // ------ menuTool_TechnicalPen -----
            this.menuTechnicalPen.BeginGroup = true;
            this.menuTechnicalPen.Image = ((System.Drawing.Image)(resources.GetObject("menuTechnicalPen.Image")));
            this.menuTechnicalPen.Text = "&Technical Pen";
            this.menuTechnicalPen.Activate += new System.EventHandler(this.menuTechnicalPen_Activate);
            // ------ menuTool_Pencil -----
            this.menuPencil.Image = ((System.Drawing.Image)(resources.GetObject("menuPencil.Image")));
            this.menuPencil.Text = "&Pencil";
            this.menuPencil.Activate += new System.EventHandler(this.menuPencil_Activate);
            // ------ menuTool_ColoredPencil -----
            this.menuColoredPencil.Image = ((System.Drawing.Image)(resources.GetObject("menuColoredPencil.Image")));
            this.menuColoredPencil.Text = "Co&lored Pencil";
            this.menuColoredPencil.Activate += new System.EventHandler(this.menuColoredPencil_Activate);
            // ------ menuTool_ScriptLinerBrush -----
            this.menuScriptLinerBrush.Image = ((System.Drawing.Image)(resources.GetObject("menuScriptLinerBrush.Image")));
            this.menuScriptLinerBrush.Text = "Script Li&ner Brush";
            this.menuScriptLinerBrush.Activate += new System.EventHandler(this.menuScriptLinerBrush_Activate);
            // ------ menuTool_HighlinerBrush -----
            this.menuHighlinerBrush.Image = ((System.Drawing.Image)(resources.GetObject("menuHighlinerBrush.Image")));
            this.menuHighlinerBrush.Text = "&Highliner Brush";
            this.menuHighlinerBrush.Activate += new System.EventHandler(this.menuHighlinerBrush_Activate);
            // ------ menuTool_RoundBrush -----
            this.menuRoundBrush.Image = ((System.Drawing.Image)(resources.GetObject("menuRoundBrush.Image")));
            this.menuRoundBrush.Text = "Ro&und Brush";
            this.menuRoundBrush.Activate += new System.EventHandler(this.menuRoundBrush_Activate);
            // ------ menuTool_RollerballPen -----
            this.menuRollerballPen.Image = ((System.Drawing.Image)(resources.GetObject("menuRollerballPen.Image")));
            this.menuRollerballPen.Text = "Roller&ball Pen";
            this.menuRollerballPen.Activate += new System.EventHandler(this.menuRollerballPen_Activate);
            // ------ menuTool_DipPen -----
            this.menuDipPen.Image = ((System.Drawing.Image)(resources.GetObject("menuDipPen.Image")));
            this.menuDipPen.Text = "&Dip Pen";
            this.menuDipPen.Activate += new System.EventHandler(this.menuDipPen_Activate);
            // ------ menuTool_AntiAlias -----
            this.AntiAlias.BeginGroup = true;
            this.AntiAlias.Items.AddRange(new TD.SandBar.ToolbarItemBase[] {
                        this.menuantialiasedrendering,
                        this.menuHighQualityLowSpeed,
                        this.menuHighSpeedLowQuality,
                        this.menuNoantialiasing});
            this.AntiAlias.Text = "Antialiasing";
            // ------ menuTool_AntiAlias_Rendering -----
            this.menuantialiasedrendering.Text = "Antialiased Rendering";
            this.menuantialiasedrendering.Activate += new System.EventHandler(this.menuantialiasedrendering_Activate);
            // ------ menuTool_AntiAlias_HighQualityLowSpeed -----
            this.menuHighQualityLowSpeed.Text = "High Quality Low Speed";
            this.menuHighQualityLowSpeed.Activate += new System.EventHandler(this.menuHighQualityLowSpeed_Activate);
            // ------ menuTool_AntiAlias_HighSpeedLowQuality -----
            this.menuHighSpeedLowQuality.Text = "High Speed Low Quality";
            this.menuHighSpeedLowQuality.Activate += new System.EventHandler(this.menuHighSpeedLowQuality_Activate);
            // ------ menuTool_AntiAlias_NoAntialiasing -----
            this.menuNoantialiasing.Text = "No Antialiasing";
            this.menuNoantialiasing.Activate += new System.EventHandler(this.menuNoantialiasing_Activate);
            // ------ menuProcess -----
            this.Process_Menu.Items.AddRange(new TD.SandBar.ToolbarItemBase[] {
                        this.Process_OCR,
                        this.Process_Emboss,
                        this.Process_Threshold,
                        this.Process_Orientation_Edges,
                        this.Process_Vertical_Edges,
                        this.Process_Horizontal_Edges,
                        this.Process_Smooth_Edges,
                        this.Process_Sharp_Edges});
            this.Process_Menu.Text = "&Process";
            // ------ menuProcess_OCR -----
            this.Process_OCR.Text = "&OCR";
            this.Process_OCR.Activate += new System.EventHandler(this.Process_OCR_Activate);
            // ------ menuProcess_Edges_Emboss -----
            this.Process_Emboss.BeginGroup = true;
            this.Process_Emboss.Text = "&Emboss";
            this.Process_Emboss.Activate += new System.EventHandler(this.Process_Edges_Emboss_Activate);
            // ------ menuProcess_Edges_Threshold -----
            this.Process_Threshold.Text = "&Threshold";
            this.Process_Threshold.Activate += new System.EventHandler(this.Process_Edges_Threshold_Activate);
            // ------ menuProcess_Edges_Orientation -----
            this.Process_Orientation_Edges.BeginGroup = true;
            this.Process_Orientation_Edges.Text = "&Orientation Edges";
            this.Process_Orientation_Edges.Activate += new System.EventHandler(this.Process_Edges_Orientation_Activate);
            // ------ menuProcess_Edges_Vertical -----
            this.Process_Vertical_Edges.Text = "&Vertical Edges";
            this.Process_Vertical_Edges.Activate += new System.EventHandler(this.Process_Edges_Vertical_Activate);
            // ------ menuProcess_Edges_Horizontal -----
            this.Process_Horizontal_Edges.Text = "&Horizontal Edges";
            this.Process_Horizontal_Edges.Activate += new System.EventHandler(this.Process_Edges_Horizontal_Activate);
            // ------ menuProcess_Edges_Smooth -----
            this.Process_Smooth_Edges.Text = "S&mooth Edges";
            this.Process_Smooth_Edges.Activate += new System.EventHandler(this.Process_Edges_Smooth_Activate);
            // ------ menuProcess_Edges_Sharp -----
            this.Process_Sharp_Edges.Text = "&Sharp Edges";
            this.Process_Sharp_Edges.Activate += new System.EventHandler(this.Process_Edges_Sharp_Activate);
        }
    }
}
