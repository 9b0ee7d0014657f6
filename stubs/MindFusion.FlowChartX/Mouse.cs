// Stand-in for MindFusion.FlowChartX: mouse editing of the FlowChart control by its Behavior.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace MindFusion.FlowChartX
{
	public partial class FlowChart
	{
		enum Drag { None, Move, Resize, Create, Arrow, Rubber }
		Drag drag;
		PointF downPt, curPt, lastPt;
		Point downPix;
		ChartObject downObj;
		bool moved;

		RectangleF DragRect() { return RectangleF.FromLTRB(Math.Min(downPt.X, curPt.X), Math.Min(downPt.Y, curPt.Y), Math.Max(downPt.X, curPt.X), Math.Max(downPt.Y, curPt.Y)); }

		ChartObject HitTest(PointF p)
		{
			float tol = Handle() * 3 / 4;
			for (int i = Objects.Count - 1; i >= 0; i--) if (Objects[i] is Arrow && Objects[i].Hit(p, tol)) return Objects[i];
			for (int i = Objects.Count - 1; i >= 0; i--) if (Objects[i].Hit(p, tol)) return Objects[i];
			return null;
		}

		float Snap(float v) { return AlignToGrid && GridSize > 0 ? (float)Math.Round(v / GridSize) * GridSize : v; }

		protected override void OnMouseDown(MouseEventArgs e)
		{
			base.OnMouseDown(e);
			Focus();
			downPix = e.Location;
			downPt = curPt = lastPt = ToDoc(e.Location);
			downObj = HitTest(downPt);
			moved = false;
			drag = Drag.None;
			if (downObj != null && !downObj.Selected)
			{
				if ((ModifierKeys & Keys.Control) == 0) Selection.Clear();
				if (e.Button != MouseButtons.Left || !(downObj is Node) || Behavior == EBehavior.Modify || Behavior == EBehavior.CreateBox || Behavior == EBehavior.CreateTable || Behavior == EBehavior.Creating)
					Selection.AddObject(downObj);
			}
			else if (downObj != null) ActiveObject = downObj;
			if (e.Button != MouseButtons.Left) return;
			var node = downObj as Node;
			bool link = Behavior == EBehavior.CreateArrow || (Behavior == EBehavior.FlowChart || Behavior == EBehavior.TableRelations) && node != null && !node.Selected;
			if (node != null && link) drag = Drag.Arrow;
			else if (node != null && !node.Locked)
			{
				RectangleF r = node.BoundingRect;
				float h = Handle();
				// Only the bottom-right corner starts a resize in this stub. The library's square
				// selection handles can resize a box from every side and corner.
				drag = Math.Abs(downPt.X - r.Right) < h && Math.Abs(downPt.Y - r.Bottom) < h ? Drag.Resize : Drag.Move;
			}
			else if (downObj == null)
				drag = Behavior == EBehavior.Modify || Behavior == EBehavior.CreateArrow ? Drag.Rubber : Drag.Create;
			if (drag == Drag.Rubber || drag == Drag.Create) Selection.Clear();
		}

		protected override void OnMouseMove(MouseEventArgs e)
		{
			base.OnMouseMove(e);
			if (drag == Drag.None) return;
			if (Math.Abs(e.X - downPix.X) + Math.Abs(e.Y - downPix.Y) > 3) moved = true;
			if (!moved) return;
			curPt = ToDoc(e.Location);
			float dx = Snap(curPt.X - downPt.X) - Snap(lastPt.X - downPt.X), dy = Snap(curPt.Y - downPt.Y) - Snap(lastPt.Y - downPt.Y);
			lastPt = curPt;
			if (drag == Drag.Move)
				foreach (ChartObject o in Selection.Objects.ToArray()) { if (o is Node && !o.Locked) o.Offset(dx, dy); }
			else if (drag == Drag.Resize)
			{
				var n = (Node)downObj;
				RectangleF r = n.BoundingRect;
				n.Resize(Math.Max(1, Snap(curPt.X) - r.X), Math.Max(1, Snap(curPt.Y) - r.Y));
			}
			Invalidate();
		}

		protected override void OnMouseUp(MouseEventArgs e)
		{
			Drag d = drag;
			drag = Drag.None;
			curPt = ToDoc(e.Location);
			if (moved && d != Drag.None)
			{
				RectangleF r = DragRect();
				if ((d == Drag.Move || d == Drag.Resize) && downObj is Box) OnBoxModified(new BoxMouseArgs((Box)downObj, e.Button, curPt.X, curPt.Y));
				else if (d == Drag.Create)
				{
					r = RectangleF.FromLTRB(Snap(r.Left), Snap(r.Top), Snap(r.Right), Snap(r.Bottom));
					bool table = Behavior == EBehavior.CreateTable || Behavior == EBehavior.TableRelations;
					ChartObject o = null;
					if (table)
					{
						Table t = CreateTable(r.X, r.Y, r.Width, r.Height);
						TableCreated?.Invoke(this, new TableEventArgs(t));
						o = t;
					}
					else
					{
						var c = new BoxConfirmArgs(null);
						BoxCreating?.Invoke(this, c);
						if (c.Confirm) o = CreateBox(r.X, r.Y, r.Width, r.Height);
					}
					if (o != null && SelectAfterCreate) Selection.AddObject(o);
				}
				else if (d == Drag.Arrow)
				{
					var to = HitTest(curPt) as Node;
					if (to != null && (to != downObj || AllowRefLinks)) { Arrow a = CreateArrow((Node)downObj, to); if (SelectAfterCreate) { Selection.Objects.Clear(); Selection.AddObject(a); } }
				}
				else if (d == Drag.Rubber)
				{
					foreach (ChartObject o in Objects) if (r.IntersectsWith(o.Bounds)) Selection.AddObject(o);
				}
			}
			else
			{
				if (downObj != null && !downObj.Selected) Selection.AddObject(downObj);
				if (downObj is Box) BoxClicked?.Invoke(this, new BoxMouseArgs((Box)downObj, e.Button, curPt.X, curPt.Y));
				else if (downObj is Table) TableEvent(false, e.Button);
				else if (downObj is Arrow) ArrowClicked?.Invoke(this, new ArrowMouseArgs((Arrow)downObj, e.Button));
				else
				{
					if (e.Button == MouseButtons.Left) Selection.Clear();
					DocClicked?.Invoke(this, new MousePosArgs(curPt.X, curPt.Y, e.Button));
				}
			}
			Invalidate();
			base.OnMouseUp(e);
		}

		protected override void OnMouseDoubleClick(MouseEventArgs e)
		{
			base.OnMouseDoubleClick(e);
			ChartObject o = HitTest(ToDoc(e.Location));
			if (o is Table) { downObj = o; TableEvent(true, e.Button); }
			else if (o is Box && AllowInplaceEdit && e.Button == MouseButtons.Left) EditText((Box)o);
		}

		// In-place editing of a box's text: Enter or leaving the editor keeps the text, Escape drops it, Shift+Enter starts a new line.
		void EditText(Box b)
		{
			RectangleF r = b.BoundingRect;
			PointF[] p = { r.Location, new PointF(r.Right, r.Bottom) };
			View(zoom, AutoScrollPosition, 96).TransformPoints(p);
			var t = new TextBox { Multiline = true, Text = b.Text, Font = InplaceEditFont ?? Font, Bounds = Rectangle.FromLTRB((int)p[0].X, (int)p[0].Y, (int)p[1].X, (int)p[1].Y) };
			Action<bool> end = keep =>
			{
				if (t.Parent == null) return;
				if (keep) { b.Text = t.Text; Modified(); }
				Controls.Remove(t);
				Focus();
			};
			t.KeyDown += (s, k) =>
			{
				if (k.KeyCode == Keys.Escape || k.KeyCode == Keys.Enter && !k.Shift) { k.SuppressKeyPress = true; end(k.KeyCode == Keys.Enter); }
			};
			t.Leave += (s, k) => end(true);
			Controls.Add(t);
			t.SelectAll();
			t.Focus();
		}

		void TableEvent(bool dbl, MouseButtons button)
		{
			var t = (Table)downObj;
			int col, row;
			t.CellAt(curPt, out col, out row);
			var a = new TableMouseArgs(t, button, col, row);
			EventHandler<TableMouseArgs> h = row < 0 ? (dbl ? TableDblClicked : TableClicked) : (dbl ? TableCellDblClicked : TableCellClicked);
			h?.Invoke(this, a);
		}

		// The arrow keys reach KeyUp instead of moving the focus.
		protected override bool IsInputKey(Keys k)
		{
			Keys c = k & Keys.KeyCode;
			return c == Keys.Left || c == Keys.Right || c == Keys.Up || c == Keys.Down || base.IsInputKey(k);
		}

		void OnBoxModified(BoxMouseArgs a) { BoxModified?.Invoke(this, a); }
	}
}
