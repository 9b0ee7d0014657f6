/*
 * Distorts and adjusts the control's bitmap in place, and connects menu items to those filters,
 * shell file associations, zoom, cropping and color quantizing. Each geometric filter visits every
 * pixel and works out where its color should come from, storing the result in a per-pixel array.
 * FloatPoint arrays of exact source coordinates go to OffsetFilterAntiAlias for blended sampling.
 * Point arrays go to OffsetFilterAbs as whole-pixel coordinates, or to OffsetFilter as relative
 * shifts. Handlers that run a filter directly first keep a clone of m_Bitmap in m_Undo, then
 * change m_Bitmap and call Invalidate so the control repaints. The filters index their arrays as
 * [x, y], so every array must cover the bitmap's full width and height.
 */
using System;
using System.Drawing;
using System.Drawing.Imaging;
namespace Ralvetro
{
	public partial class ImageForm : System.Windows.Forms.UserControl
	{

		// filters (not the bitmap ones but the more complex ones)

        // offset filters

        // offsetFilterAntiAlias - this is detailed filter for shifting original points but is much slower than offsetFilterAbs
        public static unsafe Boolean OffsetFilterAntiAlias(Bitmap b, FloatPoint[,] fp)
        {
            // Create Bitmap for src
            Bitmap pic = (Bitmap)b.Clone();
            // Both bitmaps are locked as 24 bits per pixel, so each pixel is three bytes in blue,
            // green, red order. b is written while the untouched clone pic is read, so sampling
            // never sees pixels this pass has already moved.
            BitmapData bmData = b.LockBits(new Rectangle(0, 0, b.Width, b.Height), ImageLockMode.ReadWrite, PixelFormat.Format24bppRgb);
            BitmapData srcBmData = pic.LockBits(new Rectangle(0, 0, pic.Width, pic.Height), ImageLockMode.ReadWrite, PixelFormat.Format24bppRgb);

            int stride = bmData.Stride;
            IntPtr Scan0 = bmData.Scan0;
            IntPtr SrcScan0 = srcBmData.Scan0;

            byte* p = (byte*)(void*)Scan0;    // Dst Ptr
            byte* pSrc = (byte*)(void*)SrcScan0;   // Src Ptr

            // These hold pixel counts, not byte counts; byte offsets come from x * 3 and y *
            // stride.
            int byteWidth = b.Width;
            int byteHeight = b.Height;
            int x00;       // right
            int x11;       // left
            double t00;  // right pos
            double t11;  // left pos
            double u00;  // bottom pos
            double u11;  // top pos
            double v00;  // right
            double v11;  // left

            int y00, y11;

            for (int y = 0; y < byteHeight; y++)
            {
                for (int x = 0; x < byteWidth; x++)
                {
                    // fp holds the absolute source position for destination pixel (x, y), not a
                    // shift. Floor rounds toward negative infinity, so a coordinate of -0.5 gives
                    // -1 and is rejected below.
                    t00 = fp[x, y].X;
                    u00 = fp[x, y].Y;

                    x00 = (int)Math.Floor(t00);
                    y00 = (int)Math.Floor(u00);

                    x11 = x00 + 1;
                    y11 = y00 + 1;

                    // t11 and u11 are the fractional parts, in [0, 1), and v00 and v11 are their
                    // complements; together they are the bilinear weights. For fp = (10.25, 4.5):
                    // x00 = 10, x11 = 11, t11 = 0.25, v00 = 0.75, y00 = 4, y11 = 5, u11 = v11 =
                    // 0.5.
                    t11 = t00 - x00;
                    u11 = u00 - y00;

                    v00 = 1 - t11;
                    v11 = 1 - u11;

                    // All four neighbours must lie inside the image. A source point in the last
                    // column or row, or outside the image, leaves the destination pixel with its
                    // original color.
                    if ((y00 >= 0 && y11 < byteHeight) && (x00 >= 0 && x11 < byteWidth))
                    {
                        byte t1;
                        byte t2;
                        // blue
                        t1 = (byte)(v00 * pSrc[y00 * stride + x00 * 3] +
                                    t11 * pSrc[y00 * stride + x11 * 3]);
                        // t1 blends the two upper neighbours along x, t2 blends the two lower
                        // ones, and the result blends t1 and t2 along y, truncating to byte at
                        // each step. In the example, with blue 100 and 200 on row 4 and 0 on row
                        // 5: t1 = 75 + 50 = 125, t2 = 0, and the result is (byte)62.5 = 62.
                        t2 = (byte)(v00 * pSrc[y11 * stride + x00 * 3] +
                                    t11 * pSrc[y11 * stride + 3 * x11]);
                        p[(x) * 3 + y * stride] = (byte)(v11 * t1 + u11 * t2);

                        // green
                        t1 = (byte)(v00 * pSrc[y00 * stride + x00 * 3 + 1] +
                                    t11 * pSrc[y00 * stride + x11 * 3 + 1]);
                        t2 = (byte)(v00 * pSrc[y11 * stride + x00 * 3 + 1] +
                                    t11 * pSrc[y11 * stride + 3 * x11 + 1]);
                        p[(x) * 3 + y * stride + 1] = (byte)(v11 * t1 + u11 * t2);

                        // red
                        t1 = (byte)(v00 * pSrc[y00 * stride + x00 * 3 + 2] +
                                    t11 * pSrc[y00 * stride + x11 * 3 + 2]);
                        t2 = (byte)(v00 * pSrc[y11 * stride + x00 * 3 + 2] +
                                    t11 * pSrc[y11 * stride + 3 * x11 + 2]);
                        p[(x) * 3 + y * stride + 2] = (byte)(v11 * t1 + u11 * t2);
                    }
                }
            }
            // Both locks are released before returning, and every path that does not throw returns
            // true.
            b.UnlockBits(bmData);
            pic.UnlockBits(srcBmData);
            return true;
        }

        /// <summary>
        /// Moves each pixel by a random shift of up to about nDegree / 2 on each axis. The Point
        /// array holds relative shifts, checked as x + dx, and is handed to OffsetFilter.
        /// </summary>
        public static bool RandomJitter(Bitmap b, short nDegree)
        {
            Point[,] fp = new Point[b.Width, b.Height];

            int byteWidth = b.Width;
            int byteHeight = b.Height;

            int dx;
            int dy;
            // nDegree / 2 is integer division, so Floor has nothing left to round. nDegree 5 gives
            // nd 2, and rand.Next(5) - 2 yields shifts from -2 to 2; an even nDegree such as 4
            // gives -2 to 1.
            short nd = (short)Math.Floor((double)(nDegree / 2));
            Random rand = new Random();
            for (int x = 0; x < byteWidth; x++)
            {
                for (int y = 0; y < byteHeight; y++)
                {
                    dx = rand.Next(nDegree) - nd;
                    // A shift that would land on column 0 or outside the image is replaced by 0,
                    // so that pixel keeps its place. The test is strict, so column 0 is never a
                    // target; dy below follows the same rule for rows.
                    if (x + dx > 0 && x + dx < byteWidth)
                        fp[x, y].X = dx;
                    else
                        fp[x, y].X = 0;

                    dy = rand.Next(nDegree) - nd;
                    if (y + dy > 0 && y + dy < byteHeight)
                        fp[x, y].Y = dy;
                    else
                        fp[x, y].Y = 0;
                }
            }
            // The result of OffsetFilter is not checked; RandomJitter returns true regardless.
            OffsetFilter(b, fp);
            return true;
        }

        /// <summary>
        /// Twists the image around its center by adding fDegree * r to each pixel's polar angle, so
        /// the twist grows with the distance r from the center. fp receives the exact source
        /// position and p the same position truncated to whole pixels; bSmoothing picks which array
        /// is used.
        /// </summary>
        public static bool Swirl(Bitmap b, double fDegree, bool bSmoothing)
        {
            int nWidth = b.Width;
            int nHeight = b.Height;

            FloatPoint[,] fp = new FloatPoint[nWidth, nHeight];
            Point[,] p = new Point[nWidth, nHeight];

            // The center uses integer division, so an odd width of 101 puts it at column 50.
            Point center = new Point(nWidth / 2, nHeight / 2);
            double r, fi;
            double x, y;

            for (int i = 0; i < nWidth; i++)
            {
                for (int j = 0; j < nHeight; j++)
                {
                    int a = i - center.X;
                    int c = j - center.Y;
                    // fi is the pixel's angle about the center in radians and r its distance. With
                    // fDegree 0.04, a pixel 50 pixels out is rotated by 2 radians and one 10
                    // pixels out by 0.4.
                    fi = Math.Atan2((double)c, (double)a);
                    r = Math.Sqrt((double)(a * a + c * c));
                    x = (double)center.X + r * Math.Cos(fi + fDegree * r);
                    // A source coordinate not strictly inside the image falls back to the pixel's
                    // own coordinate, leaving that axis unmoved; x exactly 0 counts as outside.
                    // The vertical axis below does the same with j.
                    if (x > 0 && x < nWidth)
                    {
                        fp[i, j].X = x;
                        p[i, j].X = (int)x;
                    }
                    else
                    {
                        fp[i, j].X = p[i, j].X = i;
                    }
                    y = (double)center.Y + r * Math.Sin(fi + fDegree * r);
                    if (y > 0 && y < nHeight)
                    {
                        fp[i, j].Y = y;
                        p[i, j].Y = (int)y;
                    }
                    else
                    {
                        fp[i, j].Y = p[i, j].Y = j;
                    }
                }
            }
            // OffsetFilterAntiAlias blends four neighbours per pixel from fp, while
            // OffsetFilterAbs takes the whole-pixel p.
            if (bSmoothing)
                OffsetFilterAntiAlias(b, fp);
            else
                OffsetFilterAbs(b, p);   // much faster than offsetFilterAntiAlias
            return true;
		}

        /// <summary>
        /// Bulges the image from its center: a pixel at distance r samples the source at distance t
        /// = r * r / max(center.X, center.Y) on the same angle. For a 200 x 100 image the center is
        /// (100, 50) and the divisor is 100; r = 50 samples at 25 and r = 100 samples at 100. The
        /// middle is therefore magnified, and the ring at the divisor maps to itself.
        /// </summary>
        public static bool Sphere(Bitmap b, bool bSmoothing)
        {
            int nWidth = b.Width;
            int nHeight = b.Height;
            FloatPoint[,] fp = new FloatPoint[nWidth, nHeight];
            Point[,] p = new Point[nWidth, nHeight];
            Point center = new Point(nWidth / 2, nHeight / 2);
            double r, fi;
            double x, y;

            for (int i = 0; i < nWidth; i++)
            {
                for (int j = 0; j < nHeight; j++)
                {
                    int a = i - center.X;
                    int c = j - center.Y;

                    fi = Math.Atan2((double)c, (double)a);
                    r = Math.Sqrt((double)(a * a + c * c));

	                // For a 1 x 1 bitmap the center is (0, 0), so this is 0 / 0, which is NaN in
	                // double arithmetic. NaN fails every comparison below, so that pixel takes the
	                // out-of-range branch.
	                double t = (double) (r * r) / (Math.Max(center.X, center.Y));
                    x =  center.X + t * Math.Cos(fi);
              	    if (x > 0 && x < nWidth)
                    {
              	        fp[i, j].X = x;
              	        p[i, j].X = (int)x;
              	    }
                    else
                    {
	                    // Unlike Swirl, an out-of-range x sets both coordinates to 0 in both
	                    // arrays, pointing the pixel at the top-left corner.
	                    fp[i, j].X = fp[i, j].Y = 0;
	                    p[i, j].X = p[i, j].Y = 0;
	                }
                    y =  center.Y + t * Math.Sin(fi);
                    // This test repeats the x range check. When x failed above, this branch zeroes
                    // both coordinates again rather than writing a y over the reset.
                    if (y > 0 && y < nHeight && x > 0 && x < nWidth)
                    {
              	        fp[i, j].Y = y;
              	        p[i, j].Y = (int)y;
              	    }
                    else
                    {
	                    fp[i, j].X = fp[i, j].Y = 0;
	                    p[i, j].X = p[i, j].Y = 0;
	                }
                }
            }
            if (bSmoothing)
                OffsetFilterAntiAlias(b, fp);
            else
                OffsetFilterAbs(b, p);   // much faster than offsetFilterAntiAlias
            return true;
		}

        /// <summary>
        /// Warps the image radially: a pixel at distance r samples the source at t = sqrt(r) *
        /// factor on the same angle. With factor 15, r = 100 gives t = 150 and r = 400 gives t =
        /// 300. t exceeds r for every r below factor squared, 225, so inside that radius each pixel
        /// takes its color from farther out, and beyond it from closer in.
        /// </summary>
        public static bool TimeWarp(Bitmap b, byte factor, bool bSmoothing)
        {
            int nWidth = b.Width;
            int nHeight = b.Height;
            FloatPoint[,] fp = new FloatPoint[nWidth, nHeight];
            Point[,] p = new Point[nWidth, nHeight];
            Point center = new Point(nWidth / 2, nHeight / 2);
            double x,y;
            double r, fi;

            for (int i = 0; i < nWidth; i++)
            {
                for (int j = 0; j < nHeight; j++)
                {
                    int a = i - center.X;
                    int c = j - center.Y;
                    fi = Math.Atan2((double)c, (double)a);
                    r = Math.Sqrt((double)(a * a + c * c));

                    double t= Math.Sqrt(r) * factor;
                    x =  center.X + t * Math.Cos(fi);
              	    // Each axis is checked on its own. An out-of-range axis becomes 0 while the
              	    // other axis keeps its computed value.
              	    if (x > 0 && x < nWidth)
                    {
              	        fp[i, j].X = x;
              	        p[i, j].X = (int)x;
              	    }
                    else
                    {
	                    fp[i, j].X = 0;
	                    p[i, j].X = 0;
	                }
                    y =  center.Y + t * Math.Sin(fi);
                    if (y > 0 && y < nHeight)
                    {
              	        fp[i, j].Y = y;
              	        p[i, j].Y = (int)y;
              	    }
                    else
                    {
	                    fp[i, j].Y = 0;
	                    p[i, j].Y = 0;
	                }
                }
            }
            if (bSmoothing)
                OffsetFilterAntiAlias(b, fp);
            else
                OffsetFilterAbs(b, p);   // much faster than offsetFilterAntiAlias
            return true;
		}


        /// <summary>
        /// Builds only the whole-pixel array and always uses OffsetFilterAbs. Both coordinates come
        /// from the same expression, r * sin(fi + fDegree * r), truncated to int without adding the
        /// center. A pixel at the center, where r is 0, therefore gets 0 on both axes.
        /// </summary>
        public static bool Moire(Bitmap b, double fDegree)
        {
            int nWidth = b.Width;
            int nHeight = b.Height;
            Point[,] p = new Point[nWidth, nHeight];
            Point center = new Point(nWidth / 2, nHeight / 2);
            double r, fi;
            int x, y;

            for (int i = 0; i < nWidth; i++)
            {
                for (int j = 0; j < nHeight; j++)
                {
                    int a = i - center.X;
                    int c = j - center.Y;
                    fi = Math.Atan2((double)a, (double)c);
                    r = Math.Sqrt((double)(a * a + c * c));
                    x = (int)(r * Math.Sin(fi + fDegree * r));
                    // Results at or below 0, which include every negative sine, and results at or
                    // past the edge become 0.
                    if (x > 0 && x < nWidth)
                    {
                        p[i, j].X = x;
                    }
                    else
                    {
                        p[i, j].X = 0;
                    }
                    y = (int)(r * Math.Sin(fi + fDegree * r));
                    if (y > 0 && y < nHeight)
                    {
                        p[i, j].Y = y;
                    }
                    else
                    {
                        p[i, j].Y = 0;
                    }
                }
            }
            OffsetFilterAbs(b, p);   // much faster than offsetFilterAntiAlias
            return true;
        }
        /// <summary>
        /// Ripples the image with an amplitude of nWave pixels and a period of 128 pixels, 6.283
        /// being about 2 pi. Each column position is shifted by a sine of the row, and each row
        /// position by a cosine of the column.
        /// </summary>
        public static bool Water(Bitmap b, short nWave, bool bSmoothing)
        {
            int nWidth = b.Width;
            int nHeight = b.Height;
            FloatPoint[,] fp = new FloatPoint[nWidth, nHeight];
            Point[,] p = new Point[nWidth, nHeight];

            Point center = new Point(nWidth / 2, nHeight / 2);
            double xo, yo;
            double x, y;

            for (int i = 0; i < nWidth; i++)
            {
	            for (int j = 0; j < nHeight; j++)
	            {
                    // The names cross over: yo, computed from row j, moves x, and xo, computed
                    // from column i, moves y. With nWave 15 and j = 32, sin(6.283 * 32 / 128) is
                    // about 1, so that row is sampled about 15 pixels to the right.
                    yo = nWave * Math.Sin(6.283 * (float)j / 128.0);
	                xo = nWave * Math.Cos(6.283 * (float) i / 128.0);

      	            x = (double)i + yo;
      	            y = (double)j + xo;
      	            // An out-of-range axis is set to 0 in both arrays while the other axis is
      	            // kept.
      	            if (x > 0 && x < nWidth)
		            {
      		            fp[i, j].X = x;
		                p [i, j].X = (int)x;
                    }
      	            else
		            {
		                fp[i, j].X = p [i, j].X = 0;
		            }
	                if (y > 0 && y < nHeight)
		            {
      		            fp[i, j].Y = y;
		                p [i, j].Y = (int)y;
		            }
    	            else
		            {
		                fp[i, j].Y = p [i, j].Y = 0;
		            }
		        }
		    }
            if (bSmoothing)
                OffsetFilterAntiAlias(b, fp);
            else
                OffsetFilterAbs(b, p); // much faster than offsetFilterAntiAlias
            return true;
		}

        /// <summary>
        /// Turns the image into blocks pixel wide by shifting each pixel to the next multiple of
        /// pixel on each axis; the Point array holds relative shifts for OffsetFilter. With bGrid,
        /// the first column and row of each block take a shift of -i or -j instead. That moves them
        /// to column or row 0 on that axis, which draws grid lines.
        /// </summary>
        public static bool Pixelate(Bitmap b, short pixel, bool bGrid)
        {
            int nWidth = b.Width;
            int nHeight = b.Height;
            Point[,] p = new Point[nWidth, nHeight];
            int dx;
            int dy;

            for (int i = 0; i < nWidth; i++)
            {
                for (int j = 0; j < nHeight; j++)
                {
                    // dx runs from 1 to pixel and equals pixel only when i is a multiple of pixel.
                    // For pixel 15, i = 17 gives 17 % 15 = 2, dx = 13 and target 30, while i = 15
                    // gives dx = 15, also target 30. Columns 15 to 29 therefore all copy column
                    // 30. A pixel of 0 throws DivideByZeroException from %.
                    dx = pixel - (i % pixel);
                    // A target at column 0 or beyond the last column falls back to a shift of 0.
                    // The last partial block, whose next multiple lies past the edge, therefore
                    // keeps its own pixels.
                    if (bGrid && dx == pixel)
                        p[i, j].X = -i;
                    else if (i + dx > 0 && i + dx < nWidth)
                        p[i, j].X = dx;
                    else
                        p[i, j].X = 0;

                    // Rows follow the same rules with j.
                    dy = pixel - (j % pixel);
                    if (bGrid && dy == pixel)
                        p[i, j].Y = -j;
                    else if (j + dy > 0 && j + dy < nHeight)
                        p[i, j].Y = dy;
                    else
                        p[i, j].Y = 0;
                }
            }
            OffsetFilter(b, p);
            return true;
        }

		private void Analyze_Click(object sender, System.EventArgs e)
		{
		}

		private void mHomogenity_Click(object sender, System.EventArgs e)
		{
			// These handlers only pass an action name to Command and take no undo copy here.
			Command("AnalyzeHomogenity");
		}

		private void mDifference_Click(object sender, System.EventArgs e)
		{
			Command("AnalyzeDifference");
		}

		private void mDifferenceIncrease_Click(object sender, System.EventArgs e)
		{
			Command("AnalyzeDifferenceIncrease");
		}

		private void mDifferenceDecrease_Click(object sender, System.EventArgs e)
		{
			Command("AnalyzeDifferenceDecrease");
		}

		private void mGrow_Click(object sender, System.EventArgs e)
		{
			Command("AnalyzeGrow");
		}

		private void mThin_Click(object sender, System.EventArgs e)
		{
			Command("AnalyzeThin");
		}

		private void mVertical_Click(object sender, System.EventArgs e)
		{
			Command("AnalyzeVertical");
		}

		private void mHorizontal_Click(object sender, System.EventArgs e)
		{
			Command("AnalyzeHorizontal");
		}

		private void mKirsh_Click(object sender, System.EventArgs e)
		{
			Command("AnalyzeKirsh");
		}

		private void mPrewitt_Click(object sender, System.EventArgs e)
		{
			Command("AnalyzePrewitt");
		}

		private void mSobel_Click(object sender, System.EventArgs e)
		{
			Command("AnalyzeSobel");
		}

		private void mLaplacian_Click(object sender, System.EventArgs e)
		{
			Command("AnalyzeLaplacian");
		}

		private void mEdge_Click(object sender, System.EventArgs e)
		{
			Command("AnalyzeEdge");
		}

		private void mSwirl_Click(object sender, System.EventArgs e)
		{
			// m_Undo is cloned before Swirl changes m_Bitmap in place, so the previous image stays
			// available. Swirl always returns true, so Invalidate always runs; the other filter
			// handlers below follow the same pattern.
			m_Undo = (Bitmap) m_Bitmap.Clone();
			if(Swirl(m_Bitmap, 0.04, false))
				Invalidate();   
		}

		private void mSwirlAntiAlias_Click(object sender, System.EventArgs e)
		{
			m_Undo = (Bitmap) m_Bitmap.Clone();
			if(Swirl(m_Bitmap, 0.04, true))
				Invalidate();   
		}

		private void mJitter_Click(object sender, System.EventArgs e)
		{
			m_Undo = (Bitmap) m_Bitmap.Clone();
			// nDegree 5 gives shifts from -2 to 2 on each axis.
			if(RandomJitter(m_Bitmap, 5))
				Invalidate();	
		}

        private void mSphere_Click(object sender, System.EventArgs e)
		{
			m_Undo = (Bitmap) m_Bitmap.Clone();
			if(Sphere(m_Bitmap, false))
				Invalidate();   
		}

		private void mSphereAntiAlias_Click(object sender, System.EventArgs e)
		{
			m_Undo = (Bitmap) m_Bitmap.Clone();
			if(Sphere(m_Bitmap, true))
				Invalidate();   
		}

		private void mTimewarp_Click(object sender, System.EventArgs e)
		{
			m_Undo = (Bitmap) m_Bitmap.Clone();
			// Factor 15 puts the radius where source and destination distance match at 225 pixels.
			if(TimeWarp(m_Bitmap, 15, false))
				Invalidate();   
		}

		private void mTimewarpAntiAlias_Click(object sender, System.EventArgs e)
		{
			m_Undo = (Bitmap) m_Bitmap.Clone();
			if(TimeWarp(m_Bitmap, 15, true))
				Invalidate();   
		}

		private void mWater_Click(object sender, System.EventArgs e)
		{
			m_Undo = (Bitmap) m_Bitmap.Clone();
			if(Water(m_Bitmap, 15, false))
				Invalidate();   
		}

		private void mWaterAntialias_Click(object sender, System.EventArgs e)
		{
			m_Undo = (Bitmap) m_Bitmap.Clone();
			if(Water(m_Bitmap, 15, true))
				Invalidate();   
		}

		private void mPixelate_Click(object sender, System.EventArgs e)
		{
			m_Undo = (Bitmap) m_Bitmap.Clone();
			// mPixelate and mGrid differ only in bGrid; both use 15-pixel blocks.
			if(Pixelate(m_Bitmap, 15, false))
				Invalidate();   
		}

		private void mGrid_Click(object sender, System.EventArgs e)
		{
			m_Undo = (Bitmap) m_Bitmap.Clone();
			if(Pixelate(m_Bitmap, 15, true))
				Invalidate();   
		}

        private void mEdgeBinary_Click(object sender, System.EventArgs e)
		{
            m_Undo = (Bitmap) m_Bitmap.Clone();
         
            // Each filter works on the output of the one before, so the order decides the result.
            // The three Contrast calls compound, and Binary runs last on the fully adjusted image.
            EdgeDetectDifference(m_Bitmap, 1);
            Sharpen(m_Bitmap, 255);
            Brightness(m_Bitmap, 99);
            Contrast(m_Bitmap, 99);
            Contrast(m_Bitmap, 99);
            Contrast(m_Bitmap, 99);
            Binary(m_Bitmap);
           
            Invalidate();	
		}
		private void mBlurSharpenMaze_Click(object sender, System.EventArgs e)
		{
			Command(@"SynthesizeBlurSharpenRepeat");
		}

		private void mSmoothColors_Click(object sender, System.EventArgs e)
		{
			Command(@"SmoothColors");
		}

		private void mBlurMean_Click(object sender, System.EventArgs e)
		{
			Command(@"BlurMean");
		}



		private void mStripification_Click(object sender, System.EventArgs e)
		{
            Command(@"Stripification");
		}

		private void mSplineRoundEdges_Click(object sender, System.EventArgs e)
		{
            Command(@"SplineRoundEdges");
		}

		private void mSplineHardEdges_Click(object sender, System.EventArgs e)
		{
            Command(@"SplineHardEdges");
		}

        private void mSaveModelFile_Click(object sender, System.EventArgs e)
		{
            Command(@"FileSaveModel");
		}


		private void mAssociateBMP_Click(object sender, System.EventArgs e)
		{
			Associate(".bmp");
		}

		private void Associate(string extension)
		{
			string Description = "RalvetroImageAnalyzer";
			string Title = "Bitmap Document";
			string Exec_cmd = System.Windows.Forms.Application.ExecutablePath;

			// A missing leading dot is added, so "png" and ".png" register the same key. An empty
			// string makes Substring throw here, outside the try block.
			if (extension.Substring(0, 1) != ".")
				extension = "." + extension;

			Microsoft.Win32.RegistryKey Reg_Key = null;
            Microsoft.Win32.RegistryKey Reg_Key_Shell = null;
            Microsoft.Win32.RegistryKey Reg_Key_Description = null;

			// The extension key names the ProgID in Description, the ProgID holds the title, and
			// its Shell\Open\Command runs this executable. Every extension shares that one ProgID,
			// so all of them show "Bitmap Document". Any exception from these writes under
			// HKEY_CLASSES_ROOT, such as a lack of rights, is shown in a message box.
			try
			{
				// Create extension key
				Reg_Key = Microsoft.Win32.Registry.ClassesRoot.CreateSubKey(extension);
				Reg_Key.SetValue("", Description);
				
				// Create Description key
				Reg_Key_Description = Microsoft.Win32.Registry.ClassesRoot.CreateSubKey(Description);
				Reg_Key_Description.SetValue("", Title);

				// Create key for the associated command
				Reg_Key_Shell = Microsoft.Win32.Registry.ClassesRoot.CreateSubKey(Description + "\\Shell\\Open\\Command");
				// The command quotes both the executable path and %1, so paths containing spaces
				// arrive as single arguments.
				Reg_Key_Shell.SetValue("", "\"" + Exec_cmd + "\" \"%1\"");

			}
			catch(Exception ex)
			{
				System.Windows.Forms.MessageBox.Show(ex.Message);
			}
			finally
			{
				// Close all the keys
				if(Reg_Key != null)
					Reg_Key.Close();
				if(Reg_Key_Description != null)
					Reg_Key_Description.Close();
				if(Reg_Key_Shell != null)
					Reg_Key_Shell.Close();
            }
            // SHChangeNotify with SHCNE_ASSOCCHANGED tells the shell that file associations
            // changed. It runs even when the registry writes above failed.
            const int SHCNE_ASSOCCHANGED = 0x08000000;
            const int SHCNF_IDLIST = 0;
            SHChangeNotify(SHCNE_ASSOCCHANGED, SHCNF_IDLIST, 0, 0);
        }

		private void mAssociatePNG_Click(object sender, System.EventArgs e)
		{
			Associate(".png");
		}

		private void mAssociateJPG_Click(object sender, System.EventArgs e)
		{
			Associate(".jpg");
		}

		private void mShowBlackboard_Click(object sender, System.EventArgs e)
		{
			rtbModelBlackboard.Visible = true;
			Command("SizeWindowToImage");			
			this.Left=0;
		}

		private void mHideBlackboard_Click(object sender, System.EventArgs e)
		{
			rtbModelBlackboard.Visible = false;
			Command("SizeWindowToImage");			
		}

		private void mCompleteModel_Click(object sender, System.EventArgs e)
		{
			ModelComplete(true);
		}

		private void mModelRectangle_Click(object sender, System.EventArgs e)
		{
            ModelRectangle(1, 1, m_Bitmap.Width, m_Bitmap.Height);
		}

		private void mEdgeSmooth_Click(object sender, System.EventArgs e)
		{
			m_Undo = (Bitmap) m_Bitmap.Clone();
			
            // Order matters here: grayscale comes first, then blur and sharpen steps surround the
            // edge detection, each working on the previous step's output.
            GrayScale(m_Bitmap);
            GaussianBlur(m_Bitmap, 1);
            Sharpen(m_Bitmap, 255);
            EdgeDetectDifference(m_Bitmap, 1);
            Sharpen(m_Bitmap, 255);
            Brightness(m_Bitmap, 99);
            Contrast(m_Bitmap, 99);
            GaussianBlur(m_Bitmap, 1);
            Sharpen(m_Bitmap, 255);
			Invalidate();
		}

		private void mEdgeRadius_Click(object sender, System.EventArgs e)
		{
            DrawRayCastModelFullscreen();
		}

		private void mBrightnessMinute_Click(object sender, System.EventArgs e)
		{
			// The minute adjustments use a step of 5 for brightness, contrast, or one color
			// channel at a time, and each keeps its own undo copy.
			m_Undo = (Bitmap) m_Bitmap.Clone();
			if(Brightness(m_Bitmap, 5))
				Invalidate();   			
		}

		private void mContrastMinute_Click(object sender, System.EventArgs e)
		{
			m_Undo = (Bitmap) m_Bitmap.Clone();
			if(Contrast(m_Bitmap, 5))
				Invalidate();   				
		}

		private void mColorNudgeRed_Click(object sender, System.EventArgs e)
		{
			m_Undo = (Bitmap) m_Bitmap.Clone();
			if(ImageColor(m_Bitmap, 5,0,0))
				Invalidate();   			
		}

		private void mColorNudgeGreen_Click(object sender, System.EventArgs e)
		{
			m_Undo = (Bitmap) m_Bitmap.Clone();
			if(ImageColor(m_Bitmap, 0,5,0))
				Invalidate();   
		}
		private void mColorNudgeBlue_Click(object sender, System.EventArgs e)
		{
			m_Undo = (Bitmap) m_Bitmap.Clone();
			if(ImageColor(m_Bitmap, 0,0,5))
				Invalidate();   			
		}

	

		private void mNewModel_Click(object sender, System.EventArgs e)
		{
			ModelResetMeshInfo();
		}

		private void rtbModelBlackboard_TextChanged(object sender, System.EventArgs e)
		{
		}

		private void mFullScreenBlackboard_Click(object sender, System.EventArgs e)
		{
			SetFullScreen();
		}

		/// <summary>
		/// Fills the primary screen's working area, less 30 pixels of height, and gives the right
		/// half, less 30 pixels, to the blackboard. A 1920 x 1040 working area makes the control
		/// 1920 x 1010, with the blackboard at x 960 and 930 wide. bFullScreenMode records that
		/// this layout is active.
		/// </summary>
		private void SetFullScreen()
		{
			rtbModelBlackboard.Visible = true;

			Left=0;
			Top=0;
			System.Drawing.Rectangle AvailableScreen=System.Windows.Forms.Screen.PrimaryScreen.WorkingArea;
			Width=AvailableScreen.Width;
			Height=AvailableScreen.Height-30;

			rtbModelBlackboard.Left=Width/2;
			rtbModelBlackboard.Width=Width/2-30;
			rtbModelBlackboard.Height=Height;

			bFullScreenMode=true;
		}



		private void mRayCastModel_Click(object sender, System.EventArgs e)
		{
			ModelResetMeshInfo();
			sDrawMode="RayCastModel";
		}

		private void mBlurandSharpen_Click(object sender, System.EventArgs e)
		{
			m_Undo = (Bitmap) m_Bitmap.Clone();
			GaussianBlur(m_Bitmap, 4);
			Sharpen (m_Bitmap, 11);
			Invalidate();   			
		}

		private void mBlackDotPaint_Click(object sender, System.EventArgs e)
		{
			// These mode handlers change no pixels and take no undo copy; they only set the
			// sDrawMode string.
			sDrawMode="BlackDot";		
		}

		private void menuItem29_Click(object sender, System.EventArgs e)
		{
			sDrawMode="RemoveColor";		
		}

		private void mBlurMore_Click(object sender, System.EventArgs e)
		{
			Command("EnhanceBlurMore");
		}

		private void mRemoveColorMore_Click(object sender, System.EventArgs e)
		{
			sDrawMode="RemoveColorMore";		
		}

		private void mRemoveColorWide_Click(object sender, System.EventArgs e)
		{
			sDrawMode="RemoveColorWide";		
		}

		private void mAreaToBlack_Click(object sender, System.EventArgs e)
		{
			sDrawMode="AreaToBlack";		
		}

		private void mAreaToBlackFuzzy_Click(object sender, System.EventArgs e)
		{
			sDrawMode="AreaToBlackFuzzy";		
		}

		private void mAreaToBlackSampled_Click(object sender, System.EventArgs e)
		{
			sDrawMode="AreaToBlackSampled";		
		}

		private void mAreaToWhite_Click(object sender, System.EventArgs e)
		{
			sDrawMode="AreaToWhite";		
		}

		private void mAreaToWhiteFuzzy_Click(object sender, System.EventArgs e)
		{
			sDrawMode="AreaToWhiteFuzzy";		
		}

		private void mAreaToWhiteSampled_Click(object sender, System.EventArgs e)
		{
			sDrawMode="AreaToWhiteSampled";		
		}

		private void mZoomToFitWidth_Click(object sender, System.EventArgs e)
		{
			ZoomToFitWidth();
		}

		private void ZoomToFitWidth()
		{
			// The zoom is the control width over the bitmap width, less 0.015 as a margin. An 800
			// wide control and a 1600 wide bitmap give 0.5 - 0.015 = 0.485. AutoScrollMinSize is
			// then set to the scaled image size, so the scroll range matches what is drawn.
			fZoomLevel = 	((float)Width)/((float)m_Bitmap.Width) - .015f;
			Zoom=fZoomLevel;
			AutoScrollMinSize=new System.Drawing.Size((int) (m_Bitmap.Width * Zoom), (int) (m_Bitmap.Height * Zoom));
			Invalidate();
		}

		private void mZoomToFitHeight_Click(object sender, System.EventArgs e)
		{
			ZoomToFitHeight();
		}

		private void ZoomToFitHeight()
		{
			// The height fit subtracts 0.03 instead of 0.015.
			fZoomLevel = 	((float)Height)/((float)m_Bitmap.Height) - .03f;
			Zoom=fZoomLevel;
			AutoScrollMinSize=new System.Drawing.Size((int) (m_Bitmap.Width * Zoom), (int) (m_Bitmap.Height * Zoom));
			Invalidate();
		}

		private void mZoomOriginal_Click(object sender, System.EventArgs e)
		{
			ZoomOriginal();
		}

		private void ZoomOriginal()
		{
			fZoomLevel = 	1f;
			Zoom=fZoomLevel;
			AutoScrollMinSize=new System.Drawing.Size((int) (m_Bitmap.Width * Zoom), (int) (m_Bitmap.Height * Zoom));
			Invalidate();
		}

		private void mCropToLast_Click(object sender, System.EventArgs e)
		{
			ImageCrop();
		}

		/// <summary>
		/// Copies the region from (iX, iY) up to, but not including, (iRX, iRY) into a new bitmap
		/// of the same pixel format and returns it. The bitmap passed in is only cloned, and
		/// reassigning b does not affect the caller. Cropping (10, 20) to (110, 70) gives 100 x 50.
		/// A width or height of 0 or less makes the Bitmap constructor throw, and a region past the
		/// source edge makes GetPixel throw.
		/// </summary>
		public static Bitmap Crop(Bitmap b, int iX, int iY, int iRX, int iRY)
		{
			int iW = iRX - iX;
			int iH = iRY - iY;
			Bitmap bOriginal = (Bitmap) b.Clone();

			b = new Bitmap(iW, iH, bOriginal.PixelFormat);

			// Copying with GetPixel and SetPixel per pixel is slow compared with the LockBits
			// access in OffsetFilterAntiAlias.
			for(int x=0;x<b.Width;x++)
			{
				for(int y=0;y<b.Height;y++)
				{
					b.SetPixel(x,y,bOriginal.GetPixel(x + iX, y + iY));
				}
			}
			return b;
		}

		private void mQuantize_Click(object sender, System.EventArgs e)
		{
			Quantize(8, 255, this.m_Bitmap.Width, this.m_Bitmap.Height,"-Quantize8", System.Drawing.Imaging.ImageFormat.Jpeg,".jpg",true);
		}

		public void SetFileTarget(string sFile)
		{
			sCurrentFile = sFile;
		}

		/// <summary>
		/// Loads sFileIn, scales it to iWidth x iHeight with GetThumbnailImage, reduces its colors
		/// with OctreeQuantizer, and writes the result to sFileOut in iFormat. sFileOut becomes the
		/// current file and bDirty is cleared, and the new file is opened when bOpenNewFile is
		/// true. If saving throws, the quantized bitmap is still disposed, but both file fields
		/// have already changed. The exception then propagates, so FileOpen is not reached.
		/// </summary>
		public void QuantizeFile(int iBit, int iColor, int iWidth, int iHeight, System.Drawing.Imaging.ImageFormat iFormat, string sFileIn, string sFileOut, bool bOpenNewFile)
		{
			System.Drawing.Image image;
			Bitmap bitmap = new Bitmap(sFileIn);
			image = (System.Drawing.Image)bitmap.GetThumbnailImage(iWidth,iHeight,null, IntPtr.Zero);
			OctreeQuantizer o = new OctreeQuantizer(iColor, iBit);
			Bitmap b = o.Quantize(image);
	
			try
			{

				sCurrentFileStep = sFileOut;
				sCurrentFile = sFileOut;

				//save it to a new image
				System.IO.FileStream fs;
				fs = System.IO.File.Create(sFileOut);
				b.Save(fs, iFormat);
				fs.Close();

				bDirty=false;
				
			}
			finally
			{
				if(b!=null) b.Dispose();
			}
			
			// optional: open up the new quantized file
			if(bOpenNewFile==true)
				FileOpen(sFileOut);
		}
	}
}
