/*
 * Menu and toolbar handlers on the MDI parent form that route commands to the active child window.
 * Most handlers cast ActiveMdiChild to frmChild1, look at which tab is selected (image, diagram or
 * text) and call the matching method on imageForm1, diagramForm1 or textForm1, with any exception
 * swallowed by an empty catch. Many other handlers only pass a fixed command label to
 * SetActiveChildText. The rest manage toolbar docking through sandBarManager1 and the shared
 * layout field, create new child documents, capture the screen, and export the current image to a
 * PDF file through PDF4NET.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using TD.SandBar;
using System.IO;
using O2S.Components.PDF4NET;
using O2S.Components.PDF4NET.Graphics;
using O2S.Components.PDF4NET.Graphics.Shapes;
using System.Diagnostics;

namespace Ralvetro
{
	public partial class frmMain : System.Windows.Forms.Form
	{
		/// <summary>
		/// Works on the image and diagram tabs only: the image view zooms out by a step of 1f, and
		/// the diagram view uses its own parameterless zoom-out. The cast sits inside the try, so
		/// an active child that is not a frmChild1 throws, is caught, and nothing happens.
		/// </summary>
		private void View_Zoom_Out_Activate(object sender, System.EventArgs e)
		{
			if (this.ActiveMdiChild != null)
			{
				try
				{
					frmChild1 frmChild =(frmChild1)this.ActiveMdiChild ;
					if(frmChild.tab.SelectedTab == frmChild.tabImage)
					{
						frmChild.imageForm1.ViewZoomOut(1f);
					}
					if(frmChild.tab.SelectedTab == frmChild.tabDiagram)
					{
						frmChild.diagramForm1.ViewZoomOut();
					}
				}
				catch
				{
				}
			}
		}
		/// <summary>
		/// Handlers of this shape do no image work here; they pass a fixed label to
		/// SetActiveChildText. The label is sent exactly as written, including the trailing
		/// separator and its spacing, so anything that matches on these strings must match them
		/// character for character.
		/// </summary>
		private void Image_Mode_Black_and_White_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Image Mode Black and White | ");
		}
		private void Image_Mode_Grayscale_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Image Mode Grayscale | ");
		}
		/// <summary>
		/// Acts only when the image tab is selected; on the diagram or text tab the command does
		/// nothing.
		/// </summary>
		private void Image_Mode_Transparent_GIF_Activate(object sender, System.EventArgs e)
		{
			if (this.ActiveMdiChild != null)
			{
				try
				{
					frmChild1 frmChild =(frmChild1)this.ActiveMdiChild ;
					if(frmChild.tab.SelectedTab == frmChild.tabImage)
					{
						frmChild.imageForm1.ImageModeTransparentGIF();
					}
				}
				catch
				{
				}
			}
		}
		private void Image_Resize_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Image Resize | ");
		}
		private void Image_Rotate_Flip_Horizontal_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Image Rotate Flip Horizontal | ");
		}
		private void Image_Rotate_Flip_Vertical_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Image Rotate Flip Vertical | ");
		}
		private void Image_Rotate_Clockwise_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Image Rotate Clockwise | ");
		}
		private void Image_Rotate_Counter_C_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Image Rotate Counter Clockwise | ");
		}
		private void Image_Border_Activate(object sender, System.EventArgs e)
		{
			if (this.ActiveMdiChild != null)
			{
				try
				{
					frmChild1 frmChild =(frmChild1)this.ActiveMdiChild ;
					if(frmChild.tab.SelectedTab == frmChild.tabImage)
					{
						frmChild.imageForm1.ImageBorder();
					}
				}
				catch
				{
				}
			}
		}
		private void Image_Adjustments_Correct_Photo_Perfect_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Image Adjustments Photo Perfect |");
		}
		/// <summary>
		/// Brightness goes through SetActiveChildText, while the Contrast handler below calls
		/// ImageAdjustBrightnessContrast on the image form directly.
		/// </summary>
		private void Image_Adjustments_Brightness_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Image Adjustments Brightness |");
		}
		/// <summary>
		/// Calls the combined brightness and contrast adjustment, and only when the image tab is
		/// selected.
		/// </summary>
		private void Image_Adjustments_Contrast_Activate(object sender, System.EventArgs e)
		{
			if (this.ActiveMdiChild != null)
			{
				try
				{
					frmChild1 frmChild =(frmChild1)this.ActiveMdiChild ;
					if(frmChild.tab.SelectedTab == frmChild.tabImage)
					{
						frmChild.imageForm1.ImageAdjustBrightnessContrast();
					}
				}
				catch
				{
				}
			}
		}
		private void Image_Adjustments_Color_Activate(object sender, System.EventArgs e)
		{
			if (this.ActiveMdiChild != null)
			{
				try
				{
					frmChild1 frmChild =(frmChild1)this.ActiveMdiChild ;
					if(frmChild.tab.SelectedTab == frmChild.tabImage)
					{
						frmChild.imageForm1.ImageAdjustColor();
					}
				}
				catch
				{
				}
			}
		}
		private void Image_Adjustments_Gamma_Activate(object sender, System.EventArgs e)
		{
			if (this.ActiveMdiChild != null)
			{
				try
				{
					frmChild1 frmChild =(frmChild1)this.ActiveMdiChild ;
					if(frmChild.tab.SelectedTab == frmChild.tabImage)
					{
						frmChild.imageForm1.ImageAdjustGamma();
					}
				}
				catch
				{
				}
			}
		}
		private void Image_Adjustments_Invert_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Image Adjustments Invert |");
		}
		/// <summary>
		/// Saves through FileSave before running recognition. Both calls share one try, so if
		/// FileSave throws, recognition is skipped.
		/// </summary>
		private void Process_OCR_Activate(object sender, System.EventArgs e)
		{
			if (this.ActiveMdiChild != null)
			{
				try
				{
					frmChild1 frmChild =(frmChild1)this.ActiveMdiChild ;
					if(frmChild.tab.SelectedTab == frmChild.tabImage)
					{
						FileSave();
						frmChild.imageForm1.ProcessOpticalCharacterRecognition();
					}
				}
				catch
				{
				}
			}
		}
		/// <summary>
		/// The filter handlers in this group all follow one pattern: they act only on the image tab
		/// and call one filter method on imageForm1.
		/// </summary>
		private void Filter_Jitter_Activate(object sender, System.EventArgs e)
		{
			if (this.ActiveMdiChild != null)
			{
				try
				{
					frmChild1 frmChild =(frmChild1)this.ActiveMdiChild ;
					if(frmChild.tab.SelectedTab == frmChild.tabImage)
					{
						frmChild.imageForm1.FilterJitter();
					}
				}
				catch
				{
				}
			}
		}
		private void Filter_Sphere_Activate(object sender, System.EventArgs e)
		{
			if (this.ActiveMdiChild != null)
			{
				try
				{
					frmChild1 frmChild =(frmChild1)this.ActiveMdiChild ;
					if(frmChild.tab.SelectedTab == frmChild.tabImage)
					{
						frmChild.imageForm1.FilterSpherize();
					}
				}
				catch
				{
				}
			}
		}
		private void Filter_Grid_Activate(object sender, System.EventArgs e)
		{
			if (this.ActiveMdiChild != null)
			{
				try
				{
					frmChild1 frmChild =(frmChild1)this.ActiveMdiChild ;
					if(frmChild.tab.SelectedTab == frmChild.tabImage)
					{
						frmChild.imageForm1.FilterGrid();
					}
				}
				catch
				{
				}
			}
		}
		private void Filter_Pixelate_Activate(object sender, System.EventArgs e)
		{
			if (this.ActiveMdiChild != null)
			{
				try
				{
					frmChild1 frmChild =(frmChild1)this.ActiveMdiChild ;
					if(frmChild.tab.SelectedTab == frmChild.tabImage)
					{
						frmChild.imageForm1.FilterPixelate();
					}
				}
				catch
				{
				}
			}
		}
		private void Process_Edges_Emboss_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Process Edges Emboss |");
		}
		private void Process_Edges_Orientation_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Process Edges Orientation |");
		}
		private void Process_Edges_Threshold_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Process Edges Threshold |");
		}
		private void Process_Edges_Vertical_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Process Edges Vertical |");
		}
		private void Process_Edges_Horizontal_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Process Edges Horizontal |");
		}

		private void Process_Edges_Smooth_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Process Edges Smooth |");
		}

		private void Process_Edges_Sharp_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Process Edges Sharp |");
		}
		private void Filter_Blur_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Filter Blur |");
		}
		private void Filter_Sharpen_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Filter Sharpen |");
		}
		private void Filter_Smooth_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Filter Smooth |");
		}
		private void Filter_Sharpen_Edges_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Filter Sharpen Edges |");
		}

		private void toolBar2_ButtonClick(object sender, TD.SandBar.ToolBarItemEventArgs e)
		{

		}

		private void Airbrush_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Air Brush |");
		}
		private void AirSprayer_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Air Sprayer |");
		}
		private void Brush1_Activate(object sender, System.EventArgs e)
		{
			ScriptLinerBrush();
		}
		/// <summary>
		/// Casting a null ActiveMdiChild gives null, so the null check below catches the case where
		/// no child is open. The brush helpers that follow use the same pattern and differ only in
		/// the draw-mode string they pass to SetDrawMode.
		/// </summary>
		private void ScriptLinerBrush()
		{
			frmChild1 frmChild =(frmChild1)this.ActiveMdiChild ;
			if (frmChild != null)
			{
				try
				{
					if(frmChild.tab.SelectedTab == frmChild.tabImage)
					{
						frmChild.imageForm1.SetDrawMode("ScriptLiner");
					}
				}
				catch
				{
				}
			}
		}
		private void Brush2_Activate(object sender, System.EventArgs e)
		{
			HighlinerBrush();
		}

		private void HighlinerBrush()
		{
			frmChild1 frmChild =(frmChild1)this.ActiveMdiChild ;
			if (frmChild != null)
			{
				try
				{
					if(frmChild.tab.SelectedTab == frmChild.tabImage)
					{
						frmChild.imageForm1.SetDrawMode("Highliner");
					}
				}
				catch
				{
				}
			}
		}
		private void Brush3_Activate(object sender, System.EventArgs e)
		{
			RoundBrush();
		}
		private void RoundBrush()
		{
			frmChild1 frmChild =(frmChild1)this.ActiveMdiChild ;
			if (frmChild != null)
			{
				try
				{
					if(frmChild.tab.SelectedTab == frmChild.tabImage)
					{
						frmChild.imageForm1.SetDrawMode("Round");
					}
				}
				catch
				{
				}
			}
		}
		private void Brush4_Activate(object sender, System.EventArgs e)
		{
			WhiteMopBrush();
		}
		/// <summary>
		/// Sets the draw mode first and then forces the image form's background color to white. The
		/// black mop below does the same with black.
		/// </summary>
		private void WhiteMopBrush()
		{
			frmChild1 frmChild =(frmChild1)this.ActiveMdiChild ;
			if (frmChild != null)
			{
				try
				{
					if(frmChild.tab.SelectedTab == frmChild.tabImage)
					{
						frmChild.imageForm1.SetDrawMode("WhiteMop");
						frmChild.imageForm1.SetBackgroundColor (Color.White );
					}
				}
				catch
				{
				}
			}
		}
		private void Brush5_Activate(object sender, System.EventArgs e)
		{
			BlackMopBrush();
		}
		private void BlackMopBrush()
		{
			frmChild1 frmChild =(frmChild1)this.ActiveMdiChild ;
			if (frmChild != null)
			{
				try
				{
					if(frmChild.tab.SelectedTab == frmChild.tabImage)
					{
						frmChild.imageForm1.SetDrawMode("BlackMop");
						frmChild.imageForm1.SetBackgroundColor (Color.Black );
					}
				}
				catch
				{
				}
			}
		}
		private void Brush6_Activate(object sender, System.EventArgs e)
		{
			FlatBrush();
		}
		private void FlatBrush()
		{
			frmChild1 frmChild =(frmChild1)this.ActiveMdiChild ;
			if (frmChild != null)
			{
				try
				{
					if(frmChild.tab.SelectedTab == frmChild.tabImage)
					{
						frmChild.imageForm1.SetDrawMode("FlatBrush");
					}
				}
				catch
				{
				}
			}
		}
		private void BrushFilbert_Activate(object sender, System.EventArgs e)
		{
			FilbertBrush();
		}
		private void FilbertBrush()
		{
			frmChild1 frmChild =(frmChild1)this.ActiveMdiChild ;
			if (frmChild != null)
			{
				try
				{
					if(frmChild.tab.SelectedTab == frmChild.tabImage)
					{
						frmChild.imageForm1.SetDrawMode("Filbert");
					}
				}
				catch
				{
				}
			}
		}
		private void Brush7_Activate(object sender, System.EventArgs e)
		{
			SquareWashBrush();
		}
		private void SquareWashBrush()
		{
			frmChild1 frmChild =(frmChild1)this.ActiveMdiChild ;
			if (frmChild != null)
			{
				try
				{
					if(frmChild.tab.SelectedTab == frmChild.tabImage)
					{
						frmChild.imageForm1.SetDrawMode("SquareWash");
					}
				}
				catch
				{
				}
			}
		}
		private void Brush8_Activate(object sender, System.EventArgs e)
		{
			SkyWashBrush();
		}
		private void SkyWashBrush()
		{
			frmChild1 frmChild =(frmChild1)this.ActiveMdiChild ;
			if (frmChild != null)
			{
				try
				{
					if(frmChild.tab.SelectedTab == frmChild.tabImage)
					{
						frmChild.imageForm1.SetDrawMode("Skywash");
					}
				}
				catch
				{
				}
			}
		}
		private void BrushRound_Activate(object sender, System.EventArgs e)
		{
			OvalWashBrush();
		}
		private void OvalWashBrush()
		{
			frmChild1 frmChild =(frmChild1)this.ActiveMdiChild ;
			if (frmChild != null)
			{
				try
				{
					if(frmChild.tab.SelectedTab == frmChild.tabImage)
					{
						frmChild.imageForm1.SetDrawMode("OvalWash");
					}
				}
				catch
				{
				}
			}
		}
		/// <summary>
		/// Builds the outline path by deleting the executable's name from
		/// Application.ExecutablePath and appending Dictionary\Outline.txt. String.Replace removes
		/// every occurrence of that name in the path, not only the last one. The file's text is
		/// read with FileToString and passed to PDF4NETSingleColumn.
		/// </summary>
		private void KnifeDiamond_Activate(object sender, System.EventArgs e)
		{
			string sCommentFile;
			sCommentFile	= Application.ExecutablePath.Replace(this.GetExeName(),"") + "Dictionary\\Outline.txt";
			if (sCommentFile == "")
			{
				return;
			}
			PDF4NETSingleColumn(FileToString(sCommentFile));
		}
		/// <summary>
		/// The trowel tool runs the ASP.NET save-as routine rather than a drawing command.
		/// </summary>
		private void KnifeTrowel_Activate(object sender, System.EventArgs e)
		{
			FileSaveasASPNET();
		}
		private void PencilColored_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Pencil Colored |");
		}
		private void PencilBlack_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Pencil Black |");
		}
		private void PenDip_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Pen Dip |");
		}
		private void PenRollerball_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Pen Rollerball |");
		}
		private void PenTechnical_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Pen Technical |");
		}
		/// <summary>
		/// The label sent is "Clay |", so any code that matches labels sees this tool as clay.
		/// </summary>
		private void Charcoal_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Clay |");
		}
		/// <summary>
		/// Reads the same Outline.txt as the diamond knife handler, but passes the text to PDF4NET
		/// instead of the single-column variant.
		/// </summary>
		private void Scratch_Activate(object sender, System.EventArgs e)
		{
			string sCommentFile;
			sCommentFile	= Application.ExecutablePath.Replace(this.GetExeName(),"") + "Dictionary\\Outline.txt";
			if (sCommentFile == "")
			{
				return;
			}
			PDF4NET(FileToString(sCommentFile));
		}
		private void Eraser1_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Eraser Hard |");
		}
		private void Eraser2_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Eraser Soft |");
		}
		private void Selector_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Select |");
		}
		private void ColorSelector_Activate(object sender, System.EventArgs e)
		{
			CustomColorPicker();
		}
		/// <summary>
		/// Opens a full color dialog whose 16 custom-color slots are filled from the ColorHistory1
		/// to ColorHistory16 fields. ColorDialog stores these slots as ints in 0x00BBGGRR order.
		/// The dialog starts on the main form's current BackColor, and this method never writes the
		/// picked color back into the history fields.
		/// </summary>
		private void CustomColorPicker()
		{
			ColorDialog colorDlg = new ColorDialog();

			colorDlg.FullOpen = true;
			colorDlg.CustomColors = new int[16] {ColorHistory1, ColorHistory2, ColorHistory3, ColorHistory4, ColorHistory5, ColorHistory6, ColorHistory7, ColorHistory8 ,ColorHistory9 ,ColorHistory10 ,ColorHistory11 ,ColorHistory12 ,ColorHistory13 ,ColorHistory14 ,ColorHistory15 ,ColorHistory16 };
			colorDlg.ShowHelp = true;

			colorDlg.Color = this.BackColor;
			if (colorDlg.ShowDialog() == DialogResult.OK)
			{
				// Color.ToString gives text such as "Color [Red]" for a named color, or "Color
				// [A=255, R=10, G=20, B=30]" for other colors, so the label becomes "Color | Color
				// [Red]".
				SetActiveChildText("Color | " + colorDlg.Color.ToString ());
				Form frmChild = this.ActiveMdiChild;
				if (frmChild != null)
				{
					try
					{
						// Recolors both the child window and the main form, so the next dialog
						// opens on this color. On the diagram tab the color is also applied to the
						// selected shape's FillColor.
						frmChild.BackColor = colorDlg.Color;
						this.BackColor = colorDlg.Color;
						frmChild1 f = (frmChild1)this.ActiveMdiChild ;
						if(f.tab.SelectedTab == f.tabDiagram)
						{
							f.diagramForm1.SetShapeColor("FillColor",colorDlg.Color);
						}
					}
					catch
					{
					}
				}
			}
		}
		private void IncreaseDiameter_Click(object sender, System.EventArgs e)
		{
			SetActiveChildText("Increase Diameter |");
		}
		private void DecreaseDiameter_Click(object sender, System.EventArgs e)
		{
			SetActiveChildText("Decrease Diameter |");
		}
		private void DecreaseLength_Click(object sender, System.EventArgs e)
		{
			SetActiveChildText("Decrease Length |");
		}
		private void IncreaseLength_Click(object sender, System.EventArgs e)
		{
			SetActiveChildText("Increase Length |");
		}
		private void BrushFan_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Brush Fan |");
		}
		/// <summary>
		/// The ±1 width and ray handlers send the same labels as the Increase/Decrease Diameter and
		/// Length click handlers above, so both controls act alike. The ±10 handlers send the
		/// "Large" variants.
		/// </summary>
		private void WidthMinus1_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Decrease Diameter |");
		}
		private void WidthPlus1_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Increase Diameter |");
		}
		private void RaysMinus1_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Decrease Length |");
		}
		private void RaysPlus1_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Increase Length |");
		}
		private void RaysMinus10_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Decrease Length Large |");
		}
		private void RaysPlus10_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Increase Length Large |");
		}
		private void WidthMinus10_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Decrease Diameter Large |");
		}
		private void WidthPlus10_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Increase Diameter Large |");
		}
		private void Model_Activate(object sender, System.EventArgs e)
		{
			DirectX3DRectangle();
		}


		/// <summary>
		/// Saves the document before building the rectangle model. Both calls run only on the image
		/// tab, and a FileSave failure skips the model step.
		/// </summary>
		private void DirectX3DRectangle()
		{
			if (this.ActiveMdiChild != null)
			{
				try
				{
					frmChild1 frmChild =(frmChild1)this.ActiveMdiChild ;
					if(frmChild.tab.SelectedTab == frmChild.tabImage)
					{
						FileSave();
						frmChild.imageForm1.ModelRectangle();
					}
				}
				catch
				{
				}
			}
		}
		private void ModelRayCast_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Model Ray Cast |");
		}
		private void ModelSpline_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("Model Splines |");
		}
		private void ModelCorners_Activate(object sender, System.EventArgs e)
		{
			DirectX3DPolygon();
		}


		/// <summary>
		/// Same save-then-model order as the rectangle version, but calls ModelComplex.
		/// </summary>
		private void DirectX3DPolygon()
		{
			if (this.ActiveMdiChild != null)
			{
				try
				{
					frmChild1 frmChild =(frmChild1)this.ActiveMdiChild ;
					if(frmChild.tab.SelectedTab == frmChild.tabImage)
					{
						FileSave();
						frmChild.imageForm1.ModelComplex();
					}
				}
				catch
				{
				}
			}
		}
		/// <summary>
		/// The container array is fetched once before the loop, so every toolbar steps through the
		/// same fixed order even as earlier toolbars move. For example, with 4 containers, a
		/// toolbar in container index 3 gets newIndex 4, which wraps to 0. A parent container
		/// missing from the array gives IndexOf -1, plus 1, so that toolbar goes to the first
		/// container.
		/// </summary>
		private void Move_Activate(object sender, System.EventArgs e)
		{
			ToolBarContainer[] containers = sandBarManager1.GetContainers();

			foreach (TD.SandBar.ToolBar toolBar in sandBarManager1.GetToolBars())
			{
				// Only allow move of top-level toolbars, not those hosted by a menu.
				if (toolBar.Parent is ToolBarContainer)
				{
					// Cycle through the containers (docking areas)
					int newIndex = Array.IndexOf(containers, toolBar.Parent) + 1;

					// Wrap around if we've hit the end of the container collection
					if (newIndex >= containers.Length)
						newIndex = 0;

					// Dock the toolbar to the new container
					toolBar.Redock(containers[newIndex]);
				}
			}
		}
		private void Toolbars_Float_Activate(object sender, System.EventArgs e)
		{
			// Floating starts 50 pixels in from the primary screen's top-left corner. For a screen
			// at (0,0), the first toolbar floats at (50,50).
			int pt1 = Screen.PrimaryScreen.Bounds.X + 50;
			int pt2 = Screen.PrimaryScreen.Bounds.Y + 50;



			foreach (TD.SandBar.ToolBar toolBar in sandBarManager1.GetToolBars())
			{
				// Float the toolbar
				toolBar.Float(sandBarManager1, new Point(pt1, pt2));

				// Cascade the floating toolbars a bit
				pt1 += toolBar.Parent.Width + 50;
				// The offset is read from the toolbar's parent after Float, then padded by 50. For
				// example, a 200×30 parent moves the next toolbar from (50,50) to (300,130),
				// giving a diagonal cascade.
				pt2 += toolBar.Parent.Height + 50;
			}
		}
		private void Toolbars_Dock_Activate(object sender, System.EventArgs e)
		{


			// A toolbar with no LastFixedContainer is left where it is, so one that was never
			// docked stays floating.
			foreach (TD.SandBar.ToolBar toolBar in sandBarManager1.GetToolBars())
			{
				// Re-dock the toolbar if it has a last fixed container
				if (toolBar.LastFixedContainer != null)
					toolBar.Redock(toolBar.LastFixedContainer);
			}
		}
		private void Toolbars_Save_Activate(object sender, System.EventArgs e)
		{
			// The layout is kept only in the form's layout field, in memory. Restore applies
			// whatever that field holds, so it returns to the most recent save in this run.
			layout = sandBarManager1.GetLayout(true);
		}
		private void Toolbars_Restore_Activate(object sender, System.EventArgs e)
		{
			sandBarManager1.SetLayout(layout);
		}

		private void File_Save_as_RTF_Activate(object sender, System.EventArgs e)
		{
			SetActiveChildText("File Save as Rich Text File |");
		}


		private void mnuFileNew_Activate(object sender, System.EventArgs e)
		{
			FileNew("");
		}

		/// <summary>
		/// An empty sFile means a blank document. It gets the label "File New | Document" plus the
		/// seed, which is post-incremented: a seed of 1 gives Document1 and leaves 2 for the next
		/// call. The image form loads Canvas.jpg from the executable's folder, and the diagram form
		/// loads Toolbars\Templates.emd. A non-empty sFile only sets a "File Open | " label, and
		/// nothing is loaded here.
		/// </summary>
		private void FileNew(string sFile)
		{
			frmChild1 frmChild=new frmChild1();
			if(sFile=="")
			{
				frmChild.Filename="File New | Document" + newDocumentSeed++;
				// Replace swaps the executable's name for Canvas.jpg, which points at Canvas.jpg
				// in the same folder as the executable.
				frmChild.imageForm1.FileOpen(Application.ExecutablePath.Replace(this.GetExeName(),"Canvas.jpg"));
				frmChild.imageForm1.SetDefaults ( );

				frmChild.diagramForm1.pFolderName = Application.ExecutablePath.Replace(this.GetExeName(),"Toolbars\\");
				frmChild.diagramForm1.LoadToolbar(Application.ExecutablePath.Replace(this.GetExeName(),"Toolbars\\Templates.emd"));
				// Clears the diagram's dirty state after the template load.
				frmChild.diagramForm1.ResetDirty();	
			}
			else
			{
				frmChild.Filename="File Open | " + sFile;
			}
			// MdiParent is set before Show so the window opens inside this form. ChildCommand then
			// receives the label built above.
			frmChild.MdiParent =this;
			frmChild.WindowState=FormWindowState.Maximized;
			frmChild.Show();
			frmChild.ChildCommand(frmChild.Filename);
			// Runs last, so the caption is "New Document" for both new and opened files, while
			// Filename keeps the distinguishing label.
			frmChild.Text="New Document";
		}

		/// <summary>
		/// On the image tab, page setup goes to the PDF export in Print_Image. On the text tab it
		/// calls the text form's own page setup. On the diagram tab nothing happens.
		/// </summary>
		private void File_Page_Setup_Activate(object sender, System.EventArgs e)
		{
			if (this.ActiveMdiChild != null)
			{
				try
				{
					frmChild1 frmChild =(frmChild1)this.ActiveMdiChild ;
					if(frmChild.tab.SelectedTab == frmChild.tabImage)
					{
						Print_Image ();
					}
					if(frmChild.tab.SelectedTab == frmChild.tabText)
					{
						frmChild.textForm1.FilePageSetup();
					}
				}
				catch
				{
				}
			}

		}

		private void Image_Screen_Capture_Activate(object sender, System.EventArgs e)
		{
			ScreenCaptureDesktop();
		}

		/// <summary>
		/// Minimizes the main window first, then opens a child through FileNew's non-empty branch,
		/// so no blank canvas or template is loaded. That new child is the active MDI child read
		/// back on the next line. The image form then runs screen copy, paste and date-stamped save
		/// in that order, and the main window is restored to Normal at the end.
		/// </summary>
		private void ScreenCaptureDesktop()
		{
			WindowState=FormWindowState.Minimized;
			FileNew(Application.ExecutablePath.Replace(this.GetExeName(),"Canvas.jpg"));
			frmChild1 frmChild=(frmChild1)this.ActiveMdiChild ;
			frmChild.imageForm1.EditScreenCopy ();
			frmChild.imageForm1.EditPaste ();
			frmChild.imageForm1.FileSaveDateStamp ();
			WindowState=FormWindowState.Normal;
		}

		private void File_Print_Activate(object sender, System.EventArgs e)
		{
			FilePrint();
		}
		/// <summary>
		/// The tabs are checked one after another. The image tab goes to the PDF export, while the
		/// text and diagram tabs use their own FilePrint.
		/// </summary>
		private void FilePrint()
		{
			if (this.ActiveMdiChild != null)
			{
				try
				{
					frmChild1 frmChild =(frmChild1)this.ActiveMdiChild ;
					if(frmChild.tab.SelectedTab == frmChild.tabImage)
					{
						Print_Image ();
					}
					if(frmChild.tab.SelectedTab == frmChild.tabText)
					{
						frmChild.textForm1.FilePrint();
					}
					if(frmChild.tab.SelectedTab == frmChild.tabDiagram)
					{
						frmChild.diagramForm1.FilePrint();
					}
				}
				catch
				{
				}
			}
		}

		/// <summary>
		/// As with printing, the image tab gets no preview; it runs the same PDF export in
		/// Print_Image.
		/// </summary>
		private void File_Print_Preview_Activate(object sender, System.EventArgs e)
		{
			if (this.ActiveMdiChild != null)
			{
				try
				{
					frmChild1 frmChild =(frmChild1)this.ActiveMdiChild ;
					if(frmChild.tab.SelectedTab == frmChild.tabImage)
					{
						Print_Image ();
					}
					if(frmChild.tab.SelectedTab == frmChild.tabText)
					{
						frmChild.textForm1.FilePrintPreview();
					}
					if(frmChild.tab.SelectedTab == frmChild.tabDiagram)
					{
						frmChild.diagramForm1.FilePrintPreview();
					}
				}
				catch
				{
				}
			}
		}

		/// <summary>
		/// Asks for a PDF file name, then a page layout, and writes the active image onto a single
		/// page. The image is fetched only from the image tab; if it is null, the method returns
		/// before any dialog is shown.
		/// </summary>
		private void Print_Image()
		{
			System.Drawing.Image img = null;
			SaveFileDialog dlgSave= new SaveFileDialog();
			dlgSave.Filter="PDF files|*.pdf";
			dlgSave.DefaultExt=".pdf";
			dlgSave.Title="Save Image Print File";
			dlgSave.AddExtension=true;
			dlgSave.ShowHelp=false;
			frmChild1 frmChild =(frmChild1)this.ActiveMdiChild ;
			if (frmChild != null)
			{
				try
				{
					if(frmChild.tab.SelectedTab == frmChild.tabImage)
					{
						img =frmChild.imageForm1.GetImage ();
					}
				}
				catch
				{
				}
			}
			if (img == null) return;
			// Cancelling either the save dialog or the page-size wizard ends the method without
			// writing a file.
			if (dlgSave.ShowDialog()==DialogResult.OK)
			{
				PDFDocument doc=new PDFDocument();
				PDFPage page0=doc.AddPage();
				PageSizeWizard pageSizeMode=new PageSizeWizard();
				if(pageSizeMode.ShowDialog() == DialogResult.OK)
				{
					// These checks are independent ifs, not else-ifs. If several are checked, the
					// last one in this order wins. If none is checked, the page keeps the size
					// AddPage gave it.
					if(pageSizeMode.A0.Checked == true)
					{
						page0.Size = PageSize.A0_85X118;
					}		
					if(pageSizeMode.A1.Checked == true)
					{
						page0.Size = PageSize.A1_59X85;
					}		
					if(pageSizeMode.A2.Checked == true)
					{
						page0.Size = PageSize.A2_42X59;
					}					
					if(pageSizeMode.A3.Checked == true)
					{
						page0.Size = PageSize.A3_30X42;
					}							
					if(pageSizeMode.A4.Checked == true)
					{
						page0.Size = PageSize.A4_21X30;
					}							
					if(pageSizeMode.A5.Checked == true)
					{
						page0.Size = PageSize.A5_15X21;
					}							
					if(pageSizeMode.B4.Checked == true)
					{
						page0.Size = PageSize.B4_25X35;
					}							
					if(pageSizeMode.B5.Checked == true)
					{
						page0.Size = PageSize.B5_21X25;
					}							
					if(pageSizeMode.Executive.Checked == true)
					{
						page0.Size = PageSize.Executive_7_25X10_5;
					}							
					if(pageSizeMode.Folio.Checked == true)
					{
						page0.Size = PageSize.Folio_8_5X13;
					}							
					if(pageSizeMode.Ledger.Checked == true)
					{
						page0.Size = PageSize.Ledger_17X11;
					}							
					if(pageSizeMode.Legal.Checked == true)
					{
						page0.Size = PageSize.Legal_8_5X14;
					}							
					if(pageSizeMode.Quarto.Checked == true)
					{
						page0.Size = PageSize.Quarto_8X10;
					}							
					if(pageSizeMode.TenByFourteen.Checked == true)
					{
						page0.Size = PageSize.TenByFourteen_Inches_10x14;
					}							
					if(pageSizeMode.Statement.Checked == true)
					{
						page0.Size = PageSize.Statement_5_5X8_5;
					}							
					if(pageSizeMode.Tabloid.Checked == true)
					{
						page0.Size = PageSize.Tabloid_11x17;
					}							
					// Set after the size and before drawing, so the position and size values below
					// are read as inches. For example, ImageLeft "1" and ImageWidth "4" place a
					// 4-inch-wide image 1 inch from the left edge.
					page0.LogicalUnit=new PDFInchLogicalUnit();
					// Each checked aspect option draws the image once more with its own
					// KeepAspectRatio mode. With none checked, the page is saved without the
					// image.
					if(pageSizeMode.KeepBoth.Checked == true)
					{
						page0.Canvas.DrawImage(img, ConvertStringFloat(pageSizeMode.ImageLeft.Text),ConvertStringFloat(pageSizeMode.ImageTop.Text),ConvertStringFloat(pageSizeMode.ImageWidth.Text),ConvertStringFloat(pageSizeMode.ImageHeight.Text),ConvertStringFloat(pageSizeMode.ImageAngle.Text),KeepAspectRatio.Both,100);
					}
					if(pageSizeMode.KeepWidth.Checked == true)
					{
						page0.Canvas.DrawImage(img, ConvertStringFloat(pageSizeMode.ImageLeft.Text),ConvertStringFloat(pageSizeMode.ImageTop.Text),ConvertStringFloat(pageSizeMode.ImageWidth.Text),ConvertStringFloat(pageSizeMode.ImageHeight.Text),ConvertStringFloat(pageSizeMode.ImageAngle.Text),KeepAspectRatio.Width,100);	
					}
					if(pageSizeMode.KeepHeight.Checked == true)
					{
						page0.Canvas.DrawImage(img, ConvertStringFloat(pageSizeMode.ImageLeft.Text),ConvertStringFloat(pageSizeMode.ImageTop.Text),ConvertStringFloat(pageSizeMode.ImageWidth.Text),ConvertStringFloat(pageSizeMode.ImageHeight.Text),ConvertStringFloat(pageSizeMode.ImageAngle.Text),KeepAspectRatio.Height,100);	
					}
					if(pageSizeMode.KeepNone.Checked == true)
					{
						page0.Canvas.DrawImage(img, ConvertStringFloat(pageSizeMode.ImageLeft.Text),ConvertStringFloat(pageSizeMode.ImageTop.Text),ConvertStringFloat(pageSizeMode.ImageWidth.Text),ConvertStringFloat(pageSizeMode.ImageHeight.Text),ConvertStringFloat(pageSizeMode.ImageAngle.Text),KeepAspectRatio.None,100);										
					}
					// After saving, the file name is recorded in sCurrentFile, and Process.Start
					// opens the PDF with the shell's default handler for .pdf files.
					doc.SaveToFile(dlgSave.FileName);
					sCurrentFile = dlgSave.FileName;
					Process.Start(dlgSave.FileName);
				}
			}
		}
	}
}
