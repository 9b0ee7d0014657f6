/*
 * Routes menu and toolbar commands from the main MDI window to the active document window, a
 * frmChild1 whose tab control holds text, image, diagram and server pages. Edit commands go to the
 * control on the selected page, and text-only commands first switch to the text page. Paint-effect
 * commands set up the image control and rename the child's caption. UpdateToolbars shows and hides
 * toolbars and menus to match the selected page. Most handlers cast ActiveMdiChild inside a try
 * with an empty catch, so with no child open, or a child of another type, the command does
 * nothing.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using TD.SandBar;
using Keyoti.RapidSpell;
using Keyoti.RapidSpell.ISpellDictionary;
using Keyoti.Thesaurus;
using Keyoti.Thesaurus.Dictionaries;
using Keyoti.Thesaurus.Windows;
using O2S.Components.PDF4NET;
using O2S.Components.PDF4NET.PDFFile;
using Image = System.Drawing.Image;
using Font = System.Drawing.Font;

namespace Ralvetro
{
	public partial class frmMain:Form
	{
		/// <summary>
		/// Returns 0 whenever conversion fails and writes only a console message, so callers cannot
		/// tell a bad string from a real zero: "abc" raises FormatException and yields 0, the same
		/// as "0". Convert.ToSingle parses with the current culture, so the decimal separator the
		/// user's locale expects is the one accepted.
		/// </summary>
		private float ConvertStringFloat(string stringVal)
		{
			float floatVal=0;
			try
			{
				floatVal=Convert.ToSingle(stringVal);
			}
			catch(OverflowException)
			{
				Console.WriteLine("The conversion from string-to-float overflowed.");
			}
			catch(FormatException)
			{
				Console.WriteLine("The string is not formatted as a float.");
			}
			catch(ArgumentNullException)
			{
				Console.WriteLine("The string is null.");
			}
			return floatVal;
		}		
		private void Tools_Visualization_Activate(object sender, EventArgs e)
		{
			Form myForm=this.ActiveMdiChild;//the active MDI child window
			if(myForm!=null)
				try
				{
					frmChild1 myFormChild=(frmChild1)this.ActiveMdiChild;
				}
				catch
				{}
		}

		/// <summary>
		/// The outer null check skips the try when no child is open. The three ifs compare against
		/// one SelectedTab, so at most one control receives the call. With the server page selected
		/// none match and Cut does nothing.
		/// </summary>
		private void Edit_Cut_Activate(object sender, EventArgs e)
		{
			Form myForm=this.ActiveMdiChild;
			if(myForm!=null)
				try
				{
					frmChild1 myFormChild=(frmChild1)this.ActiveMdiChild;
					if(myFormChild.tab.SelectedTab==myFormChild.tabImage)
						myFormChild.imageForm1.EditCut();
					if(myFormChild.tab.SelectedTab==myFormChild.tabText)
						myFormChild.textForm1.EditCut();
					if(myFormChild.tab.SelectedTab==myFormChild.tabDiagram)
						myFormChild.diagramForm1.EditCut();
				}
				catch
				{}
		}

		/// <summary>
		/// Unlike Edit_Cut_Activate there is no null check. With no child open, the cast yields
		/// null, and the NullReferenceException on tab lands in the empty catch.
		/// </summary>
		private void Edit_Paste_Activate(object sender, EventArgs e)
		{
			try
			{
				frmChild1 myFormChild=(frmChild1)this.ActiveMdiChild;
				if(myFormChild.tab.SelectedTab==myFormChild.tabImage)
					myFormChild.imageForm1.EditPaste();
				if(myFormChild.tab.SelectedTab==myFormChild.tabText)
					myFormChild.textForm1.EditPaste();
				if(myFormChild.tab.SelectedTab==myFormChild.tabDiagram)
					myFormChild.diagramForm1.EditPaste();
			}
			catch
			{}
		}
		private void Edit_Paste_Special_Activate(object sender, EventArgs e)
		{}
		private void Edit_Past_in_Front_Activate(object sender, EventArgs e)
		{}
		private void Edit_Paste_in_Back_Activate(object sender, EventArgs e)
		{}
		private void Edit_Paste_at_Top_Activate(object sender, EventArgs e)
		{}
		private void Edit_Paste_at_Bottom_Activate(object sender, EventArgs e)
		{}

		/// <summary>
		/// Dispatches in the same way as Cut and Paste. Only the image, text and diagram controls
		/// are reached, so Clear is a no-op on the server page.
		/// </summary>
		private void Edit_Clear_Activate(object sender, EventArgs e)
		{
			try
			{
				frmChild1 myFormChild=(frmChild1)this.ActiveMdiChild;
				if(myFormChild.tab.SelectedTab==myFormChild.tabImage)
					myFormChild.imageForm1.EditClear();
				if(myFormChild.tab.SelectedTab==myFormChild.tabText)
					myFormChild.textForm1.EditClear();
				if(myFormChild.tab.SelectedTab==myFormChild.tabDiagram)
					myFormChild.diagramForm1.EditClear();
			}
			catch
			{}
		}

		/// <summary>
		/// Duplicate follows the same three-way dispatch on the selected page, with errors
		/// swallowed.
		/// </summary>
		private void Edit_Duplicate_Activate(object sender, EventArgs e)
		{
			try
			{
				frmChild1 myFormChild=(frmChild1)this.ActiveMdiChild;
				if(myFormChild.tab.SelectedTab==myFormChild.tabImage)
					myFormChild.imageForm1.EditDuplicate();
				if(myFormChild.tab.SelectedTab==myFormChild.tabText)
					myFormChild.textForm1.EditDuplicate();
				if(myFormChild.tab.SelectedTab==myFormChild.tabDiagram)
					myFormChild.diagramForm1.EditDuplicate();
			}
			catch
			{}
		}

		/// <summary>
		/// Select All acts only on the control of the visible page. Other pages keep their own
		/// selections.
		/// </summary>
		private void Edit_Select_All_Activate(object sender, EventArgs e)
		{
			try
			{
				frmChild1 myFormChild=(frmChild1)this.ActiveMdiChild;
				if(myFormChild.tab.SelectedTab==myFormChild.tabImage)
					myFormChild.imageForm1.EditSelectAll();
				if(myFormChild.tab.SelectedTab==myFormChild.tabText)
					myFormChild.textForm1.EditSelectAll();
				if(myFormChild.tab.SelectedTab==myFormChild.tabDiagram)
					myFormChild.diagramForm1.EditSelectAll();
			}
			catch
			{}
		}

		/// <summary>
		/// Find exists only on the text control, so the text page is selected first. The user then
		/// sees the result even if the command was triggered while another page was showing.
		/// </summary>
		private void Edit_Find_Activate(object sender, EventArgs e)
		{
			try
			{
				frmChild1 myFormChild=(frmChild1)this.ActiveMdiChild;
				myFormChild.tab.SelectedTab=myFormChild.tabText;
				myFormChild.textForm1.EditFind();}
			catch
			{}
		}

		/// <summary>
		/// Go To forces the text page in the same way before the text control handles it.
		/// </summary>
		private void Edit_Go_To_Activate(object sender, EventArgs e)
		{
			try
			{
				frmChild1 myFormChild=(frmChild1)this.ActiveMdiChild;
				myFormChild.tab.SelectedTab=myFormChild.tabText;
				myFormChild.textForm1.EditGoto();
			}
			catch
			{}
		}

		/// <summary>
		/// Find Previous and Find Next continue a search on the text control after switching to its
		/// page. UpdateToolbars only shows these items while that page is selected.
		/// </summary>
		private void Edit_Find_Previous_Activate(object sender, EventArgs e)
		{
			try
			{
				frmChild1 myFormChild=(frmChild1)this.ActiveMdiChild;
				myFormChild.tab.SelectedTab=myFormChild.tabText;
				myFormChild.textForm1.EditFindPrevious();
			}
			catch
			{}
		}

		private void Edit_Find_Next_Activate(object sender, EventArgs e)
		{
			try
			{
				frmChild1 myFormChild=(frmChild1)this.ActiveMdiChild;
				myFormChild.tab.SelectedTab=myFormChild.tabText;
				myFormChild.textForm1.EditFindNext();
			}
			catch
			{}
		}
		/// <summary>
		/// Both Replace Special commands act on the whole text control after selecting the text
		/// page.
		/// </summary>
		private void Edit_Replace_Special_Underscores_With_Spaces_Activate(object sender, EventArgs e)
		{
			try
			{
				frmChild1 myFormChild=(frmChild1)this.ActiveMdiChild;
				myFormChild.tab.SelectedTab=myFormChild.tabText;
				myFormChild.textForm1.EditReplaceSpecialUnderscoresWithSpaces();
			}
			catch
			{}
		}
		private void Edit_Replace_Special_Spaces_With_Commas_Activate(object sender, EventArgs e)
		{
			try
			{
				frmChild1 myFormChild=(frmChild1)this.ActiveMdiChild;
				myFormChild.tab.SelectedTab=myFormChild.tabText;
				myFormChild.textForm1.EditReplaceSpecialSpacesWithCommas();
			}
			catch
			{}
		}
		/// <summary>
		/// The menu handler delegates so that BookmarkToggle can be called without event arguments.
		/// </summary>
		private void Bookmarks_Toggle_Activate(object sender, EventArgs e)
		{
			BookmarkToggle();
		}
		/// <summary>
		/// Unlike the other bookmark handlers, a failure here is reported with a message box rather
		/// than ignored. Opening Toggle with no document open therefore shows the message.
		/// </summary>
		private void BookmarkToggle()
		{
			try
			{
				frmChild1 myFormChild=(frmChild1)this.ActiveMdiChild;
				myFormChild.tab.SelectedTab=myFormChild.tabText;
				myFormChild.textForm1.BookmarksToggle();
			}
			catch
			{
				MessageBox.Show("User control call failure");
			}
		}
		/// <summary>
		/// Next and Previous move between bookmarks in the text control. The text page is selected
		/// first so the caret move is visible.
		/// </summary>
		private void Bookmarks_Next_Activate(object sender, EventArgs e)
		{
			try
			{
				frmChild1 myFormChild=(frmChild1)this.ActiveMdiChild;
				myFormChild.tab.SelectedTab=myFormChild.tabText;
				myFormChild.textForm1.BookmarksNext();
			}
			catch
			{}
		}
		private void Bookmarks_Previous_Activate(object sender, EventArgs e)
		{
			try
			{
				frmChild1 myFormChild=(frmChild1)this.ActiveMdiChild;
				myFormChild.tab.SelectedTab=myFormChild.tabText;
				myFormChild.textForm1.BookmarksPrevious();
			}
			catch
			{}
		}
		/// <summary>
		/// Clears bookmarks only in the active child's text control. Other open documents keep
		/// theirs.
		/// </summary>
		private void Bookmarks_Clear_Activate(object sender, EventArgs e)
		{
			try
			{
				frmChild1 myFormChild=(frmChild1)this.ActiveMdiChild;
				myFormChild.tab.SelectedTab=myFormChild.tabText;
				myFormChild.textForm1.BookmarksClear();
			}
			catch
			{
			}
		}
		/// <summary>
		/// Both favorites commands go to the text control after the text page is selected, with any
		/// failure ignored.
		/// </summary>
		private void Bookmarks_Add_To_Favorites_Activate(object sender, EventArgs e)
		{
			try
			{
				frmChild1 myFormChild=(frmChild1)this.ActiveMdiChild;
				myFormChild.tab.SelectedTab=myFormChild.tabText;
				myFormChild.textForm1.BookmarksAddToFavorites();
			}
			catch
			{}
		}
		private void Bookmarks_Organize_Favorites_Activate(object sender, EventArgs e)
		{
			try
			{
				frmChild1 myFormChild=(frmChild1)this.ActiveMdiChild;
				myFormChild.tab.SelectedTab=myFormChild.tabText;
				myFormChild.textForm1.BookmarksOrganizeFavorites();
			}
			catch
			{}
		}

		/// <summary>
		/// Each page block sets the same full set of toolbars, menus and find items, so the outcome
		/// depends only on the selected page and not on which page was shown before. If no
		/// frmChild1 is active the exception is swallowed and everything keeps its previous
		/// visibility. Publish_Menu is visible on all four pages, while the color toolbar and
		/// Image_Menu appear on both the image and diagram pages.
		/// </summary>
		public void UpdateToolbars()
		{
			try
			{
				frmChild1 myFormChild=(frmChild1)this.ActiveMdiChild;
				// On the text page only the outline, language and grammar toolbars are shown,
				// along with the text-editing menus and the find and replace items.
				if(myFormChild.tab.SelectedTab==myFormChild.tabText)
				{
					toolSelections.Visible=false;
					toolRays.Visible=false;
					toolBrushes.Visible=false;
					toolPens.Visible=false;
					toolEffects.Visible=false;
					toolPage.Visible=false;
					toolText.Visible=false;
					toolForm.Visible=false;
					toolLayers.Visible=false;
					toolTables.Visible=false;
					toolShapes.Visible=false;
					toolConnectors.Visible=false;
					toolSelect.Visible=false;
					toolColor.Visible=false;
					toolOutline.Visible=true;
					toolLanguage.Visible=true;
					toolServer.Visible=false;
					toolGrammar.Visible=true;
					toolPublish.Visible=false;

					Bookmarks_Menu.Visible=true;
					Outline_Menu.Visible=true;
					Process_Menu.Visible=false;
					Filter_Menu.Visible=false;
					Technique_Menu.Visible=false;
					Language_Menu.Visible=true;
					Publish_Menu.Visible=true;
					View_Menu.Visible=false;
					Color_Menu.Visible=false;
					Insert_Text_Menu.Visible=true;
					Server_Menu.Visible=false;

					Select_Menu.Visible=false;
					Shape_Menu.Visible=false;
					Table_Menu.Visible=false;
					Connector_Menu.Visible=false;
					Insert_Menu.Visible=false;

					Image_Menu.Visible=false;
					Tool_Menu.Visible=false;
					Effect_Menu.Visible=false;

					Outline_Menu.Visible=true;
					Grammar_Menu.Visible=true;
					Layer_Menu.Visible=false;
					Text_Menu.Visible=false;
					Line_Menu.Visible=false;
					Form_Menu.Visible=false;
					Page_Menu.Visible=false;

					Edit_Find_Replace.Visible=true;
					Edit_Find_Previous.Visible=true;
					Edit_Find_Next.Visible=true;
					Edit_Replace_Special.Visible=true;
				}
				// On the image page the painting toolbars (selections, rays, brushes, pens,
				// effects, color) are shown, along with the image processing menus. The find items
				// are hidden.
				if(myFormChild.tab.SelectedTab==myFormChild.tabImage)
				{
					toolSelections.Visible=true;
					toolRays.Visible=true;
					toolBrushes.Visible=true;
					toolPens.Visible=true;
					toolEffects.Visible=true;
					toolPage.Visible=false;
					toolText.Visible=false;
					toolForm.Visible=false;
					toolLayers.Visible=false;
					toolTables.Visible=false;
					toolShapes.Visible=false;
					toolConnectors.Visible=false;
					toolSelect.Visible=false;
					toolColor.Visible=true;
					toolOutline.Visible=false;
					toolLanguage.Visible=false;
					toolServer.Visible=false;
					toolGrammar.Visible=false;
					toolPublish.Visible=false;

					Bookmarks_Menu.Visible=false;
					Outline_Menu.Visible=false;
					Process_Menu.Visible=true;
					Filter_Menu.Visible=true;
					Technique_Menu.Visible=true;
					Language_Menu.Visible=false;
					Publish_Menu.Visible=true;
					View_Menu.Visible=true;
					Color_Menu.Visible=true;
					Insert_Text_Menu.Visible=false;
					Server_Menu.Visible=false;
					Tool_Menu.Visible=true;
					Effect_Menu.Visible=true;

					Select_Menu.Visible=false;
					Shape_Menu.Visible=false;
					Table_Menu.Visible=false;
					Connector_Menu.Visible=false;
					Insert_Menu.Visible=false;

					Image_Menu.Visible=true;

					Grammar_Menu.Visible=false;
					Layer_Menu.Visible=false;
					Text_Menu.Visible=false;
					Line_Menu.Visible=false;
					Form_Menu.Visible=false;
					Page_Menu.Visible=false;

					Edit_Find_Replace.Visible=false;
					Edit_Find_Previous.Visible=false;
					Edit_Find_Next.Visible=false;
					Edit_Replace_Special.Visible=false;
				}
				// On the diagram page the page, text, form, layer, table, shape, connector, select
				// and color toolbars are shown, plus the matching diagram menus.
				if(myFormChild.tab.SelectedTab==myFormChild.tabDiagram)
				{
					toolSelections.Visible=false;
					toolRays.Visible=false;
					toolBrushes.Visible=false;
					toolPens.Visible=false;
					toolEffects.Visible=false;
					toolPage.Visible=true;
					toolText.Visible=true;
					toolForm.Visible=true;
					toolLayers.Visible=true;
					toolTables.Visible=true;
					toolShapes.Visible=true;
					toolConnectors.Visible=true;
					toolSelect.Visible=true;
					toolColor.Visible=true;
					toolOutline.Visible=false;
					toolLanguage.Visible=false;
					toolServer.Visible=false;
					toolGrammar.Visible=false;
					toolPublish.Visible=false;
					Bookmarks_Menu.Visible=false;
					Outline_Menu.Visible=false;
					Process_Menu.Visible=false;
					Filter_Menu.Visible=false;
					Technique_Menu.Visible=false;
					Language_Menu.Visible=false;
					Publish_Menu.Visible=true;
					View_Menu.Visible=true;
					Color_Menu.Visible=true;
					Insert_Text_Menu.Visible=false;
					Server_Menu.Visible=false;
					Tool_Menu.Visible=false;
					Effect_Menu.Visible=false;

					Select_Menu.Visible=true;
					Shape_Menu.Visible=true;
					Table_Menu.Visible=true;
					Connector_Menu.Visible=true;
					Insert_Menu.Visible=true;

					Image_Menu.Visible=true;

					Grammar_Menu.Visible=false;
					Layer_Menu.Visible=true;
					Text_Menu.Visible=true;
					Line_Menu.Visible=true;
					Form_Menu.Visible=true;
					Page_Menu.Visible=true;

					Edit_Find_Replace.Visible=false;
					Edit_Find_Previous.Visible=false;
					Edit_Find_Next.Visible=false;
					Edit_Replace_Special.Visible=false;
				}
				// On the server page only the server and publish toolbars are shown, plus the
				// Server and Publish menus.
				if(myFormChild.tab.SelectedTab==myFormChild.tabServer)
				{
					toolSelections.Visible=false;
					toolRays.Visible=false;
					toolBrushes.Visible=false;
					toolPens.Visible=false;
					toolEffects.Visible=false;
					toolPage.Visible=false;
					toolText.Visible=false;
					toolForm.Visible=false;
					toolLayers.Visible=false;
					toolTables.Visible=false;
					toolShapes.Visible=false;
					toolConnectors.Visible=false;
					toolSelect.Visible=false;
					toolColor.Visible=false;
					toolOutline.Visible=false;
					toolLanguage.Visible=false;
					toolServer.Visible=true;
					toolGrammar.Visible=false;
					toolPublish.Visible=true;

					Bookmarks_Menu.Visible=false;
					Outline_Menu.Visible=false;
					Process_Menu.Visible=false;
					Filter_Menu.Visible=false;
					Technique_Menu.Visible=false;
					Language_Menu.Visible=false;
					Publish_Menu.Visible=true;
					View_Menu.Visible=false;
					Color_Menu.Visible=false;
					Insert_Text_Menu.Visible=false;
					Server_Menu.Visible=true;
					Tool_Menu.Visible=false;
					Effect_Menu.Visible=false;

					Select_Menu.Visible=false;
					Shape_Menu.Visible=false;
					Table_Menu.Visible=false;
					Connector_Menu.Visible=false;
					Insert_Menu.Visible=false;

					Image_Menu.Visible=false;

					Grammar_Menu.Visible=false;
					Layer_Menu.Visible=false;
					Text_Menu.Visible=false;
					Line_Menu.Visible=false;
					Form_Menu.Visible=false;
					Page_Menu.Visible=false;

					Edit_Find_Replace.Visible=false;
					Edit_Find_Previous.Visible=false;
					Edit_Find_Next.Visible=false;
					Edit_Replace_Special.Visible=false;
				}
			}
			catch
			{}
		}
		/// <summary>
		/// The file toolbar buttons each hand off to one file routine without a try block of their
		/// own. Any exception thrown there passes out of the click handler.
		/// </summary>
		private void btnFileNew_Activate(object sender, EventArgs e)
		{
			FileNew("");
		}
		private void btnFileOpen_Activate(object sender, EventArgs e)
		{
			FileOpen();
		}
		private void btnFileWeb_Activate(object sender, EventArgs e)
		{
			FileSaveasWebPage();
		}
		private void btnFilePrint_Activate(object sender, EventArgs e)
		{
			FilePrint();
		}
		/// <summary>
		/// The painting effects set length 360 and opacity 20 before choosing the draw mode, and
		/// the mode string is passed on exactly as written. The child's caption becomes the effect
		/// name followed by " | ". These handlers have no try block; the ones on the menus return
		/// at once when no document is open.
		/// </summary>
		private void DarkenEdges_Activate(object sender, EventArgs e)
		{
			frmChild1 myFormChild=(frmChild1)this.ActiveMdiChild;
			if(myFormChild==null)
				return;
			myFormChild.imageForm1.SetLength(360);
			myFormChild.imageForm1.SetOpacity(20);
			myFormChild.imageForm1.SetDrawMode("Darken Edges");
			myFormChild.Text="Darken Edges | ";
		}
		/// <summary>
		/// Ends in the same state as HighlightEdges, but with no null check or try block. It
		/// expects a frmChild1 to be active when invoked.
		/// </summary>
		private void LightenEdges_Activate(object sender, EventArgs e)
		{
			frmChild1 myFormChild=(frmChild1)this.ActiveMdiChild;
			myFormChild.imageForm1.SetLength(360);
			myFormChild.imageForm1.SetOpacity(20);
			myFormChild.imageForm1.SetDrawMode("Lighten Edges");
			myFormChild.Text="Lighten Edges | ";

		}
		private void Quantize_Activate(object sender, EventArgs e)
		{
			QuantizePaintedColor();
		}
		/// <summary>
		/// Same sequence as the other effects: length 360, opacity 20, then the "Quantize" mode
		/// string. It is reachable from the menu handler above or from other callers.
		/// </summary>
		private void QuantizePaintedColor()
		{
			frmChild1 myFormChild=(frmChild1)this.ActiveMdiChild;
			if(myFormChild==null)
				return;
			myFormChild.imageForm1.SetLength(360);
			myFormChild.imageForm1.SetOpacity(20);
			myFormChild.imageForm1.SetDrawMode("Quantize");
			myFormChild.Text="Quantize | ";
		}
		private void Bleed_Activate(object sender, EventArgs e)
		{
			Smudge();
		}
		/// <summary>
		/// Sets only opacity, not length, so the Bleed mode keeps whatever length the image control
		/// already holds: after any other effect here that is 360. The caption says "Smudge"
		/// although the mode string passed is "Bleed".
		/// </summary>
		private void Smudge()
		{
			frmChild1 myFormChild=(frmChild1)this.ActiveMdiChild;
			if(myFormChild==null)
				return;
			myFormChild.imageForm1.SetOpacity(20);
			myFormChild.imageForm1.SetDrawMode("Bleed");
			myFormChild.Text="Smudge | ";
		}
		private void Darken_Activate(object sender, EventArgs e)
		{
			ShadowEdges();
		}
		/// <summary>
		/// Leaves the image control and caption in exactly the state DarkenEdges_Activate produces.
		/// Both menu routes are therefore interchangeable.
		/// </summary>
		private void ShadowEdges()
		{
			frmChild1 myFormChild=(frmChild1)this.ActiveMdiChild;
			if(myFormChild==null)
				return;
			myFormChild.imageForm1.SetLength(360);
			myFormChild.imageForm1.SetOpacity(20);
			myFormChild.imageForm1.SetDrawMode("Darken Edges");
			myFormChild.Text="Darken Edges | ";
		}
		private void Flare_Activate(object sender, EventArgs e)
		{
			// Like LightenEdges_Activate, this dereferences the child with no null check or try
			// block, so an MDI child of type frmChild1 must be active.
			frmChild1 myFormChild=(frmChild1)this.ActiveMdiChild;
			myFormChild.imageForm1.SetLength(360);
			myFormChild.imageForm1.SetOpacity(20);
			myFormChild.imageForm1.SetDrawMode("Flare");
			myFormChild.Text="Flare | ";
		}
		private void DarkGradient_Activate(object sender, EventArgs e)
		{
			DarkenPaintedColor();
		}
		/// <summary>
		/// No null check here either. The "Dark Gradient" mode is set after the shared length 360
		/// and opacity 20 values.
		/// </summary>
		private void DarkenPaintedColor()
		{
			frmChild1 myFormChild=(frmChild1)this.ActiveMdiChild;
			myFormChild.imageForm1.SetLength(360);
			myFormChild.imageForm1.SetOpacity(20);
			myFormChild.imageForm1.SetDrawMode("Dark Gradient");
			myFormChild.Text="Dark Gradient | ";
		}
		private void LightGradient_Activate(object sender, EventArgs e)
		{
			LightenPaintedColor();
		}
		/// <summary>
		/// Mirror of DarkenPaintedColor with the "Light Gradient" mode, and likewise expects an
		/// active frmChild1.
		/// </summary>
		private void LightenPaintedColor()
		{
			frmChild1 myFormChild=(frmChild1)this.ActiveMdiChild;
			myFormChild.imageForm1.SetLength(360);
			myFormChild.imageForm1.SetOpacity(20);
			myFormChild.imageForm1.SetDrawMode("Light Gradient");
			myFormChild.Text="Light Gradient | ";
		}
		private void WhiteMask_Activate(object sender, EventArgs e)
		{
			PaintedColorToWhite();
		}
		/// <summary>
		/// Guarded by a null check. It uses the shared length and opacity values and the "White
		/// Mask" mode, then renames the caption.
		/// </summary>
		private void PaintedColorToWhite()
		{
			frmChild1 myFormChild=(frmChild1)this.ActiveMdiChild;
			if(myFormChild==null)
				return;
			myFormChild.imageForm1.SetLength(360);
			myFormChild.imageForm1.SetOpacity(20);
			myFormChild.imageForm1.SetDrawMode("White Mask");
			myFormChild.Text="White Mask | ";
		}
		private void BlackMask_Activate(object sender, EventArgs e)
		{
			PaintedColorToBlack();
		}
		/// <summary>
		/// Identical to PaintedColorToWhite except for the "Black Mask" mode string and caption.
		/// </summary>
		private void PaintedColorToBlack()
		{
			frmChild1 myFormChild=(frmChild1)this.ActiveMdiChild;
			if(myFormChild==null)
				return;
			myFormChild.imageForm1.SetLength(360);
			myFormChild.imageForm1.SetOpacity(20);
			myFormChild.imageForm1.SetDrawMode("Black Mask");
			myFormChild.Text="Black Mask | ";
		}
		private void Lighten_Activate(object sender, EventArgs e)
		{
			HighlightEdges();
		}
		/// <summary>
		/// Produces the same settings and caption as LightenEdges_Activate, but returns quietly
		/// when no child is open.
		/// </summary>
		private void HighlightEdges()
		{
			frmChild1 myFormChild=(frmChild1)this.ActiveMdiChild;
			if(myFormChild==null)
				return;
			myFormChild.imageForm1.SetLength(360);
			myFormChild.imageForm1.SetOpacity(20);
			myFormChild.imageForm1.SetDrawMode("Lighten Edges");
			myFormChild.Text="Lighten Edges | ";
		}
		/// <summary>
		/// Switches to the diagram page before toggling the grid so the change is visible. The
		/// caption is replaced outright, so an earlier effect caption such as "Quantize | " becomes
		/// "View Grid | ".
		/// </summary>
		private void View_Grid_Activate(object sender, EventArgs e)
		{
			frmChild1 myFormChild=(frmChild1)this.ActiveMdiChild;
			if(myFormChild==null)
				return;
			myFormChild.tab.SelectedTab=myFormChild.tabDiagram;
			myFormChild.diagramForm1.ViewGrid();
			myFormChild.Text="View Grid | ";
		}
		/// <summary>
		/// Same pattern as View_Grid_Activate: diagram page first, then the snap setting, then the
		/// caption.
		/// </summary>
		private void View_Snap_To_Activate(object sender, EventArgs e)
		{
			frmChild1 myFormChild=(frmChild1)this.ActiveMdiChild;
			if(myFormChild==null)
				return;
			myFormChild.tab.SelectedTab=myFormChild.tabDiagram;
			myFormChild.diagramForm1.ViewSnapTo();
			myFormChild.Text="View Snap To | ";
		}
		private void ColorShapeBackground_Activate(object sender, EventArgs e)
		{
			ShapeColor();
		}
		/// <summary>
		/// Clears bColorDropper first, even when no child is open or the dialog is later cancelled.
		/// </summary>
		private void ShapeColor()
		{
			bColorDropper=false;
			frmChild1 myFormChild=(frmChild1)this.ActiveMdiChild;
			if(myFormChild!=null)
				try
				{
					ColorDialog MyDialog = new ColorDialog();
					MyDialog.FullOpen=true;
					// The sixteen history values seed the dialog's custom color slots. ColorDialog
					// stores custom colors as integers in 0x00BBGGRR order. Any custom colors the
					// user edits in the dialog are not copied back into the ColorHistory fields by
					// this method.
					int [] cc=new int[16] {ColorHistory1,ColorHistory2,ColorHistory3,ColorHistory4,ColorHistory5,ColorHistory6,ColorHistory7,ColorHistory8,
											  ColorHistory9,ColorHistory10,ColorHistory11,ColorHistory12,ColorHistory13,ColorHistory14,ColorHistory15,ColorHistory16};
					MyDialog.CustomColors=cc;
					MyDialog.ShowHelp=false;
					MyDialog.Color=BackColor;//set this to the background color of the form in order to not get a white background
					if (MyDialog.ShowDialog() == DialogResult.OK)
					{
							// Runs only on OK, so Cancel leaves both the shape and the caption
							// unchanged. The color goes to the diagram control even if another
							// page is selected, since the tab is not switched here.
							myFormChild.diagramForm1.SetShapeColor("FillColor", MyDialog.Color);
							myFormChild.Text="Color Shape Background | ";
					}
				}
				catch
				{}
		}
		/// <summary>
		/// Delegates to TextColor, matching the Activate-then-routine pattern used by the shape
		/// color command.
		/// </summary>
		private void ColorText_Activate(object sender, EventArgs e)
		{
			TextColor();
		}
	}
}
