/*
 * Fills the remaining menus with items, captions, shortcuts and handlers, then docks the publish
 * toolbar.
 */
namespace Ralvetro {

	public partial class frmMain : System.Windows.Forms.Form {
		#region Windows Form Designer generated code

		private void InitializeComponentPart3() {
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(frmMain));
			TD.SandBar.ToolbarItemBase[] toolBarItems;
			((TD.SandBar.MenuItemBase)this.Filter_Menu).Items.AddRange(toolBarItems = new TD.SandBar.ToolbarItemBase[] {
																															this.Filter_Blur,
																															this.Filter_Smooth,
																															this.Filter_Sharpen,
																															this.Filter_Sharpen_Edges,
																															this.Filter_Jitter,
																															this.Filter_Sphere,
																															this.Filter_Grid,
																															this.Filter_Last_Filter,
																															this.Filter_Extract,
																															this.Filter_Gallery,
																															this.Filter_Liquify,
																															this.Filter_Pattern,
																															this.Filter_Colors,
																															this.Filter_Create,
																															this.Filter_Distort,
																															this.Filter_Stylize,
																															this.Filter_Texture,
																															this.Filter_Video});
			((TD.SandBar.ToolbarItemBase)this.Filter_Menu).Text = "&Filter";
			this.Filter_Blur.Shortcut = ((System.Windows.Forms.Shortcut)(System.Windows.Forms.Shortcut.CtrlU));
			((TD.SandBar.ToolbarItemBase)this.Filter_Blur).Text = "Bl&ur";
			((TD.SandBar.ButtonItemBase)this.Filter_Blur).Activate += new System.EventHandler(this.Filter_Blur_Activate);
			this.Filter_Smooth.Shortcut = ((System.Windows.Forms.Shortcut)(System.Windows.Forms.Shortcut.CtrlM));
			((TD.SandBar.ToolbarItemBase)this.Filter_Smooth).Text = "S&mooth";
			((TD.SandBar.ButtonItemBase)this.Filter_Smooth).Activate += new System.EventHandler(this.Filter_Smooth_Activate);
			this.Filter_Sharpen.Shortcut = ((System.Windows.Forms.Shortcut)(System.Windows.Forms.Shortcut.CtrlH));
			((TD.SandBar.ToolbarItemBase)this.Filter_Sharpen).Text = "S&harpen";
			((TD.SandBar.ButtonItemBase)this.Filter_Sharpen).Activate += new System.EventHandler(this.Filter_Sharpen_Activate);
			this.Filter_Sharpen_Edges.Shortcut = ((System.Windows.Forms.Shortcut)(System.Windows.Forms.Shortcut.CtrlE));
			((TD.SandBar.ToolbarItemBase)this.Filter_Sharpen_Edges).Text = "Sharpen &Edges";
			((TD.SandBar.ButtonItemBase)this.Filter_Sharpen_Edges).Activate += new System.EventHandler(this.Filter_Sharpen_Edges_Activate);
			((TD.SandBar.ToolbarItemBase)this.Filter_Jitter).BeginGroup = true;
			this.Filter_Jitter.Shortcut = ((System.Windows.Forms.Shortcut)(System.Windows.Forms.Shortcut.CtrlJ));
			((TD.SandBar.ToolbarItemBase)this.Filter_Jitter).Text = "&Jitter";
			((TD.SandBar.ButtonItemBase)this.Filter_Jitter).Activate += new System.EventHandler(this.Filter_Jitter_Activate);
			((TD.SandBar.ToolbarItemBase)this.Filter_Sphere).Text = "&Spherize";
			((TD.SandBar.ButtonItemBase)this.Filter_Sphere).Activate += new System.EventHandler(this.Filter_Sphere_Activate);
			((TD.SandBar.ToolbarItemBase)this.Filter_Grid).Text = "&Grid";
			((TD.SandBar.ButtonItemBase)this.Filter_Grid).Activate += new System.EventHandler(this.Filter_Grid_Activate);
			((TD.SandBar.ToolbarItemBase)this.Filter_Last_Filter).BeginGroup = true;
			((TD.SandBar.ToolbarItemBase)this.Filter_Last_Filter).Text = "Last Filter";
			((TD.SandBar.ToolbarItemBase)this.Filter_Last_Filter).Visible = false;
			((TD.SandBar.ToolbarItemBase)this.Filter_Extract).Text = "Extract";
			((TD.SandBar.ToolbarItemBase)this.Filter_Extract).Visible = false;
			((TD.SandBar.ToolbarItemBase)this.Filter_Gallery).Text = "Gallery";
			((TD.SandBar.ToolbarItemBase)this.Filter_Gallery).Visible = false;
			((TD.SandBar.ToolbarItemBase)this.Filter_Liquify).Text = "Liquify";
			((TD.SandBar.ToolbarItemBase)this.Filter_Liquify).Visible = false;
			((TD.SandBar.ToolbarItemBase)this.Filter_Pattern).Text = "Pattern";
			((TD.SandBar.ToolbarItemBase)this.Filter_Pattern).Visible = false;
			((TD.SandBar.ToolbarItemBase)this.Filter_Colors).Text = "Colors";
			((TD.SandBar.ToolbarItemBase)this.Filter_Colors).Visible = false;
			((TD.SandBar.ToolbarItemBase)this.Filter_Create).Text = "Create";
			((TD.SandBar.ToolbarItemBase)this.Filter_Create).Visible = false;
			((TD.SandBar.ToolbarItemBase)this.Filter_Distort).Text = "Distort";
			((TD.SandBar.ToolbarItemBase)this.Filter_Distort).Visible = false;
			((TD.SandBar.ToolbarItemBase)this.Filter_Stylize).Text = "Stylize";
			((TD.SandBar.ToolbarItemBase)this.Filter_Stylize).Visible = false;
			((TD.SandBar.ToolbarItemBase)this.Filter_Texture).Text = "Texture";
			((TD.SandBar.ToolbarItemBase)this.Filter_Texture).Visible = false;
			((TD.SandBar.ToolbarItemBase)this.Filter_Video).Text = "Video";
			((TD.SandBar.ToolbarItemBase)this.Filter_Video).Visible = false;
			((TD.SandBar.MenuItemBase)this.Select_Menu).Items.AddRange(toolBarItems = new TD.SandBar.ToolbarItemBase[] {
														   this.Select_Draw,
														   this.Select_All,
														   this.Select_Deselect,
														   this.Select_Inverse,
														   this.Select_Previous,
														   this.Select_Next,
														   this.Select_Similar,
														   this.Select_Number
													   });
			((TD.SandBar.ToolbarItemBase)this.Select_Menu).Text = "Se&lect";
			((TD.SandBar.ButtonItemBase)this.Select_Draw).Image = ((System.Drawing.Image)(resources.GetObject("Select_Draw.Image")));
			((TD.SandBar.ToolbarItemBase)this.Select_Draw).Text = "&Selection Marquee";
			((TD.SandBar.ButtonItemBase)this.Select_Draw).Activate += new System.EventHandler(this.SelectDraw_Activate);
			((TD.SandBar.ToolbarItemBase)this.Select_All).BeginGroup = true;
			((TD.SandBar.ToolbarItemBase)this.Select_All).Text = "&All";
			((TD.SandBar.ButtonItemBase)this.Select_All).Activate += new System.EventHandler(this.Select_All_Activate);
			((TD.SandBar.ToolbarItemBase)this.Select_Deselect).Text = "&Deselect";
			((TD.SandBar.ButtonItemBase)this.Select_Deselect).Activate += new System.EventHandler(this.Select_Deselect_Activate);
			((TD.SandBar.ToolbarItemBase)this.Select_Inverse).Text = "&Inverse";
			((TD.SandBar.ButtonItemBase)this.Select_Inverse).Activate += new System.EventHandler(this.Select_Inverse_Activate);
			this.Select_Previous.Shortcut = ((System.Windows.Forms.Shortcut)(System.Windows.Forms.Shortcut.AltF1));
			((TD.SandBar.ToolbarItemBase)this.Select_Previous).Text = "&Previous";
			((TD.SandBar.ButtonItemBase)this.Select_Previous).Activate += new System.EventHandler(this.Select_Next_Object_Below_Activate);
			this.Select_Next.Shortcut = ((System.Windows.Forms.Shortcut)(System.Windows.Forms.Shortcut.AltF2));
			((TD.SandBar.ToolbarItemBase)this.Select_Next).Text = "&Next";
			((TD.SandBar.ButtonItemBase)this.Select_Next).Activate += new System.EventHandler(this.Select_Next_Object_Above_Activate);
			((TD.SandBar.ToolbarItemBase)this.Select_Similar).Text = "Si&milar";
			((TD.SandBar.ButtonItemBase)this.Select_Similar).Activate += new System.EventHandler(this.Select_Similar_Activate);
			((TD.SandBar.ToolbarItemBase)this.Select_Number).BeginGroup = true;
			((TD.SandBar.ToolbarItemBase)this.Select_Number).Text = "&Number Selected";
			((TD.SandBar.ButtonItemBase)this.Select_Number).Activate += new System.EventHandler(this.SelectNumber_Activate);
			((TD.SandBar.MenuItemBase)this.Page_Menu).Items.AddRange(toolBarItems = new TD.SandBar.ToolbarItemBase[] {
															this.Format_Document_Properties,
															this.Arrange_Layout,
															this.Color_Document_Background,
															this.Arrange_Grid,
															this.Arrange_Snap_To
														});
			((TD.SandBar.ToolbarItemBase)this.Page_Menu).Text = "Pa&ge";
			((TD.SandBar.ButtonItemBase)this.Format_Document_Properties).Image = ((System.Drawing.Image)(resources.GetObject("Format_Document_Properties.Image")));
			((TD.SandBar.ToolbarItemBase)this.Format_Document_Properties).Text = "Size";
			((TD.SandBar.ButtonItemBase)this.Format_Document_Properties).Activate += new System.EventHandler(this.Format_Document_Properties_Activate);
			((TD.SandBar.ButtonItemBase)this.Arrange_Layout).Image = ((System.Drawing.Image)(resources.GetObject("Arrange_Layout.Image")));
			((TD.SandBar.ToolbarItemBase)this.Arrange_Layout).Text = "&Layout";
			((TD.SandBar.ButtonItemBase)this.Arrange_Layout).Activate += new System.EventHandler(this.menuLayout_Activate);
			((TD.SandBar.ToolbarItemBase)this.Color_Document_Background).BeginGroup = true;
			((TD.SandBar.ButtonItemBase)this.Color_Document_Background).Image = ((System.Drawing.Image)(resources.GetObject("Color_Document_Background.Image")));
			((TD.SandBar.ToolbarItemBase)this.Color_Document_Background).Text = "Background &Color";
			((TD.SandBar.ButtonItemBase)this.Color_Document_Background).Activate += new System.EventHandler(this.menuDocumentColor_Activate);
			((TD.SandBar.ToolbarItemBase)this.Arrange_Grid).BeginGroup = true;
			((TD.SandBar.ToolbarItemBase)this.Arrange_Grid).Text = "&Grid";
			((TD.SandBar.ButtonItemBase)this.Arrange_Grid).Activate += new System.EventHandler(this.View_Grid_Activate);
			((TD.SandBar.ToolbarItemBase)this.Arrange_Snap_To).Text = "&Snap To";
			((TD.SandBar.ButtonItemBase)this.Arrange_Snap_To).Activate += new System.EventHandler(this.View_Snap_To_Activate);
			((TD.SandBar.MenuItemBase)this.Shape_Menu).Items.AddRange(toolBarItems = new TD.SandBar.ToolbarItemBase[] {
														 this.Shape_Draw,
														 this.Shape_Draw_Flowchart,
														 this.Shape_Picture,
														 this.Shape_Black_Box,
														 this.Shape_White_Box,
														 this.Shape_Expansion,
														 this.Shape_Group,
														 this.Shape_Ungroup,
														 this.Color_Shape_Gradient_Bar,
														 this.Color_Shape_Gradient_Fill,
														 this.Color_Shape,
														 this.Format_Size,
														 this.Arrange_Rotate,
														 this.menuTexture,
														 this.menuMaskTexture,
														 this.menuShadedTexture,
														 this.menuDuplicateConcentric});
			((TD.SandBar.ToolbarItemBase)this.Shape_Menu).Text = "&Shape";
			((TD.SandBar.ButtonItemBase)this.Shape_Draw).Image = ((System.Drawing.Image)(resources.GetObject("Shape_Draw.Image")));
			((TD.SandBar.ToolbarItemBase)this.Shape_Draw).Text = "&Draw Shape";
			((TD.SandBar.ButtonItemBase)this.Shape_Draw).Activate += new System.EventHandler(this.ShapeDraw_Activate);
			((TD.SandBar.ButtonItemBase)this.Shape_Draw_Flowchart).Image = ((System.Drawing.Image)(resources.GetObject("Shape_Draw_Flowchart.Image")));
			((TD.SandBar.ToolbarItemBase)this.Shape_Draw_Flowchart).Text = "Draw &Flowchart";
			((TD.SandBar.ButtonItemBase)this.Shape_Draw_Flowchart).Activate += new System.EventHandler(this.ShapeFlow_Activate);
			((TD.SandBar.ToolbarItemBase)this.Shape_Picture).BeginGroup = true;
			((TD.SandBar.ButtonItemBase)this.Shape_Picture).Image = ((System.Drawing.Image)(resources.GetObject("Shape_Picture.Image")));
			((TD.SandBar.ToolbarItemBase)this.Shape_Picture).Text = "&Picture";
			((TD.SandBar.ButtonItemBase)this.Shape_Picture).Activate += new System.EventHandler(this.ShapeImage_Activate);
			((TD.SandBar.ToolbarItemBase)this.Shape_Black_Box).BeginGroup = true;
			((TD.SandBar.ButtonItemBase)this.Shape_Black_Box).Image = ((System.Drawing.Image)(resources.GetObject("Shape_Black_Box.Image")));
			((TD.SandBar.ToolbarItemBase)this.Shape_Black_Box).Text = "&Black Box";
			((TD.SandBar.ButtonItemBase)this.Shape_Black_Box).Activate += new System.EventHandler(this.BlackBox_Activate);
			((TD.SandBar.ToolbarItemBase)this.Shape_White_Box).Text = "&White Box";
			((TD.SandBar.ButtonItemBase)this.Shape_White_Box).Activate += new System.EventHandler(this.WhiteBox_Activate);
			((TD.SandBar.ToolbarItemBase)this.Shape_Expansion).BeginGroup = true;
			((TD.SandBar.ToolbarItemBase)this.Shape_Expansion).Text = "&Expansion";
			((TD.SandBar.ButtonItemBase)this.Shape_Expansion).Activate += new System.EventHandler(this.Expansion_Activate);
			((TD.SandBar.ToolbarItemBase)this.Shape_Group).BeginGroup = true;
			((TD.SandBar.ToolbarItemBase)this.Shape_Group).Text = "G&roup";
			((TD.SandBar.ButtonItemBase)this.Shape_Group).Activate += new System.EventHandler(this.Object_Group_Activate);
			((TD.SandBar.ToolbarItemBase)this.Shape_Ungroup).Text = "&Ungroup";
			((TD.SandBar.ButtonItemBase)this.Shape_Ungroup).Activate += new System.EventHandler(this.Object_Ungroup_Activate);
			((TD.SandBar.ToolbarItemBase)this.Color_Shape_Gradient_Bar).BeginGroup = true;
			((TD.SandBar.ButtonItemBase)this.Color_Shape_Gradient_Bar).Image = ((System.Drawing.Image)(resources.GetObject("Color_Shape_Gradient_Bar.Image")));
			((TD.SandBar.ToolbarItemBase)this.Color_Shape_Gradient_Bar).Text = "Gradient &Bar";
			((TD.SandBar.ButtonItemBase)this.Color_Shape_Gradient_Bar).Activate += new System.EventHandler(this.menuBarGradient_Activate);
			((TD.SandBar.ButtonItemBase)this.Color_Shape_Gradient_Fill).Image = ((System.Drawing.Image)(resources.GetObject("Color_Shape_Gradient_Fill.Image")));
			((TD.SandBar.ToolbarItemBase)this.Color_Shape_Gradient_Fill).Text = "&Gradient Fill";
			((TD.SandBar.ButtonItemBase)this.Color_Shape_Gradient_Fill).Activate += new System.EventHandler(this.menuFillGradient_Activate);
			((TD.SandBar.ToolbarItemBase)this.Color_Shape).BeginGroup = true;
			((TD.SandBar.ButtonItemBase)this.Color_Shape).Image = ((System.Drawing.Image)(resources.GetObject("Color_Shape.Image")));
			((TD.SandBar.ToolbarItemBase)this.Color_Shape).Text = "&Color";
			((TD.SandBar.ButtonItemBase)this.Color_Shape).Activate += new System.EventHandler(this.menuShapeColor_Activate);
			((TD.SandBar.ToolbarItemBase)this.Format_Size).Text = "&Size";
			((TD.SandBar.ButtonItemBase)this.Format_Size).Activate += new System.EventHandler(this.menuResize_Activate);
			((TD.SandBar.ButtonItemBase)this.Arrange_Rotate).Image = ((System.Drawing.Image)(resources.GetObject("Arrange_Rotate.Image")));
			((TD.SandBar.ToolbarItemBase)this.Arrange_Rotate).Text = "&Rotate";
			((TD.SandBar.ButtonItemBase)this.Arrange_Rotate).Activate += new System.EventHandler(this.menuRotate_Activate);
			((TD.SandBar.ToolbarItemBase)this.menuTexture).BeginGroup = true;
			((TD.SandBar.ToolbarItemBase)this.menuTexture).Text = "&Tiled Texture";
			((TD.SandBar.ButtonItemBase)this.menuTexture).Activate += new System.EventHandler(this.menuTexture_Activate);
			((TD.SandBar.ToolbarItemBase)this.menuMaskTexture).Text = "Tiled &Mask Texture";
			((TD.SandBar.ButtonItemBase)this.menuMaskTexture).Activate += new System.EventHandler(this.menuMaskTexture_Activate);
			((TD.SandBar.ToolbarItemBase)this.menuShadedTexture).Text = "&Shaded Texture";
			((TD.SandBar.ButtonItemBase)this.menuShadedTexture).Activate += new System.EventHandler(this.menuShadedTexture_Activate);
			((TD.SandBar.ToolbarItemBase)this.menuDuplicateConcentric).BeginGroup = true;
			((TD.SandBar.ToolbarItemBase)this.menuDuplicateConcentric).Text = "Duplicate Concentric";
			((TD.SandBar.ButtonItemBase)this.menuDuplicateConcentric).Activate += new System.EventHandler(this.menuDuplicateConcentric_Activate);
			((TD.SandBar.MenuItemBase)this.Sequence_Menu).Items.AddRange(toolBarItems = new TD.SandBar.ToolbarItemBase[] {
															this.Sequence_Play,
															this.Sequence_Rewind,
															this.Sequence_Go_To_End,
															this.Sequence_Step_Forward,
															this.Sequence_Step_Backward,
															this.Sequence_Test_Movie,
															this.Sequence_Test_Scene,
															this.Sequence_Loop_Playback,
															this.Sequence_Play_All_Scenes,
															this.Sequence_Mute,
															this.Sequence_Live_Preview});
			((TD.SandBar.ToolbarItemBase)this.Sequence_Menu).Text = "Sequence";
			((TD.SandBar.ToolbarItemBase)this.Sequence_Menu).Visible = false;
			((TD.SandBar.ToolbarItemBase)this.Sequence_Play).Text = "Play";
			((TD.SandBar.ToolbarItemBase)this.Sequence_Rewind).Text = "Rewind";
			((TD.SandBar.ToolbarItemBase)this.Sequence_Go_To_End).Text = "Go To End";
			((TD.SandBar.ToolbarItemBase)this.Sequence_Step_Forward).Text = "Step Forward";
			((TD.SandBar.ToolbarItemBase)this.Sequence_Step_Backward).Text = "Step Backward";
			((TD.SandBar.ToolbarItemBase)this.Sequence_Test_Movie).Text = "Test Movie";
			((TD.SandBar.ToolbarItemBase)this.Sequence_Test_Scene).Text = "Test Scene";
			((TD.SandBar.ToolbarItemBase)this.Sequence_Loop_Playback).Text = "Loop Playback";
			((TD.SandBar.ToolbarItemBase)this.Sequence_Play_All_Scenes).Text = "Play All Scenes";
			((TD.SandBar.ToolbarItemBase)this.Sequence_Mute).Text = "Mute";
			((TD.SandBar.ToolbarItemBase)this.Sequence_Live_Preview).Text = "Live Preview";
			((TD.SandBar.MenuItemBase)this.Table_Menu).Items.AddRange(toolBarItems = new TD.SandBar.ToolbarItemBase[] {
														  this.Table_Draw,
														  this.Table_Insert});
			((TD.SandBar.ToolbarItemBase)this.Table_Menu).Text = "&Table";
			((TD.SandBar.ButtonItemBase)this.Table_Draw).Image = ((System.Drawing.Image)(resources.GetObject("Table_Draw.Image")));
			((TD.SandBar.ToolbarItemBase)this.Table_Draw).Text = "Draw Table";
			((TD.SandBar.ButtonItemBase)this.Table_Draw).Activate += new System.EventHandler(this.Table_Draw_Activate);
			((TD.SandBar.ButtonItemBase)this.Table_Insert).Image = ((System.Drawing.Image)(resources.GetObject("Table_Insert.Image")));
			((TD.SandBar.ToolbarItemBase)this.Table_Insert).Text = "Insert Table";
			((TD.SandBar.ButtonItemBase)this.Table_Insert).Activate += new System.EventHandler(this.Table_Insert_Activate);
			((TD.SandBar.MenuItemBase)this.Form_Menu).Items.AddRange(toolBarItems = new TD.SandBar.ToolbarItemBase[] {
														this.Shape_Text_Box,
														this.Shape_Image_Button,
														this.Shape_Link_Button,
														this.menuLinkURLButton,
														this.Shape_Submit_Button,
														this.menuFlashMovie,
														this.menuRemoveFormElement});
			((TD.SandBar.ToolbarItemBase)this.Form_Menu).Text = "&Form";
			((TD.SandBar.ToolbarItemBase)this.Shape_Text_Box).BeginGroup = true;
			((TD.SandBar.ButtonItemBase)this.Shape_Text_Box).Image = ((System.Drawing.Image)(resources.GetObject("Shape_Text_Box.Image")));
			((TD.SandBar.ToolbarItemBase)this.Shape_Text_Box).Text = "Text Box";
			((TD.SandBar.ButtonItemBase)this.Shape_Text_Box).Activate += new System.EventHandler(this.TextButton_Activate);
			((TD.SandBar.ButtonItemBase)this.Shape_Image_Button).Image = ((System.Drawing.Image)(resources.GetObject("Shape_Image_Button.Image")));
			((TD.SandBar.ToolbarItemBase)this.Shape_Image_Button).Text = "Image Button";
			((TD.SandBar.ButtonItemBase)this.Shape_Image_Button).Activate += new System.EventHandler(this.ImageButton_Activate);
			((TD.SandBar.ButtonItemBase)this.Shape_Link_Button).Image = ((System.Drawing.Image)(resources.GetObject("Shape_Link_Button.Image")));
			((TD.SandBar.ToolbarItemBase)this.Shape_Link_Button).Text = "Link File Button";
			((TD.SandBar.ButtonItemBase)this.Shape_Link_Button).Activate += new System.EventHandler(this.LinkButton_Activate);
			((TD.SandBar.ButtonItemBase)this.menuLinkURLButton).Image = ((System.Drawing.Image)(resources.GetObject("menuLinkURLButton.Image")));
			((TD.SandBar.ToolbarItemBase)this.menuLinkURLButton).Text = "Link URL Button";
			((TD.SandBar.ButtonItemBase)this.menuLinkURLButton).Activate += new System.EventHandler(this.menuLinkURLButton_Activate);
			((TD.SandBar.ButtonItemBase)this.Shape_Submit_Button).Image = ((System.Drawing.Image)(resources.GetObject("Shape_Submit_Button.Image")));
			((TD.SandBar.ToolbarItemBase)this.Shape_Submit_Button).Text = "Submit Button";
			((TD.SandBar.ButtonItemBase)this.Shape_Submit_Button).Activate += new System.EventHandler(this.SubmitButton_Activate);
			((TD.SandBar.ButtonItemBase)this.menuFlashMovie).Image = ((System.Drawing.Image)(resources.GetObject("menuFlashMovie.Image")));
			((TD.SandBar.ToolbarItemBase)this.menuFlashMovie).Text = "Flash Movie";
			((TD.SandBar.ButtonItemBase)this.menuFlashMovie).Activate += new System.EventHandler(this.menuFlashMovie_Activate);
			((TD.SandBar.ToolbarItemBase)this.menuRemoveFormElement).Text = "Remove Form Element";
			((TD.SandBar.ButtonItemBase)this.menuRemoveFormElement).Activate += new System.EventHandler(this.menuRemoveFormElement_Activate);
			((TD.SandBar.MenuItemBase)this.Layer_Menu).Items.AddRange(toolBarItems = new TD.SandBar.ToolbarItemBase[] {
															 this.Color_Shape_Translucency,
															 this.Color_Shape_Shadow,
															 this.Format_Shadow_Width,
															 this.Format_Shadow_Height,
															 this.Format_Border_Line_Transparency,
															 this.Format_Transparency,
															 this.menuBringToFront,
															 this.menuSendToBack});
			((TD.SandBar.ToolbarItemBase)this.Layer_Menu).Text = "La&yer";
			((TD.SandBar.ButtonItemBase)this.Color_Shape_Translucency).Image = ((System.Drawing.Image)(resources.GetObject("Color_Shape_Translucency.Image")));
			((TD.SandBar.ToolbarItemBase)this.Color_Shape_Translucency).Text = "&Translucency Color";
			((TD.SandBar.ButtonItemBase)this.Color_Shape_Translucency).Activate += new System.EventHandler(this.menuTranslucentCOlor_Activate);
			((TD.SandBar.ToolbarItemBase)this.Color_Shape_Shadow).BeginGroup = true;
			((TD.SandBar.ButtonItemBase)this.Color_Shape_Shadow).Image = ((System.Drawing.Image)(resources.GetObject("Color_Shape_Shadow.Image")));
			((TD.SandBar.ToolbarItemBase)this.Color_Shape_Shadow).Text = "&Shadow Color";
			((TD.SandBar.ButtonItemBase)this.Color_Shape_Shadow).Activate += new System.EventHandler(this.menuShadowColor_Activate);
			((TD.SandBar.ToolbarItemBase)this.Format_Shadow_Width).Text = "Shadow &Width";
			((TD.SandBar.ButtonItemBase)this.Format_Shadow_Width).Activate += new System.EventHandler(this.menuShadowWidth_Activate);
			((TD.SandBar.ToolbarItemBase)this.Format_Shadow_Height).Text = "Shadow &Height";
			((TD.SandBar.ButtonItemBase)this.Format_Shadow_Height).Activate += new System.EventHandler(this.menuShadowHeight_Activate);
			((TD.SandBar.ToolbarItemBase)this.Format_Border_Line_Transparency).BeginGroup = true;
			((TD.SandBar.ToolbarItemBase)this.Format_Border_Line_Transparency).Text = "Border Trans&parency";
			((TD.SandBar.ButtonItemBase)this.Format_Border_Line_Transparency).Activate += new System.EventHandler(this.ShapeTransparency_Activate);
			((TD.SandBar.ToolbarItemBase)this.Format_Transparency).BeginGroup = true;
			((TD.SandBar.ButtonItemBase)this.Format_Transparency).Image = ((System.Drawing.Image)(resources.GetObject("Format_Transparency.Image")));
			((TD.SandBar.ToolbarItemBase)this.Format_Transparency).Text = "&Fill Transparency";
			((TD.SandBar.ButtonItemBase)this.Format_Transparency).Activate += new System.EventHandler(this.TransparentBackground_Activate);
			((TD.SandBar.ButtonItemBase)this.menuBringToFront).Image = ((System.Drawing.Image)(resources.GetObject("menuBringToFront.Image")));
			this.menuBringToFront.Shortcut = ((System.Windows.Forms.Shortcut)(System.Windows.Forms.Shortcut.Alt1));
			((TD.SandBar.ToolbarItemBase)this.menuBringToFront).Text = "Bring To &Front";
			((TD.SandBar.ButtonItemBase)this.menuBringToFront).Activate += new System.EventHandler(this.menuBringToFront_Activate);
			((TD.SandBar.ButtonItemBase)this.menuSendToBack).Image = ((System.Drawing.Image)(resources.GetObject("menuSendToBack.Image")));
			this.menuSendToBack.Shortcut = ((System.Windows.Forms.Shortcut)(System.Windows.Forms.Shortcut.Alt2));
			((TD.SandBar.ToolbarItemBase)this.menuSendToBack).Text = "Send To &Back";
			((TD.SandBar.ButtonItemBase)this.menuSendToBack).Activate += new System.EventHandler(this.menuSendToBack_Activate);
			((TD.SandBar.MenuItemBase)this.Text_Menu).Items.AddRange(toolBarItems = new TD.SandBar.ToolbarItemBase[] {
														 this.Format_Font,
														 this.Color_Shape_Text,
														 this.Format_Size_To_Text,
														 this.menuDownloadFonts});
			((TD.SandBar.ToolbarItemBase)this.Text_Menu).Text = "Te&xt";
			((TD.SandBar.ToolbarItemBase)this.Format_Font).BeginGroup = true;
			((TD.SandBar.ButtonItemBase)this.Format_Font).Image = ((System.Drawing.Image)(resources.GetObject("Format_Font.Image")));
			((TD.SandBar.ToolbarItemBase)this.Format_Font).Text = "&Font";
			((TD.SandBar.ButtonItemBase)this.Format_Font).Activate += new System.EventHandler(this.Format_Font_Activate);
			((TD.SandBar.ButtonItemBase)this.Color_Shape_Text).Image = ((System.Drawing.Image)(resources.GetObject("Color_Shape_Text.Image")));
			((TD.SandBar.ToolbarItemBase)this.Color_Shape_Text).Text = "&Color";
			((TD.SandBar.ButtonItemBase)this.Color_Shape_Text).Activate += new System.EventHandler(this.menuTextColor_Activate);
			((TD.SandBar.ButtonItemBase)this.Format_Size_To_Text).Image = ((System.Drawing.Image)(resources.GetObject("Format_Size_To_Text.Image")));
			((TD.SandBar.ToolbarItemBase)this.Format_Size_To_Text).Text = "Size Shape To &Text";
			((TD.SandBar.ButtonItemBase)this.Format_Size_To_Text).Activate += new System.EventHandler(this.menuSizeToText_Activate);
			((TD.SandBar.ToolbarItemBase)this.menuDownloadFonts).BeginGroup = true;
			((TD.SandBar.ToolbarItemBase)this.menuDownloadFonts).Text = "&Browse Web For Fonts";
			((TD.SandBar.ButtonItemBase)this.menuDownloadFonts).Activate += new System.EventHandler(this.menuDownloadFonts_Activate);
			((TD.SandBar.MenuItemBase)this.Line_Menu).Items.AddRange(toolBarItems = new TD.SandBar.ToolbarItemBase[] {
														this.Format_Line_Thickness,
														this.Format_Line_Style,
														this.Color_Shape_Border_Line});
			((TD.SandBar.ToolbarItemBase)this.Line_Menu).Text = "L&ine";
			((TD.SandBar.ToolbarItemBase)this.Format_Line_Thickness).Text = "&Thickness";
			((TD.SandBar.ButtonItemBase)this.Format_Line_Thickness).Activate += new System.EventHandler(this.menuLineThickness_Activate);
			((TD.SandBar.ToolbarItemBase)this.Format_Line_Style).Text = "&Style";
			((TD.SandBar.ButtonItemBase)this.Format_Line_Style).Activate += new System.EventHandler(this.menuLineStyle_Activate);
			((TD.SandBar.ToolbarItemBase)this.Color_Shape_Border_Line).BeginGroup = true;
			((TD.SandBar.ButtonItemBase)this.Color_Shape_Border_Line).Image = ((System.Drawing.Image)(resources.GetObject("Color_Shape_Border_Line.Image")));
			((TD.SandBar.ToolbarItemBase)this.Color_Shape_Border_Line).Text = "Border &Color";
			((TD.SandBar.ButtonItemBase)this.Color_Shape_Border_Line).Activate += new System.EventHandler(this.menuBorderColor_Activate);
			((TD.SandBar.MenuItemBase)this.Connector_Menu).Items.AddRange(toolBarItems = new TD.SandBar.ToolbarItemBase[] {
														  this.Connector_Draw,
														  this.Connector_Draw_Relations,
														  this.Connector_Single_Segment,
														  this.Connector_Multi_Segment,
														  this.Connector_Perpendicular,
														  this.Connector_Curved,
														  this.menuConnectorText});
			((TD.SandBar.ToolbarItemBase)this.Connector_Menu).Text = "&Connector";
			((TD.SandBar.ButtonItemBase)this.Connector_Draw).Image = ((System.Drawing.Image)(resources.GetObject("Connector_Draw.Image")));
			((TD.SandBar.ToolbarItemBase)this.Connector_Draw).Text = "&Draw Connectors";
			((TD.SandBar.ButtonItemBase)this.Connector_Draw).Activate += new System.EventHandler(this.ModelConnector_Activate);
			((TD.SandBar.ButtonItemBase)this.Connector_Draw_Relations).Image = ((System.Drawing.Image)(resources.GetObject("Connector_Draw_Relations.Image")));
			((TD.SandBar.ToolbarItemBase)this.Connector_Draw_Relations).Text = "Draw Table Relations";
			((TD.SandBar.ButtonItemBase)this.Connector_Draw_Relations).Activate += new System.EventHandler(this.ModelRelations_Activate);
			((TD.SandBar.ToolbarItemBase)this.Connector_Single_Segment).BeginGroup = true;
			((TD.SandBar.ButtonItemBase)this.Connector_Single_Segment).Image = ((System.Drawing.Image)(resources.GetObject("Connector_Single_Segment.Image")));
			((TD.SandBar.ToolbarItemBase)this.Connector_Single_Segment).Text = "Single Segment";
			((TD.SandBar.ButtonItemBase)this.Connector_Single_Segment).Activate += new System.EventHandler(this.ConnectorPolyline_Activate);
			((TD.SandBar.ButtonItemBase)this.Connector_Multi_Segment).Image = ((System.Drawing.Image)(resources.GetObject("Connector_Multi_Segment.Image")));
			((TD.SandBar.ToolbarItemBase)this.Connector_Multi_Segment).Text = "Multi Segment";
			((TD.SandBar.ButtonItemBase)this.Connector_Multi_Segment).Activate += new System.EventHandler(this.ConnectorSegmented_Activate);
			((TD.SandBar.ButtonItemBase)this.Connector_Perpendicular).Image = ((System.Drawing.Image)(resources.GetObject("Connector_Perpendicular.Image")));
			((TD.SandBar.ToolbarItemBase)this.Connector_Perpendicular).Text = "Perpendicular";
			((TD.SandBar.ButtonItemBase)this.Connector_Perpendicular).Activate += new System.EventHandler(this.ConnectorPerpendicular_Activate);
			((TD.SandBar.ButtonItemBase)this.Connector_Curved).Image = ((System.Drawing.Image)(resources.GetObject("Connector_Curved.Image")));
			((TD.SandBar.ToolbarItemBase)this.Connector_Curved).Text = "Curved";
			((TD.SandBar.ButtonItemBase)this.Connector_Curved).Activate += new System.EventHandler(this.ConnectorCurved_Activate);
			((TD.SandBar.ToolbarItemBase)this.menuConnectorText).BeginGroup = true;
			((TD.SandBar.ButtonItemBase)this.menuConnectorText).Image = ((System.Drawing.Image)(resources.GetObject("menuConnectorText.Image")));
			this.menuConnectorText.Shortcut = ((System.Windows.Forms.Shortcut)(System.Windows.Forms.Shortcut.CtrlShiftT));
			((TD.SandBar.ToolbarItemBase)this.menuConnectorText).Text = "Text";
			((TD.SandBar.ButtonItemBase)this.menuConnectorText).Activate += new System.EventHandler(this.menuConnectorText_Activate);
			((TD.SandBar.MenuItemBase)this.Effect_Menu).Items.AddRange(toolBarItems = new TD.SandBar.ToolbarItemBase[] {
														   this.menuDecreaseRaysByOne,
														   this.menuIncreaseRaysByOne,
														   this.menuDecreaseRaysByTen,
														   this.menuIncreaseRaysByTen,
														   this.menuAirBrush,
														   this.menuAirSprayer,
														   this.menuFanBrush,
														   this.menuSmudge,
														   this.menuQuantizePaintedColor,
														   this.menuPaintedColorToWhite,
														   this.menuPaintedColorToBlack,
														   this.menuLightenPaintedColor,
														   this.menuDarkenPaintedColor,
														   this.menuHighlightEdges,
														   this.menuShadowEdges});
			((TD.SandBar.ToolbarItemBase)this.Effect_Menu).Text = "Ef&fect";
			((TD.SandBar.ButtonItemBase)this.menuDecreaseRaysByOne).Image = ((System.Drawing.Image)(resources.GetObject("menuDecreaseRaysByOne.Image")));
			((TD.SandBar.ToolbarItemBase)this.menuDecreaseRaysByOne).Text = "&Decrease Rays By One";
			((TD.SandBar.ButtonItemBase)this.menuDecreaseRaysByOne).Activate += new System.EventHandler(this.menuDecreaseRaysByOne_Activate);
			((TD.SandBar.ButtonItemBase)this.menuIncreaseRaysByOne).Image = ((System.Drawing.Image)(resources.GetObject("menuIncreaseRaysByOne.Image")));
			((TD.SandBar.ToolbarItemBase)this.menuIncreaseRaysByOne).Text = "&Increase Rays By One";
			((TD.SandBar.ButtonItemBase)this.menuIncreaseRaysByOne).Activate += new System.EventHandler(this.menuIncreaseRaysByOne_Activate);
			((TD.SandBar.ButtonItemBase)this.menuDecreaseRaysByTen).Image = ((System.Drawing.Image)(resources.GetObject("menuDecreaseRaysByTen.Image")));
			((TD.SandBar.ToolbarItemBase)this.menuDecreaseRaysByTen).Text = "D&ecrease Rays By Ten";
			((TD.SandBar.ButtonItemBase)this.menuDecreaseRaysByTen).Activate += new System.EventHandler(this.menuDecreaseRaysByTen_Activate);
			((TD.SandBar.ButtonItemBase)this.menuIncreaseRaysByTen).Image = ((System.Drawing.Image)(resources.GetObject("menuIncreaseRaysByTen.Image")));
			((TD.SandBar.ToolbarItemBase)this.menuIncreaseRaysByTen).Text = "I&ncrease Rays By Ten";
			((TD.SandBar.ButtonItemBase)this.menuIncreaseRaysByTen).Activate += new System.EventHandler(this.menuIncreaseRaysByTen_Activate);
			((TD.SandBar.ToolbarItemBase)this.menuAirBrush).BeginGroup = true;
			((TD.SandBar.ButtonItemBase)this.menuAirBrush).Image = ((System.Drawing.Image)(resources.GetObject("menuAirBrush.Image")));
			((TD.SandBar.ToolbarItemBase)this.menuAirBrush).Text = "&Air Brush";
			((TD.SandBar.ButtonItemBase)this.menuAirBrush).Activate += new System.EventHandler(this.menuAirBrush_Activate);
			((TD.SandBar.ButtonItemBase)this.menuAirSprayer).Image = ((System.Drawing.Image)(resources.GetObject("menuAirSprayer.Image")));
			((TD.SandBar.ToolbarItemBase)this.menuAirSprayer).Text = "Air &Sprayer";
			((TD.SandBar.ButtonItemBase)this.menuAirSprayer).Activate += new System.EventHandler(this.menuAirSprayer_Activate);
			((TD.SandBar.ToolbarItemBase)this.menuFanBrush).BeginGroup = true;
			((TD.SandBar.ButtonItemBase)this.menuFanBrush).Image = ((System.Drawing.Image)(resources.GetObject("menuFanBrush.Image")));
			((TD.SandBar.ToolbarItemBase)this.menuFanBrush).Text = "&Fan Brush";
			((TD.SandBar.ButtonItemBase)this.menuFanBrush).Activate += new System.EventHandler(this.menuFanBrush_Activate);
			((TD.SandBar.ButtonItemBase)this.menuSmudge).Image = ((System.Drawing.Image)(resources.GetObject("menuSmudge.Image")));
			((TD.SandBar.ToolbarItemBase)this.menuSmudge).Text = "S&mudge";
			((TD.SandBar.ButtonItemBase)this.menuSmudge).Activate += new System.EventHandler(this.menuSmudge_Activate);
			((TD.SandBar.ButtonItemBase)this.menuQuantizePaintedColor).Image = ((System.Drawing.Image)(resources.GetObject("menuQuantizePaintedColor.Image")));
			((TD.SandBar.ToolbarItemBase)this.menuQuantizePaintedColor).Text = "&Quantize Painted Color";
			((TD.SandBar.ButtonItemBase)this.menuQuantizePaintedColor).Activate += new System.EventHandler(this.menuQuantizePaintedColor_Activate);
			((TD.SandBar.ToolbarItemBase)this.menuPaintedColorToWhite).BeginGroup = true;
			((TD.SandBar.ButtonItemBase)this.menuPaintedColorToWhite).Image = ((System.Drawing.Image)(resources.GetObject("menuPaintedColorToWhite.Image")));
			((TD.SandBar.ToolbarItemBase)this.menuPaintedColorToWhite).Text = "Painted Color To &White";
			((TD.SandBar.ButtonItemBase)this.menuPaintedColorToWhite).Activate += new System.EventHandler(this.menuPaintedColorToWhite_Activate);
			((TD.SandBar.ButtonItemBase)this.menuPaintedColorToBlack).Image = ((System.Drawing.Image)(resources.GetObject("menuPaintedColorToBlack.Image")));
			((TD.SandBar.ToolbarItemBase)this.menuPaintedColorToBlack).Text = "Painted Color To &Black";
			((TD.SandBar.ButtonItemBase)this.menuPaintedColorToBlack).Activate += new System.EventHandler(this.menuPaintedColorToBlack_Activate);
			((TD.SandBar.ButtonItemBase)this.menuLightenPaintedColor).Image = ((System.Drawing.Image)(resources.GetObject("menuLightenPaintedColor.Image")));
			((TD.SandBar.ToolbarItemBase)this.menuLightenPaintedColor).Text = "&Lighten Painted Color";
			((TD.SandBar.ButtonItemBase)this.menuLightenPaintedColor).Activate += new System.EventHandler(this.menuLightenPaintedColor_Activate);
			((TD.SandBar.ButtonItemBase)this.menuDarkenPaintedColor).Image = ((System.Drawing.Image)(resources.GetObject("menuDarkenPaintedColor.Image")));
			((TD.SandBar.ToolbarItemBase)this.menuDarkenPaintedColor).Text = "&Darken Painted Color";
			((TD.SandBar.ButtonItemBase)this.menuDarkenPaintedColor).Activate += new System.EventHandler(this.menuDarkenPaintedColor_Activate);
			((TD.SandBar.ButtonItemBase)this.menuHighlightEdges).Image = ((System.Drawing.Image)(resources.GetObject("menuHighlightEdges.Image")));
			((TD.SandBar.ToolbarItemBase)this.menuHighlightEdges).Text = "&Highlight Edges";
			((TD.SandBar.ButtonItemBase)this.menuHighlightEdges).Activate += new System.EventHandler(this.menuHighlightEdges_Activate);
			((TD.SandBar.ButtonItemBase)this.menuShadowEdges).Image = ((System.Drawing.Image)(resources.GetObject("menuShadowEdges.Image")));
			((TD.SandBar.ToolbarItemBase)this.menuShadowEdges).Text = "&Shadow Edges";
			((TD.SandBar.ButtonItemBase)this.menuShadowEdges).Activate += new System.EventHandler(this.menuShadowEdges_Activate);
			((TD.SandBar.MenuItemBase)this.Insert_Menu).Items.AddRange(toolBarItems = new TD.SandBar.ToolbarItemBase[] {
														  this.Color_Create_Palette,
														  this.Color_Gradient_Palette,
														  this.Color_Translucent_Palette,
														  this.Insert_Problem_Statement,
														  this.Insert_Brainstorm,
														  this.Insert_Cause_and_Effect,
														  this.Insert_Cause_and_Effect_Stable_Loop,
														  this.Insert_Cause_and_Effect_Unstable_Loop,
														  this.Insert_Chronology,
														  this.Insert_Pros_and_Cons,
														  this.Insert_Matrix_Outcome_Prediction_Chance,
														  this.Insert_Matrix_Weighted_Ranking,
														  this.Insert_Matrix_Hypothesis_Testing,
														  this.Insert_Matrix_Utility_of_Option_vs_Outcome,
														  this.Insert_Matrix_2x2,
														  this.Insert_Matrix_4x2,
														  this.menuRoundRectangle});
			((TD.SandBar.ToolbarItemBase)this.Insert_Menu).Text = "&Insert";
			((TD.SandBar.ToolbarItemBase)this.Color_Create_Palette).BeginGroup = true;
			((TD.SandBar.ToolbarItemBase)this.Color_Create_Palette).Text = "Color Swatches";
			((TD.SandBar.ButtonItemBase)this.Color_Create_Palette).Activate += new System.EventHandler(this.menuColorChart_Activate);
			((TD.SandBar.ToolbarItemBase)this.Color_Gradient_Palette).Text = "&Gradient Color Swatches";
			((TD.SandBar.ButtonItemBase)this.Color_Gradient_Palette).Activate += new System.EventHandler(this.menuGradientColorChart_Activate);
			((TD.SandBar.ToolbarItemBase)this.Color_Translucent_Palette).Text = "&Translucent Color Swatches";
			((TD.SandBar.ButtonItemBase)this.Color_Translucent_Palette).Activate += new System.EventHandler(this.AddTranslucentPalette_Activate);
			((TD.SandBar.ToolbarItemBase)this.Insert_Problem_Statement).BeginGroup = true;
			((TD.SandBar.ToolbarItemBase)this.Insert_Problem_Statement).Text = "&Problem Statement";
			((TD.SandBar.ButtonItemBase)this.Insert_Problem_Statement).Activate += new System.EventHandler(this.Insert_ProblemStatement_Activate);
			((TD.SandBar.ToolbarItemBase)this.Insert_Brainstorm).BeginGroup = true;
			((TD.SandBar.ToolbarItemBase)this.Insert_Brainstorm).Text = "&Brainstorm";
			((TD.SandBar.ButtonItemBase)this.Insert_Brainstorm).Activate += new System.EventHandler(this.Insert_Brainstorm_Activate);
			((TD.SandBar.ToolbarItemBase)this.Insert_Cause_and_Effect).BeginGroup = true;
			((TD.SandBar.ToolbarItemBase)this.Insert_Cause_and_Effect).Text = "Cause and &Effect";
			((TD.SandBar.ButtonItemBase)this.Insert_Cause_and_Effect).Activate += new System.EventHandler(this.Insert_CauseandEffect_Activate);
			((TD.SandBar.ToolbarItemBase)this.Insert_Cause_and_Effect_Stable_Loop).Text = "Cause and Effect &Stable Loop";
			((TD.SandBar.ButtonItemBase)this.Insert_Cause_and_Effect_Stable_Loop).Activate += new System.EventHandler(this.Insert_CauseandEffectStableLoop_Activate);
			((TD.SandBar.ToolbarItemBase)this.Insert_Cause_and_Effect_Unstable_Loop).Text = "Cause and Effect &Unstable Loop";
			((TD.SandBar.ButtonItemBase)this.Insert_Cause_and_Effect_Unstable_Loop).Activate += new System.EventHandler(this.Insert_CauseandEffectUnstableLoop_Activate);
			((TD.SandBar.ToolbarItemBase)this.Insert_Chronology).BeginGroup = true;
			((TD.SandBar.ToolbarItemBase)this.Insert_Chronology).Text = "&Chronology";
			((TD.SandBar.ButtonItemBase)this.Insert_Chronology).Activate += new System.EventHandler(this.Insert_Chronology_Activate);
			((TD.SandBar.ToolbarItemBase)this.Insert_Pros_and_Cons).BeginGroup = true;
			((TD.SandBar.ToolbarItemBase)this.Insert_Pros_and_Cons).Text = "Pros &and Cons";
			((TD.SandBar.ButtonItemBase)this.Insert_Pros_and_Cons).Activate += new System.EventHandler(this.InsertProsandCons_Activate);
			((TD.SandBar.ToolbarItemBase)this.Insert_Matrix_Outcome_Prediction_Chance).BeginGroup = true;
			((TD.SandBar.ToolbarItemBase)this.Insert_Matrix_Outcome_Prediction_Chance).Text = "Matrix Outcome Prediction Chance";
			((TD.SandBar.ButtonItemBase)this.Insert_Matrix_Outcome_Prediction_Chance).Activate += new System.EventHandler(this.Insert_MatrixOutcomePredictionChance_Activate);
			((TD.SandBar.ToolbarItemBase)this.Insert_Matrix_Weighted_Ranking).Text = "Matrix Weighted Ranking";
			((TD.SandBar.ButtonItemBase)this.Insert_Matrix_Weighted_Ranking).Activate += new System.EventHandler(this.Insert_MatrixWeightedRanking_Activate);
			((TD.SandBar.ToolbarItemBase)this.Insert_Matrix_Hypothesis_Testing).Text = "Matrix Hypothesis Testing";
			((TD.SandBar.ButtonItemBase)this.Insert_Matrix_Hypothesis_Testing).Activate += new System.EventHandler(this.Insert_MatrixHypothesisTesting_Activate);
			((TD.SandBar.ToolbarItemBase)this.Insert_Matrix_Utility_of_Option_vs_Outcome).Text = "Matrix Utility of Option vs Outcome";
			((TD.SandBar.ButtonItemBase)this.Insert_Matrix_Utility_of_Option_vs_Outcome).Activate += new System.EventHandler(this.Insert_MatrixUtilityofOptionvsOutcome_Activate);
			((TD.SandBar.ToolbarItemBase)this.Insert_Matrix_2x2).BeginGroup = true;
			((TD.SandBar.ToolbarItemBase)this.Insert_Matrix_2x2).Text = "Matrix &2x2";
			((TD.SandBar.ButtonItemBase)this.Insert_Matrix_2x2).Activate += new System.EventHandler(this.Insert_Matrix2x2_Activate);
			((TD.SandBar.ToolbarItemBase)this.Insert_Matrix_4x2).Text = "Matrix &4x2";
			((TD.SandBar.ButtonItemBase)this.Insert_Matrix_4x2).Activate += new System.EventHandler(this.Insert_Matrix4x2_Activate);
			((TD.SandBar.ToolbarItemBase)this.menuRoundRectangle).BeginGroup = true;
			((TD.SandBar.ToolbarItemBase)this.menuRoundRectangle).Text = "Dialog Box";
			((TD.SandBar.ButtonItemBase)this.menuRoundRectangle).Activate += new System.EventHandler(this.menuRoundRectangle_Activate);
			((TD.SandBar.MenuItemBase)this.Server_Menu).Items.AddRange(toolBarItems = new TD.SandBar.ToolbarItemBase[] {
														  this.Server_Copy_URL,
														  this.Server_Browse,
														  this.Server_Folder_Browse,
														  this.Server_File_Browse,
														  this.Server_Start,
														  this.Server_Stop});
			((TD.SandBar.ToolbarItemBase)this.Server_Menu).Text = "&Server";
			((TD.SandBar.ButtonItemBase)this.Server_Copy_URL).Image = ((System.Drawing.Image)(resources.GetObject("Server_Copy_URL.Image")));
			((TD.SandBar.ToolbarItemBase)this.Server_Copy_URL).Text = "Copy &URL";
			((TD.SandBar.ButtonItemBase)this.Server_Copy_URL).Activate += new System.EventHandler(this.menuCopyURL_Activate);
			((TD.SandBar.ButtonItemBase)this.Server_Browse).Image = ((System.Drawing.Image)(resources.GetObject("Server_Browse.Image")));
			((TD.SandBar.ToolbarItemBase)this.Server_Browse).Text = "&Browse";
			((TD.SandBar.ButtonItemBase)this.Server_Browse).Activate += new System.EventHandler(this.menuServerBrowse_Activate);
			((TD.SandBar.ToolbarItemBase)this.Server_Folder_Browse).BeginGroup = true;
			((TD.SandBar.ButtonItemBase)this.Server_Folder_Browse).Image = ((System.Drawing.Image)(resources.GetObject("Server_Folder_Browse.Image")));
			((TD.SandBar.ToolbarItemBase)this.Server_Folder_Browse).Text = "Browse For &Folder";
			((TD.SandBar.ButtonItemBase)this.Server_Folder_Browse).Activate += new System.EventHandler(this.menuServerFolderBrowse_Activate);
			((TD.SandBar.ButtonItemBase)this.Server_File_Browse).Image = ((System.Drawing.Image)(resources.GetObject("Server_File_Browse.Image")));
			((TD.SandBar.ToolbarItemBase)this.Server_File_Browse).Text = "Browse For F&ile";
			((TD.SandBar.ButtonItemBase)this.Server_File_Browse).Activate += new System.EventHandler(this.menuFileBrowse_Activate);
			((TD.SandBar.ToolbarItemBase)this.Server_Start).BeginGroup = true;
			((TD.SandBar.ButtonItemBase)this.Server_Start).Image = ((System.Drawing.Image)(resources.GetObject("Server_Start.Image")));
			((TD.SandBar.ToolbarItemBase)this.Server_Start).Text = "&Start";
			((TD.SandBar.ButtonItemBase)this.Server_Start).Activate += new System.EventHandler(this.menuServerStart_Activate);
			((TD.SandBar.ButtonItemBase)this.Server_Stop).Image = ((System.Drawing.Image)(resources.GetObject("Server_Stop.Image")));
			((TD.SandBar.ToolbarItemBase)this.Server_Stop).Text = "Stop and E&xit";
			((TD.SandBar.ButtonItemBase)this.Server_Stop).Activate += new System.EventHandler(this.menuServerStop_Activate);
			((TD.SandBar.MenuItemBase)this.Publish_Menu).Items.AddRange(toolBarItems = new TD.SandBar.ToolbarItemBase[] {
														  this.Publish_Web_Page,
														  this.ASPNETForm,
														  this.Publish_Email_As_Attachment,
														  this.Publish_Text_PDF_Single_Column,
														  this.Publish_Text_As_Rich_Text_File,
														  this.Publish_Image_PDF_From_View,
														  this.Publish_Wallpaper_From_View,
														  this.Publish_Image_PDF_From_File,
														  this.Publish_Splice_PDF_Files,
														  this.Publish_Split_PDF_Into_Page_Files,
														  this.Publish_SWF_Animation,
														  this.DesignToAnimation,
														  this.Publish_Explore});
			((TD.SandBar.ToolbarItemBase)this.Publish_Menu).Text = "&Publish";
			((TD.SandBar.ButtonItemBase)this.Publish_Web_Page).Image = ((System.Drawing.Image)(resources.GetObject("Publish_Web_Page.Image")));
			this.Publish_Web_Page.Shortcut = ((System.Windows.Forms.Shortcut)(System.Windows.Forms.Shortcut.CtrlW));
			((TD.SandBar.ToolbarItemBase)this.Publish_Web_Page).Text = "Web Page";
			((TD.SandBar.ButtonItemBase)this.Publish_Web_Page).Activate += new System.EventHandler(this.File_Save_as_Web_Page_Activate);
			((TD.SandBar.ButtonItemBase)this.ASPNETForm).Image = ((System.Drawing.Image)(resources.GetObject("ASPNETForm.Image")));
			((TD.SandBar.ToolbarItemBase)this.ASPNETForm).Text = "ASP.NET Form";
			((TD.SandBar.ButtonItemBase)this.ASPNETForm).Activate += new System.EventHandler(this.ASPNETForm_Activate);
			((TD.SandBar.ButtonItemBase)this.Publish_Email_As_Attachment).Image = ((System.Drawing.Image)(resources.GetObject("Publish_Email_As_Attachment.Image")));
			((TD.SandBar.ToolbarItemBase)this.Publish_Email_As_Attachment).Text = "&Email As Attachment";
			((TD.SandBar.ButtonItemBase)this.Publish_Email_As_Attachment).Activate += new System.EventHandler(this.menuEmail_Activate);
			((TD.SandBar.ToolbarItemBase)this.Publish_Text_PDF_Single_Column).BeginGroup = true;
			((TD.SandBar.ButtonItemBase)this.Publish_Text_PDF_Single_Column).Image = ((System.Drawing.Image)(resources.GetObject("Publish_Text_PDF_Single_Column.Image")));
			((TD.SandBar.ToolbarItemBase)this.Publish_Text_PDF_Single_Column).Text = "&PDF Single Column From Text";
			((TD.SandBar.ButtonItemBase)this.Publish_Text_PDF_Single_Column).Activate += new System.EventHandler(this.menuPDFOneColumn_Activate);
			((TD.SandBar.ButtonItemBase)this.Publish_Text_As_Rich_Text_File).Image = ((System.Drawing.Image)(resources.GetObject("Publish_Text_As_Rich_Text_File.Image")));
			((TD.SandBar.ToolbarItemBase)this.Publish_Text_As_Rich_Text_File).Text = "Rich Text Format From Text";
			((TD.SandBar.ButtonItemBase)this.Publish_Text_As_Rich_Text_File).Activate += new System.EventHandler(this.File_Save_as_RTF_Activate);
			((TD.SandBar.ButtonItemBase)this.Publish_Image_PDF_From_View).Image = ((System.Drawing.Image)(resources.GetObject("Publish_Image_PDF_From_View.Image")));
			((TD.SandBar.ToolbarItemBase)this.Publish_Image_PDF_From_View).Text = "PDF Image Page From &View";
			((TD.SandBar.ButtonItemBase)this.Publish_Image_PDF_From_View).Activate += new System.EventHandler(this.PDFFromImage_Activate);
			((TD.SandBar.ButtonItemBase)this.Publish_Wallpaper_From_View).Image = ((System.Drawing.Image)(resources.GetObject("Publish_Wallpaper_From_View.Image")));
			((TD.SandBar.ToolbarItemBase)this.Publish_Wallpaper_From_View).Text = "Wallpaper From View";
			((TD.SandBar.ButtonItemBase)this.Publish_Wallpaper_From_View).Activate += new System.EventHandler(this.ImageWallpaper_Activate);
			((TD.SandBar.ToolbarItemBase)this.Publish_Image_PDF_From_File).BeginGroup = true;
			((TD.SandBar.ButtonItemBase)this.Publish_Image_PDF_From_File).Image = ((System.Drawing.Image)(resources.GetObject("Publish_Image_PDF_From_File.Image")));
			((TD.SandBar.ToolbarItemBase)this.Publish_Image_PDF_From_File).Text = "PDF Image Page From &File";
			((TD.SandBar.ButtonItemBase)this.Publish_Image_PDF_From_File).Activate += new System.EventHandler(this.meneImageCollection_Activate);
			((TD.SandBar.ButtonItemBase)this.Publish_Splice_PDF_Files).Image = ((System.Drawing.Image)(resources.GetObject("Publish_Splice_PDF_Files.Image")));
			((TD.SandBar.ToolbarItemBase)this.Publish_Splice_PDF_Files).Text = "Splice PDF Files";
			((TD.SandBar.ButtonItemBase)this.Publish_Splice_PDF_Files).Activate += new System.EventHandler(this.AppendFiles_Activate);
			((TD.SandBar.ButtonItemBase)this.Publish_Split_PDF_Into_Page_Files).Image = ((System.Drawing.Image)(resources.GetObject("Publish_Split_PDF_Into_Page_Files.Image")));
			((TD.SandBar.ToolbarItemBase)this.Publish_Split_PDF_Into_Page_Files).Text = "Spli&t PDF Into Page Files";
			((TD.SandBar.ButtonItemBase)this.Publish_Split_PDF_Into_Page_Files).Activate += new System.EventHandler(this.menuSplit_Activate);
			((TD.SandBar.ToolbarItemBase)this.Publish_SWF_Animation).BeginGroup = true;
			((TD.SandBar.ButtonItemBase)this.Publish_SWF_Animation).Image = ((System.Drawing.Image)(resources.GetObject("Publish_SWF_Animation.Image")));
			((TD.SandBar.ToolbarItemBase)this.Publish_SWF_Animation).Text = "Flash SWF &Animation";
			((TD.SandBar.ButtonItemBase)this.Publish_SWF_Animation).Activate += new System.EventHandler(this.SWFTemplate_Activate);
			((TD.SandBar.ToolbarItemBase)this.DesignToAnimation).Text = "Flash SWF From Selection";
			((TD.SandBar.ButtonItemBase)this.DesignToAnimation).Activate += new System.EventHandler(this.DesignToAnimation_Activate);
			((TD.SandBar.ToolbarItemBase)this.Publish_Explore).BeginGroup = true;
			((TD.SandBar.ButtonItemBase)this.Publish_Explore).Image = ((System.Drawing.Image)(resources.GetObject("Publish_Explore.Image")));
			((TD.SandBar.ToolbarItemBase)this.Publish_Explore).Text = "&Explore";
			((TD.SandBar.ButtonItemBase)this.Publish_Explore).Activate += new System.EventHandler(this.File_Explore_Activate);
			((TD.SandBar.MenuItemBase)this.Window_Menu).Items.AddRange(toolBarItems = new TD.SandBar.ToolbarItemBase[] {
														  this.Window_New_Window,
														  this.Window_Cascade,
														  this.Window_Tile_Horizontally,
														  this.Window_Tile_Vertical,
														  this.Tools_Move_Docked_Toolbars,
														  this.Tools_Floating_Toolbars,
														  this.Tools_Docked_Toolbars,
														  this.Tools_Save_Layout,
														  this.Tools_Restore_Layout});
			this.Window_Menu.MdiWindowList = true;
			((TD.SandBar.ToolbarItemBase)this.Window_Menu).Text = "&Window";
			((TD.SandBar.ToolbarItemBase)this.Window_New_Window).Text = "New Window";
			((TD.SandBar.ButtonItemBase)this.Window_New_Window).Activate += new System.EventHandler(this.Window_New_Window_Activate);
			((TD.SandBar.ToolbarItemBase)this.Window_Cascade).BeginGroup = true;
			((TD.SandBar.ToolbarItemBase)this.Window_Cascade).Text = "Cascade";
			((TD.SandBar.ButtonItemBase)this.Window_Cascade).Activate += new System.EventHandler(this.Window_Cascade_Activate);
			((TD.SandBar.ToolbarItemBase)this.Window_Tile_Horizontally).Text = "Tile Horizontally";
			((TD.SandBar.ButtonItemBase)this.Window_Tile_Horizontally).Activate += new System.EventHandler(this.Window_Tile_Horizontally_Activate);
			((TD.SandBar.ToolbarItemBase)this.Window_Tile_Vertical).Text = "Tile Vertical";
			((TD.SandBar.ButtonItemBase)this.Window_Tile_Vertical).Activate += new System.EventHandler(this.Window_Tile_Vertical_Activate);
			((TD.SandBar.ToolbarItemBase)this.Tools_Move_Docked_Toolbars).BeginGroup = true;
			((TD.SandBar.ToolbarItemBase)this.Tools_Move_Docked_Toolbars).Text = "Move Docked Toolbars";
			((TD.SandBar.ButtonItemBase)this.Tools_Move_Docked_Toolbars).Activate += new System.EventHandler(this.Move_Activate);
			((TD.SandBar.ToolbarItemBase)this.Tools_Floating_Toolbars).BeginGroup = true;
			((TD.SandBar.ToolbarItemBase)this.Tools_Floating_Toolbars).Text = "Floating Toolbars";
			((TD.SandBar.ButtonItemBase)this.Tools_Floating_Toolbars).Activate += new System.EventHandler(this.Toolbars_Float_Activate);
			((TD.SandBar.ToolbarItemBase)this.Tools_Docked_Toolbars).Text = "Docked Toolbars";
			((TD.SandBar.ButtonItemBase)this.Tools_Docked_Toolbars).Activate += new System.EventHandler(this.Toolbars_Dock_Activate);
			((TD.SandBar.ToolbarItemBase)this.Tools_Save_Layout).BeginGroup = true;
			((TD.SandBar.ToolbarItemBase)this.Tools_Save_Layout).Text = "Save Toolbar Layout";
			((TD.SandBar.ButtonItemBase)this.Tools_Save_Layout).Activate += new System.EventHandler(this.Toolbars_Save_Activate);
			((TD.SandBar.ToolbarItemBase)this.Tools_Restore_Layout).Text = "Restore Toolbar Layout";
			((TD.SandBar.ButtonItemBase)this.Tools_Restore_Layout).Activate += new System.EventHandler(this.Toolbars_Restore_Activate);
			((TD.SandBar.MenuItemBase)this.Help_Menu).Items.AddRange(toolBarItems = new TD.SandBar.ToolbarItemBase[] {
														 this.Help_Web_Site,
														 this.Help_Manual,
														 this.Help_About});
			((TD.SandBar.ToolbarItemBase)this.Help_Menu).Text = "&Help";
			((TD.SandBar.ToolbarItemBase)this.Help_Web_Site).Text = "&Forums";
			((TD.SandBar.ButtonItemBase)this.Help_Web_Site).Activate += new System.EventHandler(this.Help_Online_Help_Activate);
			((TD.SandBar.ToolbarItemBase)this.Help_Manual).BeginGroup = true;
			this.Help_Manual.Shortcut = ((System.Windows.Forms.Shortcut)(System.Windows.Forms.Shortcut.F1));
			((TD.SandBar.ToolbarItemBase)this.Help_Manual).Text = "&Manual";
			((TD.SandBar.ButtonItemBase)this.Help_Manual).Activate += new System.EventHandler(this.Help_Contents_Activate);
			((TD.SandBar.ToolbarItemBase)this.Help_About).BeginGroup = true;
			((TD.SandBar.ToolbarItemBase)this.Help_About).Text = "About";
			((TD.SandBar.ButtonItemBase)this.Help_About).Activate += new System.EventHandler(this.Help_About_Activate);
			this.toolPublish.DockLine = 1;
			this.toolPublish.DockOffset = 1;
			this.toolPublish.Guid = new System.Guid("dcb05c2c-07aa-40a2-959f-0a62bc0297df");
			((TD.SandBar.ToolbarItemBaseCollection)this.toolPublish.Items).AddRange(toolBarItems = new TD.SandBar.ToolbarItemBase[] {
															this.btnFileWeb,
															this.PublishForm,
															this.EmailAttach,
															this.PublishPDFSingleColumn,
															this.PublishRTF,
															this.PDFFromView,
															this.Wallpaper,
															this.PDFFromFile,
															this.PDFSplice,
															this.PDFSplit,
															this.PublishSWF});
			this.toolPublish.Location = new System.Drawing.Point(184, 25);
			this.toolPublish.Name = "toolPublish";
		}

		#endregion
	}
}
