/*
 * Menu handlers that choose a drawing mode or apply a fixed geometric step, plus a few helpers and
 * small types for the image control. The ray-cast handlers draw nothing themselves. Each sets
 * sDrawMode to "RayCast" and names the effect in sDrawModeRayCast, and some also set iRadiusSize,
 * so the radius otherwise keeps whatever an earlier choice left. The geometry handlers each pass
 * one operation name and two fixed float values to Transform. The external-program handlers quote
 * their argument before starting a process, and the paint handler redraws the selection rectangle
 * only in select mode.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Ralvetro
{
	public partial class ImageForm : System.Windows.Forms.UserControl
	{
		private void ImagePaint( object _sender, PaintEventArgs e)
		{
		}
		

		private void mPsychedelic_Click(object sender, System.EventArgs e)
		{
			sDrawMode = "RayCast";
			sDrawModeRayCast = "Psychedelic";
		}

		private void mBurn_Click(object sender, System.EventArgs e)
		{
			// Burn, Mask, LightGradient, QuantizeBrush, WhiteMask and the BrightenRed,
			// BrightenGreen and BrightenBlue modes reset the radius to 50, and Gunshot uses 15.
			// The rest leave it as it was, so choosing Gunshot and then Lighten keeps a radius of
			// 15.
			iRadiusSize = 50;
			sDrawMode = "RayCast";
			sDrawModeRayCast = "Burn";

		}

		private void mGunshot_Click(object sender, System.EventArgs e)
		{
			// This is smaller than the 50 set by every other handler that sizes the radius.
			iRadiusSize = 15;
			sDrawMode = "RayCast";
			sDrawModeRayCast = "Gunshot";
		}

		private void mLighten_Click(object sender, System.EventArgs e)
		{
			sDrawMode = "RayCast";
			sDrawModeRayCast = "Lighten";
		}

		private void mMask_Click(object sender, System.EventArgs e)
		{
			iRadiusSize = 50;
			sDrawMode = "RayCast";
			sDrawModeRayCast = "Mask";
		}

		private void mLightGradient_Click(object sender, System.EventArgs e)
		{
			iRadiusSize = 50;
			sDrawMode = "RayCast";
			sDrawModeRayCast = "LightGradient";
		}

		private void mDarkGradient_Click(object sender, System.EventArgs e)
		{
			sDrawMode = "RayCast";
			sDrawModeRayCast = "DarkGradient";
		}
	
		private void mStencil_Click(object sender, EventArgs e)
		{
			sDrawMode = "RayCast";
			sDrawModeRayCast = "Stencil";
		}
		
		private void mWaterColor_Click(object sender, EventArgs e)
		{
			sDrawMode = "RayCast";
			// The stored effect name is spelled "Watercolor" with a lowercase c, unlike the
			// handler name, so anything matching on sDrawModeRayCast must use this exact string.
			sDrawModeRayCast = "Watercolor";
		}

		private void mBrighten_Click(object sender, EventArgs e)
		{
			sDrawMode = "RayCast";
			sDrawModeRayCast = "Brighten";
		}

		private void mDarken_Click(object sender, EventArgs e)
		{
			sDrawMode = "RayCast";
			sDrawModeRayCast = "Darken";
		}

		private void mNoise_Click(object sender, EventArgs e)
		{
			sDrawMode = "RayCast";
			sDrawModeRayCast = "Noise";
		}

		private void mHalo_Click(object sender, EventArgs e)
		{
			sDrawMode = "RayCast";
			sDrawModeRayCast = "Halo";
		}

		private void mFlood_Click(object sender, EventArgs e)
		{
			sDrawMode = "RayCast";
			sDrawModeRayCast = "Flood";
		}

		private void mBleed_Click(object sender, EventArgs e)
		{
			sDrawMode = "RayCast";
			sDrawModeRayCast = "Bleed";
		}

		private void mQuantizeBrush_Click(object sender, EventArgs e)
		{
			iRadiusSize = 50;
			sDrawMode = "RayCast";
			sDrawModeRayCast = "QuantizeBrush";
		}

		private void mClone_Click(object sender, EventArgs e)
		{
			sDrawMode = "RayCast";
			sDrawModeRayCast = "Clone";
		}

		private void mWhiteMask_Click(object sender, EventArgs e)
		{
			iRadiusSize = 50;
			sDrawMode = "RayCast";
			sDrawModeRayCast = "WhiteMask";
		}

		private void mBrightenRed_Click(object sender, EventArgs e)
		{
			iRadiusSize = 50;
			sDrawMode = "RayCast";
			sDrawModeRayCast = "BrightenRed";
		}

		private void mBrightenGreen_Click(object sender, EventArgs e)
		{
			iRadiusSize = 50;
			sDrawMode = "RayCast";
			sDrawModeRayCast = "BrightenGreen";
		}

		private void mBrightenBlue_Click(object sender, EventArgs e)
		{
			iRadiusSize = 50;
			sDrawMode = "RayCast";
			sDrawModeRayCast = "BrightenBlue";
		}

		private void mNoiseGreen_Click(object sender, EventArgs e)
		{
			sDrawMode = "RayCast";
			sDrawModeRayCast = "NoiseGreen";
		}

		private void mNoiseBlue_Click(object sender, EventArgs e)
		{
			sDrawMode = "RayCast";
			sDrawModeRayCast = "NoiseBlue";
		}

		private void mRotate_Click(object sender, EventArgs e)
		{
			// The Rotate calls differ only in the sign of the first value, 1 here and -1 for
			// counter-rotation, and both pass 0 as the second.
			Transform( "Rotate", 1F, 0F);
		}

		private void mRotateCounter_Click(object sender, EventArgs e)
		{
			Transform( "Rotate", -1F, 0F);
		}
		private void mScale_Click(object sender, EventArgs e)
		{
			// Each Scale call pairs a factor with 1: the horizontal variants put 1.1 or 0.9 first,
			// and the vertical variants put it second.
			Transform( "Scale", 1.1F, 1F);
		}

		private void mScaleDown_Click(object sender, EventArgs e)
		{
			Transform( "Scale", .9F, 1F);
		}
		

		private void mScaleVertical_Click(object sender, EventArgs e)
		{
			Transform( "Scale", 1F, 1.1F);
		}
		
		private void mScaleVerticalDown_Click(object sender, EventArgs e)
		{
			Transform( "Scale", 1F, .9F);
		}
		
		private void mShearRight_Click(object sender, EventArgs e)
		{
			// Shear right and shear left swap the values 1 and 0 between the two arguments rather
			// than negating them.
			Transform( "Shear", 1F, 0F);
		}
		private void mShearLeft_Click(object sender, EventArgs e)
		{
			Transform( "Shear", 0F, 1F);
		}
		
		private void mTranslate_Click(object sender, EventArgs e)
		{
			// Each Translate call passes the same value twice, 20, 10 or 4 depending on the menu
			// item.
			Transform( "Translate", 20F, 20F);
		}

		private void mTranslate10_Click(object sender, EventArgs e)
		{
			Transform( "Translate", 10F, 10F);
		}

		private void mTranslate4_Click(object sender, EventArgs e)
		{
			Transform( "Translate", 4F, 4F);
		}

		private void rtbWeb_TextChanged(object sender, EventArgs e)
		{
			
		}

		private void mHelpWeb_Click(object sender, EventArgs e)
		{
			OpenWeb( "http://www.imagetools.example/?app=ImageAnalyzer");
		}

		/// <summary>
		/// Opens the given address by starting a browser process with the quoted address as its
		/// only argument, and returns without waiting for that process.
		/// </summary>
		private void OpenWeb( string sURL)
		{
			string sIEXplorer = "iexplore.exe";

			// The quotation is due to the possible blank spaces within sVariable.
			string sURLQuote = "\"" + sURL + "\"";

			System.Diagnostics.Process.Start( sIEXplorer, sURLQuote);
		}

		private void mClose_Click(object sender, EventArgs e)
		{
			
		}

		private void mOCROmnipage_Click(object sender, EventArgs e)
		{
			// The quotation is due to the possible blank spaces within the file path.
			string sFileQuote = sCurrentFile == null ? null : "\"" + sCurrentFile + "\"";

			// The program path is fixed and absolute. When no file is current, sFileQuote stays
			// null and is passed as the argument string.
			System.Diagnostics.Process.Start( @"C:\Program Files\ScanSoft\OmniPagePro11.0\omnipage.exe", sFileQuote);
		}

		// Clear the old image if any.
		private void mNew_Click(object sender, EventArgs e)
		{
			m_Bitmap = null;	// Automatic delete the old image.
		}

		// Save the image to the current file.
		private void mSaveAs_Click(object sender, EventArgs e)
		{
			// With no current file name, the handler returns without saving and without asking for
			// a name.
			if ( sCurrentFile == null)
			{
				return;
			}

			SaveImageFileStream( sCurrentFile);

		}

		/// <summary>
		/// A mutable integer pair: setxy assigns both coordinates at once and clearxy resets them
		/// to 0,0.
		/// </summary>
		public struct point
		{
			public int x;
			public int y;

			public void setxy( int i, int j)
			{
				x = i;
				y = j;
			}
			public void clearxy()
			{
				x = 0;
				y = 0;
			}
		}

		public struct FloatPoint
		{
			public double X;
			public double Y;
		}
		/// <summary>
		/// Mesh is stored as a short, while the other enums below use byte, and every value is
		/// assigned explicitly.
		/// </summary>
		private enum Mesh : short			
		{
			Polygon = 0,
			SplinePolygon = 1,
			Rectangle = 2,
			Triangle = 3,
		}

		/// <summary>
		/// Each byte enum below gives None the value 0, so a field of these types that is never
		/// assigned reads as None.
		/// </summary>
		public enum eBrush : byte
		{
			None = 0,
			PathGradient = 1,
			LinearGradient = 2,
		}

		public enum eDownFill : byte
		{
			None = 0,
			Rectangle = 1,
			Ellipse = 2,
		}
		public enum eFillShape : byte
		{
			None = 0,
			Rectangle = 1,
			Ellipse = 2,
		}
		public enum eImageBrush : byte
		{
			None = 0,
			Local = 1,
			Clipboard = 2,
		}
		public enum eJoin : byte
		{
			None = 0,
			Bevel = 1,
			Round = 2,
		}

		public enum eLine : byte
		{
			None = 0,	// New graphics environment.
			Draw = 1,	// The same graphics environment as before.
		}

		public enum eLineFill : byte
		{
			None = 0,
			Rectangle = 1,
			Ellipse = 2,
		}

		public enum eLinePath : byte
		{
			None = 0,
			Graphics = 1,
		}

		public enum eMode : byte
		{
			None = 0,
			Pencil = 1,
			Pen = 2,
			Brush = 3,
			Air = 4,
			Mop = 5,
			Filbert = 6,
			Flat = 7,
			Knife = 8,
		}

		// 
		// This structure is aimed at distinguishing a 
		// set of geometric points from the geometric parameter adjustments.
		// 
		public enum ePoint : byte
		{
			None = 0,
			SixFloatingPoint = 1,
		}

		public enum eVertice : byte
		{
			None = 0,
			Repeating = 1,
			NonRepeating = 2,
		}

		/// <summary>
		/// Only select mode repaints anything here. When haveRect is set, it redraws the rubber
		/// rectangle from XDown, YDown to oldX, oldY.
		/// </summary>
		private void ImageForm_Paint(object sender, PaintEventArgs e)
		{
			if ( sDrawMode == "Select")
			{
				Graphics g = Graphics.FromHwnd( Handle);

				if ( haveRect)
				{
					RubberRectangle( XDown, YDown, oldX, oldY);
				}
			}
		}
	} //end of the class ImageForm.

} //end of the namespace Ralvetro.
