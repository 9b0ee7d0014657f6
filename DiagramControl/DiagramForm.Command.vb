Imports System
Imports System.IO
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Xml
Imports System.Data
Imports Microsoft.Win32
Imports MindFusion
Imports ActiproSoftware
Imports ActiproSoftware.WinUICore

Partial Public Class DiagramForm
	Inherits System.Windows.Forms.UserControl
	Implements System.Windows.Forms.IMessageFilter

#Region " Command Execution "
	''' <summary>
	''' Runs one menu command named by s. Settings made on fcx here, such as brushes, box style,
	''' shape template and arrow ends, are control-wide defaults. They stay in effect for every item
	''' created later, whichever command creates it. A string with no matching Case does nothing.
	''' </summary>
	Public Sub Command(ByVal s As String)
		' Shared loop index for all the selection loops below.
		Dim i As Integer

		' Cases never fall through: only the branch whose string equals s runs, and each branch
		' ends where the next Case begins. Locals declared inside a Case are scoped to that
		' branch, which is why several branches can each declare fileName, polyPoints or MyPen
		' without clashing.
		Select Case s
			' Adds two 32 by 32 ellipses, Begin and End, each placed from the shared location in
			' turn; no arrow joins them.
			Case "ShapeStateBeginEndDots"
				' The brush is a control default, so it also applies to later boxes made by other
				' commands.
				fcx.BoxBrush = New FlowChartX.LinearGradientBrush(Color.DarkGray, Color.Black, 30)
				' Four anchors at the top, right, bottom and left middle, given in percent of the
				' box. The same pattern object is given to both boxes.
				Dim AnchorPatternBeginEndDotsIn As FlowChartX.AnchorPattern: AnchorPatternBeginEndDotsIn = New FlowChartX.AnchorPattern(New FlowChartX.AnchorPoint() { _
															 New FlowChartX.AnchorPoint(50, 0, True, True), _
															 New FlowChartX.AnchorPoint(100, 50, True, True), _
															 New FlowChartX.AnchorPoint(50, 100, True, True), _
															 New FlowChartX.AnchorPoint(0, 50, True, True)})
				Dim BoxNewInBeginEndDots As FlowChartX.Box
				Dim BoxNewOutBeginEndDots As FlowChartX.Box
				' The box takes the gradient already set on fcx.BoxBrush when it is created, which
				' is why the brush assignment comes before this call.
				BoxNewInBeginEndDots = fcx.CreateBox(GetRelativeScreenX(5), GetRelativeScreenY(5), 60, 60)
				BoxNewInBeginEndDots.Style = FlowChartX.EBoxStyle.bsEllipse
				BoxNewInBeginEndDots.TextColor = Color.White
				BoxNewInBeginEndDots.Text = "Begin"
				' Only Begin sets IncmAnchor and OutgAnchor to aaTextY; End further down leaves
				' both as a new box has them.
				BoxNewInBeginEndDots.IncmAnchor = FlowChartX.EArrowAnchor.aaTextY
				BoxNewInBeginEndDots.OutgAnchor = FlowChartX.EArrowAnchor.aaTextY
				BoxNewInBeginEndDots.AnchorPattern = AnchorPatternBeginEndDotsIn
				' A DarkGray shadow under a DarkGray-to-Black fill; End repeats the setting, so
				' both dots cast the same shadow.
				BoxNewInBeginEndDots.ShadowColor = Color.DarkGray
				' Resize and Move replace the size and place passed to CreateBox. NextLocation
				' runs before the second box, so that box is placed from its result.
				BoxNewInBeginEndDots.Resize(32, 32)
				' iLastX and iLastY are read at the moment of this Move, so the value NextLocation
				' left at the end of an earlier command decides where this first box lands.
				BoxNewInBeginEndDots.Move(iLastX, iLastY)
				NextLocation()

				' The GetRelativeScreenX/Y arguments differ from Begin's, but the Move below still
				' sends End to the location NextLocation just produced.
				BoxNewOutBeginEndDots = fcx.CreateBox(GetRelativeScreenX(80), GetRelativeScreenY(80), 60, 60)
				BoxNewOutBeginEndDots.Style = FlowChartX.EBoxStyle.bsEllipse
				BoxNewOutBeginEndDots.TextColor = Color.White
				BoxNewOutBeginEndDots.Text = "End"
				BoxNewOutBeginEndDots.AssignAnchorPattern(AnchorPatternBeginEndDotsIn)
				' Only End gets a white frame of width 1; Begin keeps the frame colour and pen
				' width a new box already has.
				BoxNewOutBeginEndDots.FrameColor = Color.White
				BoxNewOutBeginEndDots.PenWidth = 1
				BoxNewOutBeginEndDots.ShadowColor = Color.DarkGray
				' Fixed at 32 by 32 rather than iLastSizeX/Y, so both dots keep this size whatever
				' size the other shape commands use.
				BoxNewOutBeginEndDots.Resize(32, 32)
				BoxNewOutBeginEndDots.Move(iLastX, iLastY)
				' This trailing call advances the location for whatever item a later command
				' creates.
				NextLocation()


			' Produces the same item as ShapeBoundarySquare: a rectangle with the two-colour
			' yellow gradient, sized from iLastSizeX/Y and moved to the shared location.
			Case "ShapeGroupedArea"
				fcx.BoxBrush = New FlowChartX.LinearGradientBrush(Color.Yellow, Color.BurlyWood)
				Dim BoxNewGroupedArea As FlowChartX.Box
				BoxNewGroupedArea = fcx.CreateBox(GetRelativeScreenX(30), GetRelativeScreenY(30), 480, 240)
				BoxNewGroupedArea.Style = FlowChartX.EBoxStyle.bsRectangle
				' The 480 by 240 passed to CreateBox gives way here; with iLastSizeX 100 and
				' iLastSizeY 50, for example, the area ends up 100 by 50.
				BoxNewGroupedArea.Resize(iLastSizeX, iLastSizeY)
				BoxNewGroupedArea.Move(iLastX, iLastY)
				NextLocation()

			' Asks for an image file and builds a box whose face is that picture, with the
			' round-rect style set on the box itself rather than on fcx.
			Case "ShapeRoundRectangle"
				ofd.Filter = _
					"Image Files (*.bmp;*.gif;*.jpg)|*.bmp;*.gif;*.jpg|" + _
					"BMP Files (*.bmp)|*.bmp|" + _
					"GIF Files (*.gif)|*.gif|" + _
					"JPEG Files (*.jpg)|*.jpg"

				' A picture box is added only when a file is chosen; cancelling adds nothing.
				If ofd.ShowDialog() = DialogResult.OK Then
					' A new pattern object is built on each call, holding the same four
					' side-middle anchors as the Begin and End shapes.
					Dim AnchorPatternPicture As FlowChartX.AnchorPattern: AnchorPatternPicture = New FlowChartX.AnchorPattern(New FlowChartX.AnchorPoint() { _
																 New FlowChartX.AnchorPoint(50, 0, True, True), _
																 New FlowChartX.AnchorPoint(100, 50, True, True), _
																 New FlowChartX.AnchorPoint(50, 100, True, True), _
																 New FlowChartX.AnchorPoint(0, 50, True, True)})
					Dim BoxNewPicture As FlowChartX.Box
					' This 120 by 30 box at the relative point is only a starting size;
					' Resize(200, 200) and Move set its final bounds.
					BoxNewPicture = fcx.CreateBox(GetRelativeScreenX(10), GetRelativeScreenY(20), 120, 30)
					BoxNewPicture.Style = FlowChartX.EBoxStyle.bsRoundRect
					' Empty text, so no caption is drawn across the picture.
					BoxNewPicture.Text = ""
					' Arrow ends attach with aaTextY, as on the Begin boxes of the start shapes.
					BoxNewPicture.IncmAnchor = FlowChartX.EArrowAnchor.aaTextY
					BoxNewPicture.OutgAnchor = FlowChartX.EArrowAnchor.aaTextY
					BoxNewPicture.AnchorPattern = AnchorPatternPicture
					' Fixed at 200 by 200 instead of the iLastSize values used by the other
					' shapes.
					BoxNewPicture.Resize(200, 200)
					BoxNewPicture.Move(iLastX, iLastY)

					' Image.FromFile keeps the image file open while the picture is in use.
					BoxNewPicture.Picture = Image.FromFile(ofd.FileName)
					' imgStretch scales the image to the box, so a 400 by 100 picture is squeezed
					' into the 200 by 200 square and loses its proportions.
					BoxNewPicture.PicturePos = FlowChartX.EImagePos.imgStretch
					' A transparent frame, zero shadow offsets and Transparent together leave only
					' the stretched picture visible.
					BoxNewPicture.FrameColor = Color.Transparent
					BoxNewPicture.ShadowOffsetX = 0
					BoxNewPicture.ShadowOffsetY = 0
					BoxNewPicture.Transparent = True
					' NextLocation runs only inside the OK branch, so a cancelled dialog leaves
					' the shared location where it was.
					NextLocation()
				End If

			' Builds the box from the Actor shape template. Template and BoxStyle must be on fcx
			' before CreateBox, because no Style or ShapeTemplate is assigned to the box itself.
			Case "ShapeActor"
				' AntiAlias, ShapeTemplate and BoxStyle are control defaults. They stay set for
				' boxes made later by commands that set no Style of their own.
				fcx.AntiAlias = Drawing2D.SmoothingMode.AntiAlias

				' The template is looked up by its id string each time the command runs.
				fcx.ShapeTemplate = FlowChartX.ShapeTemplate.FromId("Actor")
				fcx.BoxStyle = FlowChartX.EBoxStyle.bsShape
				fcx.BoxBrush = New FlowChartX.LinearGradientBrush(Color.Yellow, Color.BurlyWood)
				Dim BoxActor As FlowChartX.Box
				' Created at 60 by 60, then resized to iLastSizeX by iLastSizeY, the same size the
				' other resized shape commands use.
				BoxActor = fcx.CreateBox(GetRelativeScreenX(10), GetRelativeScreenY(10), 60, 60)
				BoxActor.Text = "Actor"
				BoxActor.Resize(iLastSizeX, iLastSizeY)
				BoxActor.Move(iLastX, iLastY)
				NextLocation()

			' Same result as ShapeActor.
			Case "Actor"
				' AntiAlias is set on fcx rather than on the box, so it changes how the whole
				' control draws, not only the new actor.
				fcx.AntiAlias = Drawing2D.SmoothingMode.AntiAlias

				fcx.ShapeTemplate = FlowChartX.ShapeTemplate.FromId("Actor")
				fcx.BoxStyle = FlowChartX.EBoxStyle.bsShape
				fcx.BoxBrush = New FlowChartX.LinearGradientBrush(Color.Yellow, Color.BurlyWood)
				Dim BoxNewActor As FlowChartX.Box
				' Local names differ from ShapeActor's, but the settings and the resulting box are
				' the same; changing one branch without the other makes the two commands produce
				' different actors.
				BoxNewActor = fcx.CreateBox(GetRelativeScreenX(10), GetRelativeScreenY(10), 60, 60)
				BoxNewActor.Text = "Actor"
				BoxNewActor.Resize(iLastSizeX, iLastSizeY)
				BoxNewActor.Move(iLastX, iLastY)
				NextLocation()

			' The ellipse style is set on the box itself, so it ignores whatever BoxStyle default
			' an earlier command left on fcx.
			Case "ShapeEllipse"
				fcx.BoxBrush = New FlowChartX.LinearGradientBrush(Color.Yellow, Color.BurlyWood)
				Dim BoxNewEllipse As FlowChartX.Box
				' Created at 70 by 30; after Resize the ellipse takes iLastSizeX by iLastSizeY, so
				' it comes out as a circle whenever those two are equal.
				BoxNewEllipse = fcx.CreateBox(GetRelativeScreenX(40), GetRelativeScreenY(45), 70, 30)
				BoxNewEllipse.Style = FlowChartX.EBoxStyle.bsEllipse
				BoxNewEllipse.Text = "Use Case"
				BoxNewEllipse.Resize(iLastSizeX, iLastSizeY)
				BoxNewEllipse.Move(iLastX, iLastY)
				NextLocation()

			' Same result as ShapeGroupedArea; both write the same two-colour gradient to
			' fcx.BoxBrush.
			Case "ShapeBoundarySquare"
				fcx.BoxBrush = New FlowChartX.LinearGradientBrush(Color.Yellow, Color.BurlyWood)
				Dim BoxNewBoundarySquare As FlowChartX.Box
				BoxNewBoundarySquare = fcx.CreateBox(GetRelativeScreenX(30), GetRelativeScreenY(30), 480, 240)
				BoxNewBoundarySquare.Style = FlowChartX.EBoxStyle.bsRectangle
				BoxNewBoundarySquare.Resize(iLastSizeX, iLastSizeY)
				BoxNewBoundarySquare.Move(iLastX, iLastY)
				NextLocation()

			' Creates one polygon box. This branch and ShapePackageFolder set the same brush, pen
			' and arrow defaults and differ only in one outline value and the CreateBox arguments.
			Case "ShapeUsePackageFolder"
				Dim BoxPackageFolder As FlowChartX.Box

				' SetPolyShape reads this table as the outline; compared with ShapePackageFolder's
				' table, the fifth entry is 40 here instead of 55.
				Dim polyPoints As Byte() = { _
					0, _
					0, _
					40, _
					0, _
					40, _
					10, _
					100, _
					10, _
					100, _
					100, _
					0, _
					100}

				' The outline, box style, brush and pen are set on the control before CreateBox so
				' that the new box takes them.
				fcx.SetPolyShape(polyPoints)
				' bsPolygon stays the fcx default afterwards, so a later ShapeStepRectangle, which
				' sets no Style, also comes out as a polygon.
				fcx.BoxStyle = FlowChartX.EBoxStyle.bsPolygon
				fcx.BoxBrush = New FlowChartX.LinearGradientBrush(Color.Yellow, Color.BurlyWood, 20)
				' MyPen is a gradient brush, not a pen; wrapping it in FlowChartX.Pen makes box
				' outlines painted with the Bisque-to-Blue gradient.
				Dim MyPen As New FlowChartX.LinearGradientBrush(Color.Bisque, Color.Blue, 0)
				fcx.BoxPen = New FlowChartX.Pen(MyPen)
				' These arrow defaults stay for every arrow drawn afterwards, not only for arrows
				' from this box.
				fcx.PrpArrowStartOrnt = FlowChartX.EPrpStartOrientation.soVertical
				fcx.ArrowHead = FlowChartX.EArrowHead.ahBowArrow
				fcx.ArrowHeadSize = 3
				' Created at 120 by 120 at the relative point, then resized to iLastSizeX by
				' iLastSizeY and moved to the shared location like the other shapes.
				BoxPackageFolder = fcx.CreateBox(GetRelativeScreenX(20), GetRelativeScreenY(70), 120, 120)
				BoxPackageFolder.Resize(iLastSizeX, iLastSizeY)
				BoxPackageFolder.Move(iLastX, iLastY)
				NextLocation()

			' Two wider ovals, Begin and End, at 128 by 32 with a turquoise gradient; unlike the
			' dot version, no text, frame or shadow colours are changed.
			Case "ShapeBeginEndOvals"
				fcx.BoxBrush = New FlowChartX.LinearGradientBrush(Color.LightGray, Color.DarkTurquoise, 30)
				Dim MyAnchorPatternBeginEnd As FlowChartX.AnchorPattern: MyAnchorPatternBeginEnd = New FlowChartX.AnchorPattern(New FlowChartX.AnchorPoint() { _
																 New FlowChartX.AnchorPoint(50, 0, True, True), _
																 New FlowChartX.AnchorPoint(100, 50, True, True), _
																 New FlowChartX.AnchorPoint(50, 100, True, True), _
																 New FlowChartX.AnchorPoint(0, 50, True, True)})
				Dim BoxNew As FlowChartX.Box
				Dim BoxNew2 As FlowChartX.Box
				BoxNew = fcx.CreateBox(GetRelativeScreenX(5), GetRelativeScreenY(5), 120, 60)
				BoxNew.Style = FlowChartX.EBoxStyle.bsEllipse
				BoxNew.Text = "Begin"
				' Begin gets IncmAnchor and OutgAnchor aaTextY and its pattern through the
				' AnchorPattern property; End below only gets AssignAnchorPattern.
				BoxNew.IncmAnchor = FlowChartX.EArrowAnchor.aaTextY
				BoxNew.OutgAnchor = FlowChartX.EArrowAnchor.aaTextY
				BoxNew.AnchorPattern = MyAnchorPatternBeginEnd
				' A fixed 128 by 32 keeps a 4:1 oval whatever iLastSizeX/Y hold, so the 120 by 60
				' given to CreateBox never shows.
				BoxNew.Resize(128, 32)
				BoxNew.Move(iLastX, iLastY)
				NextLocation()

				BoxNew2 = fcx.CreateBox(GetRelativeScreenX(80), GetRelativeScreenY(80), 120, 60)
				BoxNew2.Style = FlowChartX.EBoxStyle.bsEllipse
				BoxNew2.Text = "End"
				' Both ovals end up offering the same four side-middle anchors, as in the dot
				' version.
				BoxNew2.AssignAnchorPattern(MyAnchorPatternBeginEnd)
				BoxNew2.Resize(128, 32)
				BoxNew2.Move(iLastX, iLastY)
				NextLocation()

			' Two boxes, Step 1 and Step 2, sharing one seven-point pattern; no arrow joins them.
			Case "ShapeStepRectangle"
				fcx.BoxBrush = New FlowChartX.LinearGradientBrush(Color.LightGray, Color.DarkTurquoise, 30)
				' In each AnchorPoint the first flag admits incoming arrows and the second
				' outgoing ones. The top three points accept only incoming arrows, the bottom
				' three only outgoing, and the left middle point both.
				Dim MyAnchorPatternStep As FlowChartX.AnchorPattern: MyAnchorPatternStep = New FlowChartX.AnchorPattern(New FlowChartX.AnchorPoint() { _
																 New FlowChartX.AnchorPoint(10, 0, True, False, FlowChartX.EMarkStyle.msRectangle, Color.RoyalBlue), _
																 New FlowChartX.AnchorPoint(50, 0, True, False, FlowChartX.EMarkStyle.msRectangle, Color.Blue), _
																 New FlowChartX.AnchorPoint(90, 0, True, False, FlowChartX.EMarkStyle.msRectangle, Color.Firebrick), _
																 New FlowChartX.AnchorPoint(10, 100, False, True, FlowChartX.EMarkStyle.msNone, Color.Black), _
																 New FlowChartX.AnchorPoint(50, 100, False, True, FlowChartX.EMarkStyle.msNone, Color.Black), _
																 New FlowChartX.AnchorPoint(90, 100, False, True, FlowChartX.EMarkStyle.msNone, Color.Black), _
																 New FlowChartX.AnchorPoint(0, 50, True, True, FlowChartX.EMarkStyle.msCustom, Color.Black)})
				' No Style is set on these boxes, so they take whichever BoxStyle an earlier
				' command left as the default.
				Dim BoxStep1 As FlowChartX.Box
				Dim BoxStep2 As FlowChartX.Box
				' Created at the relative point 40,45, but the Move below sends it to the shared
				' location.
				BoxStep1 = fcx.CreateBox(GetRelativeScreenX(40), GetRelativeScreenY(45), 120, 60)
				BoxStep1.Text = "Step 1"
				' The same pattern object goes to both steps, so both show the same coloured
				' marks.
				BoxStep1.AssignAnchorPattern(MyAnchorPatternStep)
				BoxStep1.Resize(iLastSizeX, iLastSizeY)
				BoxStep1.Move(iLastX, iLastY)
				NextLocation()

				' GetRelativeScreenY(65) puts Step 2 below Step 1 only until the Move; after that
				' its place comes from NextLocation.
				BoxStep2 = fcx.CreateBox(GetRelativeScreenX(40), GetRelativeScreenY(65), 120, 60)
				BoxStep2.Text = "Step 2"
				BoxStep2.AssignAnchorPattern(MyAnchorPatternStep)
				BoxStep2.Resize(iLastSizeX, iLastSizeY)
				BoxStep2.Move(iLastX, iLastY)
				NextLocation()

			' Two diamonds with different library anchor patterns, joined by one arrow; the
			' location calls run in a different order from the other shapes, as traced below.
			Case "ShapeChoiceDiamond"
				fcx.BoxBrush = New FlowChartX.LinearGradientBrush(Color.LightGray, Color.DarkTurquoise, 30)
				Dim BoxChoice1 As FlowChartX.Box
				Dim BoxChoice2 As FlowChartX.Box
				BoxChoice1 = fcx.CreateBox(GetRelativeScreenX(20), GetRelativeScreenY(20), 120, 60)
				BoxChoice1.Style = FlowChartX.EBoxStyle.bsRhombus
				BoxChoice1.Text = "Choice 1"
				' Choice 1 and Choice 2 take different built-in patterns, so they offer different
				' anchor sets.
				BoxChoice1.AssignAnchorPattern(FlowChartX.AnchorPattern.Decision1In3Out)
				BoxChoice2 = fcx.CreateBox(GetRelativeScreenX(40), GetRelativeScreenY(20), 120, 60)
				BoxChoice2.Style = FlowChartX.EBoxStyle.bsRhombus
				BoxChoice2.Text = "Choice 2"
				BoxChoice2.AssignAnchorPattern(FlowChartX.AnchorPattern.Decision2In2Out)
				' The arrow links both boxes while they still sit at their CreateBox places.
				fcx.CreateArrow(BoxChoice1, BoxChoice2)
				' Trace of the shared location: if it is L0 on entry, this call moves it to L1,
				' Choice 1 goes to L1, the next call gives L2 for Choice 2, and the last leaves
				' L3, so L0 is not used by this command.
				NextLocation()
				' Both diamonds are resized before either moves; their sizes do not depend on the
				' location calls.
				BoxChoice1.Resize(iLastSizeX, iLastSizeY)
				BoxChoice2.Resize(iLastSizeX, iLastSizeY)
				BoxChoice1.Move(iLastX, iLastY)
				NextLocation()
				BoxChoice2.Move(iLastX, iLastY)
				NextLocation()

			' A one-column table captioned Class with four filled rows.
			Case "ShapeClassTable"
				' fcx.ForeColor is set to Black here and not restored afterwards.
				fcx.ForeColor = Color.Black
				' Set before CreateTable so that the new table gets one column.
				fcx.TableColumnsCount = 1
				Dim TableClass As FlowChartX.Table
				' Created 120 by 200 at the relative point; the Resize and Move at the end replace
				' both.
				TableClass = fcx.CreateTable(GetRelativeScreenX(20), GetRelativeScreenY(20), 120, 200)
				TableClass.Caption = "Class"
				' The rows must exist before the cell writes below. Cells are addressed column
				' first, so these writes fill rows 0 to 3 of column 0.
				TableClass.RowsCount = 40
				' The single column gets automatic width instead of a fixed one.
				TableClass.Columns(0).ColumnStyle = FlowChartX.EColumnStyle.csAutoWidth
				' Only rows 0 to 3 get text; rows 4 to 39 are left empty.
				TableClass(0, 0).Text = "Name"
				TableClass(0, 1).Text = "Description"
				TableClass(0, 2).Text = "Add()"
				TableClass(0, 3).Text = "Drop()"
				' The yellow fill is set on this table only, leaving fcx.TableFillColor unchanged.
				TableClass.FillColor = Color.Yellow
				TableClass.CellBorders = FlowChartX.ECellBorders.cbFrame
				TableClass.Resize(iLastSizeX, iLastSizeY)
				TableClass.Move(iLastX, iLastY)
				NextLocation()

			' Same settings as ShapeUsePackageFolder; the outline table and the CreateBox
			' arguments are the only differences.
			Case "ShapePackageFolder"
				Dim BoxFolder As FlowChartX.Box

				Dim polyPoints As Byte() = { _
					0, _
					0, _
					40, _
					0, _
					55, _
					10, _
					100, _
					10, _
					100, _
					100, _
					0, _
					100}

				' The outline set here stays on fcx after the command, replacing any outline
				' ShapeUsePackageFolder set earlier.
				fcx.SetPolyShape(polyPoints)
				fcx.BoxStyle = FlowChartX.EBoxStyle.bsPolygon
				fcx.BoxBrush = New FlowChartX.LinearGradientBrush(Color.Yellow, Color.BurlyWood, 20)
				Dim MyPen As New FlowChartX.LinearGradientBrush(Color.Bisque, Color.Blue, 0)
				fcx.BoxPen = New FlowChartX.Pen(MyPen)
				fcx.PrpArrowStartOrnt = FlowChartX.EPrpStartOrientation.soVertical
				fcx.ArrowHead = FlowChartX.EArrowHead.ahBowArrow
				fcx.ArrowHeadSize = 3
				' Position and size come from GetRelativeScreenX/Y here, but the Resize and Move
				' below replace both.
				BoxFolder = fcx.CreateBox(GetRelativeScreenX(20), GetRelativeScreenY(40), GetRelativeScreenX(50), GetRelativeScreenY(50))
				BoxFolder.Resize(iLastSizeX, iLastSizeY)
				BoxFolder.Move(iLastX, iLastY)
				NextLocation()

			' A single rectangle captioned Term with the seven-point pattern the step boxes use.
			Case "ShapeTaxonomyBox"
				fcx.BoxBrush = New FlowChartX.LinearGradientBrush(Color.Yellow, Color.BurlyWood, 30)
				' Same seven anchor points as MyAnchorPatternStep, built again as a separate
				' object.
				Dim MyAnchorPatternIn As FlowChartX.AnchorPattern: MyAnchorPatternIn = New FlowChartX.AnchorPattern(New FlowChartX.AnchorPoint() { _
																 New FlowChartX.AnchorPoint(10, 0, True, False, FlowChartX.EMarkStyle.msRectangle, Color.RoyalBlue), _
																 New FlowChartX.AnchorPoint(50, 0, True, False, FlowChartX.EMarkStyle.msRectangle, Color.Blue), _
																 New FlowChartX.AnchorPoint(90, 0, True, False, FlowChartX.EMarkStyle.msRectangle, Color.Firebrick), _
																 New FlowChartX.AnchorPoint(10, 100, False, True, FlowChartX.EMarkStyle.msNone, Color.Black), _
																 New FlowChartX.AnchorPoint(50, 100, False, True, FlowChartX.EMarkStyle.msNone, Color.Black), _
																 New FlowChartX.AnchorPoint(90, 100, False, True, FlowChartX.EMarkStyle.msNone, Color.Black), _
																 New FlowChartX.AnchorPoint(0, 50, True, True, FlowChartX.EMarkStyle.msCustom, Color.Black)})
				Dim TaxonomyBox As FlowChartX.Box
				TaxonomyBox = fcx.CreateBox(GetRelativeScreenX(40), GetRelativeScreenY(45), 120, 60)
				TaxonomyBox.Text = "Term"
				TaxonomyBox.AssignAnchorPattern(MyAnchorPatternIn)
				' Setting Style on the box keeps it a rectangle even when an earlier command left
				' bsPolygon or bsShape as the default.
				TaxonomyBox.Style = FlowChartX.EBoxStyle.bsRectangle
				TaxonomyBox.Resize(iLastSizeX, iLastSizeY)
				TaxonomyBox.Move(iLastX, iLastY)
				NextLocation()

				'------------------------------------------------------------------------------------------
			Case "Exit"
				' Ends the whole application, not just this control.
				System.Windows.Forms.Application.Exit()

			' Puts the chosen image behind the whole diagram rather than into an item.
			Case "OpenBackground"
				Dim fileName As String
				' The dialog's current name is saved and cleared so the dialog opens empty, then
				' restored at the end. This matters because FileSave, FileSaveAs, the picture
				' exports and print preview take their default name from ofd.FileName. If the name
				' was empty, fileName stays Nothing.
				If ofd.FileName <> "" Then
					fileName = ofd.FileName
				End If
				' The same four-entry image filter as ShapeRoundRectangle; the first entry lists
				' all three extensions and the others one each.
				ofd.Filter = _
					"Image Files (*.bmp;*.gif;*.jpg)|*.bmp;*.gif;*.jpg|" + _
					"BMP Files (*.bmp)|*.bmp|" + _
					"GIF Files (*.gif)|*.gif|" + _
					"JPEG Files (*.jpg)|*.jpg"

				ofd.FileName = ""
				' On cancel the background stays as it was.
				If ofd.ShowDialog() = DialogResult.OK Then
					' Image.FromFile keeps the image file open for as long as the image lives.
					fcx.BackgroundImage = Image.FromFile(ofd.FileName)
				End If
				' Put back after the dialog, so ofd.FileName again names the diagram and the
				' chosen image path is not kept.
				ofd.FileName = fileName

			' Loads a chosen image into the selected boxes and tables; with nothing selected, the
			' file is still chosen but nothing changes.
			Case "ShapeBackground"
				Dim fileName As String
				If ofd.FileName <> "" Then
					fileName = ofd.FileName
				End If
				ofd.Filter = _
					"Image Files (*.bmp;*.gif;*.jpg)|*.bmp;*.gif;*.jpg|" + _
					"BMP Files (*.bmp)|*.bmp|" + _
					"GIF Files (*.gif)|*.gif|" + _
					"JPEG Files (*.jpg)|*.jpg"

				' Cleared so the dialog opens without the diagram's name, as in OpenBackground.
				ofd.FileName = ""
				If ofd.ShowDialog() = DialogResult.OK Then
					' Each selected box or table gets its own image loaded from the file. Other
					' kinds of item are skipped.
					If fcx.Selection.Objects.Count > 0 Then
						For i = 0 To fcx.Selection.Objects.Count - 1
							If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Box Then
								Dim InBoxPicture As FlowChartX.Box
								InBoxPicture = CType(fcx.Selection.Objects(i), FlowChartX.Box)
								InBoxPicture.Picture = Image.FromFile(ofd.FileName)
							End If
							If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Table Then
								Dim InTablePicture As FlowChartX.Table
								InTablePicture = CType(fcx.Selection.Objects(i), FlowChartX.Table)
								InTablePicture.Picture = Image.FromFile(ofd.FileName)
							End If
						Next
					End If
				End If
				' Restored whether or not a file was chosen.
				ofd.FileName = fileName

			' Loads an .emd diagram and makes it the target of later saves.
			Case "FileOpen"

				ofd.Filter = _
					"Diagram Files (*.emd)|*.emd|" + _
					"All files (*.*)|*.*"

				ofd.FileName = ""
				If ofd.ShowDialog() = DialogResult.OK Then
					fcx.LoadFromFile(ofd.FileName)
					' Pointing sfd at the opened file makes FileSave write back to it without
					' asking. ofd.FileName is not restored here, so it stays the diagram's name
					' for later exports and print preview.
					sfd.FileName = ofd.FileName
					' sCurrentPath is not set here, unlike in FileSave and FileSaveAs, so it keeps
					' the folder of the last save.
					sCurrentFile = ofd.FileName
				End If
				' Runs even after a cancel. Because the name was cleared above, the title then
				' ends with a bare dash.
				Me.Text = Application.ProductName & " - " & ofd.FileName

				' Select moves keyboard focus to the diagram control once the dialog has closed.
				fcx.Select()

			' Hands the chosen file to LoadXML; sfd and sCurrentFile are left alone, so FileSave
			' still targets the previous .emd name if sfd holds one.
			Case "OpenXML"
				Dim fileName As String
				If ofd.FileName <> "" Then
					fileName = ofd.FileName
				End If
				ofd.Filter = _
					"XML Files (*.xml)|*.xml|" + _
					"All files (*.*)|*.*"
				' Cleared so the dialog opens empty; the saved name is put back below.
				ofd.FileName = ""
				If ofd.ShowDialog() = DialogResult.OK Then
					LoadXML(ofd.FileName)
				End If
				' Runs before FileName is restored, so the title shows the file just chosen, or no
				' name after a cancel.
				Me.Text = Application.ProductName & " - " & ofd.FileName
				' After the restore, the title shows the XML file while ofd.FileName names the
				' diagram again.
				ofd.FileName = fileName

			' Of the text imports, only this one updates the title inside the OK branch, so a
			' cancel leaves the title unchanged.
			Case "OpenText"
				Dim fileName As String
				If ofd.FileName <> "" Then
					fileName = ofd.FileName
				End If
				ofd.Filter = _
					"Text Files (*.txt)|*.txt|" + _
					"All files (*.*)|*.*"
				ofd.FileName = ""
				If ofd.ShowDialog() = DialogResult.OK Then
					' LoadText receives the command string unchanged as its second argument, as it
					' does in the six branches below.
					LoadText(ofd.FileName, "OpenText")
					Me.Text = Application.ProductName & " - " & ofd.FileName
				End If
				ofd.FileName = fileName

			' Same steps as OpenText with its own command string, except the title is set outside
			' the OK branch: after a cancel it reads the product name followed by " - " and
			' nothing else, because the name was cleared.
			Case "OpenTextAsUMLState"
				Dim fileName As String
				If ofd.FileName <> "" Then
					fileName = ofd.FileName
				End If
				ofd.Filter = _
					"Text Files (*.txt)|*.txt|" + _
					"All files (*.*)|*.*"
				ofd.FileName = ""
				If ofd.ShowDialog() = DialogResult.OK Then
					LoadText(ofd.FileName, "OpenTextAsUMLState")
				End If
				' Set before the restore, so the title shows the chosen file name rather than the
				' diagram's.
				Me.Text = Application.ProductName & " - " & ofd.FileName
				ofd.FileName = fileName

			' Same pattern as OpenTextAsUMLState; only the command string handed to LoadText
			' differs.
			Case "OpenTextAsUMLUseCase"
				Dim fileName As String
				If ofd.FileName <> "" Then
					fileName = ofd.FileName
				End If
				ofd.Filter = _
					"Text Files (*.txt)|*.txt|" + _
					"All files (*.*)|*.*"
				ofd.FileName = ""
				If ofd.ShowDialog() = DialogResult.OK Then
					LoadText(ofd.FileName, "OpenTextAsUMLUseCase")
				End If
				Me.Text = Application.ProductName & " - " & ofd.FileName
				ofd.FileName = fileName

			' Same pattern again, handing "OpenTextAsDataFlowDiagram" to LoadText.
			Case "OpenTextAsDataFlowDiagram"
				Dim fileName As String
				If ofd.FileName <> "" Then
					fileName = ofd.FileName
				End If
				ofd.Filter = _
					"Text Files (*.txt)|*.txt|" + _
					"All files (*.*)|*.*"
				ofd.FileName = ""
				If ofd.ShowDialog() = DialogResult.OK Then
					LoadText(ofd.FileName, "OpenTextAsDataFlowDiagram")
				End If
				Me.Text = Application.ProductName & " - " & ofd.FileName
				ofd.FileName = fileName

			' Same pattern, handing "OpenTextAsObjectRoleModel" to LoadText.
			Case "OpenTextAsObjectRoleModel"
				Dim fileName As String
				If ofd.FileName <> "" Then
					fileName = ofd.FileName
				End If
				ofd.Filter = _
					"Text Files (*.txt)|*.txt|" + _
					"All files (*.*)|*.*"
				ofd.FileName = ""
				If ofd.ShowDialog() = DialogResult.OK Then
					LoadText(ofd.FileName, "OpenTextAsObjectRoleModel")
				End If
				Me.Text = Application.ProductName & " - " & ofd.FileName
				ofd.FileName = fileName

			' Same pattern, handing "OpenTextAsProcedureDiagram" to LoadText.
			Case "OpenTextAsProcedureDiagram"
				Dim fileName As String
				If ofd.FileName <> "" Then
					fileName = ofd.FileName
				End If
				ofd.Filter = _
					"Text Files (*.txt)|*.txt|" + _
					"All files (*.*)|*.*"
				ofd.FileName = ""
				If ofd.ShowDialog() = DialogResult.OK Then
					LoadText(ofd.FileName, "OpenTextAsProcedureDiagram")
				End If
				Me.Text = Application.ProductName & " - " & ofd.FileName
				ofd.FileName = fileName

			' Same pattern, handing "OpenTextAsLogicalDesignDiagram" to LoadText.
			Case "OpenTextAsLogicalDesignDiagram"
				Dim fileName As String
				If ofd.FileName <> "" Then
					fileName = ofd.FileName
				End If
				ofd.Filter = _
					"Text Files (*.txt)|*.txt|" + _
					"All files (*.*)|*.*"
				ofd.FileName = ""
				If ofd.ShowDialog() = DialogResult.OK Then
					LoadText(ofd.FileName, "OpenTextAsLogicalDesignDiagram")
				End If
				Me.Text = Application.ProductName & " - " & ofd.FileName
				ofd.FileName = fileName

			' Same pattern, handing "OpenTextAsUMLClassDiagram" to LoadText; the title is set even
			' after a cancel.
			Case "OpenTextAsUMLClassDiagram"
				Dim fileName As String
				If ofd.FileName <> "" Then
					fileName = ofd.FileName
				End If
				ofd.Filter = _
					"Text Files (*.txt)|*.txt|" + _
					"All files (*.*)|*.*"
				ofd.FileName = ""
				If ofd.ShowDialog() = DialogResult.OK Then
					LoadText(ofd.FileName, "OpenTextAsUMLClassDiagram")
				End If
				Me.Text = Application.ProductName & " - " & ofd.FileName
				ofd.FileName = fileName

			Case "FileSave"
				' Once sfd holds a name, from an earlier save or from FileOpen, saving goes there
				' without a dialog.
				If sfd.FileName <> "" Then
					fcx.SaveToFile(sfd.FileName, True)
				Else
					' Seeds the dialog with the name of the diagram last opened or saved as; the
					' filter below offers .emd first.
					sfd.FileName = ofd.FileName
					sfd.Filter = _
							"Diagram Files (*.emd)|*.emd|" + _
							"All files (*.*)|*.*"
					If sfd.ShowDialog() = DialogResult.OK Then
						fcx.SaveToFile(sfd.FileName, True)
						' Only a save through the dialog records the new name in sCurrentFile and
						' derives sCurrentPath from it.
						sCurrentFile = sfd.FileName
						' Keeps everything before the last backslash: C:\Work\plan.emd gives
						' C:\Work. The dialog returns a full path, so a backslash is present.
						sCurrentPath = sCurrentFile.Substring(0, sCurrentFile.LastIndexOf(IO.Path.DirectorySeparatorChar))
					End If
				End If

			' Asks for a name on every call, even when sfd already holds one.
			Case "FileSaveAs"
				' Save As starts from the name of the last opened or saved diagram.
				sfd.FileName = ofd.FileName
				sfd.Filter = _
					"Diagram Files (*.emd)|*.emd|" + _
					"All files (*.*)|*.*"
				' Only this branch and the ASP.NET export set sfd.Title, so the other save dialogs
				' show whichever of those titles was set last.
				sfd.Title = "Save Diagram"

				If sfd.ShowDialog() = DialogResult.OK Then
					fcx.SaveToFile(sfd.FileName, True)
					sCurrentFile = sfd.FileName
					' Keeping ofd in step makes later exports and print preview use the new name.
					ofd.FileName = sfd.FileName
					' With C:\Work\plan.emd this gives C:\Work, the same derivation FileSave uses.
					sCurrentPath = sCurrentFile.Substring(0, sCurrentFile.LastIndexOf(IO.Path.DirectorySeparatorChar))
				End If

			' Exports the chart as a JPEG picture under a name the user confirms; nothing is
			' rendered or written on cancel.
			Case "JPG"
				' Suggests the diagram's name with a new extension, so plan.emd becomes plan.jpg.
				' Replace matches case here, so PLAN.EMD is left unchanged.
				sfd.FileName = Replace(ofd.FileName, ".emd", ".jpg")
				sfd.Filter = _
					 "JPEG Files (*.jpg)|*.jpg|" + _
					 "All files (*.*)|*.*"
				If sfd.ShowDialog() = DialogResult.OK Then
					' The document extents are set to the control's current size before rendering
					' and keep that value after the export. The GIF and BMP exports render with
					' whatever extents are in effect at the time.
					fcx.DocExtents = New System.Drawing.RectangleF(0, 0, fcx.Width, fcx.Height)
					Dim img As Bitmap
					img = fcx.CreateBmpFromChart()
					' ImageFormat.Jpeg is lossy, so thin lines and text edges can blur slightly.
					img.Save(sfd.FileName, System.Drawing.Imaging.ImageFormat.Jpeg)
				End If

			' With the extents left as they are, a GIF taken after StandardPaper covers the 210 by
			' 297 document, while one taken after FitToObjects covers the items plus a margin of
			' 10.
			Case "GIF"
				' The suggested name follows the same .emd replacement as the JPG branch.
				sfd.FileName = Replace(ofd.FileName, ".emd", ".gif")
				sfd.Filter = _
					"GIF Files (*.gif)|*.gif|" + _
					"All files (*.*)|*.*"
				If sfd.ShowDialog() = DialogResult.OK Then
					Dim img As Bitmap
					img = fcx.CreateBmpFromChart()
					' GIF holds at most 256 colours, so gradient fills come out banded compared
					' with BMP.
					img.Save(sfd.FileName, System.Drawing.Imaging.ImageFormat.Gif)
				End If

			' Same as GIF apart from the format and the suggested extension.
			Case "BMP"
				sfd.FileName = Replace(ofd.FileName, ".emd", ".bmp")
				sfd.Filter = _
					"BMP Files (*.bmp)|*.bmp|" + _
					"All files (*.*)|*.*"
				If sfd.ShowDialog() = DialogResult.OK Then
					Dim img As Bitmap
					img = fcx.CreateBmpFromChart()
					' BMP is stored uncompressed, so the file size grows with the rendered area.
					img.Save(sfd.FileName, System.Drawing.Imaging.ImageFormat.Bmp)
				End If

			' Sets fcx.ActiveMnpColor from the dialog; no item is changed.
			Case "HandleColor"
				' cd is shared by all colour commands and keeps its last colour, so each dialog
				' opens on the colour picked before.
				If cd.ShowDialog() = DialogResult.OK Then
					fcx.ActiveMnpColor = cd.Color()
				End If

			' Selected boxes, tables and arrows take the colour along with the three defaults.
			Case "ShapeColor"
				If cd.ShowDialog() = DialogResult.OK Then
					' The defaults for new boxes, tables and arrows change even when nothing is
					' selected.
					fcx.BoxFillColor = cd.Color()
					fcx.TableFillColor = cd.Color()
					fcx.ArrowFillColor = cd.Color()
					' The Count check is not needed by the loop itself: on an empty selection, For
					' 0 To -1 runs zero times.
					If fcx.Selection.Objects.Count > 0 Then
						For i = 0 To fcx.Selection.Objects.Count - 1
							If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Box Then
								Dim InBoxFillColor As FlowChartX.Box
								InBoxFillColor = CType(fcx.Selection.Objects(i), FlowChartX.Box)
								InBoxFillColor.FillColor = cd.Color
							End If
							If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Table Then
								Dim InTableFillColor As FlowChartX.Table
								InTableFillColor = CType(fcx.Selection.Objects(i), FlowChartX.Table)
								InTableFillColor.FillColor = cd.Color
							End If
							If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Arrow Then
								Dim InArrowFillColor As FlowChartX.Arrow
								InArrowFillColor = CType(fcx.Selection.Objects(i), FlowChartX.Arrow)
								InArrowFillColor.FillColor = cd.Color
							End If
						Next
					End If
				End If

			Case "FrameColor"
				If cd.ShowDialog() = DialogResult.OK Then
					' Arrows keep their frame colour; only boxes, tables and their defaults
					' change.
					fcx.BoxFrameColor = cd.Color
					fcx.TableFrameColor = cd.Color
					If fcx.Selection.Objects.Count > 0 Then
						For i = 0 To fcx.Selection.Objects.Count - 1
							If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Box Then
								Dim InBoxFrameColor As FlowChartX.Box
								InBoxFrameColor = CType(fcx.Selection.Objects(i), FlowChartX.Box)
								InBoxFrameColor.FrameColor = cd.Color
							End If
							If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Table Then
								Dim InTableFrameColor As FlowChartX.Table
								InTableFrameColor = CType(fcx.Selection.Objects(i), FlowChartX.Table)
								InTableFrameColor.FrameColor = cd.Color
							End If
						Next
					End If
				End If

			' A single fcx.ShadowColor is set, where ShapeColor and FrameColor set separate box
			' and table defaults.
			Case "ShadowColor"
				If cd.ShowDialog() = DialogResult.OK Then
					' Only boxes and tables in the selection take the new shadow colour.
					fcx.ShadowColor = cd.Color
					If fcx.Selection.Objects.Count > 0 Then
						For i = 0 To fcx.Selection.Objects.Count - 1
							If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Box Then
								Dim InBoxShadowColor As FlowChartX.Box
								InBoxShadowColor = CType(fcx.Selection.Objects(i), FlowChartX.Box)
								InBoxShadowColor.ShadowColor = cd.Color
							End If
							If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Table Then
								Dim InTableShadowColor As FlowChartX.Table
								InTableShadowColor = CType(fcx.Selection.Objects(i), FlowChartX.Table)
								InTableShadowColor.ShadowColor = cd.Color
							End If
						Next
					End If
				End If

			' Sets only the control's back colour; a background image loaded by OpenBackground
			' stays in place.
			Case "BackgroundColor"
				If cd.ShowDialog() = DialogResult.OK Then
					fcx.BackColor = cd.Color
				End If

			Case "GridOn"
				' Snapping and grid display switch together here, so through these commands items
				' never snap to a hidden grid.
				fcx.AlignToGrid = True
				fcx.ShowGrid = True

			Case "GridOff"
				' Turning the grid off also stops snapping, so items can again be placed at any
				' position.
				fcx.AlignToGrid = False
				fcx.ShowGrid = False

			' sCurrentFile is left unchanged as well.
			Case "New"
				' Only the items are cleared. ofd and sfd keep their names, so a following
				' FileSave writes over the last file without asking.
				fcx.ClearAll()

			Case "NoHead"
				' Every head command sets the default for new arrows, then sets the head of each
				' selected arrow. Other selected items are ignored.
				fcx.ArrowHead = FlowChartX.EArrowHead.ahNone
				' This loop repeats in every head branch down to SlashHead with only the
				' EArrowHead value changed; a new head command needs both the default and the
				' per-arrow assignment.
				For i = 0 To fcx.Selection.Objects.Count - 1
					If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Arrow Then
						Dim InArrowHead As FlowChartX.Arrow
						InArrowHead = CType(fcx.Selection.Objects(i), FlowChartX.Arrow)
						InArrowHead.ArrowHead = FlowChartX.EArrowHead.ahNone
					End If
				Next

			Case "ArrowHead"
				fcx.ArrowHead = FlowChartX.EArrowHead.ahArrow
				For i = 0 To fcx.Selection.Objects.Count - 1
					If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Arrow Then
						Dim InArrowHead As FlowChartX.Arrow
						InArrowHead = CType(fcx.Selection.Objects(i), FlowChartX.Arrow)
						InArrowHead.ArrowHead = FlowChartX.EArrowHead.ahArrow
					End If
				Next

			Case "TriangleHead"
				fcx.ArrowHead = FlowChartX.EArrowHead.ahTriangle
				For i = 0 To fcx.Selection.Objects.Count - 1
					If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Arrow Then
						Dim InArrowHead As FlowChartX.Arrow
						InArrowHead = CType(fcx.Selection.Objects(i), FlowChartX.Arrow)
						InArrowHead.ArrowHead = FlowChartX.EArrowHead.ahTriangle
					End If
				Next

			Case "CircleHead"
				fcx.ArrowHead = FlowChartX.EArrowHead.ahCircle
				For i = 0 To fcx.Selection.Objects.Count - 1
					If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Arrow Then
						Dim InArrowHead As FlowChartX.Arrow
						InArrowHead = CType(fcx.Selection.Objects(i), FlowChartX.Arrow)
						InArrowHead.ArrowHead = FlowChartX.EArrowHead.ahCircle
					End If
				Next

			Case "TetragonHead"
				fcx.ArrowHead = FlowChartX.EArrowHead.ahTetragon
				For i = 0 To fcx.Selection.Objects.Count - 1
					If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Arrow Then
						Dim InArrowHead As FlowChartX.Arrow
						InArrowHead = CType(fcx.Selection.Objects(i), FlowChartX.Arrow)
						InArrowHead.ArrowHead = FlowChartX.EArrowHead.ahTetragon
					End If
				Next

			Case "RhombusHead"
				fcx.ArrowHead = FlowChartX.EArrowHead.ahRhombus
				For i = 0 To fcx.Selection.Objects.Count - 1
					If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Arrow Then
						Dim InArrowHead As FlowChartX.Arrow
						InArrowHead = CType(fcx.Selection.Objects(i), FlowChartX.Arrow)
						InArrowHead.ArrowHead = FlowChartX.EArrowHead.ahRhombus
					End If
				Next

			' ShapeUsePackageFolder and ShapePackageFolder also set fcx.ArrowHead to ahBowArrow,
			' so after either of them this default is already in place.
			Case "BowArrowHead"
				fcx.ArrowHead = FlowChartX.EArrowHead.ahBowArrow
				For i = 0 To fcx.Selection.Objects.Count - 1
					If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Arrow Then
						Dim InArrowHead As FlowChartX.Arrow
						InArrowHead = CType(fcx.Selection.Objects(i), FlowChartX.Arrow)
						InArrowHead.ArrowHead = FlowChartX.EArrowHead.ahBowArrow
					End If
				Next

			Case "PointerArrowHead"
				fcx.ArrowHead = FlowChartX.EArrowHead.ahPointerArrow
				For i = 0 To fcx.Selection.Objects.Count - 1
					If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Arrow Then
						Dim InArrowHead As FlowChartX.Arrow
						InArrowHead = CType(fcx.Selection.Objects(i), FlowChartX.Arrow)
						InArrowHead.ArrowHead = FlowChartX.EArrowHead.ahPointerArrow
					End If
				Next

			Case "PentagonHead"
				fcx.ArrowHead = FlowChartX.EArrowHead.ahPentagon
				For i = 0 To fcx.Selection.Objects.Count - 1
					If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Arrow Then
						Dim InArrowHead As FlowChartX.Arrow
						InArrowHead = CType(fcx.Selection.Objects(i), FlowChartX.Arrow)
						InArrowHead.ArrowHead = FlowChartX.EArrowHead.ahPentagon
					End If
				Next

			Case "DoubleArrowHead"
				fcx.ArrowHead = FlowChartX.EArrowHead.ahDoubleArrow
				For i = 0 To fcx.Selection.Objects.Count - 1
					If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Arrow Then
						Dim InArrowHead As FlowChartX.Arrow
						InArrowHead = CType(fcx.Selection.Objects(i), FlowChartX.Arrow)
						InArrowHead.ArrowHead = FlowChartX.EArrowHead.ahDoubleArrow
					End If
				Next

			' ArrowHead and ArrowBase are separate properties, so ReversedHead here and
			' ReversedTail below can both apply to one arrow.
			Case "ReversedHead"
				fcx.ArrowHead = FlowChartX.EArrowHead.ahReversed
				For i = 0 To fcx.Selection.Objects.Count - 1
					If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Arrow Then
						Dim InArrowHead As FlowChartX.Arrow
						InArrowHead = CType(fcx.Selection.Objects(i), FlowChartX.Arrow)
						InArrowHead.ArrowHead = FlowChartX.EArrowHead.ahReversed
					End If
				Next

			Case "RevTriangleHead"
				fcx.ArrowHead = FlowChartX.EArrowHead.ahRevTriangle
				For i = 0 To fcx.Selection.Objects.Count - 1
					If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Arrow Then
						Dim InArrowHead As FlowChartX.Arrow
						InArrowHead = CType(fcx.Selection.Objects(i), FlowChartX.Arrow)
						InArrowHead.ArrowHead = FlowChartX.EArrowHead.ahRevTriangle
					End If
				Next

			Case "QuillHead"
				fcx.ArrowHead = FlowChartX.EArrowHead.ahQuill
				For i = 0 To fcx.Selection.Objects.Count - 1
					If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Arrow Then
						Dim InArrowHead As FlowChartX.Arrow
						InArrowHead = CType(fcx.Selection.Objects(i), FlowChartX.Arrow)
						InArrowHead.ArrowHead = FlowChartX.EArrowHead.ahQuill
					End If
				Next

			Case "RevWithLineHead"
				fcx.ArrowHead = FlowChartX.EArrowHead.ahRevWithLine
				For i = 0 To fcx.Selection.Objects.Count - 1
					If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Arrow Then
						Dim InArrowHead As FlowChartX.Arrow
						InArrowHead = CType(fcx.Selection.Objects(i), FlowChartX.Arrow)
						InArrowHead.ArrowHead = FlowChartX.EArrowHead.ahRevWithLine
					End If
				Next

			Case "RevWithCircHead"
				fcx.ArrowHead = FlowChartX.EArrowHead.ahRevWithCirc
				For i = 0 To fcx.Selection.Objects.Count - 1
					If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Arrow Then
						Dim InArrowHead As FlowChartX.Arrow
						InArrowHead = CType(fcx.Selection.Objects(i), FlowChartX.Arrow)
						InArrowHead.ArrowHead = FlowChartX.EArrowHead.ahRevWithCirc
					End If
				Next

			Case "BackSlashHead"
				fcx.ArrowHead = FlowChartX.EArrowHead.ahBackSlash
				For i = 0 To fcx.Selection.Objects.Count - 1
					If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Arrow Then
						Dim InArrowHead As FlowChartX.Arrow
						InArrowHead = CType(fcx.Selection.Objects(i), FlowChartX.Arrow)
						InArrowHead.ArrowHead = FlowChartX.EArrowHead.ahBackSlash
					End If
				Next

			Case "SlashHead"
				fcx.ArrowHead = FlowChartX.EArrowHead.ahSlash
				For i = 0 To fcx.Selection.Objects.Count - 1
					If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Arrow Then
						Dim InArrowHead As FlowChartX.Arrow
						InArrowHead = CType(fcx.Selection.Objects(i), FlowChartX.Arrow)
						InArrowHead.ArrowHead = FlowChartX.EArrowHead.ahSlash
					End If
				Next

			Case "NoTail"
				' ArrowBase is the starting end of an arrow and takes the same EArrowHead values
				' as the head.
				fcx.ArrowBase = FlowChartX.EArrowHead.ahNone
				' Same loop shape as the head commands, writing ArrowBase instead of ArrowHead.
				For i = 0 To fcx.Selection.Objects.Count - 1
					If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Arrow Then
						Dim InArrowTail As FlowChartX.Arrow
						InArrowTail = CType(fcx.Selection.Objects(i), FlowChartX.Arrow)
						InArrowTail.ArrowBase = FlowChartX.EArrowHead.ahNone
					End If
				Next

			Case "ArrowTail"
				fcx.ArrowBase = FlowChartX.EArrowHead.ahArrow
				For i = 0 To fcx.Selection.Objects.Count - 1
					If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Arrow Then
						Dim InArrowTail As FlowChartX.Arrow
						InArrowTail = CType(fcx.Selection.Objects(i), FlowChartX.Arrow)
						InArrowTail.ArrowBase = FlowChartX.EArrowHead.ahArrow
					End If
				Next

			Case "TriangleTail"
				fcx.ArrowBase = FlowChartX.EArrowHead.ahTriangle
				For i = 0 To fcx.Selection.Objects.Count - 1
					If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Arrow Then
						Dim InArrowTail As FlowChartX.Arrow
						InArrowTail = CType(fcx.Selection.Objects(i), FlowChartX.Arrow)
						InArrowTail.ArrowBase = FlowChartX.EArrowHead.ahTriangle
					End If
				Next

			Case "CircleTail"
				fcx.ArrowBase = FlowChartX.EArrowHead.ahCircle
				For i = 0 To fcx.Selection.Objects.Count - 1
					If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Arrow Then
						Dim InArrowTail As FlowChartX.Arrow
						InArrowTail = CType(fcx.Selection.Objects(i), FlowChartX.Arrow)
						InArrowTail.ArrowBase = FlowChartX.EArrowHead.ahCircle
					End If
				Next

			Case "TetragonTail"
				fcx.ArrowBase = FlowChartX.EArrowHead.ahTetragon
				For i = 0 To fcx.Selection.Objects.Count - 1
					If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Arrow Then
						Dim InArrowTail As FlowChartX.Arrow
						InArrowTail = CType(fcx.Selection.Objects(i), FlowChartX.Arrow)
						InArrowTail.ArrowBase = FlowChartX.EArrowHead.ahTetragon
					End If
				Next

			Case "RhombusTail"
				fcx.ArrowBase = FlowChartX.EArrowHead.ahRhombus
				For i = 0 To fcx.Selection.Objects.Count - 1
					If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Arrow Then
						Dim InArrowTail As FlowChartX.Arrow
						InArrowTail = CType(fcx.Selection.Objects(i), FlowChartX.Arrow)
						InArrowTail.ArrowBase = FlowChartX.EArrowHead.ahRhombus
					End If
				Next

			' Unlike BowArrowHead, no shape command sets ArrowBase, so the tail default changes
			' only through these tail branches.
			Case "BowArrowTail"
				fcx.ArrowBase = FlowChartX.EArrowHead.ahBowArrow
				For i = 0 To fcx.Selection.Objects.Count - 1
					If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Arrow Then
						Dim InArrowTail As FlowChartX.Arrow
						InArrowTail = CType(fcx.Selection.Objects(i), FlowChartX.Arrow)
						InArrowTail.ArrowBase = FlowChartX.EArrowHead.ahBowArrow
					End If
				Next

			Case "PointerArrowTail"
				fcx.ArrowBase = FlowChartX.EArrowHead.ahPointerArrow
				For i = 0 To fcx.Selection.Objects.Count - 1
					If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Arrow Then
						Dim InArrowTail As FlowChartX.Arrow
						InArrowTail = CType(fcx.Selection.Objects(i), FlowChartX.Arrow)
						InArrowTail.ArrowBase = FlowChartX.EArrowHead.ahPointerArrow
					End If
				Next

			Case "PentagonTail"
				fcx.ArrowBase = FlowChartX.EArrowHead.ahPentagon
				For i = 0 To fcx.Selection.Objects.Count - 1
					If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Arrow Then
						Dim InArrowTail As FlowChartX.Arrow
						InArrowTail = CType(fcx.Selection.Objects(i), FlowChartX.Arrow)
						InArrowTail.ArrowBase = FlowChartX.EArrowHead.ahPentagon
					End If
				Next

			Case "DoubleArrowTail"
				fcx.ArrowBase = FlowChartX.EArrowHead.ahDoubleArrow
				For i = 0 To fcx.Selection.Objects.Count - 1
					If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Arrow Then
						Dim InArrowTail As FlowChartX.Arrow
						InArrowTail = CType(fcx.Selection.Objects(i), FlowChartX.Arrow)
						InArrowTail.ArrowBase = FlowChartX.EArrowHead.ahDoubleArrow
					End If
				Next

			Case "ReversedTail"
				fcx.ArrowBase = FlowChartX.EArrowHead.ahReversed
				For i = 0 To fcx.Selection.Objects.Count - 1
					If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Arrow Then
						Dim InArrowTail As FlowChartX.Arrow
						InArrowTail = CType(fcx.Selection.Objects(i), FlowChartX.Arrow)
						InArrowTail.ArrowBase = FlowChartX.EArrowHead.ahReversed
					End If
				Next

			Case "RevTriangleTail"
				fcx.ArrowBase = FlowChartX.EArrowHead.ahRevTriangle
				For i = 0 To fcx.Selection.Objects.Count - 1
					If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Arrow Then
						Dim InArrowTail As FlowChartX.Arrow
						InArrowTail = CType(fcx.Selection.Objects(i), FlowChartX.Arrow)
						InArrowTail.ArrowBase = FlowChartX.EArrowHead.ahRevTriangle
					End If
				Next

			Case "QuillTail"
				fcx.ArrowBase = FlowChartX.EArrowHead.ahQuill
				For i = 0 To fcx.Selection.Objects.Count - 1
					If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Arrow Then
						Dim InArrowTail As FlowChartX.Arrow
						InArrowTail = CType(fcx.Selection.Objects(i), FlowChartX.Arrow)
						InArrowTail.ArrowBase = FlowChartX.EArrowHead.ahQuill
					End If
				Next

			Case "RevWithLineTail"
				fcx.ArrowBase = FlowChartX.EArrowHead.ahRevWithLine
				For i = 0 To fcx.Selection.Objects.Count - 1
					If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Arrow Then
						Dim InArrowTail As FlowChartX.Arrow
						InArrowTail = CType(fcx.Selection.Objects(i), FlowChartX.Arrow)
						InArrowTail.ArrowBase = FlowChartX.EArrowHead.ahRevWithLine
					End If
				Next

			Case "RevWithCircTail"
				fcx.ArrowBase = FlowChartX.EArrowHead.ahRevWithCirc
				For i = 0 To fcx.Selection.Objects.Count - 1
					If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Arrow Then
						Dim InArrowTail As FlowChartX.Arrow
						InArrowTail = CType(fcx.Selection.Objects(i), FlowChartX.Arrow)
						InArrowTail.ArrowBase = FlowChartX.EArrowHead.ahRevWithCirc
					End If
				Next

			Case "BackSlashTail"
				fcx.ArrowBase = FlowChartX.EArrowHead.ahBackSlash
				For i = 0 To fcx.Selection.Objects.Count - 1
					If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Arrow Then
						Dim InArrowTail As FlowChartX.Arrow
						InArrowTail = CType(fcx.Selection.Objects(i), FlowChartX.Arrow)
						InArrowTail.ArrowBase = FlowChartX.EArrowHead.ahBackSlash
					End If
				Next

			Case "SlashTail"
				fcx.ArrowBase = FlowChartX.EArrowHead.ahSlash
				For i = 0 To fcx.Selection.Objects.Count - 1
					If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Arrow Then
						Dim InArrowTail As FlowChartX.Arrow
						InArrowTail = CType(fcx.Selection.Objects(i), FlowChartX.Arrow)
						InArrowTail.ArrowBase = FlowChartX.EArrowHead.ahSlash
					End If
				Next

			Case "Print"
				' Prints with the PrintOptions currently set, including any Scale chosen by a
				' PrintScale command.
				fcx.Print()

			Case "PrintPreview"
				' An empty format leaves the page header of the preview blank.
				fcx.PrintOptions.HeaderFormat = ""
				' Uses the name of the last opened or saved diagram, which may be empty.
				fcx.PrintOptions.DocumentName = ofd.FileName
				fcx.PrintPreview()

			Case "PrintScale10"
				' Scale is a percentage: 10 prints at a tenth of full size, and 200 at double
				' size.
				fcx.PrintOptions.Scale = 10

			' Scale stays at the last value chosen; no branch resets it after printing.
			Case "PrintScale30"
				fcx.PrintOptions.Scale = 30

			Case "PrintScale50"
				fcx.PrintOptions.Scale = 50

			Case "PrintScale75"
				fcx.PrintOptions.Scale = 75

			Case "PrintScale100"
				fcx.PrintOptions.Scale = 100

			Case "PrintScale200"
				fcx.PrintOptions.Scale = 200

			Case "Modify"
				' These set what a mouse drag on the control creates or does.
				fcx.Behavior = FlowChartX.EBehavior.Modify

			' Each behaviour branch only switches the mode; the defaults left by the shape, colour
			' and head commands decide how items created in that mode look.
			Case "CreateBox"
				fcx.Behavior = FlowChartX.EBehavior.CreateBox

			Case "CreateArrow"
				fcx.Behavior = FlowChartX.EBehavior.CreateArrow

			Case "FlowChart"
				fcx.Behavior = FlowChartX.EBehavior.FlowChart

			Case "TableRelations"
				fcx.Behavior = FlowChartX.EBehavior.TableRelations

			Case "CreateTable"
				fcx.Behavior = FlowChartX.EBehavior.CreateTable

			' Style commands change the default BoxStyle and restyle selected boxes; tables and
			' arrows in the selection are skipped.
			Case "Rectangle"
				fcx.BoxStyle = FlowChartX.EBoxStyle.bsRectangle
				If fcx.Selection.Objects.Count > 0 Then
					For i = 0 To fcx.Selection.Objects.Count - 1
						If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Box Then
							Dim InBoxStyle As FlowChartX.Box
							InBoxStyle = CType(fcx.Selection.Objects(i), FlowChartX.Box)
							InBoxStyle.Style = FlowChartX.EBoxStyle.bsRectangle
						End If
					Next
				End If

			' ShapeEllipse and the Begin/End commands set bsEllipse on each box they create and
			' leave this default alone; only this branch changes it.
			Case "Ellipse"
				fcx.BoxStyle = FlowChartX.EBoxStyle.bsEllipse
				If fcx.Selection.Objects.Count > 0 Then
					For i = 0 To fcx.Selection.Objects.Count - 1
						If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Box Then
							Dim InBoxStyle As FlowChartX.Box
							InBoxStyle = CType(fcx.Selection.Objects(i), FlowChartX.Box)
							InBoxStyle.Style = FlowChartX.EBoxStyle.bsEllipse
						End If
					Next
				End If

			' ShapeRoundRectangle sets bsRoundRect on its picture box only; this branch is what
			' changes the default.
			Case "RoundRect"
				fcx.BoxStyle = FlowChartX.EBoxStyle.bsRoundRect
				If fcx.Selection.Objects.Count > 0 Then
					For i = 0 To fcx.Selection.Objects.Count - 1
						If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Box Then
							Dim InBoxStyle As FlowChartX.Box
							InBoxStyle = CType(fcx.Selection.Objects(i), FlowChartX.Box)
							InBoxStyle.Style = FlowChartX.EBoxStyle.bsRoundRect
						End If
					Next
				End If

			' ShapeChoiceDiamond sets bsRhombus per box; this branch sets it as the default too.
			Case "Rhombus"
				fcx.BoxStyle = FlowChartX.EBoxStyle.bsRhombus
				If fcx.Selection.Objects.Count > 0 Then
					For i = 0 To fcx.Selection.Objects.Count - 1
						If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Box Then
							Dim InBoxStyle As FlowChartX.Box
							InBoxStyle = CType(fcx.Selection.Objects(i), FlowChartX.Box)
							InBoxStyle.Style = FlowChartX.EBoxStyle.bsRhombus
						End If
					Next
				End If

			' No SetPolyShape call precedes this, unlike the two folder commands.
			Case "Polygon"
				fcx.BoxStyle = FlowChartX.EBoxStyle.bsPolygon
				If fcx.Selection.Objects.Count > 0 Then
					For i = 0 To fcx.Selection.Objects.Count - 1
						If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Box Then
							Dim InBoxStyle As FlowChartX.Box
							InBoxStyle = CType(fcx.Selection.Objects(i), FlowChartX.Box)
							InBoxStyle.Style = FlowChartX.EBoxStyle.bsPolygon
						End If
					Next
				End If

			Case "Delay"
				fcx.BoxStyle = FlowChartX.EBoxStyle.bsDelay
				If fcx.Selection.Objects.Count > 0 Then
					For i = 0 To fcx.Selection.Objects.Count - 1
						If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Box Then
							Dim InBoxStyle As FlowChartX.Box
							InBoxStyle = CType(fcx.Selection.Objects(i), FlowChartX.Box)
							InBoxStyle.Style = FlowChartX.EBoxStyle.bsDelay
						End If
					Next
				End If

			' Template commands set two values: bsShape makes boxes draw from a template and
			' ShapeTemplate picks which. Both go on the default and on each selected box, so a box
			' does not keep an earlier style.
			Case "Cylinder"
				fcx.BoxStyle = FlowChartX.EBoxStyle.bsShape
				fcx.ShapeTemplate = FlowChartX.ShapeTemplate.Cylinder
				If fcx.Selection.Objects.Count > 0 Then
					For i = 0 To fcx.Selection.Objects.Count - 1
						If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Box Then
							Dim InBoxStyle As FlowChartX.Box
							InBoxStyle = CType(fcx.Selection.Objects(i), FlowChartX.Box)
							InBoxStyle.Style = FlowChartX.EBoxStyle.bsShape
							InBoxStyle.ShapeTemplate = FlowChartX.ShapeTemplate.Cylinder
						End If
					Next
				End If

			Case "Alternative"
				fcx.BoxStyle = FlowChartX.EBoxStyle.bsShape
				fcx.ShapeTemplate = FlowChartX.ShapeTemplate.Alternative
				If fcx.Selection.Objects.Count > 0 Then
					For i = 0 To fcx.Selection.Objects.Count - 1
						If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Box Then
							Dim InBoxStyle As FlowChartX.Box
							InBoxStyle = CType(fcx.Selection.Objects(i), FlowChartX.Box)
							InBoxStyle.Style = FlowChartX.EBoxStyle.bsShape
							InBoxStyle.ShapeTemplate = FlowChartX.ShapeTemplate.Alternative
						End If
					Next
				End If

			Case "Card"
				fcx.BoxStyle = FlowChartX.EBoxStyle.bsShape
				fcx.ShapeTemplate = FlowChartX.ShapeTemplate.Card
				If fcx.Selection.Objects.Count > 0 Then
					For i = 0 To fcx.Selection.Objects.Count - 1
						If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Box Then
							Dim InBoxStyle As FlowChartX.Box
							InBoxStyle = CType(fcx.Selection.Objects(i), FlowChartX.Box)
							InBoxStyle.Style = FlowChartX.EBoxStyle.bsShape
							InBoxStyle.ShapeTemplate = FlowChartX.ShapeTemplate.Card
						End If
					Next
				End If

			' ConeUp and ConeDown are separate templates applied through the same two settings.
			Case "ConeUp"
				fcx.BoxStyle = FlowChartX.EBoxStyle.bsShape
				fcx.ShapeTemplate = FlowChartX.ShapeTemplate.ConeUp
				If fcx.Selection.Objects.Count > 0 Then
					For i = 0 To fcx.Selection.Objects.Count - 1
						If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Box Then
							Dim InBoxStyle As FlowChartX.Box
							InBoxStyle = CType(fcx.Selection.Objects(i), FlowChartX.Box)
							InBoxStyle.Style = FlowChartX.EBoxStyle.bsShape
							InBoxStyle.ShapeTemplate = FlowChartX.ShapeTemplate.ConeUp
						End If
					Next
				End If

			Case "ConeDown"
				fcx.BoxStyle = FlowChartX.EBoxStyle.bsShape
				fcx.ShapeTemplate = FlowChartX.ShapeTemplate.ConeDown
				If fcx.Selection.Objects.Count > 0 Then
					For i = 0 To fcx.Selection.Objects.Count - 1
						If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Box Then
							Dim InBoxStyle As FlowChartX.Box
							InBoxStyle = CType(fcx.Selection.Objects(i), FlowChartX.Box)
							InBoxStyle.Style = FlowChartX.EBoxStyle.bsShape
							InBoxStyle.ShapeTemplate = FlowChartX.ShapeTemplate.ConeDown
						End If
					Next
				End If

			' The argument is the margin left around the items; the ASP.NET export fits with 0
			' instead.
			Case "FitToObjects"
				fcx.FitDocToObjects(10)

			Case "ZoomIn"
				fcx.ZoomIn()

			Case "ZoomOut"
				fcx.ZoomOut()

			Case "ZoomToFit"
				fcx.ZoomToFit()

			' Gives the document A4 extents and resizes the control to a matching portrait shape.
			Case "StandardPaper"
				' A4 is 210 by 297 in millimetres, the unit set at the end. The 368 by 512 pixel
				' size keeps roughly the sheet's proportion: 368/512 ≈ 0.72 against 210/297 ≈
				' 0.71.
				Dim StandardPaper As RectangleF
				StandardPaper.X = 0
				StandardPaper.Y = 0
				StandardPaper.Width = 210   'A4 format
				StandardPaper.Height = 297

				fcx.DocExtents = StandardPaper
				' Width and Height below size this user control, not the document; the unit switch
				' around them ends on Millimeter.
				fcx.MeasureUnit = GraphicsUnit.Pixel
				Me.Width = 368
				Me.Height = 512
				' MeasureUnit stays Millimeter after the command, and later numeric sizes and
				' positions on fcx are read in that unit.
				fcx.MeasureUnit = GraphicsUnit.Millimeter

			' Landscape counterpart of StandardPaper at twice the A4 width, with the same
			' pixel-then-millimetre switch.
			Case "DoubleSheet"
				' 420 by 297 is two A4 sheets side by side. 720 by 504 gives 1.43 against the
				' sheet's 1.41.
				Dim DoubleSheetPaper As RectangleF
				DoubleSheetPaper.X = 0
				DoubleSheetPaper.Y = 0
				DoubleSheetPaper.Width = 420   'A3 format
				DoubleSheetPaper.Height = 297

				fcx.DocExtents = DoubleSheetPaper
				fcx.MeasureUnit = GraphicsUnit.Pixel
				Me.Width = 720
				Me.Height = 504
				fcx.MeasureUnit = GraphicsUnit.Millimeter

				'---------------------------------------------------------------------------------------'

			Case "Window320x240"
				' These set the user control's size only; its position inside the parent stays the
				' same.
				Me.Width = 320
				Me.Height = 240

			Case "Window640x480"
				Me.Width = 640
				Me.Height = 480

			Case "Window800x600"
				Me.Width = 800
				Me.Height = 600

			Case "Window1024x768"
				Me.Width = 1024
				Me.Height = 768

			' At 1280 by 1024 the control can be larger than its parent, which then clips it.
			Case "Window1280x1024"
				Me.Width = 1280
				Me.Height = 1024

			' Moves the control to its parent's top-left corner and sizes it to a whole screen.
			Case "FullScreen"
				Dim rc As Rectangle
				' Point 0,0 lies on the primary screen, whose top-left corner is always 0,0, so rc
				' gets that screen's bounds.
				Dim pt As Point

				Me.Top = 0
				Me.Left = 0
				' Clears the title that the open commands write into Text.
				Me.Text = ""
				' Scrollbars are hidden here, and no branch in this method turns them back on.
				fcx.ShowScrollbars = False

				pt.X = 0
				pt.Y = 0

				' Bounds of the screen that contains point 0,0. Top and Left are relative to the
				' parent, since this is a UserControl.
				rc = Screen.GetBounds(pt)

				' On a 1920 by 1080 screen the control becomes 1920 by 1080, measured from its
				' parent's top-left corner.
				Me.Width = rc.Width
				Me.Height = rc.Height


				'---------------------------------------------------------------------------------------'

			Case "Model"
				' Writes every Box as a flat DirectX text mesh lying at z = 0. Tables and arrows
				' are not exported. With no boxes, textInXof stays Nothing and only the header is
				' written.
				Dim tinyNode2 As RectangleF
				' Integer holders for the rounded bounds written into the vertex lines.
				Dim x As Integer
				Dim y As Integer
				Dim wNode As Integer
				Dim hNode As Integer


				' Collects the header; the meshes are collected separately in textInXof and joined
				' after the loop.
				Dim textFileInString As String = ""
				Dim textInXof As String

				' The signature line has to come first for a reader of text-format .x files to
				' accept the file.
				textFileInString = "xof 0302txt 0064" + vbNewLine + vbNewLine
				' Header carries the format's major version, minor version and flags, here 1, 0
				' and 1.
				textFileInString = textFileInString + "Header {" + vbNewLine
				textFileInString = textFileInString + "1;" + vbNewLine
				textFileInString = textFileInString + "0;" + vbNewLine
				textFileInString = textFileInString + "1;" + vbNewLine
				textFileInString = textFileInString + "}" + vbNewLine + vbNewLine
				' In the text .x format, lines starting with // are comments that readers skip.
				textFileInString = textFileInString + "// DirectX Model File Generated by EvoModeler" + vbNewLine + vbNewLine
				textFileInString = textFileInString + "// http://www.modeler.example" + vbNewLine + vbNewLine

				'count through nodes and add them to the model file
				For i = 0 To fcx.Objects.Count - 1
					If TypeOf (fcx.Objects(i)) Is FlowChartX.Box Then
						Dim nodeToAdd As FlowChartX.Box
						nodeToAdd = CType(fcx.Objects.Item(i), FlowChartX.Box)
						tinyNode2 = nodeToAdd.BoundingRect
						' Coordinates are held as Integer so no culture decimal separator reaches
						' the file, and the fraction is always written as .000000. Assigning the
						' Single bounds rounds them, to the even neighbour on a tie, so 12.5
						' becomes 12.
						x = tinyNode2.Left
						' BoundingRect is read again before each value; nothing changes it in
						' between, so all four numbers come from the same rectangle.
						tinyNode2 = nodeToAdd.BoundingRect
						y = tinyNode2.Top
						tinyNode2 = nodeToAdd.BoundingRect
						wNode = tinyNode2.Width
						tinyNode2 = nodeToAdd.BoundingRect
						hNode = tinyNode2.Height


						' textInXof starts as Nothing, and concatenation treats it as an empty
						' string.
						textInXof = textInXof + vbNewLine + vbNewLine
						' Each mesh gets the name CubeMesh, so three boxes give three Mesh blocks
						' of that name.
						textInXof = textInXof + "Mesh CubeMesh {" + vbNewLine
						' The 8 must match the number of vertex lines that follow.
						textInXof = textInXof + "8; // 8 vertices" + vbNewLine
						' Example: a box at 10,20 sized 30 by 40 gives the corners 10,20 / 40,20 /
						' 40,60 / 10,60. Vertices 4 to 7 repeat those corners in another order for
						' the back triangles, and the last one ends with ;; to close the list.
						textInXof = textInXof + x.ToString() + ".000000;" + y.ToString() + ".000000;0.000000;," + vbTab + "// left top" + vbNewLine
						textInXof = textInXof + (x + wNode).ToString() + ".000000;" + y.ToString() + ".000000;0.000000;," + vbTab + "// right top" + vbNewLine
						textInXof = textInXof + (x + wNode).ToString() + ".000000;" + (y + hNode).ToString() + ".000000;0.000000;," + vbTab + "// right bottom" + vbNewLine
						textInXof = textInXof + x.ToString() + ".000000;" + (y + hNode).ToString() + ".000000;0.000000;," + vbTab + "// left bottom" + vbNewLine
						textInXof = textInXof + x.ToString() + ".000000;" + y.ToString() + ".000000;0.000000;," + vbTab + "// left top" + vbNewLine
						textInXof = textInXof + x.ToString() + ".000000;" + (y + hNode).ToString() + ".000000;0.000000;," + vbTab + "// left bottom" + vbNewLine
						textInXof = textInXof + (x + wNode).ToString() + ".000000;" + (y + hNode).ToString() + ".000000;0.000000;," + vbTab + "// right bottom" + vbNewLine
						textInXof = textInXof + (x + wNode).ToString() + ".000000;" + y.ToString() + ".000000;0.000000;;" + vbTab + "// right top" + vbNewLine

						textInXof = textInXof + vbNewLine + vbNewLine
						' The 4 must match the four face lines below, and the material list
						' repeats it.
						textInXof = textInXof + "4; // 4 triangles" + vbNewLine
						' Face indexes are zero-based into the eight vertices above. The last face
						' ends with ;; to close the face list.
						textInXof = textInXof + "3;0,1,2;,  // front triangle 1" + vbNewLine
						textInXof = textInXof + "3;0,2,3;,  // front triangle 2" + vbNewLine
						' Face 4,5,6 lists left top, left bottom, right bottom, the reverse order
						' of face 0,1,2, so the back pair faces the other way and the flat quad
						' shows from both sides when back faces are culled.
						textInXof = textInXof + "3;4,5,6;,  // back triangle 1" + vbNewLine
						textInXof = textInXof + "3;4,6,7;;  // back triangle 2" + vbNewLine

						' MeshMaterialList sits inside the Mesh block, and its face count must
						' equal the triangle count.
						textInXof = textInXof + "MeshMaterialList {" + vbNewLine
						textInXof = textInXof + "1; // one material" + vbNewLine
						textInXof = textInXof + "4; // four faces" + vbNewLine
						' One 0 per face assigns all four faces to the single material.
						textInXof = textInXof + "0; // face 0 material 0" + vbNewLine
						textInXof = textInXof + "0; // face 1 material 0" + vbNewLine
						textInXof = textInXof + "0; // face 2 material 0" + vbNewLine
						textInXof = textInXof + "0;;    // face 3 material 0" + vbNewLine


						textInXof = textInXof + vbNewLine + vbNewLine
						textInXof = textInXof + "Material {     // material 0" + vbNewLine
						' RGBA 0,1,0,1 gives every box an opaque pure green face.
						textInXof = textInXof + "0.0;1.0;0.0;1.0;;      // face color" + vbNewLine
						' Power 0 with black specular and emissive colours leaves the material
						' without highlight or glow.
						textInXof = textInXof + "0.0;       // power" + vbNewLine
						textInXof = textInXof + "0.0;0.0;0.0;;      // specular color" + vbNewLine
						textInXof = textInXof + "0.0;0.0;0.0;;      // emissive color" + vbNewLine
						' The three braces close Material, MeshMaterialList and Mesh in that
						' order, so each box becomes one complete Mesh block.
						textInXof = textInXof + "}"
						textInXof = textInXof + "}"
						textInXof = textInXof + "}"


					End If

				Next

				' The meshes follow the header in the order the boxes appear in fcx.Objects.
				textFileInString = textFileInString + textInXof
				' Always suggests Model.x, not the diagram's name.
				sfd.FileName = "Model.x"
				' .x is listed first, so the suggested Model.x matches the default filter entry.
				sfd.Filter = _
						"DirectX Model Files (*.x)|*.x|" + _
						"All files (*.*)|*.*"
				' The model text is built before the dialog, so a cancel discards it without
				' writing anything.
				If sfd.ShowDialog() = DialogResult.OK Then
					' Written through SaveTextToFile, the helper the ASP.NET export also uses; an
					' empty string is passed for the message argument.
					SaveTextToFile(textFileInString, sfd.FileName, "")
				End If

				'-------------------------------------------------------------------------------
				'Clipboard 
			Case "Cut"
				' clipCut takes no argument, while the other clipboard helpers below are handed
				' fcx.
				clipCut()
			Case "Copy"
				clipCopy(fcx)
			Case "Paste"
				clipPaste(fcx)
			Case "PasteProperties"
				' Each Paste variant passes fcx to its own helper; the branch adds nothing else.
				clipPasteProperties(fcx)
			Case "PasteSize"
				clipPasteSize(fcx)
			Case "PasteWidth"
				clipPasteWidth(fcx)
			Case "PasteHeight"
				clipPasteHeight(fcx)
			Case "PasteTop"
				clipPasteTop(fcx)
			Case "PasteLeft"
				clipPasteLeft(fcx)



				'--------------------------------------------------------------------------------------
			Case "SelectAll"
				' Walks fcx.Objects rather than the selection, so boxes, tables and arrows alike
				' become selected.
				For i = 0 To fcx.Objects.Count - 1
					fcx.Objects.Item(i).Selected = True
				Next

			Case "Bezier"
				fcx.ArrowStyle = FlowChartX.EArrowStyle.asBezier
				If fcx.Selection.Objects.Count > 0 Then
					For i = 0 To fcx.Selection.Objects.Count - 1
						If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Arrow Then
							Dim InBezier As FlowChartX.Arrow
							InBezier = CType(fcx.Selection.Objects(i), FlowChartX.Arrow)
							InBezier.Style = FlowChartX.EArrowStyle.asBezier
							' Selected arrows get AutoRoute together with the new style. The
							' control default changes only the style.
							InBezier.AutoRoute = True
						End If
					Next
				End If

			Case "Perpendicular"
				' Perpendicular stores asCascading, with the same default-plus-selection pattern
				' as Bezier and AutoRoute on each selected arrow.
				fcx.ArrowStyle = FlowChartX.EArrowStyle.asCascading
				If fcx.Selection.Objects.Count > 0 Then
					For i = 0 To fcx.Selection.Objects.Count - 1
						If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Arrow Then

							Dim InCascade As FlowChartX.Arrow
							InCascade = CType(fcx.Selection.Objects(i), FlowChartX.Arrow)
							InCascade.Style = FlowChartX.EArrowStyle.asCascading
							InCascade.AutoRoute = True
						End If
					Next
				End If

			Case "Polyline"
				' Same as Bezier and Perpendicular, with asPolyline.
				fcx.ArrowStyle = FlowChartX.EArrowStyle.asPolyline
				If fcx.Selection.Objects.Count > 0 Then
					For i = 0 To fcx.Selection.Objects.Count - 1
						If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Arrow Then

							Dim InPolyline As FlowChartX.Arrow
							InPolyline = CType(fcx.Selection.Objects(i), FlowChartX.Arrow)
							InPolyline.Style = FlowChartX.EArrowStyle.asPolyline
							InPolyline.AutoRoute = True
						End If
					Next
				End If

			' Each ZBottom puts its item below all others. The item handled last therefore ends up
			' lowest, and the selected items come out in reverse selection order.
			Case "SendToBack"
				If fcx.Selection.Objects.Count > 0 Then
					For i = 0 To fcx.Selection.Objects.Count - 1
						' With A then B selected, A goes to the bottom first and B then goes under
						' it, so from the bottom up the order is B, A, then the unselected items.
						If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Box Then
							Dim InBoxZ As FlowChartX.Box
							InBoxZ = CType(fcx.Selection.Objects(i), FlowChartX.Box)
							InBoxZ.ZBottom()
						End If

						If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Table Then
							Dim InTableZ As FlowChartX.Table
							InTableZ = CType(fcx.Selection.Objects(i), FlowChartX.Table)
							InTableZ.ZBottom()
						End If

						If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Arrow Then
							Dim InArrowZ As FlowChartX.Arrow
							InArrowZ = CType(fcx.Selection.Objects(i), FlowChartX.Arrow)
							InArrowZ.ZBottom()
						End If
					Next
				End If

			' Each ZTop puts its item above all others, so the item handled last ends up on top.
			Case "BringToFront"
				If fcx.Selection.Objects.Count > 0 Then
					For i = 0 To fcx.Selection.Objects.Count - 1
						' With A then B selected, A rises first and B then goes above it, leaving
						' B topmost and A just below.
						If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Box Then
							Dim InBoxZ As FlowChartX.Box
							InBoxZ = CType(fcx.Selection.Objects(i), FlowChartX.Box)
							InBoxZ.ZTop()
						End If

						If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Table Then
							Dim InTableZ As FlowChartX.Table
							InTableZ = CType(fcx.Selection.Objects(i), FlowChartX.Table)
							InTableZ.ZTop()
						End If

						If TypeOf (fcx.Selection.Objects(i)) Is FlowChartX.Arrow Then
							Dim InArrowZ As FlowChartX.Arrow
							InArrowZ = CType(fcx.Selection.Objects(i), FlowChartX.Arrow)
							InArrowZ.ZTop()
						End If
					Next
				End If

		End Select

	End Sub

#End Region

End Class
