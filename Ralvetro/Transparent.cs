/*
 * Shows a palette-indexed image, draws its palette as a 16 by 16 grid of swatches, and lets the
 * user click a swatch to make that palette entry transparent. Moving the mouse over the grid picks
 * the entry. A click rebuilds the image as a new 8-bit indexed bitmap whose palette is opaque
 * except for that entry, and copies the pixel indices across byte for byte. A 250 ms timer
 * repaints the grid, alternating the outline of transparent entries so they blink. Finish saves a
 * GIF and an icon next to the chosen name and closes with OK.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.Drawing.Imaging;
using System.ComponentModel.Design;
using System.Drawing.Drawing2D;
using System.Drawing.Text;
using System.Resources;

namespace Ralvetro
{
	public class Transparent : System.Windows.Forms.Form
	{
		private System.Windows.Forms.PictureBox pictureBox1;
		private Panel panel1;
		private System.Windows.Forms.Button button2;
		private System.ComponentModel.IContainer components;

		private System.Drawing.Image _gifImage = null;
		private System.Windows.Forms.Timer timer1;
		private ColorPalette cp = null;
		private int CurrentEntry;
		private bool showTrans = false;


		public Transparent(string sFile)
		{
			InitializeComponent();
			// An empty path skips loading, leaving cp null, so the grid paints nothing and clicks
			// do nothing.
			if(sFile!="") {
				LoadImage(sFile);
			}
		}

		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			ResourceManager resources = new ResourceManager(typeof(Transparent));
			this.pictureBox1 = new System.Windows.Forms.PictureBox();
			this.panel1 = new System.Windows.Forms.Panel();
			this.button2 = new System.Windows.Forms.Button();
			this.timer1 = new System.Windows.Forms.Timer(this.components);
			this.SuspendLayout();
			// 
			// pictureBox1
			// 
			this.pictureBox1.Location = new System.Drawing.Point(0, 0);
			this.pictureBox1.Name = "pictureBox1";
			this.pictureBox1.Size = new System.Drawing.Size(584, 512);
			this.pictureBox1.SizeMode = PictureBoxSizeMode.StretchImage;
			this.pictureBox1.TabIndex = 0;
			this.pictureBox1.TabStop = false;
			// 
			// panel1
			// 
			this.panel1.Location = new System.Drawing.Point(592, 344);
			this.panel1.Name = "panel1";
			this.panel1.Size = new System.Drawing.Size(144, 144);
			this.panel1.TabIndex = 1;
			this.panel1.Click += new System.EventHandler(this.panel1_Click);
			this.panel1.Paint += new System.Windows.Forms.PaintEventHandler(this.panel1_Paint);
			this.panel1.MouseMove += new System.Windows.Forms.MouseEventHandler(this.panel1_MouseMove);
			// 
			// button2
			// 
			this.button2.Location = new System.Drawing.Point(632, 496);
			this.button2.Name = "button2";
			this.button2.TabIndex = 2;
			this.button2.Text = "&Finish";
			this.button2.Click += new System.EventHandler(this.button2_Click);
			// 
			// timer1
			// 
			this.timer1.Enabled = true;
			this.timer1.Interval = 250;
			this.timer1.Tick += new System.EventHandler(this.timer1_Tick);
			// 
			// Transparent
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(744, 526);
			this.Controls.Add(this.panel1);
			this.Controls.Add(this.pictureBox1);
			this.Controls.Add(this.button2);
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.Name = "Transparent";
			this.Text = "Choose Transparent Color";
			this.Load += new System.EventHandler(this.Transparent_Load_1);
			this.ResumeLayout(false);
		}
	

		private void panel1_Paint(object sender, System.Windows.Forms.PaintEventArgs e)
		{
			if (cp == null) {
				return;
			}
			// Entry 16*x+y is drawn at row x and column y, so entry 35 is row 2, column 3. Cells
			// past the end of the palette are black.
			for (float x=0; x<16; x++) {
				for (float y =0; y<16; y++) {
					Color c = Color.Black;
					if (16*x+y < cp.Entries.Length) {
						c = cp.Entries[(int)(16*x+y)];
					}
					// The fill forces alpha to 255 so a transparent entry still shows its color.
					// Only the outline below marks it.
					SolidBrush sb = new SolidBrush(Color.FromArgb(255,c));
					float xsize = panel1.Width/16.0f;
					float ysize = panel1.Height/16.0f;
					e.Graphics.FillRectangle(sb, xsize*y,ysize*x,xsize, ysize);
					if (c.A != 255) {
						if (showTrans) {
							e.Graphics.DrawRectangle(Pens.Black, xsize*y,ysize*x,xsize-1, ysize-1);
						}
						else {
							e.Graphics.DrawRectangle(Pens.White, xsize*y,ysize*x,xsize-1, ysize-1);
						}
					}
					sb.Dispose();
				}
			}
		}



		private void panel1_MouseMove(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			// Integer division maps the pointer to a 16 by 16 cell. For example, on a 144-pixel
			// high panel each cell is 9 pixels high, so Y=40 gives row 4.
			int ycoord = (int)(e.Y/(panel1.Height/16.0f));
			int xcoord = (int)(e.X/(panel1.Width/16.0f));
			// Row-major index matching the paint layout: row 4, column 3 gives 67. A palette with
			// fewer entries clamps it to the last one.
			CurrentEntry= 16* ycoord + xcoord;
			if ((cp != null) && (CurrentEntry >= cp.Entries.Length)) {
				CurrentEntry = cp.Entries.Length-1;
			}
		}

		private unsafe void panel1_Click(object sender, System.EventArgs e)
		{
			if ((cp != null) && (cp.Entries.Length > 0)) {
				Bitmap b = new Bitmap(_gifImage.Width, _gifImage.Height, PixelFormat.Format8bppIndexed);
				ColorPalette newPalette = b.Palette;
				int i = 0;
				foreach (Color c in cp.Entries){
					newPalette.Entries[i++] = Color.FromArgb(255, c);
				}
				// Every entry is first copied as opaque, so a later click moves the transparency
				// to the new entry rather than adding a second one.
				newPalette.Entries[this.CurrentEntry] = Color.FromArgb(0, this.cp.Entries[this.CurrentEntry]);
				b.Palette = newPalette;

				BitmapData srcData = ((Bitmap)_gifImage).LockBits(new Rectangle(0, 0, _gifImage.Width, _gifImage.Height), ImageLockMode.ReadOnly, _gifImage.PixelFormat);
				BitmapData destData = b.LockBits(new Rectangle(0, 0, b.Width, b.Height), ImageLockMode.WriteOnly , b.PixelFormat);

				int x, y;
				byte* d = (byte*)(void*)destData.Scan0;
				byte* s = (byte*)(void*)srcData.Scan0;

				// Each row is addressed through its own bitmap's stride, because the padding at
				// the end of a row can differ between the two bitmaps.
				for (y = 0; y < _gifImage.Height; y++) {
					for (x = 0; x < _gifImage.Width; x++) {
						d[destData.Stride * y + x] = s[srcData.Stride * y + x];
					}
				}
				((Bitmap)_gifImage).UnlockBits(srcData);
				b.UnlockBits(destData);
				// The picture box lets go of the old image before it is disposed. cp is then
				// re-read so the grid shows the new alpha values.
				pictureBox1.Image = null;
				_gifImage.Dispose();
				_gifImage = b;
				cp = _gifImage.Palette;
				pictureBox1.Image  = _gifImage;
			}
		}
		
	

		public void LoadImage(string sFileName)
		{
			this._gifImage = Image.FromFile(sFileName);
			Console.WriteLine(sFileName);
			this.pictureBox1.Image = this._gifImage;
			this.cp = this._gifImage.Palette;
			this.panel1.Invalidate();
		}



		private void button1_Click(object sender, System.EventArgs e)
		{

		}

		
		private Icon GetIconFromImage(Bitmap b) {
			return Icon.FromHandle(b.GetHicon());
		}

		private void button2_Click(object sender, System.EventArgs e)
		{
			SaveFileDialog sfd=new SaveFileDialog();
			sfd.Filter="GIF files|*.gif";
			sfd.DefaultExt=".gif";
			sfd.Title="Save Transparent GIF and Icon";
			sfd.AddExtension=true;
			sfd.ShowHelp=false;
			if((_gifImage != null) && (sfd.ShowDialog() == System.Windows.Forms.DialogResult.OK)) {
				// The extension is dropped so both outputs share a base name: choosing "logo.gif"
				// writes "logo-Transparent.gif" and "logo16Color.ico".
				string sBase = System.IO.Path.ChangeExtension(sfd.FileName, null);
				_gifImage.Save(sBase + "-Transparent.gif", ImageFormat.Gif);
				string sIcoName = sBase + "16Color.ico";
				Icon ico = null;
				System.IO.FileStream fs = System.IO.File.Create(sIcoName);
				Bitmap b = (Bitmap)_gifImage;
				// The icon is made from a new Bitmap copy of the image through GetHicon.
				ico = Icon.FromHandle(new Bitmap(b).GetHicon());
				ico.Save(fs);
				fs.Close();
				_gifImage.Dispose();
				b.Dispose();
				this.DialogResult = System.Windows.Forms.DialogResult.OK;
				this.Close();
			}
		}

		private void button3_Click(object sender, System.EventArgs e)
		{
			Application.Exit();
		}

		private void timer1_Tick(object sender, System.EventArgs e)
		{
			// The flag flips on every tick. The grid is redrawn directly through CreateGraphics,
			// without invalidating, so transparent cells swap between black and white outlines.
			showTrans ^= true;
			Graphics gr = panel1.CreateGraphics();
			System.Windows.Forms.PaintEventArgs pe = new PaintEventArgs(gr,new Rectangle(0,0,panel1.Width, panel1.Height));
			panel1_Paint(this, pe);
			gr.Dispose();
		}

		private void Transparent_Load(object sender, System.EventArgs e)
		{
		}

		private void Transparent_Load_1(object sender, System.EventArgs e)
		{
		
		}





	}
}
