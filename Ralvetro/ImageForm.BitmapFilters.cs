using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;

namespace Ralvetro
{
	public partial class ImageForm : System.Windows.Forms.UserControl
	{
	// The kernel filters weigh the centre by nWeight and keep the sum of weights equal to Factor.
	static public bool GaussianBlur(Bitmap b, int nWeight)
	{
		ConvMatrix m = new ConvMatrix();
		m.SetAll(1);
		m.Pixel = nWeight;
		m.TopMid = m.MidLeft = m.MidRight = m.BottomMid = 2;
		m.Factor = nWeight + 12;
		return Conv3x3(b, m);
	}

	static public bool Smooth(Bitmap b, int nWeight)
	{
		ConvMatrix m = new ConvMatrix();
		m.SetAll(1);
		m.Pixel = nWeight;
		m.Factor = nWeight + 8;
		return Conv3x3(b, m);
	}

	// A larger nWeight sharpens less: 1 is the strongest.
	static public bool Sharpen(Bitmap b, int nWeight)
	{
		ConvMatrix m = new ConvMatrix();
		m.SetAll(0);
		m.Pixel = nWeight + 8;
		m.TopMid = m.MidLeft = m.MidRight = m.BottomMid = -2;
		m.Factor = nWeight;
		return Conv3x3(b, m);
	}

	static public bool EmbossLaplacian(Bitmap b)
	{
		ConvMatrix m = new ConvMatrix();
		m.SetAll(-1);
		m.TopMid = m.MidLeft = m.MidRight = m.BottomMid = 0;
		m.Pixel = 4;
		m.Offset = 127;
		return Conv3x3(b, m);
	}

	static public bool EdgeDetectQuick(Bitmap b)
	{
		ConvMatrix m = new ConvMatrix();
		m.TopLeft = m.TopMid = m.TopRight = -1;
		m.BottomLeft = m.BottomMid = m.BottomRight = 1;
		m.Pixel = 0;
		m.Offset = 127;
		return Conv3x3(b, m);
	}

	static public bool EdgeDetectVertical(Bitmap b)
	{
		ConvMatrix m = new ConvMatrix();
		m.TopLeft = m.BottomLeft = -1;
		m.TopRight = m.BottomRight = 1;
		m.MidLeft = -2;
		m.MidRight = 2;
		m.Pixel = 0;
		m.Offset = 127;
		return Conv3x3(b, m);
	}

	static public bool EdgeDetectHorizontal(Bitmap b)
	{
		ConvMatrix m = new ConvMatrix();
		m.TopLeft = m.TopRight = -1;
		m.BottomLeft = m.BottomRight = 1;
		m.TopMid = -2;
		m.BottomMid = 2;
		m.Pixel = 0;
		m.Offset = 127;
		return Conv3x3(b, m);
	}

	// Runs f over every byte of b's 24bpp bits, giving it a copy of the source, the byte offset
	// and the stride; the byte takes f's result clamped to 0..255. Edge pixels are left as they are.
	unsafe delegate int ByteFilter(byte * pSrc, int i, int stride);

	static unsafe bool Neighbourhood(Bitmap b, ByteFilter f)
	{
		Bitmap bSrc = (Bitmap) b.Clone();
		// GDI+ still lies to us - the return format is BGR, NOT RGB
		BitmapData bmData = b.LockBits(new Rectangle(0, 0, b.Width, b.Height), ImageLockMode.ReadWrite, PixelFormat.Format24bppRgb);
		BitmapData bmSrc = bSrc.LockBits(new Rectangle(0, 0, b.Width, b.Height), ImageLockMode.ReadWrite, PixelFormat.Format24bppRgb);
		int stride = bmData.Stride;
		byte * p = (byte *)(void *)bmData.Scan0;
		byte * pSrc = (byte *)(void *)bmSrc.Scan0;
		for(int y = 1; y < b.Height - 1; ++y)
		{
			for(int x = 3; x < (b.Width - 1) * 3; ++x)
			{
				int i = y * stride + x;
				p[i] = (byte) Math.Max(0, Math.Min(255, f(pSrc, i, stride)));
			}
		}
		b.UnlockBits(bmData);
		bSrc.UnlockBits(bmSrc);
		bSrc.Dispose();
		return true;
	}

	// The largest difference across the four pairs of opposite neighbours, 0 below nThreshold.
	static unsafe int Difference(byte * s, int i, int st)
	{
		return Math.Max(Math.Max(Math.Abs(s[i - st - 3] - s[i + st + 3]), Math.Abs(s[i - st + 3] - s[i + st - 3])),
			Math.Max(Math.Abs(s[i - st] - s[i + st]), Math.Abs(s[i - 3] - s[i + 3])));
	}

	static public unsafe bool EdgeDetectDifference(Bitmap b, byte nThreshold)
	{
		return Neighbourhood(b, delegate(byte * s, int i, int st) {
			int n = Difference(s, i, st);
			return n < nThreshold ? 0 : n;
		});
	}

	// The largest difference between the pixel and any of its eight neighbours, 0 below nThreshold.
	static public unsafe bool EdgeDetectHomogenity(Bitmap b, byte nThreshold)
	{
		return Neighbourhood(b, delegate(byte * s, int i, int st) {
			int n = 0;
			for(int dy = -st; dy <= st; dy += st)
				for(int dx = -3; dx <= 3; dx += 3)
					n = Math.Max(n, Math.Abs(s[i] - s[i + dy + dx]));
			return n < nThreshold ? 0 : n;
		});
	}

	// Where the edge difference passes nThreshold and is brighter than the pixel, it replaces it.
	static public unsafe bool EdgeEnhance(Bitmap b, byte nThreshold)
	{
		return Neighbourhood(b, delegate(byte * s, int i, int st) {
			int n = Difference(s, i, st);
			return (n > nThreshold && n > s[i]) ? n : s[i];
		});
	}

	// nType 1 Kirsh, 2 Prewitt, 3 Sobel: the gradient magnitude, 0 below nThreshold.
	static public unsafe bool EdgeDetectConvolution(Bitmap b, short nType, byte nThreshold)
	{
		int[] k = nType == 1 ? new int[] { -3, -3, 5, -3, 0, 5, -3, -3, 5 } : nType == 2 ? new int[] { -1, 0, 1, -1, 0, 1, -1, 0, 1 } : new int[] { -1, 0, 1, -2, 0, 2, -1, 0, 1 };
		return Neighbourhood(b, delegate(byte * s, int i, int st) {
			int gx = 0, gy = 0;
			for(int r = 0; r < 3; ++r)
				for(int c = 0; c < 3; ++c)
				{
					gx += k[r * 3 + c] * s[i + (r - 1) * st + (c - 1) * 3];
					gy += k[c * 3 + r] * s[i + (r - 1) * st + (c - 1) * 3];
				}
			int n = (int) Math.Sqrt(gx * gx + gy * gy);
			return n < nThreshold ? 0 : n;
		});
	}

	// nContrast from -100 to 100; 0 leaves the image unchanged.
	static public unsafe bool Contrast(Bitmap b, sbyte nContrast)
	{
		if (nContrast < -100 || nContrast > 100)
			return false;
		double c = (100.0 + nContrast) / 100.0;
		c *= c;
		byte[] map = new byte[256];
		for(int i = 0; i < 256; ++i)
			map[i] = (byte) Math.Max(0, Math.Min(255, ((i / 255.0 - 0.5) * c + 0.5) * 255.0));
		return MapBytes(b, map, map, map);
	}

	static public bool ImageColor(Bitmap b, int red, int green, int blue)
	{
		if (red < -255 || red > 255 || green < -255 || green > 255 || blue < -255 || blue > 255)
			return false;
		byte[] r = new byte[256], g = new byte[256], bl = new byte[256];
		for(int i = 0; i < 256; ++i)
		{
			r[i] = (byte) Math.Max(0, Math.Min(255, i + red));
			g[i] = (byte) Math.Max(0, Math.Min(255, i + green));
			bl[i] = (byte) Math.Max(0, Math.Min(255, i + blue));
		}
		return MapBytes(b, r, g, bl);
	}

	// Each gamma from 0.2 to 5; 1 leaves the channel unchanged, above 1 brightens.
	static public bool Gamma(Bitmap b, double red, double green, double blue)
	{
		if (red < .2 || red > 5 || green < .2 || green > 5 || blue < .2 || blue > 5)
			return false;
		byte[] r = new byte[256], g = new byte[256], bl = new byte[256];
		for(int i = 0; i < 256; ++i)
		{
			r[i] = (byte) Math.Min(255, (int)(255.0 * Math.Pow(i / 255.0, 1.0 / red) + 0.5));
			g[i] = (byte) Math.Min(255, (int)(255.0 * Math.Pow(i / 255.0, 1.0 / green) + 0.5));
			bl[i] = (byte) Math.Min(255, (int)(255.0 * Math.Pow(i / 255.0, 1.0 / blue) + 0.5));
		}
		return MapBytes(b, r, g, bl);
	}

	static public bool Invert(Bitmap b)
	{
		byte[] map = new byte[256];
		for(int i = 0; i < 256; ++i)
			map[i] = (byte)(255 - i);
		return MapBytes(b, map, map, map);
	}

	// Looks every red, green and blue byte up in its own table.
	static unsafe bool MapBytes(Bitmap b, byte[] red, byte[] green, byte[] blue)
	{
		// GDI+ still lies to us - the return format is BGR, NOT RGB
		BitmapData bmData = b.LockBits(new Rectangle(0, 0, b.Width, b.Height), ImageLockMode.ReadWrite, PixelFormat.Format24bppRgb);
		for(int y = 0; y < b.Height; ++y)
		{
			byte * p = (byte *)(void *)bmData.Scan0 + y * bmData.Stride;
			for(int x = 0; x < b.Width; ++x, p += 3)
			{
				p[0] = blue[p[0]];
				p[1] = green[p[1]];
				p[2] = red[p[2]];
			}
		}
		b.UnlockBits(bmData);
		return true;
	}

	static public bool Flip(Bitmap b, bool bHorz, bool bVert)
	{
		Point[,] pt = new Point[b.Width, b.Height];
		for(int x = 0; x < b.Width; ++x)
			for(int y = 0; y < b.Height; ++y)
				pt[x, y] = new Point(bHorz ? b.Width - 1 - x : x, bVert ? b.Height - 1 - y : y);
		return OffsetFilterAbs(b, pt);
	}

	// Each pixel takes the source pixel offset[x, y] away from it; one outside the image stays.
	public static bool OffsetFilter(Bitmap b, Point[,] offset)
	{
		Point[,] pt = new Point[b.Width, b.Height];
		for(int x = 0; x < b.Width; ++x)
			for(int y = 0; y < b.Height; ++y)
				pt[x, y] = new Point(x + offset[x, y].X, y + offset[x, y].Y);
		return OffsetFilterAbs(b, pt);
	}

	// Each pixel takes the source pixel at position pt[x, y]; one outside the image stays.
	public static unsafe bool OffsetFilterAbs(Bitmap b, Point[,] pt)
	{
		Bitmap bSrc = (Bitmap) b.Clone();
		BitmapData bmData = b.LockBits(new Rectangle(0, 0, b.Width, b.Height), ImageLockMode.ReadWrite, PixelFormat.Format24bppRgb);
		BitmapData bmSrc = bSrc.LockBits(new Rectangle(0, 0, b.Width, b.Height), ImageLockMode.ReadWrite, PixelFormat.Format24bppRgb);
		int stride = bmData.Stride;
		byte * p = (byte *)(void *)bmData.Scan0;
		byte * pSrc = (byte *)(void *)bmSrc.Scan0;
		for(int y = 0; y < b.Height; ++y)
		{
			for(int x = 0; x < b.Width; ++x)
			{
				int xs = pt[x, y].X, ys = pt[x, y].Y;
				if (xs >= 0 && xs < b.Width && ys >= 0 && ys < b.Height)
				{
					p[y * stride + x * 3] = pSrc[ys * stride + xs * 3];
					p[y * stride + x * 3 + 1] = pSrc[ys * stride + xs * 3 + 1];
					p[y * stride + x * 3 + 2] = pSrc[ys * stride + xs * 3 + 2];
				}
			}
		}
		b.UnlockBits(bmData);
		bSrc.UnlockBits(bmSrc);
		bSrc.Dispose();
		return true;
	}

	// Turns b by angle degrees clockwise about its centre into a new bitmap that holds it all.
	public static Bitmap RotateImage(Bitmap b, float angle)
	{
		double r = angle * Math.PI / 180;
		double c = Math.Abs(Math.Cos(r)), s = Math.Abs(Math.Sin(r));
		Bitmap bNew = new Bitmap((int) Math.Round(b.Width * c + b.Height * s), (int) Math.Round(b.Width * s + b.Height * c));
		Graphics g = Graphics.FromImage(bNew);
		g.TranslateTransform(bNew.Width / 2f, bNew.Height / 2f);
		g.RotateTransform(angle);
		g.TranslateTransform(-b.Width / 2f, -b.Height / 2f);
		g.DrawImage(b, 0, 0, b.Width, b.Height);
		g.Dispose();
		return bNew;
	}

	// Scales b to nWidth by nHeight, bilinear or nearest neighbour.
	public static Bitmap CanvasResize(Bitmap b, int nWidth, int nHeight, bool bBilinear)
	{
		Bitmap bNew = new Bitmap(nWidth, nHeight);
		Graphics g = Graphics.FromImage(bNew);
		g.InterpolationMode = bBilinear ? InterpolationMode.HighQualityBilinear : InterpolationMode.NearestNeighbor;
		g.PixelOffsetMode = PixelOffsetMode.Half;
		g.DrawImage(b, 0, 0, nWidth, nHeight);
		g.Dispose();
		return bNew;
	}
	}
}
