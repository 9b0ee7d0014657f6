/*
 * Finishes building the main window: it gives the Grammar, Layer, Text and Form toolbar buttons
 * their images, tooltips and Activate handlers, lays out the status bar, enables the timer and
 * makes the form an MDI container that accepts dropped files. The handlers below it act on the
 * active document. Many cast ActiveMdiChild to frmChild1, do nothing when it is null, and forward
 * the command to its diagramForm1, imageForm1 or textForm1. Several wrap that call in an empty
 * catch, so a failing command gives no message. The Layer toolbar buttons are wired to the same
 * handlers as the Bring To Front and Send To Back menu items.
 */
using System;
using System.Diagnostics;
using System.Windows.Forms;

namespace Ralvetro
{
	public partial class frmMain : System.Windows.Forms.Form
	{
		/// <summary>
		/// The rest of InitializeComponent after part 4: the toolbars part 4 leaves unset, the status
		/// bar, the timer and the form itself.
		/// </summary>
		private void InitializeComponentPart5()
		{
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(frmMain));
			this.typeCSS.Image = ((System.Drawing.Image)(resources.GetObject("typeCSS.Image")));
			this.typeCSS.ToolTipText = "Cascading Style Sheet (CSS)";
			this.typeCSS.Activate += new System.EventHandler(this.typeCSS_Activate);
			this.typeJSP.Image = ((System.Drawing.Image)(resources.GetObject("typeJSP.Image")));
			this.typeJSP.ToolTipText = "Java Server Pages (JSP)";
			this.typeJSP.Activate += new System.EventHandler(this.typeJSP_Activate);
			this.toolPY.Image = ((System.Drawing.Image)(resources.GetObject("toolPY.Image")));
			this.toolPY.ToolTipText = "Python (PY)";
			this.toolPY.Activate += new System.EventHandler(this.toolPY_Activate);
			// toolGrammar
			this.toolGrammar.DockLine = 3;
			this.toolGrammar.Guid = new System.Guid("5d6f0b0e-2a51-4f7c-9c5e-6f2b8f1d3a01");
			this.toolGrammar.Items.AddRange(new TD.SandBar.ToolbarItemBase[] {
																				 this.toolDocumentSpelling,
																				 this.toolDocumentThesaurus,
																				 this.toolSpellingSuggestions,
																				 this.toolSynonyms,
																				 this.toolAlternatives,
																				 this.toolDefinitions,
																				 this.toolRelatedWords,
																				 this.toolWordFinder2});
			this.toolGrammar.Location = new System.Drawing.Point(2, 110);
			this.toolGrammar.Name = "toolGrammar";
			this.toolGrammar.Size = new System.Drawing.Size(214, 43);
			this.toolGrammar.TabIndex = 20;
			this.toolGrammar.Text = "Grammar";
			this.toolDocumentSpelling.Image = ((System.Drawing.Image)(resources.GetObject("toolDocumentSpelling.Image")));
			this.toolDocumentSpelling.ToolTipText = "Check Document Spelling";
			this.toolDocumentSpelling.Activate += new System.EventHandler(this.toolDocumentSpelling_Activate);
			this.toolDocumentThesaurus.Image = ((System.Drawing.Image)(resources.GetObject("toolDocumentThesaurus.Image")));
			this.toolDocumentThesaurus.ToolTipText = "Check Using Thesaurus";
			this.toolDocumentThesaurus.Activate += new System.EventHandler(this.toolDocumentThesaurus_Activate);
			this.toolSpellingSuggestions.BeginGroup = true;
			this.toolSpellingSuggestions.Image = ((System.Drawing.Image)(resources.GetObject("toolSpellingSuggestions.Image")));
			this.toolSpellingSuggestions.ToolTipText = "List Spelling Suggestions";
			this.toolSpellingSuggestions.Activate += new System.EventHandler(this.toolSpellingSuggestions_Activate);
			this.toolSynonyms.Image = ((System.Drawing.Image)(resources.GetObject("toolSynonyms.Image")));
			this.toolSynonyms.ToolTipText = "List Synonyms";
			this.toolSynonyms.Activate += new System.EventHandler(this.toolSynonyms_Activate);
			this.toolAlternatives.Image = ((System.Drawing.Image)(resources.GetObject("toolAlternatives.Image")));
			this.toolAlternatives.ToolTipText = "List Alternatives";
			this.toolAlternatives.Activate += new System.EventHandler(this.toolAlternatives_Activate);
			this.toolDefinitions.Image = ((System.Drawing.Image)(resources.GetObject("toolDefinitions.Image")));
			this.toolDefinitions.ToolTipText = "List Definitions";
			this.toolDefinitions.Activate += new System.EventHandler(this.toolDefinitions_Activate);
			this.toolRelatedWords.Image = ((System.Drawing.Image)(resources.GetObject("toolRelatedWords.Image")));
			this.toolRelatedWords.ToolTipText = "List Related Words";
			this.toolRelatedWords.Activate += new System.EventHandler(this.toolRelatedWords_Activate);
			this.toolWordFinder2.BeginGroup = true;
			this.toolWordFinder2.Image = ((System.Drawing.Image)(resources.GetObject("toolWordFinder2.Image")));
			this.toolWordFinder2.ToolTipText = "Word Finder";
			this.toolWordFinder2.Activate += new System.EventHandler(this.toolWordFinder2_Activate);
			// toolLayers
			this.toolLayers.DockLine = 3;
			this.toolLayers.Guid = new System.Guid("5d6f0b0e-2a51-4f7c-9c5e-6f2b8f1d3a02");
			this.toolLayers.Items.AddRange(new TD.SandBar.ToolbarItemBase[] {
																				this.buttonBringToFront,
																				this.buttonSendToBack,
																				this.ShapeInvisible,
																				this.Transparency});
			this.toolLayers.Location = new System.Drawing.Point(2, 110);
			this.toolLayers.Name = "toolLayers";
			this.toolLayers.Size = new System.Drawing.Size(109, 43);
			this.toolLayers.TabIndex = 21;
			this.toolLayers.Text = "Layer";
			this.buttonBringToFront.Image = ((System.Drawing.Image)(resources.GetObject("buttonBringToFront.Image")));
			this.buttonBringToFront.ToolTipText = "Bring To Front";
			this.buttonBringToFront.Activate += new System.EventHandler(this.menuBringToFront_Activate);
			this.buttonSendToBack.Image = ((System.Drawing.Image)(resources.GetObject("buttonSendToBack.Image")));
			this.buttonSendToBack.ToolTipText = "Send To Back";
			this.buttonSendToBack.Activate += new System.EventHandler(this.menuSendToBack_Activate);
			this.ShapeInvisible.BeginGroup = true;
			this.ShapeInvisible.Image = ((System.Drawing.Image)(resources.GetObject("ShapeInvisible.Image")));
			this.ShapeInvisible.ToolTipText = "Invisible";
			this.ShapeInvisible.Activate += new System.EventHandler(this.ShapeInvisible_Activate);
			this.Transparency.Image = ((System.Drawing.Image)(resources.GetObject("Transparency.Image")));
			this.Transparency.ToolTipText = "Transparency";
			this.Transparency.Activate += new System.EventHandler(this.Transparency_Activate);
			// toolText
			this.toolText.DockLine = 3;
			this.toolText.Guid = new System.Guid("5d6f0b0e-2a51-4f7c-9c5e-6f2b8f1d3a03");
			this.toolText.Items.AddRange(new TD.SandBar.ToolbarItemBase[] {
																			  this.ShapeFont,
																			  this.ShapeAutoWidth});
			this.toolText.Location = new System.Drawing.Point(120, 110);
			this.toolText.Name = "toolText";
			this.toolText.Size = new System.Drawing.Size(55, 43);
			this.toolText.TabIndex = 22;
			this.toolText.Text = "Text";
			this.ShapeFont.Image = ((System.Drawing.Image)(resources.GetObject("ShapeFont.Image")));
			this.ShapeFont.ToolTipText = "Font";
			this.ShapeFont.Activate += new System.EventHandler(this.ShapeFont_Activate);
			this.ShapeAutoWidth.Image = ((System.Drawing.Image)(resources.GetObject("ShapeAutoWidth.Image")));
			this.ShapeAutoWidth.ToolTipText = "Size Shape To Text";
			this.ShapeAutoWidth.Activate += new System.EventHandler(this.ShapeAutoWidth_Activate);
			// toolForm
			this.toolForm.DockLine = 3;
			this.toolForm.Guid = new System.Guid("5d6f0b0e-2a51-4f7c-9c5e-6f2b8f1d3a04");
			this.toolForm.Items.AddRange(new TD.SandBar.ToolbarItemBase[] {
																			  this.ShapeTextBox,
																			  this.ShapeImageButton,
																			  this.ShapeLinkButton,
																			  this.ShapeButton});
			this.toolForm.Location = new System.Drawing.Point(180, 110);
			this.toolForm.Name = "toolForm";
			this.toolForm.Size = new System.Drawing.Size(101, 43);
			this.toolForm.TabIndex = 23;
			this.toolForm.Text = "Form";
			this.ShapeTextBox.Image = ((System.Drawing.Image)(resources.GetObject("ShapeTextBox.Image")));
			this.ShapeTextBox.ToolTipText = "Text Box";
			this.ShapeTextBox.Activate += new System.EventHandler(this.ShapeTextBox_Activate);
			this.ShapeImageButton.Image = ((System.Drawing.Image)(resources.GetObject("ShapeImageButton.Image")));
			this.ShapeImageButton.ToolTipText = "Image Button";
			this.ShapeImageButton.Activate += new System.EventHandler(this.ShapeImageButton_Activate);
			this.ShapeLinkButton.Image = ((System.Drawing.Image)(resources.GetObject("ShapeLinkButton.Image")));
			this.ShapeLinkButton.ToolTipText = "Link URL";
			this.ShapeLinkButton.Activate += new System.EventHandler(this.ShapeLinkButton_Activate);
			this.ShapeButton.Image = ((System.Drawing.Image)(resources.GetObject("ShapeButton.Image")));
			this.ShapeButton.ToolTipText = "Submit Button";
			this.ShapeButton.Activate += new System.EventHandler(this.ShapeButton_Activate);
			// statusBar
			this.statusBar.Location = new System.Drawing.Point(0, 712);
			this.statusBar.Name = "statusBar";
			this.statusBar.Size = new System.Drawing.Size(960, 22);
			this.statusBar.TabIndex = 5;
			// timer1
			this.timer1.Enabled = true;
			this.timer1.Tick += new System.EventHandler(this.timer1_Tick);
			// frmMain
			this.AllowDrop = true;
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(960, 734);
			this.Controls.Add(this.leftSandBarDock);
			this.Controls.Add(this.rightSandBarDock);
			this.Controls.Add(this.bottomSandBarDock);
			this.Controls.Add(this.topSandBarDock);
			this.Controls.Add(this.statusBar);
			this.IsMdiContainer = true;
			this.Name = "frmMain";
			this.Text = "Ralvetro WiseDesign";
			this.Load += new System.EventHandler(this.frmMain_Load);
			this.DragDrop += new System.Windows.Forms.DragEventHandler(this.frmMain_DragDrop);
			this.DragEnter += new System.Windows.Forms.DragEventHandler(this.frmMain_DragEnter);
			this.topSandBarDock.ResumeLayout(false);
			this.ResumeLayout(false);
		}

		/// <summary>
		/// Process.Start hands the string to the shell, which opens a URL with the default browser.
		/// Any failure, including an empty or malformed string, is swallowed, so the command
		/// silently does nothing.
		/// </summary>
		private void Browse(string sURL)
		{
			try
			{
				Process.Start(sURL);
			}
			catch {;}
		}

		/// <summary>
		/// Does nothing when no document is open, and errors from diagramForm1.SetTag are
		/// swallowed. menuRemoveFormElement passes "" through here.
		/// </summary>
		private void SetTag(string sTag)
		{
			frmChild1 frmActiveChild=(frmChild1)this.ActiveMdiChild;
			if(frmActiveChild!=null)
			{
				try
				{
					frmActiveChild.diagramForm1.SetTag(sTag);
				}
				catch{}
			}
		}

		#region Grammar references

		/// <summary>
		/// Strips the text to its alphabetic content, passes that with the file name
		/// WordListNouns.txt to GetWordList, and appends the result at the end of the text, not at
		/// the caret.
		/// </summary>
		private void menuBuildKeywordList_Activate(object sender, System.EventArgs e)
		{
			frmChild1 frm = (frmChild1) ActiveMdiChild;
			if(frm != null)
			{
				frm.textForm1.AppendText(GetWordList(GetAlphabeticText(frm.textForm1.GetText()), "WordListNouns.txt"));
			}
		}

		/// <summary>
		/// sContent selects the reference category. The selected words are escaped with
		/// Uri.EscapeDataString so spaces or "&amp;" cannot break the query; "red car" becomes
		/// "red%20car". With no document, or if reading the selection fails, Words is empty but the
		/// page still opens.
		/// </summary>
		private void BrowseReferences(string sContent)
		{
			string sWords = "";
			frmChild1 frm = (frmChild1) ActiveMdiChild;
			if(frm != null)
			{
				try
				{
					sWords = frm.textForm1.GetSelectedText();
				}
				catch{}
			}
			Browse("http://www.product-help.example/Wisedesign/?Content=" + sContent + "&Words=" + Uri.EscapeDataString(sWords));
		}

		private void menuFindPictorialReference_Activate(object sender, System.EventArgs e)
		{
			BrowseReferences("PictorialReferences");
		}

		private void menuBrowseForNewsReferences_Activate(object sender, System.EventArgs e)
		{
			BrowseReferences("NewsReferences");
		}

		private void menuBrowseForWebReferences_Activate(object sender, System.EventArgs e)
		{
			BrowseReferences("WebReferences");
		}

		private void menuBrowseForBookReferences_Activate(object sender, System.EventArgs e)
		{
			BrowseReferences("BookReferences");
		}

		private void menuBrowseForGovernmentReferences_Activate(object sender, System.EventArgs e)
		{
			BrowseReferences("GovernmentReferences");
		}

		private void menuDownloadFonts_Activate(object sender, System.EventArgs e)
		{
			Browse("http://www.product-help.example/Wisedesign/?Content=Fonts");
		}

		#endregion

		#region Image menu

		/// <summary>
		/// The diagram is copied as an image and pasted into the image editor, then the image tab
		/// is selected so the result shows. An exception in an early step skips the later ones.
		/// </summary>
		private void menuDesignToIllustration_Activate(object sender, System.EventArgs e)
		{
			frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
			if (frmC != null)
			{
				try
				{
					frmC.diagramForm1.EditCopyImage();
					frmC.imageForm1.EditPaste();
					frmC.tab.SelectedTab = frmC.tabImage;
				}
				catch{}
			}
		}

		/// <summary>
		/// Mirror of menuDesignToIllustration: copies the image, pastes it into the diagram and
		/// shows the diagram tab.
		/// </summary>
		private void menuIllustrationToDesign_Activate(object sender, System.EventArgs e)
		{
			frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
			if (frmC != null)
			{
				try
				{
					frmC.imageForm1.EditCopyImage();
					frmC.diagramForm1.EditPaste();
					frmC.tab.SelectedTab = frmC.tabDiagram;
				}
				catch{}
			}
		}

		/// <summary>
		/// The caption, for example "Image Rotate 180 | ", is set only if Rotate returns without
		/// throwing.
		/// </summary>
		private void RotateImage(float fAngle)
		{
			frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
			if (frmC != null)
			{
				try
				{
					frmC.imageForm1.Rotate(fAngle);
					frmC.Text = "Image Rotate " + fAngle.ToString() + " | ";
				}
				catch{}
			}
		}

		private void menuRotate180degrees_Activate(object sender, System.EventArgs e)
		{
			RotateImage(180.0F);
		}

		/// <summary>
		/// Unlike the 180 degree command, the 90 degree commands do not call RotateImage; they pass
		/// a caption to SetActiveChildText.
		/// </summary>
		private void menuRotate90Clockwise_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Image Rotate Clockwise | ");
		}

		private void menuRotate90Counter_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Image Rotate Counter Clockwise | ");
		}

		/// <summary>
		/// fDirection is 1 or -1 from the two menu items below, so entering the default "45" gives
		/// 45 or -45. Cancelling the dialog rotates nothing.
		/// </summary>
		private void RotateSpecifiedAmount(float fDirection)
		{
			GetText dlg = new GetText("Rotate Image", "Enter the angle in degrees.", "45");
			if(dlg.ShowDialog() == DialogResult.OK)
			{
				RotateImage(fDirection * ConvertStringFloat(dlg.txt.Text));
			}
		}

		private void menuRotateSpecifiedAmount_Activate(object sender, System.EventArgs e)
		{
			RotateSpecifiedAmount(1.0F);
		}

		private void menuRotateSpecifiedAmountCounter_Activate(object sender, System.EventArgs e)
		{
			RotateSpecifiedAmount(-1.0F);
		}

		#endregion

		#region Tool and Effect menus

		private void menuDipPen_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Pen Dip |");
		}

		/// <summary>
		/// The four menu items below pass modes 1 to 4. Unlike the rotate commands, this call has
		/// no try, so an error from SetAntiAliasing reaches the caller.
		/// </summary>
		private void SetAntiAliasing(int iMode)
		{
			frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
			if (frmC != null)
			{
				frmC.imageForm1.SetAntiAliasing(iMode);
			}
		}

		private void menuantialiasedrendering_Activate(object sender, System.EventArgs e)
		{
			SetAntiAliasing(1);
		}

		private void menuHighQualityLowSpeed_Activate(object sender, System.EventArgs e)
		{
			SetAntiAliasing(2);
		}

		private void menuHighSpeedLowQuality_Activate(object sender, System.EventArgs e)
		{
			SetAntiAliasing(3);
		}

		private void menuNoantialiasing_Activate(object sender, System.EventArgs e)
		{
			SetAntiAliasing(4);
		}

		private void menuIncreaseRaysByTen_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Increase Length Large |");
		}

		private void menuAirBrush_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Air Brush |");
		}

		private void menuAirSprayer_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Air Sprayer |");
		}

		private void menuFanBrush_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Brush Fan |");
		}

		private void menuSmudge_Activate(object sender, System.EventArgs e)
		{
			Smudge();
		}

		private void menuQuantizePaintedColor_Activate(object sender, System.EventArgs e)
		{
			QuantizePaintedColor();
		}

		private void menuPaintedColorToWhite_Activate(object sender, System.EventArgs e)
		{
			PaintedColorToWhite();
		}

		private void menuPaintedColorToBlack_Activate(object sender, System.EventArgs e)
		{
			PaintedColorToBlack();
		}

		private void menuLightenPaintedColor_Activate(object sender, System.EventArgs e)
		{
			LightenPaintedColor();
		}

		private void menuDarkenPaintedColor_Activate(object sender, System.EventArgs e)
		{
			DarkenPaintedColor();
		}

		private void menuHighlightEdges_Activate(object sender, System.EventArgs e)
		{
			HighlightEdges();
		}

		private void menuShadowEdges_Activate(object sender, System.EventArgs e)
		{
			ShadowEdges();
		}

		#endregion

		#region Shape, Form, Layer, Connector and Insert menus

		/// <summary>
		/// Removes the executable name from its full path, leaving the folder with its trailing
		/// separator. For the path C:\App\Ralvetro.exe and the exe name Ralvetro.exe this gives
		/// C:\App\, which the texture and Flash commands receive.
		/// </summary>
		private string GetStartDirectory()
		{
			return Application.ExecutablePath.Replace(GetExeName(), "");
		}

		private void menuTexture_Activate(object sender, System.EventArgs e)
		{
			frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
			if (frmC != null)
			{
				frmC.diagramForm1.Texture(GetStartDirectory());
			}
		}

		/// <summary>
		/// The texture is applied first, then the background is made transparent; both act on the
		/// active diagram.
		/// </summary>
		private void menuMaskTexture_Activate(object sender, System.EventArgs e)
		{
			frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
			if (frmC != null)
			{
				frmC.diagramForm1.Texture(GetStartDirectory());
				frmC.diagramForm1.TransparentBackground();
			}
		}

		private void menuShadedTexture_Activate(object sender, System.EventArgs e)
		{
			frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
			if (frmC != null)
			{
				frmC.diagramForm1.ShadeTexture(GetStartDirectory());
			}
		}

		private void menuDuplicateConcentric_Activate(object sender, System.EventArgs e)
		{
			frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
			if (frmC != null)
			{
				frmC.diagramForm1.DuplicateConcentric();
			}
		}

		/// <summary>
		/// Reuses the toolbar handler, so both entry points behave the same.
		/// </summary>
		private void menuLinkURLButton_Activate(object sender, System.EventArgs e)
		{
			ShapeLinkButton_Activate(sender, e);
		}

		private void menuFlashMovie_Activate(object sender, System.EventArgs e)
		{
			frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
			if (frmC != null)
			{
				frmC.diagramForm1.FlashMovie(GetStartDirectory());
			}
		}

		/// <summary>
		/// An empty tag is passed to the diagram's SetTag.
		/// </summary>
		private void menuRemoveFormElement_Activate(object sender, System.EventArgs e)
		{
			SetTag("");
		}

		private void menuBringToFront_Activate(object sender, System.EventArgs e)
		{
			frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
			if (frmC != null)
			{
				frmC.diagramForm1.LayerBringToFront();
			}
		}

		private void menuSendToBack_Activate(object sender, System.EventArgs e)
		{
			frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
			if (frmC != null)
			{
				frmC.diagramForm1.LayerSendToBack();
			}
		}

		private void menuConnectorText_Activate(object sender, System.EventArgs e)
		{
			frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
			if (frmC != null)
			{
				frmC.diagramForm1.SetConnectorText();
			}
		}

		/// <summary>
		/// Toolbar button alias for the Connector Text menu command.
		/// </summary>
		private void buttonConnectorText_Activate(object sender, System.EventArgs e)
		{
			menuConnectorText_Activate(sender, e);
		}

		/// <summary>
		/// Sends the command name to the diagram, then switches to the diagram tab so the new shape
		/// is visible.
		/// </summary>
		private void menuRoundRectangle_Activate(object sender, System.EventArgs e)
		{
			frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
			if (frmC != null)
			{
				frmC.diagramForm1.Command("ShapeRoundRectangle");
				frmC.tab.SelectedTab = frmC.tabDiagram;
			}
		}

		#endregion

		/// <summary>
		/// Runs the same code as the SWF slideshow command.
		/// </summary>
		private void DesignToAnimation_Activate(object sender, System.EventArgs e)
		{
			SWfSlideshow_Activate(sender, e);
		}
	}
}
