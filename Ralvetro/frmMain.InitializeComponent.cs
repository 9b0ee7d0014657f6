/*
 * Builds the main window's menu bar, toolbars, docks and dialogs, and wires their handlers.
 */
using System;

namespace Ralvetro {
	public partial class frmMain:System.Windows.Forms.Form {
		/// <summary>
		/// Ends by calling InitializeComponentPart2 through InitializeComponentPart5, in that
		/// order.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(Ralvetro.frmMain));
			this.sandBarManager1 = new TD.SandBar.SandBarManager();
			this.leftSandBarDock = new TD.SandBar.ToolBarContainer();
			this.rightSandBarDock = new TD.SandBar.ToolBarContainer();
			this.ColorSelector = new TD.SandBar.ButtonItem();
			this.bottomSandBarDock = new TD.SandBar.ToolBarContainer();
			this.topSandBarDock = new TD.SandBar.ToolBarContainer();
			this.Control_Menu = new TD.SandBar.MenuBar();
			this.File_Menu = new TD.SandBar.MenuBarItem();
			this.File_New = new TD.SandBar.MenuButtonItem();
			this.File_Open = new TD.SandBar.MenuButtonItem();
			this.File_Close = new TD.SandBar.MenuButtonItem();
			this.File_Save = new TD.SandBar.MenuButtonItem();
			this.File_Save_As = new TD.SandBar.MenuButtonItem();
			this.File_Associate = new TD.SandBar.MenuButtonItem();
			this.File_Page_Setup = new TD.SandBar.MenuButtonItem();
			this.File_Print_Preview = new TD.SandBar.MenuButtonItem();
			this.File_Print = new TD.SandBar.MenuButtonItem();
			this.File_Exit = new TD.SandBar.MenuButtonItem();
			this.Edit_Menu = new TD.SandBar.MenuBarItem();
			this.Edit_Undo = new TD.SandBar.MenuButtonItem();
			this.Edit_Redo = new TD.SandBar.MenuButtonItem();
			this.Edit_Cut = new TD.SandBar.MenuButtonItem();
			this.Edit_Copy = new TD.SandBar.MenuButtonItem();
			this.Edit_Paste = new TD.SandBar.MenuButtonItem();
			this.Edit_Paste_Special = new TD.SandBar.MenuButtonItem();
			this.Edit_Paste_in_Front = new TD.SandBar.MenuButtonItem();
			this.Edit_Paste_in_Back = new TD.SandBar.MenuButtonItem();
			this.Edit_Paste_at_Top = new TD.SandBar.MenuButtonItem();
			this.Edit_Paste_at_Bottom = new TD.SandBar.MenuButtonItem();
			this.Edit_Duplicate = new TD.SandBar.MenuButtonItem();
			this.Edit_Clear = new TD.SandBar.MenuButtonItem();
			this.Edit_Select_All = new TD.SandBar.MenuButtonItem();
			this.Edit_Find_Replace = new TD.SandBar.MenuButtonItem();
			this.Edit_Find_Previous = new TD.SandBar.MenuButtonItem();
			this.Edit_Find_Next = new TD.SandBar.MenuButtonItem();
			this.Edit_Replace_Special = new TD.SandBar.MenuButtonItem();
			this.Edit_Replace_Underscores_With_Spaces = new TD.SandBar.MenuButtonItem();
			this.Edit_Replace_Spaces_With_Commas = new TD.SandBar.MenuButtonItem();
			this.Edit_Go_To = new TD.SandBar.MenuButtonItem();
			this.View_Menu = new TD.SandBar.MenuBarItem();
			this.View_Fit_In_Window_Height = new TD.SandBar.MenuButtonItem();
			this.View_Actual_Size = new TD.SandBar.MenuButtonItem();
			this.View_Fit_In_Window_Width = new TD.SandBar.MenuButtonItem();
			this.View_Zoom_In = new TD.SandBar.MenuButtonItem();
			this.View_Zoom_Out = new TD.SandBar.MenuButtonItem();
			this.Outline_Menu = new TD.SandBar.MenuBarItem();
			this.Outline_Sentence = new TD.SandBar.MenuButtonItem();
			this.Outline_Topic = new TD.SandBar.MenuButtonItem();
			this.Outline_Mind_Map = new TD.SandBar.MenuButtonItem();
			this.Outline_Figure_Based_Paper = new TD.SandBar.MenuButtonItem();
			this.Outline_Technical_Manual = new TD.SandBar.MenuButtonItem();
			this.Outline_Reference_Manual = new TD.SandBar.MenuButtonItem();
			this.Outline_eBook = new TD.SandBar.MenuButtonItem();
			this.Outline_FAQ_and_Example_Book = new TD.SandBar.MenuButtonItem();
			this.Outline_Project_Book = new TD.SandBar.MenuButtonItem();
			this.Outline_Subject_Area_Book = new TD.SandBar.MenuButtonItem();
			this.Outline_Multiple_Author_Book = new TD.SandBar.MenuButtonItem();
			this.Insert_Text_Menu = new TD.SandBar.MenuBarItem();
			this.Insert_Text_Copyright_Line = new TD.SandBar.MenuButtonItem();
			this.Insert_Text_Trademark = new TD.SandBar.MenuButtonItem();
			this.Insert_Text_AHead = new TD.SandBar.MenuButtonItem();
			this.Insert_BHead = new TD.SandBar.MenuButtonItem();
			this.Insert_CHead = new TD.SandBar.MenuButtonItem();
			this.Insert_Text_ArtInText = new TD.SandBar.MenuButtonItem();
			this.Insert_Text_Bulleted_List = new TD.SandBar.MenuButtonItem();
			this.Insert_Text_Numbered_List = new TD.SandBar.MenuButtonItem();
			this.Insert_Text_Variable_List = new TD.SandBar.MenuButtonItem();
			this.Insert_IntroductionParagraph = new TD.SandBar.MenuButtonItem();
			this.Insert_SupportParagraph = new TD.SandBar.MenuButtonItem();
			this.Insert_Transition = new TD.SandBar.MenuButtonItem();
			this.Insert_ExplanationParagraph = new TD.SandBar.MenuButtonItem();
			this.Insert_ChoiceParagraph = new TD.SandBar.MenuButtonItem();
			this.Insert_EvaluationParagraph = new TD.SandBar.MenuButtonItem();
			this.Insert_SummaryParagraph = new TD.SandBar.MenuButtonItem();
			this.InsertFootnoteReference = new TD.SandBar.MenuButtonItem();
			this.Insert_Book = new TD.SandBar.MenuButtonItem();
			this.Insert_WebPage = new TD.SandBar.MenuButtonItem();
			this.Insert_Patent = new TD.SandBar.MenuButtonItem();
			this.Insert_TechnicalReport = new TD.SandBar.MenuButtonItem();
			this.Insert_Thesis = new TD.SandBar.MenuButtonItem();
			this.Insert_JournalArticle = new TD.SandBar.MenuButtonItem();
			this.Insert_Proceedings = new TD.SandBar.MenuButtonItem();
			this.Insert_Standard = new TD.SandBar.MenuButtonItem();
			this.Insert_Letter = new TD.SandBar.MenuButtonItem();
			this.Grammar_Menu = new TD.SandBar.MenuBarItem();
			this.SpellCheck = new TD.SandBar.MenuButtonItem();
			this.Thesaurus = new TD.SandBar.MenuButtonItem();
			this.Language_SpellAsYouGo = new TD.SandBar.MenuButtonItem();
			this.Language_MatchingWords = new TD.SandBar.MenuButtonItem();
			this.RelatedWords = new TD.SandBar.MenuButtonItem();
			this.ThesaurusWordLookup = new TD.SandBar.MenuButtonItem();
			this.Language_Suggestions = new TD.SandBar.MenuButtonItem();
			this.Language_Word_Finder = new TD.SandBar.MenuButtonItem();
			this.Language_Noun_Substrings = new TD.SandBar.MenuButtonItem();
			this.Language_Verb_Substrings = new TD.SandBar.MenuButtonItem();
			this.Language_Adjective_Substrings = new TD.SandBar.MenuButtonItem();
			this.Language_Adverb_Substrings = new TD.SandBar.MenuButtonItem();
			this.menuBuildKeywordList = new TD.SandBar.MenuButtonItem();
			this.menuFindPictorialReference = new TD.SandBar.MenuButtonItem();
			this.menuBrowseForNewsReferences = new TD.SandBar.MenuButtonItem();
			this.menuBrowseForWebReferences = new TD.SandBar.MenuButtonItem();
			this.menuBrowseForBookReferences = new TD.SandBar.MenuButtonItem();
			this.menuBrowseForGovernmentReferences = new TD.SandBar.MenuButtonItem();
			this.Language_Menu = new TD.SandBar.MenuBarItem();
			this.Language_Syntax_Highlighting = new TD.SandBar.MenuButtonItem();
			this.Language_From_Document = new TD.SandBar.MenuButtonItem();
			this.Language_CS = new TD.SandBar.MenuButtonItem();
			this.Language_VB = new TD.SandBar.MenuButtonItem();
			this.Language_VBS = new TD.SandBar.MenuButtonItem();
			this.Language_SQL = new TD.SandBar.MenuButtonItem();
			this.Language_XML = new TD.SandBar.MenuButtonItem();
			this.Language_XSD = new TD.SandBar.MenuButtonItem();
			this.Language_XSL = new TD.SandBar.MenuButtonItem();
			this.Language_WSDL = new TD.SandBar.MenuButtonItem();
			this.Language_DTD = new TD.SandBar.MenuButtonItem();
			this.Language_HTML = new TD.SandBar.MenuButtonItem();
			this.Language_ASPX = new TD.SandBar.MenuButtonItem();
			this.Language_JS = new TD.SandBar.MenuButtonItem();
			this.Language_CSS = new TD.SandBar.MenuButtonItem();
			this.Language_JSP = new TD.SandBar.MenuButtonItem();
			this.Language_PY = new TD.SandBar.MenuButtonItem();
			this.Language_Execute_as_Windows_Script = new TD.SandBar.MenuButtonItem();
			this.Bookmarks_Menu = new TD.SandBar.MenuBarItem();
			this.Bookmarks_Add_To_Favorites = new TD.SandBar.MenuButtonItem();
			this.Bookmarks_Organize_Favorites = new TD.SandBar.MenuButtonItem();
			this.Bookmarks_Toggle = new TD.SandBar.MenuButtonItem();
			this.Bookmarks_Previous = new TD.SandBar.MenuButtonItem();
			this.Bookmarks_Next = new TD.SandBar.MenuButtonItem();
			this.Bookmarks_Clear = new TD.SandBar.MenuButtonItem();
			this.Image_Menu = new TD.SandBar.MenuBarItem();
			this.CopyImage = new TD.SandBar.MenuButtonItem();
			this.menuDesignToIllustration = new TD.SandBar.MenuButtonItem();
			this.menuIllustrationToDesign = new TD.SandBar.MenuButtonItem();
			this.Image_Mode = new TD.SandBar.MenuButtonItem();
			this.Image_Mode_Black_and_White = new TD.SandBar.MenuButtonItem();
			this.Image_Mode_Grayscale = new TD.SandBar.MenuButtonItem();
			this.Image_Mode_Transparent_GIF = new TD.SandBar.MenuButtonItem();
			this.Image_Adjustments = new TD.SandBar.MenuButtonItem();
			this.Image_Adjustments_Contrast = new TD.SandBar.MenuButtonItem();
			this.Image_Adjustments_Color = new TD.SandBar.MenuButtonItem();
			this.Image_Adjustments_Gamma = new TD.SandBar.MenuButtonItem();
			this.Image_Adjustments_Invert = new TD.SandBar.MenuButtonItem();
			this.Image_Resize = new TD.SandBar.MenuButtonItem();
			this.Image_Crop = new TD.SandBar.MenuButtonItem();
			this.Image_Rotate = new TD.SandBar.MenuButtonItem();
			this.menuRotate180degrees = new TD.SandBar.MenuButtonItem();
			this.menuRotate90Clockwise = new TD.SandBar.MenuButtonItem();
			this.menuRotate90Counter = new TD.SandBar.MenuButtonItem();
			this.Image_Rotate_Flip_Horizontal = new TD.SandBar.MenuButtonItem();
			this.Image_Rotate_Flip_Vertical = new TD.SandBar.MenuButtonItem();
			this.menuRotateSpecifiedAmount = new TD.SandBar.MenuButtonItem();
			this.menuRotateSpecifiedAmountCounter = new TD.SandBar.MenuButtonItem();
			this.Image_Screen_Capture = new TD.SandBar.MenuButtonItem();
			this.Image_Flood_Fill = new TD.SandBar.MenuButtonItem();
			this.Image_Iconify_16 = new TD.SandBar.MenuButtonItem();
			this.Image_Iconify_32 = new TD.SandBar.MenuButtonItem();
			this.Image_Iconify_48 = new TD.SandBar.MenuButtonItem();
			this.Image_Iconify_96 = new TD.SandBar.MenuButtonItem();
			this.Image_Iconify_Custom = new TD.SandBar.MenuButtonItem();
			this.File_Revert = new TD.SandBar.MenuButtonItem();
			this.File_Rename = new TD.SandBar.MenuButtonItem();
			this.Color_Menu = new TD.SandBar.MenuBarItem();
			this.Color_Wheel = new TD.SandBar.MenuButtonItem();
			this.Color_Picker = new TD.SandBar.MenuButtonItem();
			this.Color_Dropper = new TD.SandBar.MenuButtonItem();
			this.Technique_Menu = new TD.SandBar.MenuBarItem();
			this.Technique_Photo_To_Sketch = new TD.SandBar.MenuButtonItem();
			this.Technique_Erase_Noise = new TD.SandBar.MenuButtonItem();
			this.Technique_Replace_With_White = new TD.SandBar.MenuButtonItem();
			this.Technique_Replace_With_Black = new TD.SandBar.MenuButtonItem();
			this.Technique_Replace_Black_With_Brush_Strokes = new TD.SandBar.MenuButtonItem();
			this.menuDirectX3dRectangle = new TD.SandBar.MenuButtonItem();
			this.menuDirectX3DPolygon = new TD.SandBar.MenuButtonItem();
			this.Tool_Menu = new TD.SandBar.MenuBarItem();
			this.menuShrinkToolWidthOnePixel = new TD.SandBar.MenuButtonItem();
			this.menuEnlargeToolWidthOnePixel = new TD.SandBar.MenuButtonItem();
			this.menuShrinkToolWidthTenPixels = new TD.SandBar.MenuButtonItem();
			this.menuEnlargeToolWidthTenPixels = new TD.SandBar.MenuButtonItem();
			this.menuEraserSoft = new TD.SandBar.MenuButtonItem();
			this.menuEraserHard = new TD.SandBar.MenuButtonItem();
			this.menuClay = new TD.SandBar.MenuButtonItem();
			this.menuFlatBrush = new TD.SandBar.MenuButtonItem();
			this.menuFilbertBrush = new TD.SandBar.MenuButtonItem();
			this.menuOvalWashBrush = new TD.SandBar.MenuButtonItem();
			this.menuBlackMopBrush = new TD.SandBar.MenuButtonItem();
			this.menuWhiteMopBrush = new TD.SandBar.MenuButtonItem();
			this.menuSquareWashBrush = new TD.SandBar.MenuButtonItem();
			this.menuSkyWashBrush = new TD.SandBar.MenuButtonItem();
			this.menuTechnicalPen = new TD.SandBar.MenuButtonItem();
			this.menuPencil = new TD.SandBar.MenuButtonItem();
			this.menuColoredPencil = new TD.SandBar.MenuButtonItem();
			this.menuScriptLinerBrush = new TD.SandBar.MenuButtonItem();
			this.menuHighlinerBrush = new TD.SandBar.MenuButtonItem();
			this.menuRoundBrush = new TD.SandBar.MenuButtonItem();
			this.menuRollerballPen = new TD.SandBar.MenuButtonItem();
			this.menuDipPen = new TD.SandBar.MenuButtonItem();
			this.AntiAlias = new TD.SandBar.MenuButtonItem();
			this.menuantialiasedrendering = new TD.SandBar.MenuButtonItem();
			this.menuHighQualityLowSpeed = new TD.SandBar.MenuButtonItem();
			this.menuHighSpeedLowQuality = new TD.SandBar.MenuButtonItem();
			this.menuNoantialiasing = new TD.SandBar.MenuButtonItem();
			this.Process_Menu = new TD.SandBar.MenuBarItem();
			this.Process_OCR = new TD.SandBar.MenuButtonItem();
			this.Process_Emboss = new TD.SandBar.MenuButtonItem();
			this.Process_Threshold = new TD.SandBar.MenuButtonItem();
			this.Process_Orientation_Edges = new TD.SandBar.MenuButtonItem();
			this.Process_Vertical_Edges = new TD.SandBar.MenuButtonItem();
			this.Process_Horizontal_Edges = new TD.SandBar.MenuButtonItem();
			this.Process_Smooth_Edges = new TD.SandBar.MenuButtonItem();
			this.Process_Sharp_Edges = new TD.SandBar.MenuButtonItem();
			this.Filter_Menu = new TD.SandBar.MenuBarItem();
			this.Filter_Blur = new TD.SandBar.MenuButtonItem();
			this.Filter_Smooth = new TD.SandBar.MenuButtonItem();
			this.Filter_Sharpen = new TD.SandBar.MenuButtonItem();
			this.Filter_Sharpen_Edges = new TD.SandBar.MenuButtonItem();
			this.Filter_Jitter = new TD.SandBar.MenuButtonItem();
			this.Filter_Sphere = new TD.SandBar.MenuButtonItem();
			this.Filter_Grid = new TD.SandBar.MenuButtonItem();
			this.Filter_Last_Filter = new TD.SandBar.MenuButtonItem();
			this.Filter_Extract = new TD.SandBar.MenuButtonItem();
			this.Filter_Gallery = new TD.SandBar.MenuButtonItem();
			this.Filter_Liquify = new TD.SandBar.MenuButtonItem();
			this.Filter_Pattern = new TD.SandBar.MenuButtonItem();
			this.Filter_Colors = new TD.SandBar.MenuButtonItem();
			this.Filter_Create = new TD.SandBar.MenuButtonItem();
			this.Filter_Distort = new TD.SandBar.MenuButtonItem();
			this.Filter_Stylize = new TD.SandBar.MenuButtonItem();
			this.Filter_Texture = new TD.SandBar.MenuButtonItem();
			this.Filter_Video = new TD.SandBar.MenuButtonItem();
			this.Select_Menu = new TD.SandBar.MenuBarItem();
			this.Select_Draw = new TD.SandBar.MenuButtonItem();
			this.Select_All = new TD.SandBar.MenuButtonItem();
			this.Select_Deselect = new TD.SandBar.MenuButtonItem();
			this.Select_Inverse = new TD.SandBar.MenuButtonItem();
			this.Select_Previous = new TD.SandBar.MenuButtonItem();
			this.Select_Next = new TD.SandBar.MenuButtonItem();
			this.Select_Similar = new TD.SandBar.MenuButtonItem();
			this.Select_Number = new TD.SandBar.MenuButtonItem();
			this.Page_Menu = new TD.SandBar.MenuBarItem();
			this.Format_Document_Properties = new TD.SandBar.MenuButtonItem();
			this.Arrange_Layout = new TD.SandBar.MenuButtonItem();
			this.Color_Document_Background = new TD.SandBar.MenuButtonItem();
			this.Arrange_Grid = new TD.SandBar.MenuButtonItem();
			this.Arrange_Snap_To = new TD.SandBar.MenuButtonItem();
			this.Shape_Menu = new TD.SandBar.MenuBarItem();
			this.Shape_Draw = new TD.SandBar.MenuButtonItem();
			this.Shape_Draw_Flowchart = new TD.SandBar.MenuButtonItem();
			this.Shape_Picture = new TD.SandBar.MenuButtonItem();
			this.Shape_Black_Box = new TD.SandBar.MenuButtonItem();
			this.Shape_White_Box = new TD.SandBar.MenuButtonItem();
			this.Shape_Expansion = new TD.SandBar.MenuButtonItem();
			this.Shape_Group = new TD.SandBar.MenuButtonItem();
			this.Shape_Ungroup = new TD.SandBar.MenuButtonItem();
			this.Color_Shape_Gradient_Bar = new TD.SandBar.MenuButtonItem();
			this.Color_Shape_Gradient_Fill = new TD.SandBar.MenuButtonItem();
			this.Color_Shape = new TD.SandBar.MenuButtonItem();
			this.Format_Size = new TD.SandBar.MenuButtonItem();
			this.Arrange_Rotate = new TD.SandBar.MenuButtonItem();
			this.menuTexture = new TD.SandBar.MenuButtonItem();
			this.menuMaskTexture = new TD.SandBar.MenuButtonItem();
			this.menuShadedTexture = new TD.SandBar.MenuButtonItem();
			this.menuDuplicateConcentric = new TD.SandBar.MenuButtonItem();
			this.Sequence_Menu = new TD.SandBar.MenuBarItem();
			this.Sequence_Play = new TD.SandBar.MenuButtonItem();
			this.Sequence_Rewind = new TD.SandBar.MenuButtonItem();
			this.Sequence_Go_To_End = new TD.SandBar.MenuButtonItem();
			this.Sequence_Step_Forward = new TD.SandBar.MenuButtonItem();
			this.Sequence_Step_Backward = new TD.SandBar.MenuButtonItem();
			this.Sequence_Test_Movie = new TD.SandBar.MenuButtonItem();
			this.Sequence_Test_Scene = new TD.SandBar.MenuButtonItem();
			this.Sequence_Loop_Playback = new TD.SandBar.MenuButtonItem();
			this.Sequence_Play_All_Scenes = new TD.SandBar.MenuButtonItem();
			this.Sequence_Mute = new TD.SandBar.MenuButtonItem();
			this.Sequence_Live_Preview = new TD.SandBar.MenuButtonItem();
			this.Table_Menu = new TD.SandBar.MenuBarItem();
			this.Table_Draw = new TD.SandBar.MenuButtonItem();
			this.Table_Insert = new TD.SandBar.MenuButtonItem();
			this.Form_Menu = new TD.SandBar.MenuBarItem();
			this.Shape_Text_Box = new TD.SandBar.MenuButtonItem();
			this.Shape_Image_Button = new TD.SandBar.MenuButtonItem();
			this.Shape_Link_Button = new TD.SandBar.MenuButtonItem();
			this.menuLinkURLButton = new TD.SandBar.MenuButtonItem();
			this.Shape_Submit_Button = new TD.SandBar.MenuButtonItem();
			this.menuFlashMovie = new TD.SandBar.MenuButtonItem();
			this.menuRemoveFormElement = new TD.SandBar.MenuButtonItem();
			this.Layer_Menu = new TD.SandBar.MenuBarItem();
			this.Color_Shape_Translucency = new TD.SandBar.MenuButtonItem();
			this.Color_Shape_Shadow = new TD.SandBar.MenuButtonItem();
			this.Format_Shadow_Width = new TD.SandBar.MenuButtonItem();
			this.Format_Shadow_Height = new TD.SandBar.MenuButtonItem();
			this.Format_Border_Line_Transparency = new TD.SandBar.MenuButtonItem();
			this.Format_Transparency = new TD.SandBar.MenuButtonItem();
			this.menuBringToFront = new TD.SandBar.MenuButtonItem();
			this.menuSendToBack = new TD.SandBar.MenuButtonItem();
			this.Text_Menu = new TD.SandBar.MenuBarItem();
			this.Format_Font = new TD.SandBar.MenuButtonItem();
			this.Color_Shape_Text = new TD.SandBar.MenuButtonItem();
			this.Format_Size_To_Text = new TD.SandBar.MenuButtonItem();
			this.menuDownloadFonts = new TD.SandBar.MenuButtonItem();
			this.Line_Menu = new TD.SandBar.MenuBarItem();
			this.Format_Line_Thickness = new TD.SandBar.MenuButtonItem();
			this.Format_Line_Style = new TD.SandBar.MenuButtonItem();
			this.Color_Shape_Border_Line = new TD.SandBar.MenuButtonItem();
			this.Connector_Menu = new TD.SandBar.MenuBarItem();
			this.Connector_Draw = new TD.SandBar.MenuButtonItem();
			this.Connector_Draw_Relations = new TD.SandBar.MenuButtonItem();
			this.Connector_Single_Segment = new TD.SandBar.MenuButtonItem();
			this.Connector_Multi_Segment = new TD.SandBar.MenuButtonItem();
			this.Connector_Perpendicular = new TD.SandBar.MenuButtonItem();
			this.Connector_Curved = new TD.SandBar.MenuButtonItem();
			this.menuConnectorText = new TD.SandBar.MenuButtonItem();
			this.Effect_Menu = new TD.SandBar.MenuBarItem();
			this.menuDecreaseRaysByOne = new TD.SandBar.MenuButtonItem();
			this.menuIncreaseRaysByOne = new TD.SandBar.MenuButtonItem();
			this.menuDecreaseRaysByTen = new TD.SandBar.MenuButtonItem();
			this.menuIncreaseRaysByTen = new TD.SandBar.MenuButtonItem();
			this.menuAirBrush = new TD.SandBar.MenuButtonItem();
			this.menuAirSprayer = new TD.SandBar.MenuButtonItem();
			this.menuFanBrush = new TD.SandBar.MenuButtonItem();
			this.menuSmudge = new TD.SandBar.MenuButtonItem();
			this.menuQuantizePaintedColor = new TD.SandBar.MenuButtonItem();
			this.menuPaintedColorToWhite = new TD.SandBar.MenuButtonItem();
			this.menuPaintedColorToBlack = new TD.SandBar.MenuButtonItem();
			this.menuLightenPaintedColor = new TD.SandBar.MenuButtonItem();
			this.menuDarkenPaintedColor = new TD.SandBar.MenuButtonItem();
			this.menuHighlightEdges = new TD.SandBar.MenuButtonItem();
			this.menuShadowEdges = new TD.SandBar.MenuButtonItem();
			this.Insert_Menu = new TD.SandBar.MenuBarItem();
			this.Color_Create_Palette = new TD.SandBar.MenuButtonItem();
			this.Color_Gradient_Palette = new TD.SandBar.MenuButtonItem();
			this.Color_Translucent_Palette = new TD.SandBar.MenuButtonItem();
			this.Insert_Problem_Statement = new TD.SandBar.MenuButtonItem();
			this.Insert_Brainstorm = new TD.SandBar.MenuButtonItem();
			this.Insert_Cause_and_Effect = new TD.SandBar.MenuButtonItem();
			this.Insert_Cause_and_Effect_Stable_Loop = new TD.SandBar.MenuButtonItem();
			this.Insert_Cause_and_Effect_Unstable_Loop = new TD.SandBar.MenuButtonItem();
			this.Insert_Chronology = new TD.SandBar.MenuButtonItem();
			this.Insert_Pros_and_Cons = new TD.SandBar.MenuButtonItem();
			this.Insert_Matrix_Outcome_Prediction_Chance = new TD.SandBar.MenuButtonItem();
			this.Insert_Matrix_Weighted_Ranking = new TD.SandBar.MenuButtonItem();
			this.Insert_Matrix_Hypothesis_Testing = new TD.SandBar.MenuButtonItem();
			this.Insert_Matrix_Utility_of_Option_vs_Outcome = new TD.SandBar.MenuButtonItem();
			this.Insert_Matrix_2x2 = new TD.SandBar.MenuButtonItem();
			this.Insert_Matrix_4x2 = new TD.SandBar.MenuButtonItem();
			this.menuRoundRectangle = new TD.SandBar.MenuButtonItem();
			this.Server_Menu = new TD.SandBar.MenuBarItem();
			this.Server_Copy_URL = new TD.SandBar.MenuButtonItem();
			this.Server_Browse = new TD.SandBar.MenuButtonItem();
			this.Server_Folder_Browse = new TD.SandBar.MenuButtonItem();
			this.Server_File_Browse = new TD.SandBar.MenuButtonItem();
			this.Server_Start = new TD.SandBar.MenuButtonItem();
			this.Server_Stop = new TD.SandBar.MenuButtonItem();
			this.Publish_Menu = new TD.SandBar.MenuBarItem();
			this.Publish_Web_Page = new TD.SandBar.MenuButtonItem();
			this.ASPNETForm = new TD.SandBar.MenuButtonItem();
			this.Publish_Email_As_Attachment = new TD.SandBar.MenuButtonItem();
			this.Publish_Text_PDF_Single_Column = new TD.SandBar.MenuButtonItem();
			this.Publish_Text_As_Rich_Text_File = new TD.SandBar.MenuButtonItem();
			this.Publish_Image_PDF_From_View = new TD.SandBar.MenuButtonItem();
			this.Publish_Wallpaper_From_View = new TD.SandBar.MenuButtonItem();
			this.Publish_Image_PDF_From_File = new TD.SandBar.MenuButtonItem();
			this.Publish_Splice_PDF_Files = new TD.SandBar.MenuButtonItem();
			this.Publish_Split_PDF_Into_Page_Files = new TD.SandBar.MenuButtonItem();
			this.Publish_SWF_Animation = new TD.SandBar.MenuButtonItem();
			this.DesignToAnimation = new TD.SandBar.MenuButtonItem();
			this.Publish_Explore = new TD.SandBar.MenuButtonItem();
			this.Window_Menu = new TD.SandBar.MenuBarItem();
			this.Window_New_Window = new TD.SandBar.MenuButtonItem();
			this.Window_Cascade = new TD.SandBar.MenuButtonItem();
			this.Window_Tile_Horizontally = new TD.SandBar.MenuButtonItem();
			this.Window_Tile_Vertical = new TD.SandBar.MenuButtonItem();
			this.Tools_Move_Docked_Toolbars = new TD.SandBar.MenuButtonItem();
			this.Tools_Floating_Toolbars = new TD.SandBar.MenuButtonItem();
			this.Tools_Docked_Toolbars = new TD.SandBar.MenuButtonItem();
			this.Tools_Save_Layout = new TD.SandBar.MenuButtonItem();
			this.Tools_Restore_Layout = new TD.SandBar.MenuButtonItem();
			this.Help_Menu = new TD.SandBar.MenuBarItem();
			this.Help_Web_Site = new TD.SandBar.MenuButtonItem();
			this.Help_Manual = new TD.SandBar.MenuButtonItem();
			this.Help_About = new TD.SandBar.MenuButtonItem();
			this.toolPublish = new TD.SandBar.ToolBar();
			this.btnFileWeb = new TD.SandBar.ButtonItem();
			this.PublishForm = new TD.SandBar.ButtonItem();
			this.EmailAttach = new TD.SandBar.ButtonItem();
			this.PublishPDFSingleColumn = new TD.SandBar.ButtonItem();
			this.PublishRTF = new TD.SandBar.ButtonItem();
			this.PDFFromView = new TD.SandBar.ButtonItem();
			this.Wallpaper = new TD.SandBar.ButtonItem();
			this.PDFFromFile = new TD.SandBar.ButtonItem();
			this.PDFSplice = new TD.SandBar.ButtonItem();
			this.PDFSplit = new TD.SandBar.ButtonItem();
			this.PublishSWF = new TD.SandBar.ButtonItem();
			this.toolSelections = new TD.SandBar.ToolBar();
			this.Selector = new TD.SandBar.ButtonItem();
			this.toolRays = new TD.SandBar.ToolBar();
			this.WidthMinus1 = new TD.SandBar.ButtonItem();
			this.WidthPlus1 = new TD.SandBar.ButtonItem();
			this.WidthMinus10 = new TD.SandBar.ButtonItem();
			this.WidthPlus10 = new TD.SandBar.ButtonItem();
			this.toolBrushes = new TD.SandBar.ToolBar();
			this.Eraser2 = new TD.SandBar.ButtonItem();
			this.Eraser1 = new TD.SandBar.ButtonItem();
			this.Clay = new TD.SandBar.ButtonItem();
			this.Flat = new TD.SandBar.ButtonItem();
			this.Filbert = new TD.SandBar.ButtonItem();
			this.OvalWash = new TD.SandBar.ButtonItem();
			this.BlackMop = new TD.SandBar.ButtonItem();
			this.WhiteMop = new TD.SandBar.ButtonItem();
			this.SquareWash = new TD.SandBar.ButtonItem();
			this.Skywash = new TD.SandBar.ButtonItem();
			this.toolPens = new TD.SandBar.ToolBar();
			this.PencilBlack = new TD.SandBar.ButtonItem();
			this.PencilColored = new TD.SandBar.ButtonItem();
			this.ScriptLiner = new TD.SandBar.ButtonItem();
			this.Highliner = new TD.SandBar.ButtonItem();
			this.Round = new TD.SandBar.ButtonItem();
			this.PenTechnical = new TD.SandBar.ButtonItem();
			this.PenRollerball = new TD.SandBar.ButtonItem();
			this.PenDip = new TD.SandBar.ButtonItem();
			this.toolMain = new TD.SandBar.ToolBar();
			this.btnFileNew = new TD.SandBar.ButtonItem();
			this.btnFileOpen = new TD.SandBar.ButtonItem();
			this.btnFileSave = new TD.SandBar.ButtonItem();
			this.btnFilePrint = new TD.SandBar.ButtonItem();
			this.toolColor = new TD.SandBar.ToolBar();
			this.ColorWheel = new TD.SandBar.ButtonItem();
			this.ShapeColorDropper = new TD.SandBar.ButtonItem();
			this.toolSelect = new TD.SandBar.ToolBar();
			this.ModelModify = new TD.SandBar.ButtonItem();
			this.toolPage = new TD.SandBar.ToolBar();
			this.DocumentProperties = new TD.SandBar.ButtonItem();
			this.ShapeLayout = new TD.SandBar.ButtonItem();
			this.toolShapes = new TD.SandBar.ToolBar();
			this.ModelShape = new TD.SandBar.ButtonItem();
			this.ModelFlow = new TD.SandBar.ButtonItem();
			this.ShapeIcon = new TD.SandBar.ButtonItem();
			this.ShapeBlackHorizontal = new TD.SandBar.ButtonItem();
			this.GradientBar = new TD.SandBar.ButtonItem();
			this.Gradient = new TD.SandBar.ButtonItem();
			this.ShapeResize = new TD.SandBar.ButtonItem();
			this.ShapeRotate = new TD.SandBar.ButtonItem();
			this.toolTables = new TD.SandBar.ToolBar();
			this.ModelTable = new TD.SandBar.ButtonItem();
			this.ShapeClass = new TD.SandBar.ButtonItem();
			this.toolConnectors = new TD.SandBar.ToolBar();
			this.ModelConnector = new TD.SandBar.ButtonItem();
			this.ModelRelations = new TD.SandBar.ButtonItem();
			this.SegmentPolyline = new TD.SandBar.ButtonItem();
			this.PolyLine = new TD.SandBar.ButtonItem();
			this.Perpendicular = new TD.SandBar.ButtonItem();
			this.Curved = new TD.SandBar.ButtonItem();
			this.buttonConnectorText = new TD.SandBar.ButtonItem();
			this.toolEffects = new TD.SandBar.ToolBar();
			this.RaysMinus1 = new TD.SandBar.ButtonItem();
			this.RaysPlus1 = new TD.SandBar.ButtonItem();
			this.RaysMinus10 = new TD.SandBar.ButtonItem();
			this.RaysPlus10 = new TD.SandBar.ButtonItem();
			this.Airbrush = new TD.SandBar.ButtonItem();
			this.AirSprayer = new TD.SandBar.ButtonItem();
			this.BrushFan = new TD.SandBar.ButtonItem();
			this.Bleed = new TD.SandBar.ButtonItem();
			this.Quantize = new TD.SandBar.ButtonItem();
			this.WhiteMask = new TD.SandBar.ButtonItem();
			this.BlackMask = new TD.SandBar.ButtonItem();
			this.Lighten = new TD.SandBar.ButtonItem();
			this.Darken = new TD.SandBar.ButtonItem();
			this.toolOutline = new TD.SandBar.ToolBar();
			this.toolSentenceOutline = new TD.SandBar.ButtonItem();
			this.toolTopicOutline = new TD.SandBar.ButtonItem();
			this.toolMindMap = new TD.SandBar.ButtonItem();
			this.toolBulletList = new TD.SandBar.ButtonItem();
			this.toolNumberedList = new TD.SandBar.ButtonItem();
			this.toolVariableList = new TD.SandBar.ButtonItem();
			this.toolBookmark = new TD.SandBar.ButtonItem();
			this.toolServer = new TD.SandBar.ToolBar();
			this.toolCopyURL = new TD.SandBar.ButtonItem();
			this.toolBrowse = new TD.SandBar.ButtonItem();
			this.toolBrowseForFolder = new TD.SandBar.ButtonItem();
			this.toolBrowseFile = new TD.SandBar.ButtonItem();
			this.toolStart = new TD.SandBar.ButtonItem();
			this.toolStop = new TD.SandBar.ButtonItem();
			this.toolLanguage = new TD.SandBar.ToolBar();
			this.toolSyntaxHighlighting = new TD.SandBar.ButtonItem();
			this.toolcs = new TD.SandBar.ButtonItem();
			this.toolVB = new TD.SandBar.ButtonItem();
			this.toolVBS = new TD.SandBar.ButtonItem();
			this.toolSQL = new TD.SandBar.ButtonItem();
			this.toolXML = new TD.SandBar.ButtonItem();
			this.toolXSD = new TD.SandBar.ButtonItem();
			this.toolXSL = new TD.SandBar.ButtonItem();
			this.toolWSDL = new TD.SandBar.ButtonItem();
			this.typeDTD = new TD.SandBar.ButtonItem();
			this.typeHTM = new TD.SandBar.ButtonItem();
			this.typeASPX = new TD.SandBar.ButtonItem();
			this.typeJS = new TD.SandBar.ButtonItem();
			this.typeCSS = new TD.SandBar.ButtonItem();
			this.typeJSP = new TD.SandBar.ButtonItem();
			this.toolPY = new TD.SandBar.ButtonItem();
			this.toolGrammar = new TD.SandBar.ToolBar();
			this.toolDocumentSpelling = new TD.SandBar.ButtonItem();
			this.toolDocumentThesaurus = new TD.SandBar.ButtonItem();
			this.toolSpellingSuggestions = new TD.SandBar.ButtonItem();
			this.toolDefinitions = new TD.SandBar.ButtonItem();
			this.toolRelatedWords = new TD.SandBar.ButtonItem();
			this.toolSynonyms = new TD.SandBar.ButtonItem();
			this.toolAlternatives = new TD.SandBar.ButtonItem();
			this.toolWordFinder2 = new TD.SandBar.ButtonItem();
			this.toolLayers = new TD.SandBar.ToolBar();
			this.Transparency = new TD.SandBar.ButtonItem();
			this.ShapeInvisible = new TD.SandBar.ButtonItem();
			this.buttonBringToFront = new TD.SandBar.ButtonItem();
			this.buttonSendToBack = new TD.SandBar.ButtonItem();
			this.toolText = new TD.SandBar.ToolBar();
			this.ShapeFont = new TD.SandBar.ButtonItem();
			this.ShapeAutoWidth = new TD.SandBar.ButtonItem();
			this.toolForm = new TD.SandBar.ToolBar();
			this.ShapeTextBox = new TD.SandBar.ButtonItem();
			this.ShapeImageButton = new TD.SandBar.ButtonItem();
			this.ShapeLinkButton = new TD.SandBar.ButtonItem();
			this.ShapeButton = new TD.SandBar.ButtonItem();
			this.statusBar = new System.Windows.Forms.StatusBar();
			this.FileOpenDialog = new System.Windows.Forms.OpenFileDialog();
			this.FileSaveDialog = new System.Windows.Forms.SaveFileDialog();
			this.FolderDialog = new System.Windows.Forms.FolderBrowserDialog();
			this.FontChooser = new System.Windows.Forms.FontDialog();
			this.ColorChooser = new System.Windows.Forms.ColorDialog();
			this.timer1 = new System.Windows.Forms.Timer(this.components);
			this.thesaurus1 = new Keyoti.Thesaurus.Windows.Thesaurus(this.components);
			this.topSandBarDock.SuspendLayout();
			this.SuspendLayout();
			// sandBarManager1
			this.sandBarManager1.OwnerForm = this;
			// leftSandBarDock
			this.leftSandBarDock.Dock = System.Windows.Forms.DockStyle.Left;
			this.leftSandBarDock.Guid = new System.Guid("9dd0c8ed-bcd8-402d-83a8-c7bac88f8d1d");
			this.leftSandBarDock.Location = new System.Drawing.Point(0, 110);
			this.leftSandBarDock.Manager = this.sandBarManager1;
			this.leftSandBarDock.Name = "leftSandBarDock";
			this.leftSandBarDock.Size = new System.Drawing.Size(0, 602);
			this.leftSandBarDock.TabIndex = 1;
			// rightSandBarDock
			this.rightSandBarDock.Dock = System.Windows.Forms.DockStyle.Right;
			this.rightSandBarDock.Guid = new System.Guid("fbd028bc-6e95-43b8-81f3-0648f8a86609");
			this.rightSandBarDock.Location = new System.Drawing.Point(960, 110);
			this.rightSandBarDock.Manager = this.sandBarManager1;
			this.rightSandBarDock.Name = "rightSandBarDock";
			this.rightSandBarDock.Size = new System.Drawing.Size(0, 602);
			this.rightSandBarDock.TabIndex = 2;
			// ColorSelector
			this.ColorSelector.Icon = ((System.Drawing.Icon)(resources.GetObject("ColorSelector.Icon")));
			this.ColorSelector.IconSize = new System.Drawing.Size(32, 32);
			this.ColorSelector.ToolTipText = "Picker";
			this.ColorSelector.Activate += new System.EventHandler(this.ColorSelector_Activate);
			// bottomSandBarDock
			this.bottomSandBarDock.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.bottomSandBarDock.Guid = new System.Guid("406c13f2-25a5-4c44-a007-bfe11c5ccd72");
			this.bottomSandBarDock.Location = new System.Drawing.Point(0, 712);
			this.bottomSandBarDock.Manager = this.sandBarManager1;
			this.bottomSandBarDock.Name = "bottomSandBarDock";
			this.bottomSandBarDock.Size = new System.Drawing.Size(960, 0);
			this.bottomSandBarDock.TabIndex = 3;
			// topSandBarDock
			this.topSandBarDock.Controls.Add(this.Control_Menu);
			this.topSandBarDock.Controls.Add(this.toolPublish);
			this.topSandBarDock.Controls.Add(this.toolSelections);
			this.topSandBarDock.Controls.Add(this.toolRays);
			this.topSandBarDock.Controls.Add(this.toolBrushes);
			this.topSandBarDock.Controls.Add(this.toolPens);
			this.topSandBarDock.Controls.Add(this.toolMain);
			this.topSandBarDock.Controls.Add(this.toolColor);
			this.topSandBarDock.Controls.Add(this.toolSelect);
			this.topSandBarDock.Controls.Add(this.toolPage);
			this.topSandBarDock.Controls.Add(this.toolShapes);
			this.topSandBarDock.Controls.Add(this.toolTables);
			this.topSandBarDock.Controls.Add(this.toolConnectors);
			this.topSandBarDock.Controls.Add(this.toolEffects);
			this.topSandBarDock.Controls.Add(this.toolOutline);
			this.topSandBarDock.Controls.Add(this.toolServer);
			this.topSandBarDock.Controls.Add(this.toolLanguage);
			this.topSandBarDock.Controls.Add(this.toolGrammar);
			this.topSandBarDock.Controls.Add(this.toolLayers);
			this.topSandBarDock.Controls.Add(this.toolText);
			this.topSandBarDock.Controls.Add(this.toolForm);
			this.topSandBarDock.Dock = System.Windows.Forms.DockStyle.Top;
			this.topSandBarDock.Guid = new System.Guid("aa89027f-9449-4b34-b8e6-05aa258bb2b2");
			this.topSandBarDock.Location = new System.Drawing.Point(0, 0);
			this.topSandBarDock.Manager = this.sandBarManager1;
			this.topSandBarDock.Name = "topSandBarDock";
			this.topSandBarDock.Size = new System.Drawing.Size(960, 110);
			this.topSandBarDock.TabIndex = 4;
			this.topSandBarDock.Click += new System.EventHandler(this.topSandBarDock_Click);
			// Control_Menu
			this.Control_Menu.AllowMerge = true;
			this.Control_Menu.Guid = new System.Guid("3b7f6299-cd73-4c02-afc6-db574407e265");
			this.Control_Menu.Items.AddRange(new TD.SandBar.ToolbarItemBase[] {
            this.File_Menu,
            this.Edit_Menu,
            this.View_Menu,
            this.Outline_Menu,
            this.Insert_Text_Menu,
            this.Grammar_Menu,
            this.Language_Menu,
            this.Bookmarks_Menu,
            this.Image_Menu,
            this.Color_Menu,
            this.Technique_Menu,
            this.Tool_Menu,
            this.Process_Menu,
            this.Filter_Menu,
            this.Select_Menu,
            this.Page_Menu,
            this.Shape_Menu,
            this.Sequence_Menu,
            this.Table_Menu,
            this.Form_Menu,
            this.Layer_Menu,
            this.Text_Menu,
            this.Line_Menu,
            this.Connector_Menu,
            this.Effect_Menu,
            this.Insert_Menu,
            this.Server_Menu,
            this.Publish_Menu,
            this.Window_Menu,
            this.Help_Menu});
			this.Control_Menu.Location = new System.Drawing.Point(2, 0);
			this.Control_Menu.Name = "Control_Menu";
			this.Control_Menu.OwnerForm = this;
			this.Control_Menu.Size = new System.Drawing.Size(1432, 25);
			this.Control_Menu.TabIndex = 0;
			this.Control_Menu.Text = "Control";
			// File_Menu
			this.File_Menu.Items.AddRange(new TD.SandBar.ToolbarItemBase[] {
            this.File_New,
            this.File_Open,
            this.File_Close,
            this.File_Save,
            this.File_Save_As,
            this.File_Associate,
            this.File_Page_Setup,
            this.File_Print_Preview,
            this.File_Print,
            this.File_Exit});
			this.File_Menu.Text = "&File";
			// File_New
			this.File_New.Image = ((System.Drawing.Image)(resources.GetObject("File_New.Image")));
			this.File_New.Shortcut = System.Windows.Forms.Shortcut.CtrlN;
			this.File_New.Text = "&New";
			this.File_New.Activate += new System.EventHandler(this.mnuFileNew_Activate);
			// File_Open
			this.File_Open.Icon = ((System.Drawing.Icon)(resources.GetObject("File_Open.Icon")));
			this.File_Open.Image = ((System.Drawing.Image)(resources.GetObject("File_Open.Image")));
			this.File_Open.Shortcut = System.Windows.Forms.Shortcut.CtrlO;
			this.File_Open.Text = "&Open...";
			this.File_Open.Activate += new System.EventHandler(this.menuButtonItem2_Activate);
			// File_Close
			this.File_Close.Text = "&Close";
			this.File_Close.Activate += new System.EventHandler(this.File_Close_Activate);
			// File_Save
			this.File_Save.BeginGroup = true;
			this.File_Save.Icon = ((System.Drawing.Icon)(resources.GetObject("File_Save.Icon")));
			this.File_Save.Shortcut = System.Windows.Forms.Shortcut.CtrlS;
			this.File_Save.Text = "&Save";
			this.File_Save.Activate += new System.EventHandler(this.File_Save_Activate);
			// File_Save_As
			this.File_Save_As.Icon = ((System.Drawing.Icon)(resources.GetObject("File_Save_As.Icon")));
			this.File_Save_As.Text = "Save &As";
			this.File_Save_As.Activate += new System.EventHandler(this.File_Save_As_Activate);
			// File_Associate
			this.File_Associate.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftA;
			this.File_Associate.Text = "Associa&te";
			this.File_Associate.Activate += new System.EventHandler(this.File_Associate_Activate);
			// File_Page_Setup
			this.File_Page_Setup.BeginGroup = true;
			this.File_Page_Setup.Text = "Page Set&up";
			this.File_Page_Setup.Activate += new System.EventHandler(this.File_Page_Setup_Activate);
			// File_Print_Preview
			this.File_Print_Preview.Text = "Print Pre&view";
			this.File_Print_Preview.Activate += new System.EventHandler(this.File_Print_Preview_Activate);
			// File_Print
			this.File_Print.Icon = ((System.Drawing.Icon)(resources.GetObject("File_Print.Icon")));
			this.File_Print.Shortcut = System.Windows.Forms.Shortcut.CtrlP;
			this.File_Print.Text = "&Print";
			this.File_Print.Activate += new System.EventHandler(this.File_Print_Activate);
			// File_Exit
			this.File_Exit.BeginGroup = true;
			this.File_Exit.Text = "E&xit";
			this.File_Exit.Activate += new System.EventHandler(this.mnuFileExit_Activate);
			// Edit_Menu
			this.Edit_Menu.Items.AddRange(new TD.SandBar.ToolbarItemBase[] {
            this.Edit_Undo,
            this.Edit_Redo,
            this.Edit_Cut,
            this.Edit_Copy,
            this.Edit_Paste,
            this.Edit_Paste_Special,
            this.Edit_Duplicate,
            this.Edit_Clear,
            this.Edit_Select_All,
            this.Edit_Find_Replace,
            this.Edit_Find_Previous,
            this.Edit_Find_Next,
            this.Edit_Replace_Special,
            this.Edit_Go_To});
			this.Edit_Menu.Text = "&Edit";
			// Edit_Undo
			this.Edit_Undo.Icon = ((System.Drawing.Icon)(resources.GetObject("Edit_Undo.Icon")));
			this.Edit_Undo.Shortcut = System.Windows.Forms.Shortcut.CtrlZ;
			this.Edit_Undo.Text = "&Undo";
			this.Edit_Undo.Activate += new System.EventHandler(this.Edit_Undo_Activate);
			// Edit_Redo
			this.Edit_Redo.Icon = ((System.Drawing.Icon)(resources.GetObject("Edit_Redo.Icon")));
			this.Edit_Redo.Shortcut = System.Windows.Forms.Shortcut.CtrlY;
			this.Edit_Redo.Text = "&Redo";
			// Edit_Cut
			this.Edit_Cut.BeginGroup = true;
			this.Edit_Cut.Icon = ((System.Drawing.Icon)(resources.GetObject("Edit_Cut.Icon")));
			this.Edit_Cut.Shortcut = System.Windows.Forms.Shortcut.CtrlX;
			this.Edit_Cut.Text = "Cu&t";
			this.Edit_Cut.Activate += new System.EventHandler(this.Edit_Cut_Activate);
			// Edit_Copy
			this.Edit_Copy.Icon = ((System.Drawing.Icon)(resources.GetObject("Edit_Copy.Icon")));
			this.Edit_Copy.Shortcut = System.Windows.Forms.Shortcut.CtrlC;
			this.Edit_Copy.Text = "&Copy";
			this.Edit_Copy.Activate += new System.EventHandler(this.Edit_Copy_Activate);
			// Edit_Paste
			this.Edit_Paste.BeginGroup = true;
			this.Edit_Paste.Icon = ((System.Drawing.Icon)(resources.GetObject("Edit_Paste.Icon")));
			this.Edit_Paste.Shortcut = System.Windows.Forms.Shortcut.CtrlV;
			this.Edit_Paste.Text = "&Paste";
			this.Edit_Paste.Activate += new System.EventHandler(this.Edit_Paste_Activate);
			// Edit_Paste_Special
			this.Edit_Paste_Special.Items.AddRange(new TD.SandBar.ToolbarItemBase[] {
            this.Edit_Paste_in_Front,
            this.Edit_Paste_in_Back,
            this.Edit_Paste_at_Top,
            this.Edit_Paste_at_Bottom});
			this.Edit_Paste_Special.Text = "Paste &Special";
			this.Edit_Paste_Special.Activate += new System.EventHandler(this.Edit_Paste_Special_Activate);
			// Edit_Paste_in_Front
			this.Edit_Paste_in_Front.Text = "Paste In Front";
			this.Edit_Paste_in_Front.Visible = false;
			this.Edit_Paste_in_Front.Activate += new System.EventHandler(this.Edit_Past_in_Front_Activate);
			// Edit_Paste_in_Back
			this.Edit_Paste_in_Back.Text = "Paste In Back";
			this.Edit_Paste_in_Back.Activate += new System.EventHandler(this.Edit_Paste_in_Back_Activate);
			// Edit_Paste_at_Top
			this.Edit_Paste_at_Top.Text = "Paste at Top";
			this.Edit_Paste_at_Top.Activate += new System.EventHandler(this.Edit_Paste_at_Top_Activate);
			// Edit_Paste_at_Bottom
			this.Edit_Paste_at_Bottom.Text = "Paste at Bottom";
			this.Edit_Paste_at_Bottom.Activate += new System.EventHandler(this.Edit_Paste_at_Bottom_Activate);
			// Edit_Duplicate
			this.Edit_Duplicate.BeginGroup = true;
			this.Edit_Duplicate.Shortcut = System.Windows.Forms.Shortcut.CtrlD;
			this.Edit_Duplicate.Text = "&Duplicate";
			this.Edit_Duplicate.Activate += new System.EventHandler(this.Edit_Duplicate_Activate);
			// Edit_Clear
			this.Edit_Clear.BeginGroup = true;
			this.Edit_Clear.Text = "C&lear";
			this.Edit_Clear.Activate += new System.EventHandler(this.Edit_Clear_Activate);
			// Edit_Select_All
			this.Edit_Select_All.Shortcut = System.Windows.Forms.Shortcut.CtrlA;
			this.Edit_Select_All.Text = "Select &All";
			this.Edit_Select_All.Activate += new System.EventHandler(this.Edit_Select_All_Activate);
			// Edit_Find_Replace
			this.Edit_Find_Replace.BeginGroup = true;
			this.Edit_Find_Replace.Icon = ((System.Drawing.Icon)(resources.GetObject("Edit_Find_Replace.Icon")));
			this.Edit_Find_Replace.Shortcut = System.Windows.Forms.Shortcut.CtrlF;
			this.Edit_Find_Replace.Text = "&Find/Replace";
			this.Edit_Find_Replace.Activate += new System.EventHandler(this.Edit_Find_Activate);
			// Edit_Find_Previous
			this.Edit_Find_Previous.Shortcut = System.Windows.Forms.Shortcut.F2;
			this.Edit_Find_Previous.Text = "Find Pre&vious";
			this.Edit_Find_Previous.Activate += new System.EventHandler(this.Edit_Find_Previous_Activate);
			// Edit_Find_Next
			this.Edit_Find_Next.Shortcut = System.Windows.Forms.Shortcut.F3;
			this.Edit_Find_Next.Text = "Find &Next";
			this.Edit_Find_Next.Activate += new System.EventHandler(this.Edit_Find_Next_Activate);
			// Edit_Replace_Special
			this.Edit_Replace_Special.Items.AddRange(new TD.SandBar.ToolbarItemBase[] {
            this.Edit_Replace_Underscores_With_Spaces,
            this.Edit_Replace_Spaces_With_Commas});
			this.Edit_Replace_Special.Text = "&Replace Special";
			// Edit_Replace_Underscores_With_Spaces
			this.Edit_Replace_Underscores_With_Spaces.Text = "&Underscores With Spaces";
			this.Edit_Replace_Underscores_With_Spaces.Activate += new System.EventHandler(this.Edit_Replace_Special_Underscores_With_Spaces_Activate);
			// Edit_Replace_Spaces_With_Commas
			this.Edit_Replace_Spaces_With_Commas.Text = "&Spaces With Commas";
			this.Edit_Replace_Spaces_With_Commas.Activate += new System.EventHandler(this.Edit_Replace_Special_Spaces_With_Commas_Activate);
			// Edit_Go_To
			this.Edit_Go_To.BeginGroup = true;
			this.Edit_Go_To.Shortcut = System.Windows.Forms.Shortcut.CtrlG;
			this.Edit_Go_To.Text = "&Go To";
			this.Edit_Go_To.Activate += new System.EventHandler(this.Edit_Go_To_Activate);
			// View_Menu
			this.View_Menu.Items.AddRange(new TD.SandBar.ToolbarItemBase[] {
            this.View_Fit_In_Window_Height,
            this.View_Actual_Size,
            this.View_Fit_In_Window_Width,
            this.View_Zoom_In,
            this.View_Zoom_Out});
			this.View_Menu.Text = "&View";
			// View_Fit_In_Window_Height
			this.View_Fit_In_Window_Height.Shortcut = System.Windows.Forms.Shortcut.Ctrl0;
			this.View_Fit_In_Window_Height.Text = "Fit In Window &Height";
			this.View_Fit_In_Window_Height.Activate += new System.EventHandler(this.View_Fit_In_Window_Height_Activate);
			// View_Actual_Size
			this.View_Actual_Size.BeginGroup = true;
			this.View_Actual_Size.Shortcut = System.Windows.Forms.Shortcut.Ctrl1;
			this.View_Actual_Size.Text = "View &Actual Size";
			this.View_Actual_Size.Activate += new System.EventHandler(this.View_Actual_Size_Activate);
			// View_Fit_In_Window_Width
			this.View_Fit_In_Window_Width.BeginGroup = true;
			this.View_Fit_In_Window_Width.Shortcut = System.Windows.Forms.Shortcut.Ctrl2;
			this.View_Fit_In_Window_Width.Text = "Fit In Window &Width";
			this.View_Fit_In_Window_Width.Activate += new System.EventHandler(this.View_Fit_In_Window_Activate);
			// View_Zoom_In
			this.View_Zoom_In.BeginGroup = true;
			this.View_Zoom_In.Icon = ((System.Drawing.Icon)(resources.GetObject("View_Zoom_In.Icon")));
			this.View_Zoom_In.Shortcut = System.Windows.Forms.Shortcut.Ctrl3;
			this.View_Zoom_In.Text = "Zoom &In";
			this.View_Zoom_In.Activate += new System.EventHandler(this.View_Zoom_In_Activate);
			// View_Zoom_Out
			this.View_Zoom_Out.Icon = ((System.Drawing.Icon)(resources.GetObject("View_Zoom_Out.Icon")));
			this.View_Zoom_Out.Shortcut = System.Windows.Forms.Shortcut.Ctrl4;
			this.View_Zoom_Out.Text = "Zoom &Out";
			this.View_Zoom_Out.Activate += new System.EventHandler(this.View_Zoom_Out_Activate);
			// Outline_Menu
			this.Outline_Menu.Items.AddRange(new TD.SandBar.ToolbarItemBase[] {
            this.Outline_Sentence,
            this.Outline_Topic,
            this.Outline_Mind_Map,
            this.Outline_Figure_Based_Paper,
            this.Outline_Technical_Manual,
            this.Outline_Reference_Manual,
            this.Outline_eBook,
            this.Outline_FAQ_and_Example_Book,
            this.Outline_Project_Book,
            this.Outline_Subject_Area_Book,
            this.Outline_Multiple_Author_Book});
			this.Outline_Menu.Text = "&Outline";
			// Outline_Sentence
			this.Outline_Sentence.Image = ((System.Drawing.Image)(resources.GetObject("Outline_Sentence.Image")));
			this.Outline_Sentence.Text = "&Sentences";
			this.Outline_Sentence.Activate += new System.EventHandler(this.SentenceOutline_Activate);
			// Outline_Topic
			this.Outline_Topic.Image = ((System.Drawing.Image)(resources.GetObject("Outline_Topic.Image")));
			this.Outline_Topic.Text = "&Topics";
			this.Outline_Topic.Activate += new System.EventHandler(this.TopicOutline_Activate);
			// Outline_Mind_Map
			this.Outline_Mind_Map.Image = ((System.Drawing.Image)(resources.GetObject("Outline_Mind_Map.Image")));
			this.Outline_Mind_Map.Text = "&Mind Map";
			this.Outline_Mind_Map.Activate += new System.EventHandler(this.Insert_MindMap_Activate);
			// Outline_Figure_Based_Paper
			this.Outline_Figure_Based_Paper.BeginGroup = true;
			this.Outline_Figure_Based_Paper.Image = ((System.Drawing.Image)(resources.GetObject("Outline_Figure_Based_Paper.Image")));
			this.Outline_Figure_Based_Paper.Text = "&Figure Based Paper";
			this.Outline_Figure_Based_Paper.Activate += new System.EventHandler(this.FigureBasedPaper_Activate);
			// Outline_Technical_Manual
			this.Outline_Technical_Manual.BeginGroup = true;
			this.Outline_Technical_Manual.Image = ((System.Drawing.Image)(resources.GetObject("Outline_Technical_Manual.Image")));
			this.Outline_Technical_Manual.Text = "Technical &Manual";
			this.Outline_Technical_Manual.Activate += new System.EventHandler(this.Manual_Activate);
			// Outline_Reference_Manual
			this.Outline_Reference_Manual.Image = ((System.Drawing.Image)(resources.GetObject("Outline_Reference_Manual.Image")));
			this.Outline_Reference_Manual.Text = "&Reference Manual";
			this.InitializeComponentPart2();
			this.InitializeComponentPart3();
			this.InitializeComponentPart4();
			this.InitializeComponentPart5();
		}
	}
}
