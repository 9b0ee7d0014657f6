/*
 * Builds PDF files with the PDF4NET library from the active MDI child window or from an image file
 * on disk. Two image exports put one picture on one page: one takes it from the child's image or
 * diagram tab, the other from a chosen file. Both optionally add 128-bit encryption and a
 * letter-size page template before asking where to save. The text export asks for the save path
 * first, then splits the child's text into lines and matches each line against outline entries of
 * the form prefix|level. Each heading match passes the text gathered so far to SingleColumn and
 * starts a new page with a nested bookmark. Every export stores the saved path in the shared
 * sCurrentFile field and opens the file.
 */
using System;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;
using System.IO;
using System.Data;
using System.Runtime.Serialization.Formatters.Binary;
using System.Timers;

namespace Ralvetro
{
	public partial class frmMain : System.Windows.Forms.Form
	{
		/// <summary>
		/// Any exception while reading the image is swallowed. So a failing GetImage, no active
		/// child, or a tab that is neither image nor diagram all end at the silent return below
		/// with nothing written.
		/// </summary>
		private void PDFImage()
		{
			System.Drawing.Image img = null;
			frmChild1 child;
			child = (frmChild1)this.ActiveMdiChild;
			if (child != null) {
				try {
					if (child.tab.SelectedTab == child.tabImage) {
						img = child.imageForm1.GetImage();
					}
					if (child.tab.SelectedTab == child.tabDiagram) {
						img = child.diagramForm1.GetImage();
					}
				}
				catch {
				}
			}
			if (img == null) return;

			O2S.Components.PDF4NET.PDFDocument objPdfDocument = new O2S.Components.PDF4NET.PDFDocument();
			string strUserPassword = "";
			string strOwnerPassword = "";
			// Encryption is applied only when both password dialogs return OK. Cancelling either
			// leaves the document unencrypted, while an empty password that is confirmed is still
			// used.
			GetText frmGetText1 = new GetText("Choose user password", "Choose user password for limited rights, or click cancel to skip PDF encryption", "");
			if (frmGetText1.ShowDialog() == DialogResult.OK) {
				strUserPassword = frmGetText1.txt.Text;
				GetText frmGetText2 = new GetText("Choose owner password", "Choose owner password for full rights, or click cancel to skip PDF encryption", "");
				if (frmGetText2.ShowDialog() == DialogResult.OK) {
					strOwnerPassword = frmGetText2.txt.Text;
					objPdfDocument.SecurityManager = new O2S.Components.PDF4NET.Security.PDFSecurityManager();
					objPdfDocument.SecurityManager.KeySize = O2S.Components.PDF4NET.Security.EncryptionKeySize.Key128Bits;
					// PDF passwords are Latin-1 (ISO-8859-1) bytes, as a reader takes them.
					objPdfDocument.SecurityManager.UserPassword = System.Text.Encoding.GetEncoding("iso-8859-1").GetBytes(strUserPassword);
					objPdfDocument.SecurityManager.OwnerPassword = System.Text.Encoding.GetEncoding("iso-8859-1").GetBytes(strOwnerPassword);
					//allows printing and accessibility extraction only
					objPdfDocument.SecurityManager.AllowPrint = true;
					objPdfDocument.SecurityManager.FullQualityPrint = true;
					objPdfDocument.SecurityManager.AllowModifyDocument = false;
					objPdfDocument.SecurityManager.AllowExtractContent = false;
					objPdfDocument.SecurityManager.AllowInteractiveEdit = false;
					objPdfDocument.SecurityManager.AllowFormsFill = false;
					objPdfDocument.SecurityManager.AllowAccessibilityExtractContent = true;
					objPdfDocument.SecurityManager.AllowAssembleDocument = false;
				}
			}

			// An empty string from GetPDFOpenFile means no template. Otherwise the chosen PDF
			// becomes the template over 612 by 792 points, which is 8.5 by 11 inches at 72 points
			// per inch.
			string sFilename = GetPDFOpenFile("Select page template or cancel to skip");
			if (sFilename != "") {
				O2S.Components.PDF4NET.PDFPageTemplate objPageTemplate = new O2S.Components.PDF4NET.PDFPageTemplate(sFilename, 0, 0F, 0F, 612F, 792F);
				objPdfDocument.PageTemplate = objPageTemplate;
			}

			//Add a new page to the PDFDocument
			O2S.Components.PDF4NET.PDFPage objPdfPage = objPdfDocument.AddPage();

			//Create a font using Helvetica and a 12 point size
			O2S.Components.PDF4NET.Graphics.PDFFont Font =
				new O2S.Components.PDF4NET.Graphics.PDFFont(
					O2S.Components.PDF4NET.Graphics.FontFace.Helvetica, 12F);

			//Create a brush using a solid color
			O2S.Components.PDF4NET.Graphics.PDFBrush objBrush = new O2S.Components.PDF4NET.Graphics.PDFBrush(new O2S.Components.PDF4NET.Graphics.PDFColor());

			//Use Inches as the logical coordinate system (as opposed to the default
			//of Points (72 per inch)
			objPdfPage.LogicalUnit = new O2S.Components.PDF4NET.PDFInchLogicalUnit();

			// With inch units set above, the image starts 0.25 inch from the top-left corner and
			// is given an 8-inch width. The zero height together with AdjustBoth leaves the height
			// to the library's aspect-ratio handling.
			objPdfPage.Canvas.DrawImage(img, 0.25F, 0.25F, 8F, 0F, 0F, O2S.Components.PDF4NET.Graphics.Shapes.KeepAspectRatio.AdjustBoth, 100L);

			SaveFileDialog saveFileDialog1 = new System.Windows.Forms.SaveFileDialog();

			saveFileDialog1.Filter = "PDF files|*.pdf";
			saveFileDialog1.DefaultExt = ".pdf";
			saveFileDialog1.Title = "Save PDF File";
			saveFileDialog1.AddExtension = true;
			saveFileDialog1.ShowHelp = false;

			// Nothing is written until SaveToFile, so cancelling here discards the document and
			// leaves sCurrentFile unchanged.
			if (saveFileDialog1.ShowDialog() == DialogResult.OK) {
				objPdfDocument.SaveToFile(saveFileDialog1.FileName);
				// sCurrentFile is shared with the other exports and prefills the open dialog in
				// PDFImages. Process.Start then opens the saved file with the program the system
				// associates with it.
				sCurrentFile = saveFileDialog1.FileName;
				System.Diagnostics.Process.Start(saveFileDialog1.FileName);
			}
		}
		/// <summary>
		/// Same flow as PDFImage, but the image is a file chosen on disk, and every later step runs
		/// only if that first dialog returns OK.
		/// </summary>
		private void PDFImages()
		{

			OpenFileDialog OpenFileDialog1;
			OpenFileDialog1 = new OpenFileDialog();

			OpenFileDialog1.Filter = "Image files|*.jpg;*.jpeg;*.gif;*.bmp;*.png;*.emf";
			OpenFileDialog1.DefaultExt = ".jpg";
			OpenFileDialog1.Title = "Add Image File";
			OpenFileDialog1.AddExtension = true;
			OpenFileDialog1.ShowHelp = false;
			// Prefilled with sCurrentFile, which the exports in this class set to the path of the
			// PDF they last saved.
			OpenFileDialog1.FileName = sCurrentFile;

			if (OpenFileDialog1.ShowDialog() == DialogResult.OK) {

				O2S.Components.PDF4NET.PDFDocument objPdfDocument = new O2S.Components.PDF4NET.PDFDocument();
				string strUserPassword = "";
				string strOwnerPassword = "";
				GetText frmGetText1 = new GetText("Choose user password", "Choose user password for limited rights, or click cancel to skip PDF encryption", "");
				if (frmGetText1.ShowDialog() == DialogResult.OK) {
					strUserPassword = frmGetText1.txt.Text;
					GetText frmGetText2 = new GetText("Choose owner password", "Choose owner password for full rights, or click cancel to skip PDF encryption", "");
					if (frmGetText2.ShowDialog() == DialogResult.OK) {
						strOwnerPassword = frmGetText2.txt.Text;
						objPdfDocument.SecurityManager = new O2S.Components.PDF4NET.Security.PDFSecurityManager();
						objPdfDocument.SecurityManager.KeySize = O2S.Components.PDF4NET.Security.EncryptionKeySize.Key128Bits;
						objPdfDocument.SecurityManager.UserPassword = System.Text.Encoding.GetEncoding("iso-8859-1").GetBytes(strUserPassword);
						objPdfDocument.SecurityManager.OwnerPassword = System.Text.Encoding.GetEncoding("iso-8859-1").GetBytes(strOwnerPassword);
						//allows printing and accessibility extraction only
						objPdfDocument.SecurityManager.AllowPrint = true;
						objPdfDocument.SecurityManager.FullQualityPrint = true;
						objPdfDocument.SecurityManager.AllowModifyDocument = false;
						objPdfDocument.SecurityManager.AllowExtractContent = false;
						objPdfDocument.SecurityManager.AllowInteractiveEdit = false;
						objPdfDocument.SecurityManager.AllowFormsFill = false;
						objPdfDocument.SecurityManager.AllowAccessibilityExtractContent = true;
						objPdfDocument.SecurityManager.AllowAssembleDocument = false;
					}
				}

				string sFilename = GetPDFOpenFile("Select page template or cancel to skip");
				if (sFilename != "") {
					O2S.Components.PDF4NET.PDFPageTemplate objPageTemplate = new O2S.Components.PDF4NET.PDFPageTemplate(sFilename, 0, 0F, 0F, 612F, 792F);
					objPdfDocument.PageTemplate = objPageTemplate;
				}

				//Add a new page to the PDFDocument
				O2S.Components.PDF4NET.PDFPage objPdfPage = objPdfDocument.AddPage();

				//Create a font using Helvetica and a 12 point size
				O2S.Components.PDF4NET.Graphics.PDFFont Font =
					new O2S.Components.PDF4NET.Graphics.PDFFont(
						O2S.Components.PDF4NET.Graphics.FontFace.Helvetica, 12F);

				//Create a brush using a solid color
				O2S.Components.PDF4NET.Graphics.PDFBrush objBrush = new O2S.Components.PDF4NET.Graphics.PDFBrush(new O2S.Components.PDF4NET.Graphics.PDFColor());

				//Use Inches as the logical coordinate system (as opposed to the default
				//of Points (72 per inch)
				objPdfPage.LogicalUnit = new O2S.Components.PDF4NET.PDFInchLogicalUnit();

				// Draws straight from the chosen file path rather than from a loaded Image, with
				// the same placement as PDFImage.
				objPdfPage.Canvas.DrawImage(OpenFileDialog1.FileName, 0.25F, 0.25F, 8F, 0F, 0F, O2S.Components.PDF4NET.Graphics.Shapes.KeepAspectRatio.AdjustBoth);

				SaveFileDialog saveFileDialog1 = new System.Windows.Forms.SaveFileDialog();

				saveFileDialog1.Filter = "PDF files|*.pdf";
				saveFileDialog1.DefaultExt = ".pdf";
				saveFileDialog1.Title = "Save PDF File";
				saveFileDialog1.AddExtension = true;
				saveFileDialog1.ShowHelp = false;

				if (saveFileDialog1.ShowDialog() == DialogResult.OK) {
					objPdfDocument.SaveToFile(saveFileDialog1.FileName);
					sCurrentFile = saveFileDialog1.FileName;
					System.Diagnostics.Process.Start(saveFileDialog1.FileName);
				}

			}

		}
		/// <summary>
		/// Exports the active child's text as a PDF whose sections begin at lines that match
		/// entries of sOutline, with bookmarks nested by level. Nothing happens unless PDFWizard
		/// returns OK, and nothing is saved unless the save dialog returns OK too.
		/// </summary>
		private void PDF4NETSingleColumn(string sOutline)
		{
			O2S.Components.PDF4NET.PDFDocument objPdfDocument = new O2S.Components.PDF4NET.PDFDocument();

			O2S.Components.PDF4NET.PDFPage objPdfPage = null;

			O2S.Components.PDF4NET.Graphics.Fonts.TrueTypeFont objBodyFont = null;
			O2S.Components.PDF4NET.Graphics.Fonts.TrueTypeFont objHeadingFont = null;

			string sText = "";

			// Margins are in points; 30 stays when the wizard's margin type is neither Inches nor
			// Points.
			float leftmargin = 30;
			float topmargin = 30;
			float rightmargin = 30;
			float bottommargin = 30;
			float between_paragraph_space = 30;

			PDFWizard frmPDF = new PDFWizard();

			if (frmPDF.ShowDialog() == System.Windows.Forms.DialogResult.OK) {

				if (frmPDF.MarginType.Text == "Inches") {
					// Inches become points at 72 per inch, so 0.5 gives 36. InvariantCulture needs
					// a dot as decimal separator, and text that cannot be parsed throws
					// FormatException, which is not caught here.
					topmargin = 72 * Convert.ToSingle(frmPDF.tm.Text, System.Globalization.CultureInfo.InvariantCulture);
					leftmargin = 72 * Convert.ToSingle(frmPDF.lm.Text, System.Globalization.CultureInfo.InvariantCulture);
					rightmargin = 72 * Convert.ToSingle(frmPDF.rm.Text, System.Globalization.CultureInfo.InvariantCulture);
					bottommargin = 72 * Convert.ToSingle(frmPDF.bm.Text, System.Globalization.CultureInfo.InvariantCulture);
				}
				if (frmPDF.MarginType.Text == "Points") {
					topmargin = Convert.ToSingle(frmPDF.tm.Text, System.Globalization.CultureInfo.InvariantCulture);
					leftmargin = Convert.ToSingle(frmPDF.lm.Text, System.Globalization.CultureInfo.InvariantCulture);
					rightmargin = Convert.ToSingle(frmPDF.rm.Text, System.Globalization.CultureInfo.InvariantCulture);
					bottommargin = Convert.ToSingle(frmPDF.bm.Text, System.Globalization.CultureInfo.InvariantCulture);
				}

				string sUserPassword = frmPDF.suserpassword.Text;
				string sOwnerPassword = frmPDF.sownerpassword.Text;

				// Unlike the image exports, encryption needs both passwords non-empty; if either
				// is blank the document stays unencrypted.
				if (sUserPassword != "" && sOwnerPassword != "") {
					objPdfDocument.SecurityManager = new O2S.Components.PDF4NET.Security.PDFSecurityManager();
					objPdfDocument.SecurityManager.KeySize = O2S.Components.PDF4NET.Security.EncryptionKeySize.Key128Bits;
					objPdfDocument.SecurityManager.OwnerPassword = System.Text.Encoding.GetEncoding("iso-8859-1").GetBytes(sOwnerPassword);
					objPdfDocument.SecurityManager.UserPassword = System.Text.Encoding.GetEncoding("iso-8859-1").GetBytes(sUserPassword);
					//allows printing and accessibility extraction only
					objPdfDocument.SecurityManager.AllowPrint = true;
					objPdfDocument.SecurityManager.FullQualityPrint = true;
					objPdfDocument.SecurityManager.AllowModifyDocument = false;
					objPdfDocument.SecurityManager.AllowExtractContent = false;
					objPdfDocument.SecurityManager.AllowInteractiveEdit = false;
					objPdfDocument.SecurityManager.AllowFormsFill = false;
					objPdfDocument.SecurityManager.AllowAccessibilityExtractContent = true;
					objPdfDocument.SecurityManager.AllowAssembleDocument = false;

				}

				if (frmPDF.template.Text != "") {
					O2S.Components.PDF4NET.PDFPageTemplate objPageTemplate = new O2S.Components.PDF4NET.PDFPageTemplate(frmPDF.template.Text, 0, 0F, 0F, 612F, 792F);
					objPdfDocument.PageTemplate = objPageTemplate;
				}

				// The cover is an image file drawn on the first page at 8.5 inches wide from the
				// top-left corner. It therefore holds index 0 and shifts every later page by one.
				if (frmPDF.cover.Text != "") {
					O2S.Components.PDF4NET.PDFPage objCoverPage = objPdfDocument.AddPage();
					objCoverPage.LogicalUnit = new O2S.Components.PDF4NET.PDFInchLogicalUnit();
					objCoverPage.Canvas.DrawImage(frmPDF.cover.Text, 0, 0, 8.5F, 0F, 0F, O2S.Components.PDF4NET.Graphics.Shapes.KeepAspectRatio.AdjustBoth);
				}

				//Width of text
				float maxTextWidth = (612 - (leftmargin) - (rightmargin) - (between_paragraph_space)) / 2;
				O2S.Components.PDF4NET.Graphics.PDFBrush objBrush = new O2S.Components.PDF4NET.Graphics.PDFBrush(new O2S.Components.PDF4NET.Graphics.PDFColor(0, 0, 0));

				string sHeader = "";
				string sContent = "";

				O2S.Components.PDF4NET.Graphics.PDFFont Font1 = new O2S.Components.PDF4NET.Graphics.PDFFont(
					O2S.Components.PDF4NET.Graphics.FontFace.Helvetica, 20F);

				O2S.Components.PDF4NET.Graphics.PDFFont Font2 = new O2S.Components.PDF4NET.Graphics.PDFFont(
					O2S.Components.PDF4NET.Graphics.FontFace.Helvetica, 16F);
				Font2.Italic = true;

				O2S.Components.PDF4NET.Graphics.PDFFont Font3 = new O2S.Components.PDF4NET.Graphics.PDFFont(
					O2S.Components.PDF4NET.Graphics.FontFace.Helvetica, 12F);

				O2S.Components.PDF4NET.Graphics.PDFFont Font6 = new O2S.Components.PDF4NET.Graphics.PDFFont(
					O2S.Components.PDF4NET.Graphics.FontFace.Helvetica, 12F);

				O2S.Components.PDF4NET.Graphics.PDFFont Font7 = new O2S.Components.PDF4NET.Graphics.PDFFont(
					O2S.Components.PDF4NET.Graphics.FontFace.Helvetica, 12F);

				// The body and heading fonts come from the wizard's font pickers; the heading font
				// also draws the page numbers.
				objBodyFont = new O2S.Components.PDF4NET.Graphics.Fonts.TrueTypeFont(frmPDF.pagefont.Font, true, true);

				objHeadingFont = new O2S.Components.PDF4NET.Graphics.Fonts.TrueTypeFont(frmPDF.headerfont.Font, true, true);

				string sFilename = Path.GetDirectoryName(Application.ExecutablePath) + "\\temp.pdf";

				SaveFileDialog objSave = new System.Windows.Forms.SaveFileDialog();
				objSave.Filter = "PDF files|*.pdf";
				objSave.DefaultExt = ".pdf";
				objSave.Title = "Save PDF File";
				objSave.AddExtension = true;
				objSave.ShowHelp = false;

				if (objSave.ShowDialog() == DialogResult.OK) {

					sFilename = objSave.FileName;

					//Add Numbering
					O2S.Components.PDF4NET.PageNumberingRange objRange = new O2S.Components.PDF4NET.PageNumberingRange();

					// With a cover, numbering starts at page index 1 and shows 2 there, so the
					// cover counts as page 1 but carries no number; without a cover the first page
					// shows 1.
					objRange.NumberingStyle = O2S.Components.PDF4NET.NumberingStyle.DecimalArabicNumerals;
					objRange.StartPageNumber = 1;

					if (frmPDF.cover.Text != "") {
						objRange.StartPageNumber = 2;
						objRange.StartPageIndex = 1;
					}
					else {
						objRange.StartPageNumber = 1;
						objRange.StartPageIndex = 0;
					}

					objPdfDocument.AddNumberingRange(objRange);

					O2S.Components.PDF4NET.PageNumber objPageNumber = new O2S.Components.PDF4NET.PageNumber();
					objPageNumber.Font = objHeadingFont;
					objPageNumber.Brush = objBrush;
					objPageNumber.Align = O2S.Components.PDF4NET.Graphics.Shapes.TextAlign.MiddleCenter;
					objPageNumber.VerticalOffset = 10;

					objPdfDocument.PageNumber = objPageNumber;

					objPdfDocument.ViewerPreferences.DisplayMode = O2S.Components.PDF4NET.DisplayMode.UseOutlines;

					// n is the level of the current heading, and last_outline_level is the level
					// of the previous match (-1 before any). outline_id is the next free slot in
					// outlines. head_1, last_outline, head_2 and head_3 hold the slots that level
					// 1, 2, 3 and 4 headings attach to.
					int last_outline_level = -1;
					int n = -1;
					int outline_id = 0;
					int head_1 = 0;
					int head_2 = 0;
					int head_3 = 0;
					int last_outline = 0;

					O2S.Components.PDF4NET.Graphics.Shapes.PDFTextFormatOptions objTextOptions = new O2S.Components.PDF4NET.Graphics.Shapes.PDFTextFormatOptions();
					objTextOptions.Align = O2S.Components.PDF4NET.Graphics.Shapes.TextAlign.TopJustify;

					objTextOptions.ClipText = O2S.Components.PDF4NET.Graphics.Shapes.ClipText.ClipByWord;

					float dParagraphSpacing = 0;

					// Spacing passed to SingleColumn is 0 for Single, 20 for Double and 40 for
					// Triple; any other text keeps 0.
					switch (frmPDF.LineSpacing.Text) {
						case("Single"):
							dParagraphSpacing = 0;
							break;
						case("Double"):
							dParagraphSpacing = 20;
							break;
						case("Triple"):
							dParagraphSpacing = 40;
							break;
					}

					frmChild1 child;
					child = (frmChild1)this.ActiveMdiChild;
					// Without an active child no text is read, and only the empty final pass to
					// SingleColumn below runs.
					if (child != null) {

						sText = child.textForm1.GetText();

						Console.WriteLine(sText);

						// Splitting on \n alone leaves \r at the end of CRLF lines. Body lines
						// drop it below, and Int32.Parse accepts it as trailing white space in a
						// level field.
						string[] lines = sText.Split("\n".ToCharArray());

						// SPLIT BY LINE
						string[] header = sOutline.Split("\n".ToCharArray());
						// Each line can match each outline entry once, so every match has a slot.
						// outline_id also advances for line-break entries, so they use up slots too.
						O2S.Components.PDF4NET.PDFOutline[] outlines = new O2S.Components.PDF4NET.PDFOutline[lines.Length * header.Length];
						for (int c = 0 ; c < outlines.Length ; c++) {
							outlines[c] = null;
						}
						bool bFoundHeader = false;
						for (int z = 0; z < lines.Length; z++) {

							bFoundHeader = false;

							lines[z].Trim();

							for (int y = 0; y < header.Length; y++) {

								// The part before the bar is matched against the start of the
								// line. The part after it gives the bookmark level, or a line
								// break when it is only a carriage return.
								string[] fields = header[y].Split("|".ToCharArray());

								// The length check keeps Substring in range; prefixes of zero or
								// one character never match.
								if (lines[z].Length >= fields[0].Length) {

									if (fields[0].Length > 1 && lines[z].Substring(0, fields[0].Length) == fields[0]) {

										// A line-break entry adds <br/> but leaves bFoundHeader
										// false, so the line itself is still appended as content
										// below, and n keeps its previous value.
										if (fields[1] == "\r") {
											sContent += "<br/>";
										}
										else {

											//Content Column Pages
											if (objPdfPage == null) {
												// Only the first heading finds no page. That page
												// takes the text gathered before any heading, often
												// none, and is removed after the loop.
												objPdfPage = objPdfDocument.AddPage();
											}

											// Flushes the previous section: sHeader and sContent
											// still hold the last heading and its text, drawn onto
											// the page created when that heading was found.
											SingleColumn(objPdfDocument, sContent, sHeader, 1.0F, objPdfPage, objBodyFont, objHeadingFont, leftmargin, topmargin, rightmargin, bottommargin, 30.0F, dParagraphSpacing);
												
											sContent = "";
											// The new section title has {A}, {B} and {C} removed;
											// any other marker stays.
											sHeader = lines[z].Replace("{A}", "").Replace("{B}", "").Replace("{C}", "");
											bFoundHeader = true;

											n = (int)System.Int32.Parse(fields[1]);

											// Each heading starts a new page, and its bookmark
											// below targets this page, the last in the document at
											// this point.
											objPdfPage = objPdfDocument.AddPage();

											if (n == 0) { // Any outline

												// Level 0 bookmarks are always top level, titled
												// from the raw line with only {A} removed, and
												// become the parent of later level 1 headings.
												objPdfDocument.Outlines.Add(lines[z].ToString().Replace("{A}", "").Trim(), new O2S.Components.PDF4NET.Graphics.PDFColor(Color.Black), true, O2S.Components.PDF4NET.OutlineDisplay.Down, objPdfDocument.Pages[objPdfDocument.Pages.Count - 1], 0);
												outlines[outline_id] = objPdfDocument.Outlines[objPdfDocument.Outlines.Count - 1];
												head_1 = outline_id;

											}
											else if (n == 1) { // H1
												string headerText = lines[z];

												// Slot head_1 starts at 0 and stays empty until a
												// bookmark is stored there. So a level 1 heading
												// before any level 0 heading becomes top level and
												// is used as head_1 from then on.
												if (outlines[head_1] == null) {
													objPdfDocument.Outlines.Add(sHeader.Trim(), new O2S.Components.PDF4NET.Graphics.PDFColor(Color.Black), true, O2S.Components.PDF4NET.OutlineDisplay.Down, objPdfDocument.Pages[objPdfDocument.Pages.Count - 1], 0);
													outlines[outline_id] = objPdfDocument.Outlines[objPdfDocument.Outlines.Count - 1];
													head_1 = outline_id;
												}
												else {
													outlines[outline_id] = outlines[head_1].Outlines.Add(sHeader.Trim(), new O2S.Components.PDF4NET.Graphics.PDFColor(Color.Black), true, O2S.Components.PDF4NET.OutlineDisplay.Down, objPdfDocument.Pages[objPdfDocument.Pages.Count - 1], 0);
												}
												// Worked case: entries {A}|1 and {B}|2 with lines
												// {A}Intro and then {B}Scope. Intro is the first
												// match, so neither branch here runs, but
												// last_outline is already 0, its slot. Scope then
												// nests under Intro in slot 1, and head_2 becomes 1
												// because the previous level was 1.
												if (last_outline_level == 0 && n > last_outline_level) {
													last_outline = outline_id;
												}

												// A level 1 heading after one of the same or a
												// deeper level also becomes the parent for level 2.
												// After level 0 the branch above does this.
												if (last_outline_level >= n) {
													last_outline = outline_id;
												}

											}

											else if (n == 2) { // H2

												string headerText = lines[z];

												// Without an earlier level-0 or level-1 heading,
												// outlines[last_outline] is empty and the heading is
												// a top-level bookmark; level 3 and 4 do the same.
												outlines[outline_id] = (outlines[last_outline] == null ? objPdfDocument.Outlines : outlines[last_outline].Outlines).Add(sHeader.Trim(), new O2S.Components.PDF4NET.Graphics.PDFColor(Color.Black), true, O2S.Components.PDF4NET.OutlineDisplay.Down, objPdfDocument.Pages[objPdfDocument.Pages.Count - 1], 0);

												// head_2, the parent of level 3 headings, moves here
												// only when the previous match was level 1 or level
												// 2 and deeper. After a level 0 heading it keeps its
												// old slot.
												if (last_outline_level == 1 && n > last_outline_level) {
													head_2 = outline_id;
												}

												if (last_outline_level >= n) {
													head_2 = outline_id;
												}

											}

											else if (n == 3) { // H3

												string headerText = lines[z];

												// Level 3 titles come from the raw line with only
												// {C} removed; level 4 below removes only {D}.
												outlines[outline_id] = (outlines[head_2] == null ? objPdfDocument.Outlines : outlines[head_2].Outlines).Add(lines[z].Replace("{C}", "").Trim(), new O2S.Components.PDF4NET.Graphics.PDFColor(Color.Black), true, O2S.Components.PDF4NET.OutlineDisplay.Down, objPdfDocument.Pages[objPdfDocument.Pages.Count - 1], 0);

												// Same rule one level down: head_3 takes this slot
												// after a level 2, 3 or 4 match.
												if (last_outline_level == 2 && n > last_outline_level) {
													head_3 = outline_id;
												}

												if (last_outline_level >= n) {
													head_3 = outline_id;
												}

											}

											else if (n == 4) { // H4

												string headerText = lines[z];

												// Level 4 headings nest under head_3 and update no
												// parent slot.
												outlines[outline_id] = (outlines[head_3] == null ? objPdfDocument.Outlines : outlines[head_3].Outlines).Add(lines[z].Replace("{D}", "").Trim(), new O2S.Components.PDF4NET.Graphics.PDFColor(Color.Black), true, O2S.Components.PDF4NET.OutlineDisplay.Down, objPdfDocument.Pages[objPdfDocument.Pages.Count - 1], 0);

											}

										}

										outline_id = outline_id + 1;
										// Also runs for a line-break entry, where n still holds
										// the previous heading's level.
										last_outline_level = n;

									}

								}

							}

							if (!bFoundHeader) {
								// Body lines lose their carriage return and end in <br/>, so
								// SingleColumn receives line breaks as markup.
								sContent = sContent + lines[z].Replace(Convert.ToString((char)13), "") + "<br/>";
							}

						}

					}
			
					// Text with no heading has no page yet, so it gets one here.
					bool bNoHeading = objPdfPage == null;
					if (bNoHeading) objPdfPage = objPdfDocument.AddPage();

					// Flushes the last section, or, when no heading was found, the whole text
					// under an empty header.
					SingleColumn(objPdfDocument, sContent, sHeader, 1.0F, objPdfPage, objBodyFont, objHeadingFont, leftmargin, topmargin, rightmargin, bottommargin, 30.0F, dParagraphSpacing);

					if (bNoHeading) {
						// That page holds the whole text and is kept.
					} else if (frmPDF.cover.Text != "") {
						// Removes the page made for the text before the first heading: index 1
						// after a cover, or index 0 without one. Whatever was drawn on that page
						// is not saved.
						objPdfDocument.Pages.RemoveAt(1);
					} else {
						objPdfDocument.Pages.RemoveAt(0);
					}

					sContent = "";
					sHeader = "";

					try {
						// Save and launch failures are swallowed; sCurrentFile changes only when
						// SaveToFile returns without throwing.
						objPdfDocument.SaveToFile(sFilename);
						sCurrentFile = sFilename;
						System.Diagnostics.Process.Start(sFilename);
					} catch {
					}
				}

			}

		}
	}
}
