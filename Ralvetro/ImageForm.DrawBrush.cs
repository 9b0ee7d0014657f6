/*
 * Paints one brush dab into the pixels of m_Bitmap at the mouse position, with the effect picked
 * by the paint-mode string. The bitmap is locked, and points are sampled in rings from radius 0 up
 * to iRadiusSize - 1, iRayCount rays per ring. Each point is mapped from control coordinates to
 * bitmap coordinates using the scroll position and Zoom. The blue, green and red bytes of
 * in-bounds pixels are then changed in place. Many modes read the pixel under the pointer on ring
 * 0 as a reference colour and treat outer pixels by how far they differ from it, and two modes use
 * bRayStopped to halt rays at colour edges. After unlocking, a control-sized scratch bitmap is
 * drawn on the control and the control is invalidated.
 */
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
			// The last sampled pixel, used to skip a sample that rounds to the same pixel as the
			// one just before it. Both start at 0, and pixel (0,0) is rejected by the bounds test
			// anyway.
			double dLastX = 0.0;
			double dLastY = 0.0;
			// The reference bytes start at 0 on every call. If the ring-0 pixel falls off the
			// bitmap, outer rings are compared against black (0,0,0).
			byte cGreenReference = 0;
			byte cRedReference = 0;
			byte cBlueReference = 0;
			// The differences stay 0 until a ring above 0 recomputes them. So the pixel under the
			// pointer always counts as matching: it passes every "less than" test and fails every
			// "greater than 30" test.
			byte cGreenDifference = 0;
			byte cRedDifference = 0;
			byte cBlueDifference = 0;
			// This starting value comes from the format's bit size and is overwritten below for
			// the four listed formats.
			int iBytesPerPixel = System.Drawing.Image.GetPixelFormatSize(m_Bitmap.PixelFormat) / 8;

			// bBrushing is not local, so it lives beyond this call. A call that finds it already
			// set does no painting, but the flag is still cleared at the end of the method.
			if( bBrushing == false )
			{
				bBrushing = true;
			
				int iPixelX = 0;
				int iPixelY = 0;
				int iRay = 0;

				// A new bitmap the size of the control, separate from m_Bitmap. It is disposed
				// before the method returns.
				Bitmap bitmap = new Bitmap( Width, Height );

				Graphics graphics = Graphics.FromImage( bitmap );

				// CreateGraphics draws straight onto the control's surface, outside the normal
				// paint cycle. It is disposed at the end.
				Graphics controlGraphics = this.CreateGraphics();

				// Slots run from 0 to iRayCount + 1, so iRay - 1 and iRay + 1 at line 204 stay in
				// range for iRay from 1 to iRayCount.
				bool[] bRayStopped =  new bool[ iRayCount + 2 ];
				
				for( int iSlot = 0 ; iSlot < (iRayCount + 2 ) ; iSlot++ )
				{
					bRayStopped[ iSlot ] = false;
				}
				
				// Locked read-write in the bitmap's own format, so writes through pRow change
				// m_Bitmap directly. The bits stay locked until UnlockBits below.
				System.Drawing.Imaging.BitmapData bitmapdata = m_Bitmap.LockBits( new Rectangle(0, 0, m_Bitmap.Width, m_Bitmap.Height ) , System.Drawing.Imaging.ImageLockMode.ReadWrite, m_Bitmap.PixelFormat );

				PixelFormat pixelformat = m_Bitmap.PixelFormat;

				// Bytes per pixel: 4 for both 32 bpp formats, 3 for 24 bpp, 1 for 8 bpp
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
								iBytesPerPixel = 3;
							}
						}
						else
						{
							iBytesPerPixel = 4;
						}
					}
					else
					{
						iBytesPerPixel = 1;
					}
				}
				else
				{
					iBytesPerPixel = 4;
				}
				// iRadiusSize is read again on every pass. Air Sprayer Old raises, lowers and
				// clamps it while the loop runs, so the number of rings can change during one dab.
				// Ring 0 always comes first, so the reference colour is read before any ring that
				// compares against it.
				for( int iRadius = 0 ; iRadius <= ( iRadiusSize - 1 ) ; iRadius++ )
				{
					iRay = 0;
					// Steps around the full circle in iRayCount equal angles starting at 0.01, so
					// iRay runs from 1 to iRayCount. iRay restarts on every ring, so bRayStopped[iRay] refers to
					// the same ray on every radius.
					for( double dAngle = 0.01 ; dAngle < 6.2831853071795862 ; dAngle += (6.2831853071795862 / iRayCount ) )
					{
						iRay++;
						
						// The offset is subtracted and then wrapped back by a full turn, which
						// keeps dRayAngle non-negative. Cos and sin repeat every full turn, so the
						// wrap does not move the sampled point.
						double dRayAngle = ( dAngle - 0.5324733311169141 );

						if( dRayAngle < 0 )
						{
							dRayAngle += 6.2831853071795862;
						}
						
						// The scroll position and Zoom turn control pixels into bitmap pixels, and
						// the ray adds iRadius along its angle. Example: e.X = 100,
						// AutoScrollPosition.X = -50 and Zoom = 2 give 150 / 2 = 75, plus 1.5 =
						// 76.5 at radius 0.
						double dPointX = 1.5 + ( e.X - this.AutoScrollPosition.X ) / Zoom + ( iRadius * Math.Cos( dRayAngle - 1.0471975511965976 ) );

						// Same mapping for the vertical axis, but with a 0.5 offset. Example: e.Y
						// = 40, no scroll and Zoom = 2 give 20.5 at radius 0.
						double dPointY = 0.5 + ( e.Y - this.AutoScrollPosition.Y ) / Zoom + ( iRadius * Math.Sin( dRayAngle - 1.0471975511965976 ) );

						// The cast truncates toward zero, so 76.5 becomes 76 and 20.5 becomes 20.
						// Values between -1 and 0 become 0, which the bounds test then rejects.
						iPixelX = (int) dPointX;
						iPixelY = (int) dPointY;
						
						// At radius 0 every ray lands on the same pixel, so only the first ray of
						// ring 0 is processed: the reference is read once and the centre is
						// changed once per call. Only the immediately preceding sample is
						// compared, so a pixel hit again later in the dab is processed again.
						if( dLastX == iPixelX && dLastY == iPixelY )
						{
							continue;
						}
						
						// The strict greater-than-zero tests leave row 0 and column 0 untouched.
						// The upper tests keep the index inside the locked width and height.
						if( iBytesPerPixel >= 3 && iPixelX > 0
						&& iPixelY > 0
						&& iPixelX < m_Bitmap.Width
						&& iPixelY < m_Bitmap.Height
						)
						{
							// Rows are addressed by Stride, not Width * iBytesPerPixel, because rows can be
							// padded. In 24 and 32 bpp formats, offsets 0, 1 and 2 are blue, green
							// and red.
							byte* pRow = (byte *)(void *)bitmapdata.Scan0 + ( iPixelY * bitmapdata.Stride );
							
							// The match is an exact, case-sensitive string comparison. Any string
							// not listed reaches default and changes nothing.
							switch( sPaintMode )
							{
								case "Eraser Hard":
								{
									// In every mode only the left button writes pixels; the
									// right-button branches are empty.
									if(e.Button == MouseButtons.Left )
									{
										// The pixel takes the background colour outright. In 32
										// bpp formats the byte at offset 3 is never written by any
										// mode, so alpha is kept.
										pRow[ iPixelX * iBytesPerPixel ] = PaletteBackgroundColor.B ;
										pRow[ (iPixelX * iBytesPerPixel) + 1 ] = PaletteBackgroundColor.G ;
										pRow[ (iPixelX * iBytesPerPixel) + 2 ] = PaletteBackgroundColor.R ;
									}
									else
									{
										if(e.Button == MouseButtons.Right )
										{
										}
									}
									break;
								}
								case "Eraser Soft":
								{
									if(e.Button == MouseButtons.Left )
									{
										// Each channel moves one ninth of the way toward 254 and
										// is capped by the background channel. Example: old 38
										// gives (254 + 304) / 9 = 62, and a background of 255
										// leaves 62. Even an old value of 255 gives 254.
										pRow[ iPixelX * iBytesPerPixel ] = (byte) Math.Min( ( (254 ) + ( 8 * pRow[ iPixelX * iBytesPerPixel ] )) / 9, (int) PaletteBackgroundColor.B );
										pRow[ (iPixelX * iBytesPerPixel) + 1 ] = (byte) Math.Min( ( (254 ) + ( 8 * pRow[ (iPixelX * iBytesPerPixel) + 1 ] )) / 9, (int) PaletteBackgroundColor.G );
										pRow[ (iPixelX * iBytesPerPixel) + 2 ] = (byte) Math.Min( ( (254 ) + ( 8 * pRow[ (iPixelX * iBytesPerPixel) + 2 ] )) / 9, (int) PaletteBackgroundColor.R );

									}
									else
									{
										if(e.Button == MouseButtons.Right )
										{
											
										}
									}
									break;
								}
								case "Air Brush":
								{
									if(e.Button == MouseButtons.Left )
									{
										// The first in-bounds pixel of ring 0, the one under the
										// pointer, sets the reference colour cBlueReference/cGreenReference/cRedReference (blue,
										// green, red). Outer rings measure their per-channel
										// difference against it.
										if( iRadius == 0 )
										{
											cBlueReference = pRow[ iPixelX * iBytesPerPixel ] ;
											cGreenReference = pRow[ (iPixelX * iBytesPerPixel) + 1 ] ;
											cRedReference = pRow[ (iPixelX * iBytesPerPixel) + 2 ] ;
										}
										else
										{
											// Subtracting two bytes gives an int. Its absolute
											// value is 0 to 255, so casting back to byte loses
											// nothing.
											cBlueDifference = (byte) Math.Abs( pRow[ iPixelX * iBytesPerPixel ] - cBlueReference);
											cGreenDifference = (byte) Math.Abs( pRow[ (iPixelX * iBytesPerPixel) + 1 ] - cGreenReference);
											cRedDifference = (byte) Math.Abs( pRow[ (iPixelX * iBytesPerPixel) + 2 ] - cRedReference);
										}
										// The three differences add up to at most 765. Example:
										// reference (10,10,10) against pixel (200,200,10) gives
										// 190 + 190 + 0 = 380, which stops the ray instead of
										// painting.
										if( cRedDifference + cGreenDifference + cBlueDifference < 300 )
										{
											if( bRayStopped[ iRay ] )
											{
												
											}
											else
											{
												// Integer blend that moves each channel 1/iOpacity
												// of the way toward the palette colour. Example:
												// iOpacity 4, old 200 and palette 0 give (0 + 3 *
												// 200) / 4 = 150. An iOpacity of 1 replaces the
												// channel with the palette value.
												pRow[ iPixelX * iBytesPerPixel ] = (byte) Math.Min( ( PaletteColor.B + ((iOpacity-1) * pRow[ iPixelX * iBytesPerPixel ] ) ) / iOpacity , 255);
												pRow[ (iPixelX * iBytesPerPixel) + 1 ] = (byte) Math.Min( ( PaletteColor.G + ((iOpacity-1) * pRow[ (iPixelX * iBytesPerPixel) + 1 ] ) ) / iOpacity , 255 );
												pRow[ (iPixelX * iBytesPerPixel) + 2 ] = (byte) Math.Min( (( PaletteColor.R + ((iOpacity-1) * pRow[ (iPixelX * iBytesPerPixel) + 2 ] ) ) / iOpacity ) , 255 );

											}
										}
										else
										{
											// bRayStopped is never cleared during the call, so a
											// stopped ray stays stopped on every outer ring.
											// Marking iRay + 1 affects the next ray on this same
											// ring, while iRay - 1 takes effect from the next ring
											// on.
											bRayStopped[ iRay ] = true;
											bRayStopped[ (iRay + 1 ) ] = true;
											bRayStopped[ (iRay - 1 ) ] = true;
										}
									}
									else
									{
										if(e.Button == MouseButtons.Right )
										{
											
										}
									}
									break;
								}
								// This mode changes no pixels for either button.
								case "Air Sprayer":
								{
									if(e.Button == MouseButtons.Left )
									{
										
									}
									else
									{
								
										if(e.Button == MouseButtons.Right )
										{
											
										}
									}
									break;
								}
								case "Air Sprayer Old":
								{
									if(e.Button == MouseButtons.Left )
									{
										iRay++;

										if( iRadius == 0 )
										{
											cBlueReference = pRow[ iPixelX * iBytesPerPixel ] ;
											cGreenReference = pRow[ (iPixelX * iBytesPerPixel) + 1 ] ;
											cRedReference = pRow[ (iPixelX * iBytesPerPixel) + 2 ] ;
										}
										else
										{
											cBlueDifference = (byte) Math.Abs( pRow[ iPixelX * iBytesPerPixel ] - cBlueReference);
											cGreenDifference = (byte) Math.Abs( pRow[ (iPixelX * iBytesPerPixel) + 1 ] - cGreenReference);
											cRedDifference = (byte) Math.Abs( pRow[ (iPixelX * iBytesPerPixel) + 2 ] - cRedReference);
										}
									
										// The pixel is painted, and the ring count grown by one,
										// only when all three channels differ from the stored
										// flood colour. The cFloodColor values are not local, so
										// the last colour recorded in an earlier call still
										// applies here.
										if( cFloodColorB != (float) pRow[ iPixelX * iBytesPerPixel ]
										&& cFloodColorG != (float) pRow[ (iPixelX * iBytesPerPixel) + 1 ]
										&& cFloodColorR != (float) pRow[ (iPixelX * iBytesPerPixel) + 2 ]
										)
										{
											pRow[ iPixelX * iBytesPerPixel ] = (byte) Math.Min( ( PaletteColor.B + ((iOpacity-1) * pRow[ iPixelX * iBytesPerPixel ] ) ) / iOpacity , 255);
											pRow[ (iPixelX * iBytesPerPixel) + 1 ] = (byte) Math.Min( ( PaletteColor.G + ((iOpacity-1) * pRow[ (iPixelX * iBytesPerPixel) + 1 ] ) ) / iOpacity , 255);
											pRow[ (iPixelX * iBytesPerPixel) + 2 ] = (byte) Math.Min( ( PaletteColor.R + ((iOpacity-1) * pRow[ (iPixelX * iBytesPerPixel) + 2 ] ) ) / iOpacity , 255  );

											iRadiusSize++;
										}
										
										// A second blend happens when the pixel is within 50 of
										// the reference on every channel, or when the reference
										// already equals the palette colour. A pixel that passed
										// the flood-colour test can therefore be blended twice in
										// one sample.
										if( cRedDifference < 50 && cGreenDifference < 50 && cBlueDifference < 50
										|| (
											cBlueReference == PaletteColor.B
											&& cGreenReference == PaletteColor.G
											&& cRedReference == PaletteColor.R
											)
										)
										{
											if ( bRayStopped[ iRay ] == false )
											{
												pRow[ iPixelX * iBytesPerPixel ] = (byte) Math.Min( ( PaletteColor.B + ((iOpacity-1) * pRow[ iPixelX * iBytesPerPixel ] ) ) / iOpacity , 255);
												pRow[ (iPixelX * iBytesPerPixel) + 1 ] = (byte) Math.Min( ( PaletteColor.G + ((iOpacity-1) * pRow[ (iPixelX * iBytesPerPixel) + 1 ] ) ) / iOpacity , 255);
												pRow[ (iPixelX * iBytesPerPixel) + 2 ] = (byte) Math.Min( ( PaletteColor.R + ((iOpacity-1) * pRow[ (iPixelX * iBytesPerPixel) + 2 ] ) ) / iOpacity , 255  );
												
												iRadiusSize++;
											}
										}
										else
										{
											// A pixel outside the reference range becomes the new
											// flood colour, and its ray stops.
											cFloodColorB = pRow[ iPixelX * iBytesPerPixel ] ;
											cFloodColorG = pRow[ (iPixelX * iBytesPerPixel) + 1 ] ;
											cFloodColorR = pRow[ (iPixelX * iBytesPerPixel) + 2 ] ;

											bRayStopped[ iRay ] = true;
											// Setting the ring limit to the current radius makes
											// this ring the last, unless later rays on it grow the
											// limit again or the clamp below lifts it to 5.
											// Example: a stop at radius 10 ends the dab after ring
											// 10.
											iRadiusSize = iRadius; 
										}

										// Keeps the ring count between 5 and 256. The value
										// outlives this call, so the next dab starts from it.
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
										if(e.Button == MouseButtons.Right )
										{
									
										}
									}
									break;
								}
								case "Brush Fan":
								{
									if(e.Button == MouseButtons.Left )
									{
										// Blends every in-bounds sample toward the palette colour,
										// with no reference test.
										pRow[ iPixelX * iBytesPerPixel ] = (byte) Math.Min( ( PaletteColor.B + ((iOpacity-1) * pRow[ iPixelX * iBytesPerPixel ] ) ) / iOpacity , 255);
										pRow[ (iPixelX * iBytesPerPixel) + 1 ] = (byte) Math.Min( ( PaletteColor.G + ((iOpacity-1) * pRow[ (iPixelX * iBytesPerPixel) + 1 ] ) ) / iOpacity , 255);
										pRow[ (iPixelX * iBytesPerPixel) + 2 ] = (byte) Math.Min( ( PaletteColor.R + ((iOpacity-1) * pRow[ (iPixelX * iBytesPerPixel) + 2 ] ) ) / iOpacity , 255  );	
									}
									else
									{
										if(e.Button == MouseButtons.Right )
										{	
										}
									}
									break;
								}
								case "Darken Edges":
								{
									if(e.Button == MouseButtons.Left )
									{
										// Same reference scheme as Air Brush: ring 0 reads the
										// colour and outer rings measure their distance from it.
										if( iRadius == 0 )
										{
											cBlueReference = pRow[ iPixelX * iBytesPerPixel ] ;
											cGreenReference = pRow[ (iPixelX * iBytesPerPixel) + 1 ] ;
											cRedReference = pRow[ (iPixelX * iBytesPerPixel) + 2 ] ;
										}
										else
										{
											cBlueDifference = (byte) Math.Abs( pRow[ iPixelX * iBytesPerPixel ] - cBlueReference);
											cGreenDifference = (byte) Math.Abs( pRow[ (iPixelX * iBytesPerPixel) + 1 ] - cGreenReference);
											cRedDifference = (byte) Math.Abs( pRow[ (iPixelX * iBytesPerPixel) + 2 ] - cRedReference);
										}
									
										// Only pixels that differ from the reference by more than
										// 30 on at least one channel are changed. So the pointer's
										// own pixel and pixels close to its colour are left alone.
										if( cRedDifference > (float) 30
								    	|| cGreenDifference > (float) 30
								    	|| cBlueDifference > (float) 30
										)
										{
											// Each channel steps down by 1 and stops at 0. The
											// change builds up over repeated mouse events.
											pRow[ iPixelX * iBytesPerPixel] = (byte) Math.Max( pRow[  iPixelX * iBytesPerPixel ] - 1 , 0);
											pRow[ (iPixelX * iBytesPerPixel) + 1] = (byte) Math.Max( pRow[ (iPixelX * iBytesPerPixel) + 1] - 1 , 0);
											pRow[ (iPixelX * iBytesPerPixel) + 2] = (byte) Math.Max( pRow[ (iPixelX * iBytesPerPixel) + 2] - 1 , 0);
										}
									}
									else
									{
										if(e.Button == MouseButtons.Right )
										{
										}
									}
									break;
								}
								case "Lighten Edges":
								{
									if(e.Button == MouseButtons.Left )
									{
										if( iRadius == 0 )
										{
											cBlueReference = pRow[ iPixelX * iBytesPerPixel ] ;
											cGreenReference = pRow[ (iPixelX * iBytesPerPixel) + 1 ] ;
											cRedReference = pRow[ (iPixelX * iBytesPerPixel) + 2 ] ;
										}
										else
										{
											cBlueDifference = (byte) Math.Abs( pRow[ iPixelX * iBytesPerPixel ] - cBlueReference);
											cGreenDifference = (byte) Math.Abs( pRow[ (iPixelX * iBytesPerPixel) + 1 ] - cGreenReference);
											cRedDifference = (byte) Math.Abs( pRow[ (iPixelX * iBytesPerPixel) + 2 ] - cRedReference);
										}
									
										if( cRedDifference > (float) 30
								    	|| cGreenDifference > (float) 30
								    	|| cBlueDifference > (float) 30
										)
										{
											// Each channel steps up by 1 and stops at 255.
											pRow[ iPixelX * iBytesPerPixel] = (byte) Math.Min( pRow[  iPixelX * iBytesPerPixel  ] + 1 , 255);
											pRow[ (iPixelX * iBytesPerPixel) + 1] = (byte) Math.Min( pRow[ (iPixelX * iBytesPerPixel) + 1] + 1 , 255);
											pRow[ (iPixelX * iBytesPerPixel) + 2] = (byte) Math.Min( pRow[ (iPixelX * iBytesPerPixel) + 2] + 1 , 255);
										}
									}
									else
									{
										if(e.Button == MouseButtons.Right )
										{
										}
									}
									break;
								}
								case "Quantize":
								{
									if(e.Button == MouseButtons.Left )
									{
										if( iRadius == 0 )
										{
											cBlueReference = pRow[ iPixelX * iBytesPerPixel ] ;
											cGreenReference = pRow[ (iPixelX * iBytesPerPixel) + 1 ] ;
											cRedReference = pRow[ (iPixelX * iBytesPerPixel) + 2 ] ;
										}
										else
										{
											cBlueDifference = (byte) Math.Abs( pRow[ iPixelX * iBytesPerPixel ] - cBlueReference);
											cGreenDifference = (byte) Math.Abs( pRow[ (iPixelX * iBytesPerPixel) + 1 ] - cGreenReference);
											cRedDifference = (byte) Math.Abs( pRow[ (iPixelX * iBytesPerPixel) + 2 ] - cRedReference);
										}
									
										// Pixels within 30 of the reference on every channel are
										// pulled toward it. Example: reference red 100, pixel red
										// 120 and iOpacity 4 give (100 + 360) / 4 = 115. The
										// centre pixel blends with itself and stays the same.
										if( cRedDifference < (float) 30
								    	&& cGreenDifference < (float) 30
								    	&& cBlueDifference < (float) 30
										)
										{
											pRow[ iPixelX * iBytesPerPixel] = (byte) Math.Min( ( cBlueReference + ((iOpacity-1) * pRow[ iPixelX * iBytesPerPixel ] ) ) / iOpacity , 255  );
											pRow[ (iPixelX * iBytesPerPixel) + 1] = (byte) Math.Min( ( cGreenReference + ((iOpacity-1) * pRow[ (iPixelX * iBytesPerPixel) + 1 ] ) ) / iOpacity , 255  );
											pRow[ (iPixelX * iBytesPerPixel) + 2] = (byte) Math.Min( ( cRedReference + ((iOpacity-1) * pRow[ (iPixelX * iBytesPerPixel) + 2 ] ) ) / iOpacity , 255  );
										}
									}
									else
									{
										if(e.Button == MouseButtons.Right )
										{
										}
									}
									break;
								}
								case "Bleed":
								{
									if(e.Button == MouseButtons.Left )
									{
										if( iRadius == 0 )
										{
											cBlueReference = pRow[ iPixelX * iBytesPerPixel ] ;
											cGreenReference = pRow[ (iPixelX * iBytesPerPixel) + 1 ] ;
											cRedReference = pRow[ (iPixelX * iBytesPerPixel) + 2 ] ;
										}
										else
										{
											cBlueDifference = (byte) Math.Abs( pRow[ iPixelX * iBytesPerPixel ] - cBlueReference);
											cGreenDifference = (byte) Math.Abs( pRow[ (iPixelX * iBytesPerPixel) + 1 ] - cGreenReference);
											cRedDifference = (byte) Math.Abs( pRow[ (iPixelX * iBytesPerPixel) + 2 ] - cRedReference);
										}
										
										// Every in-bounds pixel is pulled toward the reference
										// colour by 1/iOpacity, whatever its difference.
										pRow[ iPixelX * iBytesPerPixel] = (byte) Math.Min( ( cBlueReference + ((iOpacity-1) * pRow[ iPixelX * iBytesPerPixel ] ) ) / iOpacity , 255  );
										pRow[ (iPixelX * iBytesPerPixel) + 1] = (byte) Math.Min( ( cGreenReference + ((iOpacity-1) * pRow[ (iPixelX * iBytesPerPixel) + 1 ] ) ) / iOpacity , 255  );
										pRow[ (iPixelX * iBytesPerPixel) + 2] = (byte) Math.Min( ( cRedReference + ((iOpacity-1) * pRow[ (iPixelX * iBytesPerPixel) + 2 ] ) ) / iOpacity , 255  );
									}
									else
									{
										if(e.Button == MouseButtons.Right )
										{
										}
									}

									break;
								}
								case "Darken":
								{
									if(e.Button == MouseButtons.Left )
									{
										// Every in-bounds pixel steps down by 1 per channel, with
										// no reference test.
										pRow[ iPixelX * iBytesPerPixel] = (byte) Math.Max( pRow[ iPixelX * iBytesPerPixel  ] - 1 , 0);
										pRow[ (iPixelX * iBytesPerPixel) + 1] = (byte) Math.Max( pRow[ (iPixelX * iBytesPerPixel) + 1] - 1 , 0);
										pRow[ (iPixelX * iBytesPerPixel) + 2] = (byte) Math.Max( pRow[ (iPixelX * iBytesPerPixel) + 2] - 1 , 0);
									}
									else
									{
										if(e.Button == MouseButtons.Right )
										{
										}
									}
									break;
								}
								// This mode, and each mode after it up to and including default,
								// leaves the pixel unchanged.
								case "Flare":
								{
									break;
								}
								case "Dark Gradient":
								{
									if(e.Button == MouseButtons.Left )
									{
										if( iRadius == 0 )
										{
											cBlueReference = pRow[ iPixelX * iBytesPerPixel ] ;
											cGreenReference = pRow[ (iPixelX * iBytesPerPixel) + 1 ] ;
											cRedReference = pRow[ (iPixelX * iBytesPerPixel) + 2 ] ;
										}
										else
										{
											cBlueDifference = (byte) Math.Abs( pRow[ iPixelX * iBytesPerPixel ] - cBlueReference);
											cGreenDifference = (byte) Math.Abs( pRow[ (iPixelX * iBytesPerPixel) + 1 ] - cGreenReference);
											cRedDifference = (byte) Math.Abs( pRow[ (iPixelX * iBytesPerPixel) + 2 ] - cRedReference);
										}
										// The range here is wider than the masks' 30: a pixel
										// within 50 on all channels steps down by 1.
										if( cRedDifference  < 51
								    	&& cGreenDifference < 51
								    	&& cBlueDifference < 51
										)
										{
											pRow[iPixelX * iBytesPerPixel] = (byte) Math.Max( pRow[ iPixelX * iBytesPerPixel ] - 1 , 0);
											pRow[ (iPixelX * iBytesPerPixel) + 1 ] = (byte) Math.Max( pRow[ (iPixelX * iBytesPerPixel) + 1 ] - 1 , 0);
											pRow[ (iPixelX * iBytesPerPixel) + 2 ] = (byte) Math.Max( pRow[ (iPixelX * iBytesPerPixel) + 2 ] - 1 , 0);
										}
									}
									else
									{
										if(e.Button == MouseButtons.Right )
										{	
										}
									}
									break;
								}
								case "Light Gradient":
								{
									if(e.Button == MouseButtons.Left )
									{
										if( iRadius == 0 )
										{
											cBlueReference = pRow[ iPixelX * iBytesPerPixel ] ;
											cGreenReference = pRow[ (iPixelX * iBytesPerPixel) + 1 ] ;
											cRedReference = pRow[ (iPixelX * iBytesPerPixel) + 2 ] ;
										}
										else
										{
											cBlueDifference = (byte) Math.Abs( pRow[ iPixelX * iBytesPerPixel ] - cBlueReference);
											cGreenDifference = (byte) Math.Abs( pRow[ (iPixelX * iBytesPerPixel) + 1 ] - cGreenReference);
											cRedDifference = (byte) Math.Abs( pRow[ (iPixelX * iBytesPerPixel) + 2 ] - cRedReference);
										}
										if( cRedDifference  < 51
								    	&& cGreenDifference < 51
								    	&& cBlueDifference < 51
										)
										{
											// A pixel within 50 of the reference on all channels
											// steps up by 1, capped at 255.
											pRow[ iPixelX * iBytesPerPixel] = (byte) Math.Min( pRow[ iPixelX * iBytesPerPixel ] + 1 , 255  );
											pRow[ (iPixelX * iBytesPerPixel) + 1 ] = (byte) Math.Min( pRow[ (iPixelX * iBytesPerPixel) + 1 ] + 1 , 255  );
											pRow[ (iPixelX * iBytesPerPixel) + 2 ] = (byte) Math.Min( pRow[ (iPixelX * iBytesPerPixel) + 2 ] + 1 , 255  );
										}
									}
									else
									{
										if(e.Button == MouseButtons.Right )
										{
										}
									}
									break;
								}
								case "White Mask":
								{
									if(e.Button == MouseButtons.Left )
									{
										if( iRadius == 0 )
										{
											cBlueReference = pRow[ iPixelX * iBytesPerPixel ] ;
											cGreenReference = pRow[ (iPixelX * iBytesPerPixel) + 1 ] ;
											cRedReference = pRow[ (iPixelX * iBytesPerPixel) + 2 ] ;
										}
										else
										{
											cBlueDifference = (byte) Math.Abs( pRow[ iPixelX * iBytesPerPixel ] - cBlueReference);
											cGreenDifference = (byte) Math.Abs( pRow[ (iPixelX * iBytesPerPixel) + 1 ] - cGreenReference);
											cRedDifference = (byte) Math.Abs( pRow[ (iPixelX * iBytesPerPixel) + 2 ] - cRedReference);
										}
										// A pixel within 29 of the reference on all channels is
										// lightened in steps of 5.
										if( cRedDifference < 30
								    	&& cGreenDifference < 30
								    	&& cBlueDifference < 30
										)
										{
											// The cap stops wrap-around: 253 + 5 = 258 is cut to
											// 255.
											pRow[ iPixelX * iBytesPerPixel ] = (byte) Math.Min( pRow[ iPixelX * iBytesPerPixel ] + 5 , 255);
											pRow[ (iPixelX * iBytesPerPixel) + 1 ] = (byte) Math.Min( pRow[ (iPixelX * iBytesPerPixel) + 1 ] + 5, 255 );
											pRow[ (iPixelX * iBytesPerPixel) + 2 ] = (byte) Math.Min( pRow[ (iPixelX * iBytesPerPixel) + 2 ] + 5, 255 );
										}
									}
									else
									{
										if(e.Button == MouseButtons.Right )
										{
											
										}
									}
									break;
								}
								case "Black Mask":
								{
									if(e.Button == MouseButtons.Left )
									{
										
										if( iRadius == 0 )
										{
											cBlueReference = pRow[ iPixelX * iBytesPerPixel ] ;
											cGreenReference = pRow[ (iPixelX * iBytesPerPixel) + 1 ] ;
											cRedReference = pRow[ (iPixelX * iBytesPerPixel) + 2 ] ;
										}
										else
										{
											cBlueDifference = (byte) Math.Abs( pRow[ iPixelX * iBytesPerPixel ] - cBlueReference);
											cGreenDifference = (byte) Math.Abs( pRow[ (iPixelX * iBytesPerPixel) + 1 ] - cGreenReference);
											cRedDifference = (byte) Math.Abs( pRow[ (iPixelX * iBytesPerPixel) + 2 ] - cRedReference);
										}
										if( cRedDifference < 30
								    	&& cGreenDifference < 30
								    	&& cBlueDifference < 30
										)
										{
											// The floor stops wrap-around: 3 - 5 = -2 becomes 0.
											pRow[ iPixelX * iBytesPerPixel ] = (byte) Math.Max( pRow[ iPixelX * iBytesPerPixel ] - 5 , 0);
											pRow[ (iPixelX * iBytesPerPixel) + 1 ] = (byte) Math.Max( pRow[ (iPixelX * iBytesPerPixel) + 1 ] - 5, 0 );
											pRow[ (iPixelX * iBytesPerPixel) + 2 ] = (byte) Math.Max( pRow[ (iPixelX * iBytesPerPixel) + 2 ] - 5, 0 );
										}
									}
									else
									{
										if(e.Button == MouseButtons.Right )
										{
										}
									}
									break;
								}
								case "Lighten":
								{
									if(e.Button == MouseButtons.Left )
									{
										// Every in-bounds pixel steps up by 1 per channel, with no
										// reference test.
										pRow[ iPixelX * iBytesPerPixel] = (byte) Math.Min( pRow[  iPixelX * iBytesPerPixel ] + 1 , 255);
										pRow[ (iPixelX * iBytesPerPixel) + 1] = (byte) Math.Min( pRow[ (iPixelX * iBytesPerPixel) + 1] + 1 , 255);
										pRow[ (iPixelX * iBytesPerPixel) + 2] = (byte) Math.Min( pRow[ (iPixelX * iBytesPerPixel) + 2] + 1 , 255);
									}
									else
									{
										if(e.Button == MouseButtons.Right )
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
						
						// Updated after every sample, including samples that fell off the bitmap.
						dLastX = iPixelX;
						dLastY = iPixelY;
					}
				}
				// Releases the lock taken before the loops. GDI+ fails to draw or lock a bitmap
				// that is still locked, so this must run before the repaint requested below.
				m_Bitmap.UnlockBits( bitmapdata );
				// Draws the control-sized scratch bitmap at the control's top-left corner.
				controlGraphics.DrawImage( bitmap , 0 , 0 );
				controlGraphics.Dispose();
				// The Graphics made from the scratch bitmap is disposed before the bitmap itself.
				graphics.Dispose();
				bitmap.Dispose();
				// Requests a repaint of the whole control.
				Invalidate();
			}

			// Runs on every call, including calls that skipped the painting.
			bBrushing = false;
		}
	}
}
