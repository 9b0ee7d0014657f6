// Stand-in for MindFusion.FlowChartX.LayoutSystem: a plain layered tree layout and a plain spring layout.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;

namespace MindFusion.FlowChartX.LayoutSystem
{
	static class Graph
	{
		// Nodes attached to a group follow their group's main node instead of being laid out.
		internal static bool Free(FlowChart fc, Node n) { return !n.IgnoreLayout && !fc.Groups.Any(g => g.AttachedObjects.Contains(n)); }
		internal static List<Arrow> Arrows(FlowChart fc) { return fc.Objects.OfType<Arrow>().Where(a => Free(fc, a.Origin) && Free(fc, a.Destination)).ToList(); }
		internal static PointF Center(Node n) { RectangleF r = n.BoundingRect; return new PointF(r.X + r.Width / 2, r.Y + r.Height / 2); }
		internal static void MoveCenter(Node n, float x, float y) { RectangleF r = n.BoundingRect; n.Move(x - r.Width / 2, y - r.Height / 2); }
		internal static void Shift(IEnumerable<Node> nodes, float dx, float dy) { foreach (Node n in nodes) { RectangleF r = n.BoundingRect; n.Move(r.X + dx, r.Y + dy); } }
	}

	// Layers the nodes reached from the root along outgoing arrows. type: 0 children aligned to the parent's border, 1 centred, 2 radial;
	// arrowType: 0 straight, 1 perpendicular, 2 curved; direction: 0 top-down, 1 bottom-up, 2 left-right, 3 right-left.
	public class TreeLayout
	{
		readonly Node root;
		readonly int type, arrowType, direction;
		readonly float levelDistance, siblingDistance, xGap, yGap;
		readonly bool keepRoot;
		public TreeLayout(ChartObject root, int type, bool reserved, int arrowType, int direction, float levelDistance, float siblingDistance, bool keepRootPosition, float xGap, float yGap)
		{
			this.root = (Node)root; this.type = type; this.arrowType = arrowType; this.direction = direction; this.levelDistance = levelDistance;
			this.siblingDistance = siblingDistance; keepRoot = keepRootPosition; this.xGap = xGap; this.yGap = yGap;
		}

		Dictionary<Node, List<Node>> kids = new Dictionary<Node, List<Node>>();
		Dictionary<Node, float> span = new Dictionary<Node, float>();
		List<float> depth = new List<float>();
		bool vertical { get { return direction < 2; } }
		float Breadth(Node n) { return vertical ? n.BoundingRect.Width : n.BoundingRect.Height; }
		float Depth(Node n) { return vertical ? n.BoundingRect.Height : n.BoundingRect.Width; }

		public void Arrange(FlowChart chart)
		{
			List<Arrow> arrows = Graph.Arrows(chart);
			var level = new Dictionary<Node, int> { { root, 0 } };
			var queue = new Queue<Node>();
			queue.Enqueue(root);
			while (queue.Count > 0)
			{
				Node n = queue.Dequeue();
				kids[n] = new List<Node>();
				foreach (Arrow a in arrows)
					if (a.Origin == n && !level.ContainsKey(a.Destination)) { level[a.Destination] = level[n] + 1; kids[n].Add(a.Destination); queue.Enqueue(a.Destination); }
			}
			foreach (var p in level)
			{
				while (depth.Count <= p.Value) depth.Add(0);
				depth[p.Value] = Math.Max(depth[p.Value], Depth(p.Key));
			}
			PointF oldRoot = Graph.Center(root);
			Span(root);
			if (type == 2) Radial(root, 0, 0, 0, (float)(2 * Math.PI));
			else Place(root, 0, 0, 0);
			List<Node> nodes = level.Keys.ToList();
			if (keepRoot)
			{
				PointF c = Graph.Center(root);
				Graph.Shift(nodes, oldRoot.X - c.X, oldRoot.Y - c.Y);
			}
			else
				Graph.Shift(nodes, chart.DocExtents.X + xGap - nodes.Min(n => n.BoundingRect.X), chart.DocExtents.Y + yGap - nodes.Min(n => n.BoundingRect.Y));
			foreach (Arrow a in arrows)
				if (level.ContainsKey(a.Origin) && level.ContainsKey(a.Destination))
				{
					a.Style = arrowType == 1 ? EArrowStyle.asCascading : arrowType == 2 ? EArrowStyle.asBezier : EArrowStyle.asPolyline;
					a.SegmentCount = 1;
					a.Route();
				}
			chart.Invalidate();
		}

		float Span(Node n)
		{
			float s = kids[n].Sum(c => Span(c)) + siblingDistance * Math.Max(0, kids[n].Count - 1);
			return span[n] = Math.Max(s, Breadth(n));
		}

		void Place(Node n, int lvl, float start, float d)
		{
			float b = Breadth(n), off = type == 0 ? 0 : (span[n] - b) / 2;
			float x = start + off, dd = Depth(n);
			float dpos = direction == 1 || direction == 3 ? -d - dd : d;
			if (vertical) n.Move(x, dpos); else n.Move(dpos, x);
			float sum = kids[n].Sum(c => span[c]) + siblingDistance * Math.Max(0, kids[n].Count - 1);
			float cs = start + (type == 0 ? 0 : (span[n] - sum) / 2);
			foreach (Node c in kids[n])
			{
				Place(c, lvl + 1, cs, d + depth[lvl] + levelDistance);
				cs += span[c] + siblingDistance;
			}
		}

		void Radial(Node n, int lvl, float radius, float a0, float a1)
		{
			float a = (a0 + a1) / 2;
			Graph.MoveCenter(n, radius * (float)Math.Cos(a), radius * (float)Math.Sin(a));
			float total = kids[n].Sum(k => span[k]), s = a0;
			foreach (Node k in kids[n])
			{
				float w = (a1 - a0) * span[k] / total;
				Radial(k, lvl + 1, radius + levelDistance + Math.Max(depth[lvl], Breadth(k)), s, s + w);
				s += w;
			}
		}
	}

	// Nodes repel each other, arrows pull their ends together towards NodeDistance and a weak pull keeps them round their centre; MinimizeCrossings then swaps node places that remove crossings.
	public class SpringLayout
	{
		public bool MinimizeCrossings;
		public float NodeDistance = 50;
		public int IterationCount = 100;

		public void Arrange(FlowChart chart)
		{
			List<Node> nodes = chart.Objects.OfType<Node>().Where(n => Graph.Free(chart, n) && !n.Locked).ToList();
			if (nodes.Count == 0) return;
			List<Arrow> arrows = Graph.Arrows(chart);
			var idx = new Dictionary<Node, int>();
			var pos = new PointF[nodes.Count];
			var rnd = new Random(1);
			for (int i = 0; i < nodes.Count; i++) { idx[nodes[i]] = i; pos[i] = Graph.Center(nodes[i]); pos[i].X += (float)rnd.NextDouble(); pos[i].Y += (float)rnd.NextDouble(); }
			float left = nodes.Min(n => n.BoundingRect.X), top = nodes.Min(n => n.BoundingRect.Y), k = NodeDistance;
			var edges = arrows.Where(a => idx.ContainsKey(a.Origin) && idx.ContainsKey(a.Destination)).Select(a => new[] { idx[a.Origin], idx[a.Destination] }).ToList();
			for (int it = 0; it < IterationCount; it++)
			{
				float temp = k * (1 - (float)it / IterationCount) / 2 + 0.1f;
				var disp = new PointF[pos.Length];
				for (int i = 0; i < pos.Length; i++)
					for (int j = 0; j < pos.Length; j++)
					{
						if (i == j) continue;
						float dx = pos[i].X - pos[j].X, dy = pos[i].Y - pos[j].Y, d = Math.Max(0.01f, (float)Math.Sqrt(dx * dx + dy * dy)), f = k * k / d / d;
						disp[i].X += dx * f; disp[i].Y += dy * f;
					}
				foreach (int[] e in edges)
				{
					if (e[0] == e[1]) continue;
					float dx = pos[e[0]].X - pos[e[1]].X, dy = pos[e[0]].Y - pos[e[1]].Y, d = Math.Max(0.01f, (float)Math.Sqrt(dx * dx + dy * dy)), f = d / k;
					disp[e[0]].X -= dx * f; disp[e[0]].Y -= dy * f; disp[e[1]].X += dx * f; disp[e[1]].Y += dy * f;
				}
				float cx = pos.Average(p => p.X), cy = pos.Average(p => p.Y);
				for (int i = 0; i < pos.Length; i++)
				{
					float gx = pos[i].X - cx, gy = pos[i].Y - cy, g = (float)Math.Sqrt(gx * gx + gy * gy) / k / 10;
					disp[i].X -= gx * g; disp[i].Y -= gy * g;
					float l = Math.Max(0.01f, (float)Math.Sqrt(disp[i].X * disp[i].X + disp[i].Y * disp[i].Y)), m = Math.Min(l, temp) / l;
					pos[i].X += disp[i].X * m; pos[i].Y += disp[i].Y * m;
				}
			}
			if (MinimizeCrossings)
				for (int i = 0; i < pos.Length; i++)
					for (int j = i + 1; j < pos.Length; j++)
					{
						int before = Crossings(pos, edges);
						PointF t = pos[i]; pos[i] = pos[j]; pos[j] = t;
						if (Crossings(pos, edges) >= before) { pos[j] = pos[i]; pos[i] = t; }
					}
			for (int i = 0; i < nodes.Count; i++) Graph.MoveCenter(nodes[i], pos[i].X, pos[i].Y);
			Graph.Shift(nodes, left - nodes.Min(n => n.BoundingRect.X), top - nodes.Min(n => n.BoundingRect.Y));
			chart.Invalidate();
		}

		static int Crossings(PointF[] p, List<int[]> edges)
		{
			int c = 0;
			for (int i = 0; i < edges.Count; i++)
				for (int j = i + 1; j < edges.Count; j++)
				{
					int[] a = edges[i], b = edges[j];
					if (a[0] == b[0] || a[0] == b[1] || a[1] == b[0] || a[1] == b[1]) continue;
					if (Side(p[a[0]], p[a[1]], p[b[0]]) * Side(p[a[0]], p[a[1]], p[b[1]]) < 0 && Side(p[b[0]], p[b[1]], p[a[0]]) * Side(p[b[0]], p[b[1]], p[a[1]]) < 0) c++;
				}
			return c;
		}
		static float Side(PointF a, PointF b, PointF c) { return Math.Sign((b.X - a.X) * (c.Y - a.Y) - (b.Y - a.Y) * (c.X - a.X)); }
	}
}
