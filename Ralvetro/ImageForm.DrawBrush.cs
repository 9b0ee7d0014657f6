using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.Windows.Forms;

namespace Ralvetro 
{
	
	public partial class ImageForm : System.Windows.Forms.UserControl
	{
		// draw a bitmap on the window surface
		unsafe private void DrawBrush( MouseEventArgs e, bool bModelVertices, string sPaintMode ) 
		{
			double d1 = 0.0;
			double d2 = 0.0;
			byte cc = 0;
			byte cg = 0;
			byte ci = 0;
			byte cj = 0;
			byte cm = 0;
			byte cp = 0;
			int ii = System.Drawing.Image.GetPixelFormatSize(m_Bitmap.PixelFormat) / 8;

			// Guards against running the stroke again while one is in progress.
			if( bBrushing == false )
			{
				bBrushing = true;
			
				int ix = 0;
				int iy = 0;
				int id = 0;

				Bitmap bitmap = new Bitmap( Width, Height );

				Graphics graphics = Graphics.FromImage( bitmap );

				Graphics s = this.CreateGraphics();

				// Slots run from 0 to iRayCount + 1, so id - 1 and id + 1 at line 204 stay in
				// range for id from 1 to iRayCount.
				bool[] ba =  new bool[ iRayCount + 2 ];
				
				for( int io = 0 ; io < (iRayCount + 2 ) ; io++ )
				{
					ba[ io ] = false;
				}
				
				// Locked read-write in the bitmap's own format, so writes through numRef change
				// m_Bitmap directly. The bits stay locked until UnlockBits below.
				System.Drawing.Imaging.BitmapData bitmapdata = m_Bitmap.LockBits( new Rectangle(0, 0, m_Bitmap.Width, m_Bitmap.Height ) , System.Drawing.Imaging.ImageLockMode.ReadWrite, m_Bitmap.PixelFormat );

				PixelFormat pixelformat = m_Bitmap.PixelFormat;

				// ii is bytes per pixel: 4 for both 32 bpp formats, 3 for 24 bpp, 1 for 8 bpp
				// indexed. Any other format keeps its own size; pixels of fewer than 3 bytes are
				// left unpainted.
				if( pixelformat != System.Drawing.Imaging.PixelFormat.Format32bppArgb )
				{
					if( pixelformat != System.Drawing.Imaging.PixelFormat.Format8bppIndexed )
					{
						if( pixelformat != System.Drawing.Imaging.PixelFormat.Format32bppRgb )
						{
							if( pixelformat == System.Drawing.Imaging.PixelFormat.Format24bppRgb )
							{
								ii = 3;
							}
						}
						else
						{
							ii = 4;
						}
					}
					else
					{
						ii = 1;
					}
				}
				else
				{
					ii = 4;
				}
				for( int iih = 0 ; iih <= ( iRadiusSize - 1 ) ; iih++ )
				{
					id = 0;
					// Steps around the full circle in iRayCount equal angles starting at 0.01, so
					// id runs from 1 to iRayCount. id restarts on every ring, so ba[id] refers to
					// the same ray on every radius.
					for( double dg = 0.01 ; dg < 6.2831853071795862 ; dg += (6.2831853071795862 / iRayCount ) )
					{
						id++;
						
						double di = ( dg - 0.5324733311169141 );

						if( di < 0 )
						{
							di += 6.2831853071795862;
						}
						
						// Screen to image coordinates: AutoScrollPosition is zero or negative once
						// scrolled, so subtracting it adds the scroll offset, and dividing by Zoom
						// gives image pixels. For example, e.X = 100, scroll X = -50 and Zoom = 2
						// give 1.5 + 150 / 2 = 76.5, so column 76 at radius 0.
						double dj = 1.5 + ( e.X - this.AutoScrollPosition.X ) / Zoom + ( iih * Math.Cos( di - 1.0471975511965976 ) );

						double dm = 0.5 + ( e.Y - this.AutoScrollPosition.Y ) / Zoom + ( iih * Math.Sin( di - 1.0471975511965976 ) );

						// The cast truncates toward zero, so values between -1 and 0 become 0. The
						// strict > 0 tests below then reject them.
						ix = (int) dj;
						iy = (int) dm;
						
						// At radius 0 every ray lands on the same pixel, so only the first ray of
						// that ring gets through. This also keeps a pixel hit by two consecutive
						// rays from being blended twice in a row. Pixels revisited by rays that
						// are not consecutive are still processed again.
						if( d1 == ix && d2 == iy )
						{
							continue;
						}
						
						// Column 0 and row 0 are never painted, because the tests are strict.
						if( ii >= 3 && ix > 0
						&& iy > 0
						&& ix < m_Bitmap.Width
						&& iy < m_Bitmap.Height
						)
						{
							// Rows are addressed by Stride, not Width * ii, because rows can be
							// padded. In 24 and 32 bpp formats, offsets 0, 1 and 2 are blue, green
							// and red.
							byte* numRef = (byte *)(void *)bitmapdata.Scan0 + ( iy * bitmapdata.Stride );
							
							// Names with no case, and the cases that only break, leave the pixels
							// unchanged. The right button changes nothing in any mode.
							switch( sPaintMode )
							{
								case "Eraser Hard":
								{
									if((int) e.Button == (int) System.Windows.Forms.MouseButtons.Left )
									{
										numRef[ ix * ii ] = PaletteBackgroundColor.B ;
										numRef[ (ix * ii) + 1 ] = PaletteBackgroundColor.G ;
										numRef[ (ix * ii) + 2 ] = PaletteBackgroundColor.R ;
									}
									else
									{
										if((int) e.Button == (int) System.Windows.Forms.MouseButtons.Right )
										{
										}
									}
									break;
								}
								case "Eraser Soft":
								{
									if((int) e.Button == (int) System.Windows.Forms.MouseButtons.Left )
									{
										// Moves each channel 1/9 of the way toward 254, then caps
										// it at the background channel. For example, old 100
										// becomes (254 + 800) / 9 = 117, unless the background
										// channel is lower.
										numRef[ ix * ii ] = (byte) Math.Min( ( (254 ) + ( 8 * numRef[ ix * ii ] )) / 9, (int) PaletteBackgroundColor.B );
										numRef[ (ix * ii) + 1 ] = (byte) Math.Min( ( (254 ) + ( 8 * numRef[ (ix * ii) + 1 ] )) / 9, (int) PaletteBackgroundColor.G );
										numRef[ (ix * ii) + 2 ] = (byte) Math.Min( ( (254 ) + ( 8 * numRef[ (ix * ii) + 2 ] )) / 9, (int) PaletteBackgroundColor.R );

									}
									else
									{
										if((int) e.Button == (int) System.Windows.Forms.MouseButtons.Right )
										{
											
										}
									}
									break;
								}
								case "Air Brush":
								{
									if((int) e.Button == (int) System.Windows.Forms.MouseButtons.Left )
									{
										// The first in-bounds pixel of ring 0, the one under the
										// pointer, sets the reference colour ci/cc/cg (blue,
										// green, red). Outer rings measure their per-channel
										// difference against it.
										if( iih == 0 )
										{
											ci = numRef[ ix * ii ] ;
											cc = numRef[ (ix * ii) + 1 ] ;
											cg = numRef[ (ix * ii) + 2 ] ;
										}
										else
										{
											cp = (byte) Math.Abs( numRef[ ix * ii ] - ci);
											cj = (byte) Math.Abs( numRef[ (ix * ii) + 1 ] - cc);
											cm = (byte) Math.Abs( numRef[ (ix * ii) + 2 ] - cg);
										}
										// The sum of three channel differences ranges from 0 to
										// 765. Below 300 the pixel is painted.
										if( cm + cj + cp < 300 )
										{
											if( ba[ id ] )
											{
												
											}
											else
											{
												// Moves each channel 1/iOpacity of the way toward
												// the palette colour. With iOpacity = 9, old 0 and
												// paint 255 give 255 / 9 = 28.
												numRef[ ix * ii ] = (byte) Math.Min( ( PaletteColor.B + ((iOpacity-1) * numRef[ ix * ii ] ) ) / iOpacity , 255);
												numRef[ (ix * ii) + 1 ] = (byte) Math.Min( ( PaletteColor.G + ((iOpacity-1) * numRef[ (ix * ii) + 1 ] ) ) / iOpacity , 255 );
												numRef[ (ix * ii) + 2 ] = (byte) Math.Min( (( PaletteColor.R + ((iOpacity-1) * numRef[ (ix * ii) + 2 ] ) ) / iOpacity ) , 255 );

											}
										}
										else
										{
											// A ray that crosses a strong colour change is flagged
											// together with its neighbours. Those rays are then
											// skipped on all outer rings, so paint stops at the
											// edge.
											ba[ id ] = true;
											ba[ (id + 1 ) ] = true;
											ba[ (id - 1 ) ] = true;
										}
									}
									else
									{
										if((int) e.Button == (int) System.Windows.Forms.MouseButtons.Right )
										{
											
										}
									}
									break;
								}
								case "Air Sprayer":
								{
									if((int) e.Button == (int) System.Windows.Forms.MouseButtons.Left )
									{
										
									}
									else
									{
								
										if((int) e.Button == (int) System.Windows.Forms.MouseButtons.Right )
										{
											
										}
									}
									break;
								}
								case "Air Sprayer Old":
								{
									if((int) e.Button == (int) System.Windows.Forms.MouseButtons.Left )
									{
										id++;

										if( iih == 0 )
										{
											ci = numRef[ ix * ii ] ;
											cc = numRef[ (ix * ii) + 1 ] ;
											cg = numRef[ (ix * ii) + 2 ] ;
										}
										else
										{
											cp = (byte) Math.Abs( numRef[ ix * ii ] - ci);
											cj = (byte) Math.Abs( numRef[ (ix * ii) + 1 ] - cc);
											cm = (byte) Math.Abs( numRef[ (ix * ii) + 2 ] - cg);
										}
									
										if( cFloodColorB != (float) numRef[ ix * ii ]
										&& cFloodColorG != (float) numRef[ ix * ii ]
										&& cFloodColorR != (float) numRef[ ix * ii ]
										)
										{
											numRef[ ix * ii ] = (byte) Math.Min( ( PaletteColor.B + ((iOpacity-1) * numRef[ ix * ii ] ) ) / iOpacity , 255);
											numRef[ (ix * ii) + 1 ] = (byte) Math.Min( ( PaletteColor.G + ((iOpacity-1) * numRef[ (ix * ii) + 1 ] ) ) / iOpacity , 255);
											numRef[ (ix * ii) + 2 ] = (byte) Math.Min( ( PaletteColor.R + ((iOpacity-1) * numRef[ (ix * ii) + 2 ] ) ) / iOpacity , 255  );

											// iRadiusSize is also the bound of the outer ring
											// loop, so changing it here lengthens or shortens the
											// stroke in progress. Line 290 keeps it between 5 and
											// 256.
											iRadiusSize++;
										}
										
										if( cm < 50 && cj < 50 && cp < 50
										|| (
											ci == PaletteColor.B
											&& cc == PaletteColor.G
											&& cg == PaletteColor.R
											)
										)
										{
											if ( ba[ id ] == false )
											{
												numRef[ ix * ii ] = (byte) Math.Min( ( PaletteColor.B + ((iOpacity-1) * numRef[ ix * ii ] ) ) / iOpacity , 255);
												numRef[ (ix * ii) + 1 ] = (byte) Math.Min( ( PaletteColor.G + ((iOpacity-1) * numRef[ (ix * ii) + 1 ] ) ) / iOpacity , 255);
												numRef[ (ix * ii) + 2 ] = (byte) Math.Min( ( PaletteColor.R + ((iOpacity-1) * numRef[ (ix * ii) + 2 ] ) ) / iOpacity , 255  );
												
												iRadiusSize++;
											}
										}
										else
										{
											// These values are fields, so the colour recorded at
											// an edge carries over into later calls.
											cFloodColorB = numRef[ ix * ii ] ;
											cFloodColorG = numRef[ (ix * ii) + 1 ] ;
											cFloodColorR = numRef[ (ix * ii) + 2 ] ;

											ba[ id ] = true;
											iRadiusSize = iih; 
										}

										if( iRadiusSize < 5 )
										{
											iRadiusSize = 5;
										}
										else
										{
											if (iRadiusSize > 256 )
											{
												iRadiusSize = 256;
											}
										}
									}
									else
									{
										if((int) e.Button == (int) System.Windows.Forms.MouseButtons.Right )
										{
									
										}
									}
									break;
								}
								case "Brush Fan":
								{
									if((int) e.Button == (int) System.Windows.Forms.MouseButtons.Left )
									{
										numRef[ ix * ii ] = (byte) Math.Min( ( PaletteColor.B + ((iOpacity-1) * numRef[ ix * ii ] ) ) / iOpacity , 255);
										numRef[ (ix * ii) + 1 ] = (byte) Math.Min( ( PaletteColor.G + ((iOpacity-1) * numRef[ (ix * ii) + 1 ] ) ) / iOpacity , 255);
										numRef[ (ix * ii) + 2 ] = (byte) Math.Min( ( PaletteColor.R + ((iOpacity-1) * numRef[ (ix * ii) + 2 ] ) ) / iOpacity , 255  );	
									}
									else
									{
										if((int) e.Button == (int) System.Windows.Forms.MouseButtons.Right )
										{	
										}
									}
									break;
								}
								case "Darken Edges":
								{
									if((int) e.Button == (int) System.Windows.Forms.MouseButtons.Left )
									{
										if( iih == 0 )
										{
											ci = numRef[ ix * ii ] ;
											cc = numRef[ (ix * ii) + 1 ] ;
											cg = numRef[ (ix * ii) + 2 ] ;
										}
										else
										{
											cp = (byte) Math.Abs( numRef[ ix * ii ] - ci);
											cj = (byte) Math.Abs( numRef[ (ix * ii) + 1 ] - cc);
											cm = (byte) Math.Abs( numRef[ (ix * ii) + 2 ] - cg);
										}
									
										// Only pixels that differ from the centre by more than 30
										// in some channel are changed, by 1 per pass. The result
										// is clamped at 0.
										if( cm > (float) 30
								    	|| cj > (float) 30
								    	|| cp > (float) 30
										)
										{
											numRef[ ix * ii] = (byte) Math.Max( numRef[  ix * ii ] - 1 , 0);
											numRef[ (ix * ii) + 1] = (byte) Math.Max( numRef[ (ix * ii) + 1] - 1 , 0);
											numRef[ (ix * ii) + 2] = (byte) Math.Max( numRef[ (ix * ii) + 2] - 1 , 0);
										}
									}
									else
									{
										if((int) e.Button == (int) System.Windows.Forms.MouseButtons.Right )
										{
										}
									}
									break;
								}
								case "Lighten Edges":
								{
									if((int) e.Button == (int) System.Windows.Forms.MouseButtons.Left )
									{
										if( iih == 0 )
										{
											ci = numRef[ ix * ii ] ;
											cc = numRef[ (ix * ii) + 1 ] ;
											cg = numRef[ (ix * ii) + 2 ] ;
										}
										else
										{
											cp = (byte) Math.Abs( numRef[ ix * ii ] - ci);
											cj = (byte) Math.Abs( numRef[ (ix * ii) + 1 ] - cc);
											cm = (byte) Math.Abs( numRef[ (ix * ii) + 2 ] - cg);
										}
									
										if( cm > (float) 30
								    	|| cj > (float) 30
								    	|| cp > (float) 30
										)
										{
											numRef[ ix * ii] = (byte) Math.Min( numRef[  ix * ii  ] + 1 , 255);
											numRef[ (ix * ii) + 1] = (byte) Math.Min( numRef[ (ix * ii) + 1] + 1 , 255);
											numRef[ (ix * ii) + 2] = (byte) Math.Min( numRef[ (ix * ii) + 2] + 1 , 255);
										}
									}
									else
									{
										if((int) e.Button == (int) System.Windows.Forms.MouseButtons.Right )
										{
										}
									}
									break;
								}
								case "Quantize":
								{
									if((int) e.Button == (int) System.Windows.Forms.MouseButtons.Left )
									{
										if( iih == 0 )
										{
											ci = numRef[ ix * ii ] ;
											cc = numRef[ (ix * ii) + 1 ] ;
											cg = numRef[ (ix * ii) + 2 ] ;
										}
										else
										{
											cp = (byte) Math.Abs( numRef[ ix * ii ] - ci);
											cj = (byte) Math.Abs( numRef[ (ix * ii) + 1 ] - cc);
											cm = (byte) Math.Abs( numRef[ (ix * ii) + 2 ] - cg);
										}
									
										// Pixels close to the centre colour are pulled 1/iOpacity
										// of the way toward it.
										if( cm < (float) 30
								    	&& cj < (float) 30
								    	&& cp < (float) 30
										)
										{
											numRef[ ix * ii] = (byte) Math.Min( ( ci + ((iOpacity-1) * numRef[ ix * ii ] ) ) / iOpacity , 255  );
											numRef[ (ix * ii) + 1] = (byte) Math.Min( ( cc + ((iOpacity-1) * numRef[ (ix * ii) + 1 ] ) ) / iOpacity , 255  );
											numRef[ (ix * ii) + 2] = (byte) Math.Min( ( cg + ((iOpacity-1) * numRef[ (ix * ii) + 2 ] ) ) / iOpacity , 255  );
										}
									}
									else
									{
										if((int) e.Button == (int) System.Windows.Forms.MouseButtons.Right )
										{
										}
									}
									break;
								}
								case "Bleed":
								{
									if((int) e.Button == (int) System.Windows.Forms.MouseButtons.Left )
									{
										if( iih == 0 )
										{
											ci = numRef[ ix * ii ] ;
											cc = numRef[ (ix * ii) + 1 ] ;
											cg = numRef[ (ix * ii) + 2 ] ;
										}
										else
										{
											cp = (byte) Math.Abs( numRef[ ix * ii ] - ci);
											cj = (byte) Math.Abs( numRef[ (ix * ii) + 1 ] - cc);
											cm = (byte) Math.Abs( numRef[ (ix * ii) + 2 ] - cg);
										}
										
										// Every pixel in range is pulled toward the centre colour,
										// whatever the difference.
										numRef[ ix * ii] = (byte) Math.Min( ( ci + ((iOpacity-1) * numRef[ ix * ii ] ) ) / iOpacity , 255  );
										numRef[ (ix * ii) + 1] = (byte) Math.Min( ( cc + ((iOpacity-1) * numRef[ (ix * ii) + 1 ] ) ) / iOpacity , 255  );
										numRef[ (ix * ii) + 2] = (byte) Math.Min( ( cg + ((iOpacity-1) * numRef[ (ix * ii) + 2 ] ) ) / iOpacity , 255  );
									}
									else
									{
										if((int) e.Button == (int) System.Windows.Forms.MouseButtons.Right )
										{
										}
									}

									break;
								}
								case "Darken":
								{
									if((int) e.Button == (int) System.Windows.Forms.MouseButtons.Left )
									{
										numRef[ ix * ii] = (byte) Math.Max( numRef[ ix * ii  ] - 1 , 0);
										numRef[ (ix * ii) + 1] = (byte) Math.Max( numRef[ (ix * ii) + 1] - 1 , 0);
										numRef[ (ix * ii) + 2] = (byte) Math.Max( numRef[ (ix * ii) + 2] - 1 , 0);
									}
									else
									{
										if((int) e.Button == (int) System.Windows.Forms.MouseButtons.Right )
										{
										}
									}
									break;
								}
								case "Flare":
								{
									break;
								}
								case "Dark Gradient":
								{
									if((int) e.Button == (int) System.Windows.Forms.MouseButtons.Left )
									{
										if( iih == 0 )
										{
											ci = numRef[ ix * ii ] ;
											cc = numRef[ (ix * ii) + 1 ] ;
											cg = numRef[ (ix * ii) + 2 ] ;
										}
										else
										{
											cp = (byte) Math.Abs( numRef[ ix * ii ] - ci);
											cj = (byte) Math.Abs( numRef[ (ix * ii) + 1 ] - cc);
											cm = (byte) Math.Abs( numRef[ (ix * ii) + 2 ] - cg);
										}
										// Pixels within 50 of the centre in every channel lose 1
										// per pass.
										if( cm  < 51
								    	&& cj < 51
								    	&& cp < 51
										)
										{
											numRef[ix * ii] = (byte) Math.Max( numRef[ ix * ii ] - 1 , 0);
											numRef[ (ix * ii) + 1 ] = (byte) Math.Max( numRef[ (ix * ii) + 1 ] - 1 , 0);
											numRef[ (ix * ii) + 2 ] = (byte) Math.Max( numRef[ (ix * ii) + 2 ] - 1 , 0);
										}
									}
									else
									{
										if((int) e.Button == (int) System.Windows.Forms.MouseButtons.Right )
										{	
										}
									}
									break;
								}
								case "Light Gradient":
								{
									if((int) e.Button == (int) System.Windows.Forms.MouseButtons.Left )
									{
										if( iih == 0 )
										{
											ci = numRef[ ix * ii ] ;
											cc = numRef[ (ix * ii) + 1 ] ;
											cg = numRef[ (ix * ii) + 2 ] ;
										}
										else
										{
											cp = (byte) Math.Abs( numRef[ ix * ii ] - ci);
											cj = (byte) Math.Abs( numRef[ (ix * ii) + 1 ] - cc);
											cm = (byte) Math.Abs( numRef[ (ix * ii) + 2 ] - cg);
										}
										if( cm  < 51
								    	&& cj < 51
								    	&& cp < 51
										)
										{
											numRef[ ix * ii] = (byte) Math.Min( numRef[ ix * ii ] + 1 , 255  );
											numRef[ (ix * ii) + 1 ] = (byte) Math.Min( numRef[ (ix * ii) + 1 ] + 1 , 255  );
											numRef[ (ix * ii) + 2 ] = (byte) Math.Min( numRef[ (ix * ii) + 2 ] + 1 , 255  );
										}
									}
									else
									{
										if((int) e.Button == (int) System.Windows.Forms.MouseButtons.Right )
										{
										}
									}
									break;
								}
								case "White Mask":
								{
									if((int) e.Button == (int) System.Windows.Forms.MouseButtons.Left )
									{
										if( iih == 0 )
										{
											ci = numRef[ ix * ii ] ;
											cc = numRef[ (ix * ii) + 1 ] ;
											cg = numRef[ (ix * ii) + 2 ] ;
										}
										else
										{
											cp = (byte) Math.Abs( numRef[ ix * ii ] - ci);
											cj = (byte) Math.Abs( numRef[ (ix * ii) + 1 ] - cc);
											cm = (byte) Math.Abs( numRef[ (ix * ii) + 2 ] - cg);
										}
										// Pixels within 29 of the centre in every channel gain 5
										// per pass, up to 255.
										if( cm < 30
								    	&& cj < 30
								    	&& cp < 30
										)
										{
											numRef[ ix * ii ] = (byte) Math.Min( numRef[ ix * ii ] + 5 , 255);
											numRef[ (ix * ii) + 1 ] = (byte) Math.Min( numRef[ (ix * ii) + 1 ] + 5, 255 );
											numRef[ (ix * ii) + 2 ] = (byte) Math.Min( numRef[ (ix * ii) + 2 ] + 5, 255 );
										}
									}
									else
									{
										if((int) e.Button == (int) System.Windows.Forms.MouseButtons.Right )
										{
											
										}
									}
									break;
								}
								case "Black Mask":
								{
									if((int) e.Button == (int) System.Windows.Forms.MouseButtons.Left )
									{
										
										if( iih == 0 )
										{
											ci = numRef[ ix * ii ] ;
											cc = numRef[ (ix * ii) + 1 ] ;
											cg = numRef[ (ix * ii) + 2 ] ;
										}
										else
										{
											cp = (byte) Math.Abs( numRef[ ix * ii ] - ci);
											cj = (byte) Math.Abs( numRef[ (ix * ii) + 1 ] - cc);
											cm = (byte) Math.Abs( numRef[ (ix * ii) + 2 ] - cg);
										}
										if( cm < 30
								    	&& cj < 30
								    	&& cp < 30
										)
										{
											numRef[ ix * ii ] = (byte) Math.Max( numRef[ ix * ii ] - 5 , 0);
											numRef[ (ix * ii) + 1 ] = (byte) Math.Max( numRef[ (ix * ii) + 1 ] - 5, 0 );
											numRef[ (ix * ii) + 2 ] = (byte) Math.Max( numRef[ (ix * ii) + 2 ] - 5, 0 );
										}
									}
									else
									{
										if((int) e.Button == (int) System.Windows.Forms.MouseButtons.Right )
										{
										}
									}
									break;
								}
								case "Lighten":
								{
									if((int) e.Button == (int) System.Windows.Forms.MouseButtons.Left )
									{
										numRef[ ix * ii] = (byte) Math.Min( numRef[  ix * ii ] + 1 , 255);
										numRef[ (ix * ii) + 1] = (byte) Math.Min( numRef[ (ix * ii) + 1] + 1 , 255);
										numRef[ (ix * ii) + 2] = (byte) Math.Min( numRef[ (ix * ii) + 2] + 1 , 255);
									}
									else
									{
										if((int) e.Button == (int) System.Windows.Forms.MouseButtons.Right )
										{
										}
									}
									break;
								}
								case "Brush Round 1":
								{
									break;
								}
								case "Brush Round 2":
								{
									break;
								}
								case "Brush Round 3":
								{
									break;
								}
								case "Brush Japanese":
								{
									break;
								}
								case "Brush Squirrel Mop":
								{
									break;
								}
								case "Brush Squirrel Wide":
								{
									break;
								}
								case "Brush Filbert Tongue":
								{
									break;
								}
								case "Brush Filbert Curved":
								{
									break;
								}
								case "Brush Wash 1":
								{
									break;
								}
								case "Brush Wash 2":
								{
									break;
								}
								case "Pencil Colored":
								{
									break;
								}
								case "Pencil Black":
								{
									break;
								}
								case "Pen Dip":
								{
									break;
								}
								case "Pen Rollerball":
								{
									break;
								}
								case "Pen Technical":
								{
									break;
								}
								case "Clay":
								{
									break;
								}
								case "Scratch":
								{
									break;
								}
								case "Knife Diamond":
								{
									break;
								}
								case "Knife Trowel":
								{
									break;
								}
								default:
								{
									break;
								}
							}
						}
						
						d1 = ix;
						d2 = iy;
					}
				}
				m_Bitmap.UnlockBits( bitmapdata );
				s.DrawImage( bitmap , 0 , 0 );
				s.Dispose();
				graphics.Dispose();
				bitmap.Dispose();
				// Queues a repaint of the control so the changed pixels are shown.
				Invalidate();
			}

			bBrushing = false;
		}
	}
}
