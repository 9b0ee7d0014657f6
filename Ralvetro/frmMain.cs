/*
 * Declares the main window's controls and native entry points. A SandBar menu bar holds top-level
 * menus, and each menu holds clickable items. Dockable SandBar toolbars hold buttons, and many
 * buttons repeat a menu command as a separate object. The form also keeps standard file, folder,
 * font and colour dialogs, two Keyoti thesaurus components, a timer, two colour values and a
 * layout string. GDI and shell functions are imported for reading a screen pixel and querying file
 * information. No field is created here; each one stays null until it is assigned.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using Keyoti.RapidSpell;
using System.Runtime.InteropServices;
using System.Xml.Schema;
using Microsoft.Win32;

using TD.SandBar;

namespace Ralvetro
{
	public partial class frmMain : System.Windows.Forms.Form
	{
		/// <summary>
		/// The four ToolBarContainer fields below give one dock area per window edge, named by
		/// side. A toolbar shows on an edge only when it is placed in the matching container.
		/// </summary>
		private TD.SandBar.SandBarManager sandBarManager1;
		private TD.SandBar.ToolBarContainer leftSandBarDock;
		private TD.SandBar.ToolBarContainer rightSandBarDock;
		private TD.SandBar.ToolBarContainer bottomSandBarDock;
		private TD.SandBar.ToolBarContainer topSandBarDock;
		/// <summary>
		/// A Windows Forms StatusBar shows its Text only while ShowPanels is false. Once panels are
		/// turned on, visible text has to go through its Panels collection instead.
		/// </summary>
		private System.Windows.Forms.StatusBar statusBar;

		/// <summary>
		/// Internal, not private, so any type in this assembly can reach this menu bar. Renaming or
		/// retyping it can break code outside this form.
		/// </summary>
		internal TD.SandBar.MenuBar Control_Menu;
		/// <summary>
		/// Each MenuBarItem is one top-level menu. The MenuButtonItem fields that follow appear
		/// under a menu only after being added to that menu's Items collection; declaring them
		/// attaches nothing.
		/// </summary>
		private TD.SandBar.MenuBarItem File_Menu;
		/// <summary>
		/// Internal like Control_Menu, so the Edit menu can also be reached and changed from other
		/// types in the assembly.
		/// </summary>
		internal TD.SandBar.MenuBarItem Edit_Menu;
		private TD.SandBar.MenuBarItem View_Menu;
		private TD.SandBar.MenuBarItem Outline_Menu;
		private TD.SandBar.MenuBarItem Language_Menu;
		private TD.SandBar.MenuBarItem Bookmarks_Menu;
		private TD.SandBar.MenuBarItem Image_Menu;
		private TD.SandBar.MenuBarItem Color_Menu;
		private TD.SandBar.MenuBarItem Process_Menu;
		private TD.SandBar.MenuBarItem Technique_Menu;
		private TD.SandBar.MenuBarItem Filter_Menu;
		private TD.SandBar.MenuBarItem Select_Menu;
		private TD.SandBar.MenuBarItem Shape_Menu;
		private TD.SandBar.MenuBarItem Table_Menu;
		private TD.SandBar.MenuBarItem Connector_Menu;
		private TD.SandBar.MenuBarItem Insert_Menu;
		private TD.SandBar.MenuBarItem Sequence_Menu;
		private TD.SandBar.MenuBarItem Server_Menu;
		private TD.SandBar.MenuBarItem Publish_Menu;
		private TD.SandBar.MenuBarItem Window_Menu;
		private TD.SandBar.MenuBarItem Help_Menu;
		/// <summary>
		/// Item names start with a group word before the first underscore, as in File_Save_As. The
		/// word is only a naming habit. Format_, Arrange_ and Tools_ items have no MenuBarItem
		/// field of the same name (the nearest is the singular Tool_Menu), so only Items
		/// collections decide where they appear.
		/// </summary>
		private TD.SandBar.MenuButtonItem File_New;
		private TD.SandBar.MenuButtonItem File_Open;
		private TD.SandBar.MenuButtonItem File_Exit;
		private TD.SandBar.MenuButtonItem File_Close;
		private TD.SandBar.MenuButtonItem File_Save;
		private TD.SandBar.MenuButtonItem File_Save_As;
		private TD.SandBar.MenuButtonItem File_Rename;
		private TD.SandBar.MenuButtonItem File_Revert;
		private TD.SandBar.MenuButtonItem File_Page_Setup;
		private TD.SandBar.MenuButtonItem File_Print_Preview;
		private TD.SandBar.MenuButtonItem File_Print;
		private TD.SandBar.MenuButtonItem File_Associate;
		/// <summary>
		/// Undo and Redo are plain menu items. Any enabled or disabled state they show has to be
		/// set on them directly, since nothing in the declaration ties them to an undo history.
		/// </summary>
		private TD.SandBar.MenuButtonItem Edit_Undo;
		private TD.SandBar.MenuButtonItem Edit_Redo;
		private TD.SandBar.MenuButtonItem Edit_Cut;
		private TD.SandBar.MenuButtonItem Edit_Copy;
		private TD.SandBar.MenuButtonItem Edit_Paste;
		private TD.SandBar.MenuButtonItem Edit_Paste_Special;
		private TD.SandBar.MenuButtonItem Edit_Paste_in_Back;
		private TD.SandBar.MenuButtonItem Edit_Paste_at_Top;
		private TD.SandBar.MenuButtonItem Edit_Paste_at_Bottom;
		private TD.SandBar.MenuButtonItem Edit_Clear;
		private TD.SandBar.MenuButtonItem Edit_Duplicate;
		/// <summary>
		/// Edit_Select_All and Select_All are separate objects. Changing Enabled, Checked or Text
		/// on one leaves the other as it was.
		/// </summary>
		private TD.SandBar.MenuButtonItem Edit_Select_All;
		private TD.SandBar.MenuButtonItem Edit_Go_To;
		private TD.SandBar.MenuButtonItem Edit_Find_Next;
		private TD.SandBar.MenuButtonItem Edit_Find_Previous;
		private TD.SandBar.MenuButtonItem Edit_Replace_Special;
		private TD.SandBar.MenuButtonItem Edit_Paste_in_Front;
		private TD.SandBar.MenuButtonItem Edit_Find_Replace;
		private TD.SandBar.MenuButtonItem Edit_Replace_Underscores_With_Spaces;
		private TD.SandBar.MenuButtonItem Edit_Replace_Spaces_With_Commas;
		/// <summary>
		/// The zoom items sit beside the toolbar buttons with no link between them. A zoom command
		/// reached from several places needs each place updated on its own.
		/// </summary>
		private TD.SandBar.MenuButtonItem View_Zoom_In;
		private TD.SandBar.MenuButtonItem View_Zoom_Out;
		private TD.SandBar.MenuButtonItem View_Actual_Size;
		private TD.SandBar.MenuButtonItem View_Fit_In_Window_Width;
		private TD.SandBar.MenuButtonItem View_Fit_In_Window_Height;
		/// <summary>
		/// Several outline kinds have matching toolbar buttons (toolSentenceOutline,
		/// toolTopicOutline, toolMindMap). Each pair is two objects whose states are kept
		/// separately.
		/// </summary>
		private TD.SandBar.MenuButtonItem Outline_Sentence;
		private TD.SandBar.MenuButtonItem Outline_Topic;
		private TD.SandBar.MenuButtonItem Outline_Mind_Map;
		private TD.SandBar.MenuButtonItem Outline_Figure_Based_Paper;
		private TD.SandBar.MenuButtonItem Outline_Technical_Manual;
		private TD.SandBar.MenuButtonItem Outline_Reference_Manual;
		private TD.SandBar.MenuButtonItem Outline_eBook;
		private TD.SandBar.MenuButtonItem Outline_FAQ_and_Example_Book;
		private TD.SandBar.MenuButtonItem Outline_Project_Book;
		private TD.SandBar.MenuButtonItem Outline_Subject_Area_Book;
		private TD.SandBar.MenuButtonItem Outline_Multiple_Author_Book;
		/// <summary>
		/// Language_CS through Language_PY pair with toolbar buttons named partly tool* and partly
		/// type* (typeDTD, typeHTM, typeASPX, typeCSS, typeJSP, typeJS). A search by one prefix
		/// misses part of the set.
		/// </summary>
		private TD.SandBar.MenuButtonItem Language_Syntax_Highlighting;
		private TD.SandBar.MenuButtonItem Language_From_Document;
		private TD.SandBar.MenuButtonItem Language_Word_Finder;
		private TD.SandBar.MenuButtonItem Language_Noun_Substrings;
		private TD.SandBar.MenuButtonItem Language_Verb_Substrings;
		private TD.SandBar.MenuButtonItem Language_Adjective_Substrings;
		private TD.SandBar.MenuButtonItem Language_Adverb_Substrings;
		private TD.SandBar.MenuButtonItem Language_CS;
		private TD.SandBar.MenuButtonItem Language_VB;
		private TD.SandBar.MenuButtonItem Language_VBS;
		private TD.SandBar.MenuButtonItem Language_SQL;
		private TD.SandBar.MenuButtonItem Language_XML;
		private TD.SandBar.MenuButtonItem Language_XSD;
		private TD.SandBar.MenuButtonItem Language_XSL;
		private TD.SandBar.MenuButtonItem Language_WSDL;
		private TD.SandBar.MenuButtonItem Language_DTD;
		private TD.SandBar.MenuButtonItem Language_HTML;
		private TD.SandBar.MenuButtonItem Language_ASPX;
		private TD.SandBar.MenuButtonItem Language_JS;
		private TD.SandBar.MenuButtonItem Language_CSS;
		private TD.SandBar.MenuButtonItem Language_JSP;
		private TD.SandBar.MenuButtonItem Language_PY;
		private TD.SandBar.MenuButtonItem Language_Execute_as_Windows_Script;
		/// <summary>
		/// Bookmarks items; Bookmarks_Toggle, Next, Previous and Clear sit beside toolBookmark on
		/// the server toolbar as a separate object.
		/// </summary>
		private TD.SandBar.MenuButtonItem Bookmarks_Add_To_Favorites;
		private TD.SandBar.MenuButtonItem Bookmarks_Organize_Favorites;
		private TD.SandBar.MenuButtonItem Bookmarks_Toggle;
		private TD.SandBar.MenuButtonItem Bookmarks_Next;
		private TD.SandBar.MenuButtonItem Bookmarks_Previous;
		private TD.SandBar.MenuButtonItem Bookmarks_Clear;
		/// <summary>
		/// Image_Mode and Image_Adjustments are declared with the same item type as their
		/// sub-entries, such as Image_Mode_Grayscale. Any nesting comes from adding the sub-entries
		/// to those items' own Items collections.
		/// </summary>
		private TD.SandBar.MenuButtonItem Image_Crop;
		private TD.SandBar.MenuButtonItem Image_Mode_Black_and_White;
		private TD.SandBar.MenuButtonItem Image_Mode_Grayscale;
		private TD.SandBar.MenuButtonItem Image_Mode_Transparent_GIF;
		private TD.SandBar.MenuButtonItem Image_Rotate_Flip_Horizontal;
		private TD.SandBar.MenuButtonItem Image_Rotate_Flip_Vertical;
		private TD.SandBar.MenuButtonItem Image_Adjustments_Contrast;
		private TD.SandBar.MenuButtonItem Image_Adjustments_Color;
		private TD.SandBar.MenuButtonItem Image_Adjustments_Gamma;
		private TD.SandBar.MenuButtonItem Image_Adjustments_Invert;
		private TD.SandBar.MenuButtonItem Image_Mode;
		private TD.SandBar.MenuButtonItem Image_Adjustments;
		private TD.SandBar.MenuButtonItem Image_Resize;
		private TD.SandBar.MenuButtonItem Image_Rotate;
		private TD.SandBar.MenuButtonItem Image_Flood_Fill;
		private TD.SandBar.MenuButtonItem Image_Iconify_16;
		private TD.SandBar.MenuButtonItem Image_Iconify_32;
		private TD.SandBar.MenuButtonItem Image_Iconify_48;
		private TD.SandBar.MenuButtonItem Image_Iconify_96;
		private TD.SandBar.MenuButtonItem Image_Iconify_Custom;
		private TD.SandBar.MenuButtonItem Image_Screen_Capture;
		/// <summary>
		/// The Format_ items have no Format MenuBarItem field. They are shown only under whichever
		/// menu's Items collection receives them.
		/// </summary>
		private TD.SandBar.MenuButtonItem Format_Font;
		private TD.SandBar.MenuButtonItem Format_Size;
		private TD.SandBar.MenuButtonItem Format_Size_To_Text;
		private TD.SandBar.MenuButtonItem Format_Shadow_Width;
		private TD.SandBar.MenuButtonItem Format_Shadow_Height;
		private TD.SandBar.MenuButtonItem Format_Transparency;
		private TD.SandBar.MenuButtonItem Format_Border_Line_Transparency;
		private TD.SandBar.MenuButtonItem Format_Line_Thickness;
		private TD.SandBar.MenuButtonItem Format_Line_Style;
		/// <summary>
		/// Colour items grouped by target: general tools first, then Color_Shape_* for parts of a
		/// shape, then the document background.
		/// </summary>
		private TD.SandBar.MenuButtonItem Color_Wheel;
		private TD.SandBar.MenuButtonItem Color_Picker;
		private TD.SandBar.MenuButtonItem Color_Dropper;
		private TD.SandBar.MenuButtonItem Color_Create_Palette;
		private TD.SandBar.MenuButtonItem Color_Gradient_Palette;
		private TD.SandBar.MenuButtonItem Color_Translucent_Palette;
		private TD.SandBar.MenuButtonItem Color_Shape;
		private TD.SandBar.MenuButtonItem Color_Shape_Translucency;
		private TD.SandBar.MenuButtonItem Color_Shape_Gradient_Bar;
		private TD.SandBar.MenuButtonItem Color_Shape_Gradient_Fill;
		private TD.SandBar.MenuButtonItem Color_Shape_Text;
		private TD.SandBar.MenuButtonItem Color_Shape_Shadow;
		private TD.SandBar.MenuButtonItem Color_Shape_Border_Line;
		private TD.SandBar.MenuButtonItem Color_Document_Background;
		/// <summary>
		/// Process items are separate from the Filter and Technique groups. Each item is its own
		/// object with its own Click handler slot.
		/// </summary>
		private TD.SandBar.MenuButtonItem Process_OCR;
		private TD.SandBar.MenuButtonItem Process_Emboss;
		private TD.SandBar.MenuButtonItem Process_Threshold;
		private TD.SandBar.MenuButtonItem Process_Orientation_Edges;
		private TD.SandBar.MenuButtonItem Process_Vertical_Edges;
		private TD.SandBar.MenuButtonItem Process_Horizontal_Edges;
		private TD.SandBar.MenuButtonItem Process_Smooth_Edges;
		private TD.SandBar.MenuButtonItem Process_Sharp_Edges;
		private TD.SandBar.MenuButtonItem Technique_Photo_To_Sketch;
		private TD.SandBar.MenuButtonItem Technique_Erase_Noise;
		private TD.SandBar.MenuButtonItem Technique_Replace_With_White;
		private TD.SandBar.MenuButtonItem Technique_Replace_With_Black;
		private TD.SandBar.MenuButtonItem Technique_Replace_Black_With_Brush_Strokes;
		/// <summary>
		/// Filter items, starting with Filter_Last_Filter. Any repeat-last behaviour has to be kept
		/// in state outside these menu objects, since a MenuButtonItem stores no history.
		/// </summary>
		private TD.SandBar.MenuButtonItem Filter_Last_Filter;
		private TD.SandBar.MenuButtonItem Filter_Extract;
		private TD.SandBar.MenuButtonItem Filter_Gallery;
		private TD.SandBar.MenuButtonItem Filter_Liquify;
		private TD.SandBar.MenuButtonItem Filter_Pattern;
		private TD.SandBar.MenuButtonItem Filter_Colors;
		private TD.SandBar.MenuButtonItem Filter_Create;
		private TD.SandBar.MenuButtonItem Filter_Distort;
		private TD.SandBar.MenuButtonItem Filter_Stylize;
		private TD.SandBar.MenuButtonItem Filter_Texture;
		private TD.SandBar.MenuButtonItem Filter_Video;
		private TD.SandBar.MenuButtonItem Filter_Jitter;
		private TD.SandBar.MenuButtonItem Filter_Sphere;
		private TD.SandBar.MenuButtonItem Filter_Grid;
		private TD.SandBar.MenuButtonItem Filter_Blur;
		private TD.SandBar.MenuButtonItem Filter_Sharpen;
		private TD.SandBar.MenuButtonItem Filter_Smooth;
		private TD.SandBar.MenuButtonItem Filter_Sharpen_Edges;
		/// <summary>
		/// Select_All here is distinct from Edit_Select_All above; both must be wired if both are
		/// shown.
		/// </summary>
		private TD.SandBar.MenuButtonItem Select_Previous;
		private TD.SandBar.MenuButtonItem Select_Next;
		private TD.SandBar.MenuButtonItem Select_Number;
		private TD.SandBar.MenuButtonItem Select_All;
		private TD.SandBar.MenuButtonItem Select_Deselect;
		private TD.SandBar.MenuButtonItem Select_Inverse;
		private TD.SandBar.MenuButtonItem Select_Similar;
		private TD.SandBar.MenuButtonItem Select_Draw;
		/// <summary>
		/// Shape items include form-control shapes (text box, image, link and submit buttons).
		/// Toolbar counterparts such as ShapeTextBox and ShapeLinkButton are separate objects.
		/// </summary>
		private TD.SandBar.MenuButtonItem Shape_Draw_Flowchart;
		private TD.SandBar.MenuButtonItem Shape_Picture;
		private TD.SandBar.MenuButtonItem Shape_Text_Box;
		private TD.SandBar.MenuButtonItem Shape_Image_Button;
		private TD.SandBar.MenuButtonItem Shape_Link_Button;
		private TD.SandBar.MenuButtonItem Shape_Submit_Button;
		private TD.SandBar.MenuButtonItem Shape_Black_Box;
		private TD.SandBar.MenuButtonItem Shape_White_Box;
		private TD.SandBar.MenuButtonItem Shape_Expansion;
		private TD.SandBar.MenuButtonItem Shape_Group;
		private TD.SandBar.MenuButtonItem Shape_Ungroup;
		private TD.SandBar.MenuButtonItem Shape_Draw;
		private TD.SandBar.MenuButtonItem Table_Draw;
		private TD.SandBar.MenuButtonItem Table_Insert;
		/// <summary>
		/// The Arrange_ items have no Arrange MenuBarItem field, so their place in the menus is set
		/// only by an Items collection.
		/// </summary>
		private TD.SandBar.MenuButtonItem Arrange_Layout;
		private TD.SandBar.MenuButtonItem Arrange_Rotate;
		private TD.SandBar.MenuButtonItem Arrange_Grid;
		private TD.SandBar.MenuButtonItem Arrange_Snap_To;
		/// <summary>
		/// Connector items cover drawing plus four routing choices. Connector_Curved and
		/// Connector_Perpendicular pair with the Curved and Perpendicular toolbar buttons.
		/// </summary>
		private TD.SandBar.MenuButtonItem Connector_Draw;
		private TD.SandBar.MenuButtonItem Connector_Draw_Relations;
		private TD.SandBar.MenuButtonItem Connector_Single_Segment;
		private TD.SandBar.MenuButtonItem Connector_Multi_Segment;
		private TD.SandBar.MenuButtonItem Connector_Perpendicular;
		private TD.SandBar.MenuButtonItem Connector_Curved;
		/// <summary>
		/// Insert items for diagram templates, including the Insert_Matrix_* family.
		/// </summary>
		private TD.SandBar.MenuButtonItem Insert_Brainstorm;
		private TD.SandBar.MenuButtonItem Insert_Chronology;
		private TD.SandBar.MenuButtonItem Insert_Problem_Statement;
		private TD.SandBar.MenuButtonItem Insert_Cause_and_Effect;
		private TD.SandBar.MenuButtonItem Insert_Cause_and_Effect_Stable_Loop;
		private TD.SandBar.MenuButtonItem Insert_Cause_and_Effect_Unstable_Loop;
		private TD.SandBar.MenuButtonItem Insert_Pros_and_Cons;
		private TD.SandBar.MenuButtonItem Insert_Matrix_Outcome_Prediction_Chance;
		private TD.SandBar.MenuButtonItem Insert_Matrix_Weighted_Ranking;
		private TD.SandBar.MenuButtonItem Insert_Matrix_Hypothesis_Testing;
		private TD.SandBar.MenuButtonItem Insert_Matrix_Utility_of_Option_vs_Outcome;
		private TD.SandBar.MenuButtonItem Insert_Matrix_2x2;
		private TD.SandBar.MenuButtonItem Insert_Matrix_4x2;
		/// <summary>
		/// Sequence items for playback. Toggles such as Sequence_Loop_Playback and Sequence_Mute
		/// keep a checked state only if Checked is set on them explicitly.
		/// </summary>
		private TD.SandBar.MenuButtonItem Sequence_Play;
		private TD.SandBar.MenuButtonItem Sequence_Rewind;
		private TD.SandBar.MenuButtonItem Sequence_Go_To_End;
		private TD.SandBar.MenuButtonItem Sequence_Step_Forward;
		private TD.SandBar.MenuButtonItem Sequence_Step_Backward;
		private TD.SandBar.MenuButtonItem Sequence_Test_Movie;
		private TD.SandBar.MenuButtonItem Sequence_Test_Scene;
		private TD.SandBar.MenuButtonItem Sequence_Loop_Playback;
		private TD.SandBar.MenuButtonItem Sequence_Play_All_Scenes;
		private TD.SandBar.MenuButtonItem Sequence_Mute;
		private TD.SandBar.MenuButtonItem Sequence_Live_Preview;
		/// <summary>
		/// Server items pair with toolCopyURL, toolBrowse, toolBrowseForFolder, toolBrowseFile,
		/// toolStart and toolStop. Server_Start and Server_Stop are independent objects, so
		/// enabling one does not disable the other.
		/// </summary>
		private TD.SandBar.MenuButtonItem Server_Copy_URL;
		private TD.SandBar.MenuButtonItem Server_Browse;
		private TD.SandBar.MenuButtonItem Server_Folder_Browse;
		private TD.SandBar.MenuButtonItem Server_File_Browse;
		private TD.SandBar.MenuButtonItem Server_Start;
		private TD.SandBar.MenuButtonItem Server_Stop;
		/// <summary>
		/// Publish items pair with the buttons on toolPublish (PublishForm, PublishPDFSingleColumn,
		/// PublishRTF, PDFFromFile, PDFFromView, PDFSplice, PDFSplit, EmailAttach, PublishSWF).
		/// </summary>
		private TD.SandBar.MenuButtonItem Publish_Web_Page;
		private TD.SandBar.MenuButtonItem Publish_Text_PDF_Single_Column;
		private TD.SandBar.MenuButtonItem Publish_Text_As_Rich_Text_File;
		private TD.SandBar.MenuButtonItem Publish_Image_PDF_From_File;
		private TD.SandBar.MenuButtonItem Publish_Image_PDF_From_View;
		private TD.SandBar.MenuButtonItem Publish_Wallpaper_From_View;
		private TD.SandBar.MenuButtonItem Publish_Splice_PDF_Files;
		private TD.SandBar.MenuButtonItem Publish_Split_PDF_Into_Page_Files;
		private TD.SandBar.MenuButtonItem Publish_Email_As_Attachment;
		private TD.SandBar.MenuButtonItem Publish_Explore;
		private TD.SandBar.MenuButtonItem Publish_SWF_Animation;
		/// <summary>
		/// Tools_ items for toolbar placement and layout save and restore. The form's layout string
		/// field is the only layout-named state declared here.
		/// </summary>
		private TD.SandBar.MenuButtonItem Tools_Move_Docked_Toolbars;
		private TD.SandBar.MenuButtonItem Tools_Floating_Toolbars;
		private TD.SandBar.MenuButtonItem Tools_Docked_Toolbars;
		private TD.SandBar.MenuButtonItem Tools_Save_Layout;
		private TD.SandBar.MenuButtonItem Tools_Restore_Layout;
		/// <summary>
		/// Window items for arranging child windows.
		/// </summary>
		private TD.SandBar.MenuButtonItem Window_Tile_Horizontally;
		private TD.SandBar.MenuButtonItem Window_Tile_Vertical;
		private TD.SandBar.MenuButtonItem Window_New_Window;
		private TD.SandBar.MenuButtonItem Window_Cascade;
		private TD.SandBar.MenuButtonItem Help_Web_Site;
		private TD.SandBar.MenuButtonItem Help_Manual;
		private TD.SandBar.MenuButtonItem Help_About;
		/// <summary>
		/// Each ToolBar holds ButtonItem children in its Items collection and has to be placed in a
		/// ToolBarContainer to dock.
		/// </summary>
		private TD.SandBar.ToolBar toolBrushes;
		private TD.SandBar.ToolBar toolSelections;
		private TD.SandBar.ToolBar toolPens;
		private TD.SandBar.ToolBar toolRays;
		private TD.SandBar.ToolBar toolMain;
		private TD.SandBar.ToolBar toolShapes;
		private TD.SandBar.ToolBar toolConnectors;
		private TD.SandBar.ToolBar toolTables;
		private TD.SandBar.ToolBar toolSelect;
		private TD.SandBar.ToolBar toolColor;
		private TD.SandBar.ToolBar toolOutline;
		private TD.SandBar.ToolBar toolLanguage;
		private TD.SandBar.ToolBar toolServer;
		/// <summary>
		/// Brush, pen and eraser buttons. Most mirror a Tool_Menu item, as Airbrush mirrors
		/// menuAirBrush. Setting Checked on the button does not change the menu item.
		/// </summary>
		private TD.SandBar.ButtonItem Airbrush;
		private TD.SandBar.ButtonItem AirSprayer;
		private TD.SandBar.ButtonItem PencilColored;
		private TD.SandBar.ButtonItem PencilBlack;
		private TD.SandBar.ButtonItem PenDip;
		private TD.SandBar.ButtonItem PenRollerball;
		private TD.SandBar.ButtonItem PenTechnical;
		private TD.SandBar.ButtonItem Eraser1;
		private TD.SandBar.ButtonItem Eraser2;
		private TD.SandBar.ButtonItem Selector;
		private TD.SandBar.ButtonItem ColorSelector;
		private TD.SandBar.ButtonItem BrushFan;
		/// <summary>
		/// The rays step buttons (±1, ±10) pair with menuDecreaseRaysByOne through
		/// menuIncreaseRaysByTen.
		/// </summary>
		private TD.SandBar.ButtonItem RaysMinus1;
		private TD.SandBar.ButtonItem RaysPlus1;
		private TD.SandBar.ButtonItem RaysMinus10;
		private TD.SandBar.ButtonItem RaysPlus10;
		/// <summary>
		/// The width step buttons pair with menuShrinkToolWidthOnePixel through
		/// menuEnlargeToolWidthTenPixels. A width change is made from either side independently, so
		/// both paths have to apply the same step.
		/// </summary>
		private TD.SandBar.ButtonItem WidthMinus1;
		private TD.SandBar.ButtonItem WidthPlus1;
		private TD.SandBar.ButtonItem WidthMinus10;
		private TD.SandBar.ButtonItem WidthPlus10;
		/// <summary>
		/// File buttons on the main toolbar duplicate File_ menu items as separate objects.
		/// </summary>
		private TD.SandBar.ButtonItem btnFileOpen;
		private TD.SandBar.ButtonItem btnFileNew;
		private TD.SandBar.ButtonItem btnFileSave;
		private TD.SandBar.ButtonItem btnFileWeb;
		private TD.SandBar.ButtonItem btnFilePrint;
		/// <summary>
		/// Paint-effect buttons; menuLightenPaintedColor, menuDarkenPaintedColor,
		/// menuQuantizePaintedColor, menuPaintedColorToWhite and menuPaintedColorToBlack are their
		/// menu counterparts.
		/// </summary>
		private TD.SandBar.ButtonItem Lighten;
		private TD.SandBar.ButtonItem BlackMask;
		private TD.SandBar.ButtonItem WhiteMask;
		private TD.SandBar.ButtonItem Darken;
		private TD.SandBar.ButtonItem Bleed;
		private TD.SandBar.ButtonItem Quantize;
		private TD.SandBar.ButtonItem Gradient;
		private TD.SandBar.ButtonItem GradientBar;
		/// <summary>
		/// Model buttons choose among modify, shape, connector, flow, relations and table. Keeping
		/// exactly one chosen means setting Checked on each button.
		/// </summary>
		private TD.SandBar.ButtonItem ModelModify;
		private TD.SandBar.ButtonItem ModelShape;
		private TD.SandBar.ButtonItem ModelConnector;
		private TD.SandBar.ButtonItem ModelFlow;
		private TD.SandBar.ButtonItem ModelRelations;
		private TD.SandBar.ButtonItem ModelTable;
		private TD.SandBar.ButtonItem ShapeInvisible;
		private TD.SandBar.ButtonItem ShapeBlackHorizontal;
		private TD.SandBar.ButtonItem Transparency;
		private TD.SandBar.ButtonItem Curved;
		private TD.SandBar.ButtonItem PolyLine;
		private TD.SandBar.ButtonItem Perpendicular;
		private TD.SandBar.ButtonItem ShapeLayout;
		private TD.SandBar.ButtonItem ShapeClass;
		private TD.SandBar.ButtonItem ShapeIcon;
		private TD.SandBar.ButtonItem ShapeResize;
		private TD.SandBar.ButtonItem ShapeAutoWidth;
		private TD.SandBar.ButtonItem ShapeImageButton;
		private TD.SandBar.ButtonItem ShapeTextBox;
		private TD.SandBar.ButtonItem ShapeButton;
		private TD.SandBar.ButtonItem DocumentProperties;
		private TD.SandBar.ButtonItem ShapeRotate;
		private TD.SandBar.ButtonItem SegmentPolyline;
		private TD.SandBar.ButtonItem ShapeFont;
		private TD.SandBar.ButtonItem ShapeColorDropper;
		private TD.SandBar.ButtonItem Wallpaper;
		private TD.SandBar.ButtonItem ShapeLinkButton;
		private TD.SandBar.ButtonItem ColorWheel;
		/// <summary>
		/// Outline and list buttons; the list buttons pair with Insert_Text_Bulleted_List, Numbered
		/// and Variable.
		/// </summary>
		private TD.SandBar.ButtonItem toolSentenceOutline;
		private TD.SandBar.ButtonItem toolTopicOutline;
		private TD.SandBar.ButtonItem toolMindMap;
		private TD.SandBar.ButtonItem toolBulletList;
		private TD.SandBar.ButtonItem toolNumberedList;
		private TD.SandBar.ButtonItem toolVariableList;
		/// <summary>
		/// Language buttons; toolSyntaxHighlighting pairs with Language_Syntax_Highlighting.
		/// </summary>
		private TD.SandBar.ButtonItem toolSyntaxHighlighting;
		private TD.SandBar.ButtonItem toolcs;
		private TD.SandBar.ButtonItem toolVB;
		private TD.SandBar.ButtonItem toolVBS;
		private TD.SandBar.ButtonItem toolSQL;
		private TD.SandBar.ButtonItem toolXML;
		private TD.SandBar.ButtonItem toolXSL;
		private TD.SandBar.ButtonItem toolXSD;
		private TD.SandBar.ButtonItem toolWSDL;
		private TD.SandBar.ButtonItem typeDTD;
		private TD.SandBar.ButtonItem typeHTM;
		private TD.SandBar.ButtonItem typeASPX;
		private TD.SandBar.ButtonItem typeCSS;
		private TD.SandBar.ButtonItem typeJSP;
		private TD.SandBar.ButtonItem typeJS;
		private TD.SandBar.ButtonItem toolPY;
		/// <summary>
		/// Server toolbar buttons, plus toolBookmark.
		/// </summary>
		private TD.SandBar.ButtonItem toolBookmark;
		private TD.SandBar.ButtonItem toolCopyURL;
		private TD.SandBar.ButtonItem toolBrowse;
		private TD.SandBar.ButtonItem toolBrowseForFolder;
		private TD.SandBar.ButtonItem toolBrowseFile;
		private TD.SandBar.ButtonItem toolStart;
		private TD.SandBar.ButtonItem toolStop;
		/// <summary>
		/// File dialogs. FileName is meaningful only after ShowDialog returns DialogResult.OK. A
		/// reused instance keeps its last FileName and folder between calls.
		/// </summary>
		private System.Windows.Forms.OpenFileDialog FileOpenDialog;
		private System.Windows.Forms.SaveFileDialog FileSaveDialog;
		/// <summary>
		/// Folder result is read from SelectedPath after an OK result.
		/// </summary>
		private System.Windows.Forms.FolderBrowserDialog FolderDialog;
		/// <summary>
		/// Font and colour pickers report their choice through Font and Color, and only after an OK
		/// result.
		/// </summary>
		private System.Windows.Forms.FontDialog FontChooser;
		private System.Windows.Forms.ColorDialog ColorChooser;
		/// <summary>
		/// IContainer is IDisposable. Components registered in it are disposed together with it.
		/// </summary>
		private System.ComponentModel.IContainer components;
		/// <summary>
		/// Color is a struct, so clrpick starts as Color.Empty (IsEmpty is true) rather than null
		/// until it is assigned.
		/// </summary>
		private System.Drawing.Color clrpick;
		/// <summary>
		/// Also Color.Empty until assigned, so a check with IsEmpty tells whether it has ever been
		/// set.
		/// </summary>
		private System.Drawing.Color clrLastpick;
		/// <summary>
		/// Public, so code outside the assembly can reach it. It is a different instance from
		/// thesaurus1, and settings on one do not carry to the other.
		/// </summary>
		public Keyoti.Thesaurus.Windows.Thesaurus MainThesaurus;
		/// <summary>
		/// Insert_Text_Menu is a MenuBarItem. Insert_BHead and Insert_CHead lack the Text_ infix of
		/// Insert_Text_AHead, so find them by full name.
		/// </summary>
		private TD.SandBar.MenuBarItem Insert_Text_Menu;
		private TD.SandBar.MenuButtonItem Insert_Text_Bulleted_List;
		private TD.SandBar.MenuButtonItem Insert_Text_Numbered_List;
		private TD.SandBar.MenuButtonItem Insert_Text_Variable_List;
		private TD.SandBar.MenuButtonItem Insert_Text_Trademark;
		private TD.SandBar.MenuButtonItem Insert_Text_Copyright_Line;
		private TD.SandBar.MenuButtonItem Insert_Text_ArtInText;
		private TD.SandBar.MenuButtonItem Insert_Text_AHead;
		private TD.SandBar.MenuButtonItem Insert_BHead;
		private TD.SandBar.MenuButtonItem Insert_CHead;
		/// <summary>
		/// Inside this class the bare name Thesaurus resolves to this menu-item field. References
		/// to the thesaurus component type therefore stay fully qualified.
		/// </summary>
		private TD.SandBar.MenuButtonItem SpellCheck;
		private TD.SandBar.MenuButtonItem Thesaurus;
		private TD.SandBar.MenuButtonItem Insert_IntroductionParagraph;
		private TD.SandBar.MenuButtonItem Insert_SupportParagraph;
		private TD.SandBar.MenuButtonItem Insert_Transition;
		private TD.SandBar.MenuButtonItem Insert_ChoiceParagraph;
		private TD.SandBar.MenuButtonItem Insert_ExplanationParagraph;
		private TD.SandBar.MenuButtonItem Insert_EvaluationParagraph;
		private TD.SandBar.MenuButtonItem Insert_SummaryParagraph;
		/// <summary>
		/// Citation-style insert items. InsertFootnoteReference has no underscore, unlike its
		/// neighbours.
		/// </summary>
		private TD.SandBar.MenuButtonItem InsertFootnoteReference;
		private TD.SandBar.MenuButtonItem Insert_JournalArticle;
		private TD.SandBar.MenuButtonItem Insert_Proceedings;
		private TD.SandBar.MenuButtonItem Insert_TechnicalReport;
		private TD.SandBar.MenuButtonItem Insert_Thesis;
		private TD.SandBar.MenuButtonItem Insert_Patent;
		private TD.SandBar.MenuButtonItem Insert_WebPage;
		private TD.SandBar.MenuButtonItem Insert_Standard;
		private TD.SandBar.MenuButtonItem Insert_Letter;
		private TD.SandBar.MenuButtonItem Insert_Book;
		private TD.SandBar.MenuButtonItem ThesaurusWordLookup;
		/// <summary>
		/// Second thesaurus component, private to the form and separate from MainThesaurus.
		/// </summary>
		private Keyoti.Thesaurus.Windows.Thesaurus thesaurus1;
		private TD.SandBar.MenuButtonItem Language_Suggestions;
		private TD.SandBar.MenuButtonItem Language_MatchingWords;
        private TD.SandBar.MenuButtonItem RelatedWords;
		private TD.SandBar.MenuButtonItem Language_SpellAsYouGo;
		/// <summary>
		/// Grammar_Menu pairs with toolGrammar. Its buttons repeat spelling, thesaurus and
		/// word-lookup commands that also exist as Language_ items.
		/// </summary>
		private TD.SandBar.MenuBarItem Grammar_Menu;
		private TD.SandBar.ToolBar toolGrammar;
		private TD.SandBar.ButtonItem toolDocumentSpelling;
		private TD.SandBar.ButtonItem toolDocumentThesaurus;
		private TD.SandBar.ButtonItem toolSpellingSuggestions;
		private TD.SandBar.ButtonItem toolSynonyms;
		private TD.SandBar.ButtonItem toolAlternatives;
		private TD.SandBar.ButtonItem toolDefinitions;
		private TD.SandBar.ButtonItem toolRelatedWords;
		private TD.SandBar.ButtonItem toolWordFinder2;
		/// <summary>
		/// Brush buttons Clay through Skywash pair with menuClay through menuSkyWashBrush. Note the
		/// spelling differs: Skywash against menuSkyWashBrush.
		/// </summary>
		private TD.SandBar.ButtonItem Clay;
		private TD.SandBar.ButtonItem ScriptLiner;
		private TD.SandBar.ButtonItem Highliner;
		private TD.SandBar.ButtonItem Round;
		private TD.SandBar.ButtonItem WhiteMop;
		private TD.SandBar.ButtonItem BlackMop;
		private TD.SandBar.ButtonItem OvalWash;
		private TD.SandBar.ButtonItem Flat;
		private TD.SandBar.ButtonItem Filbert;
		private TD.SandBar.ButtonItem SquareWash;
		private TD.SandBar.ButtonItem Skywash;
		private TD.SandBar.MenuButtonItem CopyImage;
		private TD.SandBar.MenuButtonItem ASPNETForm;
		/// <summary>
		/// Publish toolbar, the button side of the Publish_ menu items.
		/// </summary>
		private TD.SandBar.ToolBar toolPublish;
		private TD.SandBar.ButtonItem PublishForm;
		private TD.SandBar.ButtonItem PublishPDFSingleColumn;
		private TD.SandBar.ButtonItem PublishRTF;
		private TD.SandBar.ButtonItem PDFFromFile;
		private TD.SandBar.ButtonItem PDFFromView;
		private TD.SandBar.ButtonItem PDFSplice;
		private TD.SandBar.ButtonItem PDFSplit;
		private TD.SandBar.ButtonItem EmailAttach;
		private TD.SandBar.ButtonItem PublishSWF;
		/// <summary>
		/// toolEffects and Effect_Menu are declared together, but neither is filled by declaring
		/// it.
		/// </summary>
		private TD.SandBar.ToolBar toolEffects;
		private TD.SandBar.MenuBarItem Effect_Menu;
		private TD.SandBar.MenuButtonItem Format_Document_Properties;
		/// <summary>
		/// Tool_Menu holds the menu* drawing-tool items. Most of them mirror a toolbar ButtonItem.
		/// </summary>
		private TD.SandBar.MenuBarItem Tool_Menu;
		private TD.SandBar.MenuButtonItem menuShrinkToolWidthOnePixel;
		private TD.SandBar.MenuButtonItem menuEnlargeToolWidthOnePixel;
		private TD.SandBar.MenuButtonItem menuShrinkToolWidthTenPixels;
		private TD.SandBar.MenuButtonItem menuEnlargeToolWidthTenPixels;
		private TD.SandBar.MenuButtonItem menuEraserSoft;
		private TD.SandBar.MenuButtonItem menuEraserHard;
		private TD.SandBar.MenuButtonItem menuClay;
		private TD.SandBar.MenuButtonItem menuBlackMopBrush;
		private TD.SandBar.MenuButtonItem menuWhiteMopBrush;
		private TD.SandBar.MenuButtonItem menuFlatBrush;
		private TD.SandBar.MenuButtonItem menuFilbertBrush;
		private TD.SandBar.MenuButtonItem menuOvalWashBrush;
		private TD.SandBar.MenuButtonItem menuSquareWashBrush;
		private TD.SandBar.MenuButtonItem menuSkyWashBrush;
		private TD.SandBar.MenuButtonItem menuTechnicalPen;
		private TD.SandBar.MenuButtonItem menuPencil;
		private TD.SandBar.MenuButtonItem menuColoredPencil;
		private TD.SandBar.MenuButtonItem menuScriptLinerBrush;
		private TD.SandBar.MenuButtonItem menuHighlinerBrush;
		private TD.SandBar.MenuButtonItem menuRoundBrush;
		private TD.SandBar.MenuButtonItem menuRollerballPen;
		private TD.SandBar.MenuButtonItem menuDipPen;
		private TD.SandBar.MenuButtonItem menuDirectX3dRectangle;
		private TD.SandBar.MenuButtonItem menuDirectX3DPolygon;
		/// <summary>
		/// Layer, Text, Line, Form and Page menus; toolLayers, toolText, toolForm and toolPage are
		/// the toolbars of the same names.
		/// </summary>
		private TD.SandBar.MenuBarItem Layer_Menu;
		private TD.SandBar.MenuBarItem Text_Menu;
		private TD.SandBar.MenuBarItem Line_Menu;
		private TD.SandBar.MenuBarItem Form_Menu;
		private TD.SandBar.MenuBarItem Page_Menu;
		private TD.SandBar.MenuButtonItem menuDecreaseRaysByOne;
		private TD.SandBar.MenuButtonItem menuIncreaseRaysByOne;
		private TD.SandBar.MenuButtonItem menuDecreaseRaysByTen;
		private TD.SandBar.MenuButtonItem menuIncreaseRaysByTen;
		private TD.SandBar.MenuButtonItem menuAirBrush;
		private TD.SandBar.MenuButtonItem menuAirSprayer;
		private TD.SandBar.MenuButtonItem menuFanBrush;
		private TD.SandBar.MenuButtonItem menuSmudge;
		private TD.SandBar.MenuButtonItem menuQuantizePaintedColor;
		private TD.SandBar.MenuButtonItem menuPaintedColorToWhite;
		private TD.SandBar.MenuButtonItem menuPaintedColorToBlack;
		private TD.SandBar.MenuButtonItem menuLightenPaintedColor;
		private TD.SandBar.MenuButtonItem menuDarkenPaintedColor;
		private TD.SandBar.MenuButtonItem menuHighlightEdges;
		private TD.SandBar.MenuButtonItem menuShadowEdges;
		private TD.SandBar.ToolBar toolLayers;
		private TD.SandBar.ToolBar toolText;
		private TD.SandBar.ToolBar toolForm;
		private TD.SandBar.ToolBar toolPage;
		private TD.SandBar.MenuButtonItem menuDownloadFonts;
		private TD.SandBar.MenuButtonItem menuConnectorText;
		/// <summary>
		/// menuBringToFront and menuSendToBack pair with buttonBringToFront and buttonSendToBack.
		/// menuConnectorText pairs with buttonConnectorText.
		/// </summary>
		private TD.SandBar.MenuButtonItem menuBringToFront;
		private TD.SandBar.MenuButtonItem menuSendToBack;
		private TD.SandBar.ButtonItem buttonBringToFront;
		private TD.SandBar.ButtonItem buttonSendToBack;
		private TD.SandBar.ButtonItem buttonConnectorText;
		private TD.SandBar.MenuButtonItem menuFindPictorialReference;
		private TD.SandBar.MenuButtonItem menuBrowseForNewsReferences;
		private TD.SandBar.MenuButtonItem menuBrowseForWebReferences;
		private TD.SandBar.MenuButtonItem menuBrowseForBookReferences;
		private TD.SandBar.MenuButtonItem menuBrowseForGovernmentReferences;
		private TD.SandBar.MenuButtonItem menuTexture;
		private TD.SandBar.MenuButtonItem menuMaskTexture;
		private TD.SandBar.MenuButtonItem menuBuildKeywordList;
		private TD.SandBar.MenuButtonItem menuShadedTexture;
		private TD.SandBar.MenuButtonItem menuDesignToIllustration;
		private TD.SandBar.MenuButtonItem menuIllustrationToDesign;
		private TD.SandBar.MenuButtonItem menuDuplicateConcentric;
		/// <summary>
		/// AntiAlias and the four rendering-quality items below are independent MenuButtonItems.
		/// Showing a single active choice means setting Checked on all four together.
		/// </summary>
		private TD.SandBar.MenuButtonItem AntiAlias;
		private TD.SandBar.MenuButtonItem menuantialiasedrendering;
		private TD.SandBar.MenuButtonItem menuHighQualityLowSpeed;
		private TD.SandBar.MenuButtonItem menuHighSpeedLowQuality;
		private TD.SandBar.MenuButtonItem menuNoantialiasing;
		private TD.SandBar.MenuButtonItem menuRoundRectangle;
		private TD.SandBar.MenuButtonItem DesignToAnimation;
		private TD.SandBar.MenuButtonItem menuFlashMovie;
		private TD.SandBar.MenuButtonItem menuLinkURLButton;
		private TD.SandBar.MenuButtonItem menuRemoveFormElement;
		/// <summary>
		/// Rotation items. The two Specified Amount items take their angle from somewhere other
		/// than the item itself, since a menu item carries no number.
		/// </summary>
		private TD.SandBar.MenuButtonItem menuRotate180degrees;
		private TD.SandBar.MenuButtonItem menuRotate90Clockwise;
		private TD.SandBar.MenuButtonItem menuRotate90Counter;
		private TD.SandBar.MenuButtonItem menuRotateSpecifiedAmount;
		private TD.SandBar.MenuButtonItem menuRotateSpecifiedAmountCounter;
		/// <summary>
		/// A Windows Forms Timer raises Tick on the UI thread, so its handler can touch controls
		/// directly. It stays idle until Enabled is set or Start is called, and its default
		/// Interval is 100 ms.
		/// </summary>
		private System.Windows.Forms.Timer timer1;

		/// <summary>
		/// A string field, so it is null until assigned and any reader must allow for that.
		/// </summary>
		private string layout;
		/// <summary>
		/// Without a CharSet, DllImport marshals strings as ANSI and binds to the A export
		/// (CreateDCA). Passing the driver name "DISPLAY" with the other arguments null gives a
		/// device context for the whole screen.
		/// </summary>
		[DllImport("gdi32.dll", EntryPoint="CreateDC")]
		public static extern IntPtr CreateDC(string strDriver, string strDevice, string strOutput, IntPtr pData);
		/// <summary>
		/// Every handle returned by CreateDC has to be released here once reads are done, or the
		/// GDI handle leaks. It returns false if the release fails.
		/// </summary>
		[DllImport("gdi32.dll", EntryPoint="DeleteDC")]
		public static extern bool DeleteDC(IntPtr hdc);
		/// <summary>
		/// Returns a COLORREF laid out as 0x00BBGGRR. For example, 0x000080FF decodes to R=255,
		/// G=128, B=0, which ColorTranslator.FromWin32 also produces. A point outside the device
		/// context yields CLR_INVALID, 0xFFFFFFFF, seen here as -1 through the int return.
		/// </summary>
		[DllImport("gdi32.dll", EntryPoint="GetPixel")]
		public static extern int GetPixel(IntPtr hdc, int x, int y); 
		/// <summary>
		/// Fills the out structure with data chosen by the flag set. cbfileInfo has to equal
		/// Marshal.SizeOf of that structure. With the default ANSI marshalling this binds to
		/// SHGetFileInfoA, so the structure's string fields must be laid out as ANSI. When an icon
		/// is requested, the returned handle belongs to the caller and has to be freed with
		/// DestroyIcon.
		/// </summary>
		[DllImport("Shell32.dll", EntryPoint = "SHGetFileInfo")]
		private static extern int SHGetFileInfo(string pszPath, uint dwFileAttributes, out SHFILEINFO psfi, uint cbfileInfo, SHGFI uFlags);
	}
}
