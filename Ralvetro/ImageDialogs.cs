/*
 * ValueDialog builds a form from a list of labels, one row each. Its S, D, I, Set and Slider
 * helpers read and write rows by index, and the subclasses wrap them as named properties.
 * PreviewDialog adds a thumbnail that is redrawn through the virtual Adjust whenever a slider
 * moves. Transform and frmCuttingEars show a picture from a file or from a copied bitmap.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Ralvetro
{
	/// <summary>
	/// The image editor's input dialogs: one labelled row a value, a text box or, for a label
	/// starting with "~", a track bar; then OK and Cancel. The values live in the rows' controls.
	/// </summary>
	public class ValueDialog : Form
	{
		protected Control[] rows;
		protected Label hint = new Label();

		public ValueDialog(string sTitle, params string[] saLabels)
		{
			Text = sTitle;
			FormBorderStyle = FormBorderStyle.FixedDialog;
			MaximizeBox = MinimizeBox = ShowInTaskbar = false;
			StartPosition = FormStartPosition.CenterParent;
			rows = new Control[saLabels.Length];
			for(int i = 0; i < saLabels.Length; i++)
			{
				Label l = new Label();
				l.Text = saLabels[i];
				l.SetBounds(8, 12 + i * 30, 130, 20);
				rows[i] = saLabels[i].StartsWith("~") ? (Control)new TrackBar() : new TextBox();
				if (rows[i] is TrackBar)
				{
					l.Text = saLabels[i].Substring(1);
					((TrackBar)rows[i]).TickStyle = TickStyle.None;
				}
				// Rows are 30 pixels apart: row 0 sits at y 8 and row 2 at y 68.
				rows[i].SetBounds(140, 8 + i * 30, 150, 24);
				Controls.Add(l);
				Controls.Add(rows[i]);
			}
			// With three rows y is 102, so the hint sits at 102, the buttons at 126, and the
			// client area is 158 high.
			int y = 12 + rows.Length * 30;
			hint.SetBounds(8, y, 290, 20);
			Button ok = new Button();
			ok.Text = "OK";
			ok.DialogResult = DialogResult.OK;
			ok.SetBounds(134, y + 24, 75, 24);
			Button cancel = new Button();
			cancel.Text = "Cancel";
			cancel.DialogResult = DialogResult.Cancel;
			cancel.SetBounds(215, y + 24, 75, 24);
			Controls.AddRange(new Control[] { hint, ok, cancel });
			AcceptButton = ok;
			CancelButton = cancel;
			ClientSize = new Size(300, y + 56);
		}

		protected string S(int i)
		{
			return rows[i].Text;
		}

		protected double D(int i)
		{
			TrackBar t = rows[i] as TrackBar;
			// Track bars give their integer value, while text rows are parsed, so text that is not
			// a number throws.
			return t != null ? t.Value : double.Parse(rows[i].Text);
		}

		protected int I(int i)
		{
			// Truncates toward zero: 2.7 gives 2 and -2.7 gives -2.
			return (int) D(i);
		}

		/// <summary>
		/// Track bars take the value converted to an integer, and text rows take its string form.
		/// </summary>
		protected void Set(int i, object value)
		{
			if (rows[i] is TrackBar)
				((TrackBar) rows[i]).Value = Convert.ToInt32(value);
			else
				rows[i].Text = value.ToString();
		}

		protected void Slider(int i, int min, int max, int value)
		{
			// Only valid for rows whose label began with ~.
			TrackBar t = (TrackBar) rows[i];
			t.SetRange(min, max);
			t.Value = value;
		}
	}

	/// <summary>
	/// A slider dialog with a preview of the picture: Adjust gets a small copy and the sliders'
	/// values each time one moves.
	/// </summary>
	public class PreviewDialog : ValueDialog
	{
		Bitmap bThumb;
		PictureBox preview = new PictureBox();

		public PreviewDialog(Bitmap b, string sTitle, params string[] saLabels) : base(sTitle, saLabels)
		{
			// Shrinks but never enlarges, so the longer side is at most 160: an 800x600 image
			// gives scale 0.2 and a 160x120 thumbnail. Max(1, ...) keeps a very thin image at
			// least one pixel wide.
			double scale = Math.Min(1.0, 160.0 / Math.Max(b.Width, b.Height));
			bThumb = new Bitmap(b, Math.Max(1, (int)(b.Width * scale)), Math.Max(1, (int)(b.Height * scale)));
			preview.SetBounds(300, 8, 160, 160);
			preview.SizeMode = PictureBoxSizeMode.Zoom;
			Controls.Add(preview);
			ClientSize = new Size(468, Math.Max(ClientSize.Height, 176));
			// Every row is cast to TrackBar, so every label passed to this dialog must start with
			// ~.
			foreach(Control c in rows)
				((TrackBar) c).ValueChanged += delegate { Preview(); };
		}

		protected override void OnLoad(EventArgs e)
		{
			base.OnLoad(e);
			// Draws the first preview once the sliders hold the starting values that the subclass
			// constructor set.
			Preview();
		}

		void Preview()
		{
			// Adjust works on a fresh clone of the unchanged thumbnail, so successive slider moves
			// don't stack.
			Bitmap b = (Bitmap) bThumb.Clone();
			Adjust(b);
			preview.Image = b;
		}

		/// <summary>
		/// Changes the bitmap in place; this base version leaves the thumbnail unchanged.
		/// </summary>
		protected virtual void Adjust(Bitmap b)
		{
		}
	}

	public class Settings : ValueDialog
	{
		public Settings() : base("Settings", "Value")
		{
		}

		/// <summary>
		/// Reuses the one-row dialog for any integer setting, with the caption, starting value and
		/// hint given by the caller.
		/// </summary>
		public void SetDefaults(string sTitle, string sValue, string sHint)
		{
			Text = sTitle;
			Set(0, sValue);
			hint.Text = sHint;
		}

		/// <summary>
		/// Read through I, so the typed text must parse as a number.
		/// </summary>
		public int nValue { get { return I(0); } }
	}

	public class Parameter : ValueDialog
	{
		public Parameter() : base("Parameter", "Threshold")
		{
		}

		public int nValue { get { return I(0); } set { Set(0, value); } }
	}

	public class ParameterText : ValueDialog
	{
		public ParameterText() : base("Parameter", "Text")
		{
		}

		public void SetDefaults(string sTitle, string sValue, string sLabel)
		{
			Text = sTitle;
			Set(0, sValue);
			// Controls[0] is the first row's label, so this renames the Text row.
			Controls[0].Text = sLabel;
		}

		public string sValue { get { return S(0); } }
	}

	public class ColorInput : ValueDialog
	{
		public ColorInput() : base("Color", "Red", "Green", "Blue")
		{
			hint.Text = "Each from -255 to 255";
		}

		public int red { get { return I(0); } set { Set(0, value); } }
		public int green { get { return I(1); } set { Set(1, value); } }
		public int blue { get { return I(2); } set { Set(2, value); } }
	}

	public class GammaInput : ValueDialog
	{
		public GammaInput() : base("Gamma", "Red", "Green", "Blue")
		{
			hint.Text = "Each from 0.2 to 5";
		}

		/// <summary>
		/// Parsed as doubles from text boxes, unlike the tenths that GammaDialog's sliders give.
		/// </summary>
		public double red { get { return D(0); } set { Set(0, value); } }
		public double green { get { return D(1); } set { Set(1, value); } }
		public double blue { get { return D(2); } set { Set(2, value); } }
	}

	public class Resize : ValueDialog
	{
		CheckBox bilinear = new CheckBox();

		public Resize() : base("Resize", "Width", "Height")
		{
			bilinear.Text = "Bilinear";
			bilinear.SetBounds(8, 72, 120, 20);
			Controls.Add(bilinear);
			// The check box sits at y 72, where the two-row layout also puts the hint label, so it
			// is raised above the label.
			bilinear.BringToFront();
		}

		public int nWidth { get { return I(0); } set { Set(0, value); } }
		public int nHeight { get { return I(1); } set { Set(1, value); } }
		public bool bBilinear { get { return bilinear.Checked; } set { bilinear.Checked = value; } }
	}

	public class frmBorder : ValueDialog
	{
		public frmBorder() : base("Border", "Left", "Top", "Right", "Bottom")
		{
			// All four margins start at 0.
			for(int i = 0; i < 4; i++)
				Set(i, 0);
		}

		public int GetLeft() { return I(0); }
		public int GetTop() { return I(1); }
		public int GetRight() { return I(2); }
		public int GetBottom() { return I(3); }
	}

	public class Convolution : ValueDialog
	{
		public Convolution() : base("Custom Filter", "Top", "Middle", "Bottom", "Factor", "Offset")
		{
			// The defaults form the identity kernel, with factor 1 and offset 0.
			Set(0, "0 0 0");
			Set(1, "0 1 0");
			Set(2, "0 0 0");
			Set(3, 1);
			Set(4, 0);
			hint.Text = "Three weights a row, left to right";
		}

		public ConvMatrix Matrix
		{
			get
			{
				// Stored row-major as w[r*3+c], so w[4] is the centre weight.
				int[] w = new int[9];
				for(int r = 0; r < 3; r++)
				{
					// Weights may be separated by spaces or commas; for example, "1, 2 1" gives 1,
					// 2, 1. Each row needs at least three weights, and any extra ones are ignored.
					string[] sa = S(r).Split(new char[] { ' ', ',' }, StringSplitOptions.RemoveEmptyEntries);
					for(int c = 0; c < 3; c++)
						w[r * 3 + c] = int.Parse(sa[c]);
				}
				ConvMatrix m = new ConvMatrix();
				m.TopLeft = w[0]; m.TopMid = w[1]; m.TopRight = w[2];
				m.MidLeft = w[3]; m.Pixel = w[4]; m.MidRight = w[5];
				m.BottomLeft = w[6]; m.BottomMid = w[7]; m.BottomRight = w[8];
				m.Factor = I(3);
				m.Offset = I(4);
				return m;
			}
		}
	}

	public class RayCastSettings : ValueDialog
	{
		public RayCastSettings() : base("Ray Cast Settings", "Ray Count", "Radius Size", "Threshold Red", "Threshold Green",
			"Threshold Blue", "Fall Off Begin", "Fall Off Amount", "Reward Neighbor Ray", "Reward Inter Color")
		{
		}

		public void SetDefaults(params string[] sa)
		{
			// Values fill the rows in order, so they follow the constructor's label order, from
			// Ray Count first to Reward Inter Color last.
			for(int i = 0; i < sa.Length; i++)
				Set(i, sa[i]);
		}

		public int RayCount { get { return I(0); } }
		public int RadiusSize { get { return I(1); } }
		public byte ThresholdRed { get { return (byte) I(2); } }
		public byte ThresholdGreen { get { return (byte) I(3); } }
		public byte ThresholdBlue { get { return (byte) I(4); } }
		public int FallOffBeginThreshold { get { return I(5); } }
		public int FallOffAmount { get { return I(6); } }
		public int RewardNeighborRay { get { return I(7); } }
		public int RewardInterColor { get { return I(8); } }
	}

	public class RGBDialog : PreviewDialog
	{
		public RGBDialog(Bitmap b) : base(b, "Adjust Color", "~Red", "~Green", "~Blue")
		{
			// Each slider runs from -255 to 255 and starts at 0.
			for(int i = 0; i < 3; i++)
				Slider(i, -255, 255, 0);
		}

		protected override void Adjust(Bitmap b)
		{
			// Only the thumbnail is changed here; the public getters expose the same slider
			// values.
			ImageForm.ImageColor(b, GetSlider1(), GetSlider2(), GetSlider3());
		}

		public int GetSlider1() { return I(0); }
		public int GetSlider2() { return I(1); }
		public int GetSlider3() { return I(2); }
	}

	// The sliders run from 2 to 50 tenths.
	public class GammaDialog : PreviewDialog
	{
		public GammaDialog(Bitmap b) : base(b, "Adjust Gamma", "~Red", "~Green", "~Blue")
		{
			for(int i = 0; i < 3; i++)
				Slider(i, 2, 50, 10);
		}

		protected override void Adjust(Bitmap b)
		{
			ImageForm.Gamma(b, GetSlider1(), GetSlider2(), GetSlider3());
		}

		/// <summary>
		/// Gamma is the slider value in tenths, so a slider at 25 gives 2.5 and the starting 10
		/// gives 1.0.
		/// </summary>
		public double GetSlider1() { return D(0) / 10; }
		public double GetSlider2() { return D(1) / 10; }
		public double GetSlider3() { return D(2) / 10; }
	}

	public class SliderDialog : PreviewDialog
	{
		public SliderDialog(Bitmap b) : base(b, "Brightness / Contrast", "~Brightness", "~Contrast")
		{
			Slider(0, -255, 255, 0);
			// Contrast stays within -100 to 100, so the sbyte cast in GetSlider2 never wraps.
			Slider(1, -100, 100, 0);
		}

		protected override void Adjust(Bitmap b)
		{
			// Brightness is applied before contrast, both in place on the same copy.
			ImageForm.Brightness(b, GetSlider1());
			ImageForm.Contrast(b, GetSlider2());
		}

		public int GetSlider1() { return I(0); }
		public sbyte GetSlider2() { return (sbyte) I(1); }
	}

	// Shows a picture: the file given, or a copy of the bitmap handed to LoadImageCopy.
	public class Transform : Form
	{
		protected PictureBox picture = new PictureBox();

		public Transform(string sFile) : this()
		{
			Text = sFile;
			// ImageLocation has the PictureBox load the file itself, and the caption shows the
			// path.
			picture.ImageLocation = sFile;
		}

		/// <summary>
		/// Protected so subclasses get the docked, zoomed picture box without giving a file.
		/// </summary>
		protected Transform()
		{
			picture.Dock = DockStyle.Fill;
			picture.SizeMode = PictureBoxSizeMode.Zoom;
			Controls.Add(picture);
			ClientSize = new Size(640, 480);
		}
	}

	public class frmCuttingEars : Transform
	{
		public void LoadImageCopy(string sFile, Bitmap b)
		{
			Text = sFile;
			// Shows a clone, so the window's image is separate from the bitmap passed in.
			picture.Image = (Bitmap) b.Clone();
		}
	}
}
