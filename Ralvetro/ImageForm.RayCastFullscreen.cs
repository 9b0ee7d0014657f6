/*
 * For each interior pixel of m_Bitmap, casts iRayCount rays outward over rings 1 to iRadiusSize
 * and samples one pixel per ray and ring. Ring 1 sets a reference colour and resets per-ray
 * thresholds. Ring 2 fills an eight-slot neighbour mask, and later rings take each sample's
 * difference from the reference. A sample whose difference beats its ray's threshold, and differs
 * from more than two mask slots, has one colour byte set to 255 in place. The bitmap is locked for
 * each centre pixel, written through a raw pointer, then unlocked and the control invalidated.
 */
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.Windows.Forms;

namespace Ralvetro 
{
	public partial class ImageForm : System.Windows.Forms.UserControl
	{
		private unsafe void DrawRayCastModelFullscreen() 
		{

			Graphics grfx = Graphics.FromHwnd( this.Handle );

			int a=1;
			// These colour variables are declared outside the pixel loops, so their values carry
			// over from one centre pixel to the next.
			byte br=0,bg=0,bb=0;
			byte g_br=0,g_bg=0,g_bb=0;
			byte _br=0,_bg=0,_bb=0;

			// Counts marks across all centre pixels, not per pixel; it drives the threshold
			// falloff.
			int iUse = 0;
			// Incremented once per ring and zeroed by ring-1 samples, so it is 1 when ring 2
			// starts and indexes the first mask slot.
			int UpdateNeighbors = 0;

			// The iRadiusSize margin keeps most ring samples inside the image; the bounds test
			// further down still filters the rest.
			for ( int x = iRadiusSize; x < m_Bitmap.Width-iRadiusSize; x++ ) 
				for ( int y = iRadiusSize; y < m_Bitmap.Height-iRadiusSize; y++ ) 
				{
					Font drawFont = new Font("Arial", 10); 
					bool[] x_dir = new bool[ iRayCount+1+1];
					bool[] y_dir = new bool[ iRayCount+1+1];
					bool[] b_dir = new bool[ iRayCount+1+1];
					{
						for ( int i = 1; i < iRayCount-1; i++ )
						{
							x_dir[ iRayCount ] = false;
						}
					}
					{
						for ( int i = 1; i < iRayCount-1; i++)
						{
							y_dir[ iRayCount] = false;
						}
					}
					{
						for ( int i = 1; i < iRayCount-1; i++)
						{
							b_dir[ iRayCount] = false;
						}
					}
					byte [] mask_box_r = new byte[9+10];
					byte [] mask_box_g = new byte[9+10];
					byte [] mask_box_b = new byte[9+10];
					{
						for (int i = 1; i < 9+10-1; i++ )
						{
							mask_box_r[ i ] = 0; 
						}
					}
					{
						for (int i = 1; i < 9+10-1; i++)
						{
							mask_box_g[ i ] = 0;
						}
					}
					{
						for (int i = 1; i < 9+10-1; i++)
						{
							mask_box_b[ i ] = 0;
						}
					}					
					byte [] x_dir_mask_r = new byte[ iRayCount+1+1];
					byte [] x_dir_mask_g = new byte[ iRayCount+1+1];
					byte [] x_dir_mask_b = new byte[ iRayCount+1+1];
					{
						for ( int i = 1; i < iRayCount-1; i++ ) 
						{
							x_dir_mask_r[ iRayCount ] = 0; 
						}
					}
					{
						for ( int i = 1; i < iRayCount-1; i++ ) 
						{
							x_dir_mask_g[ iRayCount ] = 0; 
						}
					}
					{
						for ( int i = 1; i < iRayCount-1; i++ ) 
						{
							x_dir_mask_b[ iRayCount ] = 0; 
						}
					}
					byte[] threshold_green = new byte[iRayCount+1+1];
					byte[] threshold_red = new byte[iRayCount+1+1];
					byte[] threshold_blue = new byte[iRayCount+1+1];
					{
						for ( int i = 0; i <= iRayCount+1; i++ ) 
						{
							threshold_green[ iRayCount ] = cThresholdGreen; 
						}
					}
					{
						for ( int i = 0; i <= iRayCount+1; i++ ) 
						{
							threshold_red[ iRayCount ] = cThresholdRed; 
						}
					}
					{
						for ( int i = 0; i <= iRayCount+1; i++ ) 
						{
							threshold_blue[ iRayCount ] = cThresholdBlue; 
						}
					}
					// The whole bitmap is locked again for every centre pixel in its own format,
					// ReadWrite because marks are written through the pointer.
					BitmapData bitmapdata = m_Bitmap.LockBits(
						new Rectangle(0, 0, m_Bitmap.Width, m_Bitmap.Height),
						ImageLockMode.ReadWrite, m_Bitmap.PixelFormat);

					// Formats not listed take their size from the pixel format. Pixels of fewer
					// than 3 bytes are left alone.
					int PixelSize = System.Drawing.Image.GetPixelFormatSize(m_Bitmap.PixelFormat) / 8;
					switch ( m_Bitmap.PixelFormat) 
					{
						case PixelFormat.Format24bppRgb:
							PixelSize = 3;
							SetFormText( "Analyzing Format24bppRgb");
							break;

						case PixelFormat.Format32bppArgb:
							PixelSize = 4;
							SetFormText( "Analyzing Format32bppArgb");
							break;

						case PixelFormat.Format8bppIndexed:
							PixelSize = 1;
							SetFormText( "Analyzing Format8bppIndexed");
							break;

					}

					// Rings run outward from 1, and the order matters: ring 1 must set the
					// reference and ring 2 the mask before later rings compare against them.
					for ( int layerIndex = 1; layerIndex <= iRadiusSize; layerIndex++)
					{
						// a restarts each ring, so ray a hits the same per-ray slots on every
						// ring.
						a=0; UpdateNeighbors++;	
						for (double rad = 0; rad < (2*Math.PI); rad += (2*Math.PI)/iRayCount)
						{
							// Worked angle: rad 0 gives _rad -0.314, wrapped to 5.966, and 5.966
							// minus pi/3 is about 4.919. At ring 3 around (50, 50) the sample is
							// (50.61, 47.06), truncated to (50, 47).
							double _rad=rad - .314;
							if (_rad<0.0) _rad+=6.28;
							double xd = (x + layerIndex * Math.Cos(_rad-(Math.PI/3)));
							double yd = (y + layerIndex * Math.Sin(_rad-(Math.PI/3)));
							int xint = (int)xd;
							int yint = (int)yd;
							// a runs from 1 to iRayCount, or one further if the floating-point
							// angle sum stays just under 2*pi. The arrays' iRayCount+2 slots hold
							// that extra index.
							a=a+1;

							// After more than iFallOffBeginThreshold marks, the current ray's
							// three thresholds drop by iFallOffAmount and the count starts over.
							if ( iUse > iFallOffBeginThreshold )
							{
								threshold_green[a] -= (byte)iFallOffAmount;
								threshold_red[a] -= (byte)iFallOffAmount;
								threshold_blue[a] -= (byte)iFallOffAmount;
								iUse = 0;
							}

							// Samples in row 0 or column 0 are skipped as well as those outside,
							// since the test is > 0.
							if ( PixelSize >= 3 && xint >0 && yint>0 && xint < m_Bitmap.Width && yint < m_Bitmap.Height ) 
							{
								// Rows are addressed through Stride, not Width times PixelSize,
								// because each row may carry padding.
								byte * imagePointer1 = (byte * )bitmapdata.Scan0 + yint * bitmapdata.Stride;

								// With PixelSize 4 and xint 10, red, green and blue are read from
								// bytes 41, 42 and 40 of the row.
								br = *(imagePointer1 + xint * PixelSize + 1);
								bg = *(imagePointer1 + xint * PixelSize + 2);
								bb = *(imagePointer1 + xint * PixelSize );
								//
								if (layerIndex == 1) 
								{
									// Every in-bounds ring-1 ray overwrites the reference, so it
									// ends as the last such sample.
									g_br = br; g_bg = bg; g_bb = bb;
									threshold_green[0+a] = cThresholdGreen;
									threshold_red[0+a] = cThresholdRed;
									threshold_blue[0+a] = cThresholdBlue;
									UpdateNeighbors=0;
								}
								//
								// Ring 2's samples fill slots 1 to 8 in turn.
								if (layerIndex == 2) 
								{
									mask_box_r[UpdateNeighbors] = br; mask_box_g[UpdateNeighbors] = bg; mask_box_b[UpdateNeighbors] = bb;
									UpdateNeighbors = UpdateNeighbors % 8 + 1;
								}
								//
								if ( layerIndex > 2 )
								{
									// The difference is taken as int and made absolute, so it fits
									// a byte. br 200 with reference 90 gives 110.
									_br = (byte)Math.Abs( (int)(br-g_br) );
									_bg = (byte)Math.Abs( (int)(bg-g_bg) );
									_bb = (byte)Math.Abs( (int)(bb-g_bb) );
								}
								
								// A sample or reference with any channel at 255 is left out, which
								// includes pixels this routine has already marked.
								if (	(g_br < 255) && (br < 255) &&
										(g_bg < 255) && (bg < 255) &&
										(g_bb < 255) && (bb < 255) 
									)
								{
									// x_dir flags the ray once it marks byte 1, so later rings of
									// that ray cannot mark that channel again for this centre
									// pixel.
									if ( (_br > threshold_green[0+a]) && (!x_dir[0+a]) ) 
									{

										int n_x = 0;
										// The ring-2 samples in slots 1 to 8 serve as a local
										// neighbourhood for the current sample.
										for ( int fx = 1; fx < 9; fx++ ) 
										{
											if ( (byte)Math.Abs(br-mask_box_r[fx]) > threshold_green[0+a] )
												n_x++;
										}
										// More than two of the eight slots must differ: three
										// slots pass, two do not.
										if ( n_x > 2 ) {
											*(imagePointer1 + xint * PixelSize + 1) = 255; // MAX RED
											x_dir[0+a]=true;
											iUse++;
										}

										// The neighbouring rays' thresholds are lowered whether or
										// not a mark was made. With iRayCount 8 and a 8, slots 9
										// and 7 drop.
										if ( a <= iRayCount )
										{
											threshold_green[a+1]-=(byte)iRewardNeighborRay;
											threshold_red[a+1]-=(byte)iRewardNeighborRay;
											threshold_blue[a+1]-=(byte)iRewardNeighborRay;
										}
										else
										{
											threshold_green[1]-=(byte)iRewardNeighborRay;
											threshold_red[1]-=(byte)iRewardNeighborRay;
											threshold_blue[1]-=(byte)iRewardNeighborRay;
										}
										// For a equal to 1 the else branch lowers slot 1, the
										// ray's own threshold.
										if ( a > 1 )
										{
											threshold_green[a-1]-=(byte)iRewardNeighborRay;
											threshold_red[a-1]-=(byte)iRewardNeighborRay;
											threshold_blue[a-1]-=(byte)iRewardNeighborRay;
										}
										else
										{
											threshold_green[1]-=(byte)iRewardNeighborRay;
											threshold_red[1]-=(byte)iRewardNeighborRay;
											threshold_blue[1]-=(byte)iRewardNeighborRay;
										}


									}
									// The same test for byte 2, compared against threshold_red and
									// flagged in y_dir.
									if ( (_bg > threshold_red[0+a]) && (!y_dir[0+a]) && (!y_dir[0+a]) ) 
									{

										int n_y = 0;
										for ( int fy = 1; fy < 9; fy++ ) 
										{
											if ( (byte)Math.Abs(bg-mask_box_g[fy]) > threshold_red[0+a] )
												n_y++;
										}
										if ( n_y > 2 ) {
											*(imagePointer1 + xint * PixelSize + 2) = 255; // MAX GREEN
											y_dir[0+a]=true;
											iUse++;
										}
										if ( a <= iRayCount )
										{
											threshold_red[a+1]-=(byte)iRewardNeighborRay;
											threshold_green[a+1]-=(byte)iRewardNeighborRay;
											threshold_blue[a+1]-=(byte)iRewardNeighborRay;
										}
										else
										{
											threshold_red[1]-=(byte)iRewardNeighborRay;
											threshold_green[1]-=(byte)iRewardNeighborRay;
											threshold_blue[1]-=(byte)iRewardNeighborRay;
										}
										if ( a > 1 )
										{
											threshold_red[a-1]-=(byte)iRewardNeighborRay;
											threshold_green[a-1]-=(byte)iRewardNeighborRay;
											threshold_blue[a-1]-=(byte)iRewardNeighborRay;
										}
										else
										{
											threshold_red[1]-=(byte)iRewardNeighborRay;
											threshold_green[1]-=(byte)iRewardNeighborRay;
											threshold_blue[1]-=(byte)iRewardNeighborRay;
										}
									}
									// The same test for byte 0, flagged in b_dir.
									if ( (_bb > threshold_blue[0+a]) && (!b_dir[0+a]) && (!b_dir[0+a]) ) 
									{

										int n_b = 0;
										for ( int fb = 1; fb < 9; fb++ ) 
										{
											if ( (byte)Math.Abs(bb-mask_box_b[fb]) > threshold_red[0+a] )
												n_b++;
										}
										if ( n_b > 2 ) 
										{
											*(imagePointer1 + xint * PixelSize) = 255; // MAX BLUE
											b_dir[0+a]=true;
											iUse++;
										}

										if ( a <= iRayCount )
										{
											threshold_blue[a+1]-=(byte)iRewardNeighborRay;
											threshold_red[a+1]-=(byte)iRewardNeighborRay;
											threshold_green[a+1]-=(byte)iRewardNeighborRay;
										}
										else
										{
											threshold_blue[1]-=(byte)iRewardNeighborRay;
											threshold_red[1]-=(byte)iRewardNeighborRay;
											threshold_green[1]-=(byte)iRewardNeighborRay;
										}
										if ( a > 1 )
										{
											threshold_blue[a-1]-=(byte)iRewardNeighborRay;
											threshold_red[a-1]-=(byte)iRewardNeighborRay;
											threshold_green[a-1]-=(byte)iRewardNeighborRay;
										}
										else
										{
											threshold_blue[1]-=(byte)iRewardNeighborRay;
											threshold_red[1]-=(byte)iRewardNeighborRay;
											threshold_green[1]-=(byte)iRewardNeighborRay;
										}

									}
								}


								// Keeps each ray's latest in-bounds sample per channel,
								// overwritten ring by ring.
								x_dir_mask_r[0+a] = br;
								x_dir_mask_g[0+a] = bg;
								x_dir_mask_b[0+a] = bb;
							}
						}
					}
					// Unlocking comes after every pointer write of this pass, and the repaint
					// request follows for each centre pixel.
					m_Bitmap.UnlockBits(bitmapdata);

					Invalidate();

				}
		}

		private void DrawFast(System.Windows.Forms.MouseEventArgs e,
			bool bModelVertices, string sPaintMode ) 
		{



		}

	}
}
