/*
 * Builds a palette dialog around one current colour. Every change, whether from a swatch click,
 * the hue slider or the system colour dialog, goes through the Color setter. The setter repaints
 * the preview, moves the slider and recomputes all swatches from the colour's hue, saturation and
 * lightness through FromHsl.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Ralvetro
{
	/// <summary>
	/// Colour wheel: the chosen colour with its monochrome shades (Mono1-8), tints (Mono1b-8b),
	/// analogous hues (Anal1-6) and complement (Comp1). A click on any swatch chooses it.
	/// </summary>
	public class ColorChooser2 : System.Windows.Forms.Form
	{
		public Panel Mono1, Mono2, Mono3, Mono4, Mono5, Mono6, Mono7, Mono8;
		public Panel Mono1b, Mono2b, Mono3b, Mono4b, Mono5b, Mono6b, Mono7b, Mono8b;
		public Panel Anal1, Anal2, Anal3, Anal4, Anal5, Anal6;
		public Panel Comp1;
		private Panel pnlColor;
		private TrackBar trackHue;
		private Button btnMore, btnOK, btnCancel;
		private Color clr = Color.Red;

		public ColorChooser2()
		{
			InitializeComponent();
			// Must follow InitializeComponent, because the setter paints panels that it creates;
			// this first call fills the swatches for red.
			Color = clr;
		}

		public Color Color
		{
			get { return clr; }
			set
			{
				clr = value;
				pnlColor.BackColor = clr;
				trackHue.Value = (int)clr.GetHue();
				float h = clr.GetHue(), s = clr.GetSaturation(), l = clr.GetBrightness();
				Panel[] shades = {Mono1, Mono2, Mono3, Mono4, Mono5, Mono6, Mono7, Mono8};
				Panel[] tints = {Mono1b, Mono2b, Mono3b, Mono4b, Mono5b, Mono6b, Mono7b, Mono8b};
				for (int i = 0; i < 8; i++)
				{
					// Lightness steps from 1/9 to 8/9, dark to light, at the colour's own hue and
					// saturation.
					shades[i].BackColor = FromHsl(h, s, (i + 1) / 9.0f);
					// Saturation falls from s to s/8 in eighths while lightness stays the same.
					tints[i].BackColor = FromHsl(h, s * (8 - i) / 8.0f, l);
				}
				Panel[] anal = {Anal1, Anal2, Anal3, Anal4, Anal5, Anal6};
				float[] offsets = {-45, -30, -15, 15, 30, 45};
				for (int i = 0; i < 6; i++)
				{
					anal[i].BackColor = FromHsl(h + offsets[i], s, l);
				}
				Comp1.BackColor = FromHsl(h + 180, s, l);
			}
		}

		private static Color FromHsl(float h, float s, float l)
		{
			// Wraps any hue into 0 to 1, including the negative and past-360 offsets of the
			// analogous and complementary swatches; for example, -30 becomes 330/360.
			h = ((h % 360) + 360) % 360 / 360f;
			float q = l < 0.5f ? l * (1 + s) : l + s - l * s;
			float p = 2 * l - q;
			float[] t = {h + 1f / 3, h, h - 1f / 3};
			int[] rgb = new int[3];
			for (int i = 0; i < 3; i++)
			{
				float c = t[i] < 0 ? t[i] + 1 : (t[i] > 1 ? t[i] - 1 : t[i]);
				// For h 0, s 1, l 0.5, q is 1 and p is 0. Red (c 1/3) gets 1, green (c 0) gets 0
				// and blue (c 2/3) gets 0, which gives 255, 0, 0.
				float v = c < 1f / 6 ? p + (q - p) * 6 * c : c < 0.5f ? q : c < 2f / 3 ? p + (q - p) * (2f / 3 - c) * 6 : p;
				rgb[i] = (int)Math.Round(v * 255);
			}
			return Color.FromArgb(rgb[0], rgb[1], rgb[2]);
		}

		private Panel Swatch(int x, int y)
		{
			Panel p = new Panel();
			p.BorderStyle = BorderStyle.FixedSingle;
			p.Location = new Point(x, y);
			p.Size = new Size(28, 28);
			p.Click += new EventHandler(Swatch_Click);
			this.Controls.Add(p);
			return p;
		}

		private void Swatch_Click(object sender, EventArgs e)
		{
			// The clicked swatch becomes the base colour, so every swatch is recomputed around it.
			Color = ((Panel)sender).BackColor;
		}

		private void trackHue_Scroll(object sender, EventArgs e)
		{
			// Raises saturation to at least 0.5 and keeps lightness within 0.2 to 0.8, so dragging
			// from black, white or grey still shows a hue; black becomes s 0.5, l 0.2.
			Color = FromHsl(trackHue.Value, Math.Max(clr.GetSaturation(), 0.5f), Math.Max(Math.Min(clr.GetBrightness(), 0.8f), 0.2f));
		}

		private void btnMore_Click(object sender, EventArgs e)
		{
			ColorDialog dlg = new ColorDialog();
			dlg.Color = clr;
			if (dlg.ShowDialog(this) == DialogResult.OK)
			{
				Color = dlg.Color;
			}
		}

		private void InitializeComponent()
		{
			this.pnlColor = new Panel();
			this.pnlColor.BorderStyle = BorderStyle.FixedSingle;
			this.pnlColor.Location = new Point(8, 8);
			this.pnlColor.Size = new Size(64, 64);
			this.trackHue = new TrackBar();
			this.trackHue.Location = new Point(80, 8);
			this.trackHue.Size = new Size(240, 45);
			this.trackHue.Maximum = 359;
			this.trackHue.TickFrequency = 30;
			this.trackHue.Scroll += new EventHandler(this.trackHue_Scroll);
			this.btnMore = new Button();
			this.btnMore.Location = new Point(80, 52);
			this.btnMore.Text = "More...";
			this.btnMore.Click += new EventHandler(this.btnMore_Click);
			this.Controls.AddRange(new Control[] {this.pnlColor, this.trackHue, this.btnMore});
			Mono1 = Swatch(8, 88); Mono2 = Swatch(40, 88); Mono3 = Swatch(72, 88); Mono4 = Swatch(104, 88);
			Mono5 = Swatch(136, 88); Mono6 = Swatch(168, 88); Mono7 = Swatch(200, 88); Mono8 = Swatch(232, 88);
			Mono1b = Swatch(8, 120); Mono2b = Swatch(40, 120); Mono3b = Swatch(72, 120); Mono4b = Swatch(104, 120);
			Mono5b = Swatch(136, 120); Mono6b = Swatch(168, 120); Mono7b = Swatch(200, 120); Mono8b = Swatch(232, 120);
			Anal1 = Swatch(8, 152); Anal2 = Swatch(40, 152); Anal3 = Swatch(72, 152);
			Anal4 = Swatch(104, 152); Anal5 = Swatch(136, 152); Anal6 = Swatch(168, 152);
			Comp1 = Swatch(232, 152);
			this.btnOK = new Button();
			this.btnOK.DialogResult = DialogResult.OK;
			this.btnOK.Location = new Point(164, 192);
			this.btnOK.Text = "OK";
			this.btnCancel = new Button();
			this.btnCancel.DialogResult = DialogResult.Cancel;
			this.btnCancel.Location = new Point(244, 192);
			this.btnCancel.Text = "Cancel";
			this.Controls.AddRange(new Control[] {this.btnOK, this.btnCancel});
			this.AcceptButton = this.btnOK;
			this.CancelButton = this.btnCancel;
			this.ClientSize = new Size(328, 224);
			this.FormBorderStyle = FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.StartPosition = FormStartPosition.CenterParent;
			this.Text = "Color Wheel";
		}
	}
}
