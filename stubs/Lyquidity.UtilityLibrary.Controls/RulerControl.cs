// Stand-in for Lyquidity.UtilityLibrary.Controls: a ruler painting its scale in the set orientation and units, with an optional mouse line.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Lyquidity.UtilityLibrary.Controls
{
	public enum enumOrientation { Horizontal, Vertical }

	public enum enumRulerAlignment { BottomRight }

	public enum enumScaleMode { Pixels, Inches, Millimeters, Centimeters }

	public class RulerControl : Control, IMessageFilter
	{
		enumScaleMode scaleMode;
		bool tracking;
		int mouse = -1;

		public enumOrientation Orientation { get; set; }
		public enumRulerAlignment RulerAlignment { get; set; }
		public int MajorInterval { get; set; } = 100;
		public int Divisions { get; set; } = 10;
		public int MiddleMarkFactor { get; set; } = 3;
		public int DivisionMarkFactor { get; set; } = 5;
		public double StartValue { get; set; }
		public double ZoomFactor { get; set; } = 1;
		public bool VerticalNumbers { get; set; }

		public enumScaleMode ScaleMode
		{
			get { return scaleMode; }
			set { scaleMode = value; Invalidate(); }
		}

		// While on, a line follows the mouse anywhere in the application.
		public bool MouseTrackingOn
		{
			get { return tracking; }
			set
			{
				if (value == tracking) return;
				tracking = value;
				if (value) Application.AddMessageFilter(this);
				else { Application.RemoveMessageFilter(this); mouse = -1; Invalidate(); }
			}
		}

		public bool PreFilterMessage(ref Message m)
		{
			if (m.Msg == 0x200 && IsHandleCreated)
			{
				Point p = PointToClient(Control.MousePosition);
				mouse = Orientation == enumOrientation.Horizontal ? p.X : p.Y;
				Invalidate();
			}
			return false;
		}

		// Marks rise from the bottom (or right) edge: full height at each labelled major step,
		// 1/MiddleMarkFactor half way, 1/DivisionMarkFactor at the other divisions.
		protected override void OnPaint(PaintEventArgs e)
		{
			Graphics g = e.Graphics;
			bool h = Orientation == enumOrientation.Horizontal;
			int length = h ? Width : Height, depth = h ? Height : Width;
			double pixelsPerUnit = ZoomFactor * (scaleMode == enumScaleMode.Pixels ? 1 : g.DpiX / (scaleMode == enumScaleMode.Inches ? 1 : scaleMode == enumScaleMode.Centimeters ? 2.54 : 25.4));
			double major = scaleMode == enumScaleMode.Pixels ? MajorInterval : scaleMode == enumScaleMode.Millimeters ? 10 : 1;
			double step = pixelsPerUnit * major / Divisions;
			using (Pen pen = new Pen(ForeColor))
			using (Brush brush = new SolidBrush(ForeColor))
			{
				for (int i = 0; i * step <= length; i++)
				{
					int at = (int)(i * step);
					int mark = i % Divisions == 0 ? depth : i % Divisions == Divisions / 2 ? depth / MiddleMarkFactor : depth / DivisionMarkFactor;
					if (h) g.DrawLine(pen, at, depth - mark, at, depth);
					else g.DrawLine(pen, depth - mark, at, depth, at);
					if (i % Divisions == 0)
					{
						string label = (StartValue + i / Divisions * major).ToString();
						// Vertical numbers on the vertical ruler read top to bottom.
						g.TranslateTransform(h ? at + 1 : VerticalNumbers ? Font.Height : 0, h ? 0 : at + 1);
						if (!h && VerticalNumbers) g.RotateTransform(90);
						g.DrawString(label, Font, brush, 0, 0);
						g.ResetTransform();
					}
				}
				if (mouse >= 0)
				{
					if (h) g.DrawLine(Pens.Red, mouse, 0, mouse, depth);
					else g.DrawLine(Pens.Red, 0, mouse, depth, mouse);
				}
			}
		}
	}
}
