/*
 * Menu handlers for the MDI main form that act on whichever child window is active. Each handler
 * casts ActiveMdiChild, forwards a color, behavior, shape, connector or insert request to that
 * child's diagram, text or image view, and writes a short status into the child's caption. Color
 * commands open a ColorDialog preloaded with sixteen history colors, and timer1_Tick fills those
 * history fields by sampling the screen pixel under the mouse. The shared flag bColorDropper ties
 * the two together: ColorDropper toggles it, the tick applies the sampled color to the active
 * child while it is set, and every dialog-based color or font command clears it first. Most
 * handlers wrap their work in a try with an empty catch, so an exception ends the handler
 * silently.
 */
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.Drawing.Drawing2D;
using System.Diagnostics;
using System.Windows.Forms;

namespace Ralvetro
{
	public partial class frmMain : System.Windows.Forms.Form
	{
		/// <summary>
		/// Asks for a color and passes it to SetShapeColor under the "TextColor" key. Nothing
		/// happens if no child is open or the dialog is cancelled.
		/// </summary>
		private void TextColor()
		{
			// Turning the dropper off first keeps timer1_Tick from overwriting the chosen color
			// with the pixel under the mouse on its next tick.
			bColorDropper = false;

			// The cast yields null when no MDI child is open. A child of another type would throw
			// here, which is outside the try.
			frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
			if (frmC != null)
			{
				try
				{
					ColorDialog c = new ColorDialog();
					c.FullOpen = true;
					// The sixteen custom slots are the history slots.
					int[] customColors = { ColorHistory1, ColorHistory2, ColorHistory3, ColorHistory4, ColorHistory5, ColorHistory6, ColorHistory7, ColorHistory8, ColorHistory9, ColorHistory10, ColorHistory11, ColorHistory12, ColorHistory13, ColorHistory14, ColorHistory15, ColorHistory16 };
					c.CustomColors = customColors;
					c.ShowHelp = false;
					// The dialog opens on the main form's own BackColor, not on the shape's
					// current color.
					c.Color = this.BackColor;
					// ShowDialog blocks until the dialog closes; only OK applies the color.
					DialogResult result = c.ShowDialog();
					if (result== DialogResult.OK)
					{
						frmC.diagramForm1.SetShapeColor("TextColor", c.Color);
						// The child's caption serves as a status line naming the last command.
						frmC.Text = "Color Text | ";
					}
				}
				catch
				{
				}
			}
		}

		private void ColorBorder_Activate(object sender, System.EventArgs e)
		{
			BorderColor();
		}

		/// <summary>
		/// Same flow as TextColor, but the chosen color goes to SetShapeColor under the
		/// "FrameColor" key.
		/// </summary>
		private void BorderColor()
		{
			bColorDropper = false;

			frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
			if (frmC != null)
			{
				try
				{
					ColorDialog c = new ColorDialog();
					c.FullOpen = true;
					int[] customColors = { ColorHistory1, ColorHistory2, ColorHistory3, ColorHistory4, ColorHistory5, ColorHistory6, ColorHistory7, ColorHistory8, ColorHistory9, ColorHistory10, ColorHistory11, ColorHistory12, ColorHistory13, ColorHistory14, ColorHistory15, ColorHistory16 };
					c.CustomColors = customColors;
					c.ShowHelp = false;

					c.Color = this.BackColor;
					DialogResult result = c.ShowDialog();
					if (result== DialogResult.OK)
					{
						frmC.diagramForm1.SetShapeColor("FrameColor", c.Color);
						frmC.Text = "Color Border | ";
					}
				}
				catch
				{
				}
			}
		}

		private void ColorShadow_Activate(object sender, System.EventArgs e)
		{
			ShadowColor();
		}

		/// <summary>
		/// Same flow as TextColor, with the "ShadowColor" key.
		/// </summary>
		private void ShadowColor()
		{
			bColorDropper = false;

			frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
			if (frmC != null)
			{
				try
				{
					ColorDialog c = new ColorDialog();
					c.FullOpen = true;
					int[] customColors = { ColorHistory1, ColorHistory2, ColorHistory3, ColorHistory4, ColorHistory5, ColorHistory6, ColorHistory7, ColorHistory8, ColorHistory9, ColorHistory10, ColorHistory11, ColorHistory12, ColorHistory13, ColorHistory14, ColorHistory15, ColorHistory16 };
					c.CustomColors = customColors;
					c.ShowHelp = false;
					c.Color = this.BackColor;
					DialogResult result = c.ShowDialog();
					if (result== DialogResult.OK)
					{
						frmC.diagramForm1.SetShapeColor("ShadowColor", c.Color);
						frmC.Text = "Color Shadow | ";
					}
				}
				catch
				{
				}
			}
		}

		private void ColorBackground_Activate(object sender, System.EventArgs e)
		{
			BackgroundColor();
		}

		/// <summary>
		/// Same flow as TextColor, with the "BackColor" key.
		/// </summary>
		private void BackgroundColor()
		{

			bColorDropper = false;

			frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
			if (frmC != null)
			{
				try
				{
					ColorDialog c = new ColorDialog();
					c.FullOpen = true;
					int[] customColors = { ColorHistory1, ColorHistory2, ColorHistory3, ColorHistory4, ColorHistory5, ColorHistory6, ColorHistory7, ColorHistory8, ColorHistory9, ColorHistory10, ColorHistory11, ColorHistory12, ColorHistory13, ColorHistory14, ColorHistory15, ColorHistory16 };
					c.CustomColors = customColors;
					c.ShowHelp = false;
					c.Color = this.BackColor;
					DialogResult result = c.ShowDialog();
					if (result== DialogResult.OK)
					{
						frmC.diagramForm1.SetShapeColor("BackColor", c.Color);
						frmC.Text = "Color Background | ";
					}
				}
				catch
				{
				}
			}
		}

		private void Gradient_Activate(object sender, System.EventArgs e)
		{
			GradientFillColor();
		}

		/// <summary>
		/// Collects two colors from two dialogs shown one after the other and passes them, with a
		/// fixed 90, to SetShapeGradient. Cancelling either dialog leaves the diagram untouched.
		/// </summary>
		private void GradientFillColor()
		{
			bColorDropper = false;

			frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
			if (frmC != null)
			{
				try
				{
					ColorDialog c = new ColorDialog();
					c.FullOpen = true;
					int[] customColors = { ColorHistory1, ColorHistory2, ColorHistory3, ColorHistory4, ColorHistory5, ColorHistory6, ColorHistory7, ColorHistory8, ColorHistory9, ColorHistory10, ColorHistory11, ColorHistory12, ColorHistory13, ColorHistory14, ColorHistory15, ColorHistory16 };
					c.CustomColors = customColors;
					c.ShowHelp = false;
					c.Color = this.BackColor;
					DialogResult result = c.ShowDialog();
					if (result== DialogResult.OK)
					{
						// The second dialog gets its own array built again from the history
						// fields. It also opens on BackColor, not on the first pick.
						ColorDialog c2 = new ColorDialog();
						c2.FullOpen = true;
						int[] customColors2 = { ColorHistory1, ColorHistory2, ColorHistory3, ColorHistory4, ColorHistory5, ColorHistory6, ColorHistory7, ColorHistory8, ColorHistory9, ColorHistory10, ColorHistory11, ColorHistory12, ColorHistory13, ColorHistory14, ColorHistory15, ColorHistory16 };
						c2.CustomColors = customColors2;
						c2.ShowHelp = false;
						c2.Color = this.BackColor;
						DialogResult result2 = c2.ShowDialog();
						if (result2== DialogResult.OK)
						{
							frmC.diagramForm1.SetShapeGradient(c.Color,c2.Color, 90);
							frmC.Text = "Color Background | ";
						}

					}
				}
				catch
				{
				}
			}
		}

		private void GradientBar_Activate(object sender, System.EventArgs e)
		{
			GradientBarColor();
		}

		/// <summary>
		/// Same two-dialog flow as GradientFillColor, but it hands the pair and 90 to
		/// SetShapeGradientBar instead.
		/// </summary>
		private void GradientBarColor()
		{
			bColorDropper = false;

			frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
			if (frmC != null)
			{
				try
				{
					ColorDialog c = new ColorDialog();
					c.FullOpen = true;
					int[] customColors;
					customColors = new int[] {ColorHistory1, ColorHistory2, ColorHistory3, ColorHistory4, ColorHistory5, ColorHistory6, ColorHistory7, ColorHistory8, ColorHistory9, ColorHistory10, ColorHistory11, ColorHistory12, ColorHistory13, ColorHistory14, ColorHistory15, ColorHistory16};
					c.CustomColors = customColors;
					c.ShowHelp = false;
					c.Color = this.BackColor;
					DialogResult result = c.ShowDialog();
					if (result== DialogResult.OK)
					{
						ColorDialog c2 = new ColorDialog();
						c2.FullOpen = true;
						customColors = new int[] {ColorHistory1, ColorHistory2, ColorHistory3, ColorHistory4, ColorHistory5, ColorHistory6, ColorHistory7, ColorHistory8, ColorHistory9, ColorHistory10, ColorHistory11, ColorHistory12, ColorHistory13, ColorHistory14, ColorHistory15, ColorHistory16};
						c2.CustomColors = customColors;
						c2.ShowHelp = false;
						c2.Color = this.BackColor;
						DialogResult result2 = c2.ShowDialog();
						if (result2== DialogResult.OK)
						{
							frmC.diagramForm1.SetShapeGradientBar(c.Color, c2.Color, 90);
							frmC.Text = "Color Background | ";
						}

					}
				}
				catch
				{
				}
			}
		}


		private void topSandBarDock_Click(object sender, System.EventArgs e)
		{
		}

		private void ModelModify_Activate(object sender, System.EventArgs e)
		{
			DrawSelection();
		}

		/// <summary>
		/// Switches the active diagram's editing mode by name. Modify, Shape, Connector, Flow,
		/// Relations and Table reach SetBehavior as plain strings, so they must match the names it
		/// recognizes.
		/// </summary>
		public void DrawSelection()
		{

			frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
			if (frmC != null)
			{
				try
				{
					frmC.diagramForm1.SetBehavior("Modify");
					frmC.Text = "Model Modify | ";
				}
				catch
				{
				}
			}
		}

		private void ModelShape_Activate(object sender, System.EventArgs e)
		{
			DrawShape();
		}

		public void DrawShape()
		{
			frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
			if (frmC != null)
			{
				try
				{
					frmC.diagramForm1.SetBehavior("Shape");
					frmC.Text = "Model Shape | ";
				}
				catch
				{
				}
			}
		}

		/// <summary>
		/// Does the same as DrawShape inline, with the "Connector" behavior.
		/// </summary>
		private void ModelConnector_Activate(object sender, System.EventArgs e)
		{
			frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
			if (frmC != null)
			{
				try
				{
					frmC.diagramForm1.SetBehavior("Connector");
					frmC.Text = "Model Connector | ";
				}
				catch
				{
				}
			}
		}

		private void ModelFlow_Activate(object sender, System.EventArgs e)
		{
			DrawFlowChart();
		}

		private void DrawFlowChart()
		{
			frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
			if (frmC != null)
			{
				try
				{
					frmC.diagramForm1.SetBehavior("Flow");
					frmC.Text = "Model Flow | ";
				}
				catch
				{
				}
			}
		}

		/// <summary>
		/// Inline behavior switch with the "Relations" name.
		/// </summary>
		private void ModelRelations_Activate(object sender, System.EventArgs e)
		{
			frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
			if (frmC != null)
			{
				try
				{
					frmC.diagramForm1.SetBehavior("Relations");
					frmC.Text = "Model Relations | ";
				}
				catch
				{
				}
			}
		}

		private void ModelTable_Activate(object sender, System.EventArgs e)
		{
			DrawTables();
		}

		private void DrawTables()
		{
			frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
			if (frmC != null)
			{
				try
				{
					frmC.diagramForm1.SetBehavior("Table");
					frmC.Text = "Model Table | ";
				}
				catch
				{
				}
			}
		}

		private void ShapeCircle_Activate(object sender, System.EventArgs e)
		{
			AddShape(34,"Circle",128,128,0);
		}

		/// <summary>
		/// Adds one shape to the active diagram. iShapeNumber, iWidth, iHeight and iStyle go to
		/// diagramForm1.AddShape unchanged, including the -1 values the ImageButton, TextBox and
		/// Button handlers pass.
		/// </summary>
		private void AddShape(int iShapeNumber, string sText, int iWidth, int iHeight, int iStyle)
		{
			frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
			if (frmC != null)
			{
				try
				{
					string sShape = sText;
					// When the text tab is showing, the editor's selected text replaces the
					// default label. On other tabs sText is used as given, including the empty
					// label of the bar and icon shapes.
					if (frmC.tab.SelectedTab == frmC.tabText)
					{
						sShape = frmC.textForm1.GetSelectedText();
					}
					frmC.diagramForm1.AddShape(iShapeNumber, sShape, iWidth, iHeight, iStyle);
					// The label actually used, default or selected text, becomes the caption.
					frmC.Text = sShape + " | ";
				}
				catch
				{
				}
			}
		}

		/// <summary>
		/// Adds a table through the diagram's own AddTable; ShapeClass_Activate is the menu entry
		/// that calls it.
		/// </summary>
		private void AddTable()
		{
			frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
			if (frmC != null)
			{
				try
				{
					frmC.diagramForm1.AddTable();
					frmC.Text = "Class  | ";
				}
				catch
				{
				}
			}
		}

		private void ShapeInvisible_Activate(object sender, System.EventArgs e)
		{
			AddShape(69,"Invisible",128,32,1);
		}

		private void ShapeRectangle_Activate(object sender, System.EventArgs e)
		{
			AddShape(69,"Rectangle",128,32,0);
		}

		private void ShapeSquare_Activate(object sender, System.EventArgs e)
		{
			AddShape(69,"Square",128,128,0);
		}

		private void ShapeCube_Activate(object sender, System.EventArgs e)
		{
			AddShape(19,"Node",128,128,0);
		}

		private void ShapeBlackHorizontal_Activate(object sender, System.EventArgs e)
		{
			AddShape(69,"",256,16,2);
		}

		private void ShapeEllipse_Activate(object sender, System.EventArgs e)
		{
			AddShape(34,"Ellipse",128,32,0);
		}

		private void ShapeRectangleVertical_Activate(object sender, System.EventArgs e)
		{
			AddShape(69,"",6,256,2);
		}

		private void ShapeNote_Activate(object sender, System.EventArgs e)
		{
			AddShape(38,"Note",256,256,0);
		}

		private void ShapeDiamond_Activate(object sender, System.EventArgs e)
		{
			AddShape(24,"Decision",256,64,0);
		}

		private void ShapeActivity_Activate(object sender, System.EventArgs e)
		{
			AddShape(8,"Activity Colletion",128,128,0);
		}

		private void Transparency_Activate(object sender, System.EventArgs e)
		{
			TranslucentColor();
		}

		/// <summary>
		/// Picks one color and sends it, with the fixed value 150, to SetShapeTransparency.
		/// </summary>
		private void TranslucentColor()
		{

			bColorDropper = false;

			frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
			if (frmC != null)
			{
				try
				{
					ColorDialog c = new ColorDialog();
					c.FullOpen = true;
					int[] customColors = { ColorHistory1, ColorHistory2, ColorHistory3, ColorHistory4, ColorHistory5, ColorHistory6, ColorHistory7, ColorHistory8, ColorHistory9, ColorHistory10, ColorHistory11, ColorHistory12, ColorHistory13, ColorHistory14, ColorHistory15, ColorHistory16 };
					c.CustomColors = customColors;
					c.ShowHelp = false;
					c.Color = this.BackColor;
					DialogResult result = c.ShowDialog();
					if (result== DialogResult.OK)
					{
						frmC.diagramForm1.SetShapeTransparency(c.Color,150);
						frmC.Text = "Color Translucency | ";
					}
				}
				catch
				{
				}
			}
		}

		private void Curved_Activate(object sender, System.EventArgs e)
		{
			CurvedConnector();
		}

		/// <summary>
		/// Sets the connector line style by name. The handlers here send "Curved", "Polyline",
		/// "Perpendicular" and "SegmentPolyline" to SetLineShape, and the same string becomes the
		/// caption.
		/// </summary>
		private void CurvedConnector()
		{
			frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
			if (frmC != null)
			{
				try
				{
					string sText = "Curved";
					frmC.diagramForm1.SetLineShape(sText);
					frmC.Text = sText + " | ";
				}
				catch
				{
				}
			}
		}

		private void PolyLine_Activate(object sender, System.EventArgs e)
		{
			MultiSegment();
		}

		private void MultiSegment()
		{
			frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
			if (frmC != null)
			{
				try
				{
					string sText = "Polyline";
					frmC.diagramForm1.SetLineShape(sText);
					frmC.Text = sText + " | ";
				}
				catch
				{
				}
			}
		}

		private void Perpendicular_Activate(object sender, System.EventArgs e)
		{
			PerpendicularConnector();
		}

		private void PerpendicularConnector()
		{
			frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
			if (frmC != null)
			{
				try
				{
					string sText = "Perpendicular";
					frmC.diagramForm1.SetLineShape(sText);
					frmC.Text = sText + " | ";
				}
				catch
				{
				}
			}
		}

		private void ShapeLayout_Activate(object sender, System.EventArgs e)
		{
			ArrangeLayout();
		}

		/// <summary>
		/// The caption is set only after SetShapeLayout returns without throwing.
		/// </summary>
		private void ArrangeLayout()
		{
			frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
			if (frmC != null)
			{
				try
				{
					string sText = "Shape Layout";
					frmC.diagramForm1.SetShapeLayout();
					frmC.Text = sText + " | ";
				}
				catch
				{
				}
			}
		}

		private void Tools_Thesaurus_Activate(object sender, System.EventArgs e)
		{
		}

		private void Window_New_Window_Activate(object sender, System.EventArgs e)
		{
			// Builds the path of Canvas.jpg by replacing the GetExeName text inside
			// ExecutablePath, then opens that path through FileNew.
			FileNew(System.Windows.Forms.Application.ExecutablePath.Replace(GetExeName(),"Canvas.jpg"));
		}

		private void Window_Close_All_Activate(object sender, System.EventArgs e)
		{
		}

		private void Insert_Numbering_Activate(object sender, System.EventArgs e)
		{
		}

		/// <summary>
		/// Inserts a stored diagram file into the active diagram, then loads the Templates toolbar
		/// and brings the diagram tab forward. For example, "Brainstorm" becomes the program folder
		/// plus Diagrams\Brainstorm.emd; the folder is ExecutablePath with the GetExeName text
		/// removed.
		/// </summary>
		public void InsertDiagram(string sDiagramName)
		{
			frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
			if (frmC != null)
			{
				try
				{
					string sPath = System.Windows.Forms.Application.ExecutablePath.Replace(GetExeName(),"") + "Diagrams\\";
					string sExt = ".emd";
					frmC.diagramForm1.InsertDiagram(sPath + sDiagramName + sExt);
					// The caption is set before the toolbar loads, so a failure in LoadToolbar or
					// in the tab switch still leaves "Inserted ..." showing.
					frmC.Text = "Inserted " + sDiagramName;

					//default to template toolbar
					frmC.diagramForm1.LoadToolbar(System.Windows.Forms.Application.ExecutablePath.Replace(GetExeName(),"Toolbars\\Templates.emd"));

					//activate diagram
					frmC.tab.SelectedTab = frmC.tabDiagram;
				}
				catch
				{
				}
			}
		}

		/// <summary>
		/// Text counterpart of InsertDiagram: it reads Dictionary\&lt;name&gt;.txt from the program
		/// folder into the text editor, then shows the text tab. "Mind Map" becomes Dictionary\Mind
		/// Map.txt.
		/// </summary>
		public void InsertText(string sInsertName)
		{
			frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
			if (frmC != null)
			{
				try
				{
					string sPath = System.Windows.Forms.Application.ExecutablePath.Replace(GetExeName(),"") + "Dictionary\\";
					string sExt = ".txt";
					frmC.textForm1.InsertFile(sPath + sInsertName + sExt);
					frmC.Text = "Inserted " + sInsertName;

					//activate text
					frmC.tab.SelectedTab = frmC.tabText;
				}
				catch
				{
				}
			}
		}

		private void Insert_MindMap_Activate(object sender, System.EventArgs e)
		{
			InsertText("Mind Map");
		}

		/// <summary>
		/// Calls ObjectGroup on the active diagram and reports the result in the caption.
		/// </summary>
		private void Object_Group_Activate(object sender, System.EventArgs e)
		{
			frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
			if (frmC != null)
			{
				try
				{
					frmC.diagramForm1.ObjectGroup();
					frmC.Text = "Created Group";
				}
				catch
				{
				}
			}
		}

		private void Object_Ungroup_Activate(object sender, System.EventArgs e)
		{
			frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
			if (frmC != null)
			{
				try
				{
					frmC.diagramForm1.ObjectUnGroup();
					frmC.Text = "Created Group";
				}
				catch
				{
				}
			}
		}

		private void Insert_Brainstorm_Activate(object sender, System.EventArgs e)
		{
			// Each Insert handler below differs only in the template name, which must match a .emd
			// file in the Diagrams folder.
			InsertDiagram("Brainstorm");
		}

		private void Insert_CauseandEffect_Activate(object sender, System.EventArgs e)
		{
			InsertDiagram("Cause and Effect");
		}

		private void Insert_CauseandEffectStableLoop_Activate(object sender, System.EventArgs e)
		{
			InsertDiagram("Cause and Effect Stable Loop");
		}

		private void Insert_CauseandEffectUnstableLoop_Activate(object sender, System.EventArgs e)
		{
			InsertDiagram("Cause and Effect Unstable Loop");
		}

		private void Insert_Chronology_Activate(object sender, System.EventArgs e)
		{
			InsertDiagram("Chronology");
		}

		private void Insert_Matrix2x2_Activate(object sender, System.EventArgs e)
		{
			InsertDiagram("Matrix 2x2");
		}

		private void Insert_Matrix4x2_Activate(object sender, System.EventArgs e)
		{
			InsertDiagram("Matrix 4x2");
		}

		private void Insert_ProblemStatement_Activate(object sender, System.EventArgs e)
		{
			InsertDiagram("Problem Statement");
		}

		private void InsertProsandCons_Activate(object sender, System.EventArgs e)
		{
			InsertDiagram("Pros and Cons");
		}

		private void Insert_ClientServerRemoting_Activate(object sender, System.EventArgs e)
		{
			InsertDiagram("Remoting Client Server Model");
		}

		private void Insert_MatrixOutcomePredictionChance_Activate(object sender, System.EventArgs e)
		{
			InsertDiagram("Matrix Outcome Prediction Chance");
		}

		private void Insert_MatrixWeightedRanking_Activate(object sender, System.EventArgs e)
		{
			InsertDiagram("Matrix Weighted Ranking");
		}

		private void Insert_MatrixHypothesisTesting_Activate(object sender, System.EventArgs e)
		{
			InsertDiagram("Matrix Hypothesis Testing");
		}

		private void Insert_MatrixUtilityofOptionvsOutcome_Activate(object sender, System.EventArgs e)
		{
			InsertDiagram("Matrix Utility of Option vs Outcome");
		}

		private void Text_Effects_Activate(object sender, System.EventArgs e)
		{
		}

		private void Insert_RemotingInterfaceModel_Activate(object sender, System.EventArgs e)
		{
			InsertDiagram("Remoting Interface Model");
		}

		private void Design_CASE_Activate(object sender, System.EventArgs e)
		{
			InsertDiagram("CASE");
		}

		private void ShapeIndividual_Activate(object sender, System.EventArgs e)
		{
			AddShape(0,"",96,96,0);
		}

		private void ShapeIcon_Activate(object sender, System.EventArgs e)
		{
			AddShape(69,"",128,128,3);
		}

		private void ShapeCapsule_Activate(object sender, System.EventArgs e)
		{
			AddShape(33,"Activity",128,32,0);
		}

		private void ShapeClass_Activate(object sender, System.EventArgs e)
		{
			AddTable();
		}

		private void ShapeResize_Activate(object sender, System.EventArgs e)
		{
			ArrangeResize();
		}

		/// <summary>
		/// SetShapeDimensions does the work; the caption only names the command.
		/// </summary>
		private void ArrangeResize()
		{
			frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
			if (frmC != null)
			{
				try
				{
					string sText = "Shape Dimensions";
					frmC.diagramForm1.SetShapeDimensions();
					frmC.Text = sText + " | ";
				}
				catch
				{
				}
			}
		}

		private void Window_Split_Activate(object sender, System.EventArgs e)
		{
		}

		private void ShapeAutoWidth_Activate(object sender, System.EventArgs e)
		{
			ArrangeSizeToText();
		}

		/// <summary>
		/// Same pattern, calling SetShapeAutoWidth.
		/// </summary>
		private void ArrangeSizeToText()
		{
			frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
			if (frmC != null)
			{
				try
				{
					string sText = "Shape Auto Width";
					frmC.diagramForm1.SetShapeAutoWidth();
					frmC.Text = sText + " | ";
				}
				catch
				{
				}
			}
		}

		private void ShapeImageButton_Activate(object sender, System.EventArgs e)
		{
			AddShape(-1,"ImageButton", -1,-1,-1);
		}

		private void ShapeTextBox_Activate(object sender, System.EventArgs e)
		{
			AddShape(-1,"TextBox", -1,-1,-1);
		}

		private void ShapeButton_Activate(object sender, System.EventArgs e)
		{
			AddShape(-1,"Button", -1,-1,-1);
		}

		private void DocumentProperties_Activate(object sender, System.EventArgs e)
		{
			FormatDocumentProperties();
		}

		/// <summary>
		/// Opens the diagram's document properties through SetDocumentProperties and names the
		/// command in the caption.
		/// </summary>
		private void FormatDocumentProperties()
		{
			frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
			if (frmC != null)
			{
				try
				{
					frmC.diagramForm1.SetDocumentProperties();
					frmC.Text = "Document Properties | ";
				}
				catch
				{
				}
			}
		}

		private void ShapeRotate_Activate(object sender, System.EventArgs e)
		{
			ArrangeRotate();
		}

		/// <summary>
		/// Same pattern, calling SetShapeRotate.
		/// </summary>
		private void ArrangeRotate()
		{
			frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
			if (frmC != null)
			{
				try
				{
					string sText = "Shape Rotate";
					frmC.diagramForm1.SetShapeRotate();
					frmC.Text = sText + " | ";
				}
				catch
				{
				}
			}
		}

		private void SegmentPolyline_Activate(object sender, System.EventArgs e)
		{
			SingleSegment();
		}

		private void SingleSegment()
		{
			frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
			if (frmC != null)
			{
				try
				{
					string sText = "SegmentPolyline";
					frmC.diagramForm1.SetLineShape(sText);
					frmC.Text = sText + " | ";
				}
				catch
				{
				}
			}
		}

		private void ShapeFont_Activate(object sender, System.EventArgs e)
		{
			SetShapeFont();
		}

		/// <summary>
		/// Shows the shared FontChooser and, on OK, applies both its font and its color to the
		/// active diagram. The color goes through the same "TextColor" key that TextColor uses.
		/// </summary>
		private void SetShapeFont()
		{
			bColorDropper = false;

			// These options are reapplied before every showing, so earlier changes to FontChooser
			// do not carry over.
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
				DialogResult result = FontChooser.ShowDialog();
				if (result== DialogResult.OK)
				{
					// The active child is looked up only after the dialog closes, so the font goes
					// to whichever child is active then. With no child open, the choice is
					// dropped.
					frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
					if (frmC != null)
					{
						string sText = "Font";
						frmC.diagramForm1.SetFont(FontChooser.Font);
						frmC.diagramForm1.SetShapeColor("TextColor", FontChooser.Color);
						frmC.Text = sText + " | ";
					}
				}
			}
			catch
			{
			}
		}

		/// <summary>
		/// Runs on every tick, whether or not the dropper is on. It samples the screen pixel under
		/// the mouse, applies it to the active child only while bColorDropper is set, and records
		/// new colors into the sixteen history slots used by the color dialogs.
		/// </summary>
		private void timer1_Tick(object sender, System.EventArgs e)
		{
			Point p = Control.MousePosition;

			// A device context for the whole display is created for this one read and deleted
			// right after, so no handle stays open between ticks.
			IntPtr hDC = CreateDC("Display", null, null, IntPtr.Zero);
			// GetPixel returns a COLORREF laid out as 0x00BBGGRR, with red in the low byte.
			int clrPixel = GetPixel(hDC, p.X, p.Y);

			DeleteDC(hDC);

			// Unpacks that layout. For 0x00336699, red is 0x99, green 0x66 and blue 0x33, giving
			// Color.FromArgb(153, 102, 51) with full alpha.
			clrpick = Color.FromArgb(clrPixel & 0xFF, (clrPixel & 0xFF00) >> 8,(clrPixel & 0xFF0000) >> 16);
			if (bColorDropper)
			{
				frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
				if (frmC != null)
				{
					// In dropper mode the sampled color becomes both the diagram's fill color and
					// the image editor's current color, and this repeats on every tick.
					frmC.diagramForm1.SetShapeColor("FillColor", clrpick);
					frmC.imageForm1.SetColor(clrpick);

					// The three bytes below come from integer RGB-to-YUV formulas, with +128 for
					// rounding and >>8 for division by 256. For white (255,255,255) they give 235,
					// 128 and 128, in the order shown in the caption.
					int C = clrpick.R;
					int D = clrpick.G;
					int E = clrpick.B;

					//http://en.wikipedia.org/wiki/YUV
					byte u = (byte)(((66 * C + 129 * D + 25 * E + 128) >> 8) + 16);
					byte y = (byte)(((-38 * C - 74 * D + 112 * E + 128) >> 8) + 128);
					byte v = (byte)(((112 * C - 94 * D - 18 * E + 128) >> 8) + 128);

					// GetHue returns degrees from 0 to 360; GetSaturation and GetBrightness return
					// 0 to 1. Each value is rounded to two places, so white shows HSL=(0, 0, 1).
					double H = Math.Round(clrpick.GetHue(),2);
					double S = Math.Round(clrpick.GetSaturation(),2);
					double L = Math.Round(clrpick.GetBrightness(),2);

					frmC.Text = "Color Set - RGB=(" + 
						clrpick.R + ", " + clrpick.G + ", " + clrpick.B + ")" + 
						"  YUV=(" + u.ToString() + ", " + y.ToString() + ", " +v.ToString() +	")" +
						"  HSL=(" + H.ToString() + ", " + S.ToString() + ", " +L.ToString() +	")";
				}
			}

			// History changes only when the sample differs from the previous tick's, so holding
			// the mouse still adds nothing.
			if (clrpick != clrLastpick)
			{
				// The comparison uses the raw COLORREF, the same 0x00BBGGRR layout
				// ColorDialog.CustomColors takes, so stored values feed the dialogs directly. A
				// color already in any slot is not stored twice.
				if (clrPixel != ColorHistory1 && clrPixel != ColorHistory2 && clrPixel != ColorHistory3 && clrPixel!= ColorHistory4 && clrPixel!= ColorHistory5 && clrPixel!= ColorHistory6 && clrPixel!= ColorHistory7 && clrPixel!= ColorHistory8 && clrPixel!= ColorHistory9 && clrPixel!= ColorHistory10 && clrPixel!= ColorHistory11 && clrPixel!= ColorHistory12 && clrPixel!= ColorHistory13 && clrPixel!= ColorHistory14 && clrPixel!= ColorHistory15 && clrPixel!= ColorHistory16)
				{
					// iColorHistory names the slot to overwrite, from 1 to 16. Any other value
					// matches no case, and nothing is written.
					switch (iColorHistory)
					{
						case 1:
							ColorHistory1 = clrPixel;
							break;
						case 2:
							ColorHistory2 = clrPixel;
							break;
						case 3:
							ColorHistory3 = clrPixel;
							break;
						case 4:
							ColorHistory4 = clrPixel;
							break;
						case 5:
							ColorHistory5 = clrPixel;
							break;
						case 6:
							ColorHistory6 = clrPixel;
							break;
						case 7:
							ColorHistory7 = clrPixel;
							break;
						case 8:
							ColorHistory8 = clrPixel;
							break;
						case 9:
							ColorHistory9= clrPixel;
							break;
						case 10:
							ColorHistory10= clrPixel;
							break;
						case 11:
							ColorHistory11= clrPixel;
							break;
						case 12:
							ColorHistory12= clrPixel;
							break;
						case 13:
							ColorHistory13= clrPixel;
							break;
						case 14:
							ColorHistory14= clrPixel;
							break;
						case 15:
							ColorHistory15= clrPixel;
							break;
						case 16:
							ColorHistory16= clrPixel;
							break;
					}
				}
				clrLastpick = clrpick;
				// The index advances on every color change, even when a duplicate was skipped.
				// After slot 16 it becomes 17 and is reset to 1, so the slots are reused in a
				// ring.
				iColorHistory++;
				if (iColorHistory > 16) 
				{
					iColorHistory = 1;
				}
			}
		}

		private void ShapeColorDropper_Activate(object sender, System.EventArgs e)
		{
			ColorDropper();
		}

		/// <summary>
		/// Flips dropper mode. While it is on, timer1_Tick paints the pixel under the mouse into
		/// the active child, and any dialog-based color or font command switches it off.
		/// </summary>
		private void ColorDropper()
		{
			if (bColorDropper)
			{
				bColorDropper = false;
			}
			else
			{
				bColorDropper = true;
			}
		}

		private void ScreenCapture_Activate(object sender, System.EventArgs e)
		{
			ScreenCaptureDesktop();
		}

		private void Wallpaper_Activate(object sender, System.EventArgs e)
		{
			SetWallpaper();
		}

		/// <summary>
		/// Sets the desktop wallpaper from whichever tab is showing. The diagram tab uses the
		/// diagram itself, and the image tab passes the image editor's file name to
		/// SetBMPWallpaper. With any other tab showing, nothing happens.
		/// </summary>
		private void SetWallpaper()
		{
			frmChild1 frmC = (frmChild1) this.ActiveMdiChild;
			if (frmC != null)
			{
				try
				{
					if (frmC.tab.SelectedTab == frmC.tabDiagram)
					{
						string sText = "Desktop Wallpaper From Diagram";
						frmC.diagramForm1.SetWallpaper();
						frmC.Text = sText + " | ";
					}
					if (frmC.tab.SelectedTab == frmC.tabImage)
					{
						string sText = "Desktop Wallpaper From Image";
						frmC.diagramForm1.SetBMPWallpaper(frmC.imageForm1.GetFilename());
						frmC.Text = sText + " | ";
					}
				}
				catch
				{
				}
			}
		}
	}
}
