// Stand-in for MindFusion.FlowChartX: enums, brushes, pen, anchors, shape templates, event args and print options.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using SD = System.Drawing;

namespace MindFusion.FlowChartX
{
	public enum EBoxStyle { bsRectangle, bsRoundRect, bsEllipse, bsRhombus, bsPolygon, bsDelay, bsShape, bsTemplateDraw, bsProgrammed, ebsOrb, embsUser, Custom, Borderless, bsRect = bsRectangle, bsRoundedRect = bsRoundRect }
	public enum EBehavior { Modify, FlowChart, CreateBox, CreateArrow, CreateTable, TableRelations, Creating, bhModify = Modify, bhFlowChart = FlowChart, bhCreateArrow = CreateArrow }
	public enum EImagePos { DIP_CenterCenter, DIP_Fit, DIP_Stretch, DIP_Tile, DIP_TopLeft, DIP_BottomLeft, DIP_TopRight, DIP_BottomRight, imgCenter = DIP_CenterCenter, imgStretch = DIP_Stretch, imTile = DIP_Tile, ipTile = DIP_Tile, ipStretch = DIP_Stretch }
	public enum EArrowHead { ahNone, ahArrow, ahTriangle, ahCircle, ahTetragon, ahRhombus, ahBowArrow, ahPointerArrow, ahPentagon, ahDoubleArrow, ahReversed, ahRevTriangle, ahQuill, ahRevWithLine, ahRevWithCirc, ahBackSlash, ahSlash, ahMediumFilledArrow }
	public enum EArrowStyle { asPolyline, asBezier, asCascading, AS_Polyline = asPolyline }
	public enum EArrowTextStyle { atsCenter, ATS_Segmented, ATS_Centered = atsCenter }
	public enum EColumnStyle { csLabels, csAutoWidth, ecsIcon, ecsPrimaryKey, AutoWidth = csAutoWidth }
	public enum ECellBorders { cbSystem3D, cbFrame, ecbAll }
	public enum EMarkStyle { msRectangle, msNone, msCustom }
	public enum EObjectType { otBox, otTable, otArrow }
	public enum ERestrictToDoc { rdNoRestriction, rdIntersection, rdInsideOnly }
	public enum EPrpStartOrientation { psoAuto, soVertical }
	public enum EArrowAnchor { aaNone, aaTextY }
	public enum ESelStyle { sstHatchFrame, sstDashFrame, sstSquareHandles }
	public enum EShowAnchors { saAuto, saNever }
	public enum ESnapToAnchor { saOnCreate, saOnCreateOrModify }
	public enum ECustomDraw { cdNone }
	public enum EModificationStyle { msSelectedOnly }
	public enum EShadowsStyle { ssOneLevel }
	public enum ETableLinkStyle { tlsRows }
	public enum ETableStyle { tsRectangle }
	public enum EMultiSelStyle { }

	public abstract class Brush
	{
		internal abstract SD.Brush Create(RectangleF r);
	}

	public class SolidBrush : Brush
	{
		public Color Color;
		public SolidBrush(Color color) { Color = color; }
		internal override SD.Brush Create(RectangleF r) { return new SD.SolidBrush(Color); }
	}

	public class LinearGradientBrush : Brush
	{
		public Color Color1, Color2;
		public float Angle;
		public ColorBlend InterpolationColor;
		public LinearGradientBrush(Color c1, Color c2) : this(c1, c2, 0) { }
		public LinearGradientBrush(Color c1, Color c2, float angle) { Color1 = c1; Color2 = c2; Angle = angle; }
		internal override SD.Brush Create(RectangleF r)
		{
			if (r.Width < 1) r.Width = 1;
			if (r.Height < 1) r.Height = 1;
			var b = new SD.Drawing2D.LinearGradientBrush(r, Color1, Color2, Angle);
			if (InterpolationColor != null && InterpolationColor.Colors.Length > 1) b.InterpolationColors = InterpolationColor;
			return b;
		}
	}

	public class Pen
	{
		public Brush Brush;
		public Color Color = Color.Black;
		public float Width;
		public DashStyle DashStyle;
		public Pen(Brush brush) { Brush = brush; }
		public Pen(Color color, float width) { Color = color; Width = width; }
		internal SD.Pen Create(RectangleF r)
		{
			var p = Brush != null ? new SD.Pen(Brush.Create(r), Width) : new SD.Pen(Color, Width);
			p.DashStyle = DashStyle;
			return p;
		}
	}

	public class AnchorPoint
	{
		public float X, Y;
		public bool AllowIncoming, AllowOutgoing;
		public EMarkStyle MarkStyle;
		public Color Color;
		public AnchorPoint(float x, float y, bool allowIn, bool allowOut) : this(x, y, allowIn, allowOut, EMarkStyle.msNone, Color.Black) { }
		public AnchorPoint(float x, float y, bool allowIn, bool allowOut, EMarkStyle markStyle, Color color)
		{ X = x; Y = y; AllowIncoming = allowIn; AllowOutgoing = allowOut; MarkStyle = markStyle; Color = color; }
	}

	public class AnchorPattern
	{
		public AnchorPoint[] Points;
		public AnchorPattern(AnchorPoint[] points) { Points = points; }
		public static AnchorPattern Decision1In3Out = new AnchorPattern(new[] {
			new AnchorPoint(50, 0, true, false), new AnchorPoint(0, 50, false, true), new AnchorPoint(100, 50, false, true), new AnchorPoint(50, 100, false, true) });
		public static AnchorPattern Decision2In2Out = new AnchorPattern(new[] {
			new AnchorPoint(50, 0, true, false), new AnchorPoint(0, 50, true, false), new AnchorPoint(100, 50, false, true), new AnchorPoint(50, 100, false, true) });
		public static AnchorPattern TopInBottomOut = new AnchorPattern(new[] { new AnchorPoint(50, 0, true, false), new AnchorPoint(50, 100, false, true) });
	}

	// A shape outline: polygons in percent of the box, or an ellipse when Points is null.
	public class ShapeTemplate
	{
		public string Id;
		internal PointF[][] Outlines;
		ShapeTemplate(string id, params PointF[][] outlines) { Id = id; Outlines = outlines; }

		static PointF[] P(params float[] v)
		{
			var r = new PointF[v.Length / 2];
			for (int i = 0; i < r.Length; i++) r[i] = new PointF(v[2 * i], v[2 * i + 1]);
			return r;
		}
		static PointF[] Ngon(int n, float start)
		{
			var r = new PointF[n];
			for (int i = 0; i < n; i++)
			{
				double a = start + 2 * Math.PI * i / n;
				r[i] = new PointF(50 + 50 * (float)Math.Cos(a), 50 + 50 * (float)Math.Sin(a));
			}
			return r;
		}

		public static readonly ShapeTemplate[] Shapes = Build();

		static ShapeTemplate[] Build()
		{
			var l = new List<ShapeTemplate> {
				new ShapeTemplate("Rectangle", P(0, 0, 100, 0, 100, 100, 0, 100)),
				new ShapeTemplate("Ellipse", (PointF[])null),
				new ShapeTemplate("Decision", P(50, 0, 100, 50, 50, 100, 0, 50)),
				new ShapeTemplate("Triangle", P(50, 0, 100, 100, 0, 100)),
				new ShapeTemplate("Cylinder", P(0, 10, 50, 0, 100, 10, 100, 90, 50, 100, 0, 90), P(0, 10, 50, 20, 100, 10)),
				new ShapeTemplate("Alternative", P(10, 0, 90, 0, 100, 10, 100, 90, 90, 100, 10, 100, 0, 90, 0, 10)),
				new ShapeTemplate("Card", P(20, 0, 100, 0, 100, 100, 0, 100, 0, 20)),
				new ShapeTemplate("ConeUp", P(50, 0, 100, 90, 50, 100, 0, 90)),
				new ShapeTemplate("ConeDown", P(0, 10, 50, 0, 100, 10, 50, 100)),
				new ShapeTemplate("Actor", P(35, 0, 65, 0, 65, 30, 35, 30), P(50, 30, 50, 65), P(10, 45, 90, 45), P(50, 65, 15, 100), P(50, 65, 85, 100)),
				new ShapeTemplate("Document", P(0, 0, 100, 0, 100, 85, 75, 95, 50, 85, 25, 75, 0, 85)),
				new ShapeTemplate("Parallelogram", P(20, 0, 100, 0, 80, 100, 0, 100)),
				new ShapeTemplate("Trapezoid", P(20, 0, 80, 0, 100, 100, 0, 100)),
				new ShapeTemplate("Arrow", P(0, 30, 60, 30, 60, 0, 100, 50, 60, 100, 60, 70, 0, 70)),
				new ShapeTemplate("Star", P(50, 0, 61, 35, 98, 35, 68, 57, 79, 91, 50, 70, 21, 91, 32, 57, 2, 35, 39, 35)),
				new ShapeTemplate("Cross", P(35, 0, 65, 0, 65, 35, 100, 35, 100, 65, 65, 65, 65, 100, 35, 100, 35, 65, 0, 65, 0, 35, 35, 35)),
			};
			// The slots after the listed shapes are filled with generated regular polygons named
			// "Polygon" plus their index, up to 71 entries. The library's predefined shapes each
			// have their own drawn outline.
			for (int i = l.Count; i < 71; i++) l.Add(new ShapeTemplate("Polygon" + i, Ngon(3 + i % 8, (float)(i * Math.PI / 16))));
			return l.ToArray();
		}

		public static ShapeTemplate FromId(string id)
		{
			foreach (var s in Shapes) if (s.Id == id) return s;
			return null;
		}
		public static ShapeTemplate Cylinder { get { return FromId("Cylinder"); } }
		public static ShapeTemplate Alternative { get { return FromId("Alternative"); } }
		public static ShapeTemplate Card { get { return FromId("Card"); } }
		public static ShapeTemplate ConeUp { get { return FromId("ConeUp"); } }
		public static ShapeTemplate ConeDown { get { return FromId("ConeDown"); } }
	}

	public class PrintOptions
	{
		public int Scale = 100;
		public string HeaderFormat = "";
		public string DocumentName = "";
	}

	public class BoxMouseArgs : EventArgs
	{
		public Box Box; public MouseButtons Button; public float X, Y;
		public BoxMouseArgs(Box box, MouseButtons button, float x, float y) { Box = box; Button = button; X = x; Y = y; }
	}
	public class BoxConfirmArgs : EventArgs
	{
		public Box Box; public bool Confirm = true;
		public BoxConfirmArgs(Box box) { Box = box; }
	}
	public class TableMouseArgs : EventArgs
	{
		public Table Table; public MouseButtons Button; public int Column, Row;
		public TableMouseArgs(Table table, MouseButtons button, int column, int row) { Table = table; Button = button; Column = column; Row = row; }
	}
	public class TableEventArgs : EventArgs
	{
		public Table Table;
		public TableEventArgs(Table table) { Table = table; }
	}
	public class ArrowMouseArgs : EventArgs
	{
		public Arrow Arrow; public MouseButtons Button;
		public ArrowMouseArgs(Arrow arrow, MouseButtons button) { Arrow = arrow; Button = button; }
	}
	public class MousePosArgs : EventArgs
	{
		public float X, Y; public MouseButtons Button;
		public MousePosArgs(float x, float y, MouseButtons button) { X = x; Y = y; Button = button; }
	}
}
