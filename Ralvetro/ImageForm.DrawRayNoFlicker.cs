/*
 * Applies a radial brush or edge marker at a left-click point by sampling m_Bitmap along rays
 * fanned out in rings of growing radius, and rewrites those pixels in place through a locked
 * buffer. The first ring records a reference colour and resets each ray's thresholds. The second
 * ring fills an eight-slot cache. Later rings measure how far each sample has shifted from the
 * reference. An empty sPaintMode runs edge marking with per-ray thresholds that loosen around
 * hits, while any other mode string picks a per-pixel recipe. Afterwards the bits are unlocked and
 * the control is invalidated.
 */
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.Windows.Forms;

namespace Ralvetro
{
public partial class ImageForm : UserControl
{
/// <summary>
/// The clicked point in e is in control coordinates and is mapped into image pixels further down
/// using AutoScrollPosition and Zoom. sPaintMode selects the recipe in the switch below; the empty
/// string has no case there and instead runs the edge-marking block. Unless the left button is
/// pressed, the method only creates and then disposes its Graphics objects.
/// </summary>
private unsafe void DrawRayNoFlicker(MouseEventArgs e, bool bModelVertices, 
	                               string sPaintMode)
{
	// Only the Air Brush, Brush Round 1 and Brush Fan cases read these, comparing them with each
	// sample's unrounded coordinate.
	double fPreviousX = 0.0f;
    double fPreviousY = 0.0f;

	// The four drawing objects are created on every call, whatever the button, and all four are
	// disposed at the end of the method. memoryImage takes the control's size, not the image's.
	Graphics dc = Graphics.FromHwnd(this.Handle);
	Bitmap memoryImage = new Bitmap(this.Width, this.Height);
	Graphics memoryGraphics = Graphics.FromImage(memoryImage);
	Graphics masterDC = this.CreateGraphics();

	if (e.Button == MouseButtons.Left)
    {                 
		// This is the 1-based ray index within the current ring. It is reset to 0 at the start of
		// every ring and incremented before any use, so index 0 of the per-ray arrays is never
		// addressed as a ray.
		int iRayCounter = 1;
		// Only rings after the second assign the shifts. During rings 1 and 2 they stay 0, so
		// every "shift < limit" test below passes and every "shift > limit" test fails on those
		// samples.
		int iBlueShift = 0, iGreenShift = 0, iRedShift = 0;

		// cache
		byte iPreviousRedPixel = 0, iPreviousGreenPixel = 0;
		// The previous values are assigned only on ring 1, once per in-bounds ray. From ring 2
		// onward they hold the last ring-1 sample that fell inside the image, and every later
		// shift and every Flood, Bleed, Clone or averaging case compares against that single
		// reference.
		byte iPreviousBluePixel = 0;
		byte iRedPixel = 0, iGreenPixel = 0, iBluePixel = 0;
		// Counts edge marks since the last falloff. Once it exceeds iFallOffBeginThreshold, the
		// next ray processed has its thresholds lowered and the count restarts at 0.
		int iWhitePixelCount = 0;
		// Next cache slot to write. It is bumped at the start of every ring and reset to 0 by the
		// ring-1 samples, so the second ring starts writing at slot 1.
		int iCachePosition = 0;

		// The per-ray arrays hold iRayBuild+2 entries so that ray indices up to iRayBuild+1 fit.
		// The angle loop can take one step past iRayBuild, and the neighbour update writes index
		// iRayCounter+1. Each call allocates fresh arrays, so used flags never carry over between
		// clicks.
		bool [] aCoordinateUsed = new bool[iRayBuild+2];
		bool [] aColorUsedBlue = new bool[iRayBuild+2];
		bool [] aColorUsedGreen = new bool[iRayBuild+2];


		// These record the unrounded image coordinate at which each ray was marked by the edge
		// test.
		double [] aFloatX = new double[iRayBuild + 2];
		double [] aFloatY = new double[iRayBuild + 2];

		int iRayInc;
		iRayInc = 1;
		while (iRayInc + 1 < iRayBuild)
		{
			aCoordinateUsed[iRayBuild] = false;
			aColorUsedBlue[iRayBuild] = false;
			aColorUsedGreen[iRayBuild] = false;
			aFloatX[iRayBuild] = -1;
			aFloatY[iRayBuild] = -1;

			iRayInc++;
		}
		
		// Only slots 1 to 8 of these arrays are written by the second ring and read by the edge
		// tests. The remaining slots keep the zero they start with.
		byte [] cRedCacheArray = new byte[18+1];
		byte [] cGreenCacheArray = new byte[18+1];
		byte [] cBlueCacheArray = new byte[18+1];

		int iCacheInc;
		iCacheInc = 1;
		while (iCacheInc + 1 < (18 + 1))
		{
			cRedCacheArray[iCacheInc] = 0;
			iCacheInc++;
		}
		
		iCacheInc = 1;
		while (iCacheInc + 1 < (18 + 1))
		{
			cGreenCacheArray[iCacheInc] = 0;
			iCacheInc++;
		}

		iCacheInc = 1;
		while (iCacheInc + 1 < (18 + 1))
		{
			cBlueCacheArray[iCacheInc] = 0;
			iCacheInc++;
		}

			
		byte [] cRedArray = new byte[iRayBuild+2];
		byte [] cGreenArray = new byte[iRayBuild+2];
		byte [] cBlueArray = new byte[iRayBuild+2];

		iRayInc = 1;
		while (iRayInc + 1 < (iRayBuild))
		{
			cRedArray[iRayBuild] = 0;
			iRayInc++;
		}

		iRayInc = 1;
		while (iRayInc + 1 < (iRayBuild))
		{
			cGreenArray[iRayBuild] = 0;
			iRayInc++;
		}

		iRayInc = 1;
		while (iRayInc + 1 < (iRayBuild))
		{
			cBlueArray[iRayBuild] = 0;
			iRayInc++;
		}

		// One byte per ray and channel. Every entry from 0 to iRayBuild+1 starts at a class-level
		// threshold and is set again for each in-bounds ray on ring 1. After that it only
		// decreases, through falloff and through rewards from neighbouring rays.
		byte [] cRedThresholdArray = new byte[iRayBuild+2];
		byte [] cGreenThresholdArray = new byte[iRayBuild+2];
		byte [] cBlueThresholdArray = new byte[iRayBuild+2];

		iRayInc = 0;
		while (iRayInc <= iRayBuild + 1)
		{
			cRedThresholdArray[iRayInc] = cThresholdGreen;
			iRayInc++;
		}
        
		iRayInc = 0;
		while (iRayInc <= iRayBuild + 1)
		{
			cGreenThresholdArray[iRayInc] = cThresholdRed;
			iRayInc++;
		}

		iRayInc = 0;
		while (iRayInc <= iRayBuild + 1)
		{
			cBlueThresholdArray[iRayInc] = cThresholdBlue;
			iRayInc++;
		}

		// The bits are locked read-write in the bitmap's own pixel format, so bytes are read and
		// written in that layout and the changes land in m_Bitmap itself. Pointers derived from
		// bmd.Scan0 are valid only until UnlockBits runs after the ring loop.
		BitmapData bmd = m_Bitmap.LockBits(new Rectangle(0, 0, m_Bitmap.Width, m_Bitmap.Height),
			ImageLockMode.ReadWrite, m_Bitmap.PixelFormat);

		// Formats not listed below take their size from the pixel format. Pixels of fewer than 3
		// bytes are left unpainted.
		int iBytesPerPixel = System.Drawing.Image.GetPixelFormatSize(m_Bitmap.PixelFormat) / 8;

		// For the 24- and 32-bit formats the explicit sizes equal what the size formula already
		// gives (24/8 = 3, 32/8 = 4). Each of the three listed formats also posts a status text
		// through SetFormText. The 8-bit indexed case yields 1 byte, which the bounds test below
		// rejects.
		switch (m_Bitmap.PixelFormat)
		{
			case PixelFormat.Format24bppRgb:
				iBytesPerPixel = 3;

				SetFormText("Analyzing Format24bppRgb");
			break;


			case PixelFormat.Format8bppIndexed:

				iBytesPerPixel = 1;

				SetFormText("Analyzing Format8bppIndexed");

			break;


			case PixelFormat.Format32bppArgb:
				iBytesPerPixel = 4;
				SetFormText("Analyzing Format32bppArgb");
				break;
		}

		int iRadiusIteration;
		iRadiusIteration = 1;
		// Rings run from radius 1 to iRadiusBuild in image pixels, one pixel apart. Ring order
		// matters because ring 1 sets the reference and thresholds and ring 2 fills the cache
		// before later rings use them.
		while (iRadiusIteration <= iRadiusBuild)
		{
			// Ray numbering restarts for each ring, so the same index addresses the same angle on
			// every ring and per-ray thresholds and flags follow a ray outward.
			iRayCounter = 0;
			iCachePosition++;

			double fRayRadians;

			// The angle sweeps one full turn in iRayBuild equal steps. Because the angle
			// accumulates in floating point, the last step can land just below the bound and
			// produce one extra ray, numbered iRayBuild+1.
			for (fRayRadians = 0; 
				 fRayRadians < 6.283185307179586; 
				 fRayRadians += 6.283185307179586 / iRayBuild)
			{
				double fPixelXCoordinate;
				double fPixelYCoordinate; 

				// The centre is converted from control to image pixels. AutoScrollPosition is zero
				// or negative when scrolled, so subtracting it adds the scroll offset; for
				// example, e.X = 250, scroll -50 and Zoom 2 give (250 + 50) / 2 = 150. The ray
				// offset is then added, turned by the same fixed angle for every ray, so on ring
				// 10 a ray whose cosine term is 1 lands at x = 160.
				fPixelXCoordinate = (int) ((e.X - this.AutoScrollPosition.X) / Zoom) + 
					iRadiusIteration * Math.Cos(fRayRadians - 1.0471975511965976);

				fPixelYCoordinate = (int) ((e.Y - this.AutoScrollPosition.Y) / Zoom) +
					iRadiusIteration * Math.Sin(fRayRadians - 1.0471975511965976);

				// The int cast truncates toward zero, so any coordinate between -1 and 1 becomes 0
				// and is rejected by the bounds test.
				int iPixelXCoordinate = (int) fPixelXCoordinate;
				int iPixelYCoordinate = (int) fPixelYCoordinate;

					// The counter advances even for samples outside the image, which keeps each
					// index tied to the same angle on every ring.
					iRayCounter++;

					// The test runs before the current sample is read, so the lowering hits
					// whichever ray comes next after the count passes the limit. The byte cast
					// wraps below zero: a threshold of 10 lowered by 20 becomes 246.
					if (iWhitePixelCount > iFallOffBeginThreshold)
					{
						cRedThresholdArray[iRayCounter]
							= (byte) (cRedThresholdArray[iRayCounter] - iFallOffAmount);

						cGreenThresholdArray[iRayCounter]
							= (byte) (cGreenThresholdArray[iRayCounter] - iFallOffAmount);
	
						cBlueThresholdArray[iRayCounter]
							= (byte) (cBlueThresholdArray[iRayCounter] - iFallOffAmount);

						iWhitePixelCount = 0;
					}


					// Column 0 and row 0 are excluded along with everything past the far edges.
					if (iBytesPerPixel >= 3 &&
						iPixelXCoordinate > 0 && 
						iPixelYCoordinate > 0 &&                      
						iPixelXCoordinate < m_Bitmap.Width &&
						iPixelYCoordinate < m_Bitmap.Height)
					{
						// The row start uses bmd.Stride rather than Width times bytes per pixel,
						// because locked rows can carry padding. Each channel is then addressed as
						// x * iBytesPerPixel plus an offset of 0, 1 or 2.
						byte* cRow = (byte*) bmd.Scan0 + (iPixelYCoordinate * bmd.Stride);
						
						// The variable names follow the offsets as used here: iRedPixel holds the
						// byte at +1, iGreenPixel the byte at +2 and iBluePixel the byte at +0. In
						// 32-bit images the byte at +3 is never read or written.
						iRedPixel = cRow [iPixelXCoordinate * iBytesPerPixel + 1];
						iGreenPixel = cRow [iPixelXCoordinate * iBytesPerPixel + 2];
						iBluePixel = cRow [iPixelXCoordinate * iBytesPerPixel + 0];
						
						// On ring 1 every in-bounds ray overwrites the reference and restores its
						// own thresholds to the class-level values. As a result, the reference
						// that later rings see comes from the last in-bounds ray of this ring.
						if (iRadiusIteration == 1)
						{
							iPreviousRedPixel = iRedPixel;
							iPreviousGreenPixel = iGreenPixel;
							iPreviousBluePixel = iBluePixel;

							cRedThresholdArray[iRayCounter] = cThresholdGreen;
							cGreenThresholdArray[iRayCounter] = cThresholdRed;
							cBlueThresholdArray[iRayCounter] = cThresholdBlue;

							iCachePosition = 0;
						}

						// The cache is written only on the second ring, whose samples fill slots 1 to 8
						// in turn.
						if (iRadiusIteration == 2)
						{
							// Example: with 16 in-bounds rays on ring 2, rays 1 to 8 fill slots 1
							// to 8 and rays 9 to 16 overwrite them. The cache then holds the last
							// eight ring-2 samples.
							cRedCacheArray[iCachePosition] = (byte) iRedPixel;
							cGreenCacheArray[iCachePosition] = (byte) iGreenPixel;
							cBlueCacheArray[iCachePosition] = (byte) iBluePixel;
							iCachePosition = iCachePosition % 8 + 1;
						}


						if (iRadiusIteration > 2)
						{
							// Each shift is the absolute byte difference from the ring-1
							// reference, in the range 0 to 255. For example, a reference of 120
							// and a sample of 75 give a shift of 45.
							iRedShift = Math.Abs(iRedPixel - iPreviousRedPixel);
							iGreenShift = Math.Abs(iGreenPixel - iPreviousGreenPixel);
							iBlueShift = Math.Abs(iBluePixel - iPreviousBluePixel);
						}

						// Edge marking runs only for the empty mode string. The switch further
						// down has no case for it, so marking and painting never both touch the
						// same sample.
						if (sPaintMode == "") 
						{
							#region UniqueCoordinates

							// A ray qualifies when its shift exceeds that ray's current threshold
							// and no mark has been made on it yet. The marker then counts how many
							// of the eight cached ring-2 samples also differ from this sample by
							// more than the threshold.
							if ((iRedShift > cRedThresholdArray[iRayCounter]) && 
								(aCoordinateUsed[iRayCounter] == false))
							{
								int iHitCount = 0;
								int iCacheIndex = 1;

								while (iCacheIndex < 8 + 1)
								{
									int iLocalCoordinateStabilityTestAlgorithmBuildTimeTemp;
                                    
									// The byte cast leaves the value unchanged, because the
									// absolute difference of two bytes already lies in 0 to 255.
									iLocalCoordinateStabilityTestAlgorithmBuildTimeTemp
										= (byte) Math.Abs(iRedPixel -
										cRedCacheArray[iCacheIndex]);

									if (iLocalCoordinateStabilityTestAlgorithmBuildTimeTemp > 
										cRedThresholdArray[iRayCounter])
									{
										iHitCount++;
									}

									iCacheIndex++;
								}

								// More than two hits means at least three of the eight cached
								// samples disagree. Example: threshold 40, sample 200, cache 100,
								// 100, 100, 190, 195, 200, 205, 210 gives differences 100, 100,
								// 100, 10, 5, 0, 5, 10, which is three hits, so the pixel is
								// marked.
								if (sPaintMode == "" &&
									iHitCount > 2)
								{
									// The mark sets the byte at offset +1 to 255. All three used
									// flags are set together, so after one mark no branch fires
									// again on that ray during this click.
									cRow [iPixelXCoordinate * iBytesPerPixel + 1] = (byte) 255;

									aColorUsedGreen[iRayCounter] = true;
									aColorUsedBlue[iRayCounter] = true;
									aCoordinateUsed[iRayCounter] = true;

									iWhitePixelCount++;

									aFloatX[iRayCounter] = fPixelXCoordinate;
									aFloatY[iRayCounter] = fPixelYCoordinate;
								}

								// The reward runs whenever the shift test passed, marked or not,
								// and lowers all three channel thresholds of the next ray. Only
								// the extra ray iRayBuild+1 wraps to ray 1. Example: threshold 60,
								// reward 5, and three firings of ray 4 leave ray 5 at 45.
								if (iRayCounter <= iRayBuild)
								{
									cRedThresholdArray[iRayCounter + 1] = 
										(byte) (cRedThresholdArray[iRayCounter + 1] - 
										iRewardNeighborRay);

									cGreenThresholdArray[iRayCounter + 1] =
										(byte) (cGreenThresholdArray[iRayCounter + 1] - 
										iRewardNeighborRay);

									cBlueThresholdArray[iRayCounter + 1] = 
										(byte) (cBlueThresholdArray[iRayCounter + 1] - 
										iRewardNeighborRay);
								}
								else
								{
									cRedThresholdArray[1] = (byte) 
										(cRedThresholdArray[1] - iRewardNeighborRay);

									cGreenThresholdArray[1] = (byte) 
										(cGreenThresholdArray[1] - iRewardNeighborRay);

									cBlueThresholdArray[1] = (byte) 
										(cBlueThresholdArray[1] - iRewardNeighborRay);
								}

								// The lower neighbour is rewarded the same way. Ray 1 has no lower
								// neighbour here, so its own thresholds are lowered instead, which
								// makes a qualifying ray 1 lower itself.
								if (iRayCounter > 1)
								{
									cRedThresholdArray[iRayCounter - 1] = 
										(byte) (cRedThresholdArray[iRayCounter - 1] - 
										iRewardNeighborRay);

									cGreenThresholdArray[iRayCounter - 1] =
										(byte) (cGreenThresholdArray[iRayCounter - 1] - 
										iRewardNeighborRay);

									cBlueThresholdArray[iRayCounter - 1] = 
										(byte) (cBlueThresholdArray[iRayCounter - 1] - 
										iRewardNeighborRay);
								}
								else
								{
									cRedThresholdArray[1] = 
										(byte) (cRedThresholdArray[1] - iRewardNeighborRay);

									cGreenThresholdArray[1] = 
										(byte) (cGreenThresholdArray[1] - iRewardNeighborRay);

									cBlueThresholdArray[1] = 
										(byte) (cBlueThresholdArray[1] - iRewardNeighborRay);
								}

							}

							// This is the same procedure applied to the byte at +2, using the
							// green threshold and cache. Any mark already made on this ray in this
							// click blocks it.
							if ((iGreenShift > cGreenThresholdArray[iRayCounter]) && 
								(aColorUsedBlue[iRayCounter] == false) && 
								(aColorUsedBlue[iRayCounter] == false))
							{
								int iHitCount = 0;
								int iCacheIndex = 1;

								while (iCacheIndex < 8 + 1)
								{
									int iLocalCoordinateStabilityTestAlgorithmBuildTimeTemp;

									iLocalCoordinateStabilityTestAlgorithmBuildTimeTemp
										= (byte) Math.Abs(iGreenPixel - 
										cGreenCacheArray[iCacheIndex]);

									if (iLocalCoordinateStabilityTestAlgorithmBuildTimeTemp > 
										cGreenThresholdArray[iRayCounter])
									{
										iHitCount++;
									}

									iCacheIndex++;
								}

								// A mark here sets the byte at +2 to 255 and sets all three used
								// flags, so the following blue test cannot fire on this ray.
								if (iHitCount > 2)
								{
									cRow [iPixelXCoordinate * iBytesPerPixel + 2] = (byte) 255;

									iWhitePixelCount++;

									aCoordinateUsed[iRayCounter]	= true;
									aColorUsedBlue[iRayCounter] = true;
									aColorUsedGreen[iRayCounter] = true;

									aFloatX[iRayCounter] = fPixelXCoordinate;
									aFloatY[iRayCounter] = fPixelYCoordinate;
								}

								// The neighbour rewards mirror the red block: the next ray, or ray
								// 1 for the extra ray, and the previous ray, or ray 1 itself.
								if (iRayCounter <= iRayBuild)
								{
									cGreenThresholdArray[iRayCounter + 1] = 
										(byte) (cGreenThresholdArray[iRayCounter + 1] - 
										iRewardNeighborRay);

									cRedThresholdArray[iRayCounter + 1] = 
										(byte) (cRedThresholdArray[iRayCounter + 1] - 
										iRewardNeighborRay);

									cBlueThresholdArray[iRayCounter + 1] =
										(byte) (cBlueThresholdArray[iRayCounter + 1] - 
										iRewardNeighborRay);
								}
								else
								{
									cGreenThresholdArray[1] = 
										(byte) (cGreenThresholdArray[1] - iRewardNeighborRay);

									cRedThresholdArray[1] = 
										(byte) (cRedThresholdArray[1] - iRewardNeighborRay);

									cBlueThresholdArray[1] = (byte) 
										(cBlueThresholdArray[1] - iRewardNeighborRay);
								}

								if (iRayCounter > 1)
								{
									cGreenThresholdArray[iRayCounter - 1] =
										(byte) (cGreenThresholdArray[iRayCounter - 1] -
										iRewardNeighborRay);

									cRedThresholdArray[iRayCounter - 1] =
										(byte) (cRedThresholdArray[iRayCounter - 1] -
										iRewardNeighborRay);

									cBlueThresholdArray[iRayCounter - 1] =
										(byte) (cBlueThresholdArray[iRayCounter - 1] - 
										iRewardNeighborRay);
								}
								else
								{
									cGreenThresholdArray[1] = 
										(byte) (cGreenThresholdArray[1] -
										iRewardNeighborRay);

									cRedThresholdArray[1] = 
										(byte) (cRedThresholdArray[1] - iRewardNeighborRay);

									cBlueThresholdArray[1] = 
										(byte) (cBlueThresholdArray[1] - iRewardNeighborRay);
								}
							}

							// This is the same procedure for the byte at +0, using the blue shift
							// and blue cache. Its else branch records the raw samples of rays that
							// did not reach the test.
							if ((iBlueShift > cBlueThresholdArray[iRayCounter]) && 
								(aColorUsedGreen[iRayCounter] == false))
							{
								if (aColorUsedGreen[iRayCounter] == false)
								{

									int iHitCount = 0;

									int iCacheIndex = 1;
									while (iCacheIndex < 8 + 1)
									{
										int iLocalCoordinateStabilityTestAlgorithmBuildTimeTemp;

										iLocalCoordinateStabilityTestAlgorithmBuildTimeTemp
											=  (byte) Math.Abs(iBluePixel - 
											cBlueCacheArray[iCacheIndex]);

										if (iLocalCoordinateStabilityTestAlgorithmBuildTimeTemp > 
											cGreenThresholdArray[iRayCounter])
										{
											iHitCount++;
										}

										iCacheIndex++;
									}

									if (iHitCount > 2)
									{
										// The mark sets the byte at +0 to 255, then flags the ray
										// and counts toward falloff exactly as the other two
										// channels do.
										cRow [iPixelXCoordinate * iBytesPerPixel + 0] = (byte) 255;

										aCoordinateUsed[iRayCounter]	= true;
										aColorUsedBlue[iRayCounter]	= true;
										aColorUsedGreen[iRayCounter]	= true;

										iWhitePixelCount++;

										aFloatX[iRayCounter] = fPixelXCoordinate;
										aFloatY[iRayCounter] = fPixelYCoordinate;
									}

									// The neighbour rewards are identical to those in the other
									// two blocks.
									if (iRayCounter <= iRayBuild)
									{
										cBlueThresholdArray[iRayCounter + 1] =
											(byte) (cBlueThresholdArray[iRayCounter + 1] - 
											iRewardNeighborRay);

										cGreenThresholdArray[iRayCounter + 1] = 
											(byte) (cGreenThresholdArray[iRayCounter + 1] - 
											iRewardNeighborRay);

										cRedThresholdArray[iRayCounter + 1] =
											(byte) (cRedThresholdArray[iRayCounter + 1] - 
											iRewardNeighborRay);
									}
									else
									{
										cBlueThresholdArray[1] = 
											(byte) (cBlueThresholdArray[1] - iRewardNeighborRay);

										cGreenThresholdArray[1] = 
											(byte) (cGreenThresholdArray[1] - iRewardNeighborRay);

										cRedThresholdArray[1] = 
											(byte) (cRedThresholdArray[1] - iRewardNeighborRay);
									}

									if (iRayCounter > 1)
									{
										cBlueThresholdArray[iRayCounter - 1] =
											(byte) (cBlueThresholdArray[iRayCounter - 1] - 
											iRewardNeighborRay);

										cGreenThresholdArray[iRayCounter - 1] =
											(byte) (cGreenThresholdArray[iRayCounter - 1] - 
											iRewardNeighborRay);

										cRedThresholdArray[iRayCounter - 1] =
											(byte) (cRedThresholdArray[iRayCounter - 1] - 
											iRewardNeighborRay);
									}
									else
									{
										cBlueThresholdArray[1] =
											(byte) (cBlueThresholdArray[1] - iRewardNeighborRay);
	
										cGreenThresholdArray[1] =
											(byte) (cGreenThresholdArray[1] - iRewardNeighborRay);

										cRedThresholdArray[1] = 
											(byte) (cRedThresholdArray[1] - iRewardNeighborRay);
									}
								}
							}
							else
							{
								cRedArray[iRayCounter] = (byte) iRedPixel;
								cGreenArray[iRayCounter] = (byte) iGreenPixel;
								cBlueArray[iRayCounter] = (byte) iBluePixel;
							}

							#endregion
						}

						float iPercent = (100 * iRadiusIteration) / 
							iRadiusBuild;

						float iColor1F = 0;
						float iColor2F = 0;
						float iColor3F = 0;

						#region Statement Decider

						// Each case works on the bytes read for this sample and writes back into
						// the locked buffer. Strings that match no case, including the empty one,
						// leave the pixel unchanged.
						switch (sPaintMode)
						{
							#region Brushes

							// Unless the sample coordinate equals fPreviousX/fPreviousY, the pixel
							// is blended 99 parts current byte to 1 part palette colour. The
							// palette share fades from full at the centre to half at the last
							// ring.
							case "Air Brush":
								if ((fPixelXCoordinate == fPreviousX) && 
									(fPixelYCoordinate == fPreviousY))
								{
									fPreviousX = fPixelXCoordinate;
									fPreviousY = fPixelYCoordinate;
								}
								else
								{
									// Palette G goes to +1, R to +2 and B to +0. Example: palette
									// 200, ring 5 of 10, current byte 100 gives (200 - 50 + 9900)
									// / 100 = 100.5, stored as 100.
									iColor1F = (PaletteColor.G - 
									0.5f * PaletteColor.G * 
									iRadiusIteration / iRadiusBuild +
									99 *
									cRow[iPixelXCoordinate * iBytesPerPixel + 1]) / 
									100f;

									iColor2F = (PaletteColor.R - 
										0.5f * PaletteColor.R * 
										iRadiusIteration / iRadiusBuild +
										99 * 
										cRow [iPixelXCoordinate * iBytesPerPixel + 2]) / 
										100f;

									iColor3F = (PaletteColor.B - 
										0.5f * PaletteColor.B * 
										iRadiusIteration / iRadiusBuild +
										99 *
										cRow [iPixelXCoordinate * iBytesPerPixel + 0]) / 
										100f;

									if (iColor1F > 255) iColor1F = 255;
									if (iColor2F > 255) iColor2F = 255;
									if (iColor3F > 255) iColor3F = 255;

									cRow [iPixelXCoordinate * iBytesPerPixel + 1] = (byte) iColor1F;
									cRow [iPixelXCoordinate * iBytesPerPixel + 2] = 
										(byte) iColor2F;
									cRow [iPixelXCoordinate * iBytesPerPixel + 0] = 
										(byte) iColor3F;
								}
							break;

							// This blend weights the current byte 10 to 1 against the palette
							// colour, with the palette share again fading to half at the rim.
							// Example: palette 200, ring 5 of 10, byte 100 gives (150 + 1000) / 11
							// = 104.5, stored as 104.
							case "Air Sprayer":
								iColor1F = (PaletteColor.G - 
									0.5f * PaletteColor.G * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow[iPixelXCoordinate * iBytesPerPixel + 1]) / 
									11f;

								iColor2F = (PaletteColor.R - 
									0.5f * PaletteColor.R * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow [iPixelXCoordinate * iBytesPerPixel + 2]) / 
									11f;

								iColor3F = (PaletteColor.B - 
									0.5f * PaletteColor.B * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow [iPixelXCoordinate * iBytesPerPixel + 0]) / 
									11f;

								if (iColor1F > 255) iColor1F = 255;
								if (iColor2F > 255) iColor2F = 255;
								if (iColor3F > 255) iColor3F = 255;

								cRow [iPixelXCoordinate * iBytesPerPixel + 1] = 
									(byte) iColor1F;

								cRow [iPixelXCoordinate * iBytesPerPixel + 2] = 
									(byte) iColor2F;

								cRow [iPixelXCoordinate * iBytesPerPixel + 0] = 
									(byte) iColor3F;

								break;

							// These assignments change the class fields iRayCount and iRadiusSize.
							// The loops here are bounded by iRayBuild and iRadiusBuild, so this
							// call is not resized.
							case "Brush Round 1":
								if ((fPixelXCoordinate != fPreviousX) || 
									(fPixelYCoordinate != fPreviousY))
								{
									iRayCount = 360;
									iRadiusSize = 10;

									// The blend is 9 to 1, and the palette share falls from full
									// at the centre to nothing at the last ring. Example: palette
									// 200, ring 5 of 10, byte 100 gives (200 - 100 + 900) / 10 =
									// 100.
									iColor1F = ((PaletteColor.G - 
										PaletteColor.G * 
										iRadiusIteration / iRadiusBuild +
										9 * cRow[iPixelXCoordinate * iBytesPerPixel + 1])) / 10;

									iColor2F = (PaletteColor.R - 
										PaletteColor.R * 
										iRadiusIteration / iRadiusBuild +
										9 * cRow [iPixelXCoordinate * iBytesPerPixel + 2]) / 10;

									iColor3F = (PaletteColor.B - 
										PaletteColor.B * 
										iRadiusIteration / iRadiusBuild +
										9 * cRow [iPixelXCoordinate * iBytesPerPixel + 0]) / 10;
		
									if (iColor1F > 255) iColor1F = 255;
									if (iColor2F > 255) iColor2F = 255;
									if (iColor3F > 255) iColor3F = 255;

									cRow [iPixelXCoordinate * iBytesPerPixel + 1] = 
										(byte) iColor1F;

									cRow [iPixelXCoordinate * iBytesPerPixel + 2] = 
										(byte) iColor2F;

									cRow [iPixelXCoordinate * iBytesPerPixel + 0] = 
										(byte) iColor3F;
								}
								else
								{
									fPreviousX = fPixelXCoordinate;
									fPreviousY = fPixelYCoordinate;
								}
		
								break;

							// Brush Round 2 uses the same 10-to-1 fading blend as Air Sprayer.
							case "Brush Round 2":
								iColor1F = (PaletteColor.G - 
									0.5f * PaletteColor.G * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow[iPixelXCoordinate * iBytesPerPixel + 1]) / 
									11f;

								iColor2F = (PaletteColor.R - 
									0.5f * PaletteColor.R * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow [iPixelXCoordinate * iBytesPerPixel + 2]) / 
									11f;

								iColor3F = (PaletteColor.B - 
									0.5f * PaletteColor.B * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow [iPixelXCoordinate * iBytesPerPixel + 0]) / 
									11f;

								if (iColor1F > 255) iColor1F = 255;
								if (iColor2F > 255) iColor2F = 255;
								if (iColor3F > 255) iColor3F = 255;

								cRow [iPixelXCoordinate * iBytesPerPixel + 1] = 
									(byte) iColor1F;

								cRow [iPixelXCoordinate * iBytesPerPixel + 2] = 
									(byte) iColor2F;

								cRow [iPixelXCoordinate * iBytesPerPixel + 0] =
									(byte) iColor3F;

								break;

							// Brush Round 3 uses the same 10-to-1 fading blend as Air Sprayer.
							case "Brush Round 3":

								iColor1F = (PaletteColor.G - 
									0.5f * PaletteColor.G * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow[iPixelXCoordinate * iBytesPerPixel + 1]) / 
									11f;

								iColor2F = (PaletteColor.R - 
									0.5f * PaletteColor.R * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow [iPixelXCoordinate * iBytesPerPixel + 2]) / 
									11f;

								iColor3F = (PaletteColor.B - 
									0.5f * PaletteColor.B * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow [iPixelXCoordinate * iBytesPerPixel + 0]) / 
									11f;

								if (iColor1F > 255) iColor1F = 255;
								if (iColor2F > 255) iColor2F = 255;
								if (iColor3F > 255) iColor3F = 255;

								cRow [iPixelXCoordinate * iBytesPerPixel + 1] = 
									(byte) iColor1F;

								cRow [iPixelXCoordinate * iBytesPerPixel + 2] = 
									(byte) iColor2F;

								cRow [iPixelXCoordinate * iBytesPerPixel + 0] = 
									(byte) iColor3F;

								break;

							// Brush Japanese uses the same 10-to-1 fading blend as Air Sprayer.
							case "Brush Japanese":
								iColor1F = (PaletteColor.G - 
									0.5f * PaletteColor.G * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow[iPixelXCoordinate * iBytesPerPixel + 1]) / 
									11f;

								iColor2F = (PaletteColor.R - 
									0.5f * PaletteColor.R * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow [iPixelXCoordinate * iBytesPerPixel + 2]) / 
									11f;

								iColor3F = (PaletteColor.B - 
									0.5f * PaletteColor.B * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow [iPixelXCoordinate * iBytesPerPixel + 0]) / 
									11f;

								if (iColor1F > 255) iColor1F = 255;
								if (iColor2F > 255) iColor2F = 255;
								if (iColor3F > 255) iColor3F = 255;

								cRow [iPixelXCoordinate * iBytesPerPixel + 1] = 
									(byte) iColor1F;

								cRow [iPixelXCoordinate * iBytesPerPixel + 2] = 
									(byte) iColor2F;

								cRow [iPixelXCoordinate * iBytesPerPixel + 0] = 
									(byte) iColor3F;

								break;

							// Brush Squirrel Mop uses the same 10-to-1 fading blend as Air
							// Sprayer.
							case "Brush Squirrel Mop":
								iColor1F = (PaletteColor.G - 
									0.5f * PaletteColor.G * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow[iPixelXCoordinate * iBytesPerPixel + 1]) / 
									11f;

								iColor2F = (PaletteColor.R - 
									0.5f * PaletteColor.R * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow [iPixelXCoordinate * iBytesPerPixel + 2]) / 
									11f;

								iColor3F = (PaletteColor.B - 
									0.5f * PaletteColor.B * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow [iPixelXCoordinate * iBytesPerPixel + 0]) / 
									11f;

								if (iColor1F > 255) iColor1F = 255;
								if (iColor2F > 255) iColor2F = 255;
								if (iColor3F > 255) iColor3F = 255;

								cRow [iPixelXCoordinate * iBytesPerPixel + 1] = 
									(byte) iColor1F;

								cRow [iPixelXCoordinate * iBytesPerPixel + 2] = 
									(byte) iColor2F;

								cRow [iPixelXCoordinate * iBytesPerPixel + 0] = 
									(byte) iColor3F;

								break;

							// Brush Filbert Short uses the same 10-to-1 fading blend as Air
							// Sprayer.
							case "Brush Filbert Short":
								iColor1F = (PaletteColor.G - 
									0.5f * PaletteColor.G * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow[iPixelXCoordinate * iBytesPerPixel + 1]) / 
									11f;

								iColor2F = (PaletteColor.R - 
									0.5f * PaletteColor.R * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow [iPixelXCoordinate * iBytesPerPixel + 2]) / 
									11f;

								iColor3F = (PaletteColor.B - 
									0.5f * PaletteColor.B * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow [iPixelXCoordinate * iBytesPerPixel + 0]) / 
									11f;

								if (iColor1F > 255) iColor1F = 255;
								if (iColor2F > 255) iColor2F = 255;
								if (iColor3F > 255) iColor3F = 255;

								cRow [iPixelXCoordinate * iBytesPerPixel + 1] = 
									(byte) iColor1F;

								cRow [iPixelXCoordinate * iBytesPerPixel + 2] = 
									(byte) iColor2F;

								cRow [iPixelXCoordinate * iBytesPerPixel + 0] = 
									(byte) iColor3F;

								break;

							// Brush Wash 1 uses the same 10-to-1 fading blend as Air Sprayer.
							case "Brush Wash 1":
								iColor1F = (PaletteColor.G - 
									0.5f * PaletteColor.G * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow[iPixelXCoordinate * iBytesPerPixel + 1]) / 
									11f;

								iColor2F = (PaletteColor.R - 
									0.5f * PaletteColor.R * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow [iPixelXCoordinate * iBytesPerPixel + 2]) / 
									11f;

								iColor3F = (PaletteColor.B - 
									0.5f * PaletteColor.B * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow [iPixelXCoordinate * iBytesPerPixel + 0]) / 
									11f;

								if (iColor1F > 255) iColor1F = 255;
								if (iColor2F > 255) iColor2F = 255;
								if (iColor3F > 255) iColor3F = 255;

								cRow [iPixelXCoordinate * iBytesPerPixel + 1] = 
									(byte) iColor1F;

								cRow [iPixelXCoordinate * iBytesPerPixel + 2] = 
									(byte) iColor2F;

								cRow [iPixelXCoordinate * iBytesPerPixel + 0] = 
									(byte) iColor3F;

								break;

							// Brush Wash 2 uses the same 10-to-1 fading blend as Air Sprayer.
							case "Brush Wash 2":
								iColor1F = (PaletteColor.G - 
									0.5f * PaletteColor.G * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow[iPixelXCoordinate * iBytesPerPixel + 1]) / 
									11f;

								iColor2F = (PaletteColor.R - 
									0.5f * PaletteColor.R * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow [iPixelXCoordinate * iBytesPerPixel + 2]) / 
									11f;

								iColor3F = (PaletteColor.B - 
									0.5f * PaletteColor.B * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow [iPixelXCoordinate * iBytesPerPixel + 0]) / 
									11f;

								if (iColor1F > 255) iColor1F = 255;
								if (iColor2F > 255) iColor2F = 255;
								if (iColor3F > 255) iColor3F = 255;

								cRow [iPixelXCoordinate * iBytesPerPixel + 1] = 
									(byte) iColor1F;

								cRow [iPixelXCoordinate * iBytesPerPixel + 2] = 
									(byte) iColor2F;

								cRow [iPixelXCoordinate * iBytesPerPixel + 0] = 
									(byte) iColor3F;
								break;

							// Brush Filbert Round uses the same 10-to-1 fading blend as Air
							// Sprayer.
							case "Brush Filbert Round":
								iColor1F = (PaletteColor.G - 
									0.5f * PaletteColor.G * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow[iPixelXCoordinate * iBytesPerPixel + 1]) / 
									11f;

								iColor2F = (PaletteColor.R - 
									0.5f * PaletteColor.R * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow [iPixelXCoordinate * iBytesPerPixel + 2]) / 
									11f;

								iColor3F = (PaletteColor.B - 
									0.5f * PaletteColor.B * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow [iPixelXCoordinate * iBytesPerPixel + 0]) / 
									11f;

								if (iColor1F > 255) iColor1F = 255;
								if (iColor2F > 255) iColor2F = 255;
								if (iColor3F > 255) iColor3F = 255;

								cRow [iPixelXCoordinate * iBytesPerPixel + 1] = 
									(byte) iColor1F;

								cRow [iPixelXCoordinate * iBytesPerPixel + 2] = 
									(byte) iColor2F;

								cRow [iPixelXCoordinate * iBytesPerPixel + 0] = 
									(byte) iColor3F;

								break;

							// Brush Squirrel Wide uses the same 10-to-1 fading blend as Air
							// Sprayer.
							case "Brush Squirrel Wide":
								iColor1F = (PaletteColor.G - 
									0.5f * PaletteColor.G * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow[iPixelXCoordinate * iBytesPerPixel + 1]) / 
									11f;

								iColor2F = (PaletteColor.R - 
									0.5f * PaletteColor.R * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow [iPixelXCoordinate * iBytesPerPixel + 2]) / 
									11f;

								iColor3F = (PaletteColor.B - 
									0.5f * PaletteColor.B * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow [iPixelXCoordinate * iBytesPerPixel + 0]) / 
									11f;

								if (iColor1F > 255) iColor1F = 255;
								if (iColor2F > 255) iColor2F = 255;
								if (iColor3F > 255) iColor3F = 255;

								cRow [iPixelXCoordinate * iBytesPerPixel + 1] = 
									(byte) iColor1F;

								cRow [iPixelXCoordinate * iBytesPerPixel + 2] = 
									(byte) iColor2F;

								cRow [iPixelXCoordinate * iBytesPerPixel + 0] = 
									(byte) iColor3F;

								break;

							// Brush Fan paints the palette colour solid, with no fade by ring: G
							// goes to +1, R to +2 and B to +0. Writing only the bytes that differ
							// gives the same result as writing all three.
							case "Brush Fan":
								if ((fPixelXCoordinate != fPreviousX) || 
									(fPixelYCoordinate != fPreviousY))
								{
									iColor1F = PaletteColor.G;
									iColor2F = PaletteColor.R;
									iColor3F = PaletteColor.B;

									if (iColor1F < 0) iColor1F = 0;
									if (iColor2F < 0) iColor2F = 0;
									if (iColor3F < 0) iColor3F = 0;

									if (cRow [iPixelXCoordinate * iBytesPerPixel + 1] != iColor1F)
									{
										cRow [iPixelXCoordinate * iBytesPerPixel + 1] = (byte) iColor1F;
									}

									if (cRow [iPixelXCoordinate * iBytesPerPixel + 2] != iColor2F)
									{
										cRow [iPixelXCoordinate * iBytesPerPixel + 2] = (byte) iColor2F;
									}

									if (cRow [iPixelXCoordinate * iBytesPerPixel + 0] != iColor3F)
									{
										cRow [iPixelXCoordinate * iBytesPerPixel + 0] = (byte) iColor3F;
									}
								}
		
								break;

							// Both pencil modes use the same 10-to-1 fading blend as Air Sprayer.
							case "Pencil Colored":
								iColor1F = (PaletteColor.G - 
									0.5f * PaletteColor.G * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow[iPixelXCoordinate * iBytesPerPixel + 1]) / 
									11f;

								iColor2F = (PaletteColor.R - 
									0.5f * PaletteColor.R * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow [iPixelXCoordinate * iBytesPerPixel + 2]) / 
									11f;

								iColor3F = (PaletteColor.B - 
									0.5f * PaletteColor.B * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow [iPixelXCoordinate * iBytesPerPixel + 0]) / 
									11f;

								if (iColor1F > 255) iColor1F = 255;
								if (iColor2F > 255) iColor2F = 255;
								if (iColor3F > 255) iColor3F = 255;

								cRow [iPixelXCoordinate * iBytesPerPixel + 1] = 
									(byte) iColor1F;

								cRow [iPixelXCoordinate * iBytesPerPixel + 2] = 
									(byte) iColor2F;

								cRow [iPixelXCoordinate * iBytesPerPixel + 0] = 
									(byte) iColor3F;

								break;

							case "Pencil Black":
								iColor1F = (PaletteColor.G - 
									0.5f * PaletteColor.G * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow[iPixelXCoordinate * iBytesPerPixel + 1]) / 
									11f;

								iColor2F = (PaletteColor.R - 
									0.5f * PaletteColor.R * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow [iPixelXCoordinate * iBytesPerPixel + 2]) / 
									11f;

								iColor3F = (PaletteColor.B - 
									0.5f * PaletteColor.B * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow [iPixelXCoordinate * iBytesPerPixel + 0]) / 
									11f;

								if (iColor1F > 255) iColor1F = 255;
								if (iColor2F > 255) iColor2F = 255;
								if (iColor3F > 255) iColor3F = 255;

								cRow [iPixelXCoordinate * iBytesPerPixel + 1] = (byte) iColor1F;
								cRow [iPixelXCoordinate * iBytesPerPixel + 2] = (byte) iColor2F;
								cRow [iPixelXCoordinate * iBytesPerPixel + 0] = (byte) iColor3F;

								break;

							// Pen Dip has no recipe, so its samples are left untouched.
							case "Pen Dip":
								break;

							// Both pen modes with recipes use the same 10-to-1 fading blend as Air
							// Sprayer.
							case "Pen Rollerball":
								iColor1F = (PaletteColor.G - 
									0.5f * PaletteColor.G * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow[iPixelXCoordinate * iBytesPerPixel + 1]) / 
									11f;

								iColor2F = (PaletteColor.R - 
									0.5f * PaletteColor.R * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow [iPixelXCoordinate * iBytesPerPixel + 2]) / 
									11f;

								iColor3F = (PaletteColor.B - 
									0.5f * PaletteColor.B * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow [iPixelXCoordinate * iBytesPerPixel + 0]) / 
									11f;

								if (iColor1F > 255) iColor1F = 255;
								if (iColor2F > 255) iColor2F = 255;
								if (iColor3F > 255) iColor3F = 255;

								cRow [iPixelXCoordinate * iBytesPerPixel + 1] = 
									(byte) iColor1F;

								cRow [iPixelXCoordinate * iBytesPerPixel + 2] = 
									(byte) iColor2F;

								cRow [iPixelXCoordinate * iBytesPerPixel + 0] = 
									(byte) iColor3F;

								break;

							case "Pen Technical":
								iColor1F = (PaletteColor.G - 
									0.5f * PaletteColor.G * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow[iPixelXCoordinate * iBytesPerPixel + 1]) / 
									11f;

								iColor2F = (PaletteColor.R - 
									0.5f * PaletteColor.R * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow [iPixelXCoordinate * iBytesPerPixel + 2]) / 
									11f;

								iColor3F = (PaletteColor.B - 
									0.5f * PaletteColor.B * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow [iPixelXCoordinate * iBytesPerPixel + 0]) / 
									11f;

								if (iColor1F > 255) iColor1F = 255;
								if (iColor2F > 255) iColor2F = 255;
								if (iColor3F > 255) iColor3F = 255;

								cRow [iPixelXCoordinate * iBytesPerPixel + 1] = 
									(byte) iColor1F;

								cRow [iPixelXCoordinate * iBytesPerPixel + 2] = 
									(byte) iColor2F;

								cRow [iPixelXCoordinate * iBytesPerPixel + 0] = 
									(byte) iColor3F;

								break;

							// From ring 2 on, each byte drops by one and is written back to the
							// offset it came from, but only where that channel's shift is below
							// 30. Because shifts are 0 on ring 2, every byte there qualifies.
							case "Clay":
								if (iRadiusIteration > 1)
								{
									iColor1F = ( int ) iGreenPixel - 1;
									iColor2F = ( int ) iRedPixel - 1;
									iColor3F = ( int ) iBluePixel - 1;

									// A byte that was already 0 takes half the reference value
									// instead of -1. For example, a reference of 90 gives 45.
									if (iColor1F < 0) iColor1F = (byte) iPreviousGreenPixel / 2;
									if (iColor2F < 0) iColor2F = (byte) iPreviousRedPixel / 2;
									if (iColor3F < 0) iColor3F = (byte) iPreviousBluePixel / 2;

									if (iGreenShift < 30)
									{
										cRow [iPixelXCoordinate * iBytesPerPixel + 2] = (byte) iColor1F;
									}

									if (iRedShift < 30)
									{
										cRow [iPixelXCoordinate * iBytesPerPixel + 1] = (byte) iColor2F;
									}

									if (iBlueShift < 30)
									{
										cRow [iPixelXCoordinate * iBytesPerPixel + 0] = (byte) iColor3F;
									}
								}

								break;

							// Where the shift of the +1 byte exceeds 50, the whole pixel turns
							// white. Since shifts are 0 on rings 1 and 2, this can only happen
							// from ring 3 on.
							case "Scratch":
								if (iRedShift > 50)
								{
									cRow [iPixelXCoordinate * iBytesPerPixel + 1] = (byte) 255;
									cRow [iPixelXCoordinate * iBytesPerPixel + 2] = (byte) 255;
									cRow [iPixelXCoordinate * iBytesPerPixel + 0] = (byte) 255;
								}

								break;

							// A shift of the +1 byte above 30 turns the pixel black.
							case "Knife Diamond":
								if (iRedShift > 30)
								{
									cRow [iPixelXCoordinate * iBytesPerPixel + 1] = 0;
									cRow [iPixelXCoordinate * iBytesPerPixel + 2] = 0;
									cRow [iPixelXCoordinate * iBytesPerPixel + 0] = 0;
								}

								break;

							// Each channel whose shift is below 30 is replaced by the mean of the
							// reference and the current byte, using integer division. Example: 100
							// and 111 give 105.
							case "Knife Trowel":
								if ((iGreenShift < 30)) cRow [iPixelXCoordinate * iBytesPerPixel + 2] =
									(byte) ((iPreviousGreenPixel + iGreenPixel) / 2);

								if ((iRedShift < 30)) cRow [iPixelXCoordinate * iBytesPerPixel + 1] =
									(byte) ((iPreviousRedPixel + iRedPixel) / 2);

								if ((iBlueShift < 30)) 
									cRow [iPixelXCoordinate * iBytesPerPixel + 0] = 
									(byte) ((iPreviousBluePixel + iBluePixel) / 2);

								break;

							// Each byte gains 255 divided by the ring number, capped at 255. Ring
							// 1 saturates to white, ring 3 adds 85 (100 becomes 185), and outer
							// rings add little.
							case "Eraser Hard":
								iColor1F = iGreenPixel + 
									(int) (byte) (255 / iRadiusIteration);

								iColor2F = (byte) iRedPixel +
									(int) (byte) (255 / iRadiusIteration);

								iColor3F = (byte) iBluePixel + 
									(int) (byte) (255 / iRadiusIteration);

								if (iColor1F > 255) iColor1F = 255;
								if (iColor2F > 255) iColor2F = 255;
								if (iColor3F > 255) iColor3F = 255;

								cRow [iPixelXCoordinate * iBytesPerPixel + 1] = (byte) iColor1F;
								cRow [iPixelXCoordinate * iBytesPerPixel + 2] = (byte) iColor2F;
								cRow [iPixelXCoordinate * iBytesPerPixel + 0] = (byte) iColor3F;

								break;

							// Despite its name, Eraser Soft uses the same 10-to-1 fading palette
							// blend as Air Sprayer.
							case "Eraser Soft":
								iColor1F = (PaletteColor.G - 
									0.5f * PaletteColor.G * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow[iPixelXCoordinate * iBytesPerPixel + 1]) / 
									11f;

								iColor2F = (PaletteColor.R - 
									0.5f * PaletteColor.R * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow [iPixelXCoordinate * iBytesPerPixel + 2]) / 
									11f;

								iColor3F = (PaletteColor.B - 
									0.5f * PaletteColor.B * 
									iRadiusIteration / iRadiusBuild +
									10 *
									cRow [iPixelXCoordinate * iBytesPerPixel + 0]) / 
									11f;

								if (iColor1F > 255) iColor1F = 255;
								if (iColor2F > 255) iColor2F = 255;
								if (iColor3F > 255) iColor3F = 255;

								cRow [iPixelXCoordinate * iBytesPerPixel + 1] = 
									(byte) iColor1F;

								cRow [iPixelXCoordinate * iBytesPerPixel + 2] = 
									(byte) iColor2F;

								cRow [iPixelXCoordinate * iBytesPerPixel + 0] = 
									(byte) iColor3F;

								break;
		
							// Moves values between positions. The byte read as blue goes to offset
							// +1, green to +2, and red to +0. The values come from bytes, so the
							// clamps never fire.
							case "Psychedelic":
								iColor1F = iBluePixel;
								iColor2F = iGreenPixel;
								iColor3F = (byte) iRedPixel;

								if (iColor1F > 255) iColor1F = 255;
								if (iColor2F > 255) iColor2F = 255;
								if (iColor3F > 255) iColor3F = 255;

								cRow [iPixelXCoordinate * iBytesPerPixel + 1] = 
									(byte) iColor1F;
								cRow [iPixelXCoordinate * iBytesPerPixel + 2] = 
									(byte) iColor2F;
								cRow [iPixelXCoordinate * iBytesPerPixel + 0] = 
									(byte) iColor3F;

								break;

							#endregion

							// Burn is identical to Clay: each byte drops by one, falls back to
							// half the reference when it was 0, and is written only where the
							// shift is below 30.
							case "Burn":
								if (iRadiusIteration > 1)
								{
									iColor1F = (int) iGreenPixel - 1;
									iColor2F = (int) iRedPixel - 1;
									iColor3F = (int) iBluePixel - 1;

									if (iColor1F < 0) iColor1F = (byte) iPreviousGreenPixel / 2;
									if (iColor2F < 0) iColor2F = (byte) iPreviousRedPixel / 2;
									if (iColor3F < 0) iColor3F = (byte) iPreviousBluePixel / 2;

									if (iGreenShift < 30)
									{
										cRow [iPixelXCoordinate * iBytesPerPixel + 2] = 
											(byte) iColor1F;
									}

									if (iRedShift < 30)
									{
										cRow [iPixelXCoordinate * iBytesPerPixel + 1] = 
											(byte) iColor2F;
									}

									if (iBlueShift < 30)
									{
										cRow [iPixelXCoordinate * iBytesPerPixel + 0] = 
											(byte) iColor3F;
									}
								}

								break;

							// Each byte is scaled by ring / 10 in integer arithmetic and clamped
							// to 0..255. Inner rings darken and outer rings brighten: 100 becomes
							// 30 on ring 3, 200 on ring 20 and 255 on ring 30. Only channels whose
							// shift is below 125 are written.
							case "Gunshot":
								iColor1F = iGreenPixel * 
									iRadiusIteration / 10;

								iColor2F = iRedPixel * 
									iRadiusIteration / 10;

								iColor3F = iBluePixel * 
									iRadiusIteration / 10;

								if (iColor1F < 0) iColor1F = 0;
								if (iColor2F < 0) iColor2F = 0;
								if (iColor3F < 0) iColor3F = 0;

								if (iColor1F > 255) iColor1F = 255;
								if (iColor2F > 255) iColor2F = 255;
								if (iColor3F > 255) iColor3F = 255;

								if (iGreenShift < 125)
								{
									cRow [iPixelXCoordinate * iBytesPerPixel + 2] = 
										(byte) iColor1F;
								}

								if (iRedShift < 125)
								{
									cRow [iPixelXCoordinate * iBytesPerPixel + 1] = 
										(byte) iColor2F;
								}

								if (iBlueShift < 125)
								{
									cRow [iPixelXCoordinate * iBytesPerPixel + 0] = 
										(byte) iColor3F;
								}

								break;

							// Like Eraser Hard, each byte gains 255 divided by the ring number,
							// capped at 255, but each result returns to the offset it was read
							// from. Example: ring 2 adds 127, so 100 becomes 227.
							case "Lighten":
								iColor1F = (int) iGreenPixel + 
									(int) (byte) (255 / iRadiusIteration);

								iColor2F = (int) iRedPixel + 
									(int) (byte) (255 / iRadiusIteration);

								iColor3F = (int) iBluePixel + 
									(int) (byte) (255 / iRadiusIteration);

								if (iColor1F > 255) iColor1F = 255;
								if (iColor2F > 255) iColor2F = 255;
								if (iColor3F > 255) iColor3F = 255;

								cRow [iPixelXCoordinate * iBytesPerPixel + 2] = 
									(byte) iColor1F;

								cRow [iPixelXCoordinate * iBytesPerPixel + 1] = 
									(byte) iColor2F;

								cRow [iPixelXCoordinate * iBytesPerPixel + 0] = 
									(byte) iColor3F;

								break;

							// Same rule as Knife Diamond: a shift of the +1 byte above 30 blacks
							// the pixel out.
							case "Mask":
								if (iRedShift > 30)
								{
									cRow [iPixelXCoordinate * iBytesPerPixel + 1] = 0;
									cRow [iPixelXCoordinate * iBytesPerPixel + 2] = 0;
									cRow [iPixelXCoordinate * iBytesPerPixel + 0] = 0;
								}

								break;

							// Same rule as Scratch: a shift of the +1 byte above 50 whitens the
							// pixel.
							case "WhiteMask":
								if (iRedShift > 50)
								{
									cRow [iPixelXCoordinate * iBytesPerPixel + 1] = (byte) 255;
									cRow [iPixelXCoordinate * iBytesPerPixel + 2] = (byte) 255;
									cRow [iPixelXCoordinate * iBytesPerPixel + 0] = (byte) 255;
								}

								break;

							// All three bytes are set to five times the ring number, producing a
							// grey ramp that brightens outward. Ring 10 gives 50.
							case "LightGradient":
								cRow [iPixelXCoordinate * iBytesPerPixel + 1] = 
									(byte) (iRadiusIteration * 5f);
								cRow [iPixelXCoordinate * iBytesPerPixel + 2] = 
									(byte) (iRadiusIteration * 5f);
								cRow [iPixelXCoordinate * iBytesPerPixel + 0] = 
									(byte) (iRadiusIteration * 5f);

								break;

							// All three bytes are set to 255 minus the ring number, producing a
							// ramp that darkens outward from near white. Ring 10 gives 245.
							case "DarkGradient":
								cRow [iPixelXCoordinate * iBytesPerPixel + 1] = 
									(byte) (255 - iRadiusIteration);
								cRow [iPixelXCoordinate * iBytesPerPixel + 2] = 
									(byte) (255 - iRadiusIteration);
								cRow [iPixelXCoordinate * iBytesPerPixel + 0] = 
									(byte) (255 - iRadiusIteration);

								break;

							// The shift is never negative, so only rings beyond 20 can qualify.
							// Example: on ring 30, a +1 shift below 10 makes 30 - shift exceed 20,
							// and the pixel turns black.
							case "Stencil":
								if (iRadiusIteration - iRedShift > 20)
								{
									cRow [iPixelXCoordinate * iBytesPerPixel + 1] = 0;
									cRow [iPixelXCoordinate * iBytesPerPixel + 2] = 0;
									cRow [iPixelXCoordinate * iBytesPerPixel + 0] = 0;
								}

								break;

							// The ring test is the same as Stencil's. Qualifying pixels lose the
							// ring number from each byte, floored at 0. Example: on ring 25, 10
							// becomes 0 and 100 becomes 75.
							case "Watercolor":
								if (iRadiusIteration - iRedShift > 20)
								{
									cRow [iPixelXCoordinate * iBytesPerPixel + 2] = 
										(byte) Math.Max(0, iGreenPixel - iRadiusIteration);

									cRow [iPixelXCoordinate * iBytesPerPixel + 1] = 
										(byte) Math.Max(0, iRedPixel - iRadiusIteration);

									cRow [iPixelXCoordinate * iBytesPerPixel + 0] = 
										(byte) Math.Max(0, iBluePixel - iRadiusIteration);
								}

								break;

							// Each byte below 255 gains one, so repeated clicks brighten gradually
							// without wrapping.
							case "Brighten":
								if (iGreenPixel < 255) cRow [iPixelXCoordinate * 
									iBytesPerPixel + 2] =(byte) (iGreenPixel + 1);

								if (iRedPixel < 255) cRow [iPixelXCoordinate * 
									iBytesPerPixel + 1] = (byte) (iRedPixel + 1);

								if (iBluePixel < 255) cRow [iPixelXCoordinate * 
									iBytesPerPixel + 0] = (byte) (iBluePixel + 1);

								break;

							// Only the byte at +2 is raised by one. BrightenGreen does the same
							// for +1 and BrightenBlue for +0.
							case "BrightenRed":
								if (iGreenPixel < 255) cRow [iPixelXCoordinate * 
									iBytesPerPixel + 2] = (byte) (iGreenPixel + 1);

								break;

							case "BrightenGreen":
								if (iRedPixel < 255) cRow [iPixelXCoordinate * 
									iBytesPerPixel + 1] = (byte) (iRedPixel + 1);

								break;

							case "BrightenBlue":
								if (iBluePixel < 255) cRow [iPixelXCoordinate * 
									iBytesPerPixel + 0] = (byte) (iBluePixel + 1);

								break;

							// Each byte above 0 loses one, so the result never wraps below zero.
							case "Darken":
								if (iGreenPixel > 0) cRow [iPixelXCoordinate * 
									iBytesPerPixel + 2] = (byte) (iGreenPixel - 1);

								if (iRedPixel > 0) cRow [iPixelXCoordinate * 
									iBytesPerPixel + 1] = (byte) (iRedPixel - 1);

								if (iBluePixel > 0) cRow [iPixelXCoordinate * 
									iBytesPerPixel + 0] = (byte) (iBluePixel - 1);

								break;

							// Each nonzero byte loses the ring number divided by ten, in integer
							// arithmetic. Rings 1 to 9 subtract nothing, and ring 25 subtracts 2.
							case "Noise":
								if (iGreenPixel > 0) cRow [iPixelXCoordinate * 
									iBytesPerPixel + 2] = (byte) (iGreenPixel - 
									iRadiusIteration / 10);

								if (iRedPixel > 0) cRow [iPixelXCoordinate * 
									iBytesPerPixel + 1] = (byte) (iRedPixel - 
									iRadiusIteration / 10);

								if (iBluePixel > 0) cRow [iPixelXCoordinate * 
									iBytesPerPixel + 0] = (byte) (iBluePixel - 
									iRadiusIteration / 10);

								break;

							// NoiseGreen and NoiseBlue run the same three steps as Noise on all
							// three bytes.
							case "NoiseGreen":
								if (iGreenPixel > 0) cRow [iPixelXCoordinate * 
									iBytesPerPixel + 2] = (byte) (iGreenPixel - 
									iRadiusIteration / 10);

								if (iRedPixel > 0) cRow [iPixelXCoordinate * 
									iBytesPerPixel + 1] = (byte) (iRedPixel - 
									iRadiusIteration / 10);

								if (iBluePixel > 0) cRow [iPixelXCoordinate * 
									iBytesPerPixel + 0] = (byte) (iBluePixel - 
									iRadiusIteration / 10);

								break;

							case "NoiseBlue":
								if (iGreenPixel > 0) cRow [iPixelXCoordinate * 
									iBytesPerPixel + 2] = (byte) (iGreenPixel - 
									iRadiusIteration / 10);

								if (iRedPixel > 0) cRow [iPixelXCoordinate * 
									iBytesPerPixel + 1] = (byte) (iRedPixel - 
									iRadiusIteration / 10);

								if (iBluePixel > 0) cRow [iPixelXCoordinate * 
									iBytesPerPixel + 0] = (byte) (iBluePixel - 
									iRadiusIteration / 10);

								break;

							// Each byte below 255 gains the ring number divided by a hundred, in
							// integer arithmetic. Rings below 100 therefore add nothing.
							case "Halo":
								if (iGreenPixel < 255) cRow [iPixelXCoordinate * 
									iBytesPerPixel + 2] = (byte) 
									(iGreenPixel + iRadiusIteration / 100);

								if (iRedPixel < 255) cRow [iPixelXCoordinate * 
									iBytesPerPixel + 1] = (byte) 
									(iRedPixel + iRadiusIteration / 100);

								if (iBluePixel < 255) cRow [iPixelXCoordinate * 
									iBytesPerPixel + 0] = (byte) 
									(iBluePixel + iRadiusIteration / 100);

								break;

							// Every nonzero byte is replaced by the ring-1 reference, so the
							// stroke spreads that single colour.
							case "Flood":
								if (iGreenPixel > 0) cRow [iPixelXCoordinate * 
									iBytesPerPixel + 2] = iPreviousGreenPixel;

								if (iRedPixel > 0) cRow [iPixelXCoordinate * 
									iBytesPerPixel + 1] = iPreviousRedPixel;

								if (iBluePixel > 0) cRow [iPixelXCoordinate * 
									iBytesPerPixel + 0] = iPreviousBluePixel;

								break;

							// Every nonzero byte becomes the integer mean of itself and the
							// reference. Example: 40 and 200 give 120.
							case "Bleed":
								if (iGreenPixel > 0) cRow [iPixelXCoordinate * 
									iBytesPerPixel + 2] = (byte) ((iPreviousGreenPixel
									+ iGreenPixel) / 2);

								if (iRedPixel > 0) cRow [iPixelXCoordinate * 
									iBytesPerPixel + 1] = (byte) ((iPreviousRedPixel
									+ iRedPixel) / 2);

								if (iBluePixel > 0) cRow [iPixelXCoordinate * 
									iBytesPerPixel + 0] = (byte) ((iPreviousBluePixel
									+ iBluePixel) / 2);

								break;


							// QuantizeBrush follows the same rule as Knife Trowel: it averages
							// with the reference only where the channel shift is below 30.
							case "QuantizeBrush":
								if (iGreenShift < 30)
								{
									cRow [iPixelXCoordinate * iBytesPerPixel + 2] = 
										(byte) ((iPreviousGreenPixel + iGreenPixel) / 2);
								}

								if (iRedShift < 30)
								{
									cRow [iPixelXCoordinate * iBytesPerPixel + 1] =
										(byte) ((iPreviousRedPixel + iRedPixel) / 2);
								}

								if (iBlueShift < 30)
								{
									cRow [iPixelXCoordinate * iBytesPerPixel + 0] = 
										(byte) ((iPreviousBluePixel + iBluePixel) / 2);
								}

								break;


							// Channels whose shift is below 20 are replaced by the reference byte.
							// On rings 1 and 2 the shifts are 0, so those rings always copy the
							// reference.
							case "Clone":
								if (iGreenShift < 20)
								{
									cRow [iPixelXCoordinate * iBytesPerPixel + 2] = 
										(byte) iPreviousGreenPixel;
								}

								if (iRedShift < 20)
								{
									cRow [iPixelXCoordinate * iBytesPerPixel + 1] = 
										(byte) iPreviousRedPixel;
								}

								if (iBlueShift < 20)
								{
									cRow [iPixelXCoordinate * iBytesPerPixel + 0] = 
										(byte) iPreviousBluePixel;
								}

								break;

						}

						#endregion
					}
			}

			iRadiusIteration++;
		}

		// Unlocking commits the edits to m_Bitmap and ends the validity of every cRow pointer. It
		// has to follow the ring loop and come before anything else uses the bitmap.
		m_Bitmap.UnlockBits(bmd);

		masterDC.DrawImage(memoryImage, 0,0);

		// Invalidate marks the whole control for repainting, so the next paint pass runs after
		// this edit.
		Invalidate();
	}

	// The four drawing objects are released on both paths, whether or not the left button was
	// handled.
	masterDC.Dispose();
	memoryGraphics.Dispose();
	memoryImage.Dispose();
	dc.Dispose();
}
}
}
