/*
 * Defines a Windows Forms user control for loading, editing, analysing and modelling images. Its
 * state is kept in fields: the working bitmap, file and folder names, zoom, mouse and click
 * positions, spline and histogram buffers, thresholds, palette colours and a large set of menu
 * items. Eleven byte properties expose the drawing-option fields to callers. The constructor
 * builds the controls, turns on double-buffered painting and installs a tiny placeholder bitmap.
 * It then may load a file or start a new model before applying defaults, and Dispose releases the
 * component container.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Drawing.Imaging;
using System.Runtime.InteropServices;
using System.Drawing.Printing;
using System.Drawing.Text;
using System.Drawing.Drawing2D;
using ActiproSoftware.Wizard;

namespace Ralvetro
{
	public partial class ImageForm : System.Windows.Forms.UserControl
	{
		/// <summary>
		/// P/Invoke binding for the shell32 change-notification export. As a static extern it has
		/// no managed body; the native entry point is resolved the first time it is called.
		/// </summary>
		[DllImport("shell32.dll")] 
		private static extern void SHChangeNotify(int wEventId, int uFlags, int dwItem1, int dwItem2); 

		/// <summary>
		/// Working image. The constructor sets it to a 2×2 bitmap, so it is non-null from
		/// construction on, even before any file is opened.
		/// </summary>
		private Bitmap m_Bitmap;
		private Bitmap m_Undo;
		private string sCurrentFile;
		private string sCurrentFileExt;
		private string sCurrentFileStep;
		private string sCurrentDirectory;

		/// <summary>
		/// Static, so one handle value is shared by every ImageForm instance rather than held per
		/// control.
		/// </summary>
		protected static IntPtr m_HBitmap;

		private int XDown;
		private int YDown;
		
		/// <summary>
		/// Five saved coordinate pairs, all starting at the origin (0,0) until set.
		/// </summary>
		private int oldX = 0;
		private int oldY = 0;
		private int oldX2 = 0;
		private int oldY2 = 0;
		private int oldX3 = 0;
		private int oldY3 = 0;
		private int oldX4 = 0;
		private int oldY4 = 0;
		private int oldX5 = 0;
		private int oldY5 = 0;

		private System.Drawing.Size fullSize;

		private MenuItem menuItem8;
		private MenuItem mLaplacian;
		private MenuItem mSobel;
		private MenuItem mEdgeSmooth;
		private MenuItem Synthesize;
		private MenuItem EdgeRegions;
		private MenuItem mEdgeBinary;
		private MenuItem menuItem6;
		private MenuItem mBlurMean;
		private MenuItem menuItem12;
		private MenuItem mEdgeRadius;
		private MenuItem menuItem22;
		private MenuItem mAreaToBlack;
		private MenuItem mAreaToBlackFuzzy;
		private MenuItem mAreaToBlackSampled;
		private MenuItem menuItem34;
		private MenuItem mAreaToWhite;
		private MenuItem mAreaToWhiteFuzzy;
		private MenuItem mAreaToWhiteSampled;
		private MenuItem mEdge;
		private MenuItem mHorizontal;
		private MenuItem mVertical;
		private MenuItem menuItem3;
		private MenuItem mPrewitt;
		private MenuItem mKirsh;
		private MenuItem menuItem4;
		private MenuItem mDifferenceDecrease;
		private MenuItem mGrid;
		private MenuItem menuItem18;
		private MenuItem mSphereAntiAlias;
		private MenuItem Enhance;
		private MenuItem mBlurandSharpen;
		private MenuItem menuItem42;
		private MenuItem mBlur;
		private MenuItem mBlurMore;
		private MenuItem mSmooth;
		private MenuItem menuItem11;
		private MenuItem mSharpen;
		private MenuItem mMeanRemoval;
		private MenuItem menuItem14;
		private MenuItem mPixelate;
		private MenuItem mStripification;
		private MenuItem Filter;
		private MenuItem mJitter;
		private MenuItem menuItem26;
		private MenuItem mSphere;
		private MenuItem mSelect;
		private MenuItem mLayer;
		private MenuItem mAnalyze;
		private MenuItem mHomogenity;
		private MenuItem mDifference;
		private MenuItem mDifferenceIncrease;
		private MenuItem menuItem30;
		private MenuItem mRayCastModel;
		private MenuItem mVertexSurface;
		private MenuItem mRemoveClickedColor;
		private MenuItem mTransform;
		private MenuItem mVertexEditor;
		private MenuItem menuItem25;
		private MenuItem mSaveModel;
		private MenuItem mCompleteModel;
		private MenuItem SplineRegions;
		private MenuItem mModelRectangle;
		private MenuItem mCornerMarking;
		private MenuItem mSplineRoundEdges;
		private MenuItem mAbout;
		private RichTextBox rtbWebTemp;
		private MenuItem mHelp;
		private MenuItem mHelpWeb;
		private RichTextBox rtbWeb;
		private RichTextBox rtbModelBlackboard;
		private MenuItem RayCastDraw;
		private MenuItem menuItem20;
		private MenuItem mSplineHardEdges;
		private MenuItem menuItem19;
		private MenuItem RayCastSettings;
		/// <summary>
		/// Default text string held by the control; the value is kept as given.
		/// </summary>
		private string sFormText = "Ralvetro ImageAnalyzer";
		private MenuItem menuItem10;
		private MenuItem mNewModel;
		/// <summary>
		/// Integer setting that starts at 20; it is separate from the difference threshold below,
		/// which also starts at 20.
		/// </summary>
		private int iRewardInterColor = 20;
		private MenuItem mDarkGradient;
		private MenuItem mLightGradient;
		private MenuItem mWhiteMask;
		/// <summary>
		/// Scale factor stored as a double at 1.0, meaning no scaling. The float fZoomLevel further
		/// down also starts at 1.0f; the two are distinct fields, so a change to one does not
		/// change the other.
		/// </summary>
		private double Zoom = 1.0;
		private MenuItem mBrighten;
		private MenuItem mWaterColor;
		private MenuItem mStencil;
		private MenuItem mBurn;
		private MenuItem mPsychedelic;
		private MenuItem mBrush;
		private MenuItem mGunshot;
		private MenuItem mLighten;
		private MenuItem mMask;
		private MenuItem mBrightenRed;
		private MenuItem mBrightenGreen;
		private MenuItem mBrightenBlue;
		private MenuItem mDarken;
		private MenuItem mNoise;
		private MenuItem mNoiseGreen;
		private MenuItem mNoiseBlue;
		private MenuItem mHalo;
		private MenuItem mFlood;
		private MenuItem mBleed;
		private MenuItem mQuantizeBrush;
		private MenuItem mClone;
		private MenuItem mModel;
		private MenuItem mInverse;
		private MenuItem mAssociateBMP;
		private MenuItem mAssociatePNG;
		private MenuItem mAssociateJPG;
		private MenuItem menuItem44;
		private MenuItem mRename;
		private MenuItem menuItem33;
		private MenuItem mPrintPreview;
		private MenuItem mPrint;
		private MenuItem menuItem47;
		private MenuItem mAssociateGIF;
		private MenuItem menuItem17;
		private MenuItem mPageSetup;
		private MenuItem mSearchFolder;
		private MenuItem mClose;
		private MenuItem mRevert;
		private MenuItem menuItem21;
		private MenuItem menuItem1;
		private MenuItem mNew;
		private MenuItem mOpen;
		private MenuItem mSave;
		private MenuItem mSaveAs;
		private MenuItem mSaveWeb;
		private MenuItem menuItem41;
		private MenuItem mSelectFolder;
		private MenuItem mOpenCurrentFolder;
		private MenuItem mSendTo;
		private MenuItem mProperties;
		private MenuItem menuItem13;
		private MenuItem mExit;
		private MenuItem mZoomOut;
		private MenuItem menuItem28;
		private MenuItem mShowBlackboard;
		private MenuItem mZoomOriginal;
		private MenuItem menuItem29;
		private MenuItem mZoomIn;
		private MenuItem mMode;
		private MenuItem mBinary;
		private MenuItem mGrayScale;
		private MenuItem menuItem40;
		private MenuItem mTransparent;
		private MenuItem mTransparentGIF;
		private MenuItem menuItem35;
		private MenuItem mQuantizeGIF;
		private MenuItem mQuantizePNG;
		private MenuItem mQuantize;
		private MenuItem menuItem43;
		private MenuItem mQuantizeHalfSize;
		private MenuItem mQuantizeOneThirdSize;
		private MenuItem mQuantizeQuarterSize;
		private MenuItem menuItem31;
		private MenuItem mHideBlackboard;
		private MenuItem menuItem27;
		private MenuItem mFullScreenBlackboard;
		private MenuItem mZoomToFitWidth;
		private MenuItem menuItem5;
		private MenuItem mUndo;
		private MenuItem menuItem48;
		private MenuItem mCut;
		private MenuItem mCopy;
		private MenuItem mPaste;
		private MenuItem menuItem37;
		private MenuItem View;
		private MenuItem mZoomToFitHeight;
		private MenuItem mPhotoPerfect;
		private MenuItem Image;
		private MenuItem mOCR;
		private MenuItem mOCROmnipage;
		private MenuItem menuItem2;
		private MenuItem mBrightness;
		private MenuItem mBrightnessMinute;
		private MenuItem menuItem23;
		private MenuItem mContrast;
		private MenuItem mContrastMinute;
		private MenuItem menuItem16;
		private MenuItem mColor;
		private MenuItem mColorNudgeRed;
		private MenuItem mColorNudgeGreen;
		private MenuItem mColorNudgeBlue;
		private MenuItem menuItem24;
		private MenuItem mGamma;
		private MenuItem menuItem7;
		private MenuItem mTranslate;
		private MenuItem mScaleVerticalDown;
		private MenuItem mScaleVertical;
		private MenuItem menuItem38;
		private MenuItem mTranslate10;
		private MenuItem mTranslate4;
		private MenuItem menuItem39;
		private MenuItem mScaleDown;
		private MainMenu mainMenu1;
		private MenuItem mCanvas;
		private MenuItem mCropToLast;
		private MenuItem mCropandPlaceVertices;
		private MenuItem menuItem32;
		private MenuItem mResize;
		private MenuItem menuItem9;
		private MenuItem mFlipHorizontal;
		private MenuItem mFlipVertical;
		private MenuItem menuItem15;
		private MenuItem mRotate;
		private MenuItem mRotateCounter;
		private MenuItem menuItem36;
		private MenuItem mScale;
		private PictureBox Palette;
		
		/// <summary>
		/// Container for designer-managed components. It stays null unless something assigns it,
		/// which is why Dispose checks for null before using it.
		/// </summary>
		private System.ComponentModel.Container components = null;
	
		/// <summary>
		/// Pass-through property over gMode with no range check, so any byte from 0 to 255 is
		/// stored as given. The ten properties after it follow the same pattern, each for its own
		/// g-prefixed field.
		/// </summary>
		public byte Mode{
			get{
				return gMode;
			}
			set {
				gMode = value;
			}
		}
		public byte Point{
			get{
				return gPoint;
			}
			set {
				gPoint = value;
			}
		}
		public byte LinePath{
			get{
				return gLinePath;
			}
			set {
				gLinePath = value;
			}
		}
		public byte Brush{
			get{
				return gBrush;
			}
			set {
				gBrush = value;
			}
		}
		public byte LineFill{
			get{
				return gLineFill;
			}
			set {
				gLineFill = value;
			}
		}
		public byte Line{
			get{
				return gLine;
			}
			set {
				gLine = value;
			}
		}
		public byte Join{
			get{
				return gJoin;
			}
			set {
				gJoin = value;
			}
		}
		public byte Verts{
			get{
				return gVerts;
			}
			set {
				gVerts = value;
			}
		}
		public byte FillShape{
			get{
				return gFillShape;
			}
			set {
				gFillShape = value;
			}
		}
		public byte DrawImage{
			get{
				return gDrawImage;
			}
			set {
				gDrawImage = value;
			}
		}
		public byte DownFill{
			get{
				return gDownFill;
			}
			set {
				gDownFill = value;
			}
		}
		/// <summary>
		/// Drawing mode and pen style start as the strings "Select" and "Technical".
		/// </summary>
		private string sDrawMode = "Select";
		private string sDrawModePen = "Technical";
		
		
		/// <summary>
		/// Fixed buffers of 1000 x and y values each; any code filling them must keep its index
		/// below 1000. The step value starts at 3 and the point count at 0.
		/// </summary>
		private double[] spline_out_x = new double[1000];
		private double[] spline_out_y = new double[1000];
		private int iInterpolatedStep = 3;
		private int iInterpolatedPointCount = 0;

		/// <summary>
		/// Holds five point entries, with the count of control points in use starting at 0, so
		/// valid indices are 0 to 4.
		/// </summary>
		private point[] pt = new point[5];
		private int iControlPointCount = 0;
		private double[] hist_x = new double[4096]; // histogram x values
		private double[] hist_y = new double[4096]; // histogram y values
		

		/// <summary>
		/// Start and end coordinates, all initialised to 0.
		/// </summary>
		private int lystart = 0;
		private int lxstart = 0;

		private int lyfin = 0;
		private int lxfin = 0;

		private int iOpacity = 0;

		private int iRayCount = 0;
		private int iRayBuild = 0;

		private int iVertexCount = 0;
		private int iMeshCount = 0;
              
		private int iRadiusSize = 0;
		private int iRadiusBuild = 0;

		/// <summary>
		/// Per-channel byte thresholds, each limited to 0–255 by the type and starting at 0.
		/// </summary>
		byte cThresholdGreen = 0;
		byte cThresholdRed = 0;
		byte cThresholdBlue = 0;

		private int iFallOffBeginThreshold = 0;
		private int iFallOffAmount = 0;
		private int iRewardNeighborRay = 0;

		private bool bFullScreenMode = false;

		private double dFirstX = 0;
		private double dFirstY = 0;
		private bool bSplineRoundEdges = false;

		private double xCenterTotal = 0;
		private double yCenterTotal = 0;
		private string sTexCoords = "";

		/// <summary>
		/// Difference threshold starts at 20.
		/// </summary>
		private int iDifferenceCurrentThreshold = 20;

		/// <summary>
		/// Last left- and right-click positions, both starting at (0,0).
		/// </summary>
		private int iLastClickX = 0;
		private int iLastClickY = 0;
		private int iLastRClickX = 0;
		private int iLastRClickY = 0;
		private string sFileName = "";

		/// <summary>
		/// Mouse-tracking state: no button down, no movement and no rectangle held at start, with
		/// the down position at (0,0).
		/// </summary>
		private bool mouseDown = false;
		private int mouseDownX = 0;
		private int mouseDownY = 0;
		private bool mouseMoving = false;
		private bool haveRect = false;
		
		/// <summary>
		/// Starts false, so a freshly built control holds no changes.
		/// </summary>
		private bool bDirty = false;

		/// <summary>
		/// Foreground and background palette colours both start as black.
		/// </summary>
		private System.Drawing.Color PaletteColor = Color.Black;
		private System.Drawing.Color PaletteBackgroundColor = Color.Black;

		private string sDrawModeRayCast = "";
		/// <summary>
		/// Integer anti-aliasing setting that starts at 4.
		/// </summary>
		private int iAntiAliasing = 4;

		/// <summary>
		/// Flood colour stored as separate blue, green and red bytes, all starting at 0.
		/// </summary>
		private byte cFloodColorB = 0;
		private byte cFloodColorG = 0;
		private byte cFloodColorR = 0;
		private bool bBrushing = false;

		private float fZoomLevel = 1.0f;

		/// <summary>
		/// Backing fields for the byte properties above; all start at 0.
		/// </summary>
		private byte gMode = 0;
		private byte gPoint = 0;
		private byte gLinePath = 0;
		private byte gBrush = 0;
		private byte gLineFill = 0;
		private byte gLine = 0;
		private byte gJoin = 0;
		private byte gVerts = 0;
		private byte gFillShape = 0;
		private byte gDrawImage = 0;
		private byte gDownFill = 0;



		/// <summary>
		/// P/Invoke binding for the GDI block transfer. It copies a width-by-height rectangle from
		/// a source device context at (nXSrc, nYSrc) to a destination at (nXDest, nYDest), using
		/// the raster operation code in dwRop, and returns false on failure.
		/// </summary>
		[DllImport ("gdi32.dll", CharSet=CharSet.Ansi)]
		private static extern bool BitBlt(
			IntPtr hdcDest,
			int nXDest,
			int nYDest,
			int nWidth,
			int nHeight,
			IntPtr hdcSrc,
			int nXSrc,
			int nYSrc,
			int dwRop
			);
		

		public ImageForm()
		{
			// Must run first, because the check below reads rtbModelBlackboard.Text; if the text
			// box were still null at that point, the read would throw NullReferenceException.
			InitializeComponent();

			// Together these three styles make the control paint itself inside WM_PAINT, skip the
			// separate background erase and draw through an off-screen buffer, which reduces
			// flicker. DoubleBuffer takes effect only when the other two styles are also set.
			SetStyle(ControlStyles.UserPaint, true);
			SetStyle(ControlStyles.AllPaintingInWmPaint, true);
			SetStyle(ControlStyles.DoubleBuffer, true);

			// Placeholder image, so that code reading m_Bitmap before a file is loaded finds a
			// valid 2×2 bitmap instead of null.
			m_Bitmap = new Bitmap(2, 2); 

			// A load is attempted only when a file name is held; with the empty string, no file is
			// opened.
			if(sFileName!= "") {
				FileOpen(sFileName);
			}

			// An empty blackboard text triggers ModelNew; any non-empty text leaves the model as
			// it is.
			if(rtbModelBlackboard.Text == "") {
				ModelNew();
			}
			
			// Runs last, after any file load and model creation.
			SetDefaults();
             
		}
		
		/// <summary>
		/// Standard dispose pattern. When disposing is true, the managed component container is
		/// released. When it is false, managed objects are not touched, but the base class is
		/// called in both cases.
		/// </summary>
		protected override void Dispose(bool disposing )
		{
			if( disposing ) {
				if(components != null) {
					components.Dispose();
				}
			}
			base.Dispose( disposing );
			
		}
	
	}
}
