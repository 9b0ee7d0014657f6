/*
 * Builds the control's designer layout: a main menu of fifteen top-level menus with items and
 * shortcuts, four hidden helper controls, and the load, paint, mouse and drag-drop handlers.
 */
namespace Ralvetro
{
using System;
using System.IO;
using System.Drawing;
using System.Drawing.Imaging;
using System.Drawing.Printing; 
using System.ComponentModel;
using System.Windows.Forms;
using ActiproSoftware.Wizard;
public partial class ImageForm : System.Windows.Forms.UserControl
{
	/// <summary>
	/// Each item's Index is its position in its parent menu, and an item whose Text is "-" is a
	/// separator.
	/// </summary>
	private void InitializeComponent()
	{
		this.menuItem8 = new System.Windows.Forms.MenuItem();
		this.mLaplacian = new System.Windows.Forms.MenuItem();
		this.mSobel = new System.Windows.Forms.MenuItem();
		this.mEdgeSmooth = new System.Windows.Forms.MenuItem();
		this.Synthesize = new System.Windows.Forms.MenuItem();
		this.EdgeRegions = new System.Windows.Forms.MenuItem();
		this.mEdgeBinary = new System.Windows.Forms.MenuItem();
		this.menuItem6 = new System.Windows.Forms.MenuItem();
		this.mBlurMean = new System.Windows.Forms.MenuItem();
		this.menuItem12 = new System.Windows.Forms.MenuItem();
		this.mEdgeRadius = new System.Windows.Forms.MenuItem();
		this.menuItem22 = new System.Windows.Forms.MenuItem();
		this.mAreaToBlack = new System.Windows.Forms.MenuItem();
		this.mAreaToBlackFuzzy = new System.Windows.Forms.MenuItem();
		this.mAreaToBlackSampled = new System.Windows.Forms.MenuItem();
		this.menuItem34 = new System.Windows.Forms.MenuItem();
		this.mAreaToWhite = new System.Windows.Forms.MenuItem();
		this.mAreaToWhiteFuzzy = new System.Windows.Forms.MenuItem();
		this.mAreaToWhiteSampled = new System.Windows.Forms.MenuItem();
		this.mEdge = new System.Windows.Forms.MenuItem();
		this.mHorizontal = new System.Windows.Forms.MenuItem();
		this.mVertical = new System.Windows.Forms.MenuItem();
		this.menuItem3 = new System.Windows.Forms.MenuItem();
		this.mPrewitt = new System.Windows.Forms.MenuItem();
		this.mKirsh = new System.Windows.Forms.MenuItem();
		this.menuItem4 = new System.Windows.Forms.MenuItem();
		this.mDifferenceDecrease = new System.Windows.Forms.MenuItem();
		this.mGrid = new System.Windows.Forms.MenuItem();
		this.menuItem18 = new System.Windows.Forms.MenuItem();
		this.mSphereAntiAlias = new System.Windows.Forms.MenuItem();
		this.Enhance = new System.Windows.Forms.MenuItem();
		this.mBlurandSharpen = new System.Windows.Forms.MenuItem();
		this.menuItem42 = new System.Windows.Forms.MenuItem();
		this.mBlur = new System.Windows.Forms.MenuItem();
		this.mBlurMore = new System.Windows.Forms.MenuItem();
		this.mSmooth = new System.Windows.Forms.MenuItem();
		this.menuItem11 = new System.Windows.Forms.MenuItem();
		this.mSharpen = new System.Windows.Forms.MenuItem();
		this.mMeanRemoval = new System.Windows.Forms.MenuItem();
		this.menuItem14 = new System.Windows.Forms.MenuItem();
		this.mPixelate = new System.Windows.Forms.MenuItem();
		this.mStripification = new System.Windows.Forms.MenuItem();
		this.Filter = new System.Windows.Forms.MenuItem();
		this.mJitter = new System.Windows.Forms.MenuItem();
		this.menuItem26 = new System.Windows.Forms.MenuItem();
		this.mSphere = new System.Windows.Forms.MenuItem();
		this.mSelect = new System.Windows.Forms.MenuItem();
		this.mLayer = new System.Windows.Forms.MenuItem();
		this.mAnalyze = new System.Windows.Forms.MenuItem();
		this.mHomogenity = new System.Windows.Forms.MenuItem();
		this.mDifference = new System.Windows.Forms.MenuItem();
		this.mDifferenceIncrease = new System.Windows.Forms.MenuItem();
		this.menuItem30 = new System.Windows.Forms.MenuItem();
		this.mRayCastModel = new System.Windows.Forms.MenuItem();
		this.mVertexSurface = new System.Windows.Forms.MenuItem();
		this.mRemoveClickedColor = new System.Windows.Forms.MenuItem();
		this.mTransform = new System.Windows.Forms.MenuItem();
		this.mVertexEditor = new System.Windows.Forms.MenuItem();
		this.menuItem25 = new System.Windows.Forms.MenuItem();
		this.mSaveModel = new System.Windows.Forms.MenuItem();
		this.mCompleteModel = new System.Windows.Forms.MenuItem();
		this.SplineRegions = new System.Windows.Forms.MenuItem();
		this.mModelRectangle = new System.Windows.Forms.MenuItem();
		this.mCornerMarking = new System.Windows.Forms.MenuItem();
		this.mSplineRoundEdges = new System.Windows.Forms.MenuItem();
		this.mAbout = new System.Windows.Forms.MenuItem();
		this.rtbWebTemp = new System.Windows.Forms.RichTextBox();
		this.mHelp = new System.Windows.Forms.MenuItem();
		this.mHelpWeb = new System.Windows.Forms.MenuItem();
		this.rtbWeb = new System.Windows.Forms.RichTextBox();
		this.rtbModelBlackboard = new System.Windows.Forms.RichTextBox();
		this.RayCastDraw = new System.Windows.Forms.MenuItem();
		this.menuItem20 = new System.Windows.Forms.MenuItem();
		this.mSplineHardEdges = new System.Windows.Forms.MenuItem();
		this.menuItem19 = new System.Windows.Forms.MenuItem();
		this.RayCastSettings = new System.Windows.Forms.MenuItem();
		this.menuItem10 = new System.Windows.Forms.MenuItem();
		this.mNewModel = new System.Windows.Forms.MenuItem();
		this.mDarkGradient = new System.Windows.Forms.MenuItem();
		this.mLightGradient = new System.Windows.Forms.MenuItem();
		this.mWhiteMask = new System.Windows.Forms.MenuItem();
		this.mBrighten = new System.Windows.Forms.MenuItem();
		this.mWaterColor = new System.Windows.Forms.MenuItem();
		this.mStencil = new System.Windows.Forms.MenuItem();
		this.mBurn = new System.Windows.Forms.MenuItem();
		this.mPsychedelic = new System.Windows.Forms.MenuItem();
		this.mBrush = new System.Windows.Forms.MenuItem();
		this.mGunshot = new System.Windows.Forms.MenuItem();
		this.mLighten = new System.Windows.Forms.MenuItem();
		this.mMask = new System.Windows.Forms.MenuItem();
		this.mBrightenRed = new System.Windows.Forms.MenuItem();
		this.mBrightenGreen = new System.Windows.Forms.MenuItem();
		this.mBrightenBlue = new System.Windows.Forms.MenuItem();
		this.mDarken = new System.Windows.Forms.MenuItem();
		this.mNoise = new System.Windows.Forms.MenuItem();
		this.mNoiseGreen = new System.Windows.Forms.MenuItem();
		this.mNoiseBlue = new System.Windows.Forms.MenuItem();
		this.mHalo = new System.Windows.Forms.MenuItem();
		this.mFlood = new System.Windows.Forms.MenuItem();
		this.mBleed = new System.Windows.Forms.MenuItem();
		this.mQuantizeBrush = new System.Windows.Forms.MenuItem();
		this.mClone = new System.Windows.Forms.MenuItem();
		this.mModel = new System.Windows.Forms.MenuItem();
		this.mInverse = new System.Windows.Forms.MenuItem();
		this.mAssociateBMP = new System.Windows.Forms.MenuItem();
		this.mAssociatePNG = new System.Windows.Forms.MenuItem();
		this.mAssociateJPG = new System.Windows.Forms.MenuItem();
		this.menuItem44 = new System.Windows.Forms.MenuItem();
		this.mRename = new System.Windows.Forms.MenuItem();
		this.menuItem33 = new System.Windows.Forms.MenuItem();
		this.mPrintPreview = new System.Windows.Forms.MenuItem();
		this.mPrint = new System.Windows.Forms.MenuItem();
		this.menuItem47 = new System.Windows.Forms.MenuItem();
		this.mAssociateGIF = new System.Windows.Forms.MenuItem();
		this.menuItem17 = new System.Windows.Forms.MenuItem();
		this.mPageSetup = new System.Windows.Forms.MenuItem();
		this.mSearchFolder = new System.Windows.Forms.MenuItem();
		this.mClose = new System.Windows.Forms.MenuItem();
		this.mRevert = new System.Windows.Forms.MenuItem();
		this.menuItem21 = new System.Windows.Forms.MenuItem();
		this.menuItem1 = new System.Windows.Forms.MenuItem();
		this.mNew = new System.Windows.Forms.MenuItem();
		this.mOpen = new System.Windows.Forms.MenuItem();
		this.mSave = new System.Windows.Forms.MenuItem();
		this.mSaveAs = new System.Windows.Forms.MenuItem();
		this.mSaveWeb = new System.Windows.Forms.MenuItem();
		this.menuItem41 = new System.Windows.Forms.MenuItem();
		this.mSelectFolder = new System.Windows.Forms.MenuItem();
		this.mOpenCurrentFolder = new System.Windows.Forms.MenuItem();
		this.mSendTo = new System.Windows.Forms.MenuItem();
		this.mProperties = new System.Windows.Forms.MenuItem();
		this.menuItem13 = new System.Windows.Forms.MenuItem();
		this.mExit = new System.Windows.Forms.MenuItem();
		this.mZoomOut = new System.Windows.Forms.MenuItem();
		this.menuItem28 = new System.Windows.Forms.MenuItem();
		this.mShowBlackboard = new System.Windows.Forms.MenuItem();
		this.mZoomOriginal = new System.Windows.Forms.MenuItem();
		this.menuItem29 = new System.Windows.Forms.MenuItem();
		this.mZoomIn = new System.Windows.Forms.MenuItem();
		this.mMode = new System.Windows.Forms.MenuItem();
		this.mBinary = new System.Windows.Forms.MenuItem();
		this.mGrayScale = new System.Windows.Forms.MenuItem();
		this.menuItem40 = new System.Windows.Forms.MenuItem();
		this.mTransparent = new System.Windows.Forms.MenuItem();
		this.mTransparentGIF = new System.Windows.Forms.MenuItem();
		this.menuItem35 = new System.Windows.Forms.MenuItem();
		this.mQuantizeGIF = new System.Windows.Forms.MenuItem();
		this.mQuantizePNG = new System.Windows.Forms.MenuItem();
		this.mQuantize = new System.Windows.Forms.MenuItem();
		this.menuItem43 = new System.Windows.Forms.MenuItem();
		this.mQuantizeHalfSize = new System.Windows.Forms.MenuItem();
		this.mQuantizeOneThirdSize = new System.Windows.Forms.MenuItem();
		this.mQuantizeQuarterSize = new System.Windows.Forms.MenuItem();
		this.menuItem31 = new System.Windows.Forms.MenuItem();
		this.mHideBlackboard = new System.Windows.Forms.MenuItem();
		this.menuItem27 = new System.Windows.Forms.MenuItem();
		this.mFullScreenBlackboard = new System.Windows.Forms.MenuItem();
		this.mZoomToFitWidth = new System.Windows.Forms.MenuItem();
		this.menuItem5 = new System.Windows.Forms.MenuItem();
		this.mUndo = new System.Windows.Forms.MenuItem();
		this.menuItem48 = new System.Windows.Forms.MenuItem();
		this.mCut = new System.Windows.Forms.MenuItem();
		this.mCopy = new System.Windows.Forms.MenuItem();
		this.mPaste = new System.Windows.Forms.MenuItem();
		this.menuItem37 = new System.Windows.Forms.MenuItem();
		this.View = new System.Windows.Forms.MenuItem();
		this.mZoomToFitHeight = new System.Windows.Forms.MenuItem();
		this.mPhotoPerfect = new System.Windows.Forms.MenuItem();
		this.Image = new System.Windows.Forms.MenuItem();
		this.mOCR = new System.Windows.Forms.MenuItem();
		this.mOCROmnipage = new System.Windows.Forms.MenuItem();
		this.menuItem2 = new System.Windows.Forms.MenuItem();
		this.mBrightness = new System.Windows.Forms.MenuItem();
		this.mBrightnessMinute = new System.Windows.Forms.MenuItem();
		this.menuItem23 = new System.Windows.Forms.MenuItem();
		this.mContrast = new System.Windows.Forms.MenuItem();
		this.mContrastMinute = new System.Windows.Forms.MenuItem();
		this.menuItem16 = new System.Windows.Forms.MenuItem();
		this.mColor = new System.Windows.Forms.MenuItem();
		this.mColorNudgeRed = new System.Windows.Forms.MenuItem();
		this.mColorNudgeGreen = new System.Windows.Forms.MenuItem();
		this.mColorNudgeBlue = new System.Windows.Forms.MenuItem();
		this.menuItem24 = new System.Windows.Forms.MenuItem();
		this.mGamma = new System.Windows.Forms.MenuItem();
		this.menuItem7 = new System.Windows.Forms.MenuItem();
		this.mTranslate = new System.Windows.Forms.MenuItem();
		this.mScaleVerticalDown = new System.Windows.Forms.MenuItem();
		this.mScaleVertical = new System.Windows.Forms.MenuItem();
		this.menuItem38 = new System.Windows.Forms.MenuItem();
		this.mTranslate10 = new System.Windows.Forms.MenuItem();
		this.mTranslate4 = new System.Windows.Forms.MenuItem();
		this.menuItem39 = new System.Windows.Forms.MenuItem();
		this.mScaleDown = new System.Windows.Forms.MenuItem();
		this.mainMenu1 = new System.Windows.Forms.MainMenu();
		this.mCanvas = new System.Windows.Forms.MenuItem();
		this.mCropToLast = new System.Windows.Forms.MenuItem();
		this.mCropandPlaceVertices = new System.Windows.Forms.MenuItem();
		this.menuItem32 = new System.Windows.Forms.MenuItem();
		this.mResize = new System.Windows.Forms.MenuItem();
		this.menuItem9 = new System.Windows.Forms.MenuItem();
		this.mFlipHorizontal = new System.Windows.Forms.MenuItem();
		this.mFlipVertical = new System.Windows.Forms.MenuItem();
		this.menuItem15 = new System.Windows.Forms.MenuItem();
		this.mRotate = new System.Windows.Forms.MenuItem();
		this.mRotateCounter = new System.Windows.Forms.MenuItem();
		this.menuItem36 = new System.Windows.Forms.MenuItem();
		this.mScale = new System.Windows.Forms.MenuItem();
		this.Palette = new System.Windows.Forms.PictureBox();
		this.SuspendLayout();
		// 
		// menuItem8
		// 
		this.menuItem8.Index = 12;
		this.menuItem8.Text = "-";
		// 
		// mLaplacian
		// 
		this.mLaplacian.Index = 11;
		this.mLaplacian.Text = "Laplacian";
		// 
		// mSobel
		// 
		this.mSobel.Index = 10;
		this.mSobel.Text = "Sobel";
		// 
		// mEdgeSmooth
		// 
		this.mEdgeSmooth.Index = 0;
		this.mEdgeSmooth.Shortcut = System.Windows.Forms.Shortcut.CtrlE;
		this.mEdgeSmooth.Text = "EdgeSmooth";
		// 
		// Synthesize
		// 
		this.Synthesize.Index = 11;
		this.Synthesize.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
																				   this.mEdgeSmooth,
																				   this.EdgeRegions,
																				   this.mEdgeBinary,
																				   this.menuItem6,
																				   this.mBlurMean,
																				   this.menuItem12,
																				   this.mEdgeRadius,
																				   this.menuItem22,
																				   this.mAreaToBlack,
																				   this.mAreaToBlackFuzzy,
																				   this.mAreaToBlackSampled,
																				   this.menuItem34,
																				   this.mAreaToWhite,
																				   this.mAreaToWhiteFuzzy,
																				   this.mAreaToWhiteSampled});
		this.Synthesize.Text = "&Synthesize";

		// 
		// EdgeRegions
		// 
		this.EdgeRegions.Index = 1;
		this.EdgeRegions.Text = "EdgeRegions";
		// 
		// mEdgeBinary
		// 
		this.mEdgeBinary.Index = 2;
		this.mEdgeBinary.Text = "EdgeBinary";
		// 
		// menuItem6
		// 
		this.menuItem6.Index = 3;
		this.menuItem6.Text = "-";
		// 
		// mBlurMean
		// 
		this.mBlurMean.Index = 4;
		this.mBlurMean.Text = "Granulate";
		// 
		// menuItem12
		// 
		this.menuItem12.Index = 5;
		this.menuItem12.Text = "-";
		// 
		// mEdgeRadius
		// 
		this.mEdgeRadius.Index = 6;
		this.mEdgeRadius.Text = "EdgeRadius";
		// 
		// menuItem22
		// 
		this.menuItem22.Index = 7;
		this.menuItem22.Text = "-";
		// 
		// mAreaToBlack
		// 
		this.mAreaToBlack.Index = 8;
		this.mAreaToBlack.Text = "Click Area To Black";
		// 
		// mAreaToBlackFuzzy
		// 
		this.mAreaToBlackFuzzy.Index = 9;
		this.mAreaToBlackFuzzy.Text = "Click Area To Black Fuzzy";
		// 
		// mAreaToBlackSampled
		// 
		this.mAreaToBlackSampled.Index = 10;
		this.mAreaToBlackSampled.Text = "Click Area To Black Sampled";
		// 
		// menuItem34
		// 
		this.menuItem34.Index = 11;
		this.menuItem34.Text = "-";
		// 
		// mAreaToWhite
		// 
		this.mAreaToWhite.Index = 12;
		this.mAreaToWhite.Text = "Click Area To White";
		// 
		// mAreaToWhiteFuzzy
		// 
		this.mAreaToWhiteFuzzy.Index = 13;
		this.mAreaToWhiteFuzzy.Text = "Click Area To White Fuzzy";
		// 
		// mAreaToWhiteSampled
		// 
		this.mAreaToWhiteSampled.Index = 14;
		this.mAreaToWhiteSampled.Text = "Click Area To White Sampled";
		// 
		// mEdge
		// 
		this.mEdge.Index = 13;
		this.mEdge.Text = "Edge";
		// 
		// mHorizontal
		// 
		this.mHorizontal.Index = 6;
		this.mHorizontal.Text = "Horizontal";
		// 
		// mVertical
		// 
		this.mVertical.Index = 5;
		this.mVertical.Text = "Vertical";
		// 
		// menuItem3
		// 
		this.menuItem3.Index = 4;
		this.menuItem3.Text = "-";
		// 
		// mPrewitt
		// 
		this.mPrewitt.Index = 9;
		this.mPrewitt.Text = "Prewitt";
		// 
		// mKirsh
		// 
		this.mKirsh.Index = 8;
		this.mKirsh.Text = "Kirsh";
		// 
		// menuItem4
		// 
		this.menuItem4.Index = 7;
		this.menuItem4.Text = "-";
		// 
		// mDifferenceDecrease
		// 
		this.mDifferenceDecrease.Index = 3;
		this.mDifferenceDecrease.Text = "DifferenceDecrease";
		// 
		// mGrid
		// 
		this.mGrid.Index = 5;
		this.mGrid.Text = "Grid";
		// 
		// menuItem18
		// 
		this.menuItem18.Index = 4;
		this.menuItem18.Text = "-";
		// 
		// mSphereAntiAlias
		// 
		this.mSphereAntiAlias.Index = 3;
		this.mSphereAntiAlias.Text = "SphereAntiAlias";
		// 
		// Enhance
		// 
		this.Enhance.Index = 9;
		this.Enhance.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
																				this.mBlurandSharpen,
																				this.menuItem42,
																				this.mBlur,
																				this.mBlurMore,
																				this.mSmooth,
																				this.menuItem11,
																				this.mSharpen,
																				this.mMeanRemoval,
																				this.menuItem14});
		this.Enhance.Text = "En&hance";
		// 
		// mBlurandSharpen
		// 
		this.mBlurandSharpen.Index = 0;
		this.mBlurandSharpen.Text = "Blur and Sharpen";
		// 
		// menuItem42
		// 
		this.menuItem42.Index = 1;
		this.menuItem42.Text = "-";
		// 
		// mBlur
		// 
		this.mBlur.Index = 2;
		this.mBlur.Shortcut = System.Windows.Forms.Shortcut.CtrlB;
		this.mBlur.Text = "Blur";
		// 
		// mBlurMore
		// 
		this.mBlurMore.Index = 3;
		this.mBlurMore.Text = "Blur More";
		// 
		// mSmooth
		// 
		this.mSmooth.Index = 4;
		this.mSmooth.Text = "Smooth";
		// 
		// menuItem11
		// 
		this.menuItem11.Index = 5;
		this.menuItem11.Text = "-";
		// 
		// mSharpen
		// 
		this.mSharpen.Index = 6;
		this.mSharpen.Shortcut = System.Windows.Forms.Shortcut.CtrlN;
		this.mSharpen.Text = "Sharpen";
		// 
		// mMeanRemoval
		// 
		this.mMeanRemoval.Index = 7;
		this.mMeanRemoval.Shortcut = System.Windows.Forms.Shortcut.CtrlM;
		this.mMeanRemoval.Text = "Sharpen Edges";
		// 
		// menuItem14
		// 
		this.menuItem14.Index = 8;
		this.menuItem14.Text = "-";
		// 
		// mPixelate
		// 
		this.mPixelate.Index = 7;
		this.mPixelate.Text = "Pixelate Large";
		// 
		// mStripification
		// 
		this.mStripification.Index = 6;
		this.mStripification.Text = "Pixelate Small";
		// 
		// Filter
		// 
		this.Filter.Index = 8;
		this.Filter.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
																			   this.mJitter,
																			   this.menuItem26,
																			   this.mSphere,
																			   this.mSphereAntiAlias,
																			   this.menuItem18,
																			   this.mGrid,
																			   this.mStripification,
																			   this.mPixelate});
		this.Filter.Text = "&Filter";
		// 
		// mJitter
		// 
		this.mJitter.Index = 0;
		this.mJitter.Text = "Jitter";
		// 
		// menuItem26
		// 
		this.menuItem26.Index = 1;
		this.menuItem26.Text = "-";
		// 
		// mSphere
		// 
		this.mSphere.Index = 2;
		this.mSphere.Text = "Sphere";
		// 
		// mSelect
		// 
		this.mSelect.Index = 7;
		this.mSelect.Text = "&Select";
		// 
		// mLayer
		// 
		this.mLayer.Index = 6;
		this.mLayer.Text = "&Layer";
		// 
		// mAnalyze
		// 
		this.mAnalyze.Index = 10;
		this.mAnalyze.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
																				 this.mHomogenity,
																				 this.mDifference,
																				 this.mDifferenceIncrease,
																				 this.mDifferenceDecrease,
																				 this.menuItem3,
																				 this.mVertical,
																				 this.mHorizontal,
																				 this.menuItem4,
																				 this.mKirsh,
																				 this.mPrewitt,
																				 this.mSobel,
																				 this.mLaplacian,
																				 this.menuItem8,
																				 this.mEdge});
		this.mAnalyze.Text = "&Analyze";
		// 
		// mHomogenity
		// 
		this.mHomogenity.Index = 0;
		this.mHomogenity.Text = "Homogenity";
		// 
		// mDifference
		// 
		this.mDifference.Index = 1;
		this.mDifference.Text = "Difference";
		// 
		// mDifferenceIncrease
		// 
		this.mDifferenceIncrease.Index = 2;
		this.mDifferenceIncrease.Text = "DifferenceIncrease";
		// 
		// menuItem30
		// 
		this.menuItem30.Index = 9;
		this.menuItem30.Text = "-";
		// 
		// mRayCastModel
		// 
		this.mRayCastModel.Index = 8;
		this.mRayCastModel.Text = "Ray Cast Model";
		// 
		// mVertexSurface
		// 
		this.mVertexSurface.Index = 7;
		this.mVertexSurface.Text = "Vertex Surface Model";
		// 
		// mRemoveClickedColor
		// 
		this.mRemoveClickedColor.Index = 12;
		this.mRemoveClickedColor.Text = "-";
		// 
		// mTransform
		// 
		this.mTransform.Index = 11;
		this.mTransform.Text = "Transform Editor";
		this.mTransform.Visible = false;
		// 
		// mVertexEditor
		// 
		this.mVertexEditor.Index = 10;
		this.mVertexEditor.Text = "Vertex Editor";
		// 
		// menuItem25
		// 
		this.menuItem25.Index = 3;
		this.menuItem25.Text = "-";
		// 
		// mSaveModel
		// 
		this.mSaveModel.Index = 2;
		this.mSaveModel.Text = "SaveModel";
		// 
		// mCompleteModel
		// 
		this.mCompleteModel.Index = 1;
		this.mCompleteModel.Text = "Complete Model";
		// 
		// SplineRegions
		// 
		this.SplineRegions.Index = 6;
		this.SplineRegions.Text = "Vertex Click Model";
		// 
		// mModelRectangle
		// 
		this.mModelRectangle.Index = 5;
		this.mModelRectangle.Text = "Full Image Model";
		// 
		// mCornerMarking
		// 
		this.mCornerMarking.Index = 4;
		this.mCornerMarking.Text = "Corner Marking";
		// 
		// mSplineRoundEdges
		// 
		this.mSplineRoundEdges.Index = 13;
		this.mSplineRoundEdges.Text = "Vertex Click Blue Splines";
		// 
		// mAbout
		// 
		this.mAbout.Index = 0;
		this.mAbout.Text = "&About Ralvetro ImageAnalyzer";
		// 		
		// rtbWebTemp
		// 
		this.rtbWebTemp.Location = new System.Drawing.Point(16, 200);
		this.rtbWebTemp.Name = "rtbWebTemp";
		this.rtbWebTemp.Size = new System.Drawing.Size(216, 232);
		this.rtbWebTemp.TabIndex = 5;
		this.rtbWebTemp.Text = "\n<html>\n<head >\n<title>[picName]</title>\n<meta http-equiv=\"Content-Type\" content=\"text/html; charset=iso-8859-1\">\n</head>\n\n<body bgcolor=\"#FFFFFF\" link=\"#FFFFFF\" vlink=\"#66CC00\">\n\n<div style=\"position:absolute; left:-0px; top:0px\">\n<img src=\"[picFile]\" alt=\"[picFile]\"></img>\n</div>\n<center>\n</center>\n</body>\n</html>";
		this.rtbWebTemp.Visible = false;
		// 
		// mHelp
		// 
		this.mHelp.Index = 14;
		this.mHelp.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
																			  this.mAbout,
																			  this.mHelpWeb});
		this.mHelp.Text = "&Help";
		// 
		// mHelpWeb
		// 
		this.mHelpWeb.Index = 1;
		this.mHelpWeb.Shortcut = System.Windows.Forms.Shortcut.F1;
		this.mHelpWeb.Text = "&Help on the Web";
		// 
		// rtbWeb
		// 
		this.rtbWeb.Location = new System.Drawing.Point(16, 160);
		this.rtbWeb.Name = "rtbWeb";
		this.rtbWeb.Size = new System.Drawing.Size(216, 32);
		this.rtbWeb.TabIndex = 4;
		this.rtbWeb.Text = "";
		this.rtbWeb.Visible = false;
		// 
		// rtbModelBlackboard
		// 
		this.rtbModelBlackboard.Font = new System.Drawing.Font("Courier New", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
		this.rtbModelBlackboard.Location = new System.Drawing.Point(16, 64);
		this.rtbModelBlackboard.Name = "rtbModelBlackboard";
		this.rtbModelBlackboard.Size = new System.Drawing.Size(216, 88);
		this.rtbModelBlackboard.TabIndex = 3;
		this.rtbModelBlackboard.Text = "";
		this.rtbModelBlackboard.Visible = false;
		// 
		// RayCastDraw
		// 
		this.RayCastDraw.Index = 16;
		this.RayCastDraw.Text = "Ray Cast Click Draw";
		// 
		// menuItem20
		// 
		this.menuItem20.Index = 15;
		this.menuItem20.Text = "-";
		// 
		// mSplineHardEdges
		// 
		this.mSplineHardEdges.Index = 14;
		this.mSplineHardEdges.Text = "Vertex Click Red Points";
		// 
		// menuItem19
		// 
		this.menuItem19.Index = 19;
		this.menuItem19.Text = "-";
		// 
		// RayCastSettings
		// 
		this.RayCastSettings.Index = 18;
		this.RayCastSettings.Text = "Ray Cast Settings";
		// 
		// menuItem10
		// 
		this.menuItem10.Index = 17;
		this.menuItem10.Text = "-";
		// 
		// mNewModel
		// 
		this.mNewModel.Index = 0;
		this.mNewModel.Text = "New Model";
		// 
		// mDarkGradient
		// 
		this.mDarkGradient.Index = 7;
		this.mDarkGradient.Text = "Dark Gradient";
		// 
		// mLightGradient
		// 
		this.mLightGradient.Index = 6;
		this.mLightGradient.Text = "Light Gradient";
		// 
		// mWhiteMask
		// 
		this.mWhiteMask.Index = 5;
		this.mWhiteMask.Text = "White Mask";
		// 
		// mBrighten
		// 
		this.mBrighten.Index = 10;
		this.mBrighten.Text = "Brighten";
		// 
		// mWaterColor
		// 
		this.mWaterColor.Index = 9;
		this.mWaterColor.Text = "Watercolor";
		// 
		// mStencil
		// 
		this.mStencil.Index = 8;
		this.mStencil.Text = "Stencil";
		// 
		// mBurn
		// 
		this.mBurn.Index = 1;
		this.mBurn.Text = "Burn";
		// 
		// mPsychedelic
		// 
		this.mPsychedelic.Index = 0;
		this.mPsychedelic.Text = "Psychedelic";
		// 
		// mBrush
		// 
		this.mBrush.Index = 12;
		this.mBrush.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
																			   this.mPsychedelic,
																			   this.mBurn,
																			   this.mGunshot,
																			   this.mLighten,
																			   this.mMask,
																			   this.mWhiteMask,
																			   this.mLightGradient,
																			   this.mDarkGradient,
																			   this.mStencil,
																			   this.mWaterColor,
																			   this.mBrighten,
																			   this.mBrightenRed,
																			   this.mBrightenGreen,
																			   this.mBrightenBlue,
																			   this.mDarken,
																			   this.mNoise,
																			   this.mNoiseGreen,
																			   this.mNoiseBlue,
																			   this.mHalo,
																			   this.mFlood,
																			   this.mBleed,
																			   this.mQuantizeBrush,
																			   this.mClone});
		this.mBrush.Text = "Brush";
		// 
		// mGunshot
		// 
		this.mGunshot.Index = 2;
		this.mGunshot.Text = "Gunshot";
		// 
		// mLighten
		// 
		this.mLighten.Index = 3;
		this.mLighten.Text = "Lighten";
		// 
		// mMask
		// 
		this.mMask.Index = 4;
		this.mMask.Text = "Black Mask";
		// 
		// mBrightenRed
		// 
		this.mBrightenRed.Index = 11;
		this.mBrightenRed.Text = "Brighten Red";
		// 
		// mBrightenGreen
		// 
		this.mBrightenGreen.Index = 12;
		this.mBrightenGreen.Text = "Brighten Green";
		// 
		// mBrightenBlue
		// 
		this.mBrightenBlue.Index = 13;
		this.mBrightenBlue.Text = "Brighten Blue";
		// 
		// mDarken
		// 
		this.mDarken.Index = 14;
		this.mDarken.Text = "Darken";
		// 
		// mNoise
		// 
		this.mNoise.Index = 15;
		this.mNoise.Text = "Noise Red";
		// 
		// mNoiseGreen
		// 
		this.mNoiseGreen.Index = 16;
		this.mNoiseGreen.Text = "Noise Green";
		// 
		// mNoiseBlue
		// 
		this.mNoiseBlue.Index = 17;
		this.mNoiseBlue.Text = "Noise Blue";
		// 
		// mHalo
		// 
		this.mHalo.Index = 18;
		this.mHalo.Text = "Halo";
		// 
		// mFlood
		// 
		this.mFlood.Index = 19;
		this.mFlood.Text = "Flood";
		// 
		// mBleed
		// 
		this.mBleed.Index = 20;
		this.mBleed.Text = "Bleed";
		// 
		// mQuantizeBrush
		// 
		this.mQuantizeBrush.Index = 21;
		this.mQuantizeBrush.Text = "Quantize";
		// 
		// mClone
		// 
		this.mClone.Index = 22;
		this.mClone.Text = "Clone";
		// 
		// mModel
		// 
		this.mModel.Index = 13;
		this.mModel.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
																			   this.mNewModel,
																			   this.mCompleteModel,
																			   this.mSaveModel,
																			   this.menuItem25,
																			   this.mCornerMarking,
																			   this.mModelRectangle,
																			   this.SplineRegions,
																			   this.mVertexSurface,
																			   this.mRayCastModel,
																			   this.menuItem30,
																			   this.mVertexEditor,
																			   this.mTransform,
																			   this.mRemoveClickedColor,
																			   this.mSplineRoundEdges,
																			   this.mSplineHardEdges,
																			   this.menuItem20,
																			   this.RayCastDraw,
																			   this.menuItem10,
																			   this.RayCastSettings,
																			   this.menuItem19});
		this.mModel.Text = "Model";
		// 
		// mInverse
		// 
		this.mInverse.Index = 17;
		this.mInverse.Text = "Invert";
		// 
		// mAssociateBMP
		// 
		this.mAssociateBMP.Index = 15;
		this.mAssociateBMP.Text = "Associate .BMP File Type";
		// 
		// mAssociatePNG
		// 
		this.mAssociatePNG.Index = 16;
		this.mAssociatePNG.Text = "Associate .PNG File Type";
		// 
		// mAssociateJPG
		// 
		this.mAssociateJPG.Index = 17;
		this.mAssociateJPG.Text = "Associate .JPG File Type";
		// 
		// menuItem44
		// 
		this.menuItem44.Index = 12;
		this.menuItem44.Text = "-";
		// 
		// mRename
		// 
		this.mRename.Index = 13;
		this.mRename.Shortcut = System.Windows.Forms.Shortcut.CtrlN;
		this.mRename.Text = "Rename";
		// 
		// menuItem33
		// 
		this.menuItem33.Index = 14;
		this.menuItem33.Text = "-";
		// 
		// mPrintPreview
		// 
		this.mPrintPreview.Index = 21;
		this.mPrintPreview.Text = "Print Previe&w...";
		// 
		// mPrint
		// 
		this.mPrint.Index = 22;
		this.mPrint.Shortcut = System.Windows.Forms.Shortcut.CtrlP;
		this.mPrint.Text = "&Print...";
		// 
		// menuItem47
		// 
		this.menuItem47.Index = 23;
		this.menuItem47.Text = "-";
		// 
		// mAssociateGIF
		// 
		this.mAssociateGIF.Index = 18;
		this.mAssociateGIF.Text = "Associate .GIF File Type";
		// 
		// menuItem17
		// 
		this.menuItem17.Index = 19;
		this.menuItem17.Text = "-";
		// 
		// mPageSetup
		// 
		this.mPageSetup.Index = 20;
		this.mPageSetup.Text = "Page Se&tup...";
		// 
		// mSearchFolder
		// 
		this.mSearchFolder.Index = 11;
		this.mSearchFolder.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftF;
		this.mSearchFolder.Text = "&Find In Folder";
		// 
		// mClose
		// 
		this.mClose.Index = 2;
		this.mClose.Text = "&Close";
		// 
		// mRevert
		// 
		this.mRevert.Index = 3;
		this.mRevert.Shortcut = System.Windows.Forms.Shortcut.CtrlR;
		this.mRevert.Text = "Revert";
		// 
		// menuItem21
		// 
		this.menuItem21.Index = 4;
		this.menuItem21.Text = "-";
		// 
		// menuItem1
		// 
		this.menuItem1.Index = 0;
		this.menuItem1.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
																				  this.mNew,
																				  this.mOpen,
																				  this.mClose,
																				  this.mRevert,
																				  this.menuItem21,
																				  this.mSave,
																				  this.mSaveAs,
																				  this.mSaveWeb,
																				  this.menuItem41,
																				  this.mSelectFolder,
																				  this.mOpenCurrentFolder,
																				  this.mSearchFolder,
																				  this.menuItem44,
																				  this.mRename,
																				  this.menuItem33,
																				  this.mAssociateBMP,
																				  this.mAssociatePNG,
																				  this.mAssociateJPG,
																				  this.mAssociateGIF,
																				  this.menuItem17,
																				  this.mPageSetup,
																				  this.mPrintPreview,
																				  this.mPrint,
																				  this.menuItem47,
																				  this.mSendTo,
																				  this.mProperties,
																				  this.menuItem13,
																				  this.mExit});
		this.menuItem1.Text = "&File";
		// 
		// mNew
		// 
		this.mNew.Index = 0;
		this.mNew.Shortcut = System.Windows.Forms.Shortcut.CtrlN;
		this.mNew.Text = "&New";
		// 
		// mOpen
		// 
		this.mOpen.Index = 1;
		this.mOpen.Shortcut = System.Windows.Forms.Shortcut.CtrlO;
		this.mOpen.Text = "Open";
		// 
		// mSave
		// 
		this.mSave.Index = 5;
		this.mSave.Shortcut = System.Windows.Forms.Shortcut.CtrlS;
		this.mSave.Text = "Save";
		// 
		// mSaveAs
		// 
		this.mSaveAs.Index = 6;
		this.mSaveAs.Text = "Save &As";
		// 
		// mSaveWeb
		// 
		this.mSaveWeb.Index = 7;
		this.mSaveWeb.Shortcut = System.Windows.Forms.Shortcut.CtrlW;
		this.mSaveWeb.Text = "Save as Web Pa&ge";
		// 
		// menuItem41
		// 
		this.menuItem41.Index = 8;
		this.menuItem41.Text = "-";
		// 
		// mSelectFolder
		// 
		this.mSelectFolder.Index = 9;
		this.mSelectFolder.Text = "Se&lect Folder";
		// 
		// mOpenCurrentFolder
		// 
		this.mOpenCurrentFolder.Index = 10;
		this.mOpenCurrentFolder.Shortcut = System.Windows.Forms.Shortcut.CtrlE;
		this.mOpenCurrentFolder.Text = "&Explore Folder";
		// 
		// mSendTo
		// 
		this.mSendTo.Index = 24;
		this.mSendTo.Text = "Sen&d To...";
		// 
		// mProperties
		// 
		this.mProperties.Index = 25;
		this.mProperties.Text = "Propert&ies...";
		// 
		// menuItem13
		// 
		this.menuItem13.Index = 26;
		this.menuItem13.Text = "-";
		// 
		// mExit
		// 
		this.mExit.Index = 27;
		this.mExit.Shortcut = System.Windows.Forms.Shortcut.CtrlQ;
		this.mExit.Text = "E&xit";
		// 
		// mZoomOut
		// 
		this.mZoomOut.Index = 5;
		this.mZoomOut.Shortcut = System.Windows.Forms.Shortcut.CtrlDel;
		this.mZoomOut.Text = "ZoomOut";
		// 
		// menuItem28
		// 
		this.menuItem28.Index = 6;
		this.menuItem28.Text = "-";
		// 
		// mShowBlackboard
		// 
		this.mShowBlackboard.Index = 7;
		this.mShowBlackboard.Shortcut = System.Windows.Forms.Shortcut.Alt1;
		this.mShowBlackboard.Text = "Show Model Blackboard";
		// 
		// mZoomOriginal
		// 
		this.mZoomOriginal.Index = 2;
		this.mZoomOriginal.Shortcut = System.Windows.Forms.Shortcut.F3;
		this.mZoomOriginal.Text = "Zoom To Original Size";
		// 
		// menuItem29
		// 
		this.menuItem29.Index = 3;
		this.menuItem29.Text = "-";
		// 
		// mZoomIn
		// 
		this.mZoomIn.Index = 4;
		this.mZoomIn.Shortcut = System.Windows.Forms.Shortcut.CtrlIns;
		this.mZoomIn.Text = "ZoomIn";
		// 
		// mMode
		// 
		this.mMode.Index = 3;
		this.mMode.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
																			  this.mBinary,
																			  this.mGrayScale,
																			  this.menuItem40,
																			  this.mTransparent,
																			  this.mTransparentGIF,
																			  this.menuItem35,
																			  this.mQuantizeGIF,
																			  this.mQuantizePNG,
																			  this.mQuantize,
																			  this.menuItem43,
																			  this.mQuantizeHalfSize,
																			  this.mQuantizeOneThirdSize,
																			  this.mQuantizeQuarterSize,
																			  this.menuItem31});
		this.mMode.Text = "Mode";
		// 
		// mBinary
		// 
		this.mBinary.Index = 0;
		this.mBinary.Text = "Black and White";
		// 
		// mGrayScale
		// 
		this.mGrayScale.Index = 1;
		this.mGrayScale.Text = "GrayScale";
		// 
		// menuItem40
		// 
		this.menuItem40.Index = 2;
		this.menuItem40.Text = "-";
		// 
		// mTransparent
		// 
		this.mTransparent.Index = 3;
		this.mTransparent.Text = "Make Last Click Color Transparent";
		// 
		// mTransparentGIF
		// 
		this.mTransparentGIF.Index = 4;
		this.mTransparentGIF.Text = "Quantize 8 Bit Transparent GIF";
		// 
		// menuItem35
		// 
		this.menuItem35.Index = 5;
		this.menuItem35.Text = "-";
		// 
		// mQuantizeGIF
		// 
		this.mQuantizeGIF.Index = 6;
		this.mQuantizeGIF.Text = "Quantize 8 Bit GIF";
		// 
		// mQuantizePNG
		// 
		this.mQuantizePNG.Index = 7;
		this.mQuantizePNG.Text = "Quantize 8 Bit PNG";
		// 
		// mQuantize
		// 
		this.mQuantize.Index = 8;
		this.mQuantize.Text = "Quantize 8 Bit JPEG";
		// 
		// menuItem43
		// 
		this.menuItem43.Index = 9;
		this.menuItem43.Text = "-";
		// 
		// mQuantizeHalfSize
		// 
		this.mQuantizeHalfSize.Index = 10;
		this.mQuantizeHalfSize.Text = "Quantize 8 Bit Half Size JPEG";
		// 
		// mQuantizeOneThirdSize
		// 
		this.mQuantizeOneThirdSize.Index = 11;
		this.mQuantizeOneThirdSize.Text = "Quantize 8 Bit One Third Size JPEG";
		// 
		// mQuantizeQuarterSize
		// 
		this.mQuantizeQuarterSize.Index = 12;
		this.mQuantizeQuarterSize.Text = "Quantize 8 Bit Quarter Size JPEG";
		// 
		// menuItem31
		// 
		this.menuItem31.Index = 13;
		this.menuItem31.Text = "-";
		// 
		// mHideBlackboard
		// 
		this.mHideBlackboard.Index = 8;
		this.mHideBlackboard.Shortcut = System.Windows.Forms.Shortcut.Alt2;
		this.mHideBlackboard.Text = "Hide Model Blackboard";
		// 
		// menuItem27
		// 
		this.menuItem27.Index = 9;
		this.menuItem27.Text = "-";
		// 
		// mFullScreenBlackboard
		// 
		this.mFullScreenBlackboard.Index = 10;
		this.mFullScreenBlackboard.Shortcut = System.Windows.Forms.Shortcut.F1;
		this.mFullScreenBlackboard.Text = "FullScreen BlackBoard";
		// 
		// mZoomToFitWidth
		// 
		this.mZoomToFitWidth.Index = 1;
		this.mZoomToFitWidth.Shortcut = System.Windows.Forms.Shortcut.F1;
		this.mZoomToFitWidth.Text = "Zoom To Fit Width";
		// 
		// menuItem5
		// 
		this.menuItem5.Index = 1;
		this.menuItem5.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
																				  this.mUndo,
																				  this.menuItem48,
																				  this.mCut,
																				  this.mCopy,
																				  this.mPaste,
																				  this.menuItem37});
		this.menuItem5.Text = "&Edit";
		// 
		// mUndo
		// 
		this.mUndo.Index = 0;
		this.mUndo.Shortcut = System.Windows.Forms.Shortcut.CtrlZ;
		this.mUndo.Text = "&Undo";
		// 
		// menuItem48
		// 
		this.menuItem48.Index = 1;
		this.menuItem48.Text = "-";
		// 
		// mCut
		// 
		this.mCut.Index = 2;
		this.mCut.Shortcut = System.Windows.Forms.Shortcut.CtrlX;
		this.mCut.Text = "Cu&t";
		// 
		// mCopy
		// 
		this.mCopy.Index = 3;
		this.mCopy.Shortcut = System.Windows.Forms.Shortcut.CtrlC;
		this.mCopy.Text = "Copy";
		// 
		// mPaste
		// 
		this.mPaste.Index = 4;
		this.mPaste.Shortcut = System.Windows.Forms.Shortcut.CtrlV;
		this.mPaste.Text = "Paste";
		// 
		// menuItem37
		// 
		this.menuItem37.Index = 5;
		this.menuItem37.Text = "-";
		// 
		// View
		// 
		this.View.Index = 2;
		this.View.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
																			 this.mZoomToFitHeight,
																			 this.mZoomToFitWidth,
																			 this.mZoomOriginal,
																			 this.menuItem29,
																			 this.mZoomIn,
																			 this.mZoomOut,
																			 this.menuItem28,
																			 this.mShowBlackboard,
																			 this.mHideBlackboard,
																			 this.menuItem27,
																			 this.mFullScreenBlackboard});
		this.View.Text = "&View";
		// 
		// mZoomToFitHeight
		// 
		this.mZoomToFitHeight.Index = 0;
		this.mZoomToFitHeight.Shortcut = System.Windows.Forms.Shortcut.F2;
		this.mZoomToFitHeight.Text = "Zoom To Fit Height";
		// 
		// mPhotoPerfect
		// 
		this.mPhotoPerfect.Index = 0;
		this.mPhotoPerfect.Shortcut = System.Windows.Forms.Shortcut.F6;
		this.mPhotoPerfect.Text = "Photo Perfect";
		// 
		// Image
		// 
		this.Image.Index = 5;
		this.Image.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
																			  this.mPhotoPerfect,
																			  this.mOCR,
																			  this.mOCROmnipage,
																			  this.menuItem2,
																			  this.mBrightness,
																			  this.mBrightnessMinute,
																			  this.menuItem23,
																			  this.mContrast,
																			  this.mContrastMinute,
																			  this.menuItem16,
																			  this.mColor,
																			  this.mColorNudgeRed,
																			  this.mColorNudgeGreen,
																			  this.mColorNudgeBlue,
																			  this.menuItem24,
																			  this.mGamma,
																			  this.menuItem7,
																			  this.mInverse});
		this.Image.Text = "&Image";
		// 
		// mOCR
		// 
		this.mOCR.Index = 1;
		this.mOCR.Text = "OCR using GOCR";
		// 
		// mOCROmnipage
		// 
		this.mOCROmnipage.Index = 2;
		this.mOCROmnipage.Text = "OCR using Omnipage";
		// 
		// menuItem2
		// 
		this.menuItem2.Index = 3;
		this.menuItem2.Text = "-";
		// 
		// mBrightness
		// 
		this.mBrightness.Index = 4;
		this.mBrightness.Text = "Brightness";
		// 
		// mBrightnessMinute
		// 
		this.mBrightnessMinute.Index = 5;
		this.mBrightnessMinute.Shortcut = System.Windows.Forms.Shortcut.Ctrl1;
		this.mBrightnessMinute.Text = "Brighten Nudge";
		// 
		// menuItem23
		// 
		this.menuItem23.Index = 6;
		this.menuItem23.Text = "-";
		// 
		// mContrast
		// 
		this.mContrast.Index = 7;
		this.mContrast.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftC;
		this.mContrast.Text = "Contrast";
		// 
		// mContrastMinute
		// 
		this.mContrastMinute.Index = 8;
		this.mContrastMinute.Shortcut = System.Windows.Forms.Shortcut.Ctrl2;
		this.mContrastMinute.Text = "Contrast Nudge";
		// 
		// menuItem16
		// 
		this.menuItem16.Index = 9;
		this.menuItem16.Text = "-";
		// 
		// mColor
		// 
		this.mColor.Index = 10;
		this.mColor.Text = "Color";
		// 
		// mColorNudgeRed
		// 
		this.mColorNudgeRed.Index = 11;
		this.mColorNudgeRed.Shortcut = System.Windows.Forms.Shortcut.Ctrl3;
		this.mColorNudgeRed.Text = "Color Nudge Red";
		// 
		// mColorNudgeGreen
		// 
		this.mColorNudgeGreen.Index = 12;
		this.mColorNudgeGreen.Shortcut = System.Windows.Forms.Shortcut.Ctrl4;
		this.mColorNudgeGreen.Text = "Color Nudge Green";
		// 
		// mColorNudgeBlue
		// 
		this.mColorNudgeBlue.Index = 13;
		this.mColorNudgeBlue.Shortcut = System.Windows.Forms.Shortcut.Ctrl5;
		this.mColorNudgeBlue.Text = "Color Nudge Blue";
		// 
		// menuItem24
		// 
		this.menuItem24.Index = 14;
		this.menuItem24.Text = "-";
		// 
		// mGamma
		// 
		this.mGamma.Index = 15;
		this.mGamma.Text = "Gamma";
		// 
		// menuItem7
		// 
		this.menuItem7.Index = 16;
		this.menuItem7.Text = "-";
		// 
		// mTranslate
		// 
		this.mTranslate.Index = 19;
		this.mTranslate.Text = "Border 20 Pixels";
		// 
		// mScaleVerticalDown
		// 
		this.mScaleVerticalDown.Index = 15;
		this.mScaleVerticalDown.Text = "Shrink Vertical";
		// 
		// mScaleVertical
		// 
		this.mScaleVertical.Index = 14;
		this.mScaleVertical.Text = "Stretch Vertical";
		// 
		// menuItem38
		// 
		this.menuItem38.Index = 13;
		this.menuItem38.Text = "-";
		// 
		// mTranslate10
		// 
		this.mTranslate10.Index = 18;
		this.mTranslate10.Text = "Border 10 Pixels";
		// 
		// mTranslate4
		// 
		this.mTranslate4.Index = 17;
		this.mTranslate4.Text = "Border 4 Pixels";
		// 
		// menuItem39
		// 
		this.menuItem39.Index = 16;
		this.menuItem39.Text = "-";
		// 
		// mScaleDown
		// 
		this.mScaleDown.Index = 12;
		this.mScaleDown.Text = "Shrink Horizontal";
		// 
		// mainMenu1
		// 
		this.mainMenu1.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
																				  this.menuItem1,
																				  this.menuItem5,
																				  this.View,
																				  this.mMode,
																				  this.mCanvas,
																				  this.Image,
																				  this.mLayer,
																				  this.mSelect,
																				  this.Filter,
																				  this.Enhance,
																				  this.mAnalyze,
																				  this.Synthesize,
																				  this.mBrush,
																				  this.mModel,
																				  this.mHelp});
		// 
		// mCanvas
		// 
		this.mCanvas.Index = 4;
		this.mCanvas.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
																				this.mCropToLast,
																				this.mCropandPlaceVertices,
																				this.menuItem32,
																				this.mResize,
																				this.menuItem9,
																				this.mFlipHorizontal,
																				this.mFlipVertical,
																				this.menuItem15,
																				this.mRotate,
																				this.mRotateCounter,
																				this.menuItem36,
																				this.mScale,
																				this.mScaleDown,
																				this.menuItem38,
																				this.mScaleVertical,
																				this.mScaleVerticalDown,
																				this.menuItem39,
																				this.mTranslate4,
																				this.mTranslate10,
																				this.mTranslate});
		this.mCanvas.Text = "Canvas";
		// 
		// mCropToLast
		// 
		this.mCropToLast.Index = 0;
		this.mCropToLast.Shortcut = System.Windows.Forms.Shortcut.F4;
		this.mCropToLast.Text = "Crop To Last Left and Right Click";
		// 
		// mCropandPlaceVertices
		// 
		this.mCropandPlaceVertices.Index = 1;
		this.mCropandPlaceVertices.Shortcut = System.Windows.Forms.Shortcut.F5;
		this.mCropandPlaceVertices.Text = "Crop and Place Vertices";
		// 
		// menuItem32
		// 
		this.menuItem32.Index = 2;
		this.menuItem32.Text = "-";
		// 
		// mResize
		// 
		this.mResize.Index = 3;
		this.mResize.Text = "Resize";
		// 
		// menuItem9
		// 
		this.menuItem9.Index = 4;
		this.menuItem9.Text = "-";
		// 
		// mFlipHorizontal
		// 
		this.mFlipHorizontal.Index = 5;
		this.mFlipHorizontal.Text = "Flip Horizontal";
		// 
		// mFlipVertical
		// 
		this.mFlipVertical.Index = 6;
		this.mFlipVertical.Text = "Flip Vertical";
		// 
		// menuItem15
		// 
		this.menuItem15.Index = 7;
		this.menuItem15.Text = "-";
		// 
		// mRotate
		// 
		this.mRotate.Index = 8;
		this.mRotate.Shortcut = System.Windows.Forms.Shortcut.AltF7;
		this.mRotate.Text = "Rotate Clockwise";
		// 
		// mRotateCounter
		// 
		this.mRotateCounter.Index = 9;
		this.mRotateCounter.Shortcut = System.Windows.Forms.Shortcut.AltF8;
		this.mRotateCounter.Text = "Rotate Counter Clockwise";
		// 
		// menuItem36
		// 
		this.menuItem36.Index = 10;
		this.menuItem36.Text = "-";
		// 
		// mScale
		// 
		this.mScale.Index = 11;
		this.mScale.Text = "Stretch Horizontal";
		// 
		// Palette
		// 
		this.Palette.BackColor = System.Drawing.Color.FromArgb(0, 0, 64);
		this.Palette.Location = new System.Drawing.Point(544, 112);
		this.Palette.Name = "Palette";
		this.Palette.Size = new System.Drawing.Size(144, 120);
		this.Palette.TabIndex = 6;
		this.Palette.TabStop = false;
		this.Palette.Visible = false;
		// 
		// ImageForm
		// 
		this.AllowDrop = true;
		this.BackColor = System.Drawing.Color.White;
		this.Controls.Add(this.Palette);
		this.Controls.Add(this.rtbWeb);
		this.Controls.Add(this.rtbModelBlackboard);
		this.Controls.Add(this.rtbWebTemp);
		this.Name = "ImageForm";
		this.Size = new System.Drawing.Size(872, 608);
		this.Load += new System.EventHandler(this.ImageForm_Load);
		this.DragEnter += new System.Windows.Forms.DragEventHandler(this.OnDragEnter);
		this.MouseUp += new System.Windows.Forms.MouseEventHandler(this.ImageLocationSet);
		this.Paint += new System.Windows.Forms.PaintEventHandler(this.ImageForm_Paint);
		this.DragLeave += new System.EventHandler(this.OnDragLeave);
		this.DragDrop += new System.Windows.Forms.DragEventHandler(this.OnDragDrop);
		this.DragOver += new System.Windows.Forms.DragEventHandler(this.OnDragOver);
		this.MouseMove += new System.Windows.Forms.MouseEventHandler(this.ImageLocationMove);
		this.MouseDown += new System.Windows.Forms.MouseEventHandler(this.ImageForm_MouseDown);
		this.ResumeLayout(false);

	}
}
}
