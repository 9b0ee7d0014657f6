' Builds diagrams on the fcx chart from two kinds of input, and routes most click handlers to
' Command. LoadText turns each line of a text file into a captioned table, a numbered table row or
' a wide text box. It stacks these down the page using a running Y position. CreateXMLSubTree
' walks an XML node tree depth-first and draws an indented box for each node, linked to its parent
' box by an arrow. The public helpers apply a picked picture or Flash file name to the current
' selection, edit the document's unit, extents and boundary mode, report the document size, and
' take files dropped from the shell.
Imports System.IO
Imports System.Windows.Forms
Imports MindFusion.FlowChartX
Imports TextControl
Imports System.Text
Imports System.Xml
Imports System.Runtime.InteropServices

Partial Public Class DiagramForm
	Inherits System.Windows.Forms.UserControl
	Implements IMessageFilter

	''' <summary>
	''' Clears the chart, then classifies each line of the file on its own. Only three things carry
	''' from one line to the next: the Y position, the current table and that table's row count. Y
	''' starts at 0, so the first table lands at y 20.
	''' </summary>
	Private Sub LoadText(ByVal sPath As String, ByVal sDiagramType As String)

		fcx.ClearAll()

		Dim bBullet As Boolean
		Dim bMinus As Boolean
		Dim bLink As Boolean
		Dim bTab As Boolean
		Dim bTableStart As Boolean

		Dim ascValue As Integer
		Dim iTopPosition As Integer
		Dim iBoxHeight As Integer		'used for box height calculation

		Dim iTableCount As Integer
		Dim iRowCount As Integer
		Dim iYPosition As Integer

		Dim sCommand As String

		' Open the file to read from.
		Dim sr As New System.IO.StreamReader(sPath)

		Dim ctlTable As MindFusion.FlowChartX.Table
		Dim sInput As String = Nothing
		Dim strChar As String

		' ReadLine returns Nothing at end of file, which ends the loop. A file with no lines
		' leaves the chart empty before FitDocToObjects runs.
		sInput = sr.ReadLine
		Do Until sInput Is Nothing
			' This is the default for each line. The checks below may overwrite it, and the last
			' assignment that runs decides what is drawn.
			sCommand = "CreateBox"

			' Zero-length lines draw nothing and do not move the Y position.
			If sInput.Length > 0 Then

				' A line of only spaces or tabs keeps this value through the later checks, because
				' both branches below require non-blank text. No branch acts on it, so such lines
				' are skipped without advancing Y.
				If Trim(sInput).Length = 0 Then
					sCommand = "CreateSpacer"
				End If

				iBoxHeight = sInput.Length

				If iBoxHeight >= 1 Then
					strChar = Mid(sInput, 1, 1)
					ascValue = Asc(strChar)
					Select Case strChar
						Case "-"
							bMinus = True
						Case "h"
							If sInput.Length > 4 Then
								If Mid(sInput, 1, 4) = "http" Then
									bLink = True
								End If
							End If
						Case "•"
							bBullet = True
						Case Asc(9)
					End Select
					If ascValue = 9 Then
						bTab = True
					End If
				End If

				Dim sTrimLine As String = Trim(sInput)

				If InStr(sTrimLine, "  ") > 0 Then
					bTableStart = True
					sCommand = "CreateMultilineTable"
				End If

				' This block only runs for lines of at least one character, so the first character
				' always exists.
				strChar = Mid(sInput, 1, 1)
				ascValue = Asc(strChar)

				' Lines that start with a tab become rows of the current table, and other lines
				' open a new table. Either kind becomes a plain box once it reaches 200
				' characters, counting the leading tab. For example, a 12-character tabbed line
				' becomes a row, and a 230-character unindented line becomes a box.
				If ascValue = 9 Then
					If Trim(sInput) <> "" Then
						If Len(sInput) < 200 Then
							sCommand = "CreateRow"
						Else
							sCommand = "CreateBox"
						End If
					Else
					End If
				Else
					If Trim(sInput) <> "" Then
						If Len(sInput) < 200 Then
							sCommand = "CreateTable"
						Else
							sCommand = "CreateBox"
						End If
					End If
				End If

				If sCommand = "CreateMultilineTable" Then
					Dim strParagraphElements As String() = sInput.Split(New [Char]() {" "c})

					iTableCount = iTableCount + 1
					iYPosition = iYPosition + 20
					ctlTable = fcx.CreateTable(100, iYPosition, 150, 15)
					ctlTable.CaptionColor = Color.Navy
					ctlTable.Caption = sInput
					ctlTable.Columns(0).ColumnStyle = EColumnStyle.csAutoWidth
					iRowCount = 0
				End If

				' A new table moves down 20 and takes its width from the caption length as
				' length*9+10, so a 5-character heading gives a 55 by 20 table at x 100. Column 0
				' is narrowed to 9 to hold the row number, and column 1 stretches to fit the text.
				' Resetting the row count makes the following rows number from 1.
				If sCommand = "CreateTable" Then
					iTableCount = iTableCount + 1
					iYPosition = iYPosition + 20
					ctlTable = fcx.CreateTable(100, iYPosition, iBoxHeight * 9 + 10, 20)
					ctlTable.CaptionColor = Color.Navy
					ctlTable.Caption = sInput
					ctlTable.Columns(1).ColumnStyle = EColumnStyle.csAutoWidth
					ctlTable.Columns(0).Width = 9
					iRowCount = 0
				End If

				' This needs a table opened by an earlier unindented line, because ctlTable is
				' only assigned in the table branches; if the first non-blank line is tabbed,
				' ctlTable is Nothing and the calls below throw. Each row shows its 1-based number
				' and the trimmed text. The table is then resized to width 150 and height
				' rows*7+11, so three rows give 32. Y grows by rows+2 for each row: 3, 4 and 5 for
				' the first three rows, 12 in total.
				If sCommand = "CreateRow" Then
					Dim iRowIndex As Integer
					iRowIndex = ctlTable.AddRow
					ctlTable(0, iRowCount).Text = iRowCount + 1
					ctlTable(1, iRowCount).Text = Trim(sInput)
					iRowCount = iRowCount + 1
					ctlTable.Resize(150, iRowCount * 7 + 11)
					iYPosition = iYPosition + (iRowCount + 2)
				End If

				' For long lines, the height is the length divided by 10 with the fraction
				' dropped, and the width is four times the length. A 250-character line gives a
				' 1000 by 25 box at x 220, and Y moves down by that height so the next object
				' starts below it.
				If sCommand = "CreateBox" Then
					Dim varBox As MindFusion.FlowChartX.Box
					iTopPosition = Int(Len(sInput) / 10)
					varBox = fcx.CreateBox(220, iYPosition, iBoxHeight * 4, iTopPosition)
					iYPosition = iYPosition + iTopPosition
					varBox.Text = sInput
				End If

			End If

			sInput = sr.ReadLine

		Loop

		sr.Close()

		' Fits the document extents around everything created above, with 5 passed as the margin
		' argument.
		fcx.FitDocToObjects(5)

	End Sub

	''' <summary>
	''' Draws this node and its subtree in preorder. Each node gets a 30 by 5 box at the given X and
	''' the class's _yIndent, and _yIndent then grows by 8, so every node sits on its own row in
	''' document order. Children go 25 further right. For a root at (10, 0) with children A and B,
	''' where A has one child, the boxes are root (10,0), A (35,8), A's child (60,16) and B (35,24).
	''' _yIndent is not reset here.
	''' </summary>
	Private Sub CreateXMLSubTree(ByVal xIndent As Integer, ByRef parent As MindFusion.FlowChartX.Box, ByVal xmlNode As XmlNode)
		' A Nothing node draws nothing and adds no row.
		If xmlNode Is Nothing Then Return

		Dim abox As MindFusion.FlowChartX.Box
		Dim currentFcBox As MindFusion.FlowChartX.Box
		abox = fcx.CreateBox(xIndent, _yIndent, 30, 5)
		currentFcBox = abox

		' Text nodes show their content on a light yellow fill. Every other node type shows its
		' Name, so elements show the tag name and comments show "#comment". Attributes are not in
		' ChildNodes, so they are never drawn.
		If xmlNode.NodeType = XmlNodeType.Text Then
			abox.Text = xmlNode.Value.ToString()
			CType(abox, MindFusion.FlowChartX.ChartObject).FillColor = Color.LightYellow
		Else
			abox.Text = xmlNode.Name
		End If

		_yIndent += 8

		' The root is called with no parent, so it gets no incoming arrow.
		If Not (parent Is Nothing) Then
			fcx.CreateArrow(parent, abox)
		End If

		Dim child As XmlNode
		For Each child In xmlNode.ChildNodes
			CreateXMLSubTree(xIndent + 25, currentFcBox, child)
		Next child
	End Sub

	''' <summary>
	''' Each handler below passes a fixed command string to Command, which does the work. Command
	''' receives only the string, not the handler name. Handlers without a Handles clause run only
	''' if they are wired to an event somewhere else.
	''' </summary>
	Private Sub Save_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("FileSave")
	End Sub

	''' <summary>
	''' The three image formats are sent as the bare names "JPG", "GIF" and "BMP".
	''' </summary>
	Private Sub JPG_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles JPG.Click
		Command("JPG")
	End Sub

	Private Sub GIF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GIF.Click
		Command("GIF")
	End Sub

	Private Sub BMP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BMP.Click
		Command("BMP")
	End Sub

	Private Sub HandleColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HandleColor.Click
		Command("HandleColor")
	End Sub

	Private Sub ShapeColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShapeColor.Click
		Command("ShapeColor")
	End Sub

	Private Sub BackgroundColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BackgroundColor.Click
		Command("BackgroundColor")
	End Sub

	Private Sub GridOn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridOn.Click
		Command("GridOn")
	End Sub

	Private Sub GridOff_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridOff.Click
		Command("GridOff")
	End Sub

	Private Sub FileNew_Click(ByVal sender As Object, ByVal e As System.EventArgs)
	End Sub

	''' <summary>
	''' Arrow head styles get one command per head shape.
	''' </summary>
	Private Sub NoHead_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NoHead.Click
		Command("NoHead")
	End Sub

	Private Sub ArrowHead_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ArrowHead.Click
		Command("ArrowHead")
	End Sub

	Private Sub TriangleHead_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TriangleHead.Click
		Command("TriangleHead")
	End Sub

	Private Sub CircleHead_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CircleHead.Click
		Command("CircleHead")
	End Sub

	Private Sub TetragonHead_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TetragonHead.Click
		Command("TetragonHead")
	End Sub

	Private Sub RhombusHead_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RhombusHead.Click
		Command("RhombusHead")
	End Sub

	Private Sub BowArrowHead_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BowArrowHead.Click
		Command("BowArrowHead")
	End Sub

	Private Sub PointerArrowHead_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PointerArrowHead.Click
		Command("PointerArrowHead")
	End Sub

	Private Sub PentagonHead_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PentagonHead.Click
		Command("PentagonHead")
	End Sub

	Private Sub DoubleArrowHead_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DoubleArrowHead.Click
		Command("DoubleArrowHead")
	End Sub

	Private Sub ReversedHead_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReversedHead.Click
		Command("ReversedHead")
	End Sub

	Private Sub RevTriangleHead_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RevTriangleHead.Click
		Command("RevTriangleHead")
	End Sub

	Private Sub QuillHead_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles QuillHead.Click
		Command("QuillHead")
	End Sub

	Private Sub RevWithLineHead_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RevWithLineHead.Click
		Command("RevWithLineHead")
	End Sub

	Private Sub RevWithCircHead_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RevWithCircHead.Click
		Command("RevWithCircHead")
	End Sub

	Private Sub BackSlashHead_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BackSlashHead.Click
		Command("BackSlashHead")
	End Sub

	Private Sub SlashHead_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SlashHead.Click
		Command("SlashHead")
	End Sub

	''' <summary>
	''' The tail styles mirror the head list name for name, with Tail in place of Head.
	''' </summary>
	Private Sub NoTail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NoTail.Click
		Command("NoTail")
	End Sub

	Private Sub ArrowTail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ArrowTail.Click
		Command("ArrowTail")
	End Sub

	Private Sub TriangleTail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TriangleTail.Click
		Command("TriangleTail")
	End Sub

	Private Sub CircleTail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CircleTail.Click
		Command("CircleTail")
	End Sub

	Private Sub TetragonTail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TetragonTail.Click
		Command("TetragonTail")
	End Sub

	Private Sub RhombusTail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RhombusTail.Click
		Command("RhombusTail")
	End Sub

	Private Sub BowArrowTail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BowArrowTail.Click
		Command("BowArrowTail")
	End Sub

	Private Sub PointerArrowTail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PointerArrowTail.Click
		Command("PointerArrowTail")
	End Sub

	Private Sub PentagonTail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PentagonTail.Click
		Command("PentagonTail")
	End Sub

	Private Sub DoubleArrowTail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DoubleArrowTail.Click
		Command("DoubleArrowTail")
	End Sub

	Private Sub ReversedTail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReversedTail.Click
		Command("ReversedTail")
	End Sub

	Private Sub RevTriangleTail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RevTriangleTail.Click
		Command("RevTriangleTail")
	End Sub

	Private Sub QuillTail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles QuillTail.Click
		Command("QuillTail")
	End Sub

	Private Sub RevWithLineTail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RevWithLineTail.Click
		Command("RevWithLineTail")
	End Sub

	Private Sub RevWithCircTail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RevWithCircTail.Click
		Command("RevWithCircTail")
	End Sub

	Private Sub BackSlashTail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BackSlashTail.Click
		Command("BackSlashTail")
	End Sub

	Private Sub SlashTail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SlashTail.Click
		Command("SlashTail")
	End Sub

	Private Sub Print_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("Print")
	End Sub

	Private Sub PrintPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("PrintPreview")
	End Sub

	Private Sub PrintScale10_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("PrintScale10")
	End Sub

	Private Sub PrintScale30_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("PrintScale30")
	End Sub

	Private Sub PrintScale50_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("PrintScale50")
	End Sub

	Private Sub PrintScale75_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("PrintScale75")
	End Sub

	Private Sub PrintScale100_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("PrintScale100")
	End Sub

	Private Sub PrintScale200_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("PrintScale200")
	End Sub

	Private Sub Modify_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("Modify")
	End Sub

	Private Sub CreateBox_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("CreateBox")
	End Sub

	Private Sub CreateArrow_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("CreateArrow")
	End Sub

	Private Sub FlowChart_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("FlowChart")
	End Sub

	Private Sub TableRelations_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("TableRelations")
	End Sub

	Private Sub CreateTable_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("CreateTable")
	End Sub

	Private Sub Rectangle_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("Rectangle")
	End Sub

	' Ellipse
	Private Sub Ellipse_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("Ellipse")
	End Sub

	' RoundRect
	Private Sub RoundRect_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("RoundRect")
	End Sub

	' Rhombus
	Private Sub Rhombus_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("Rhombus")
	End Sub

	' Polygon
	Private Sub Polygon_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("Polygon")
	End Sub

	' Delay
	Private Sub Delay_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("Delay")
	End Sub

	Private Sub FitToObjects_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FitToObjects.Click
		Command("FitToObjects")
	End Sub

	Private Sub ZoomIn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoomIn.Click
		Command("ZoomIn")
	End Sub

	''' <summary>
	''' Unlike the click handlers, these public methods zoom the chart directly instead of going
	''' through Command.
	''' </summary>
	Public Sub ViewZoomIn()
		fcx.ZoomIn()
	End Sub

	Public Sub ViewZoomOut()
		fcx.ZoomOut()
	End Sub

	Private Sub ZoomOut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoomOut.Click
		Command("ZoomOut")
	End Sub

	Private Sub ZoomToFit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoomToFit.Click
		Command("ZoomToFit")
	End Sub

	Private Sub Window320x240_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("Window320x240")
	End Sub

	Private Sub Window640x480_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("Window640x480")
	End Sub

	Private Sub Window800x600_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("Window800x600")
	End Sub

	Private Sub Window1024x768_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("Window1024x768")
	End Sub

	Private Sub Window1280x1024_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("Window1280x1024")
	End Sub

	' Cylinder
	Private Sub Cylinder_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("Cylinder")
	End Sub

	' Alternative
	Private Sub Alternative_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("Alternative")
	End Sub

	Private Sub Model_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Model.Click
		Command("Model")
	End Sub

	Private Sub FrameColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FrameColor.Click
		Command("FrameColor")
	End Sub

	Private Sub StandardPaper_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("StandardPaper")
	End Sub

	Private Sub DoubleSheet_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("DoubleSheet")
	End Sub

	Private Sub Copy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Copy.Click
		Command("Copy")
	End Sub

	Private Sub Cut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cut.Click
		Command("Cut")
	End Sub

	Private Sub OpenXML_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OpenXML.Click
		Command("OpenXML")
	End Sub

	Private Sub OpenText_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OpenText.Click
		Command("OpenText")
	End Sub

	''' <summary>
	''' Here and in the other open-as handlers, the command string differs from the handler name
	''' ("OpenTextAsUMLState" rather than "AsUMLStateDiagram"). Renaming either side must keep the
	''' text Command expects.
	''' </summary>
	Private Sub AsUMLStateDiagram_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AsUMLStateDiagram.Click
		Command("OpenTextAsUMLState")
	End Sub

	Private Sub AsUMLUseCaseDiagram_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("OpenTextAsUMLUseCase")
	End Sub

	Private Sub AsDataFlowDiagram_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("OpenTextAsDataFlowDiagram")
	End Sub

	Private Sub AsObjectRoleModel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("OpenTextAsObjectRoleModel")
	End Sub

	Private Sub AsProcedureDiagram_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("OpenTextAsProcedureDiagram")
	End Sub

	Private Sub AsLogicalDesignDiagram_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("OpenTextAsLogicalDesignDiagram")
	End Sub

	Private Sub AsUMLClassDiagram_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("OpenTextAsUMLClassDiagram")
	End Sub

	Private Sub PasteSize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PasteSize.Click
		Command("PasteSize")
	End Sub

	Private Sub PasteWidth_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PasteWidth.Click
		Command("PasteWidth")
	End Sub

	Private Sub PasteHeight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PasteHeight.Click
		Command("PasteHeight")
	End Sub

	Private Sub PasteProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PasteProperties.Click
		Command("PasteProperties")
	End Sub

	Private Sub PasteLeft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PasteLeft.Click
		Command("PasteLeft")
	End Sub

	Private Sub PasteTop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PasteTop.Click
		Command("PasteTop")
	End Sub

	Private Sub SelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectAll.Click
		Command("SelectAll")
	End Sub

	Private Sub ShadowColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShadowColor.Click
		Command("ShadowColor")
	End Sub

	Private Sub Width1Height1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("Width1Height1")
	End Sub

	Private Sub Bezier_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Bezier.Click
		Command("Bezier")
	End Sub

	Private Sub Polyline_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Polyline.Click
		Command("Polyline")
	End Sub

	Private Sub Perpendicular_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Perpendicular.Click
		Command("Perpendicular")
	End Sub

	''' <summary>
	''' The handled controls are mSendToBack and mBringToFront, while the commands sent are
	''' "SendToBack" and "BringToFront".
	''' </summary>
	Private Sub SendToBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mSendToBack.Click
		Command("SendToBack")
	End Sub

	Private Sub BringToFront_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mBringToFront.Click
		Command("BringToFront")
	End Sub

	Private Sub OpenBackground_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OpenBackground.Click
		Command("OpenBackground")
	End Sub

	Private Sub ShapeBackground_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShapeBackground.Click
		Command("ShapeBackground")
	End Sub

	Private Sub FullScreen_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("FullScreen")
	End Sub

	''' <summary>
	''' Exit and save-as send "Exit" and "FileSaveAs", while Save_Click sends "FileSave".
	''' </summary>
	Private Sub mExit_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("Exit")
	End Sub

	''' <summary>
	''' Shape commands carry a "Shape" prefix and do not always echo the handler name. mBeginEndDots
	''' sends "ShapeStateBeginEndDots", and mUseCasePackageFolder sends "ShapeUsePackageFolder".
	''' </summary>
	Private Sub mClassTable_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("ShapeClassTable")
	End Sub

	Private Sub mPackageFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("ShapePackageFolder")
	End Sub

	Private Sub mStepRectangle_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("ShapeStepRectangle")
	End Sub

	Private Sub mChoiceDiamond_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("ShapeChoiceDiamond")
	End Sub

	Private Sub mBeginEndOvals_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("ShapeBeginEndOvals")
	End Sub

	Private Sub mActor_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("ShapeActor")
	End Sub

	Private Sub mEllipse_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("ShapeEllipse")
	End Sub

	Private Sub mUseCasePackageFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("ShapeUsePackageFolder")
	End Sub

	Private Sub mBoundarySquare_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("ShapeBoundarySquare")
	End Sub

	Private Sub mBeginEndDots_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("ShapeStateBeginEndDots")
	End Sub

	Private Sub mRoundRectangle_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("ShapeRoundRectangle")
	End Sub

	Private Sub mGroupedArea_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("ShapeGroupedArea")
	End Sub

	Private Sub mTaxonomyBox_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("ShapeTaxonomyBox")
	End Sub

	Private Sub mSaveAs_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Command("FileSaveAs")
	End Sub

	Private Sub ContextMenu1_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenu1.Popup
	End Sub

	Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
	End Sub

	Private Sub pTop_Click(ByVal sender As Object, ByVal e As System.EventArgs)
	End Sub

	Private Sub ListView1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
	End Sub

	''' <summary>
	''' Lets the user pick a .swf file, then tags every selected Box with that file's name. Tables
	''' and arrows in the selection are passed over, and cancelling the dialog changes nothing.
	''' </summary>
	Public Sub FlashMovie(ByVal sStartDirectory As String)

		ofd.InitialDirectory = sStartDirectory
		ofd.Filter = "Flash Movie Files (*.swf)|*.swf"

		If ofd.ShowDialog = DialogResult.OK Then

		Else
			Exit Sub
		End If

		Dim iCount As Integer
		If fcx.Selection.Objects.Count > 0 Then
			For iCount = 0 To fcx.Selection.Objects.Count - 1
				If TypeOf fcx.Selection.Objects.Item(iCount) Is MindFusion.FlowChartX.Box Then
					Dim bx As MindFusion.FlowChartX.Box
					Dim sFileName As Object
					bx = fcx.Selection.Objects.Item(iCount)
					' The first line takes the path up to and including the last directory
					' separator, and Replace removes it. A path such as D:\media\intro.swf leaves
					' "intro.swf", so the Tag holds only the name, not the folder.
					sFileName = ofd.FileName.Substring(0, (ofd.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1))
					sFileName = ofd.FileName.Replace(sFileName, "")
					' Shows one message box per tagged box, giving the name together with the
					' box's X,Y position and width x height.
					MsgBox(sFileName + " added at " + bx.BoundingRect.X.ToString + "," + bx.BoundingRect.Y.ToString + " and dimensions " + bx.BoundingRect.Width.ToString + "x" + bx.BoundingRect.Height.ToString + ".")
					CType(bx, ChartObject).Tag = sFileName
				End If
			Next
		End If
	End Sub

	''' <summary>
	''' Walks the selection the same way as FlashMovie, but loads the chosen image into each
	''' selected Box and Table and tiles it. Other selected objects are left alone. Image.FromFile
	''' runs once per object, so each gets its own Image, and an unreadable file throws at the first
	''' one.
	''' </summary>
	Public Sub Texture(ByVal sStartDirectory As String)

		ofd.InitialDirectory = sStartDirectory
		ofd.Filter = "Image Files (*.bmp;*.gif;*.jpg)|*.bmp;*.gif;*.jpg|BMP Files (*.bmp)|*.bmp|GIF Files (*.gif)|*.gif|JPEG Files (*.jpg)|*.jpg"

		If ofd.ShowDialog = DialogResult.OK Then

		Else
			Exit Sub
		End If

		Dim iCount As Integer
		If fcx.Selection.Objects.Count > 0 Then
			Dim bx As MindFusion.FlowChartX.Box
			Dim tb As MindFusion.FlowChartX.Table
			For iCount = 0 To fcx.Selection.Objects.Count - 1
				If TypeOf fcx.Selection.Objects.Item(iCount) Is MindFusion.FlowChartX.Box Then
					bx = fcx.Selection.Objects.Item(iCount)
					bx.Picture = Image.FromFile(ofd.FileName)
					bx.PicturePos = EImagePos.ipTile
				End If
				If TypeOf fcx.Selection.Objects.Item(iCount) Is MindFusion.FlowChartX.Table Then
					tb = fcx.Selection.Objects.Item(iCount)
					tb.Picture = Image.FromFile(ofd.FileName)
					tb.PicturePos = EImagePos.ipTile
				End If
			Next
		End If

	End Sub

	''' <summary>
	''' Works like Texture, except the image is stretched over each box or table instead of tiled.
	''' </summary>
	Public Sub ShadeTexture(ByVal sStartDirectory As String)
		ofd.InitialDirectory = sStartDirectory
		ofd.Filter = "Image Files (*.bmp;*.gif;*.jpg)|*.bmp;*.gif;*.jpg|BMP Files (*.bmp)|*.bmp|GIF Files (*.gif)|*.gif|JPEG Files (*.jpg)|*.jpg"

		If ofd.ShowDialog = DialogResult.OK Then

		Else
			Exit Sub
		End If

		Dim iCount As Integer
		If fcx.Selection.Objects.Count > 0 Then
			Dim bx As MindFusion.FlowChartX.Box
			Dim tb As MindFusion.FlowChartX.Table
			For iCount = 0 To fcx.Selection.Objects.Count - 1
				If TypeOf fcx.Selection.Objects.Item(iCount) Is MindFusion.FlowChartX.Box Then
					bx = fcx.Selection.Objects.Item(iCount)
					bx.Picture = Image.FromFile(ofd.FileName)
					bx.PicturePos = EImagePos.ipStretch
				End If
				If TypeOf fcx.Selection.Objects.Item(iCount) Is MindFusion.FlowChartX.Table Then
					tb = fcx.Selection.Objects.Item(iCount)
					tb.Picture = Image.FromFile(ofd.FileName)
					tb.PicturePos = EImagePos.ipStretch
				End If
			Next
		End If
	End Sub

	''' <summary>
	''' Makes a round trip through the DocumentProperties dialog. The current unit name, width and
	''' height go in, and on OK the chosen values are read back from the dialog's controls. Cancel
	''' returns before anything changes. The unit names in both Select blocks must match the
	''' dialog's text exactly.
	''' </summary>
	Public Sub SetDocumentProperties()

		Dim sMeasureUnit As String
		Select Case fcx.MeasureUnit
			Case GraphicsUnit.Display
				sMeasureUnit = "Display"
			Case GraphicsUnit.Document
				sMeasureUnit = "Document"
			Case GraphicsUnit.Inch
				sMeasureUnit = "Inch"
			Case GraphicsUnit.Millimeter
				sMeasureUnit = "Millimeter"
			Case GraphicsUnit.Pixel
				sMeasureUnit = "Pixel"
			Case GraphicsUnit.Point
				sMeasureUnit = "Point"
			Case GraphicsUnit.World
				sMeasureUnit = "World"
		End Select

		Dim frm As New DocumentProperties(fcx.DocExtents.Width, fcx.DocExtents.Height, sMeasureUnit)

		If frm.ShowDialog(Me) = DialogResult.OK Then

		Else
			Exit Sub
		End If

		Dim sMeasure As String
		sMeasure = frm.MeasureUnit.Text
		' Inch and Point also reset the chart zoom, the print scale and the zoom track bar to 100.
		' Pixel sets the print scale to 200 and the track bar to 100 but keeps the chart zoom. The
		' other units leave all zoom settings as they were, and unmatched text keeps the current
		' unit.
		Select Case sMeasure
			Case "Display"
				fcx.MeasureUnit = GraphicsUnit.Display
			Case "Document"
				fcx.MeasureUnit = GraphicsUnit.Document
			Case "Inch"
				fcx.MeasureUnit = GraphicsUnit.Inch
				fcx.ZoomFactor = 100
				PrintScale.Value = 100
				trkZoom.Value = 100
			Case "Millimeter"
				fcx.MeasureUnit = GraphicsUnit.Millimeter
			Case "Pixel"
				fcx.MeasureUnit = GraphicsUnit.Pixel
				PrintScale.Value = 200
				trkZoom.Value = 100
			Case "Point"
				fcx.MeasureUnit = GraphicsUnit.Point
				fcx.ZoomFactor = 100
				PrintScale.Value = 100
				trkZoom.Value = 100
			Case "World"
				fcx.MeasureUnit = GraphicsUnit.World
		End Select
		fcx.Refresh()

		' The new extents start at 0,0, because X and Y of the fresh RectangleF are never set. The
		' text is converted with CType, so a non-numeric width or height throws after the unit has
		' already changed. The control's Width and Height then get the same numbers, rounded to
		' whole values.
		Dim sizeDoc As New RectangleF
		sizeDoc.Width = CType(frm.DocumentWidth.Text, Single)
		sizeDoc.Height = CType(frm.DocumentHeight.Text, Single)
		fcx.DocExtents = sizeDoc
		fcx.Width = CType(sizeDoc.Width, Integer)
		fcx.Height = CType(sizeDoc.Height, Integer)

		Dim sRestrict As String
		sRestrict = frm.Boundaries.Text
		' Maps the dialog's three boundary phrases to the chart's restriction modes. Any other
		' text keeps the current mode.
		Select Case sRestrict
			Case "Objects Can Reside Inside and Outside"
				fcx.RestrObjsToDoc = ERestrictToDoc.rdNoRestriction
			Case "Objects Need To Be Partially Inside"
				fcx.RestrObjsToDoc = ERestrictToDoc.rdIntersection
			Case "Objects Can Only Be Fully Inside"
				fcx.RestrObjsToDoc = ERestrictToDoc.rdInsideOnly
			Case Else
		End Select
	End Sub

	''' <summary>
	''' Handles shell file drops while this object is registered as a message filter. DragQueryFile
	''' with index -1 returns the number of dropped files. Each path is copied into a 256-character
	''' buffer, so a longer path arrives cut short, and is passed to HandleDroppedFiles one at a
	''' time. DragFinish releases the drop handle after all paths are read, and returning True stops
	''' the message from going further. Every other message returns False and is processed normally.
	''' </summary>
	Public Function PreFilterMessage(ByRef m As System.Windows.Forms.Message) As Boolean Implements IMessageFilter.PreFilterMessage
		If m.Msg = WM_DROPFILES Then
			Dim numFiles As Integer = DragQueryFile(m.WParam, -1, Nothing, 0)
			For index As Integer = 0 To numFiles - 1
				Dim builder As New StringBuilder(256)
				DragQueryFile(m.WParam, index, builder, 256)
				HandleDroppedFiles(builder.ToString())
			Next

			DragFinish(m.WParam)
			Return True
		End If

		Return False
	End Function	'PreFilterMessage

	''' <summary>
	''' CType converts the document width to Integer by rounding to the nearest whole number, with
	''' halves going to the even neighbour. So 210.6 gives 211, and 296.5 gives 296.
	''' </summary>
	Public Function GetWidth() As Integer
		Dim documentWidth As Integer
		documentWidth = CType(fcx.DocExtents.Width, Integer)
		Return documentWidth
	End Function	'GetWidth

	''' <summary>
	''' Converts the document height with the same rounding as GetWidth.
	''' </summary>
	Public Function GetHeight() As Integer
		Dim documentHeight As Integer
		documentHeight = CType(fcx.DocExtents.Height, Integer)
		Return documentHeight
	End Function	'GetHeight

End Class
