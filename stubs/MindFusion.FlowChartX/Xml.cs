// Stand-in for MindFusion.FlowChartX: saving and loading the diagram as plain XML.
// <FlowChart DocExtents="x,y,w,h" MeasureUnit="Pixel" BackColor="AARRGGBB"> holds, in z-order, <Box>, <Table> (<Column Style Width/>, <Row><Cell>text</Cell></Row>)
// and <Arrow Origin Destination> (indexes of earlier elements), then <Group Main="i" Attached="i j"/>. Other attributes are optional;
// colours are ARGB hex, numbers invariant, enums by name, pictures base64 PNG, brushes "S color" or "G color1 color2 angle".
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Xml.Linq;
using SD = System.Drawing;

namespace MindFusion.FlowChartX
{
	public partial class FlowChart
	{
		static readonly CultureInfo CI = CultureInfo.InvariantCulture;

		static string N(float v) { return v.ToString("R", CI); }
		static string Ns(params float[] v) { return string.Join(",", v.Select(N)); }
		static float[] Fs(string s) { return s.Length == 0 ? new float[0] : s.Split(',', ' ').Where(x => x.Length > 0).Select(x => float.Parse(x, CI)).ToArray(); }
		static string Col(Color c) { return c.ToArgb().ToString("X8"); }
		static Color Col(string s) { return Color.FromArgb(int.Parse(s, NumberStyles.HexNumber)); }
		static string Img(Image i) { using (var m = new MemoryStream()) { i.Save(m, ImageFormat.Png); return Convert.ToBase64String(m.ToArray()); } }
		static Image Img(string s) { using (var m = new MemoryStream(Convert.FromBase64String(s))) using (var i = Image.FromStream(m)) return new Bitmap(i); }

		static string S(XElement e, string n, string d) { var a = e.Attribute(n); return a == null ? d : a.Value; }
		static float F(XElement e, string n, float d) { var a = e.Attribute(n); return a == null ? d : float.Parse(a.Value, CI); }
		static bool B(XElement e, string n) { return S(e, n, "") == "true"; }
		static Color C(XElement e, string n, Color d) { var a = e.Attribute(n); return a == null ? d : Col(a.Value); }
		static T E<T>(XElement e, string n, T d) where T : struct { var a = e.Attribute(n); return a == null ? d : (T)Enum.Parse(typeof(T), a.Value); }

		// Brushes: "S color" or "G color1 color2 angle [color:position ...]".
		static string Br(Brush b)
		{
			var s = b as SolidBrush;
			if (s != null) return "S " + Col(s.Color);
			var g = (LinearGradientBrush)b;
			string r = "G " + Col(g.Color1) + " " + Col(g.Color2) + " " + N(g.Angle);
			if (g.InterpolationColor != null)
				for (int i = 0; i < g.InterpolationColor.Colors.Length; i++) r += " " + Col(g.InterpolationColor.Colors[i]) + ":" + N(g.InterpolationColor.Positions[i]);
			return r;
		}
		static Brush Br(string s)
		{
			string[] p = s.Split(' ');
			if (p[0] == "S") return new SolidBrush(Col(p[1]));
			var g = new LinearGradientBrush(Col(p[1]), Col(p[2]), float.Parse(p[3], CI));
			if (p.Length > 4)
			{
				var cb = new ColorBlend(p.Length - 4);
				for (int i = 4; i < p.Length; i++) { string[] q = p[i].Split(':'); cb.Colors[i - 4] = Col(q[0]); cb.Positions[i - 4] = float.Parse(q[1], CI); }
				g.InterpolationColor = cb;
			}
			return g;
		}

		XElement Save(ChartObject o, bool images)
		{
			var e = new XElement(o.getType() == EObjectType.otBox ? "Box" : o.getType() == EObjectType.otTable ? "Table" : "Arrow");
			Action<string, object> a = (k, v) => { if (v != null) e.SetAttributeValue(k, v); };
			a("Tag", o.Tag); a("ToolTip", o.ToolTip);
			a("FillColor", Col(o.FillColor)); a("FrameColor", Col(o.FrameColor)); a("ShadowColor", Col(o.ShadowColor));
			a("Shadow", Ns(o.ShadowOffsetX, o.ShadowOffsetY)); a("PenWidth", N(o.PenWidth)); a("PenDash", o.PenDashStyle);
			a("Font", o.Font.Name + "," + N(o.Font.Size) + "," + (int)o.Font.Style + "," + (int)o.Font.Unit);
			if (o.Brush != null) a("Brush", Br(o.Brush));
			if (o.pen != null) a("Pen", Col(o.pen.Color) + " " + N(o.pen.Width) + " " + o.pen.DashStyle + (o.pen.Brush != null ? " " + Br(o.pen.Brush) : ""));
			if (o.AnchorPattern != null)
				a("Anchors", string.Join(";", o.AnchorPattern.Points.Select(p => Ns(p.X, p.Y) + "," + p.AllowIncoming + "," + p.AllowOutgoing + "," + p.MarkStyle + "," + Col(p.Color))));
			if (o.IgnoreLayout) a("IgnoreLayout", "true");
			if (o.Locked) a("Locked", "true");
			var n = o as Node;
			if (n != null)
			{
				RectangleF r = n.BoundingRect;
				a("Rect", Ns(r.X, r.Y, r.Width, r.Height));
				if (images && n.Picture != null) { a("Picture", Img(n.Picture)); a("PicturePos", n.PicturePos); }
			}
			var b = o as Box;
			if (b != null)
			{
				a("Text", b.Text); a("TextColor", Col(b.TextColor)); a("Align", b.TextFormat.Alignment + "," + b.TextFormat.LineAlignment);
				a("Style", b.Style); if (b.ShapeTemplate != null) a("Shape", b.ShapeTemplate.Id);
				a("Rotation", N(b.ShapeRotation)); a("Transparent", b.Transparent ? "true" : null); a("Expandable", b.Expandable ? "true" : null);
				a("IncmAnchor", b.IncmAnchor); a("OutgAnchor", b.OutgAnchor);
				if (b.PolyPoints != null) a("Poly", string.Join(",", b.PolyPoints));
			}
			var t = o as Table;
			if (t != null)
			{
				a("Caption", t.Caption); a("CaptionColor", Col(t.CaptionColor)); a("TextColor", Col(t.TextColor));
				a("CaptionHeight", N(t.CaptionHeight)); a("RowHeight", N(t.RowHeight)); a("CellBorders", t.CellBorders);
				foreach (Column c in t.Columns) e.Add(new XElement("Column", new XAttribute("Style", c.ColumnStyle), new XAttribute("Width", N(c.Width))));
				foreach (Cell[] row in t.Rows) e.Add(new XElement("Row", row.Select(c => new XElement("Cell", c.Text))));
			}
			var w = o as Arrow;
			if (w != null)
			{
				a("Origin", Objects.IndexOf(w.Origin)); a("Destination", Objects.IndexOf(w.Destination));
				a("Points", string.Join(" ", w.ControlPoints.Select(p => Ns(p.X, p.Y))));
				a("Head", w.ArrowHead); a("Base", w.ArrowBase); a("HeadSize", N(w.ArrowHeadSize)); a("Style", w.Style);
				a("AutoRoute", w.AutoRoute ? "true" : null); a("Segments", w.SegmentCount);
				a("Text", w.Text); a("TextStyle", w.TextStyle); a("TextColor", Col(w.TextColor));
			}
			return e;
		}

		public void SaveToFile(string fileName, bool saveImages)
		{
			var root = new XElement("FlowChart", new XAttribute("DocExtents", Ns(docExtents.X, docExtents.Y, docExtents.Width, docExtents.Height)),
				new XAttribute("MeasureUnit", measureUnit), new XAttribute("BackColor", Col(BackColor)));
			if (saveImages && BackgroundImage != null) { root.SetAttributeValue("Picture", Img(BackgroundImage)); root.SetAttributeValue("PicturePos", BkgrImagePos); }
			foreach (ChartObject o in Objects) root.Add(Save(o, saveImages));
			foreach (Group g in Groups)
				root.Add(new XElement("Group", new XAttribute("Main", Objects.IndexOf(g.MainObject)),
					new XAttribute("Attached", string.Join(" ", g.AttachedObjects.Select(x => Objects.IndexOf(x))))));
			root.Save(fileName);
			Dirty = false;
		}

		void Load(ChartObject o, XElement e)
		{
			o.Tag = S(e, "Tag", null); o.ToolTip = S(e, "ToolTip", "");
			o.FillColor = C(e, "FillColor", o.FillColor); o.FrameColor = C(e, "FrameColor", o.FrameColor); o.ShadowColor = C(e, "ShadowColor", o.ShadowColor);
			float[] sh = Fs(S(e, "Shadow", "0,0"));
			o.ShadowOffsetX = sh[0]; o.ShadowOffsetY = sh[1];
			o.PenWidth = F(e, "PenWidth", 0); o.PenDashStyle = E(e, "PenDash", DashStyle.Solid);
			string[] f = S(e, "Font", "").Split(',');
			if (f.Length == 4) o.Font = new SD.Font(f[0], float.Parse(f[1], CI), (FontStyle)int.Parse(f[2]), (GraphicsUnit)int.Parse(f[3]));
			if (e.Attribute("Brush") != null) o.Brush = Br(S(e, "Brush", ""));
			if (e.Attribute("Pen") != null)
			{
				string[] p = S(e, "Pen", "").Split(new[] { ' ' }, 4);
				o.Pen = new Pen(Col(p[0]), float.Parse(p[1], CI)) { DashStyle = (DashStyle)Enum.Parse(typeof(DashStyle), p[2]), Brush = p.Length > 3 ? Br(p[3]) : null };
			}
			if (e.Attribute("Anchors") != null)
				o.AnchorPattern = new AnchorPattern(S(e, "Anchors", "").Split(';').Select(s => s.Split(',')).Select(p => new AnchorPoint(float.Parse(p[0], CI), float.Parse(p[1], CI),
					bool.Parse(p[2]), bool.Parse(p[3]), (EMarkStyle)Enum.Parse(typeof(EMarkStyle), p[4]), Col(p[5]))).ToArray());
			o.IgnoreLayout = B(e, "IgnoreLayout"); o.Locked = B(e, "Locked");
			var n = o as Node;
			if (n != null)
			{
				if (e.Attribute("Picture") != null) n.Picture = Img(S(e, "Picture", ""));
				n.PicturePos = E(e, "PicturePos", EImagePos.DIP_CenterCenter);
				float[] r = Fs(S(e, "Rect", "0,0,20,20"));
				n.BoundingRect = new RectangleF(r[0], r[1], r[2], r[3]);
			}
		}

		public void LoadFromFile(string fileName)
		{
			XElement root = XElement.Load(fileName);
			ClearAll();
			float[] d = Fs(S(root, "DocExtents", Ns(docExtents.X, docExtents.Y, docExtents.Width, docExtents.Height)));
			measureUnit = E(root, "MeasureUnit", measureUnit);
			DocExtents = new RectangleF(d[0], d[1], d[2], d[3]);
			BackColor = C(root, "BackColor", BackColor);
			if (root.Attribute("Picture") != null) { BackgroundImage = Img(S(root, "Picture", "")); BkgrImagePos = E(root, "PicturePos", EImagePos.DIP_CenterCenter); }
			foreach (XElement e in root.Elements())
			{
				ChartObject o = null;
				switch (e.Name.LocalName)
				{
					case "Box":
						var b = new Box();
						string[] al = S(e, "Align", "Center,Center").Split(',');
						b.Text = S(e, "Text", ""); b.TextColor = C(e, "TextColor", b.TextColor);
						b.TextFormat.Alignment = (StringAlignment)Enum.Parse(typeof(StringAlignment), al[0]);
						b.TextFormat.LineAlignment = (StringAlignment)Enum.Parse(typeof(StringAlignment), al[1]);
						b.Style = E(e, "Style", EBoxStyle.bsRectangle); b.ShapeTemplate = ShapeTemplate.FromId(S(e, "Shape", ""));
						b.ShapeRotation = F(e, "Rotation", 0); b.Transparent = B(e, "Transparent"); b.Expandable = B(e, "Expandable");
						b.IncmAnchor = E(e, "IncmAnchor", EArrowAnchor.aaNone); b.OutgAnchor = E(e, "OutgAnchor", EArrowAnchor.aaNone);
						if (e.Attribute("Poly") != null) b.PolyPoints = S(e, "Poly", "").Split(',').Select(byte.Parse).ToArray();
						o = b;
						break;
					case "Table":
						var t = new Table();
						t.Caption = S(e, "Caption", ""); t.CaptionColor = C(e, "CaptionColor", t.CaptionColor); t.TextColor = C(e, "TextColor", t.TextColor);
						t.CaptionHeight = F(e, "CaptionHeight", t.CaptionHeight); t.RowHeight = F(e, "RowHeight", t.RowHeight); t.CellBorders = E(e, "CellBorders", ECellBorders.cbSystem3D);
						foreach (XElement c in e.Elements("Column")) t.Columns.Add(new Column { ColumnStyle = E(c, "Style", EColumnStyle.csLabels), Width = F(c, "Width", 18) });
						foreach (XElement r in e.Elements("Row"))
						{
							int i = t.AddRow(), k = 0;
							foreach (XElement c in r.Elements("Cell").Take(t.Columns.Count)) t[k++, i].Text = c.Value;
						}
						o = t;
						break;
					case "Arrow":
						var w = new Arrow();
						w.Origin = (Node)Objects[int.Parse(S(e, "Origin", ""))]; w.Destination = (Node)Objects[int.Parse(S(e, "Destination", ""))];
						w.ArrowHead = E(e, "Head", EArrowHead.ahArrow); w.ArrowBase = E(e, "Base", EArrowHead.ahNone); w.ArrowHeadSize = F(e, "HeadSize", 5);
						w.Style = E(e, "Style", EArrowStyle.asPolyline); w.AutoRoute = B(e, "AutoRoute"); w.SegmentCount = (int)F(e, "Segments", 1);
						w.Text = S(e, "Text", ""); w.TextStyle = E(e, "TextStyle", EArrowTextStyle.atsCenter); w.TextColor = C(e, "TextColor", w.TextColor);
						float[] p = Fs(S(e, "Points", ""));
						for (int i = 0; i + 1 < p.Length; i += 2) w.ControlPoints.Add(new PointF(p[i], p[i + 1]));
						o = w;
						break;
					case "Group":
						Group g = CreateGroup((Node)Objects[int.Parse(S(e, "Main", ""))]);
						foreach (float i in Fs(S(e, "Attached", ""))) g.AttachedObjects.Add(Objects[(int)i]);
						continue;
					default: continue;
				}
				Load(o, e);
				Add(o);
				if (o is Arrow && ((Arrow)o).ControlPoints.Count < 2) ((Arrow)o).Route();
			}
			Dirty = false;
			Invalidate();
		}
	}
}
