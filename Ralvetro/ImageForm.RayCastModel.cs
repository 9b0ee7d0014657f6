/*
 * Extends the ImageForm control with pixel operations on its bitmap and the menu handlers that
 * start them. On a left click, DrawRayCastModel locks m_Bitmap and casts rays outward from the
 * point, ring by ring. Ring 1 gives a reference colour, ring 2 fills a small colour stack, and
 * from ring 3 on a pixel that differs enough from both is painted and its position recorded for
 * that ray. With bModelVertices the recorded points become model vertices. Handlers set sDrawMode,
 * pass command strings to Command, or write the fields the ray cast reads. The static filters lock
 * a bitmap as 24bpp and rewrite its bytes row by row, skipping the stride padding at each row's
 * end.
 */
namespace Ralvetro
{
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Drawing.Imaging;
//
// ImageForm
// used as a Window Object, displaying and editing a bitmap


public partial class ImageForm : UserControl
{
	/// <summary>
	/// Does nothing unless the left button is down; the Graphics made from the control handle is
	/// disposed on every path. sPaintMode "" detects and marks edge pixels, and "PosterizeEdge"
	/// pulls near-reference channels to the reference colour. Changes go straight into m_Bitmap
	/// through the locked bits, and Refresh redraws the control afterwards.
	/// </summary>
	private void DrawRayCastModel(MouseEventArgs e,bool bModelVertices, string sPaintMode)
	{
		Graphics g;
		g = Graphics.FromHwnd(Handle);

		if (e.Button == MouseButtons.Left)
		{
			
			int p;
			int q;
			int u;
			int iRadius;
			int iPixelX;
			int iPixelY;

			int j;
			int k;
			
			// Ray number for the current ring, counted from 1 and reset to 0 at the start of each
			// ring.
			int iRay=  1;

			byte R = 0;
			byte G = 0;
			byte B = 0;
			byte RI = 0;
			byte GI = 0;
			byte BI = 0;
			byte RT = 0;
			byte GT = 0;
			byte BT = 0;
            int ContrastR=0;
            int ContrastG=0;
            int ContrastB = 0;

            int spotCount=0;
            int stackIndex=0;

			double rayX;
			double rayY;
			
			Font f = new Font("Arial", 10);

			// Sized iRayCount + 2 so indices 1 to iRayCount + 1 are valid. Rays are numbered from
			// 1, and a neighbour update can touch iRay + 1. A ray that never marks a pixel keeps a
			// coordinate of 0 or less in pointx and pointy, which the vertex loop skips.
			bool[] Reward = new bool[iRayCount+2];
			bool[] RewardR = new bool[iRayCount + 2];
			bool[] RewardG = new bool[iRayCount + 2];
			double[] pointx = new double[iRayCount + 2];
			double[] pointy = new double[iRayCount + 2];

			for (j = 1; j+1 < iRayCount; j++)
			{
				Reward[iRayCount] = false;
				RewardR[iRayCount] = false;
				RewardG[iRayCount] = false;
				pointx[iRayCount] = -1;
				pointy[iRayCount] = -1;
			}
			// The comparison loops below read slots 1 to 8 of these stacks. A slot that ring 2
			// never writes stays at the 0 that new byte arrays start with.
			byte[] StackR = new byte[19];
			byte[] StackG = new byte[19];
			byte[] StackB = new byte[19];

			for (k = 1; k+1 < 19; k++)
			{
				StackR[k] = 0;
			}
			for (k = 1; k+1 < 19; k++)
			{
				StackG[k] = 0;
			}
			for (k = 1; k+1 < 19; k++)
			{
				StackB[k] = 0;
			}
			byte[] OldR = new byte[iRayCount+2];
			byte[] OldG = new byte[iRayCount+2];
			byte[] OldB = new byte[iRayCount+2];

			for (j = 1; j+1 < iRayCount; j++)
			{
				OldR[iRayCount] = 0;
			}
			for (j = 1; j+1 < iRayCount; j++)
			{
				OldG[iRayCount] = 0;
			}
			for (j = 1; j+1 < iRayCount; j++)
			{
				OldB[iRayCount] = 0;
			}
			// Per-ray thresholds. Fall-off and neighbour rewards lower them, and ring 1 resets
			// each in-bounds ray's values to the configured ones.
			byte[] TresholdR = new byte[iRayCount+2];
			byte[] TresholdG = new byte[iRayCount+2];
			byte[] TresholdB = new byte[iRayCount+2];
			for (j = 0; j <= iRayCount+1; j++)
			{
				TresholdR[iRayCount] = cThresholdGreen;
			}
			for (j = 0; j <= iRayCount+1; j++)
			{
				TresholdG[iRayCount] = cThresholdRed;
			}
			for (j = 0; j <= iRayCount+1; j++)
			{
				TresholdB[iRayCount] = cThresholdBlue;
			}
            
			// Lock the bitmap's bits.  
			Rectangle rect = new Rectangle(0, 0, m_Bitmap.Width, m_Bitmap.Height);
			// ReadWrite in the bitmap's own pixel format, so pointer writes change m_Bitmap
			// itself; the bits stay locked until both loops end.
			System.Drawing.Imaging.BitmapData bmpData =
				m_Bitmap.LockBits(rect, System.Drawing.Imaging.ImageLockMode.ReadWrite,
				m_Bitmap.PixelFormat);
            // Bytes per pixel. Formats not listed below take their size from the pixel format.
            // Pixels of fewer than 3 bytes are left alone.
            int iBytesPerPixel=System.Drawing.Image.GetPixelFormatSize(m_Bitmap.PixelFormat) / 8;
			switch (m_Bitmap.PixelFormat)
			{
				case System.Drawing.Imaging.PixelFormat.Format24bppRgb :
					iBytesPerPixel = 3;
					SetFormText("Analyzing Format24bppRgb");
					break;
				case System.Drawing.Imaging.PixelFormat.Format8bppIndexed :
					iBytesPerPixel = 1;
					SetFormText("Analyzing Format8bppIndexed");
					break;
				case System.Drawing.Imaging.PixelFormat.Format32bppArgb :
					iBytesPerPixel = 4;
					SetFormText("Analyzing Format32bppArgb");
					break;
			}

			// Rings run outermost, so every ray takes one step before any ray takes the next. The
			// steps must run in this order: ring 1 sets the reference colour and thresholds, ring
			// 2 fills the stack, and only later rings are tested.
			for(iRadius=1; iRadius <= iRadiusSize; iRadius++)
			{
				iRay = 0;
				// stackIndex advances once per radius, not per ray, and each in-bounds ray zeroes
				// it at iRadius == 1, so at iRadius == 2 every ray writes the same stack slot.
				stackIndex = stackIndex + 1;
				// Each pass of this loop is one ray. iRay counts the rays from 1 and indexes all
				// per-ray arrays.
				for(double dAngle = 0; dAngle < 2 * Math.PI; dAngle += 2 * Math.PI/iRayCount)
				{
					// The click point is scaled by Zoom and truncated, and each ray is rotated by
					// minus 60 degrees. Example: e.X = 50, Zoom = 2, iRadius = 10, dAngle = 0
					// gives rayX = 100 + 10·cos(−60°) = 105 and rayY = 2·e.Y − 8.66.
					rayX = (int)(e.X*Zoom) + iRadius * Math.Cos(dAngle-60*(Math.PI/180));
					rayY = (int)(e.Y*Zoom) + iRadius * Math.Sin(dAngle-60*(Math.PI/180));

					// The cast truncates toward zero, so −0.5 becomes 0; the bounds test below
					// rejects that because column and row 0 are excluded.
					iPixelX = (int)(rayX);
					iPixelY = (int)(rayY);
					iRay = iRay + 1;
                    //Beginning to fading out the darkness proportially after a number of visible changes
					if (spotCount > iFallOffBeginThreshold)
					{
						// Byte subtraction wraps in the default unchecked context. A threshold of
						// 30 with iFallOffAmount 5 becomes 25, but 3 − 5 becomes 254.
						TresholdR[iRay] = (byte)((byte)TresholdR[iRay] - iFallOffAmount);
						TresholdG[iRay] = (byte)((byte)TresholdG[iRay] - iFallOffAmount);
						TresholdB[iRay] = (byte)((byte)TresholdB[iRay] - iFallOffAmount);
						spotCount = 0;
					}
					// Column 0 and row 0 are excluded.
					if (iBytesPerPixel >= 3 && iPixelX > 0 && iPixelY > 0 && iPixelX < m_Bitmap.Width && iPixelY < m_Bitmap.Height)
					{
						// Get the address of the first line.
						unsafe
						{
							byte * ptr = (byte *)bmpData.Scan0;
							ptr = ptr + (iPixelY*bmpData.Stride);

							// Reads the bytes at offsets 1, 2 and 0 of the pixel into R, G and B;
							// the 255 writes and the posterize writes below use the same offset
							// for each channel.
							R = (byte) *(ptr + (iPixelX * iBytesPerPixel)+1);
							G = (byte) *(ptr + (iPixelX * iBytesPerPixel) +2);
							B = (byte) *(ptr + (iPixelX * iBytesPerPixel));

                            
                            // The innermost ring supplies the reference colour and resets this
                            // ray's thresholds. Each in-bounds ray overwrites RI, GI and BI, so
                            // later radii compare against the last ray seen at iRadius == 1.
                            if (iRadius == 1)
                            {
                                RI = R;
                                GI = G;
                                BI = B;

								TresholdR[iRay] = cThresholdGreen;
								TresholdG[iRay] = cThresholdRed;
								TresholdB[iRay] = cThresholdBlue;
                                stackIndex = 0;

                            }
							if (iRadius == 2)
							{
								StackR[stackIndex] = R;
								StackG[stackIndex] = G;
								StackB[stackIndex] = B;
							}
							// RT, GT and BT start at 0 and are set only from ring 3 on. On rings 1
							// and 2 they stay 0, so none of the greater-than threshold tests below
							// can pass there.
							if (iRadius > 2)
							{
								RT = (byte) Math.Abs(R - RI);
								GT = (byte) Math.Abs(G - GI);
								BT = (byte) Math.Abs(B - BI);
                            }
 
                            // Detection mode. A ray marks at most one pixel: every hit sets all
                            // three Reward flags, and each colour test needs at least one of those
                            // flags clear.
                            if (sPaintMode == "")
                            {
                                // The red test passes when the pixel differs from the reference by
                                // more than the threshold and this ray has no mark yet.
                                if (RT > TresholdR[iRay] && !Reward[iRay])
                                {
                                    ContrastR = 0;
                                    // Counts the stack slots 1 to 8 whose red differs from this
                                    // pixel by more than the threshold, and marks the pixel when
                                    // more than 2 do. Example: if ring 2 wrote only slot 1, then a
                                    // threshold of 40 and R = 100 already give 7 zero slots
                                    // differing by 100, so ContrastR ≥ 7.
                                    for (p = 1; p < 9; p++)
                                    {
                                        if (Math.Abs((byte)R - (byte)StackR[p]) > TresholdR[iRay])
                                        {
                                            ContrastR = ContrastR + 1;
                                        }
                                    }
                                    if (sPaintMode == "" && ContrastR > 2)
                                    {
                                        *(ptr + (iPixelX * iBytesPerPixel) + 1) = 255;
                                        RewardR[iRay] = true;
                                        Reward[iRay] = true;
                                        RewardG[iRay] = true;
                                        spotCount = spotCount + 1;

                                        pointx[iRay] = rayX;
                                        pointy[iRay] = rayY;
                                    }
                                    // Lowers the thresholds of the neighbouring rays whenever the
                                    // reference test passes, whether or not the pixel was marked.
                                    // With 36 rays, ray 36 lowers slot 37, which the array size
                                    // allows; only a ray numbered past iRayCount wraps to ray 1.
                                    if (iRay <= iRayCount)
                                    {
                                        TresholdG[iRay + 1] = (byte)((byte)TresholdG[iRay + 1] - iRewardNeighborRay);
                                        TresholdR[iRay + 1] = (byte)((byte)TresholdR[iRay + 1] - iRewardNeighborRay);
                                        TresholdB[iRay + 1] = (byte)((byte)TresholdB[iRay + 1] - iRewardNeighborRay);
                                    }
                                    else
                                    {
                                        TresholdG[1] = (byte)((byte)TresholdG[1] - iRewardNeighborRay);
                                        TresholdR[1] = (byte)((byte)TresholdR[1] - iRewardNeighborRay);
                                        TresholdB[1] = (byte)((byte)TresholdB[1] - iRewardNeighborRay);
                                    }

                                    // Ray 1 has no lower neighbour, so its own thresholds are
                                    // lowered instead.
                                    if (iRay > 1)
                                    {
                                        TresholdG[iRay - 1] = (byte)((byte)TresholdG[iRay - 1] - iRewardNeighborRay);
                                        TresholdR[iRay - 1] = (byte)((byte)TresholdR[iRay - 1] - iRewardNeighborRay);
                                        TresholdB[iRay - 1] = (byte)((byte)TresholdB[iRay - 1] - iRewardNeighborRay);
                                    }
                                    else
                                    {
                                        TresholdG[1] = (byte)((byte)TresholdG[1] - iRewardNeighborRay);
                                        TresholdR[1] = (byte)((byte)TresholdR[1] - iRewardNeighborRay);
                                        TresholdB[1] = (byte)((byte)TresholdB[1] - iRewardNeighborRay);
                                    }
                                }
                                // The green test is skipped once this ray has a mark. A hit writes
                                // 255 into the offset-2 byte and rewards neighbours in the same
                                // way as the red test.
                                if (GT > TresholdG[iRay] && !RewardR[iRay] && !RewardG[iRay])
                                {
                                    ContrastG = 0;
                                    for (q = 1; q < 9; q++)
                                    {
                                        if (Math.Abs((byte)G - (byte)StackG[q]) > TresholdG[iRay])
                                        {
                                            ContrastG = ContrastG + 1;
                                        }
                                    }
                                    if (ContrastG > 2)
                                    {
                                        *(ptr + (iPixelX * iBytesPerPixel) + 2) = 255;
                                        RewardR[iRay] = true;
                                        Reward[iRay] = true;
                                        RewardG[iRay] = true;
                                        spotCount = spotCount + 1;

                                        pointx[iRay] = rayX;
                                        pointy[iRay] = rayY;
                                    }
                                    if (iRay <= iRayCount)
                                    {
                                        TresholdR[iRay + 1] = (byte)((byte)TresholdR[iRay + 1] - iRewardNeighborRay);
                                        TresholdG[iRay + 1] = (byte)((byte)TresholdG[iRay + 1] - iRewardNeighborRay);
                                        TresholdB[iRay + 1] = (byte)((byte)TresholdB[iRay + 1] - iRewardNeighborRay);
                                    }
                                    else
                                    {
                                        TresholdR[1] = (byte)((byte)TresholdR[1] - iRewardNeighborRay);
                                        TresholdG[1] = (byte)((byte)TresholdG[1] - iRewardNeighborRay);
                                        TresholdB[1] = (byte)((byte)TresholdB[1] - iRewardNeighborRay);
                                    }
                                    if (iRay > 1)
                                    {
                                        TresholdR[iRay - 1] = (byte)((byte)TresholdR[iRay - 1] - iRewardNeighborRay);
                                        TresholdG[iRay - 1] = (byte)((byte)TresholdG[iRay - 1] - iRewardNeighborRay);
                                        TresholdB[iRay - 1] = (byte)((byte)TresholdB[iRay - 1] - iRewardNeighborRay);
                                    }
                                    else
                                    {
                                        TresholdR[1] = (byte)((byte)TresholdR[1] - iRewardNeighborRay);
                                        TresholdG[1] = (byte)((byte)TresholdG[1] - iRewardNeighborRay);
                                        TresholdB[1] = (byte)((byte)TresholdB[1] - iRewardNeighborRay);
                                    }
                                }                            
                               
                                // The blue test has the same structure; a hit writes 255 into the
                                // offset-0 byte.
                                if (BT > TresholdB[iRay] && !RewardG[iRay])
                                {
                                    if (!RewardG[iRay])
                                    {
                                        ContrastB = 0;
                                        for (u = 1; u < 9; u++)
                                        {
                                            if (Math.Abs((byte)B - (byte)StackB[u]) > TresholdG[iRay])
                                            {
                                                ContrastB = ContrastB + 1;
                                            }
                                        }
                                        if (ContrastB > 2)
                                        {
                                            *(ptr + (iPixelX * iBytesPerPixel)) = 255;
                                            RewardR[iRay] = true;
                                            Reward[iRay] = true;
                                            RewardG[iRay] = true;
                                            spotCount = spotCount + 1;

                                            pointx[iRay] = rayX;
                                            pointy[iRay] = rayY;
                                        }
                                        if (iRay <= iRayCount)
                                        {
                                            TresholdB[iRay + 1] = (byte)((byte)TresholdB[iRay + 1] - iRewardNeighborRay);
                                            TresholdR[iRay + 1] = (byte)((byte)TresholdR[iRay + 1] - iRewardNeighborRay);
                                            TresholdG[iRay + 1] = (byte)((byte)TresholdG[iRay + 1] - iRewardNeighborRay);
                                        }
                                        else
                                        {
                                            TresholdB[1] = (byte)((byte)TresholdB[1] - iRewardNeighborRay);
                                            TresholdR[1] = (byte)((byte)TresholdR[1] - iRewardNeighborRay);
                                            TresholdG[1] = (byte)((byte)TresholdG[1] - iRewardNeighborRay);
                                        }

                                        if (iRay > 1)
                                        {
                                            TresholdB[iRay - 1] = (byte)((byte)TresholdB[iRay - 1] - iRewardNeighborRay);
                                            TresholdR[iRay - 1] = (byte)((byte)TresholdR[iRay - 1] - iRewardNeighborRay);
                                            TresholdG[iRay - 1] = (byte)((byte)TresholdG[iRay - 1] - iRewardNeighborRay);
                                        }
                                        else
                                        {
                                            TresholdB[1] = (byte)((byte)TresholdB[1] - iRewardNeighborRay);
                                            TresholdR[1] = (byte)((byte)TresholdR[1] - iRewardNeighborRay);
                                            TresholdG[1] = (byte)((byte)TresholdG[1] - iRewardNeighborRay);
                                        }
                                    }
                                }
                                else
                                {
                                    // When the blue test does not run, this ray's current colour
                                    // is stored in OldR, OldG and OldB.
                                    OldR[iRay] = R;
                                    OldG[iRay] = G;
                                    OldB[iRay] = B;
                                }
                            }
							// Each channel within 20 of the reference is set to the reference
							// value. On ring 1 a pixel is rewritten with its own value, because
							// RI, GI and BI were just taken from it. On ring 2 the differences are
							// still 0, so every channel there takes the reference colour.
							if (sPaintMode == "PosterizeEdge")
							{
								if (GT < 20)
								{
									*(ptr + (iPixelX * iBytesPerPixel) + 2) = GI;
								}
								if (RT < 20)
								{
									*(ptr + (iPixelX * iBytesPerPixel) + 1) = RI;
								}
								if (BT < 20)
								{
									*(ptr + (iPixelX * iBytesPerPixel)) = BI;
								}
							}
						}
					}
				}
			}
			// Unlock the bits.
			m_Bitmap.UnlockBits(bmpData);

			// Builds a new model from the hit points in ray order. The points are in the zoomed
			// bitmap coordinates used for the rays.
			if (bModelVertices)
			{
				double nx=0;
				double ny =0;
				double nx2 =0;
				double ny2 = 0;
				bool bLoopIt = false;

				ModelResetMeshInfo();
				ModelNew();

				// First point
				nx = pointx[1];
				ny = pointy[1];
				// Ray 1's point is added with the last argument true and without the
				// positive-coordinate check used for the later rays.
				ModelAddVertex(nx,ny,0,true);
				nx2 = nx;
				ny2 = ny;

				for(int i = 2; i<=iRayCount; i++)
				{
					nx = pointx[i];
					ny = pointy[i];
					// Skips rays whose point was never set, since those coordinates are 0 or −1.
					if ( nx > 0 && ny > 0)
					{
						if (bLoopIt)
						{
							nx = (nx+nx2)/2;
							ny = (ny+ny2)/2;
						}
						ModelAddVertex(nx,ny,0,false);
						nx2 = nx;
						ny2 = ny;
					}
				}
			}

            
            // Redraws so the painted pixels show.
            Refresh();
			f.Dispose();
		}
		g.Dispose();
	}


	
	/// <summary>
	/// Builds an edge map of b inside a window around (iX, iY) and fills hist_x with
	/// per-byte-column sums and hist_y with per-row sums. Reads come from the clone temp, so bytes
	/// already written into b do not change their neighbours' results. m_Undo receives a copy of
	/// m_Bitmap, not of b.
	/// </summary>
	private void DrawEdgeCrossHair(Bitmap b, int iX, int iY, int nThreshold)
	{

		// hist_x is indexed by byte column and hist_y by row.
		hist_x = new double[b.Width * 3];
		hist_y = new double[b.Height];

		// Kept before editing so the change can be undone.
		m_Undo = (Bitmap) m_Bitmap.Clone();
		Bitmap temp = (Bitmap)b.Clone();

		// GDI+ still lies to us - the return format is BGR, NOT RGB
		BitmapData bmData = b.LockBits(	new Rectangle(0, 0, b.Width, b.Height),
			ImageLockMode.ReadWrite, PixelFormat.Format24bppRgb);
		// The source copy has the same size and stride as b, so the same offsets address the same
		// pixel in both.
		BitmapData bmData2 = temp.LockBits(	new Rectangle(0, 0, b.Width, b.Height),
			ImageLockMode.ReadWrite, PixelFormat.Format24bppRgb);
			
		int stride = bmData.Stride;
		IntPtr Scan0 = bmData.Scan0;
		IntPtr Scan02 = bmData2.Scan0;
			
		unsafe
		{
			byte * p = (byte *)(void *)Scan0;
			byte * p2 = (byte *)(void *)Scan02;
				
			// The padding bytes after each row's pixel data.
			int nOffset = stride - b.Width*3;
			int nWidth = b.Width * 3;

			int nPixel = 0;
			int nPixel2 = 0;
			int nPixel3 = 0;
			int nPixel4 = 0;

			// Starts at row 1, because the operator reads the rows above and below.
			p += stride;
			p2 += stride;

			int ystart = 1;
			int xstart = 3;

			int yfin = b.Height -1;
			int xfin = nWidth-3;

			// The window defaults to the whole inner area and is narrowed below when the point
			// lies far enough from the edges.
			lystart = ystart;
			lxstart = xstart;
			lyfin = yfin;
			lxfin = xfin;
			
			// Half-height in rows and half-width in pixels of the window; the x limits are
			// multiplied by 3 to become byte offsets.
			int n_radius = 30;
			int n_high = 70;

			double hist_val = 0;

			unsafe
			{
				// Calculate the display points ...
			
				if (iY > ystart + n_high )
				{
					// Example: iX = 100, iY = 200 on a 400×300 bitmap gives rows 130 to 270 and
					// bytes 210 to 390.
					lystart = iY - n_high;
				}
				if (iX > xstart + n_radius)
				{
					lxstart = (iX - n_radius)*3;
				}
				if (iY < yfin- n_high)
				{
					lyfin = iY + n_high;
				}
				if (iX < xfin- n_radius)
				{
					lxfin= (iX + n_radius)* 3;
				}
				
				// no neighborhood for first and last lines/rows
				for (int y = ystart; y < yfin; y++)
				{
					p += 3;
					p2 += 3;

					for (int x = xstart; x < xfin; x++)
					{
						// The edge value is the largest absolute difference across four opposite
						// byte pairs: two diagonals (±stride ±3), the vertical pair (±stride) and
						// the horizontal pair (±3). Each byte is compared only with the same
						// channel in neighbouring pixels.
						nPixel = Math.Abs(*(p2 - stride +3) - *(p2 +stride-3));
						nPixel2 = Math.Abs(*(p2 + stride+3) - *(p2 -stride-3));
						// the nonlinear high pass operator
						if (nPixel2 > nPixel)
							nPixel = nPixel2;

						nPixel3 = Math.Abs(*(p2 -stride) - *(p2 +stride));
						if (nPixel3 > nPixel)
							nPixel = nPixel3;

						nPixel4 = Math.Abs(*(p2+3) - *(p2-3));
						if (nPixel4 > nPixel)
							nPixel = nPixel4;

						// noise suppression ...
						if (nPixel < nThreshold)
							nPixel = 0;
					
						// Only bytes inside the window are written and counted; bytes outside keep
						// their values.
						if (y >= lystart && x >= lxstart && y <= lyfin && x <= lxfin) 
						{
							*p = (byte)nPixel;
							hist_x[x] = hist_x[x] + nPixel;
							hist_val = hist_val+nPixel;
						}
						else
						{
							*p = *p;
						}

						++p;
						++p2;
					}

						// Adds the row's in-window total, then clears it for the next row.
						hist_y[y] = hist_y[y] + hist_val;
						hist_val = 0;
				
					// One row's steps add up to one stride: 3 leading bytes, nWidth − 6 walked
					// bytes, then 3 bytes plus the padding. The pointers then sit at the start of
					// the next row.
					p += 3 + nOffset;
					p2 += 3 + nOffset;
				}
			}


		}

		b.UnlockBits(bmData) ;
		temp.UnlockBits(bmData2);

		Invalidate();

			
	}


	/// <summary>
	/// Clears the mesh and switches the mouse mode, so later clicks are handled as spline regions.
	/// </summary>
	private void SplineRegions_Click(object sender, System.EventArgs e)
	{
		ModelResetMeshInfo();
		sDrawMode = "SplineRegions";
	}

	/// <summary>
	/// Saves an undo copy, then runs four filters in order on m_Bitmap. Brightness 99 adds 99 to
	/// every byte, capped at 255.
	/// </summary>
	private void EdgeRegions_Click(object sender, System.EventArgs e)
	{
		m_Undo = (Bitmap) m_Bitmap.Clone();
		EdgeDetectDifference(m_Bitmap,1);
		Sharpen(m_Bitmap,255);
		Brightness(m_Bitmap,99);
		Contrast(m_Bitmap,99);
		Invalidate();
	}

    /// <summary>
    /// Each of these handlers only passes its command string to Command.
    /// </summary>
    private void Binary_Click(object sender, EventArgs e)
    {
        Command("ImageBinary");

    }

    private void DifferenceIncrease_Click(object sender, EventArgs e)
    {
        Command("DifferenceIncrease");
    }

    private void DifferenceDecrease_Click(object sender, EventArgs e)
    {
        Command("DifferenceDecrease");
    }

    private void CircleRegions_Click(object sender, EventArgs e)
    {

    }

    /// <summary>
    /// Selects ray-cast drawing and clears its sub-mode string.
    /// </summary>
    private void RayCastDraw_Click(object sender, EventArgs e)
    {
        sDrawMode = "RayCast";
		sDrawModeRayCast = "";

    }

    /// <summary>
    /// The dialog is filled with the current values as strings. The fields change only when it
    /// closes with OK; on any other result they keep their old values.
    /// </summary>
    private void RayCastSettings_Click(object sender, EventArgs e)
    {
        RayCastSettings RayCastSettingsForm = new RayCastSettings();

        RayCastSettingsForm.SetDefaults(iRayCount.ToString(),
                                        iRadiusSize.ToString(),
                                        cThresholdRed.ToString(),
                                        cThresholdGreen.ToString(),
                                        cThresholdBlue.ToString(),
                                        iFallOffBeginThreshold.ToString(),
                                        iFallOffAmount.ToString(),
                                        iRewardNeighborRay.ToString(),
                                        iRewardInterColor.ToString()
                                        );

        if (DialogResult.OK == RayCastSettingsForm.ShowDialog())
        {
            iRayCount = RayCastSettingsForm.RayCount;
            iRadiusSize = RayCastSettingsForm.RadiusSize;
            cThresholdRed = RayCastSettingsForm.ThresholdRed;
            cThresholdGreen = RayCastSettingsForm.ThresholdGreen;
            cThresholdBlue = RayCastSettingsForm.ThresholdBlue;
            iFallOffBeginThreshold = RayCastSettingsForm.FallOffBeginThreshold;
            iFallOffAmount = RayCastSettingsForm.FallOffAmount;
            iRewardNeighborRay = RayCastSettingsForm.RewardNeighborRay;
            iRewardInterColor = RayCastSettingsForm.RewardInterColor;
        }
    }

	private void Grow_Click(object sender, System.EventArgs e)
	{
		Command("Grow");
	}
	
	/// <summary>
	/// Turns m_Bitmap into black and white. The bytes at offsets 2, 1 and 0 are weighted .299, .587
	/// and .114; a result above 10 gives white and anything else black. Example: offsets (5, 10,
	/// 20) give 12.42, which truncates to 12, so the pixel turns white.
	/// </summary>
	public void GrowFilter()
	{
		m_Undo = (Bitmap) m_Bitmap.Clone();

		Rectangle rect = new Rectangle(0, 0, m_Bitmap.Width, m_Bitmap.Height);
		
		BitmapData bmpData =
			m_Bitmap.LockBits(rect, ImageLockMode.ReadWrite,
			PixelFormat.Format24bppRgb);

		int stride = bmpData.Stride;

		IntPtr Scan0 = bmpData.Scan0;
		// Get the address of the first line.
		unsafe
		{
			byte * ptr = (byte *)(void *)Scan0;
			// The padding after each row's pixel data, skipped once per row.
			int nOffset = stride - m_Bitmap.Width*3;
		
			int nHeight = m_Bitmap.Height;
			byte R,G,B;
			for(int y=0; y < nHeight; ++y)
			{
				for(int x=0; x < m_Bitmap.Width; ++x )
				{
					R =		*(ptr);
					G =		*(ptr + 1);
					B =		*(ptr + 2);
					*ptr =	*(ptr + 1) = *(ptr + 2) = (byte)(.299 * B + .587 * G + .114 * R);

					if ( *ptr > 10)
						*ptr =*(ptr + 1) = *(ptr + 2) = (byte) 255;
					else
						*ptr =*(ptr + 1) = *(ptr + 2) = (byte) 0;

					ptr += 3;
				}
				ptr += nOffset;
			}


		}
		
		// Unlock the bits.
		m_Bitmap.UnlockBits(bmpData);
		
		Invalidate();
	}

	private void Thin_Click(object sender, System.EventArgs e)
	{
		Command("Thin");
	}


	/// <summary>
	/// Applies a 3×3 kernel to every pixel of b except the outer rows and columns, which keep their
	/// values. Returns false without touching b when Factor is 0, since the sum is divided by it.
	/// Reads come from a clone, so results never feed later pixels.
	/// </summary>
	static public unsafe bool Conv3x3(Bitmap b, ConvMatrix m)
	{
		if (0 == m.Factor) 
			return false;

		Bitmap	bSrc = (Bitmap) b.Clone();

		// GDI+ still lies to us - the return format is BGR, NOT RGB
		BitmapData bmData  = b.LockBits(	new Rectangle(0, 0, b.Width, b.Height),
			ImageLockMode.ReadWrite, PixelFormat.Format24bppRgb);

		BitmapData bmSrc = bSrc.LockBits(   new Rectangle(0, 0, bSrc.Width, bSrc.Height),
			ImageLockMode.ReadWrite, PixelFormat.Format24bppRgb);
			
		int stride = bmData.Stride;
		// Two rows down, used for the bottom row of the kernel.
		int stride2 = stride * 2;
		System.IntPtr Scan0 = bmData.Scan0;
		System.IntPtr SrcScan0 = bmSrc.Scan0;
			
		unsafe
		{
			byte * p = (byte *)(void *)Scan0;
			byte * pSrc = (byte *)(void *)SrcScan0;
				
			// Each row walks Width - 2 pixels, so the 6 bytes of the two skipped pixels are
			// added to the row's padding.
			int nOffset = stride + 6 - b.Width*3;
			int nWidth = b.Width -2;
			int nHeight = b.Height-2;
			
			int nPixel;
		
			for(int y=0; y < nHeight; ++y)
			{
				for(int x=0; x < nWidth; ++x )
				{
					// pSrc points at the top-left pixel of the window and the result is written to
					// its centre at p + stride + 3. The sum is divided by Factor with integer
					// division, then Offset is added and the result clamped to 0 to 255. Example:
					// all weights 1, Factor 9 and a sum of 905 give 100.
					nPixel = ( ( ( (pSrc[2] * m.TopLeft) + (pSrc[5] * m.TopMid) + (pSrc[8] * m.TopRight) +
						(pSrc[2 + stride] * m.MidLeft) + (pSrc[5 + stride] * m.Pixel) + (pSrc[8 + stride] * m.MidRight) +
						(pSrc[2 + stride2] * m.BottomLeft) + (pSrc[5 + stride2] * m.BottomMid) + 
						(pSrc[8 + stride2] * m.BottomRight)) / m.Factor) + m.Offset);

					if (nPixel < 0) nPixel = 0;
					if (nPixel > 255) nPixel = 255;

					p[5 + stride] = (byte) nPixel;
					nPixel = (((((pSrc[1] * m.TopLeft) + (pSrc[4] * m.TopMid) + (pSrc[7] * m.TopRight) +
						(pSrc[1 + stride] * m.MidLeft) + (pSrc[4 + stride] * m.Pixel) + (pSrc[7 + stride] * m.MidRight) +
						(pSrc[1 + stride2] * m.BottomLeft) + (pSrc[4 + stride2] * m.BottomMid) + 
						(pSrc[7 + stride2] * m.BottomRight)) / m.Factor) + m.Offset));

					if (nPixel < 0) nPixel = 0;
					if (nPixel > 255) nPixel = 255;

					p[4 + stride] = (byte) nPixel;
					nPixel = (((((pSrc[0] * m.TopLeft) + (pSrc[3] * m.TopMid) + (pSrc[6] * m.TopRight) +
						(pSrc[stride] * m.MidLeft) + (pSrc[3 + stride] * m.Pixel) + (pSrc[6 + stride] * m.MidRight) +
						(pSrc[stride2] * m.BottomLeft) + (pSrc[3 + stride2] * m.BottomMid) + 
						(pSrc[6 + stride2] * m.BottomRight)) / m.Factor) + m.Offset));

					if (nPixel < 0) nPixel = 0;
					if (nPixel > 255) nPixel = 255;

					p[3 + stride] = (byte) nPixel;
					p += 3;
					pSrc += 3;
				}
				p += nOffset;
				pSrc += nOffset;
			}
		}

		b.UnlockBits(bmData);
		bSrc.UnlockBits(bmSrc);

		return true;
	}



	/// <summary>
	/// Sets each pixel to black or white from half the sum of its three bytes, capped at 255. A
	/// value above 90 gives black (0) and anything else white (255). Example: bytes (60, 60, 60)
	/// give 90, so white, and (62, 60, 60) give 91, so black. Always returns true.
	/// </summary>
	static public unsafe bool Binary(Bitmap b)
	{
		// GDI+ still lies to us - the return format is BGR, NOT RGB
		BitmapData bmData  = b.LockBits(	new Rectangle(0, 0, b.Width, b.Height),
			ImageLockMode.ReadWrite, PixelFormat.Format24bppRgb);

		int stride = bmData.Stride;
		IntPtr Scan0 = bmData.Scan0;
			
		unsafe
		{
			byte * p = (byte *)(void *)Scan0;
				
			int nOffset = stride - b.Width*3;
			
			byte R,G,B;
			for(int y=0; y < b.Height; ++y)
			{
				for(int x=0; x < b.Width; ++x )
				{
					R = *p;
					G = *(p + 1);
					B = *(p + 2);

					*p = *(p + 1) = *(p + 2) = (byte)Math.Min(255, B *.5 + G *.5 + R * .5);
					
					if ( *p > 90)
						*p = *(p + 1) = *(p + 2) = (byte) 0;
					else
						*p = *(p + 1) = *(p + 2) = (byte) 255;

					p += 3;
				}
				p += nOffset;
			}
		}

		b.UnlockBits(bmData);

		return true;
	}


	/// <summary>
	/// Recolours every pixel close to the clicked pixel with the grey level iColor. The first pass
	/// reads the pixel at the click divided by ZoomLevel; the second pass compares every pixel with
	/// it. If the click falls outside the bitmap, the seed stays (0, 0, 0).
	/// </summary>
	static public unsafe bool DrawThreshold(Bitmap b, int eX, int eY, int iTolerance,byte iColor, float ZoomLevel)
	{
		// GDI+ still lies to us - the return format is BGR, NOT RGB
		BitmapData bmData  = b.LockBits(	new Rectangle(0, 0, b.Width, b.Height),
			ImageLockMode.ReadWrite, PixelFormat.Format24bppRgb);

		int stride = bmData.Stride;
		int stride2 = bmData.Stride;
		IntPtr Scan0 = bmData.Scan0;
		IntPtr Scan02 = bmData.Scan0;
		int x1 = (int)(eX/ZoomLevel);
		int y1 = (int)(eY/ZoomLevel);
			
		unsafe
		{
			byte * p = (byte *)(void *)Scan0;
				
			int nOffset = stride - b.Width*3;
			byte R=0,G=0,B=0;
			int x,y;
			for(y=0; y < b.Height; ++y)
			{
				for(x=0; x < b.Width; ++x )
				{
					if (x == x1 && y == y1)
					{
						B = *p;
						G = *(p + 1);
						R = *(p + 2);
					}
					p += 3;
				}
				p += nOffset;
			}

			byte * p2 = (byte *)(void *)Scan02;
				
			int nOffset2 = stride2 - b.Width*3;
			byte R2=0,G2=0,B2=0;
			
			for(int y2=0; y2 < b.Height; ++y2)
			{
				for(int x2=0; x2 < b.Width; ++x2 )
				{
					B2 = *(p2);
					G2 = *(p2 + 1);
					R2 = *(p2 + 2);
					
					// Each channel must differ by less than iTolerance, so a tolerance of 0 or
					// less changes nothing. Example: seed (10, 20, 30) with tolerance 5 matches 14
					// but not 15 in the first channel.
					if ( (Math.Abs(B-B2) < iTolerance) &&
                        (Math.Abs(G-G2) < iTolerance) &&
                        (Math.Abs(R-R2) < iTolerance) )
						*(p2) = *(p2 + 1) = *(p2 + 2) = iColor;


					p2 += 3;
				}
				p2 += nOffset2;
			}
		}
		b.UnlockBits(bmData);
		return true;
	}


	/// <summary>
	/// Writes one grey value to all three bytes: .299 times the offset-2 byte, .587 times offset 1
	/// and .114 times offset 0, truncated. Always returns true.
	/// </summary>
	static public unsafe bool GrayScale(Bitmap b)
	{
		// GDI+ still lies to us - the return format is BGR, NOT RGB
		BitmapData bmData  = b.LockBits(	new Rectangle(0, 0, b.Width, b.Height),
			ImageLockMode.ReadWrite, PixelFormat.Format24bppRgb);

		int stride = bmData.Stride;
		IntPtr Scan0 = bmData.Scan0;
			
		unsafe
		{
			byte * p = (byte *)(void *)Scan0;
				
			int nOffset = stride - b.Width*3;
			
			byte R,G,B;
			for(int y=0; y < b.Height; ++y)
			{
				for(int x=0; x < b.Width; ++x )
				{

					R = *p;
					G = *(p + 1);
					B = *(p + 2);

					*p = *(p + 1) = *(p + 2) = (byte)( B *.299 + G *.587 + R * .114);
					p += 3;
				}
				p += nOffset;
			}
		}

		b.UnlockBits(bmData);

		return true;
	}


	/// <summary>
	/// Returns false without changes for values outside −255 to 255. Otherwise it adds nBrightness
	/// to every colour byte and clamps the result: 200 + 99 gives 255, and 10 − 50 gives 0.
	/// </summary>
	static public unsafe bool Brightness(Bitmap b, int nBrightness)
	{
		if (nBrightness < -255  || nBrightness > 255)
			return false;

		// GDI+ still lies to us - the return format is BGR, NOT RGB
		BitmapData bmData  = b.LockBits(	new Rectangle(0, 0, b.Width, b.Height),
			ImageLockMode.ReadWrite, PixelFormat.Format24bppRgb);

		int stride = bmData.Stride;
		IntPtr Scan0 = bmData.Scan0;
			
		int nVal = 0;

		unsafe
		{
			byte * p = (byte *)(void *)Scan0;
				
			int nOffset = stride - b.Width*3;

			// Walks bytes rather than pixels, since each channel is changed by the same amount.
			int nWidth = b.Width * 3;
			
			for(int y=0; y < b.Height; ++y)
			{
				for(int x=0; x < nWidth; ++x )
				{
					nVal = (int) (*p + nBrightness);

					if (nVal < 0) nVal = 0;
					if (nVal > 255) nVal = 255;

					*p = (byte)nVal;

					++p;
				}
				p += nOffset;
			}

		}

		b.UnlockBits(bmData);

		return true;
	}


}
}
