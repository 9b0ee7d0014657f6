/*
 * Holds a 3x3 grid of integer weights with a factor and an offset, and declares gdi32 functions
 * for creating, selecting, copying between and deleting device contexts and bitmaps. The two
 * classes share no state.
 */
using System;
using System.Windows.Forms;
using System.Drawing.Imaging;

public class ConvMatrix
{
	/// <summary>
	/// Sets all nine cells, including the centre Pixel, but leaves Factor and Offset unchanged.
	/// </summary>
	public void SetAll(int nVal)
	{
		TopLeft = TopMid = TopRight = MidLeft = Pixel = MidRight = BottomLeft = BottomMid = BottomRight = nVal;
	}
	/// <summary>
	/// The defaults place 1 only in the centre cell, with Factor 1 and Offset 0.
	/// </summary>
	public int	TopLeft=0, TopMid=0, TopRight=0;
	public int	MidLeft=0, Pixel=1, MidRight=0;
	public int	BottomLeft=0, BottomMid=0, BottomRight=0;
	public int	Factor = 1;
	public int	Offset = 0;
}

public class PlatformInvokeGDI32
{
	public const int SRCCOPY = 0x00CC0020; /* dest = source                   */
 
	[System.Runtime.InteropServices.DllImport("gdi32.dll")]
	public static extern IntPtr DeleteDC(IntPtr hDc);

	[System.Runtime.InteropServices.DllImport("gdi32.dll")]
	public static extern IntPtr DeleteObject(IntPtr hDc);

	[System.Runtime.InteropServices.DllImport("gdi32.dll")]
	public static extern bool BitBlt(IntPtr hdcDest, int xDest, int yDest, int wDest, int hDest, IntPtr hdcSource, int xSrc, int ySrc, int RasterOp);

	[System.Runtime.InteropServices.DllImport("gdi32.dll")]
	public static extern IntPtr CreateCompatibleBitmap(IntPtr hdc, int nWidth, int nHeight);

	[System.Runtime.InteropServices.DllImport("gdi32.dll")]
	public static extern IntPtr CreateCompatibleDC(IntPtr hdc);

	[System.Runtime.InteropServices.DllImport("gdi32.dll")]
	public static extern IntPtr SelectObject(IntPtr hdc, IntPtr bmp);
}
