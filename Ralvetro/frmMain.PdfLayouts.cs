/*
 * Builds a bookmarked PDF from the active editor child's text, and also holds the related menu
 * handlers. PDF4NET first gathers optional passwords, a page template, two fonts and a save path.
 * It then walks the text line by line against "prefix|level" outline entries read by
 * menuPDF_Activate. Each matched heading flushes the text gathered since the previous heading
 * through MultiColumn, opens a new page and adds a bookmark under the latest heading one level up.
 * MultiColumn pages HTML text into two columns, each split into two boxes at a random height,
 * while the SingleColumn methods place one column plus an optional <AIT> image.
 */
using System;
using System.IO;
using System.Drawing;
using System.Text.RegularExpressions;
using Bitmap = System.Drawing.Bitmap;
using Color = System.Drawing.Color;
using Graphics = System.Drawing.Graphics;
using SizeF = System.Drawing.SizeF;
using SystemColors = System.Drawing.SystemColors;
using Image = System.Drawing.Image;

using System.Collections.Generic;
using Microsoft.Win32;

using Keyoti.RapidSpell;

using TD.SandBar;

using DiagramControl;
using O2S.Components.PDF4NET;
using Match = System.Text.RegularExpressions.Match;

using System.Windows.Forms;



namespace Ralvetro
{
	public partial class frmMain : System.Windows.Forms.Form
	{
		/// <summary>
		/// sOutline holds one entry per line: a prefix, a '|' and then a heading level from 0 to 4,
		/// or nothing for a line-break entry. Every dialog runs before any page is made, and
		/// nothing is built or written unless the save dialog returns OK.
		/// </summary>
		private void PDF4NET(string sOutline)
		{
			string sLongText = "";
			float leftMargin = 30, topMargin = 30, rightMargin = 30, bottomMargin = 30, columnSpace = 30;
			// With 30-unit margins and gutter this is (612 - 90) / 2 = 261 per column, the same
			// width MultiColumn works out for itself.
			float columnwidth = (612 - leftMargin - rightMargin - columnSpace) / 2;
			O2S.Components.PDF4NET.Graphics.PDFBrush textbrush = new O2S.Components.PDF4NET.Graphics.PDFBrush(new O2S.Components.PDF4NET.Graphics.PDFColor(0, 0, 0));
			string sHtml = "", sHead = "";
			PDFDocument doc = new PDFDocument();

			O2S.Components.PDF4NET.PDFPage FirstPage = null;
			O2S.Components.PDF4NET.Graphics.Fonts.TrueTypeFont ttHTFont = null;
			O2S.Components.PDF4NET.Graphics.Fonts.TrueTypeFont ttFontBold = null;

			string sUserPassword = "";
			string sOwnerPassword = "";

			// Encryption needs both dialogs to return OK. Cancelling the first skips the second,
			// and cancelling the second leaves the document unencrypted even when a user password
			// was typed.
			GetText dlg = new GetText("Choose user password", "Choose user password for limited rights, or click cancel to skip PDF encryption", "");

			if (dlg.ShowDialog() == DialogResult.OK)
			{
				sUserPassword = dlg.txt.Text;

				GetText dlg1 = new GetText("Choose owner password", "Choose owner password for full rights, or click cancel to skip PDF encryption", "");

				if (dlg1.ShowDialog() == DialogResult.OK)
				{
					sOwnerPassword = dlg1.txt.Text;
					// 128-bit encryption that allows full-quality printing and accessibility
					// extraction but denies editing, content copying, form filling and page
					// assembly.
					doc.SecurityManager = new O2S.Components.PDF4NET.Security.PDFSecurityManager();
					doc.SecurityManager.KeySize = O2S.Components.PDF4NET.Security.EncryptionKeySize.Key128Bit;
					// PDF passwords are Latin-1 (ISO-8859-1) bytes, as a reader takes them.
					doc.SecurityManager.UserPassword = System.Text.Encoding.GetEncoding("iso-8859-1").GetBytes(sUserPassword);
					doc.SecurityManager.OwnerPassword = System.Text.Encoding.GetEncoding("iso-8859-1").GetBytes(sOwnerPassword);
					doc.SecurityManager.AllowPrint = true;
					doc.SecurityManager.FullQualityPrint = true;
					doc.SecurityManager.AllowModifyDocument = false;
					doc.SecurityManager.AllowExtractContent = false;
					doc.SecurityManager.AllowInteractiveEdit = false;
					doc.SecurityManager.AllowFormsFill = false;
					doc.SecurityManager.AllowAccessibilityExtractContent = true;
					doc.SecurityManager.AllowAssembleDocument = false;
				}
			}

			// An empty path from the picker skips the template.
			string file = GetPDFOpenFile("Select page template or cancel to skip");

			if (file != "")
			{
				PDFPageTemplate template = new PDFPageTemplate(file, 0,0,0,612,792);
                              
				doc.PageTemplate = template;//Applies the provided template to this document.
			}

			O2S.Components.PDF4NET.Graphics.PDFFont ttfPDFFontTest = new O2S.Components.PDF4NET.Graphics.PDFFont(O2S.Components.PDF4NET.Graphics.FontFace.TimesNewRoman, 20);
			O2S.Components.PDF4NET.Graphics.PDFFont ttfTHeader = new O2S.Components.PDF4NET.Graphics.PDFFont(O2S.Components.PDF4NET.Graphics.FontFace.TimesNewRoman, 16);
			O2S.Components.PDF4NET.Graphics.PDFFont ttfTHeader1 = new O2S.Components.PDF4NET.Graphics.PDFFont(O2S.Components.PDF4NET.Graphics.FontFace.TimesNewRoman, 12);
			O2S.Components.PDF4NET.Graphics.PDFFont ttfTHeader2 = new O2S.Components.PDF4NET.Graphics.PDFFont(O2S.Components.PDF4NET.Graphics.FontFace.TimesNewRoman, 12);
			O2S.Components.PDF4NET.Graphics.PDFFont ttfTHeader3 = new O2S.Components.PDF4NET.Graphics.PDFFont(O2S.Components.PDF4NET.Graphics.FontFace.TimesNewRoman, 12);
			ttfTHeader.Italic = true;

			// These options are set once on the shared FontChooser and hold for both font dialogs
			// below.
			FontChooser.AllowScriptChange = true;
			FontChooser.AllowSimulations = true;
			FontChooser.AllowVectorFonts = true;
			FontChooser.AllowVerticalFonts = true;
			FontChooser.ScriptsOnly = true;
			FontChooser.ShowColor = true;
			FontChooser.ShowEffects = true;
			FontChooser.ShowHelp = false;

			try
			{
				// The first font dialog picks the body font and the second picks the heading and
				// page-number font. Cancelling keeps the dialog's current font. A conversion
				// failure leaves that font null, and it is passed on as null.
				FontChooser.ShowDialog();
				{
					System.Drawing.Font drawFont = FontChooser.Font;
					ttHTFont = new O2S.Components.PDF4NET.Graphics.Fonts.TrueTypeFont(drawFont, true, true);
				}
			}
			catch
			{
			}

			try
			{
				FontChooser.ShowDialog();
				{
					System.Drawing.Font drawFont = FontChooser.Font;
					ttFontBold = new O2S.Components.PDF4NET.Graphics.Fonts.TrueTypeFont(drawFont, true, true);
				}
			}
			catch
			{
			}

			{
				string sTempFile = System.Windows.Forms.Application.ExecutablePath;

				sTempFile = System.IO.Path.GetDirectoryName(sTempFile) + "\\temp.pdf";

				System.Windows.Forms.SaveFileDialog SaveFileDialog1 = new System.Windows.Forms.SaveFileDialog();
				SaveFileDialog1.Filter = "PDF files|*.pdf";
				SaveFileDialog1.DefaultExt = ".pdf";
				SaveFileDialog1.Title = "Save PDF File";
				SaveFileDialog1.AddExtension = true;
				SaveFileDialog1.ShowHelp = false;

				// Cancelling the save dialog ends the method with no page built and nothing saved.
				if (SaveFileDialog1.ShowDialog() == DialogResult.OK)
				{
					sTempFile = SaveFileDialog1.FileName;

					// A single numeric range starting at 1 is registered, so the stamped page
					// numbers count up from 1.
					O2S.Components.PDF4NET.PageNumberingRange numberingRange = new O2S.Components.PDF4NET.PageNumberingRange();
					numberingRange.NumberingStyle = O2S.Components.PDF4NET.NumberingStyle.Numeric;
					numberingRange.StartPageNumber = (int)1;
					doc.AddNumberingRange(numberingRange);

					// Page numbers use the second chosen font, are drawn in black at the bottom
					// center with a vertical offset of 10, and take a null font as it is when that
					// font failed to convert.
					O2S.Components.PDF4NET.PageNumber pageNumber = new O2S.Components.PDF4NET.PageNumber();
					pageNumber.Font = ttFontBold;
					pageNumber.Brush = textbrush;

					pageNumber.Align = O2S.Components.PDF4NET.Graphics.Shapes.TextAlign.Bottom | O2S.Components.PDF4NET.Graphics.Shapes.TextAlign.Center;
					pageNumber.VerticalOffset = 10f;
					doc.PageNumber = pageNumber;

					// UseOutlines asks the viewer to open with the bookmark panel shown.
					doc.ViewerPreferences.DisplayMode = O2S.Components.PDF4NET.DisplayMode.UseOutlines;

					// nPreviousLevel is the level of the last matched entry (-1 before any match),
					// and nIndex is the level of the current heading; together they decide which
					// parent slot gets refreshed.
					int nPreviousLevel = -1;
					int nIndex = -1;

					/* brute force handling of up to 5 outline levels */

					int m0 = 0;
					// m0 is the next free slot in o. m1 to m4 hold the slot of the current parent
					// for levels 1 to 4: the last chapter, section, sub-section and unit.
					int m1 = 0;
					int m2 = 0;
					int m3 = 0;
					int m4 = 0;

					O2S.Components.PDF4NET.Graphics.Shapes.PDFTextFormatOptions textOptions = new O2S.Components.PDF4NET.Graphics.Shapes.PDFTextFormatOptions();
					textOptions.Align = O2S.Components.PDF4NET.Graphics.Shapes.TextAlign.Top | O2S.Components.PDF4NET.Graphics.Shapes.TextAlign.Left | O2S.Components.PDF4NET.Graphics.Shapes.TextAlign.Justify;
					textOptions.ClipText = O2S.Components.PDF4NET.Graphics.Shapes.ClipText.ClipDirty;

					// Without an active child no text is read, and the final MultiColumn call
					// below still runs with empty HTML and a null page.
					frmChild1 frm = (frmChild1)this.ActiveMdiChild;

					if (frm != null)
					{
						sLongText = frm.textForm1.GetText();

						System.Console.WriteLine(sLongText);

						string[] lineArray;
						string[] lines;

						// Splitting on '\n' leaves the '\r' of Windows line ends on both text
						// lines and outline entries. That is why a bare "\r" after the '|' marks a
						// break entry, and int.Parse still accepts "0\r" because it allows
						// trailing whitespace.
						lineArray = sLongText.Split('\n');
						lines = sOutline.Split('\n');
						//now lines[i] contains one line

						char[] delimit = { '|' };
						string[] splits;

						// Each text line can match each outline entry once, so o has a slot for every
						// possible match.
						O2S.Components.PDF4NET.PDFOutline[] o = new O2S.Components.PDF4NET.PDFOutline[lineArray.Length * lines.Length];

						// Slots stay null until a heading fills them, which the parent lookups
						// below test for.
						for (int k = 0; k < o.Length; k++)
						{
							o[k] = null;
						}

						bool bbook = false;

						// Both loops take every element, the text after the last newline too;
						// an empty outline element matches nothing.
						for (int i = 0; i < lineArray.Length; i++)
						{
							// bbook records whether this text line produced a heading; heading
							// lines go to the running head instead of the body.
							bbook = false;
							lineArray[i].Trim();

							for (int j = 0; j < lines.Length; j++)
							{
								string sline = lines[j];

								delimit[0] = '|';
								// splits[0] is the prefix to look for and splits[1] the level, so
								// any entry whose prefix has two or more characters must contain a
								// '|'.
								splits = sline.Split(delimit);

								// Prefixes of one character or none never match. Example: entry
								// "Chapter|0\r" matches "Chapter 2 Tools\r" because its first
								// seven characters equal "Chapter". The == test is ordinal and
								// case-sensitive, and a line matching several entries runs this
								// branch once for each.
								if (lineArray[i].Length >= splits[0].Length && splits[0].Length > 1)
								{
									if (lineArray[i].Substring(0, splits[0].Length) == splits[0])
									{
										if (splits[1] == "\r")
										{
											// A break-entry match only appends a break; bbook
											// stays false, so the line itself is also added to the
											// body below.
											sHtml += "<br/>";
										}
										else
										{
											// The text gathered since the previous heading is
											// flushed onto the current page before the new
											// heading's page exists. On the first heading
											// FirstPage is created here, so text ahead of any
											// heading lands on a page of its own; layout errors
											// are swallowed.
											if (FirstPage == null)
											{
												FirstPage = doc.AddPage();
											}

											try
											{
												MultiColumn(doc, sHtml, sHead, 2, FirstPage, ttHTFont, ttFontBold); //Adds some text.
											}

											catch
											{
											}

											sHtml = "";
											// The heading text, with the {A}, {B} and {C} markers
											// removed, becomes the running head that MultiColumn
											// draws on every page of the body that follows.
											sHead = lineArray[i].Replace("{A}", "").Replace("{B}", "").Replace("{C}", "");
											bbook = true;

											// Each heading starts a fresh page, and the bookmark
											// added below targets the last page, which is this
											// one.
											nIndex = int.Parse(splits[1]);
											FirstPage = doc.AddPage();

											if (nIndex == 0)//chapter
											{
												// A chapter is a top-level bookmark, and its slot
												// becomes the parent for the sections that follow.
												// Trace for chapter, section, section, sub-section:
												// the chapter fills o[0] with m1 = 0. The first
												// section fills o[1] under o[0] and sets m2 = 1. The
												// second fills o[2] under o[0] and moves m2 to 2.
												// The sub-section fills o[3] under o[2] and sets m3
												// = 3.
												O2S.Components.PDF4NET.PDFOutline p = doc.Outlines.Add(lineArray[i].ToString().Trim(), new O2S.Components.PDF4NET.Graphics.PDFColor(System.Drawing.Color.Black), true, O2S.Components.PDF4NET.OutlineDisplay.FitPageToWindow, doc.Pages[doc.Pages.Count - 1], 0f);

												o[m0] = p;

												m1 = m0;
											}
											else if (nIndex == 1)//section
											{
												// A section is added under o[m1]. Before any chapter
												// o[m1] is null, and the section is a top-level
												// bookmark; the lower levels do the same.
												o[m0] = (o[m1] == null ? doc.Outlines : o[m1].Outlines).Add(lineArray[i].Trim(), new O2S.Components.PDF4NET.Graphics.PDFColor(System.Drawing.Color.Black), true, O2S.Components.PDF4NET.OutlineDisplay.FitPageToWindow, doc.Pages[doc.Pages.Count - 1], 0f);
												// After any earlier match this section becomes the
												// parent for later sub-sections; only when nothing
												// matched before (level -1) does m2 keep its value.
												if (nPreviousLevel == 0 && nIndex > nPreviousLevel)
												{
													m2 = m0;
												}

												if (nPreviousLevel >= nIndex)
												{
													m2 = m0;
												}
											}
											else if (nIndex == 2)//sub-section
											{
												// Sub-sections drop the {A} marker from their
												// bookmark text, units drop {B} and sub-units drop
												// {C}. Chapters and sections keep the line as it is
												// apart from trimming.
												o[m0] = (o[m2] == null ? doc.Outlines : o[m2].Outlines).Add(lineArray[i].Replace("{A}", "").Trim(), new O2S.Components.PDF4NET.Graphics.PDFColor(System.Drawing.Color.Black), true, O2S.Components.PDF4NET.OutlineDisplay.FitPageToWindow, doc.Pages[doc.Pages.Count - 1], 0f);

												if (nPreviousLevel == 1 && nIndex > nPreviousLevel)
												{
													m3 = m0;
												}

												if (nPreviousLevel >= nIndex)
												{
													m3 = m0;
												}
											}
											else if (nIndex == 3)//unit
											{
												// Units follow the same rule one level down,
												// refreshing m4 so sub-units nest under the latest
												// unit.
												o[m0] = (o[m3] == null ? doc.Outlines : o[m3].Outlines).Add(lineArray[i].Replace("{B}", "").Trim(), new O2S.Components.PDF4NET.Graphics.PDFColor(System.Drawing.Color.Black), true, O2S.Components.PDF4NET.OutlineDisplay.FitPageToWindow, doc.Pages[doc.Pages.Count - 1], 0f);

												if (nPreviousLevel == 2 && nIndex > nPreviousLevel)
												{
													m4 = m0;
												}

												if (nPreviousLevel >= nIndex)
												{
													m4 = m0;
												}
											}
											else if (nIndex == 4)//sub-unit
											{
												// Sub-units are the deepest level and never become
												// parents. A level outside 0 to 4 still gets its
												// page and uses up a slot, but gets no bookmark.
												o[m0] = (o[m4] == null ? doc.Outlines : o[m4].Outlines).Add(lineArray[i].Replace("{C}", "").Trim(), new O2S.Components.PDF4NET.Graphics.PDFColor(System.Drawing.Color.Black), true, O2S.Components.PDF4NET.OutlineDisplay.FitPageToWindow, doc.Pages[doc.Pages.Count - 1], 0f);
											}
										}

										// m0 counts every prefix match, including line-break
										// entries, and indexes o.
										m0++;
										// Break entries leave nIndex as it was, so after the first
										// heading they don't change nPreviousLevel.
										nPreviousLevel = nIndex;
									}
								}
							}

							if (!bbook)
							{
								// Body lines lose their '\r' and end with <br/>, so the HTML box
								// keeps the text's line breaks.
								sHtml = sHtml + lineArray[i].Replace("\r", "") + "<br/>";
							}
						}
					}

					try
					{
						// Flushes the text after the last heading onto that heading's page. With
						// no heading, FirstPage is null and MultiColumn adds a page itself.
						MultiColumn(doc, sHtml, sHead, 2, FirstPage, ttHTFont, ttFontBold); //Adds some text.
					}

					catch
					{ }

					sHtml = "";
					sHead = "";

					try
					{
						// Saving records the path in sCurrentFile and opens the PDF with the
						// shell's handler for the file type; any failure is dropped without
						// notice.
						doc.SaveToFile(sTempFile);
						sCurrentFile = sTempFile;
						System.Diagnostics.Process.Start(sTempFile);
					}
					catch
					{ }
				}
			}
		}

		/// <summary>
		/// Lays longText out as one justified HTML column between the margins, with sHead above it.
		/// If an &lt;AIT&gt;path&lt;/AIT&gt; block appears after the first character, the last such
		/// block is cut from the text and the image file it names is placed below the text. Only
		/// pdfPage is drawn on; no page is added.
		/// </summary>
		private void SingleColumn(PDFDocument pdfDoc, string longText, string sHead, float columnCount, O2S.Components.PDF4NET.PDFPage pdfPage, O2S.Components.PDF4NET.Graphics.Fonts.TrueTypeFont ttf, O2S.Components.PDF4NET.Graphics.Fonts.TrueTypeFont ttfheader, float leftMargin, float topMargin, float rightMargin, float bottomMargin, float columnSpace,float LineSpacing)
		{
			string sData = "";
			float columnwidth = 612 - leftMargin - rightMargin;
			float columnHeight = 792 - topMargin - bottomMargin;
			O2S.Components.PDF4NET.Graphics.Shapes.PDFTextFormatOptions textOptions = new O2S.Components.PDF4NET.Graphics.Shapes.PDFTextFormatOptions();
			textOptions.Align = O2S.Components.PDF4NET.Graphics.Shapes.TextAlign.Top | O2S.Components.PDF4NET.Graphics.Shapes.TextAlign.Left | O2S.Components.PDF4NET.Graphics.Shapes.TextAlign.Justify;
			textOptions.ClipText = O2S.Components.PDF4NET.Graphics.Shapes.ClipText.ClipDirty;
			textOptions.LineSpacing = LineSpacing;

			// A match at index 0 counts as no image, so a block at the very start of the text
			// stays in place. Example: for "Intro<AIT>pic.png</AIT>" the block starts at 5 and
			// "</AIT>" at 17, so the length is 17 + 6 - 5 = 18. That takes "<AIT>pic.png</AIT>"
			// and leaves sImage = "pic.png".
			if (longText.LastIndexOf("<AIT>") > 0)
			{
				string sImage = longText.Substring(longText.LastIndexOf("<AIT>"), longText.LastIndexOf("</AIT>") + 6 - longText.LastIndexOf("<AIT>")).Replace("<AIT>", "").Replace("</AIT>", "");
				// Every copy of that exact block is removed from the text to draw.
				sData = longText.Replace("<AIT>" + sImage + "</AIT>", "");

				{
					pdfPage.Canvas.DrawText(sHead, ttfheader, null, new O2S.Components.PDF4NET.Graphics.PDFBrush(new O2S.Components.PDF4NET.Graphics.PDFColor(0, 0, 0)), leftMargin - 10, topMargin, 0, O2S.Components.PDF4NET.Graphics.Shapes.TextAlign.Top | O2S.Components.PDF4NET.Graphics.Shapes.TextAlign.Left);
				}

				// Building the box as an object gives RequiredHeight, which sets the image's top
				// below the measured text.
				O2S.Components.PDF4NET.Graphics.Shapes.PDFHTMLTextBox box = new O2S.Components.PDF4NET.Graphics.Shapes.PDFHTMLTextBox(sData, (ttf), null, new O2S.Components.PDF4NET.Graphics.PDFBrush(new O2S.Components.PDF4NET.Graphics.PDFColor(0, 0, 0)), leftMargin, topMargin + 20, columnwidth, columnHeight, textOptions, 0);
				pdfPage.Canvas.Add(box);
				// The image takes the full column width and up to half the column height, with
				// AspectMatch keeping its proportions.
				O2S.Components.PDF4NET.Graphics.Shapes.PDFImage image = new O2S.Components.PDF4NET.Graphics.Shapes.PDFImage(sImage, leftMargin, box.RequiredHeight + topMargin, columnwidth, columnHeight * 0.5f, 0);
				image.KeepAspectRatio = O2S.Components.PDF4NET.Graphics.Shapes.KeepAspectRatio.AspectMatch;
				pdfPage.Canvas.Add(image);

				return;
			}

			sData = longText;

			pdfPage.Canvas.DrawText(sHead, ttfheader, null, new O2S.Components.PDF4NET.Graphics.PDFBrush(new O2S.Components.PDF4NET.Graphics.PDFColor(0, 0, 0)), leftMargin - 10, topMargin, 0, O2S.Components.PDF4NET.Graphics.Shapes.TextAlign.Top | O2S.Components.PDF4NET.Graphics.Shapes.TextAlign.Left);
			// Without an image block the whole text goes into one box starting 20 units below
			// topMargin, under the heading.
			pdfPage.Canvas.DrawHTMLTextBox(longText, (ttf), null, new O2S.Components.PDF4NET.Graphics.PDFBrush(new O2S.Components.PDF4NET.Graphics.PDFColor(0, 0, 0)), leftMargin, topMargin + 20, columnwidth, columnHeight, textOptions, 0);

			return;
		}

		/// <summary>
		/// Works like SingleColumn without line spacing, except that the image's top is fixed at
		/// half the column height instead of following the text's measured height.
		/// </summary>
		private void SingleColumnOld2(PDFDocument pdfDoc, string longText, string sHead, float columnCount, O2S.Components.PDF4NET.PDFPage pdfPage, O2S.Components.PDF4NET.Graphics.Fonts.TrueTypeFont ttf, O2S.Components.PDF4NET.Graphics.Fonts.TrueTypeFont ttfheader, float leftMargin, float topMargin, float rightMargin, float bottomMargin, float columnSpace)
		{
			string sData = "";
			float columnwidth = 612 - leftMargin - rightMargin;
			float columnHeight = 792 - topMargin - bottomMargin;
			O2S.Components.PDF4NET.Graphics.Shapes.PDFTextFormatOptions textOptions = new O2S.Components.PDF4NET.Graphics.Shapes.PDFTextFormatOptions();
			textOptions.Align = O2S.Components.PDF4NET.Graphics.Shapes.TextAlign.Top | O2S.Components.PDF4NET.Graphics.Shapes.TextAlign.Left | O2S.Components.PDF4NET.Graphics.Shapes.TextAlign.Justify;
			textOptions.ClipText = O2S.Components.PDF4NET.Graphics.Shapes.ClipText.ClipDirty;

			if (longText.LastIndexOf("<AIT>") > 0)
			{
				string sImage = longText.Substring(longText.LastIndexOf("<AIT>"), longText.LastIndexOf("</AIT>") + 6 - longText.LastIndexOf("<AIT>")).Replace("<AIT>", "").Replace("</AIT>", "");
				sData = longText.Replace("<AIT>" + sImage + "</AIT>", "");

				{
					pdfPage.Canvas.DrawText(sHead, ttfheader, null, new O2S.Components.PDF4NET.Graphics.PDFBrush(new O2S.Components.PDF4NET.Graphics.PDFColor(0, 0, 0)), topMargin, leftMargin - 10, 0, O2S.Components.PDF4NET.Graphics.Shapes.TextAlign.Top | O2S.Components.PDF4NET.Graphics.Shapes.TextAlign.Left);
				}

				pdfPage.Canvas.DrawHTMLTextBox(sData, ttf, null, new O2S.Components.PDF4NET.Graphics.PDFBrush(new O2S.Components.PDF4NET.Graphics.PDFColor(0, 0, 0)), leftMargin, topMargin + 20, columnwidth, columnHeight, textOptions, 0);
				O2S.Components.PDF4NET.Graphics.Shapes.PDFImage image = new O2S.Components.PDF4NET.Graphics.Shapes.PDFImage(sImage, leftMargin, columnHeight * 0.5f, columnwidth, columnHeight * 0.5f, 0);
				image.KeepAspectRatio = O2S.Components.PDF4NET.Graphics.Shapes.KeepAspectRatio.AspectMatch;
				pdfPage.Canvas.Add(image);

				return;
			}

			sData = longText;

			pdfPage.Canvas.DrawText(sHead, ttfheader, null, new O2S.Components.PDF4NET.Graphics.PDFBrush(new O2S.Components.PDF4NET.Graphics.PDFColor(0, 0, 0)), topMargin, leftMargin - 10, 0, O2S.Components.PDF4NET.Graphics.Shapes.TextAlign.Top | O2S.Components.PDF4NET.Graphics.Shapes.TextAlign.Left);
			pdfPage.Canvas.DrawHTMLTextBox(longText, ttf, null, new O2S.Components.PDF4NET.Graphics.PDFBrush(new O2S.Components.PDF4NET.Graphics.PDFColor(0, 0, 0)), leftMargin, topMargin + 20, columnwidth, columnHeight, textOptions, 0);

			return;
		}

		/// <summary>
		/// Pages longText into columnCount columns, starting on pdfPage or a new page and adding a
		/// page each time every column is full. When an &lt;AIT&gt; block appears after the first
		/// character, it is cut from the text and the column is split around a 300-unit image: text
		/// above, then the image, then text below.
		/// </summary>
		private void SingleColumnOld(PDFDocument pdfDoc, string longText, string sHead, float columnCount, O2S.Components.PDF4NET.PDFPage pdfPage, O2S.Components.PDF4NET.Graphics.Fonts.TrueTypeFont ttf, O2S.Components.PDF4NET.Graphics.Fonts.TrueTypeFont ttfheader, float leftMargin, float topMargin, float rightMargin, float bottomMargin, float columnSpace)
		{
			bool bSpecial = false;
			string sLeftText = longText;
			O2S.Components.PDF4NET.Graphics.Shapes.PDFImage image = null;
			float columnwidth = 612 - leftMargin - rightMargin - columnSpace;
			float columnHeight = 792 - topMargin - bottomMargin;
			O2S.Components.PDF4NET.Graphics.PDFBrush textbrush = new O2S.Components.PDF4NET.Graphics.PDFBrush(new O2S.Components.PDF4NET.Graphics.PDFColor(0, 0, 0));

			O2S.Components.PDF4NET.PDFPage p = null;

			O2S.Components.PDF4NET.Graphics.PDFFont ttfTHeader1 = new O2S.Components.PDF4NET.Graphics.PDFFont(O2S.Components.PDF4NET.Graphics.FontFace.TimesNewRoman, 12);

			O2S.Components.PDF4NET.Graphics.PDFFont ttfPDFFontTest = new O2S.Components.PDF4NET.Graphics.PDFFont(O2S.Components.PDF4NET.Graphics.FontFace.TimesNewRoman, 20);
			ttfPDFFontTest.Bold = true;

			O2S.Components.PDF4NET.Graphics.Shapes.PDFTextFormatOptions textOptions = new O2S.Components.PDF4NET.Graphics.Shapes.PDFTextFormatOptions();
			textOptions.Align = O2S.Components.PDF4NET.Graphics.Shapes.TextAlign.Top | O2S.Components.PDF4NET.Graphics.Shapes.TextAlign.Left | O2S.Components.PDF4NET.Graphics.Shapes.TextAlign.Justify;
			textOptions.ClipText = O2S.Components.PDF4NET.Graphics.Shapes.ClipText.ClipDirty;

			int charactersOnPage;
			bool maxTextSentToPDF = false;
			int nChars = 0;

			while (!maxTextSentToPDF)
			{
				float leftpos = leftMargin;

				// The first pass reuses pdfPage, or a new page when it is null; every later pass
				// of the loop follows a page whose columns are all full and adds a page.
				if (nChars == 0)
				{
					p = pdfPage;

					if (p == null)
					{
						p = pdfDoc.AddPage();
					}
				}
				else
				{
					p = pdfDoc.AddPage();
				}

				if (sHead != "")
				{
					p.Canvas.DrawText(sHead, ttfheader, null, textbrush, 10, 10, 0, O2S.Components.PDF4NET.Graphics.Shapes.TextAlign.Top | O2S.Components.PDF4NET.Graphics.Shapes.TextAlign.Left);
				}

				Random randomNumber = new Random();

				//draw one column
				for (int i = 0; i < columnCount; i++)
				{
					randomNumber.Next(5);

					float fSpare = 0;

					float columnBottom = columnHeight - topMargin - bottomMargin - fSpare;

					string sData;

					if (sLeftText.LastIndexOf("<AIT>") > 0)
					{
						sData = sLeftText.Substring(sLeftText.LastIndexOf("<AIT>"), sLeftText.LastIndexOf("</AIT>") + 6 - sLeftText.LastIndexOf("<AIT>"));
						sLeftText = longText.Replace(sData, "");
						O2S.Components.PDF4NET.Graphics.Shapes.PDFHTMLTextBox.FitText(sLeftText, ttf, columnwidth, topMargin, 0, nChars);
						image = new O2S.Components.PDF4NET.Graphics.Shapes.PDFImage(sData.Replace("<AIT>", "").Replace("</AIT>", ""), leftpos, topMargin, columnwidth, columnHeight, 0);
						image.KeepAspectRatio = O2S.Components.PDF4NET.Graphics.Shapes.KeepAspectRatio.AspectMatch;

						fSpare = 300;
						image.Height = fSpare;

						// With 30-unit margins columnHeight is 732, so the text above the image
						// ends at 30 + (732 - 60 - 300) = 402 and the image spans 402 to 702.
						columnBottom = topMargin + (columnHeight - topMargin - bottomMargin - fSpare);
						image.Top = columnBottom;

						bSpecial = true;
					}
					else
					{
						columnBottom = columnHeight;
					}

					// FitText counts how many characters from offset nChars fit in the box, and
					// DrawHTMLTextBox draws from the same offset, so nChars advances through the
					// text box by box.
					charactersOnPage = O2S.Components.PDF4NET.Graphics.Shapes.PDFHTMLTextBox.FitText(sLeftText, (ttf), columnwidth, columnBottom - topMargin, 0, nChars);

					p.Canvas.DrawHTMLTextBox(sLeftText, ttf, null, textbrush, leftpos, topMargin, columnwidth, columnBottom - topMargin, textOptions, nChars);

					nChars += charactersOnPage;

					if (nChars >= longText.Length)
					{
						maxTextSentToPDF = true;

						break;
					}

					if (bSpecial)
					{
						p.Canvas.Add(image);

						bSpecial = false;
					}

					// The second box starts on the next multiple of the font size at or after the
					// image's end. With the image ending at 702 and font size 12, ceil(702 / 12) =
					// 59 gives a top of 708.
					float multiple = (float)System.Math.Ceiling((columnBottom + fSpare) / ttf.Size);
					float newColumnTop = multiple * ttf.Size;

					charactersOnPage = O2S.Components.PDF4NET.Graphics.Shapes.PDFHTMLTextBox.FitText(sLeftText, ttf, columnwidth, columnHeight - (newColumnTop - topMargin), 0, nChars);
					p.Canvas.DrawHTMLTextBox(sLeftText, ttf, null, textbrush, leftpos, newColumnTop, columnwidth, columnHeight - (newColumnTop - topMargin), textOptions, nChars);

					nChars += charactersOnPage;

					if (nChars >= sLeftText.Length)
					{
						maxTextSentToPDF = true;

						break;
					}

					// The next column starts one column width plus the gutter to the right.
					leftpos = leftpos + columnwidth + columnSpace;
				}
			}
		}

		/// <summary>
		/// Pages longText into columnCount columns that are each 261 units wide, using fixed
		/// 30-unit margins. Each column is drawn as two boxes split at a random height, and pages
		/// are added until FitText has consumed the whole text. The first page used is pdfPage, or
		/// a new page when it is null.
		/// </summary>
		private void MultiColumn(PDFDocument pdfDoc, string longText, string sHead, float columnCount, O2S.Components.PDF4NET.PDFPage pdfPage, O2S.Components.PDF4NET.Graphics.Fonts.TrueTypeFont ttf, O2S.Components.PDF4NET.Graphics.Fonts.TrueTypeFont ttfheader)
		{
			float leftMargin = 30, topMargin = 30, rightMargin = 30, bottomMargin = 30, columnSpace = 30;
			float columnwidth = (612 - leftMargin - rightMargin - columnSpace) / 2;
			float columnHeight = 792 - topMargin - bottomMargin;
			O2S.Components.PDF4NET.Graphics.PDFBrush textbrush = new O2S.Components.PDF4NET.Graphics.PDFBrush(new O2S.Components.PDF4NET.Graphics.PDFColor(0, 0, 0));

			O2S.Components.PDF4NET.PDFPage p = null;

			O2S.Components.PDF4NET.Graphics.PDFFont ttfTHeader1 = new O2S.Components.PDF4NET.Graphics.PDFFont(O2S.Components.PDF4NET.Graphics.FontFace.TimesNewRoman, 12);

			O2S.Components.PDF4NET.Graphics.PDFFont ttfPDFFontTest = new O2S.Components.PDF4NET.Graphics.PDFFont(O2S.Components.PDF4NET.Graphics.FontFace.TimesNewRoman, 20);
			ttfPDFFontTest.Bold = true;

			O2S.Components.PDF4NET.Graphics.Shapes.PDFTextFormatOptions textOptions = new O2S.Components.PDF4NET.Graphics.Shapes.PDFTextFormatOptions();
			textOptions.Align = O2S.Components.PDF4NET.Graphics.Shapes.TextAlign.Top | O2S.Components.PDF4NET.Graphics.Shapes.TextAlign.Left | O2S.Components.PDF4NET.Graphics.Shapes.TextAlign.Justify;
			textOptions.ClipText = O2S.Components.PDF4NET.Graphics.Shapes.ClipText.ClipDirty;

			int charactersOnPage;
			bool maxTextSentToPDF = false;
			int nChars = 0;

			while (!maxTextSentToPDF)
			{
				float leftpos = leftMargin;

				// Only the first pass may reuse pdfPage; a pass after that means every column on
				// the previous page was filled, so a page is added.
				if (nChars == 0)
				{
					p = pdfPage;

					if (p == null)
					{
						p = pdfDoc.AddPage();
					}
				}
				else
				{
					p = pdfDoc.AddPage();
				}

				// The running head is drawn at 10, 10 with ttfheader on every page this call
				// fills, continuation pages included.
				if (sHead != "")
				{
					p.Canvas.DrawText(sHead, ttfheader, null, textbrush, 10, 10, 0, O2S.Components.PDF4NET.Graphics.Shapes.TextAlign.Top | O2S.Components.PDF4NET.Graphics.Shapes.TextAlign.Left);
				}

				// A new Random per page drives the split heights, so the layout can differ from
				// one export to the next.
				Random randomNumber = new Random();

				//draw one column
				for (int i = 0; i < columnCount; i++)
				{
					randomNumber.Next(5);

					float fSpare = 0;

					// The split point is random for each column: 30 plus 672 times a value in [0,
					// 1). The first box therefore ends anywhere from 30 up to just under 702, and
					// its height can be as little as zero.
					float columnBottom = 30 + (float)((columnHeight - topMargin - bottomMargin - fSpare) * randomNumber.NextDouble());

					charactersOnPage = O2S.Components.PDF4NET.Graphics.Shapes.PDFHTMLTextBox.FitText(longText, (ttf), columnwidth, columnBottom - topMargin, 0, nChars);
					p.Canvas.DrawHTMLTextBox(longText.Replace("\r", ""), ttf, null, textbrush, leftpos, topMargin, columnwidth, columnBottom - topMargin, textOptions, nChars);

					nChars += charactersOnPage;

					// The loop ends once the offset reaches the text's length; otherwise the rest
					// flows into the second box, then the next column or page.
					if (nChars >= longText.Length)
					{
						maxTextSentToPDF = true;

						break;
					}

					// The second box starts at the first multiple of the font size at or after
					// columnBottom and always reaches down to 762. Example: columnBottom 366 with
					// size 12 gives ceil(30.5) = 31, a top of 372 and a height of 732 - 342 = 390.
					float multiple = (float)System.Math.Ceiling((columnBottom + fSpare) / ttf.Size);
					float newColumnTop = multiple * ttf.Size;

					charactersOnPage = O2S.Components.PDF4NET.Graphics.Shapes.PDFHTMLTextBox.FitText(longText, (ttf), columnwidth, columnHeight - (newColumnTop - topMargin), 0, nChars);
					p.Canvas.DrawHTMLTextBox(longText, ttf, null, textbrush, leftpos, newColumnTop, columnwidth, columnHeight - (newColumnTop - topMargin), textOptions, nChars);

					nChars += charactersOnPage;

					if (nChars >= longText.Length)
					{
						maxTextSentToPDF = true;

						break;
					}

					// The next column starts one column width plus the gutter to the right.
					leftpos = leftpos + columnwidth + columnSpace;
				}
			}
		}
		#region PDF

		private void menuPDF_Activate(object sender, System.EventArgs e)
		{
			// The outline file is Dictionary\Outline.txt in the executable's folder. Its path is
			// found by removing the executable's name from its full path, and the file's text
			// becomes PDF4NET's sOutline.
			string str = System.Windows.Forms.Application.ExecutablePath.Replace(GetExeName(), "") + "Dictionary\\Outline.txt";

			if (str == "")
			{
				return;
			}
			else
			{
				PDF4NET(FileToString(str));
			}
		}

		/// <summary>
		/// Each of these handlers passes only a fixed outline or list name to InsertText.
		/// </summary>
		private void eBook_Activate(object sender, System.EventArgs e)
		{
			InsertText("Outline-eBook");
		}

		private void MultipleAuthorBook_Activate(object sender, System.EventArgs e)
		{
			InsertText("Outline-MultipleAuthorBook");
		}

		private void SubjectAreaBook_Activate(object sender, System.EventArgs e)
		{
			InsertText("Outline-SubjectAreaBook");
		}

		private void Manual_Activate(object sender, System.EventArgs e)
		{
			InsertText("Outline-Manual");
		}

		private void FigureBasedPaper_Activate(object sender, System.EventArgs e)
		{
			InsertText("Outline-FigureBasedPaper");
		}

		private void FAQandExampleBook_Activate(object sender, System.EventArgs e)
		{
			InsertText("Outline-FAQandExampleBook");
		}

		private void ReferenceManual_Activate(object sender, System.EventArgs e)
		{
			InsertText("Outline-ReferenceManual");
		}

		private void ProjectBook_Activate(object sender, System.EventArgs e)
		{
			InsertText("Outline-ProjectBook");
		}

		private void VariableList_Activate(object sender, System.EventArgs e)
		{
			InsertText("List-Variable");
		}

		private void SentenceOutline_Activate(object sender, System.EventArgs e)
		{
			InsertText("SentenceOutline");
		}

		private void TopicOutline_Activate(object sender, System.EventArgs e)
		{
			InsertText("TopicOutline");
		}
		#endregion

		/// <summary>
		/// Turns case correction on for the active child and replaces its title with a fixed status
		/// text. If CaseCorrect throws, the title stays as it was and the error is dropped.
		/// </summary>
		private void menuStartCaseCorrect_Activate(object sender, System.EventArgs e)
		{
			frmChild1 frm = (frmChild1)this.ActiveMdiChild;

			if (frm != null)
			{
				try
				{
					frm.textForm1.CaseCorrect(true);

					frm.Text = "Start Case Correct | ";
				}
				catch
				{ }
			}
		}

		/// <summary>
		/// The counterpart that turns case correction off, with the same title and error handling.
		/// </summary>
		private void menuStopCaseCorrection_Activate(object sender, System.EventArgs e)
		{
			frmChild1 frm = (frmChild1)this.ActiveMdiChild;

			if (frm != null)
			{
				try
				{
					frm.textForm1.CaseCorrect(false);

					frm.Text = "Stop Case Correct | ";
				}
				catch
				{ }
			}
		}

		private void menuLanguage_Activate(object sender, System.EventArgs e)
		{
			SyntaxHighlighting();
		}
	}
}
