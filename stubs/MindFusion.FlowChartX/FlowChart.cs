// Stand-in for MindFusion.FlowChartX: the FlowChart control holding, painting, editing, printing and saving the diagram.
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Printing;
using System.Windows.Forms;
using SD = System.Drawing;

namespace MindFusion.FlowChartX
{
	public class Selection
	{
		readonly FlowChart fc;
		internal Selection(FlowChart fc) { this.fc = fc; }
		public ChartObjectCollection Objects = new ChartObjectCollection();
		public EMultiSelStyle MultiSelStyle;
		public BoxCollection Boxes
		{
			get { var l = new BoxCollection(); foreach (ChartObject o in Objects) if (o is Box) l.Add((Box)o); return l; }
		}
		public void AddObject(ChartObject o) { if (!Objects.Contains(o)) Objects.Add(o); fc.ActiveObject = o; fc.Invalidate(); }
		internal void RemoveObject(ChartObject o)
		{
			Objects.Remove(o);
			if (fc.ActiveObject == o) fc.ActiveObject = Objects.Count > 0 ? Objects[Objects.Count - 1] : null;
			fc.Invalidate();
		}
		public void Clear() { Objects.Clear(); fc.ActiveObject = null; fc.Invalidate(); }
	}

	public partial class FlowChart : ScrollableControl
	{
		public FlowChart()
		{
			SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.UserPaint | ControlStyles.ResizeRedraw | ControlStyles.Selectable, true);
			Selection = new Selection(this);
			BackColor = Color.White;
		}

		public ChartObjectCollection Objects = new ChartObjectCollection();
		public GroupCollection Groups = new GroupCollection();
		public Selection Selection;
		public ChartObject ActiveObject { get; set; }
		public PrintOptions PrintOptions = new PrintOptions();
		public bool Dirty { get; set; }
		public string ToolTip { get; set; }

		public TableCollection Tables { get { var l = new TableCollection(); foreach (ChartObject o in Objects) if (o is Table) l.Add((Table)o); return l; }  }

		RectangleF docExtents = new RectangleF(0, 0, 210, 297);
		GraphicsUnit measureUnit = GraphicsUnit.Millimeter;
		short zoom = 100;
		public RectangleF DocExtents { get { return docExtents; } set { docExtents = value; Rescroll(); } }
		public GraphicsUnit MeasureUnit { get { return measureUnit; } set { measureUnit = value; Rescroll(); } }
		public short ZoomFactor { get { return zoom; } set { zoom = Math.Max((short)1, value); Rescroll(); } }
		public float ScrollX { get { return -AutoScrollPosition.X; } set { AutoScrollPosition = new Point((int)value, -AutoScrollPosition.Y); } }
		public float ScrollY { get { return -AutoScrollPosition.Y; } set { AutoScrollPosition = new Point(-AutoScrollPosition.X, (int)value); } }

		// Defaults for new items.
		public EBoxStyle BoxStyle { get; set; }
		public Brush BoxBrush { get; set; }
		public Pen BoxPen { get; set; } = new Pen(Color.Black, 0);
		public Color BoxFillColor { get; set; } = Color.White;
		public Color BoxFrameColor { get; set; } = Color.Black;
		public Color TableFillColor { get; set; } = Color.White;
		public Color TableFrameColor { get; set; } = Color.Black;
		public Brush TableBrush { get; set; }
		public int TableColumnsCount { get; set; } = 2;
		public int TableRowsCount { get; set; }
		public float TableColWidth { get; set; } = 18;
		public float TableRowHeight { get; set; } = 6;
		public float TableCaptionHeight { get; set; } = 5;
		public string TableCaption { get; set; } = "Table";
		public ECellBorders TableCellBorders { get; set; }
		public ShapeTemplate ShapeTemplate { get; set; }
		public float ShapeRotation { get; set; }
		public Color ShadowColor { get; set; } = Color.Gray;
		public float ShadowOffsetX { get; set; }
		public float ShadowOffsetY { get; set; }
		public float PenWidth { get; set; }
		public DashStyle PenDashStyle { get; set; }
		public Color TextColor { get; set; } = Color.Black;
		public EArrowHead ArrowHead { get; set; } = EArrowHead.ahArrow;
		public EArrowHead ArrowBase { get; set; }
		public EArrowStyle ArrowStyle { get; set; }
		public EArrowTextStyle ArrowTextStyle { get; set; }
		public float ArrowHeadSize { get; set; } = 5;
		public Color ArrowColor { get; set; } = Color.Black;
		public Color ArrowFillColor { get; set; } = Color.White;
		public short ArrowSegments { get; set; } = 1;
		public EArrowAnchor BoxIncmAnchor { get; set; }
		public EArrowAnchor BoxOutgAnchor { get; set; }
		public bool BoxesExpandable { get; set; }
		public bool ShowGrid { get; set; }
		public bool AlignToGrid { get; set; }
		public float GridSize { get; set; } = 4;
		public Color GridColor { get; set; } = Color.Gray;
		public SmoothingMode AntiAlias { get; set; }
		public EImagePos BkgrImagePos { get; set; }
		public EBehavior Behavior { get; set; }
		public ERestrictToDoc RestrObjsToDoc { get; set; }
		public Color ActiveMnpColor { get; set; } = Color.White;
		public Color SelMnpColor { get; set; } = Color.Gray;
		public bool SelectAfterCreate { get; set; } = true;
		public bool AllowRefLinks { get; set; }

		// Settings kept for the designer only.
		public bool AllowInplaceEdit { get; set; }
		public bool AllowLinksRepeat { get; set; }
		public float ArrowBaseSize { get; set; }
		public bool ArrowEndsMovable { get; set; }
		public float ArrowIntermSize { get; set; }
		public bool ArrowsRetainForm { get; set; }
		public bool ArrowsSplittable { get; set; }
		public ECustomDraw BoxCustomDraw { get; set; }
		public ESelStyle BoxSelStyle { get; set; }
		public ESelStyle TableSelStyle { get; set; }
		public Cursor CurArrowCannotCreate { get; set; }
		public Cursor CurArrowEnd { get; set; }
		public Cursor CurArrowStart { get; set; }
		public Cursor CurCannotCreate { get; set; }
		public Cursor CurHorzResize { get; set; }
		public Cursor CurMainDgnlResize { get; set; }
		public Cursor CurModify { get; set; }
		public Cursor CurPointer { get; set; }
		public Cursor CurSecDgnlResize { get; set; }
		public Cursor CurVertResize { get; set; }
		public Color DisabledMnpColor { get; set; }
		public bool DynamicArrows { get; set; }
		public bool ExpandOnIncoming { get; set; }
		public SD.Font InplaceEditFont { get; set; }
		public EArrowHead IntermArrowHead { get; set; }
		public EModificationStyle ModificationStart { get; set; }
		public bool PolyTextLayout { get; set; }
		public EPrpStartOrientation PrpArrowStartOrnt { get; set; }
		public bool RecursiveExpand { get; set; }
		public bool RouteArrows { get; set; }
		public float SelHandleSize { get; set; }
		public EShadowsStyle ShadowsStyle { get; set; }
		public EShowAnchors ShowAnchors { get; set; }
		public bool ShowDisabledHandles { get; set; }
		public bool ShowScrollbars { get; set; }
		public bool ShowToolTips { get; set; }
		public ESnapToAnchor SnapToAnchor { get; set; }
		public ETableLinkStyle TableLinkStyle { get; set; }
		public bool TablesScrollable { get; set; }
		public ETableStyle TableStyle { get; set; }

		public event EventHandler<BoxMouseArgs> BoxClicked, BoxModified;
		public event EventHandler<BoxConfirmArgs> BoxCreating;
		public event EventHandler<TableMouseArgs> TableClicked, TableDblClicked, TableCellClicked, TableCellDblClicked;
		public event EventHandler<TableEventArgs> TableCreated;
		public event EventHandler<ArrowMouseArgs> ArrowClicked;
		public event EventHandler<MousePosArgs> DocClicked;

		byte[] polyShape;
		public void SetPolyShape(byte[] points) { polyShape = points; }

		internal void Modified() { Dirty = true; Invalidate(); }

		public Box CreateBox(float x, float y, float width, float height)
		{
			var b = new Box { Style = BoxStyle, ShapeTemplate = ShapeTemplate, ShapeRotation = ShapeRotation, Brush = BoxBrush, FillColor = BoxFillColor, FrameColor = BoxFrameColor,
				TextColor = TextColor, IncmAnchor = BoxIncmAnchor, OutgAnchor = BoxOutgAnchor, Expandable = BoxesExpandable, PolyPoints = polyShape };
			b.Defaults(this);
			if (BoxPen != null && BoxPen.Brush != null) b.Pen = BoxPen;
			b.BoundingRect = new RectangleF(x, y, width, height);
			Add(b);
			return b;
		}

		public Table CreateTable(float x, float y, float width, float height)
		{
			var t = new Table { Caption = TableCaption, Brush = TableBrush, FillColor = TableFillColor, FrameColor = TableFrameColor, TextColor = TextColor,
				CaptionHeight = TableCaptionHeight, RowHeight = TableRowHeight, CellBorders = TableCellBorders };
			t.Defaults(this);
			t.SetColumns(TableColumnsCount, TableColWidth);
			t.RowsCount = TableRowsCount;
			t.BoundingRect = new RectangleF(x, y, width, height);
			Add(t);
			return t;
		}

		public Arrow CreateArrow(Node origin, Node destination)
		{
			var a = new Arrow { Origin = origin, Destination = destination, ArrowHead = ArrowHead, ArrowBase = ArrowBase, ArrowHeadSize = ArrowHeadSize, Style = ArrowStyle,
				SegmentCount = ArrowSegments, TextStyle = ArrowTextStyle, FrameColor = ArrowColor, FillColor = ArrowFillColor, TextColor = TextColor };
			a.Defaults(this);
			a.Route();
			Add(a);
			return a;
		}

		public Group CreateGroup(Node main)
		{
			var g = new Group { MainObject = main };
			main.SubordinateGroup = g;
			Groups.Add(g);
			return g;
		}

		public void DestroyGroup(Group g)
		{
			Groups.Remove(g);
			if (g.MainObject != null) g.MainObject.SubordinateGroup = null;
		}

		public void Add(ChartObject o)
		{
			o.fc = this;
			Objects.Add(o);
			Modified();
		}

		public void DeleteObject(ChartObject o)
		{
			if (o is Node)
				foreach (ChartObject a in Objects.ToArray())
					if (a is Arrow && (((Arrow)a).Origin == o || ((Arrow)a).Destination == o)) DeleteObject(a);
			if (o.SubordinateGroup != null) DestroyGroup(o.SubordinateGroup);
			Selection.Objects.Remove(o);
			if (ActiveObject == o) ActiveObject = null;
			Objects.Remove(o);
			o.fc = null;
			Modified();
		}

		public void ClearAll()
		{
			foreach (ChartObject o in Objects) o.fc = null;
			Objects.Clear(); Groups.Clear(); Selection.Objects.Clear(); ActiveObject = null;
			Modified();
		}

		internal void Reroute(Node n)
		{
			foreach (ChartObject o in Objects)
			{
				var a = o as Arrow;
				if (a != null && (a.Origin == n || a.Destination == n)) a.Route();
			}
		}

		// View.

		internal float PixelsPerUnit() { return UnitPx(96); }

		float UnitPx(float dpi)
		{
			switch (measureUnit)
			{
				case GraphicsUnit.Point: return dpi / 72;
				case GraphicsUnit.Inch: return dpi;
				case GraphicsUnit.Millimeter: return dpi / 25.4f;
				case GraphicsUnit.Document: return dpi / 300;
				default: return dpi / 96;
			}
		}

		// Maps document coordinates to device pixels: the unit, the zoom, and the document's top-left at a device offset.
		// Fonts keep their size in points at the zoom, so text is drawn with the unit's scale divided out (ChartObject.FontK).
		Matrix View(float zoomPercent, PointF deviceOrigin, float dpi)
		{
			float s = UnitPx(dpi) * zoomPercent / 100;
			return new Matrix(s, 0, 0, s, deviceOrigin.X - docExtents.X * s, deviceOrigin.Y - docExtents.Y * s);
		}

		void Setup(Graphics g, float zoomPercent, PointF deviceOrigin, float dpi)
		{
			g.PageUnit = GraphicsUnit.Pixel;
			g.PageScale = 1;
			g.Transform = View(zoomPercent, deviceOrigin, dpi);
			ChartObject.FontK = UnitPx(dpi);
			g.SmoothingMode = AntiAlias == SmoothingMode.Invalid ? SmoothingMode.Default : AntiAlias;
			g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias;
		}

		void Rescroll()
		{
			float k = PixelsPerUnit() * zoom / 100;
			AutoScrollMinSize = new Size((int)(docExtents.Width * k), (int)(docExtents.Height * k));
			Invalidate();
		}

		PointF ToDoc(Point p)
		{
			Matrix m = View(zoom, AutoScrollPosition, 96);
			m.Invert();
			PointF[] a = { p };
			m.TransformPoints(a);
			return a[0];
		}

		void Render(Graphics g, bool interactive)
		{
			using (var b = new SD.SolidBrush(BackColor)) g.FillRectangle(b, docExtents);
			if (BackgroundImage != null) ChartObject.DrawPicture(g, BackgroundImage, BkgrImagePos, docExtents);
			if (ShowGrid && GridSize > 0)
				using (var p = new SD.Pen(GridColor, 0))
				{
					for (float x = docExtents.Left; x <= docExtents.Right; x += GridSize) g.DrawLine(p, x, docExtents.Top, x, docExtents.Bottom);
					for (float y = docExtents.Top; y <= docExtents.Bottom; y += GridSize) g.DrawLine(p, docExtents.Left, y, docExtents.Right, y);
				}
			foreach (ChartObject o in Objects) o.Draw(g);
			if (!interactive) return;
			foreach (ChartObject o in Selection.Objects)
			{
				if (o.fc != this) continue;
				Color c = o == ActiveObject ? ActiveMnpColor : SelMnpColor;
				float h = Handle();
				using (var p = new SD.Pen(Color.FromArgb(255, c == Color.White ? Color.Black : c), 0) { DashStyle = DashStyle.Dash })
				using (var b = new SD.SolidBrush(c))
				{
					RectangleF r = o.Bounds;
					if (o is Node) g.DrawRectangle(p, r.X, r.Y, r.Width, r.Height);
					PointF[] pts = o is Arrow ? ((Arrow)o).ControlPoints.ToArray() : new[] { r.Location, new PointF(r.Right, r.Y), new PointF(r.X, r.Bottom), new PointF(r.Right, r.Bottom) };
					foreach (PointF q in pts) { g.FillRectangle(b, q.X - h / 2, q.Y - h / 2, h, h); g.DrawRectangle(Pens.Black, q.X - h / 2, q.Y - h / 2, h, h); }
				}
			}
			if (drag == Drag.None) return;
			using (var p = new SD.Pen(Color.Gray, 0) { DashStyle = DashStyle.Dot })
			{
				if (drag == Drag.Arrow) g.DrawLine(p, downPt, curPt);
				else if (drag == Drag.Create || drag == Drag.Rubber) { RectangleF r = DragRect(); g.DrawRectangle(p, r.X, r.Y, r.Width, r.Height); }
			}
		}

		// Handle size and hit tolerance: six device pixels in document units.
		float Handle() { return 6 / (PixelsPerUnit() * zoom / 100); }

		protected override void OnPaint(PaintEventArgs e)
		{
			Graphics g = e.Graphics;
			g.Clear(Color.FromArgb(BackColor.R * 9 / 10, BackColor.G * 9 / 10, BackColor.B * 9 / 10));
			Setup(g, zoom, AutoScrollPosition, 96);
			Render(g, true);
			base.OnPaint(e);
		}

		public Bitmap CreateBmpFromChart()
		{
			float k = PixelsPerUnit();
			var bmp = new Bitmap(Math.Max(1, (int)Math.Ceiling(docExtents.Width * k)), Math.Max(1, (int)Math.Ceiling(docExtents.Height * k)));
			using (Graphics g = Graphics.FromImage(bmp))
			{
				Setup(g, 100, PointF.Empty, 96);
				Render(g, false);
			}
			return bmp;
		}

		public void FitDocToObjects(float margin)
		{
			if (Objects.Count == 0) return;
			RectangleF r = Objects[0].Bounds;
			foreach (ChartObject o in Objects) r = RectangleF.Union(r, o.Bounds);
			r.Inflate(margin, margin);
			DocExtents = r;
		}

		public void ZoomToFit()
		{
			float k = PixelsPerUnit();
			if (docExtents.Width <= 0 || docExtents.Height <= 0) return;
			ZoomFactor = (short)Math.Max(1, Math.Min(ClientSize.Width / (docExtents.Width * k), ClientSize.Height / (docExtents.Height * k)) * 100);
		}
		public void ZoomIn() { ZoomFactor = (short)Math.Min(short.MaxValue, zoom * 5 / 4); }
		public void ZoomOut() { ZoomFactor = (short)(zoom * 4 / 5); }

		public void ScrollTo(float x, float y)
		{
			float k = PixelsPerUnit() * zoom / 100;
			AutoScrollPosition = new Point((int)((x - docExtents.X) * k), (int)((y - docExtents.Y) * k));
			Invalidate();
		}

		// Printing at PrintOptions.Scale percent, on as many pages as the diagram covers, each with the header line above.
		PrintDocument PrintDoc()
		{
			var pd = new PrintDocument();
			int page = 0;
			pd.DocumentName = PrintOptions.DocumentName;
			pd.BeginPrint += delegate { page = 0; };
			pd.PrintPage += (s, e) =>
			{
				Graphics g = e.Graphics;
				Rectangle m = e.MarginBounds;
				float k = UnitPx(100) * PrintOptions.Scale / 100;
				int columns = Math.Max(1, (int)Math.Ceiling(docExtents.Width * k / m.Width - 0.001));
				int rows = Math.Max(1, (int)Math.Ceiling(docExtents.Height * k / m.Height - 0.001));
				// Mono's printer Graphics places text in points, so the page is laid out in them there
				bool printer = !pd.PrintController.IsPreview;
				float dpi = printer ? 72 : g.DpiX;
				if (printer)
				{
					g.PageUnit = GraphicsUnit.Point;
					g.ResetClip();
					g.Transform = new Matrix(0.72f, 0, 0, 0.72f, 0, 0); // the Graphics carries over from page to page
				}
				if (!string.IsNullOrEmpty(PrintOptions.HeaderFormat))
					g.DrawString(PrintOptions.HeaderFormat.Replace("%D", PrintOptions.DocumentName), Font, Brushes.Black, m.X, e.PageBounds.Top + (m.Top - e.PageBounds.Top) / 2);
				Setup(g, PrintOptions.Scale, new PointF((m.X - page % columns * m.Width) * dpi / 100, (m.Y - page / columns * m.Height) * dpi / 100), dpi);
				if (printer)
				{
					g.PageUnit = GraphicsUnit.Point;
					g.Transform = g.Transform; // set again in the new unit; Mono would place the first shape by the old one
				}
				// clipped to the margins, taken into the diagram's units
				Matrix back = g.Transform;
				back.Invert();
				var corners = new[] { new PointF(m.Left * dpi / 100, m.Top * dpi / 100), new PointF(m.Right * dpi / 100, m.Bottom * dpi / 100) };
				back.TransformPoints(corners);
				g.SetClip(RectangleF.FromLTRB(corners[0].X, corners[0].Y, corners[1].X, corners[1].Y));
				Render(g, false);
				e.HasMorePages = ++page < columns * rows;
			};
			return pd;
		}
		public void Print() { PrintDoc().Print(); }
		public void PrintPreview() { using (var d = new PrintPreviewDialog { Document = PrintDoc() }) d.ShowDialog(); }
	}
}
