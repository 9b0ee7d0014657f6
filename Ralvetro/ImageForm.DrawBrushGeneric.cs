/*
 * Paints an air-brush pattern straight into the pixels of m_Bitmap on a left mouse press.
 * DrawBrushGeneric maps the mouse position into bitmap coordinates through AutoScrollPosition and
 * Zoom. It walks rings of radius 1 to iRadiusSize, each sampled by iRayCount rays, and writes
 * PaletteColor into each distinct pixel hit while the bitmap is locked, then unlocks it and queues
 * a repaint.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Windows.Forms;

namespace Ralvetro
{
	/// <summary>
	/// Summary description for ImageForm.
	/// </summary>
	public partial class ImageForm : UserControl
	{
		private unsafe void
		DrawBrushGeneric(MouseEventArgs e, bool bModelVertices, string sPaintMode)
		{
			// Last integer pixel visited, reset on every call, so rays landing on the same pixel
			// one after another are handled once.
			double oldLastModelX = oldLastModelX = 0;
			double oldLastModelY = oldLastModelY = 0;

			// Bytes per pixel; unlisted formats take their size from the pixel format. Pixels of
			// fewer than 3 bytes are left unpainted.
			int channels = System.Drawing.Image.GetPixelFormatSize(m_Bitmap.PixelFormat) / 8;
			switch (m_Bitmap.PixelFormat)
			{
				case PixelFormat.Format8bppIndexed:
					channels = 1;
					break;
				case PixelFormat.Format24bppRgb:
					channels = 3;
					break;
				case PixelFormat.Format32bppArgb:
					channels = 4;
					break;
				default:
					break;
			}

			Graphics MyGx = Graphics.FromHwnd(Handle);
			Bitmap MyImage = new Bitmap(Width, Height);
			Graphics MyGr = Graphics.FromImage(MyImage);

			Graphics TempGx = CreateGraphics();

			if (e.Button == MouseButtons.Left)
			{
				// Lock our bitmap
				System.Drawing.Imaging.BitmapData BitmapData = m_Bitmap.LockBits(
					new Rectangle(0, 0,m_Bitmap.Width,m_Bitmap.Height),
					ImageLockMode.ReadWrite, m_Bitmap.PixelFormat);

				for (byte i = 1; i <= iRadiusSize; i++)
				{
					for (double t = 0; t < Math.PI*2; t += Math.PI*2/iRayCount)
					{
						// Example: e.X 100, AutoScrollPosition.X -20, Zoom 2 gives 60. With i 1
						// and t 0, cos(-π/3) is 0.5, so ModelX is 60.5 and iModelX is 60.
						double ModelX = (int)((e.X - AutoScrollPosition.X) / Zoom) + i * Math.Cos(t- Math.PI/3);
						double ModelY = (int)((e.Y - AutoScrollPosition.Y) / Zoom) + i * Math.Sin(t- Math.PI/3);
						int iModelX = (int)ModelX;
						int iModelY = (int)ModelY;

						if (oldLastModelX != iModelX || oldLastModelY != iModelY)
						{
							if (channels >= 3 && iModelX > 0 && iModelY > 0 && iModelX < m_Bitmap.Width && iModelY < m_Bitmap.Height)
							{
								// Row start is y times Stride; the column adds x times channels
								// bytes.
								uint src = (uint)(iModelY * BitmapData.Stride);
								byte* SrcColor =	(byte*)BitmapData.Scan0 + src;

								SrcColor += iModelX * channels;

								byte SrcR = *(SrcColor + 1);
								byte SrcG = *(SrcColor + 2);
								byte SrcB = *(SrcColor);
								float R = 0;
								float G = 0;
								float B = 0;

								switch (sPaintMode)
								{
									case "Air Brush":
									{
										if (ModelX != oldLastModelX || ModelY != oldLastModelY)
										{
												// These formats store blue, green, red at bytes 0,
												// 1, 2; a 32bpp alpha byte is left unchanged.
												G = PaletteColor.G;
												R = PaletteColor.R;
												B = PaletteColor.B;
												*(SrcColor + 1) = (byte) G;
												*(SrcColor + 2) = (byte) R;
												*(SrcColor) = (byte) B;
										}
											break;
										}
								}
							}

							oldLastModelX = iModelX;
							oldLastModelY = iModelY;
						}
					}
				}

				// Must follow all pointer writes, since BitmapData.Scan0 is only valid while
				// locked.
				m_Bitmap.UnlockBits(BitmapData);

				TempGx.DrawImage(MyImage, 0, 0);
				Invalidate();
			}

			TempGx.Dispose();
			MyGr.Dispose();
			MyImage.Dispose();
			MyGx.Dispose();
		}
	}
}
