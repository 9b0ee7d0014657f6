/*
 * Sets up the form's docked toolbars: each toolbar gets its items, dock line, offset and bounds,
 * and each button gets a resource icon or image, tooltip and Activate handler.
 */
using System;
using System.Drawing;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using System.IO;
using System.Xml.Serialization;
using System.Runtime.Serialization.Formatters.Binary;
using TD.SandBar;
using System.Web.Mail;
using System.Web;
using System.Web.UI;
using System.Drawing.Imaging;
using System.Drawing.Drawing2D;
using System.Drawing.Text;
using System.Drawing.Printing;
using System.IO.Compression;



namespace Ralvetro {
	public partial class frmMain : System.Windows.Forms.Form
	{
		/// <summary>
		/// Resource keys are each item's name plus ".Icon" or ".Image", so renaming an item also
		/// needs its resource entry renamed.
		/// </summary>
		private void InitializeComponentPart4()
		{
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(frmMain));
			this.toolPublish.Size = new System.Drawing.Size(474, 43);
			this.toolPublish.TabIndex = 5;
			this.toolPublish.Text = "Publish";
			this.btnFileWeb.Icon = ((System.Drawing.Icon)(resources.GetObject("btnFileWeb.Icon")));
			this.btnFileWeb.IconSize = new System.Drawing.Size(32, 32);
			this.btnFileWeb.ToolTipText = "Web Page";
			this.btnFileWeb.Activate += new System.EventHandler(this.btnFileWeb_Activate);
			this.PublishForm.IconSize = new System.Drawing.Size(32, 32);
			this.PublishForm.Image = ((System.Drawing.Image)(resources.GetObject("PublishForm.Image")));
			this.PublishForm.ToolTipText = "ASP.NET Web Form";
			this.PublishForm.Activate += new System.EventHandler(this.KnifeTrowel_Activate);
			this.EmailAttach.Image = ((System.Drawing.Image)(resources.GetObject("EmailAttach.Image")));
			this.EmailAttach.ToolTipText = "Email Attachment";
			this.EmailAttach.Activate += new System.EventHandler(this.EmailAttach_Activate);
			this.PublishPDFSingleColumn.BeginGroup = true;
			this.PublishPDFSingleColumn.IconSize = new System.Drawing.Size(32, 32);
			this.PublishPDFSingleColumn.Image = ((System.Drawing.Image)(resources.GetObject("PublishPDFSingleColumn.Image")));
			this.PublishPDFSingleColumn.ToolTipText = "Single Column PDF";
			this.PublishPDFSingleColumn.Activate += new System.EventHandler(this.KnifeDiamond_Activate);
			this.PublishRTF.Image = ((System.Drawing.Image)(resources.GetObject("PublishRTF.Image")));
			this.PublishRTF.ToolTipText = "Rich Text File";
			this.PublishRTF.Activate += new System.EventHandler(this.PublishRTF_Activate);
			this.PDFFromView.Image = ((System.Drawing.Image)(resources.GetObject("PDFFromView.Image")));
			this.PDFFromView.ToolTipText = "PDF From View";
			this.PDFFromView.Activate += new System.EventHandler(this.PDFFromView_Activate);
			this.Wallpaper.Icon = ((System.Drawing.Icon)(resources.GetObject("Wallpaper.Icon")));
			this.Wallpaper.IconSize = new System.Drawing.Size(32, 32);
			this.Wallpaper.ToolTipText = "Wallpaper";
			this.Wallpaper.Activate += new System.EventHandler(this.Wallpaper_Activate);
			this.PDFFromFile.BeginGroup = true;
			this.PDFFromFile.Image = ((System.Drawing.Image)(resources.GetObject("PDFFromFile.Image")));
			this.PDFFromFile.ToolTipText = "PDF From File";
			this.PDFFromFile.Activate += new System.EventHandler(this.PDFFromFile_Activate);
			this.PDFSplice.Image = ((System.Drawing.Image)(resources.GetObject("PDFSplice.Image")));
			this.PDFSplice.ToolTipText = "PDF Splice";
			this.PDFSplice.Activate += new System.EventHandler(this.PDFSplice_Activate);
			this.PDFSplit.Image = ((System.Drawing.Image)(resources.GetObject("PDFSplit.Image")));
			this.PDFSplit.ToolTipText = "PDF Split";
			this.PDFSplit.Activate += new System.EventHandler(this.PDFSplit_Activate);
			this.PublishSWF.BeginGroup = true;
			this.PublishSWF.Image = ((System.Drawing.Image)(resources.GetObject("PublishSWF.Image")));
			this.PublishSWF.ToolTipText = "Flash SWF Slideshow";
			this.PublishSWF.Activate += new System.EventHandler(this.PublishSWF_Activate);
			this.toolSelections.DockLine = 1;
			this.toolSelections.DockOffset = 3;
			this.toolSelections.Guid = new System.Guid("163b5cec-22c9-491f-9d3c-c3d623ed37af");
			this.toolSelections.Items.AddRange(new TD.SandBar.ToolbarItemBase[] {
																					this.Selector});
			this.toolSelections.Location = new System.Drawing.Point(803, 25);
			this.toolSelections.Name = "toolSelections";
			this.toolSelections.Size = new System.Drawing.Size(63, 43);
			this.toolSelections.TabIndex = 3;
			this.toolSelections.Text = "Selection";
			this.Selector.BeginGroup = true;
			this.Selector.Icon = ((System.Drawing.Icon)(resources.GetObject("Selector.Icon")));
			this.Selector.IconSize = new System.Drawing.Size(32, 32);
			this.Selector.ToolTipText = "Marquee";
			this.Selector.Activate += new System.EventHandler(this.Selector_Activate);
			this.toolRays.DockLine = 2;
			this.toolRays.Guid = new System.Guid("24ba3554-e9ce-4447-ae0a-97cb2df1ceb2");
			this.toolRays.Items.AddRange(new TD.SandBar.ToolbarItemBase[] {
																			  this.WidthMinus1,
																			  this.WidthPlus1,
																			  this.WidthMinus10,
																			  this.WidthPlus10});
			this.toolRays.Location = new System.Drawing.Point(947, 68);
			this.toolRays.Name = "toolRays";
			this.toolRays.Size = new System.Drawing.Size(180, 42);
			this.toolRays.TabIndex = 6;
			this.toolRays.Text = "Tool Width";
			this.WidthMinus1.Icon = ((System.Drawing.Icon)(resources.GetObject("WidthMinus1.Icon")));
			this.WidthMinus1.IconSize = new System.Drawing.Size(32, 32);
			this.WidthMinus1.ToolTipText = "Shrink Width One Pixel";
			this.WidthMinus1.Activate += new System.EventHandler(this.WidthMinus1_Activate);
			this.WidthPlus1.Icon = ((System.Drawing.Icon)(resources.GetObject("WidthPlus1.Icon")));
			this.WidthPlus1.IconSize = new System.Drawing.Size(32, 32);
			this.WidthPlus1.ToolTipText = "Enlarge Width One Pixel";
			this.WidthPlus1.Activate += new System.EventHandler(this.WidthPlus1_Activate);
			this.WidthMinus10.Icon = ((System.Drawing.Icon)(resources.GetObject("WidthMinus10.Icon")));
			this.WidthMinus10.IconSize = new System.Drawing.Size(32, 32);
			this.WidthMinus10.ToolTipText = "Shrink Width Ten Pixels";
			this.WidthMinus10.Activate += new System.EventHandler(this.WidthMinus10_Activate);
			this.WidthPlus10.Icon = ((System.Drawing.Icon)(resources.GetObject("WidthPlus10.Icon")));
			this.WidthPlus10.IconSize = new System.Drawing.Size(32, 32);
			this.WidthPlus10.ToolTipText = "Enlarge Width Ten Pixels";
			this.WidthPlus10.Activate += new System.EventHandler(this.WidthPlus10_Activate);
			this.toolBrushes.ButtonClick += new TD.SandBar.ToolBar.ButtonClickEventHandler(this.toolBar2_ButtonClick);
			this.toolBrushes.DockLine = 2;
			this.toolBrushes.DockOffset = 1;
			this.toolBrushes.Guid = new System.Guid("989a7848-2c7d-4086-9f33-19f691e31623");
			this.toolBrushes.Items.AddRange(new TD.SandBar.ToolbarItemBase[] {
																				 this.Eraser2,
																				 this.Eraser1,
																				 this.Clay,
																				 this.Flat,
																				 this.Filbert,
																				 this.OvalWash,
																				 this.BlackMop,
																				 this.WhiteMop,
																				 this.SquareWash,
																				 this.Skywash});
			this.toolBrushes.Location = new System.Drawing.Point(1129, 68);
			this.toolBrushes.Name = "toolBrushes";
			this.toolBrushes.Size = new System.Drawing.Size(435, 42);
			this.toolBrushes.TabIndex = 2;
			this.toolBrushes.Text = "Fill Tools";
			this.Eraser2.Icon = ((System.Drawing.Icon)(resources.GetObject("Eraser2.Icon")));
			this.Eraser2.IconSize = new System.Drawing.Size(32, 32);
			this.Eraser2.ToolTipText = "Eraser Soft";
			this.Eraser2.Activate += new System.EventHandler(this.Eraser2_Activate);
			this.Eraser1.Icon = ((System.Drawing.Icon)(resources.GetObject("Eraser1.Icon")));
			this.Eraser1.IconSize = new System.Drawing.Size(32, 32);
			this.Eraser1.ToolTipText = "Eraser Hard";
			this.Eraser1.Activate += new System.EventHandler(this.Eraser1_Activate);
			this.Clay.BeginGroup = true;
			this.Clay.Icon = ((System.Drawing.Icon)(resources.GetObject("Clay.Icon")));
			this.Clay.IconSize = new System.Drawing.Size(32, 32);
			this.Clay.ToolTipText = "Clay";
			this.Clay.Activate += new System.EventHandler(this.Charcoal_Activate);
			this.Flat.BeginGroup = true;
			this.Flat.Icon = ((System.Drawing.Icon)(resources.GetObject("Flat.Icon")));
			this.Flat.IconSize = new System.Drawing.Size(32, 32);
			this.Flat.ToolTipText = "Flat Brush";
			this.Flat.Activate += new System.EventHandler(this.Brush6_Activate);
			this.Filbert.Icon = ((System.Drawing.Icon)(resources.GetObject("Filbert.Icon")));
			this.Filbert.IconSize = new System.Drawing.Size(32, 32);
			this.Filbert.ToolTipText = "Filbert Brush";
			this.Filbert.Activate += new System.EventHandler(this.BrushFilbert_Activate);
			this.OvalWash.Icon = ((System.Drawing.Icon)(resources.GetObject("OvalWash.Icon")));
			this.OvalWash.IconSize = new System.Drawing.Size(32, 32);
			this.OvalWash.ToolTipText = "Oval Wash Brush";
			this.OvalWash.Activate += new System.EventHandler(this.BrushRound_Activate);
			this.BlackMop.BeginGroup = true;
			this.BlackMop.Icon = ((System.Drawing.Icon)(resources.GetObject("BlackMop.Icon")));
			this.BlackMop.IconSize = new System.Drawing.Size(32, 32);
			this.BlackMop.ToolTipText = "Black Mop Brush";
			this.BlackMop.Activate += new System.EventHandler(this.Brush5_Activate);
			this.WhiteMop.Icon = ((System.Drawing.Icon)(resources.GetObject("WhiteMop.Icon")));
			this.WhiteMop.IconSize = new System.Drawing.Size(32, 32);
			this.WhiteMop.ToolTipText = "White Mop Brush";
			this.WhiteMop.Activate += new System.EventHandler(this.Brush4_Activate);
			this.SquareWash.Icon = ((System.Drawing.Icon)(resources.GetObject("SquareWash.Icon")));
			this.SquareWash.IconSize = new System.Drawing.Size(32, 32);
			this.SquareWash.ToolTipText = "Square Wash Brush";
			this.SquareWash.Activate += new System.EventHandler(this.Brush7_Activate);
			this.Skywash.Icon = ((System.Drawing.Icon)(resources.GetObject("Skywash.Icon")));
			this.Skywash.IconSize = new System.Drawing.Size(32, 32);
			this.Skywash.ToolTipText = "Sky Wash Brush";
			this.Skywash.Activate += new System.EventHandler(this.Brush8_Activate);
			this.toolPens.DockLine = 2;
			this.toolPens.DockOffset = 3;
			this.toolPens.Guid = new System.Guid("f7730437-3b2b-40e3-8961-d92351a5cc49");
			this.toolPens.Items.AddRange(new TD.SandBar.ToolbarItemBase[] {
																			  this.PencilBlack,
																			  this.PencilColored,
																			  this.ScriptLiner,
																			  this.Highliner,
																			  this.Round,
																			  this.PenTechnical,
																			  this.PenRollerball,
																			  this.PenDip});
			this.toolPens.Location = new System.Drawing.Point(2048, 68);
			this.toolPens.Name = "toolPens";
			this.toolPens.Size = new System.Drawing.Size(350, 42);
			this.toolPens.TabIndex = 4;
			this.toolPens.Text = "Line Tools";
			this.PencilBlack.BeginGroup = true;
			this.PencilBlack.Icon = ((System.Drawing.Icon)(resources.GetObject("PencilBlack.Icon")));
			this.PencilBlack.IconSize = new System.Drawing.Size(32, 32);
			this.PencilBlack.ToolTipText = "Pencil Black";
			this.PencilBlack.Activate += new System.EventHandler(this.PencilBlack_Activate);
			this.PencilColored.Icon = ((System.Drawing.Icon)(resources.GetObject("PencilColored.Icon")));
			this.PencilColored.IconSize = new System.Drawing.Size(32, 32);
			this.PencilColored.ToolTipText = "Pencil Colored";
			this.PencilColored.Activate += new System.EventHandler(this.PencilColored_Activate);
			this.ScriptLiner.BeginGroup = true;
			this.ScriptLiner.Icon = ((System.Drawing.Icon)(resources.GetObject("ScriptLiner.Icon")));
			this.ScriptLiner.IconSize = new System.Drawing.Size(32, 32);
			this.ScriptLiner.ToolTipText = "Script Liner Brush";
			this.ScriptLiner.Activate += new System.EventHandler(this.Brush1_Activate);
			this.Highliner.Icon = ((System.Drawing.Icon)(resources.GetObject("Highliner.Icon")));
			this.Highliner.IconSize = new System.Drawing.Size(32, 32);
			this.Highliner.ToolTipText = "Highliner Brush";
			this.Highliner.Activate += new System.EventHandler(this.Brush2_Activate);
			this.Round.Icon = ((System.Drawing.Icon)(resources.GetObject("Round.Icon")));
			this.Round.IconSize = new System.Drawing.Size(32, 32);
			this.Round.ToolTipText = "Round Brush";
			this.Round.Activate += new System.EventHandler(this.Brush3_Activate);
			this.PenTechnical.BeginGroup = true;
			this.PenTechnical.Icon = ((System.Drawing.Icon)(resources.GetObject("PenTechnical.Icon")));
			this.PenTechnical.IconSize = new System.Drawing.Size(32, 32);
			this.PenTechnical.ToolTipText = "Technical Pen";
			this.PenTechnical.Activate += new System.EventHandler(this.PenTechnical_Activate);
			this.PenRollerball.Icon = ((System.Drawing.Icon)(resources.GetObject("PenRollerball.Icon")));
			this.PenRollerball.IconSize = new System.Drawing.Size(32, 32);
			this.PenRollerball.ToolTipText = "Pen Rollerball";
			this.PenRollerball.Activate += new System.EventHandler(this.PenRollerball_Activate);
			this.PenDip.Icon = ((System.Drawing.Icon)(resources.GetObject("PenDip.Icon")));
			this.PenDip.IconSize = new System.Drawing.Size(32, 32);
			this.PenDip.ToolTipText = "Pen Dip";
			this.PenDip.Activate += new System.EventHandler(this.PenDip_Activate);
			this.toolMain.DockLine = 1;
			this.toolMain.Guid = new System.Guid("0cbeae34-3f5a-403b-acd3-4ed874cf938e");
			this.toolMain.Items.AddRange(new TD.SandBar.ToolbarItemBase[] {
																			  this.btnFileNew,
																			  this.btnFileOpen,
																			  this.btnFileSave,
																			  this.btnFilePrint});
			this.toolMain.Location = new System.Drawing.Point(2, 25);
			this.toolMain.Name = "toolMain";
			this.toolMain.Size = new System.Drawing.Size(180, 43);
			this.toolMain.TabIndex = 8;
			this.toolMain.Text = "File";
			this.btnFileNew.Icon = ((System.Drawing.Icon)(resources.GetObject("btnFileNew.Icon")));
			this.btnFileNew.IconSize = new System.Drawing.Size(32, 32);
			this.btnFileNew.ToolTipText = "New";
			this.btnFileNew.Activate += new System.EventHandler(this.btnFileNew_Activate);
			this.btnFileOpen.Icon = ((System.Drawing.Icon)(resources.GetObject("btnFileOpen.Icon")));
			this.btnFileOpen.IconSize = new System.Drawing.Size(32, 32);
			this.btnFileOpen.ToolTipText = "Open";
			this.btnFileOpen.Activate += new System.EventHandler(this.btnFileOpen_Activate);
			this.btnFileSave.Icon = ((System.Drawing.Icon)(resources.GetObject("btnFileSave.Icon")));
			this.btnFileSave.IconSize = new System.Drawing.Size(32, 32);
			this.btnFileSave.ToolTipText = "Save";
			this.btnFileSave.Activate += new System.EventHandler(this.File_Save_Activate);
			this.btnFilePrint.Icon = ((System.Drawing.Icon)(resources.GetObject("btnFilePrint.Icon")));
			this.btnFilePrint.IconSize = new System.Drawing.Size(32, 32);
			this.btnFilePrint.ToolTipText = "Print";
			this.btnFilePrint.Activate += new System.EventHandler(this.btnFilePrint_Activate);
			this.toolColor.DockLine = 1;
			this.toolColor.DockOffset = 2;
			this.toolColor.Guid = new System.Guid("5c0ac87a-e48e-496b-8789-7d9b15a09f5e");
			this.toolColor.Items.AddRange(new TD.SandBar.ToolbarItemBase[] {
																			   this.ColorWheel,
																			   this.ColorSelector,
																			   this.ShapeColorDropper});
			this.toolColor.Location = new System.Drawing.Point(660, 25);
			this.toolColor.Name = "toolColor";
			this.toolColor.Size = new System.Drawing.Size(141, 43);
			this.toolColor.TabIndex = 16;
			this.toolColor.Text = "Colors";
			this.ColorWheel.IconSize = new System.Drawing.Size(32, 32);
			this.ColorWheel.Image = ((System.Drawing.Image)(resources.GetObject("ColorWheel.Image")));
			this.ColorWheel.ToolTipText = "Wheel";
			this.ColorWheel.Activate += new System.EventHandler(this.ColorWheel_Activate);
			this.ShapeColorDropper.Icon = ((System.Drawing.Icon)(resources.GetObject("ShapeColorDropper.Icon")));
			this.ShapeColorDropper.IconSize = new System.Drawing.Size(32, 32);
			this.ShapeColorDropper.ToolTipText = "Dropper";
			this.ShapeColorDropper.Activate += new System.EventHandler(this.ShapeColorDropper_Activate);
			this.toolSelect.DockLine = 1;
			this.toolSelect.DockOffset = 10;
			this.toolSelect.Guid = new System.Guid("e038a78b-77e4-4d1d-835f-beaa55452009");
			this.toolSelect.Items.AddRange(new TD.SandBar.ToolbarItemBase[] {
																				this.ModelModify});
			this.toolSelect.Location = new System.Drawing.Point(1422, 25);
			this.toolSelect.Name = "toolSelect";
			this.toolSelect.Size = new System.Drawing.Size(63, 43);
			this.toolSelect.TabIndex = 15;
			this.toolSelect.Text = "Selection";
			this.ModelModify.Icon = ((System.Drawing.Icon)(resources.GetObject("ModelModify.Icon")));
			this.ModelModify.IconSize = new System.Drawing.Size(32, 32);
			this.ModelModify.ToolTipText = "Marquee";
			this.ModelModify.Activate += new System.EventHandler(this.ModelModify_Activate);
			this.toolPage.DockLine = 1;
			this.toolPage.DockOffset = 50;
			this.toolPage.Guid = new System.Guid("9891d0fd-e171-4dac-b57c-17d08ed7e7e6");
			this.toolPage.Items.AddRange(new TD.SandBar.ToolbarItemBase[] {
																			  this.DocumentProperties,
																			  this.ShapeLayout});
			this.toolPage.Location = new System.Drawing.Point(1487, 25);
			this.toolPage.Name = "toolPage";
			this.toolPage.Size = new System.Drawing.Size(109, 43);
			this.toolPage.TabIndex = 11;
			this.toolPage.Text = "Page";
			this.DocumentProperties.Icon = ((System.Drawing.Icon)(resources.GetObject("DocumentProperties.Icon")));
			this.DocumentProperties.IconSize = new System.Drawing.Size(32, 32);
			this.DocumentProperties.ToolTipText = "Size";
			this.DocumentProperties.Activate += new System.EventHandler(this.DocumentProperties_Activate);
			this.ShapeLayout.BeginGroup = true;
			this.ShapeLayout.Icon = ((System.Drawing.Icon)(resources.GetObject("ShapeLayout.Icon")));
			this.ShapeLayout.IconSize = new System.Drawing.Size(32, 32);
			this.ShapeLayout.ToolTipText = "Layout";
			this.ShapeLayout.Activate += new System.EventHandler(this.ShapeLayout_Activate);
			this.toolShapes.DockLine = 1;
			this.toolShapes.DockOffset = 250;
			this.toolShapes.Guid = new System.Guid("85e915bb-1945-45d7-bf0c-de04b565f82a");
			this.toolShapes.Items.AddRange(new TD.SandBar.ToolbarItemBase[] {
																				this.ModelShape,
																				this.ModelFlow,
																				this.ShapeIcon,
																				this.ShapeBlackHorizontal,
																				this.GradientBar,
																				this.Gradient,
																				this.ShapeResize,
																				this.ShapeRotate});
			this.toolShapes.Location = new System.Drawing.Point(2271, 25);
			this.toolShapes.Name = "toolShapes";
			this.toolShapes.Size = new System.Drawing.Size(343, 43);
			this.toolShapes.TabIndex = 12;
			this.toolShapes.Text = "Shapes";
			this.ModelShape.Icon = ((System.Drawing.Icon)(resources.GetObject("ModelShape.Icon")));
			this.ModelShape.IconSize = new System.Drawing.Size(32, 32);
			this.ModelShape.ToolTipText = "Draw Shapes";
			this.ModelShape.Activate += new System.EventHandler(this.ModelShape_Activate);
			this.ModelFlow.Icon = ((System.Drawing.Icon)(resources.GetObject("ModelFlow.Icon")));
			this.ModelFlow.IconSize = new System.Drawing.Size(32, 32);
			this.ModelFlow.ToolTipText = "Draw Flowchart";
			this.ModelFlow.Activate += new System.EventHandler(this.ModelFlow_Activate);
			this.ShapeIcon.BeginGroup = true;
			this.ShapeIcon.Icon = ((System.Drawing.Icon)(resources.GetObject("ShapeIcon.Icon")));
			this.ShapeIcon.IconSize = new System.Drawing.Size(32, 32);
			this.ShapeIcon.ToolTipText = "Picture";
			this.ShapeIcon.Activate += new System.EventHandler(this.ShapeIcon_Activate);
			this.ShapeBlackHorizontal.Icon = ((System.Drawing.Icon)(resources.GetObject("ShapeBlackHorizontal.Icon")));
			this.ShapeBlackHorizontal.IconSize = new System.Drawing.Size(32, 32);
			this.ShapeBlackHorizontal.ToolTipText = "Black Horizontal";
			this.ShapeBlackHorizontal.Activate += new System.EventHandler(this.ShapeBlackHorizontal_Activate);
			this.GradientBar.Icon = ((System.Drawing.Icon)(resources.GetObject("GradientBar.Icon")));
			this.GradientBar.IconSize = new System.Drawing.Size(32, 32);
			this.GradientBar.ToolTipText = "Gradient Bar";
			this.GradientBar.Activate += new System.EventHandler(this.GradientBar_Activate);
			this.Gradient.Icon = ((System.Drawing.Icon)(resources.GetObject("Gradient.Icon")));
			this.Gradient.IconSize = new System.Drawing.Size(32, 32);
			this.Gradient.ToolTipText = "Gradient Colors";
			this.Gradient.Activate += new System.EventHandler(this.Gradient_Activate);
			this.ShapeResize.Icon = ((System.Drawing.Icon)(resources.GetObject("ShapeResize.Icon")));
			this.ShapeResize.IconSize = new System.Drawing.Size(32, 32);
			this.ShapeResize.ToolTipText = "Resize to Dimensions";
			this.ShapeResize.Activate += new System.EventHandler(this.ShapeResize_Activate);
			this.ShapeRotate.Icon = ((System.Drawing.Icon)(resources.GetObject("ShapeRotate.Icon")));
			this.ShapeRotate.IconSize = new System.Drawing.Size(32, 32);
			this.ShapeRotate.Activate += new System.EventHandler(this.ShapeRotate_Activate);
			this.toolTables.DockLine = 1;
			this.toolTables.DockOffset = 300;
			this.toolTables.Guid = new System.Guid("23497803-4a28-437c-beb5-881267a7023e");
			this.toolTables.Items.AddRange(new TD.SandBar.ToolbarItemBase[] {
																				this.ModelTable,
																				this.ShapeClass});
			this.toolTables.Location = new System.Drawing.Point(2616, 25);
			this.toolTables.Name = "toolTables";
			this.toolTables.Size = new System.Drawing.Size(102, 43);
			this.toolTables.TabIndex = 14;
			this.toolTables.Text = "Tables";
			this.ModelTable.Icon = ((System.Drawing.Icon)(resources.GetObject("ModelTable.Icon")));
			this.ModelTable.IconSize = new System.Drawing.Size(32, 32);
			this.ModelTable.ToolTipText = "Draw Table";
			this.ModelTable.Activate += new System.EventHandler(this.ModelTable_Activate);
			this.ShapeClass.Icon = ((System.Drawing.Icon)(resources.GetObject("ShapeClass.Icon")));
			this.ShapeClass.IconSize = new System.Drawing.Size(32, 32);
			this.ShapeClass.ToolTipText = "Insert Table";
			this.ShapeClass.Activate += new System.EventHandler(this.ShapeClass_Activate);
			this.toolConnectors.DockLine = 2;
			this.toolConnectors.DockOffset = 5;
			this.toolConnectors.Guid = new System.Guid("3e74cfce-e9f5-4ee8-a0c6-cfb24017a3ec");
			this.toolConnectors.Items.AddRange(new TD.SandBar.ToolbarItemBase[] {
																					this.ModelConnector,
																					this.ModelRelations,
																					this.SegmentPolyline,
																					this.PolyLine,
																					this.Perpendicular,
																					this.Curved,
																					this.buttonConnectorText});
			this.toolConnectors.Location = new System.Drawing.Point(2400, 68);
			this.toolConnectors.Name = "toolConnectors";
			this.toolConnectors.Size = new System.Drawing.Size(304, 42);
			this.toolConnectors.TabIndex = 13;
			this.toolConnectors.Text = "Connectors";
			this.ModelConnector.Icon = ((System.Drawing.Icon)(resources.GetObject("ModelConnector.Icon")));
			this.ModelConnector.IconSize = new System.Drawing.Size(32, 32);
			this.ModelConnector.ToolTipText = "Draw Connectors";
			this.ModelConnector.Activate += new System.EventHandler(this.ModelConnector_Activate);
			this.ModelRelations.Icon = ((System.Drawing.Icon)(resources.GetObject("ModelRelations.Icon")));
			this.ModelRelations.IconSize = new System.Drawing.Size(32, 32);
			this.ModelRelations.ToolTipText = "Draw Table Relations";
			this.ModelRelations.Activate += new System.EventHandler(this.ModelRelations_Activate);
			this.SegmentPolyline.BeginGroup = true;
			this.SegmentPolyline.Icon = ((System.Drawing.Icon)(resources.GetObject("SegmentPolyline.Icon")));
			this.SegmentPolyline.IconSize = new System.Drawing.Size(32, 32);
			this.SegmentPolyline.ToolTipText = "Single Segment Polyline";
			this.SegmentPolyline.Activate += new System.EventHandler(this.SegmentPolyline_Activate);
			this.PolyLine.Icon = ((System.Drawing.Icon)(resources.GetObject("PolyLine.Icon")));
			this.PolyLine.IconSize = new System.Drawing.Size(32, 32);
			this.PolyLine.ToolTipText = "Multi Segment";
			this.PolyLine.Activate += new System.EventHandler(this.PolyLine_Activate);
			this.Perpendicular.Icon = ((System.Drawing.Icon)(resources.GetObject("Perpendicular.Icon")));
			this.Perpendicular.IconSize = new System.Drawing.Size(32, 32);
			this.Perpendicular.ToolTipText = "Perpendicular";
			this.Perpendicular.Activate += new System.EventHandler(this.Perpendicular_Activate);
			this.Curved.Icon = ((System.Drawing.Icon)(resources.GetObject("Curved.Icon")));
			this.Curved.IconSize = new System.Drawing.Size(32, 32);
			this.Curved.ToolTipText = "Curved";
			this.Curved.Activate += new System.EventHandler(this.Curved_Activate);
			this.buttonConnectorText.Image = ((System.Drawing.Image)(resources.GetObject("buttonConnectorText.Image")));
			this.buttonConnectorText.ToolTipText = "Connector Text";
			this.buttonConnectorText.Activate += new System.EventHandler(this.buttonConnectorText_Activate);
			this.toolEffects.DockLine = 1;
			this.toolEffects.DockOffset = 4;
			this.toolEffects.Guid = new System.Guid("fc1a1bcc-e8c6-4c7d-b224-dd1451670b8c");
			this.toolEffects.Items.AddRange(new TD.SandBar.ToolbarItemBase[] {
																				 this.RaysMinus1,
																				 this.RaysPlus1,
																				 this.RaysMinus10,
																				 this.RaysPlus10,
																				 this.Airbrush,
																				 this.AirSprayer,
																				 this.BrushFan,
																				 this.Bleed,
																				 this.Quantize,
																				 this.WhiteMask,
																				 this.BlackMask,
																				 this.Lighten,
																				 this.Darken});
			this.toolEffects.Location = new System.Drawing.Point(868, 25);
			this.toolEffects.Name = "toolEffects";
			this.toolEffects.Size = new System.Drawing.Size(552, 43);
			this.toolEffects.TabIndex = 9;
			this.toolEffects.Text = "Brush Effects";
			this.RaysMinus1.Icon = ((System.Drawing.Icon)(resources.GetObject("RaysMinus1.Icon")));
			this.RaysMinus1.IconSize = new System.Drawing.Size(32, 32);
			this.RaysMinus1.ToolTipText = "Decrease Rays By One";
			this.RaysMinus1.Activate += new System.EventHandler(this.RaysMinus1_Activate);
			this.RaysPlus1.Icon = ((System.Drawing.Icon)(resources.GetObject("RaysPlus1.Icon")));
			this.RaysPlus1.IconSize = new System.Drawing.Size(32, 32);
			this.RaysPlus1.ToolTipText = "Increase Rays By One";
			this.RaysPlus1.Activate += new System.EventHandler(this.RaysPlus1_Activate);
			this.RaysMinus10.Icon = ((System.Drawing.Icon)(resources.GetObject("RaysMinus10.Icon")));
			this.RaysMinus10.IconSize = new System.Drawing.Size(32, 32);
			this.RaysMinus10.ToolTipText = "Decrease Rays By Ten";
			this.RaysMinus10.Activate += new System.EventHandler(this.RaysMinus10_Activate);
			this.RaysPlus10.Icon = ((System.Drawing.Icon)(resources.GetObject("RaysPlus10.Icon")));
			this.RaysPlus10.IconSize = new System.Drawing.Size(32, 32);
			this.RaysPlus10.ToolTipText = "Increase Rays By Ten";
			this.RaysPlus10.Activate += new System.EventHandler(this.RaysPlus10_Activate);
			this.Airbrush.BeginGroup = true;
			this.Airbrush.Icon = ((System.Drawing.Icon)(resources.GetObject("Airbrush.Icon")));
			this.Airbrush.IconSize = new System.Drawing.Size(32, 32);
			this.Airbrush.ToolTipText = "Air Brush";
			this.Airbrush.Activate += new System.EventHandler(this.Airbrush_Activate);
			this.AirSprayer.Icon = ((System.Drawing.Icon)(resources.GetObject("AirSprayer.Icon")));
			this.AirSprayer.IconSize = new System.Drawing.Size(32, 32);
			this.AirSprayer.ToolTipText = "Air Sprayer";
			this.AirSprayer.Activate += new System.EventHandler(this.AirSprayer_Activate);
			this.BrushFan.BeginGroup = true;
			this.BrushFan.Icon = ((System.Drawing.Icon)(resources.GetObject("BrushFan.Icon")));
			this.BrushFan.IconSize = new System.Drawing.Size(32, 32);
			this.BrushFan.ToolTipText = "Fan Brush";
			this.BrushFan.Activate += new System.EventHandler(this.BrushFan_Activate);
			this.Bleed.Icon = ((System.Drawing.Icon)(resources.GetObject("Bleed.Icon")));
			this.Bleed.IconSize = new System.Drawing.Size(32, 32);
			this.Bleed.ToolTipText = "Smudge";
			this.Bleed.Activate += new System.EventHandler(this.Bleed_Activate);
			this.Quantize.Icon = ((System.Drawing.Icon)(resources.GetObject("Quantize.Icon")));
			this.Quantize.IconSize = new System.Drawing.Size(32, 32);
			this.Quantize.ToolTipText = "Quantize Painted Color";
			this.Quantize.Activate += new System.EventHandler(this.Quantize_Activate);
			this.WhiteMask.BeginGroup = true;
			this.WhiteMask.Icon = ((System.Drawing.Icon)(resources.GetObject("WhiteMask.Icon")));
			this.WhiteMask.IconSize = new System.Drawing.Size(32, 32);
			this.WhiteMask.ToolTipText = "Painted Color To White";
			this.WhiteMask.Activate += new System.EventHandler(this.WhiteMask_Activate);
			this.BlackMask.Icon = ((System.Drawing.Icon)(resources.GetObject("BlackMask.Icon")));
			this.BlackMask.IconSize = new System.Drawing.Size(32, 32);
			this.BlackMask.ToolTipText = "Painted Color To Black";
			this.BlackMask.Activate += new System.EventHandler(this.BlackMask_Activate);
			this.Lighten.Icon = ((System.Drawing.Icon)(resources.GetObject("Lighten.Icon")));
			this.Lighten.IconSize = new System.Drawing.Size(32, 32);
			this.Lighten.ToolTipText = "Highlight Edges";
			this.Lighten.Activate += new System.EventHandler(this.Lighten_Activate);
			this.Darken.Icon = ((System.Drawing.Icon)(resources.GetObject("Darken.Icon")));
			this.Darken.IconSize = new System.Drawing.Size(32, 32);
			this.Darken.ToolTipText = "Shadow Edges";
			this.Darken.Activate += new System.EventHandler(this.Darken_Activate);
			this.toolOutline.DockLine = 1;
			this.toolOutline.DockOffset = 90;
			this.toolOutline.Guid = new System.Guid("31e01bb4-3734-47ba-9bc3-4426b752ab0e");
			this.toolOutline.Items.AddRange(new TD.SandBar.ToolbarItemBase[] {
																				 this.toolSentenceOutline,
																				 this.toolTopicOutline,
																				 this.toolMindMap,
																				 this.toolBulletList,
																				 this.toolNumberedList,
																				 this.toolVariableList,
																				 this.toolBookmark});
			this.toolOutline.Location = new System.Drawing.Point(1598, 25);
			this.toolOutline.Name = "toolOutline";
			this.toolOutline.Size = new System.Drawing.Size(311, 43);
			this.toolOutline.TabIndex = 17;
			this.toolOutline.Text = "Outline";
			this.toolSentenceOutline.Icon = ((System.Drawing.Icon)(resources.GetObject("toolSentenceOutline.Icon")));
			this.toolSentenceOutline.IconSize = new System.Drawing.Size(32, 32);
			this.toolSentenceOutline.ToolTipText = "Sentence Outline";
			this.toolSentenceOutline.Activate += new System.EventHandler(this.toolSentenceOutline_Activate);
			this.toolTopicOutline.Image = ((System.Drawing.Image)(resources.GetObject("toolTopicOutline.Image")));
			this.toolTopicOutline.ToolTipText = "Topic Outline";
			this.toolTopicOutline.Activate += new System.EventHandler(this.toolTopicOutline_Activate);
			this.toolMindMap.Image = ((System.Drawing.Image)(resources.GetObject("toolMindMap.Image")));
			this.toolMindMap.ToolTipText = "Mind Map";
			this.toolMindMap.Activate += new System.EventHandler(this.toolMindMap_Activate);
			this.toolBulletList.BeginGroup = true;
			this.toolBulletList.Image = ((System.Drawing.Image)(resources.GetObject("toolBulletList.Image")));
			this.toolBulletList.ToolTipText = "Bullet List";
			this.toolBulletList.Activate += new System.EventHandler(this.toolBulletList_Activate);
			this.toolNumberedList.Image = ((System.Drawing.Image)(resources.GetObject("toolNumberedList.Image")));
			this.toolNumberedList.ToolTipText = "Numbered List";
			this.toolNumberedList.Activate += new System.EventHandler(this.toolNumberedList_Activate);
			this.toolVariableList.Image = ((System.Drawing.Image)(resources.GetObject("toolVariableList.Image")));
			this.toolVariableList.ToolTipText = "Variable List";
			this.toolVariableList.Activate += new System.EventHandler(this.toolVariableList_Activate);
			this.toolBookmark.BeginGroup = true;
			this.toolBookmark.Image = ((System.Drawing.Image)(resources.GetObject("toolBookmark.Image")));
			this.toolBookmark.ToolTipText = "Bookmark";
			this.toolBookmark.Activate += new System.EventHandler(this.toolBookmark_Activate);
			this.toolServer.DockLine = 2;
			this.toolServer.Guid = new System.Guid("099e67dc-e929-443f-b079-3e9fb4072940");
			this.toolServer.Items.AddRange(new TD.SandBar.ToolbarItemBase[] {
																				this.toolCopyURL,
																				this.toolBrowse,
																				this.toolBrowseForFolder,
																				this.toolBrowseFile,
																				this.toolStart,
																				this.toolStop});
			this.toolServer.Location = new System.Drawing.Point(2, 68);
			this.toolServer.Name = "toolServer";
			this.toolServer.Size = new System.Drawing.Size(258, 42);
			this.toolServer.TabIndex = 19;
			this.toolServer.Text = "Server";
			this.toolCopyURL.Image = ((System.Drawing.Image)(resources.GetObject("toolCopyURL.Image")));
			this.toolCopyURL.ToolTipText = "Copy URL";
			this.toolCopyURL.Activate += new System.EventHandler(this.toolCopyURL_Activate);
			this.toolBrowse.Image = ((System.Drawing.Image)(resources.GetObject("toolBrowse.Image")));
			this.toolBrowse.ToolTipText = "Browse";
			this.toolBrowse.Activate += new System.EventHandler(this.toolBrowse_Activate);
			this.toolBrowseForFolder.Image = ((System.Drawing.Image)(resources.GetObject("toolBrowseForFolder.Image")));
			this.toolBrowseForFolder.ToolTipText = "Browse For Folder";
			this.toolBrowseForFolder.Activate += new System.EventHandler(this.toolBrowseForFolder_Activate);
			this.toolBrowseFile.Image = ((System.Drawing.Image)(resources.GetObject("toolBrowseFile.Image")));
			this.toolBrowseFile.ToolTipText = "Browse For File";
			this.toolBrowseFile.Activate += new System.EventHandler(this.toolBrowseFile_Activate);
			this.toolStart.Image = ((System.Drawing.Image)(resources.GetObject("toolStart.Image")));
			this.toolStart.ToolTipText = "Start";
			this.toolStart.Activate += new System.EventHandler(this.toolStart_Activate);
			this.toolStop.Image = ((System.Drawing.Image)(resources.GetObject("toolStop.Image")));
			this.toolStop.ToolTipText = "Stop and Exit";
			this.toolStop.Activate += new System.EventHandler(this.toolStop_Activate);
			this.toolLanguage.DockLine = 2;
			this.toolLanguage.Guid = new System.Guid("fbb56777-3f42-4d42-b2c1-d893c548b63b");
			this.toolLanguage.Items.AddRange(new TD.SandBar.ToolbarItemBase[] {
																				  this.toolSyntaxHighlighting,
																				  this.toolcs,
																				  this.toolVB,
																				  this.toolVBS,
																				  this.toolSQL,
																				  this.toolXML,
																				  this.toolXSD,
																				  this.toolXSL,
																				  this.toolWSDL,
																				  this.typeDTD,
																				  this.typeHTM,
																				  this.typeASPX,
																				  this.typeJS,
																				  this.typeCSS,
																				  this.typeJSP,
																				  this.toolPY});
			this.toolLanguage.Location = new System.Drawing.Point(262, 68);
			this.toolLanguage.Name = "toolLanguage";
			this.toolLanguage.Size = new System.Drawing.Size(683, 42);
			this.toolLanguage.TabIndex = 18;
			this.toolLanguage.Text = "Language";
			this.toolSyntaxHighlighting.BeginGroup = true;
			this.toolSyntaxHighlighting.Image = ((System.Drawing.Image)(resources.GetObject("toolSyntaxHighlighting.Image")));
			this.toolSyntaxHighlighting.ToolTipText = "Syntax Highlighting";
			this.toolSyntaxHighlighting.Activate += new System.EventHandler(this.toolSyntaxHighlighting_Activate);
			this.toolcs.BeginGroup = true;
			this.toolcs.Image = ((System.Drawing.Image)(resources.GetObject("toolcs.Image")));
			this.toolcs.ToolTipText = "C# (CS)";
			this.toolcs.Activate += new System.EventHandler(this.toolcs_Activate);
			this.toolVB.Image = ((System.Drawing.Image)(resources.GetObject("toolVB.Image")));
			this.toolVB.ToolTipText = "Visual Basic (VB)";
			this.toolVB.Activate += new System.EventHandler(this.toolVB_Activate);
			this.toolVBS.Image = ((System.Drawing.Image)(resources.GetObject("toolVBS.Image")));
			this.toolVBS.ToolTipText = "VBScript (VBS)";
			this.toolVBS.Activate += new System.EventHandler(this.toolVBS_Activate);
			this.toolSQL.Image = ((System.Drawing.Image)(resources.GetObject("toolSQL.Image")));
			this.toolSQL.ToolTipText = "Structured Query Language (SQL)";
			this.toolSQL.Activate += new System.EventHandler(this.toolSQL_Activate);
			this.toolXML.BeginGroup = true;
			this.toolXML.Image = ((System.Drawing.Image)(resources.GetObject("toolXML.Image")));
			this.toolXML.ToolTipText = "Extensible Markup Language (XML)";
			this.toolXML.Activate += new System.EventHandler(this.toolXML_Activate);
			this.toolXSD.Image = ((System.Drawing.Image)(resources.GetObject("toolXSD.Image")));
			this.toolXSD.ToolTipText = "XSD";
			this.toolXSD.Activate += new System.EventHandler(this.toolXSD_Activate);
			this.toolXSL.Image = ((System.Drawing.Image)(resources.GetObject("toolXSL.Image")));
			this.toolXSL.ToolTipText = "Extensible Stylesheet Language (XSL)";
			this.toolXSL.Activate += new System.EventHandler(this.toolXSL_Activate);
			this.toolWSDL.Image = ((System.Drawing.Image)(resources.GetObject("toolWSDL.Image")));
			this.toolWSDL.ToolTipText = "Web Services Description Language (WSDL)";
			this.toolWSDL.Activate += new System.EventHandler(this.toolWSDL_Activate);
			this.typeDTD.Image = ((System.Drawing.Image)(resources.GetObject("typeDTD.Image")));
			this.typeDTD.ToolTipText = "Document Type Definition (DTD)";
			this.typeDTD.Activate += new System.EventHandler(this.typeDTD_Activate);
			this.typeHTM.BeginGroup = true;
			this.typeHTM.Image = ((System.Drawing.Image)(resources.GetObject("typeHTM.Image")));
			this.typeHTM.ToolTipText = "HyperText Markup Language (HTML)";
			this.typeHTM.Activate += new System.EventHandler(this.typeHTM_Activate);
			this.typeASPX.Image = ((System.Drawing.Image)(resources.GetObject("typeASPX.Image")));
			this.typeASPX.ToolTipText = "ASP.NET (ASPX)";
			this.typeASPX.Activate += new System.EventHandler(this.typeASPX_Activate);
			this.typeJS.Image = ((System.Drawing.Image)(resources.GetObject("typeJS.Image")));
			this.typeJS.ToolTipText = "JavaScript (JS)";
			this.typeJS.Activate += new System.EventHandler(this.typeJS_Activate);
		}
	}

}
