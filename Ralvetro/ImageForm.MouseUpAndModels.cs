using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.Globalization;
using System.Windows.Forms;

namespace Ralvetro
{
	public partial class ImageForm : System.Windows.Forms.UserControl
	{
		// Vertex lines of the mesh being built on the blackboard.
		private string sVertices = "";

		public void SetDefaults()
		{
			iOpacity = 9;
			iRayCount = 1;
			iRadiusSize = 5;
		}

		/// <summary>
		/// Takes the tool names of the toolbars: the pens and knives draw in "Pen" mode, the pencil
		/// and brush styles in "Pencil" mode, "Select" drags a rectangle, and every other name is a
		/// ray-cast brush that DrawBrush or the Bezier brushes paint.
		/// </summary>
		public void SetDrawMode(string sMode)
		{
			sDrawModePen = sMode;
			sDrawModeRayCast = "";
			switch(sMode)
			{
				case "Select":
					sDrawMode = "Select";
					break;
				case "Pen Dip":
				case "Pen Rollerball":
				case "Pen Technical":
					sDrawMode = "Pen";
					break;
				case "Knife Diamond":
					sDrawMode = "Pen";
					sDrawModePen = "Knife1";
					break;
				case "Knife Trowel":
					sDrawMode = "Pen";
					sDrawModePen = "Knife2";
					break;
				case "ScriptLiner": case "Highliner": case "Round": case "WhiteMop": case "BlackMop":
				case "FlatBrush": case "Filbert": case "SquareWash": case "Skywash": case "OvalWash":
				case "Pencil Black": case "Pencil Colored": case "Clay":
					sDrawMode = "Pencil";
					break;
				default:
					sDrawMode = "RayCast";
					sDrawModeRayCast = sMode;
					break;
			}
		}

		// An XOR frame on the screen: drawing the same rectangle twice removes it.
		private void RubberRectangle(int x1, int y1, int x2, int y2)
		{
			Rectangle r = RectangleToScreen(Rectangle.FromLTRB(Math.Min(x1, x2), Math.Min(y1, y2), Math.Max(x1, x2), Math.Max(y1, y2)));
			ControlPaint.DrawReversibleFrame(r, Color.Black, FrameStyle.Dashed);
		}

		/// <summary>
		/// MouseUp: ends the stroke. The right button, or the end of a Select drag, gives the
		/// second corner of the selection. The model click modes add a vertex with the left button
		/// and complete the model with the right.
		/// </summary>
		private void ImageLocationSet(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			mouseDown = false;
			if (e.Button == MouseButtons.Right || (sDrawMode == "Select" && mouseMoving))
			{
				iLastRClickX = e.X;
				iLastRClickY = e.Y;
				haveRect = e.Button == MouseButtons.Left;
			}
			int x = (int)((e.X - AutoScrollPosition.X) / Zoom);
			int y = (int)((e.Y - AutoScrollPosition.Y) / Zoom);
			if (sDrawMode != "RayCastModel" && sDrawMode != "SplineRegions" && sDrawMode != "CornerMarking")
				return;
			if (e.Button == MouseButtons.Right)
			{
				ModelComplete(true);
				return;
			}
			switch(sDrawMode)
			{
				case "RayCastModel":
					DrawRayCastModel(e, true, "");
					ModelComplete(true);
					break;
				case "CornerMarking":
					DrawEdgeCrossHair(m_Bitmap, x, y, 20);
					ModelAddVertex(x, y, 0, iVertexCount == 0);
					break;
				case "SplineRegions":
					ModelAddVertex(x, y, 0, iVertexCount == 0);
					if (iControlPointCount == pt.Length)
					{
						Array.Copy(pt, 1, pt, 0, pt.Length - 1);
						iControlPointCount--;
					}
					pt[iControlPointCount++].setxy(x, y);
					Graphics g = Graphics.FromImage(m_Bitmap);
					if (bSplineRoundEdges && iControlPointCount > 1)
					{
						System.Drawing.Point[] curve = new System.Drawing.Point[iControlPointCount];
						for(int i = 0; i < iControlPointCount; i++)
							curve[i] = new System.Drawing.Point(pt[i].x, pt[i].y);
						g.DrawCurve(Pens.Blue, curve);
					}
					else
						g.FillEllipse(Brushes.Red, x - 2, y - 2, 5, 5);
					g.Dispose();
					Invalidate();
					break;
			}
		}

		public void EditPaste()
		{
			IDataObject data = Clipboard.GetDataObject();
			if (data.GetDataPresent(DataFormats.Bitmap))
			{
				m_Undo = (Bitmap)m_Bitmap.Clone();
				m_Bitmap = new Bitmap((Image)data.GetData(DataFormats.Bitmap, true));
				this.AutoScrollMinSize = new Size((int)(m_Bitmap.Width * Zoom), (int)(m_Bitmap.Height * Zoom));
				bDirty = true;
				Invalidate();
			}
		}

		public double GetZoomAmount()
		{
			return Zoom;
		}

		// The selection in image pixels while it is dragged or shown, otherwise "".
		public string GetRectangleInfo()
		{
			if (sDrawMode != "Select" || !(mouseDown || haveRect))
				return "";
			int x1 = (int)((iLastClickX - AutoScrollPosition.X) / Zoom);
			int y1 = (int)((iLastClickY - AutoScrollPosition.Y) / Zoom);
			int x2 = (int)(((mouseDown ? mouseDownX : iLastRClickX) - AutoScrollPosition.X) / Zoom);
			int y2 = (int)(((mouseDown ? mouseDownY : iLastRClickY) - AutoScrollPosition.Y) / Zoom);
			return "Selection " + x1 + ", " + y1 + " - " + (x2 - x1) + " x " + (y2 - y1);
		}

		private Image GetDesktopImage()
		{
			Rectangle r = Screen.PrimaryScreen.Bounds;
			Bitmap b = new Bitmap(r.Width, r.Height);
			Graphics g = Graphics.FromImage(b);
			g.CopyFromScreen(r.Location, System.Drawing.Point.Empty, r.Size);
			g.Dispose();
			return b;
		}

		public void FilterBlur()
		{
			Command("EnhanceBlur");
		}

		public void FilterSmooth()
		{
			Command("EnhanceSmooth");
		}

		public void FilterSharpen()
		{
			Command("EnhanceSharpen");
		}

		public void FilterSharpenEdges()
		{
			Command("EnhanceSharpenEdgesDefault");
		}

		public void ProcessEdgesEmboss()
		{
			Command("AnalyzeLaplacian");
		}

		public void ProcessEdgesOrientation()
		{
			Command("AnalyzeEdge");
		}

		public void ProcessEdgesThreshold()
		{
			mEdgeBinary_Click(this, EventArgs.Empty);
		}

		public void ProcessEdgesVertical()
		{
			Command("AnalyzeVertical");
		}

		public void ProcessEdgesHorizontal()
		{
			Command("AnalyzeHorizontal");
		}

		public void ProcessEdgesSmooth()
		{
			mEdgeSmooth_Click(this, EventArgs.Empty);
		}

		public void ProcessEdgesSharp()
		{
			Command("MeanRemoval");
		}

		// The blackboard holds a DirectX .x text model; FileSaveModel closes its frame and saves it.
		public void ModelNew()
		{
			rtbModelBlackboard.Text = "xof 0302txt 0032\nFrame Model {\n";
		}

		public void ModelResetMeshInfo()
		{
			iMeshCount = 0;
			iVertexCount = 0;
			xCenterTotal = 0;
			yCenterTotal = 0;
			sVertices = "";
			sTexCoords = "";
			ResetSpline();
		}

		public void ResetSpline()
		{
			iControlPointCount = 0;
			iInterpolatedPointCount = 0;
		}

		static string F(double d)
		{
			return d.ToString("0.####", CultureInfo.InvariantCulture);
		}

		// Image y runs down, model y up. bFirst starts a new outline.
		public void ModelAddVertex(double x, double y, double z, bool bFirst)
		{
			if (bFirst)
			{
				iVertexCount = 0;
				xCenterTotal = 0;
				yCenterTotal = 0;
				sVertices = "";
				sTexCoords = "";
				dFirstX = x;
				dFirstY = y;
			}
			iVertexCount++;
			xCenterTotal += x;
			yCenterTotal += y;
			sVertices += F(x) + ";" + F(m_Bitmap.Height - y) + ";" + F(z) + ";,\n";
			sTexCoords += F(x / m_Bitmap.Width) + ";" + F(y / m_Bitmap.Height) + ";,\n";
		}

		// Writes the outline as a mesh of triangles fanned round its centre; bSave then saves the model.
		public void ModelComplete(bool bSave)
		{
			int n = iVertexCount;
			double xc = xCenterTotal / n, yc = yCenterTotal / n;
			iMeshCount++;
			string s = "Mesh M" + iMeshCount + " {\n" + (n + 1) + ";\n" + sVertices + F(xc) + ";" + F(m_Bitmap.Height - yc) + ";0;;\n" + n + ";\n";
			for(int i = 0; i < n; i++)
				s += "3;" + i + "," + ((i + 1) % n) + "," + n + ";" + (i == n - 1 ? ";" : ",") + "\n";
			s += "MeshTextureCoords {\n" + (n + 1) + ";\n" + sTexCoords + F(xc / m_Bitmap.Width) + ";" + F(yc / m_Bitmap.Height) + ";;\n}\n}\n";
			rtbModelBlackboard.Text += s;
			iVertexCount = 0;
			if (bSave)
				Command("FileSaveModel");
		}

		public void ModelRectangle(int x, int y, int iRight, int iBottom)
		{
			ModelResetMeshInfo();
			ModelNew();
			ModelAddVertex(x, y, 0, true);
			ModelAddVertex(iRight, y, 0, false);
			ModelAddVertex(iRight, iBottom, 0, false);
			ModelAddVertex(x, iBottom, 0, false);
			ModelComplete(true);
		}

		public void ModelRectangle()
		{
			ModelRectangle(1, 1, m_Bitmap.Width, m_Bitmap.Height);
		}

		// Corner clicks, each shown by an edge cross-hair, make the outline.
		public void ModelComplex()
		{
			ModelResetMeshInfo();
			ModelNew();
			sDrawMode = "CornerMarking";
		}

		// One click casts rays to the edges round it and makes the outline.
		public void ModelRayCast()
		{
			ModelResetMeshInfo();
			sDrawMode = "RayCastModel";
		}

		// Clicks place the vertices, drawn as red points or a blue spline.
		public void ModelSplines()
		{
			ModelResetMeshInfo();
			ModelNew();
			sDrawMode = "SplineRegions";
		}
	}
}
