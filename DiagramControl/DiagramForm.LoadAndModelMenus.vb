' Handles menu and mouse events for a flowchart editor and builds its content: a palette of every
' shape template, numbered tables, and an export of all boxes to a DirectX text model file.
' Control and fcx share layout fields: fcx_MouseUp records the last mouse point and the last
' selected box's geometry, and AddAllShapes places each new box at that point before NextLocation
' moves it on. On load, the flowchart and its toolbar are set up in a fixed order before the
' property grid is bound to the chart.
Imports MindFusion.FlowChartX
Imports TXTextControl
Imports System.IO
Imports System.Drawing.Drawing2D


Partial Public Class DiagramForm
    Inherits System.Windows.Forms.UserControl
    Implements IMessageFilter

#Region " Windows Form Designer generated code "

#Region "Menu Items"

    Private Sub fcxbar_ArrowClicked(ByVal sender As Object, ByVal e As MindFusion.FlowChartX.ArrowMouseArgs) Handles fcxbar.ArrowClicked
        ' Clicking an arrow in the toolbar chart switches the main chart into arrow-drawing mode,
        ' so the user's next drag draws a link instead of a box.
        fcx.Behavior = MindFusion.FlowChartX.EBehavior.bhCreateArrow
    End Sub

    Private Sub Paste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Paste.Click
        ' Paste duplicates the current selection through EditDuplicate rather than reading the
        ' clipboard.
        EditDuplicate()
    End Sub

    Private Sub mHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        OpenWeb("http://www.contoso.example/?app=ModelMaster")
    End Sub

    Private Sub OpenWeb(ByVal sURL As String)

        Dim sProgram As String
        Dim sURLFile As String

        sProgram = "iexplore.exe"
        ' The URL is wrapped in double quotes (Chr(34)) so that a URL with spaces or ampersands
        ' reaches the browser as one argument.
        sURLFile = Chr(34) & sURL & Chr(34)
        System.Diagnostics.Process.Start(sProgram, sURLFile)

    End Sub

    Private Sub mNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' New is routed through the shared Command dispatcher, so it takes the same path as other
        ' sources of that command.
        Command("New")
    End Sub

#End Region

#End Region

    Private Sub fcx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fcx.Click
    End Sub

    Private Sub AddAllShapes()

        Dim n As MindFusion.FlowChartX.Box
        Dim iCounter As Integer

        ' The size fields are set before the loop because each box is created and resized with
        ' them, which gives every palette shape a 32 by 32 size.
        iLastSizeX = 32
        iLastSizeY = 32

        iLastMaxX = 128

        fcx.AntiAlias = Drawing2D.SmoothingMode.AntiAlias
        fcx.BoxStyle = MindFusion.FlowChartX.EBoxStyle.ebsOrb

        ' Antialiasing, orb style and the yellow-to-burlywood gradient are set before the loop so
        ' that every box created below picks them up.
        fcx.BoxBrush = New MindFusion.FlowChartX.LinearGradientBrush(Color.Yellow, Color.BurlyWood)

        ' The loop runs from 0 to 70, so it creates 71 boxes, one per ShapeTemplate.Shapes entry,
        ' in index order.
        For iCounter = 0 To 70

            fcx.ShapeTemplate = MindFusion.FlowChartX.ShapeTemplate.Shapes(iCounter)

            'default size for all shapes
            n = fcx.CreateBox(GetRelativeScreenX(10), GetRelativeScreenY(10), iLastSizeX, iLastSizeY)
            ' The box is created at a fixed relative point, then resized and moved to
            ' iLastX/iLastY. That point comes from the last mouse-up or from the previous
            ' NextLocation call.
            n.Resize(iLastSizeX, iLastSizeY)
            n.Move(iLastX, iLastY)

            NextLocation()

        Next


    End Sub

    Private Sub DiagramForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Chart settings, form settings, file types and the toolbar chart are set up before the
        ' custom menu is built, and the property grid is bound only after all of this.
        FCXSettings()
        FormSettings()
        FCXFileTypes()
        FCXBarLoad()
        Timestamp()
        CustomMenuCreate()

        ' The grid edits the flowchart control itself, so its properties can be changed live.
        Me.PropertyGrid1.SelectedObject = Me.fcx
        Me.PropertyGrid1.Refresh()

        fcxbarMode = "Design Elements"

    End Sub

    Public Sub AddTable()
        Dim t As MindFusion.FlowChartX.Table
        ' Each new table is offset by 3 across and 4 down per existing table, so tableCount 2
        ' places it at (21, 23) and overlapping tables stay distinguishable.
        t = fcx.CreateTable(15 + tableCount * 3, 15 + tableCount * 4, 50, 60)
        ' The caption uses the count before it is incremented, so the first table is "Table0".
        t.Caption = "Table" & tableCount.ToString
        t.FrameColor = Color.Black
        t.ShadowOffsetX = 2
        t.ShadowOffsetY = 3
        t.CellBorders = MindFusion.FlowChartX.ECellBorders.ecbAll
        t.Columns(0).ColumnStyle = MindFusion.FlowChartX.EColumnStyle.ecsIcon
        t.Columns(1).ColumnStyle = MindFusion.FlowChartX.EColumnStyle.ecsIcon

        ' The SQL is regenerated after the table is styled but before tableCount advances.
        generateSQL()
        tableCount = tableCount + 1

    End Sub

    Private Sub ModelAccurate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModelAccurate.Click
        ModelDirectX()
    End Sub

    ''' <summary>
    ''' Builds the whole .x file in memory, adding one flat green mesh per Box on the chart, then
    ''' asks for a path and writes the text only if the user confirms.
    ''' </summary>
    Public Sub ModelDirectX()

        Dim iX As Integer
        Dim iY As Integer
        Dim iWidth As Integer
        Dim iHeight As Integer

        Dim sModelDirectX As String = ""
        Dim sModelDirectXNodes As String
        Dim sModelDirectXTriRef As String
        Dim sModelDirectXVertexRef As String
        Dim sModelDirectXVertices As String
        Dim iCounter As Integer

        Dim b As MindFusion.FlowChartX.Box

        sModelDirectXVertexRef = ""
        sModelDirectXTriRef = ""
        sModelDirectXVertices = ""

        ' "xof 0302txt 0064" is the DirectX text-format signature, and the Header block that
        ' follows holds the major version, minor version and flags.
        sModelDirectX = "xof 0302txt 0064" & vbNewLine & vbNewLine

        sModelDirectX = sModelDirectX & "Header {" & vbNewLine
        sModelDirectX = sModelDirectX & "1;" & vbNewLine
        sModelDirectX = sModelDirectX & "0;" & vbNewLine
        sModelDirectX = sModelDirectX & "1;" & vbNewLine
        sModelDirectX = sModelDirectX & "}" & vbNewLine & vbNewLine
        sModelDirectX = sModelDirectX & "// Contoso DirectX Model File" & vbNewLine & vbNewLine
        sModelDirectX = sModelDirectX & "// http://www.contoso.example" & vbNewLine & vbNewLine

        ' Objects are visited by index. Only Box instances add output; tables and arrows currently
        ' add nothing.
        For iCounter = 0 To (fcx.Objects.Count - 1)

            If TypeOf fcx.Objects.Item(iCounter) Is MindFusion.FlowChartX.Box Then
                b = CType(fcx.Objects.Item(iCounter), MindFusion.FlowChartX.Box)

                ' Bounds are stored in Integers, so each coordinate is written as a whole number
                ' followed by ".000000". A box at Left 10, Top 20, Width 30, Height 40 gives
                ' corners (10,20), (40,20), (40,60) and (10,60).
                iX = b.BoundingRect.Left
                iY = b.BoundingRect.Top
                iWidth = b.BoundingRect.Width
                iHeight = b.BoundingRect.Height

                sModelDirectXNodes = sModelDirectXNodes & vbNewLine
                sModelDirectXNodes = sModelDirectXNodes & vbNewLine

                sModelDirectXNodes = sModelDirectXNodes & "Mesh CubeMesh {" & vbNewLine
                ' The eight vertices are two copies of the same four corners, all at z 0. Vertices
                ' 0 to 3 go clockwise from left top, and vertices 4 to 7 list the corners in the
                ' opposite order.
                sModelDirectXNodes = sModelDirectXNodes & "8; // 8 vertices" & vbNewLine
                sModelDirectXNodes = sModelDirectXNodes & iX.ToString & ".000000;" & iY.ToString & ".000000;0.000000;," & vbTab & "// left top" & vbNewLine
                sModelDirectXNodes = sModelDirectXNodes & (iX + iWidth).ToString & ".000000;" & iY.ToString & ".000000;0.000000;," & vbTab & "// right top" & vbNewLine
                sModelDirectXNodes = sModelDirectXNodes & (iX + iWidth).ToString & ".000000;" & (iY + iHeight).ToString & ".000000;0.000000;," & vbTab & "// right bottom" & vbNewLine
                sModelDirectXNodes = sModelDirectXNodes & iX.ToString & ".000000;" & (iY + iHeight).ToString & ".000000;0.000000;," & vbTab & "// left bottom" & vbNewLine
                sModelDirectXNodes = sModelDirectXNodes & iX.ToString & ".000000;" & iY.ToString & ".000000;0.000000;," & vbTab & "// left top" & vbNewLine
                sModelDirectXNodes = sModelDirectXNodes & iX.ToString & ".000000;" & (iY + iHeight).ToString & ".000000;0.000000;," & vbTab & "// left bottom" & vbNewLine
                sModelDirectXNodes = sModelDirectXNodes & (iX + iWidth).ToString & ".000000;" & (iY + iHeight).ToString & ".000000;0.000000;," & vbTab & "// right bottom" & vbNewLine
                sModelDirectXNodes = sModelDirectXNodes & (iX + iWidth).ToString & ".000000;" & iY.ToString & ".000000;0.000000;;" & vbTab & "// right top" & vbNewLine

                sModelDirectXNodes = sModelDirectXNodes & vbNewLine & vbNewLine
                sModelDirectXNodes = sModelDirectXNodes & "4; // 4 triangles" & vbNewLine
                ' Triangles 0,1,2 and 0,2,3 cover the front quad. Because vertices 4 to 7 are in
                ' reverse order, triangles 4,5,6 and 4,6,7 face the other way, so the flat box
                ' shows from both sides.
                sModelDirectXNodes = sModelDirectXNodes & "3;0,1,2;,  // front triangle 1" & vbNewLine
                sModelDirectXNodes = sModelDirectXNodes & "3;0,2,3;,  // front triangle 2" & vbNewLine
                sModelDirectXNodes = sModelDirectXNodes & "3;4,5,6;,  // back triangle 1" & vbNewLine
                sModelDirectXNodes = sModelDirectXNodes & "3;4,6,7;;  // back triangle 2" & vbNewLine
                ' All four faces are assigned material 0, defined below as opaque green with no
                ' specular or emissive colour.
                sModelDirectXNodes = sModelDirectXNodes & "MeshMaterialList {" & vbNewLine
                sModelDirectXNodes = sModelDirectXNodes & "1; // one material" & vbNewLine
                sModelDirectXNodes = sModelDirectXNodes & "4; // four faces" & vbNewLine
                sModelDirectXNodes = sModelDirectXNodes & "0; // face 0 material 0" & vbNewLine
                sModelDirectXNodes = sModelDirectXNodes & "0; // face 1 material 0" & vbNewLine
                sModelDirectXNodes = sModelDirectXNodes & "0; // face 2 material 0" & vbNewLine
                sModelDirectXNodes = sModelDirectXNodes & "0;;    // face 3 material 0" & vbNewLine

                sModelDirectXNodes = sModelDirectXNodes & vbNewLine & vbNewLine
                sModelDirectXNodes = sModelDirectXNodes & "Material {     // material 0" & vbNewLine
                sModelDirectXNodes = sModelDirectXNodes & "0.0;1.0;0.0;1.0;;      // face color" & vbNewLine
                sModelDirectXNodes = sModelDirectXNodes & "0.0;       // power" & vbNewLine
                sModelDirectXNodes = sModelDirectXNodes & "0.0;0.0;0.0;;      // specular color" & vbNewLine
                sModelDirectXNodes = sModelDirectXNodes & "0.0;0.0;0.0;;      // emissive color" & vbNewLine
                ' The three closing braces end Material, MeshMaterialList and Mesh, in that order.
                sModelDirectXNodes = sModelDirectXNodes & "}"
                sModelDirectXNodes = sModelDirectXNodes & "}"
                sModelDirectXNodes = sModelDirectXNodes & "}"

            End If

            If TypeOf fcx.Objects.Item(iCounter) Is MindFusion.FlowChartX.Table Then

            End If

            If TypeOf fcx.Objects.Item(iCounter) Is MindFusion.FlowChartX.Arrow Then

            End If
        Next


        sModelDirectX = sModelDirectX & sModelDirectXNodes



        ' The dialog is reset to a Model.x default and a .x filter on each export. Cancelling
        ' discards the generated text.
        sfd.FileName = "Model.x"
        sfd.Filter = "DirectX Model Files (*.x)|*.x|All files (*.*)|*.*"

        Dim res As DialogResult = sfd.ShowDialog()
        If res = DialogResult.OK Then
            SaveTextToFile(sModelDirectX, sfd.FileName, "")
        End If


    End Sub

    Private Sub MenuItem26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' These print-scale menu handlers each set a fixed percentage (250 to 500) on the chart's
        ' print options.
        Me.fcx.PrintOptions.Scale = 250
    End Sub

    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.fcx.PrintOptions.Scale = 300
    End Sub

    Private Sub MenuItem23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.fcx.PrintOptions.Scale = 400
    End Sub

    Private Sub MenuItem25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.fcx.PrintOptions.Scale = 500
    End Sub

    Private Sub MenuItem27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.fcx.PrintOptions.Scale = 350
    End Sub

    Private Sub MenuItem28_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.fcx.PrintOptions.Scale = 450
    End Sub

    Private Sub fcx_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles fcx.MouseUp
        Dim b As MindFusion.FlowChartX.Box

        ' The mouse-up point is kept as the place where AddAllShapes puts its next box.
        iLastX = e.X
        iLastY = e.Y

        If fcx.Selection.Objects.Count >= 0 Then
            If TypeOf fcx.ActiveObject Is MindFusion.FlowChartX.Box Then
                b = CType(fcx.ActiveObject, MindFusion.FlowChartX.Box)

                ' Percentages are each edge's position relative to the document extents. Left 25
                ' and Width 50 on a 200-wide document show "(12.5-37.5%)".
                SetInfo("Shape Left: " & b.BoundingRect.Left.ToString & " (" & Math.Round(100 * b.BoundingRect.Left / fcx.DocExtents.Width, 1).ToString & "-" & Math.Round(100 * (b.BoundingRect.Left + b.BoundingRect.Width) / fcx.DocExtents.Width, 1).ToString & "%)" & "  Top: " & b.BoundingRect.Top.ToString & "(" & Math.Round(100 * b.BoundingRect.Top / fcx.DocExtents.Height, 1).ToString & "-" & Math.Round(100 * (b.BoundingRect.Top + b.BoundingRect.Height) / fcx.DocExtents.Height, 1).ToString & "%)" & "  Width: " & b.BoundingRect.Width.ToString & "  Height: " & b.BoundingRect.Height.ToString & "  Doc Width: " & fcx.DocExtents.Width.ToString & "  Height: " & fcx.DocExtents.Height.ToString)

                ' The active box's bounds are stored in shared fields so that other code in the
                ' class can reuse the last selected geometry.
                iLastLeft = b.BoundingRect.Left
                iLastTop = b.BoundingRect.Top
                iLastWidth = b.BoundingRect.Width
                iLastHeight = b.BoundingRect.Height

                ' Shadow offsets are saved along with the bounds, so this record also holds the
                ' box's shadow setting.
                iLastShadowWidth = b.ShadowOffsetX
                iLastShadowHeight = b.ShadowOffsetY
            End If
        End If

    End Sub

End Class
