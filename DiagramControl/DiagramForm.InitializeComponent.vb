Option Strict Off
Option Explicit On 

Imports MindFusion.FlowChartX
Partial Public Class DiagramForm
    Inherits System.Windows.Forms.UserControl
    Implements IMessageFilter

#Region ""

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(DiagramForm))
        Me.QuillTail = New System.Windows.Forms.MenuItem
        Me.RevTriangleTail = New System.Windows.Forms.MenuItem
        Me.RevWithLineTail = New System.Windows.Forms.MenuItem
        Me.BackSlashTail = New System.Windows.Forms.MenuItem
        Me.RevWithCircTail = New System.Windows.Forms.MenuItem
        Me.ReversedTail = New System.Windows.Forms.MenuItem
        Me.BowArrowTail = New System.Windows.Forms.MenuItem
        Me.RhombusTail = New System.Windows.Forms.MenuItem
        Me.PointerArrowTail = New System.Windows.Forms.MenuItem
        Me.DoubleArrowTail = New System.Windows.Forms.MenuItem
        Me.PentagonTail = New System.Windows.Forms.MenuItem
        Me.SlashTail = New System.Windows.Forms.MenuItem
        Me.Bezier = New System.Windows.Forms.MenuItem
        Me.Perpendicular = New System.Windows.Forms.MenuItem
        Me.Polyline = New System.Windows.Forms.MenuItem
        Me.lbEvent = New System.Windows.Forms.Label
        Me.mSendToBack = New System.Windows.Forms.MenuItem
        Me.mBringToFront = New System.Windows.Forms.MenuItem
        Me.fcxbar = New MindFusion.FlowChartX.FlowChart
        Me.Label1 = New System.Windows.Forms.Label
        Me.OpenBackground = New System.Windows.Forms.MenuItem
        Me.ShapeBackground = New System.Windows.Forms.MenuItem
        Me.trkZoom = New System.Windows.Forms.TrackBar
        Me.exporthelper = New MindFusion.FlowChartX.FlowChart
        Me.PropertyGrid1 = New System.Windows.Forms.PropertyGrid
        Me.fcx = New MindFusion.FlowChartX.FlowChart
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.File = New System.Windows.Forms.MenuItem
        Me.OpenXML = New System.Windows.Forms.MenuItem
        Me.OpenText = New System.Windows.Forms.MenuItem
        Me.AsUMLStateDiagram = New System.Windows.Forms.MenuItem
        Me.MenuItem22 = New System.Windows.Forms.MenuItem
        Me.JPG = New System.Windows.Forms.MenuItem
        Me.GIF = New System.Windows.Forms.MenuItem
        Me.BMP = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.Model = New System.Windows.Forms.MenuItem
        Me.ModelAccurate = New System.Windows.Forms.MenuItem
        Me.Edit = New System.Windows.Forms.MenuItem
        Me.Cut = New System.Windows.Forms.MenuItem
        Me.Copy = New System.Windows.Forms.MenuItem
        Me.MenuPaste = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.PasteProperties = New System.Windows.Forms.MenuItem
        Me.PasteSize = New System.Windows.Forms.MenuItem
        Me.PasteWidth = New System.Windows.Forms.MenuItem
        Me.PasteHeight = New System.Windows.Forms.MenuItem
        Me.PasteLeft = New System.Windows.Forms.MenuItem
        Me.PasteTop = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.Paste = New System.Windows.Forms.MenuItem
        Me.SelectAll = New System.Windows.Forms.MenuItem
        Me.Appearance = New System.Windows.Forms.MenuItem
        Me.HandleColor = New System.Windows.Forms.MenuItem
        Me.ShapeColor = New System.Windows.Forms.MenuItem
        Me.BackgroundColor = New System.Windows.Forms.MenuItem
        Me.FrameColor = New System.Windows.Forms.MenuItem
        Me.ShadowColor = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.Head = New System.Windows.Forms.MenuItem
        Me.NoHead = New System.Windows.Forms.MenuItem
        Me.ArrowHead = New System.Windows.Forms.MenuItem
        Me.TriangleHead = New System.Windows.Forms.MenuItem
        Me.CircleHead = New System.Windows.Forms.MenuItem
        Me.TetragonHead = New System.Windows.Forms.MenuItem
        Me.RhombusHead = New System.Windows.Forms.MenuItem
        Me.BowArrowHead = New System.Windows.Forms.MenuItem
        Me.PointerArrowHead = New System.Windows.Forms.MenuItem
        Me.PentagonHead = New System.Windows.Forms.MenuItem
        Me.DoubleArrowHead = New System.Windows.Forms.MenuItem
        Me.ReversedHead = New System.Windows.Forms.MenuItem
        Me.RevTriangleHead = New System.Windows.Forms.MenuItem
        Me.QuillHead = New System.Windows.Forms.MenuItem
        Me.RevWithLineHead = New System.Windows.Forms.MenuItem
        Me.RevWithCircHead = New System.Windows.Forms.MenuItem
        Me.BackSlashHead = New System.Windows.Forms.MenuItem
        Me.SlashHead = New System.Windows.Forms.MenuItem
        Me.Tail = New System.Windows.Forms.MenuItem
        Me.NoTail = New System.Windows.Forms.MenuItem
        Me.ArrowTail = New System.Windows.Forms.MenuItem
        Me.TriangleTail = New System.Windows.Forms.MenuItem
        Me.CircleTail = New System.Windows.Forms.MenuItem
        Me.TetragonTail = New System.Windows.Forms.MenuItem
        Me.Arrow = New System.Windows.Forms.MenuItem
        Me.ConnectorText = New System.Windows.Forms.MenuItem
        Me.MenuItem24 = New System.Windows.Forms.MenuItem
        Me.Position = New System.Windows.Forms.MenuItem
        Me.ImgCenter = New System.Windows.Forms.MenuItem
        Me.ImgFit = New System.Windows.Forms.MenuItem
        Me.ImgStretch = New System.Windows.Forms.MenuItem
        Me.ImgTile = New System.Windows.Forms.MenuItem
        Me.ImgTopLeft = New System.Windows.Forms.MenuItem
        Me.ImgBottomLeft = New System.Windows.Forms.MenuItem
        Me.ImgTopRight = New System.Windows.Forms.MenuItem
        Me.ImgBottomRight = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.LayoutGrid = New System.Windows.Forms.MenuItem
        Me.Width25 = New System.Windows.Forms.MenuItem
        Me.Grid8x10 = New System.Windows.Forms.MenuItem
        Me.Width7 = New System.Windows.Forms.MenuItem
        Me.Width5 = New System.Windows.Forms.MenuItem
        Me.Cover4 = New System.Windows.Forms.MenuItem
        Me.Width3 = New System.Windows.Forms.MenuItem
        Me.Width2 = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.Height32 = New System.Windows.Forms.MenuItem
        Me.Height12 = New System.Windows.Forms.MenuItem
        Me.Height9 = New System.Windows.Forms.MenuItem
        Me.Height7 = New System.Windows.Forms.MenuItem
        Me.Height5 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.ShapeWidth = New System.Windows.Forms.MenuItem
        Me.ShapeWidth2 = New System.Windows.Forms.MenuItem
        Me.ShapeWidth3 = New System.Windows.Forms.MenuItem
        Me.ShapeWidth4 = New System.Windows.Forms.MenuItem
        Me.ShapeWidth8 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.MoveTo11 = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.AlignLeft = New System.Windows.Forms.MenuItem
        Me.AlignRight = New System.Windows.Forms.MenuItem
        Me.AlignTop = New System.Windows.Forms.MenuItem
        Me.AlignBottom = New System.Windows.Forms.MenuItem
        Me.TextFormat = New System.Windows.Forms.MenuItem
        Me.TextCenter = New System.Windows.Forms.MenuItem
        Me.TextFar = New System.Windows.Forms.MenuItem
        Me.TextNear = New System.Windows.Forms.MenuItem
        Me.VerticalAlignment = New System.Windows.Forms.MenuItem
        Me.TextVCenter = New System.Windows.Forms.MenuItem
        Me.TextVFar = New System.Windows.Forms.MenuItem
        Me.TextVNear = New System.Windows.Forms.MenuItem
        Me.Bevel = New System.Windows.Forms.MenuItem
        Me.SizeShapeToDocument = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.GridOn = New System.Windows.Forms.MenuItem
        Me.GridOff = New System.Windows.Forms.MenuItem
        Me.MenuItem20 = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.FitToObjects = New System.Windows.Forms.MenuItem
        Me.ZoomToFit = New System.Windows.Forms.MenuItem
        Me.ZoomTo100 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.ZoomIn = New System.Windows.Forms.MenuItem
        Me.ZoomOut = New System.Windows.Forms.MenuItem
        Me.oDialog = New System.Windows.Forms.OpenFileDialog
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.cd = New System.Windows.Forms.ColorDialog
        Me.ofd = New System.Windows.Forms.OpenFileDialog
        Me.sfd = New System.Windows.Forms.SaveFileDialog
        Me.llFolderName = New System.Windows.Forms.LinkLabel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label5 = New System.Windows.Forms.Label
        Me.Transparency = New System.Windows.Forms.TrackBar
        Me.Label4 = New System.Windows.Forms.Label
        Me.PrintScale = New System.Windows.Forms.TrackBar
        Me.XMLFilemaker = New System.Windows.Forms.RichTextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.cmTable = New System.Windows.Forms.ContextMenu
        Me.miTableRename = New System.Windows.Forms.MenuItem
        Me.miTableAddRow = New System.Windows.Forms.MenuItem
        Me.cmRow = New System.Windows.Forms.ContextMenu
        Me.miRowRenameTable = New System.Windows.Forms.MenuItem
        Me.miRowAdd = New System.Windows.Forms.MenuItem
        Me.miRowEdit = New System.Windows.Forms.MenuItem
        Me.miRowDelete = New System.Windows.Forms.MenuItem
        CType(Me.trkZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.Transparency, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PrintScale, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'QuillTail
        '
        Me.QuillTail.Index = 12
        Me.QuillTail.Text = "Quill Tail"
        '
        'RevTriangleTail
        '
        Me.RevTriangleTail.Index = 11
        Me.RevTriangleTail.Text = "Rev Triangle Tail"
        '
        'RevWithLineTail
        '
        Me.RevWithLineTail.Index = 13
        Me.RevWithLineTail.Text = "Rev With Line Tail"
        '
        'BackSlashTail
        '
        Me.BackSlashTail.Index = 15
        Me.BackSlashTail.Text = "Back Slash Tail"
        '
        'RevWithCircTail
        '
        Me.RevWithCircTail.Index = 14
        Me.RevWithCircTail.Text = "Rev With Circ Tail"
        '
        'ReversedTail
        '
        Me.ReversedTail.Index = 10
        Me.ReversedTail.Text = "Reversed Tail"
        '
        'BowArrowTail
        '
        Me.BowArrowTail.Index = 6
        Me.BowArrowTail.Text = "Bow Arrow Tail"
        '
        'RhombusTail
        '
        Me.RhombusTail.Index = 5
        Me.RhombusTail.Text = "Rhombus Tail"
        '
        'PointerArrowTail
        '
        Me.PointerArrowTail.Index = 7
        Me.PointerArrowTail.Text = "Pointer Arrow Tail"
        '
        'DoubleArrowTail
        '
        Me.DoubleArrowTail.Index = 9
        Me.DoubleArrowTail.Text = "Double Arrow Tail"
        '
        'PentagonTail
        '
        Me.PentagonTail.Index = 8
        Me.PentagonTail.Text = "Pentagon Tail"
        '
        'SlashTail
        '
        Me.SlashTail.Index = 16
        Me.SlashTail.Text = "Slash Tail"
        '
        'Bezier
        '
        Me.Bezier.Index = 0
        Me.Bezier.Text = "Bezier"
        '
        'Perpendicular
        '
        Me.Perpendicular.Index = 2
        Me.Perpendicular.Text = "Perpendicular"
        '
        'Polyline
        '
        Me.Polyline.Index = 1
        Me.Polyline.Text = "Polyline"
        '
        'lbEvent
        '
        Me.lbEvent.BackColor = System.Drawing.SystemColors.Control
        Me.lbEvent.Font = New System.Drawing.Font("Arial Narrow", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEvent.Location = New System.Drawing.Point(0, 16)
        Me.lbEvent.Name = "lbEvent"
        Me.lbEvent.Size = New System.Drawing.Size(464, 16)
        Me.lbEvent.TabIndex = 31
        '
        'mSendToBack
        '
        Me.mSendToBack.Index = 24
        Me.mSendToBack.Shortcut = System.Windows.Forms.Shortcut.Ctrl2
        Me.mSendToBack.Text = "Send Shape To Back"
        '
        'mBringToFront
        '
        Me.mBringToFront.Index = 25
        Me.mBringToFront.Shortcut = System.Windows.Forms.Shortcut.Ctrl3
        Me.mBringToFront.Text = "Bring Shape To Front"
        '
        'fcxbar
        '
        Me.fcxbar.ActiveMnpColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.fcxbar.ActiveObject = Nothing
        Me.fcxbar.AlignToGrid = True
        Me.fcxbar.AllowInplaceEdit = False
        Me.fcxbar.AllowLinksRepeat = True
        Me.fcxbar.AllowRefLinks = True
        Me.fcxbar.AntiAlias = System.Drawing.Drawing2D.SmoothingMode.HighQuality
        Me.fcxbar.ArrowBase = MindFusion.FlowChartX.EArrowHead.ahNone
        Me.fcxbar.ArrowBaseSize = 5.0!
        Me.fcxbar.ArrowColor = System.Drawing.Color.Black
        Me.fcxbar.ArrowEndsMovable = True
        Me.fcxbar.ArrowFillColor = System.Drawing.Color.FromArgb(120, 220, 255)
        Me.fcxbar.ArrowHead = MindFusion.FlowChartX.EArrowHead.ahArrow
        Me.fcxbar.ArrowHeadSize = 5.0!
        Me.fcxbar.ArrowIntermSize = 5.0!
        Me.fcxbar.ArrowSegments = CType(1, Short)
        Me.fcxbar.ArrowsRetainForm = False
        Me.fcxbar.ArrowsSplittable = False
        Me.fcxbar.ArrowStyle = MindFusion.FlowChartX.EArrowStyle.asPolyline
        Me.fcxbar.ArrowTextStyle = MindFusion.FlowChartX.EArrowTextStyle.atsCenter
        Me.fcxbar.AutoScroll = True
        Me.fcxbar.BackColor = System.Drawing.Color.White
        Me.fcxbar.Behavior = MindFusion.FlowChartX.EBehavior.bhModify
        Me.fcxbar.BkgrImagePos = MindFusion.FlowChartX.EImagePos.imgCenter
        Me.fcxbar.BoxCustomDraw = MindFusion.FlowChartX.ECustomDraw.cdNone
        Me.fcxbar.BoxesExpandable = False
        Me.fcxbar.BoxFillColor = System.Drawing.Color.FromArgb(220, 220, 255)
        Me.fcxbar.BoxFrameColor = System.Drawing.Color.Black
        Me.fcxbar.BoxIncmAnchor = MindFusion.FlowChartX.EArrowAnchor.aaNone
        Me.fcxbar.BoxOutgAnchor = MindFusion.FlowChartX.EArrowAnchor.aaNone
        Me.fcxbar.BoxSelStyle = MindFusion.FlowChartX.ESelStyle.sstSquareHandles
        Me.fcxbar.BoxStyle = MindFusion.FlowChartX.EBoxStyle.bsRoundedRect
        Me.fcxbar.CurArrowCannotCreate = System.Windows.Forms.Cursors.No
        Me.fcxbar.CurArrowEnd = System.Windows.Forms.Cursors.Hand
        Me.fcxbar.CurArrowStart = System.Windows.Forms.Cursors.Hand
        Me.fcxbar.CurCannotCreate = System.Windows.Forms.Cursors.No
        Me.fcxbar.CurHorzResize = System.Windows.Forms.Cursors.SizeWE
        Me.fcxbar.CurMainDgnlResize = System.Windows.Forms.Cursors.SizeNWSE
        Me.fcxbar.CurModify = System.Windows.Forms.Cursors.SizeAll
        Me.fcxbar.CurPointer = System.Windows.Forms.Cursors.Arrow
        Me.fcxbar.CurSecDgnlResize = System.Windows.Forms.Cursors.SizeNESW
        Me.fcxbar.CurVertResize = System.Windows.Forms.Cursors.SizeNS
        Me.fcxbar.Dirty = True
        Me.fcxbar.DisabledMnpColor = System.Drawing.Color.FromArgb(200, 0, 0)
        Me.fcxbar.DocExtents = CType(resources.GetObject("fcxbar.DocExtents"), System.Drawing.RectangleF)
        Me.fcxbar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fcxbar.DynamicArrows = False
        Me.fcxbar.ExpandOnIncoming = False
        Me.fcxbar.GridColor = System.Drawing.Color.FromArgb(140, 140, 150)
        Me.fcxbar.GridSize = 4.0!
        Me.fcxbar.InplaceEditFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fcxbar.IntermArrowHead = MindFusion.FlowChartX.EArrowHead.ahNone
        Me.fcxbar.Location = New System.Drawing.Point(0, 0)
        Me.fcxbar.MeasureUnit = System.Drawing.GraphicsUnit.Pixel
        Me.fcxbar.ModificationStart = MindFusion.FlowChartX.EModificationStyle.msSelectedOnly
        Me.fcxbar.Name = "fcxbar"
        Me.fcxbar.PenDashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        Me.fcxbar.PenWidth = 0.0!
        Me.fcxbar.PolyTextLayout = False
        Me.fcxbar.PrpArrowStartOrnt = MindFusion.FlowChartX.EPrpStartOrientation.psoAuto
        Me.fcxbar.RecursiveExpand = False
        Me.fcxbar.RestrObjsToDoc = MindFusion.FlowChartX.ERestrictToDoc.rdIntersection
        Me.fcxbar.RouteArrows = False
        Me.fcxbar.ScrollX = 0.0!
        Me.fcxbar.ScrollY = 0.0!
        Me.fcxbar.SelectAfterCreate = True
        Me.fcxbar.SelHandleSize = 0.0!
        Me.fcxbar.SelMnpColor = System.Drawing.Color.FromArgb(170, 170, 170)
        Me.fcxbar.ShadowColor = System.Drawing.Color.FromArgb(110, 110, 140)
        Me.fcxbar.ShadowOffsetX = 1.0!
        Me.fcxbar.ShadowOffsetY = 1.0!
        Me.fcxbar.ShadowsStyle = MindFusion.FlowChartX.EShadowsStyle.ssOneLevel
        Me.fcxbar.ShapeRotation = 0.0!
        Me.fcxbar.ShowAnchors = MindFusion.FlowChartX.EShowAnchors.saNever
        Me.fcxbar.ShowDisabledHandles = True
        Me.fcxbar.ShowGrid = False
        Me.fcxbar.ShowScrollbars = True
        Me.fcxbar.ShowToolTips = False
        Me.fcxbar.Size = New System.Drawing.Size(243, 576)
        Me.fcxbar.SnapToAnchor = MindFusion.FlowChartX.ESnapToAnchor.saOnCreate
        Me.fcxbar.TabIndex = 29
        Me.fcxbar.TableCaption = "Table"
        Me.fcxbar.TableCaptionHeight = 5.0!
        Me.fcxbar.TableCellBorders = MindFusion.FlowChartX.ECellBorders.cbSystem3D
        Me.fcxbar.TableColumnsCount = 2
        Me.fcxbar.TableColWidth = 18.0!
        Me.fcxbar.TableFillColor = System.Drawing.Color.FromArgb(180, 160, 160)
        Me.fcxbar.TableFrameColor = System.Drawing.Color.FromArgb(0, 0, 0)
        Me.fcxbar.TableLinkStyle = MindFusion.FlowChartX.ETableLinkStyle.tlsRows
        Me.fcxbar.TableRowHeight = 6.0!
        Me.fcxbar.TableRowsCount = 4
        Me.fcxbar.TableSelStyle = MindFusion.FlowChartX.ESelStyle.sstHatchFrame
        Me.fcxbar.TablesScrollable = False
        Me.fcxbar.TableStyle = MindFusion.FlowChartX.ETableStyle.tsRectangle
        Me.fcxbar.TextColor = System.Drawing.Color.Black
        Me.fcxbar.ToolTip = ""
        Me.fcxbar.ZoomFactor = CType(100, Short)
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Location = New System.Drawing.Point(648, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 16)
        Me.Label1.TabIndex = 34
        Me.Label1.Text = "Zoom:"
        '
        'OpenBackground
        '
        Me.OpenBackground.Index = 11
        Me.OpenBackground.Text = "Background Picture"
        '
        'ShapeBackground
        '
        Me.ShapeBackground.Index = 9
        Me.ShapeBackground.Text = "Picture"
        '
        'trkZoom
        '
        Me.trkZoom.Location = New System.Drawing.Point(688, 0)
        Me.trkZoom.Maximum = 800
        Me.trkZoom.Name = "trkZoom"
        Me.trkZoom.TabIndex = 33
        Me.trkZoom.Value = 100
        '
        'exporthelper
        '
        Me.exporthelper.ActiveMnpColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.exporthelper.ActiveObject = Nothing
        Me.exporthelper.AlignToGrid = True
        Me.exporthelper.AllowInplaceEdit = False
        Me.exporthelper.AllowLinksRepeat = True
        Me.exporthelper.AllowRefLinks = True
        Me.exporthelper.AntiAlias = System.Drawing.Drawing2D.SmoothingMode.None
        Me.exporthelper.ArrowBase = MindFusion.FlowChartX.EArrowHead.ahNone
        Me.exporthelper.ArrowBaseSize = 5.0!
        Me.exporthelper.ArrowColor = System.Drawing.Color.Black
        Me.exporthelper.ArrowEndsMovable = True
        Me.exporthelper.ArrowFillColor = System.Drawing.Color.FromArgb(120, 220, 255)
        Me.exporthelper.ArrowHead = MindFusion.FlowChartX.EArrowHead.ahArrow
        Me.exporthelper.ArrowHeadSize = 5.0!
        Me.exporthelper.ArrowIntermSize = 5.0!
        Me.exporthelper.ArrowSegments = CType(1, Short)
        Me.exporthelper.ArrowsRetainForm = False
        Me.exporthelper.ArrowsSplittable = False
        Me.exporthelper.ArrowStyle = MindFusion.FlowChartX.EArrowStyle.asPolyline
        Me.exporthelper.ArrowTextStyle = MindFusion.FlowChartX.EArrowTextStyle.atsCenter
        Me.exporthelper.AutoScroll = True
        Me.exporthelper.BackColor = System.Drawing.Color.FromArgb(170, 170, 200)
        Me.exporthelper.Behavior = MindFusion.FlowChartX.EBehavior.bhFlowChart
        Me.exporthelper.BkgrImagePos = MindFusion.FlowChartX.EImagePos.imgCenter
        Me.exporthelper.BoxCustomDraw = MindFusion.FlowChartX.ECustomDraw.cdNone
        Me.exporthelper.BoxesExpandable = False
        Me.exporthelper.BoxFillColor = System.Drawing.Color.FromArgb(220, 220, 255)
        Me.exporthelper.BoxFrameColor = System.Drawing.Color.Black
        Me.exporthelper.BoxIncmAnchor = MindFusion.FlowChartX.EArrowAnchor.aaNone
        Me.exporthelper.BoxOutgAnchor = MindFusion.FlowChartX.EArrowAnchor.aaNone
        Me.exporthelper.BoxSelStyle = MindFusion.FlowChartX.ESelStyle.sstDashFrame
        Me.exporthelper.BoxStyle = MindFusion.FlowChartX.EBoxStyle.bsRoundedRect
        Me.exporthelper.CurArrowCannotCreate = System.Windows.Forms.Cursors.No
        Me.exporthelper.CurArrowEnd = System.Windows.Forms.Cursors.Hand
        Me.exporthelper.CurArrowStart = System.Windows.Forms.Cursors.Hand
        Me.exporthelper.CurCannotCreate = System.Windows.Forms.Cursors.No
        Me.exporthelper.CurHorzResize = System.Windows.Forms.Cursors.SizeWE
        Me.exporthelper.CurMainDgnlResize = System.Windows.Forms.Cursors.SizeNWSE
        Me.exporthelper.CurModify = System.Windows.Forms.Cursors.SizeAll
        Me.exporthelper.CurPointer = System.Windows.Forms.Cursors.Arrow
        Me.exporthelper.CurSecDgnlResize = System.Windows.Forms.Cursors.SizeNESW
        Me.exporthelper.CurVertResize = System.Windows.Forms.Cursors.SizeNS
        Me.exporthelper.Dirty = True
        Me.exporthelper.DisabledMnpColor = System.Drawing.Color.FromArgb(200, 0, 0)
        Me.exporthelper.DocExtents = CType(resources.GetObject("exporthelper.DocExtents"), System.Drawing.RectangleF)
        Me.exporthelper.DynamicArrows = False
        Me.exporthelper.ExpandOnIncoming = False
        Me.exporthelper.GridColor = System.Drawing.Color.FromArgb(140, 140, 150)
        Me.exporthelper.GridSize = 4.0!
        Me.exporthelper.InplaceEditFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.exporthelper.IntermArrowHead = MindFusion.FlowChartX.EArrowHead.ahNone
        Me.exporthelper.Location = New System.Drawing.Point(792, 16)
        Me.exporthelper.MeasureUnit = System.Drawing.GraphicsUnit.Millimeter
        Me.exporthelper.ModificationStart = MindFusion.FlowChartX.EModificationStyle.msSelectedOnly
        Me.exporthelper.Name = "exporthelper"
        Me.exporthelper.PenDashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        Me.exporthelper.PenWidth = 0.0!
        Me.exporthelper.PolyTextLayout = False
        Me.exporthelper.PrpArrowStartOrnt = MindFusion.FlowChartX.EPrpStartOrientation.psoAuto
        Me.exporthelper.RecursiveExpand = False
        Me.exporthelper.RestrObjsToDoc = MindFusion.FlowChartX.ERestrictToDoc.rdIntersection
        Me.exporthelper.RouteArrows = False
        Me.exporthelper.ScrollX = 0.0!
        Me.exporthelper.ScrollY = 0.0!
        Me.exporthelper.SelectAfterCreate = True
        Me.exporthelper.SelHandleSize = 2.0!
        Me.exporthelper.SelMnpColor = System.Drawing.Color.FromArgb(170, 170, 170)
        Me.exporthelper.ShadowColor = System.Drawing.Color.FromArgb(110, 110, 140)
        Me.exporthelper.ShadowOffsetX = 1.0!
        Me.exporthelper.ShadowOffsetY = 1.0!
        Me.exporthelper.ShadowsStyle = MindFusion.FlowChartX.EShadowsStyle.ssOneLevel
        Me.exporthelper.ShapeRotation = 0.0!
        Me.exporthelper.ShowAnchors = MindFusion.FlowChartX.EShowAnchors.saAuto
        Me.exporthelper.ShowDisabledHandles = True
        Me.exporthelper.ShowGrid = False
        Me.exporthelper.ShowScrollbars = True
        Me.exporthelper.ShowToolTips = False
        Me.exporthelper.Size = New System.Drawing.Size(64, 64)
        Me.exporthelper.SnapToAnchor = MindFusion.FlowChartX.ESnapToAnchor.saOnCreate
        Me.exporthelper.TabIndex = 32
        Me.exporthelper.TableCaption = "Table"
        Me.exporthelper.TableCaptionHeight = 5.0!
        Me.exporthelper.TableCellBorders = MindFusion.FlowChartX.ECellBorders.cbSystem3D
        Me.exporthelper.TableColumnsCount = 2
        Me.exporthelper.TableColWidth = 18.0!
        Me.exporthelper.TableFillColor = System.Drawing.Color.FromArgb(180, 160, 160)
        Me.exporthelper.TableFrameColor = System.Drawing.Color.FromArgb(0, 0, 0)
        Me.exporthelper.TableLinkStyle = MindFusion.FlowChartX.ETableLinkStyle.tlsRows
        Me.exporthelper.TableRowHeight = 6.0!
        Me.exporthelper.TableRowsCount = 4
        Me.exporthelper.TableSelStyle = MindFusion.FlowChartX.ESelStyle.sstHatchFrame
        Me.exporthelper.TablesScrollable = False
        Me.exporthelper.TableStyle = MindFusion.FlowChartX.ETableStyle.tsRectangle
        Me.exporthelper.TextColor = System.Drawing.Color.Black
        Me.exporthelper.ToolTip = ""
        Me.exporthelper.Visible = False
        Me.exporthelper.ZoomFactor = CType(100, Short)
        '
        'PropertyGrid1
        '
        Me.PropertyGrid1.CommandsBackColor = System.Drawing.Color.White
        Me.PropertyGrid1.CommandsVisibleIfAvailable = True
        Me.PropertyGrid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGrid1.HelpBackColor = System.Drawing.Color.FromArgb(128, 255, 255)
        Me.PropertyGrid1.LargeButtons = False
        Me.PropertyGrid1.LineColor = System.Drawing.Color.White
        Me.PropertyGrid1.Location = New System.Drawing.Point(0, 0)
        Me.PropertyGrid1.Name = "PropertyGrid1"
        Me.PropertyGrid1.SelectedObject = Me.fcx
        Me.PropertyGrid1.Size = New System.Drawing.Size(200, 576)
        Me.PropertyGrid1.TabIndex = 28
        Me.PropertyGrid1.Text = "PropertyGrid1"
        Me.PropertyGrid1.ViewBackColor = System.Drawing.Color.White
        Me.PropertyGrid1.ViewForeColor = System.Drawing.SystemColors.WindowText
        '
        'fcx
        '
        Me.fcx.ActiveMnpColor = System.Drawing.Color.Yellow
        Me.fcx.ActiveObject = Nothing
        Me.fcx.AlignToGrid = False
        Me.fcx.AllowInplaceEdit = True
        Me.fcx.AllowLinksRepeat = True
        Me.fcx.AllowRefLinks = False
        Me.fcx.AntiAlias = System.Drawing.Drawing2D.SmoothingMode.HighQuality
        Me.fcx.ArrowBase = MindFusion.FlowChartX.EArrowHead.ahNone
        Me.fcx.ArrowBaseSize = 8.0!
        Me.fcx.ArrowColor = System.Drawing.Color.Black
        Me.fcx.ArrowEndsMovable = True
        Me.fcx.ArrowFillColor = System.Drawing.Color.FromArgb(120, 220, 255)
        Me.fcx.ArrowHead = MindFusion.FlowChartX.EArrowHead.ahArrow
        Me.fcx.ArrowHeadSize = 8.0!
        Me.fcx.ArrowIntermSize = 8.0!
        Me.fcx.ArrowSegments = CType(1, Short)
        Me.fcx.ArrowsRetainForm = True
        Me.fcx.ArrowsSplittable = True
        Me.fcx.ArrowStyle = MindFusion.FlowChartX.EArrowStyle.asPolyline
        Me.fcx.ArrowTextStyle = MindFusion.FlowChartX.EArrowTextStyle.atsCenter
        Me.fcx.AutoScroll = True
        Me.fcx.BackColor = System.Drawing.Color.White
        Me.fcx.Behavior = MindFusion.FlowChartX.EBehavior.bhFlowChart
        Me.fcx.BkgrImagePos = MindFusion.FlowChartX.EImagePos.imgCenter
        Me.fcx.BoxCustomDraw = MindFusion.FlowChartX.ECustomDraw.cdNone
        Me.fcx.BoxesExpandable = False
        Me.fcx.BoxFillColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me.fcx.BoxFrameColor = System.Drawing.Color.Navy
        Me.fcx.BoxIncmAnchor = MindFusion.FlowChartX.EArrowAnchor.aaNone
        Me.fcx.BoxOutgAnchor = MindFusion.FlowChartX.EArrowAnchor.aaNone
        Me.fcx.BoxSelStyle = MindFusion.FlowChartX.ESelStyle.sstHatchFrame
        Me.fcx.BoxStyle = MindFusion.FlowChartX.EBoxStyle.bsRoundedRect
        Me.fcx.ContextMenu = Me.ContextMenu1
        Me.fcx.CurArrowCannotCreate = System.Windows.Forms.Cursors.No
        Me.fcx.CurArrowEnd = System.Windows.Forms.Cursors.Hand
        Me.fcx.CurArrowStart = System.Windows.Forms.Cursors.Hand
        Me.fcx.CurCannotCreate = System.Windows.Forms.Cursors.No
        Me.fcx.CurHorzResize = System.Windows.Forms.Cursors.SizeWE
        Me.fcx.CurMainDgnlResize = System.Windows.Forms.Cursors.SizeNWSE
        Me.fcx.CurModify = System.Windows.Forms.Cursors.SizeAll
        Me.fcx.CurPointer = System.Windows.Forms.Cursors.Arrow
        Me.fcx.CurSecDgnlResize = System.Windows.Forms.Cursors.SizeNESW
        Me.fcx.CurVertResize = System.Windows.Forms.Cursors.SizeNS
        Me.fcx.Dirty = True
        Me.fcx.DisabledMnpColor = System.Drawing.Color.White
        Me.fcx.DocExtents = CType(resources.GetObject("fcx.DocExtents"), System.Drawing.RectangleF)
        Me.fcx.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fcx.DynamicArrows = True
        Me.fcx.ExpandOnIncoming = False
        Me.fcx.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fcx.GridColor = System.Drawing.Color.FromArgb(140, 140, 150)
        Me.fcx.GridSize = 4.0!
        Me.fcx.InplaceEditFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fcx.IntermArrowHead = MindFusion.FlowChartX.EArrowHead.ahNone
        Me.fcx.Location = New System.Drawing.Point(0, 0)
        Me.fcx.MeasureUnit = System.Drawing.GraphicsUnit.Pixel
        Me.fcx.ModificationStart = MindFusion.FlowChartX.EModificationStyle.msSelectedOnly
        Me.fcx.Name = "fcx"
        Me.fcx.PenDashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        Me.fcx.PenWidth = 0.0!
        Me.fcx.PolyTextLayout = False
        Me.fcx.PrpArrowStartOrnt = MindFusion.FlowChartX.EPrpStartOrientation.psoAuto
        Me.fcx.RecursiveExpand = False
        Me.fcx.RestrObjsToDoc = MindFusion.FlowChartX.ERestrictToDoc.rdNoRestriction
        Me.fcx.RouteArrows = True
        Me.fcx.ScrollX = 0.0!
        Me.fcx.ScrollY = 0.0!
        Me.fcx.SelectAfterCreate = True
        Me.fcx.SelHandleSize = 2.0!
        Me.fcx.SelMnpColor = System.Drawing.Color.FromArgb(170, 170, 170)
        Me.fcx.ShadowColor = System.Drawing.Color.FromArgb(190, 190, 190)
        Me.fcx.ShadowOffsetX = 1.0!
        Me.fcx.ShadowOffsetY = 1.0!
        Me.fcx.ShadowsStyle = MindFusion.FlowChartX.EShadowsStyle.ssOneLevel
        Me.fcx.ShapeRotation = 0.0!
        Me.fcx.ShowAnchors = MindFusion.FlowChartX.EShowAnchors.saAuto
        Me.fcx.ShowDisabledHandles = True
        Me.fcx.ShowGrid = False
        Me.fcx.ShowScrollbars = True
        Me.fcx.ShowToolTips = False
        Me.fcx.Size = New System.Drawing.Size(469, 576)
        Me.fcx.SnapToAnchor = MindFusion.FlowChartX.ESnapToAnchor.saOnCreateOrModify
        Me.fcx.TabIndex = 23
        Me.fcx.TableCaption = "Table"
        Me.fcx.TableCaptionHeight = 20.0!
        Me.fcx.TableCellBorders = MindFusion.FlowChartX.ECellBorders.cbSystem3D
        Me.fcx.TableColumnsCount = 2
        Me.fcx.TableColWidth = 18.0!
        Me.fcx.TableFillColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me.fcx.TableFrameColor = System.Drawing.Color.Navy
        Me.fcx.TableLinkStyle = MindFusion.FlowChartX.ETableLinkStyle.tlsRows
        Me.fcx.TableRowHeight = 18.0!
        Me.fcx.TableRowsCount = 0
        Me.fcx.TableSelStyle = MindFusion.FlowChartX.ESelStyle.sstHatchFrame
        Me.fcx.TablesScrollable = False
        Me.fcx.TableStyle = MindFusion.FlowChartX.ETableStyle.tsRectangle
        Me.fcx.TextColor = System.Drawing.Color.Blue
        Me.fcx.ToolTip = ""
        Me.fcx.ZoomFactor = CType(100, Short)
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.File, Me.Edit, Me.Appearance, Me.MenuItem2, Me.Head, Me.Tail, Me.Arrow, Me.ConnectorText, Me.MenuItem24, Me.ShapeBackground, Me.Position, Me.OpenBackground, Me.MenuItem13, Me.LayoutGrid, Me.MenuItem6, Me.MenuItem3, Me.TextFormat, Me.VerticalAlignment, Me.Bevel, Me.SizeShapeToDocument, Me.MenuItem9, Me.GridOn, Me.GridOff, Me.MenuItem20, Me.mSendToBack, Me.mBringToFront, Me.MenuItem10, Me.FitToObjects, Me.ZoomToFit, Me.ZoomTo100, Me.MenuItem4})
        '
        'File
        '
        Me.File.Index = 0
        Me.File.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.OpenXML, Me.OpenText, Me.MenuItem22, Me.JPG, Me.GIF, Me.BMP, Me.MenuItem12, Me.Model, Me.ModelAccurate})
        Me.File.Text = "File"
        '
        'OpenXML
        '
        Me.OpenXML.Index = 0
        Me.OpenXML.Text = "OpenXML"
        '
        'OpenText
        '
        Me.OpenText.Index = 1
        Me.OpenText.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.AsUMLStateDiagram})
        Me.OpenText.Text = "OpenText"
        '
        'AsUMLStateDiagram
        '
        Me.AsUMLStateDiagram.Index = 0
        Me.AsUMLStateDiagram.Text = "As UML Shapes"
        '
        'MenuItem22
        '
        Me.MenuItem22.Index = 2
        Me.MenuItem22.Text = "-"
        '
        'JPG
        '
        Me.JPG.Index = 3
        Me.JPG.Shortcut = System.Windows.Forms.Shortcut.CtrlJ
        Me.JPG.Text = "Save as JPG Image"
        '
        'GIF
        '
        Me.GIF.Index = 4
        Me.GIF.Shortcut = System.Windows.Forms.Shortcut.CtrlG
        Me.GIF.Text = "Save as GIF Image"
        '
        'BMP
        '
        Me.BMP.Index = 5
        Me.BMP.Text = "Save as BMP Image"
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 6
        Me.MenuItem12.Text = "-"
        '
        'Model
        '
        Me.Model.Index = 7
        Me.Model.Text = "Save Simple DirectX 3D Model"
        '
        'ModelAccurate
        '
        Me.ModelAccurate.Index = 8
        Me.ModelAccurate.Text = "Save Accurate DirectX 3D Model"
        '
        'Edit
        '
        Me.Edit.Index = 1
        Me.Edit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Cut, Me.Copy, Me.MenuPaste, Me.MenuItem8, Me.PasteProperties, Me.PasteSize, Me.PasteWidth, Me.PasteHeight, Me.PasteLeft, Me.PasteTop, Me.MenuItem7, Me.Paste, Me.SelectAll})
        Me.Edit.Text = "Edit"
        '
        'Cut
        '
        Me.Cut.Index = 0
        Me.Cut.Shortcut = System.Windows.Forms.Shortcut.CtrlX
        Me.Cut.Text = "Cut"
        '
        'Copy
        '
        Me.Copy.Index = 1
        Me.Copy.Shortcut = System.Windows.Forms.Shortcut.CtrlC
        Me.Copy.Text = "Copy"
        '
        'MenuPaste
        '
        Me.MenuPaste.Index = 2
        Me.MenuPaste.Text = "Paste"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 3
        Me.MenuItem8.Text = "-"
        '
        'PasteProperties
        '
        Me.PasteProperties.Index = 4
        Me.PasteProperties.Shortcut = System.Windows.Forms.Shortcut.CtrlIns
        Me.PasteProperties.Text = "Paste Properties"
        '
        'PasteSize
        '
        Me.PasteSize.Index = 5
        Me.PasteSize.Shortcut = System.Windows.Forms.Shortcut.CtrlR
        Me.PasteSize.Text = "Paste Size"
        '
        'PasteWidth
        '
        Me.PasteWidth.Index = 6
        Me.PasteWidth.Shortcut = System.Windows.Forms.Shortcut.CtrlW
        Me.PasteWidth.Text = "Paste Width"
        '
        'PasteHeight
        '
        Me.PasteHeight.Index = 7
        Me.PasteHeight.Shortcut = System.Windows.Forms.Shortcut.CtrlH
        Me.PasteHeight.Text = "Paste Height"
        '
        'PasteLeft
        '
        Me.PasteLeft.Index = 8
        Me.PasteLeft.Shortcut = System.Windows.Forms.Shortcut.CtrlL
        Me.PasteLeft.Text = "Paste Left"
        '
        'PasteTop
        '
        Me.PasteTop.Index = 9
        Me.PasteTop.Shortcut = System.Windows.Forms.Shortcut.CtrlT
        Me.PasteTop.Text = "Paste Top"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 10
        Me.MenuItem7.Text = "-"
        '
        'Paste
        '
        Me.Paste.Index = 11
        Me.Paste.Shortcut = System.Windows.Forms.Shortcut.CtrlD
        Me.Paste.Text = "Duplicate"
        '
        'SelectAll
        '
        Me.SelectAll.Index = 12
        Me.SelectAll.Shortcut = System.Windows.Forms.Shortcut.CtrlA
        Me.SelectAll.Text = "Select All"
        '
        'Appearance
        '
        Me.Appearance.Index = 2
        Me.Appearance.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.HandleColor, Me.ShapeColor, Me.BackgroundColor, Me.FrameColor, Me.ShadowColor})
        Me.Appearance.Text = "Colors"
        '
        'HandleColor
        '
        Me.HandleColor.Index = 0
        Me.HandleColor.Text = "Handle Color"
        '
        'ShapeColor
        '
        Me.ShapeColor.Index = 1
        Me.ShapeColor.Text = "Shape Color"
        '
        'BackgroundColor
        '
        Me.BackgroundColor.Index = 2
        Me.BackgroundColor.Text = "Background Color"
        '
        'FrameColor
        '
        Me.FrameColor.Index = 3
        Me.FrameColor.Text = "Frame Color"
        '
        'ShadowColor
        '
        Me.ShadowColor.Index = 4
        Me.ShadowColor.Text = "Shadow Color"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 3
        Me.MenuItem2.Text = "-"
        '
        'Head
        '
        Me.Head.Index = 4
        Me.Head.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.NoHead, Me.ArrowHead, Me.TriangleHead, Me.CircleHead, Me.TetragonHead, Me.RhombusHead, Me.BowArrowHead, Me.PointerArrowHead, Me.PentagonHead, Me.DoubleArrowHead, Me.ReversedHead, Me.RevTriangleHead, Me.QuillHead, Me.RevWithLineHead, Me.RevWithCircHead, Me.BackSlashHead, Me.SlashHead})
        Me.Head.Text = "Connector Head"
        '
        'NoHead
        '
        Me.NoHead.Index = 0
        Me.NoHead.Text = "No Head"
        '
        'ArrowHead
        '
        Me.ArrowHead.Index = 1
        Me.ArrowHead.Text = "Arrow Head"
        '
        'TriangleHead
        '
        Me.TriangleHead.Index = 2
        Me.TriangleHead.Text = "Triangle Head"
        '
        'CircleHead
        '
        Me.CircleHead.Index = 3
        Me.CircleHead.Text = "Circle Head"
        '
        'TetragonHead
        '
        Me.TetragonHead.Index = 4
        Me.TetragonHead.Text = "Tetragon Head"
        '
        'RhombusHead
        '
        Me.RhombusHead.Index = 5
        Me.RhombusHead.Text = "Rhombus Head"
        '
        'BowArrowHead
        '
        Me.BowArrowHead.Index = 6
        Me.BowArrowHead.Text = "Bow Arrow Head"
        '
        'PointerArrowHead
        '
        Me.PointerArrowHead.Index = 7
        Me.PointerArrowHead.Text = "Pointer Arrow Head"
        '
        'PentagonHead
        '
        Me.PentagonHead.Index = 8
        Me.PentagonHead.Text = "Pentagon Head"
        '
        'DoubleArrowHead
        '
        Me.DoubleArrowHead.Index = 9
        Me.DoubleArrowHead.Text = "Double Arrow Head"
        '
        'ReversedHead
        '
        Me.ReversedHead.Index = 10
        Me.ReversedHead.Text = "Reversed Head"
        '
        'RevTriangleHead
        '
        Me.RevTriangleHead.Index = 11
        Me.RevTriangleHead.Text = "Rev Triangle Head"
        '
        'QuillHead
        '
        Me.QuillHead.Index = 12
        Me.QuillHead.Text = "Quill Head"
        '
        'RevWithLineHead
        '
        Me.RevWithLineHead.Index = 13
        Me.RevWithLineHead.Text = "Rev With Line Head"
        '
        'RevWithCircHead
        '
        Me.RevWithCircHead.Index = 14
        Me.RevWithCircHead.Text = "Rev With Circ Head"
        '
        'BackSlashHead
        '
        Me.BackSlashHead.Index = 15
        Me.BackSlashHead.Text = "Back Slash Head"
        '
        'SlashHead
        '
        Me.SlashHead.Index = 16
        Me.SlashHead.Text = "Slash Head"
        '
        'Tail
        '
        Me.Tail.Index = 5
        Me.Tail.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.NoTail, Me.ArrowTail, Me.TriangleTail, Me.CircleTail, Me.TetragonTail, Me.RhombusTail, Me.BowArrowTail, Me.PointerArrowTail, Me.PentagonTail, Me.DoubleArrowTail, Me.ReversedTail, Me.RevTriangleTail, Me.QuillTail, Me.RevWithLineTail, Me.RevWithCircTail, Me.BackSlashTail, Me.SlashTail})
        Me.Tail.Text = "Connector Tail"
        '
        'NoTail
        '
        Me.NoTail.Index = 0
        Me.NoTail.Text = "No Tail"
        '
        'ArrowTail
        '
        Me.ArrowTail.Index = 1
        Me.ArrowTail.Text = "Arrow Tail"
        '
        'TriangleTail
        '
        Me.TriangleTail.Index = 2
        Me.TriangleTail.Text = "Triangle Tail"
        '
        'CircleTail
        '
        Me.CircleTail.Index = 3
        Me.CircleTail.Text = "Circle Tail"
        '
        'TetragonTail
        '
        Me.TetragonTail.Index = 4
        Me.TetragonTail.Text = "Tetragon Tail"
        '
        'Arrow
        '
        Me.Arrow.Index = 6
        Me.Arrow.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Bezier, Me.Polyline, Me.Perpendicular})
        Me.Arrow.Text = "Connector Line"
        '
        'ConnectorText
        '
        Me.ConnectorText.Index = 7
        Me.ConnectorText.Text = "Connector Text"
        '
        'MenuItem24
        '
        Me.MenuItem24.Index = 8
        Me.MenuItem24.Text = "-"
        '
        'Position
        '
        Me.Position.Index = 10
        Me.Position.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ImgCenter, Me.ImgFit, Me.ImgStretch, Me.ImgTile, Me.ImgTopLeft, Me.ImgBottomLeft, Me.ImgTopRight, Me.ImgBottomRight})
        Me.Position.Text = "Picture Position"
        '
        'ImgCenter
        '
        Me.ImgCenter.Index = 0
        Me.ImgCenter.Text = "Center"
        '
        'ImgFit
        '
        Me.ImgFit.Index = 1
        Me.ImgFit.Text = "Fit"
        '
        'ImgStretch
        '
        Me.ImgStretch.Index = 2
        Me.ImgStretch.Text = "Stretch"
        '
        'ImgTile
        '
        Me.ImgTile.Index = 3
        Me.ImgTile.Text = "Tile"
        '
        'ImgTopLeft
        '
        Me.ImgTopLeft.Index = 4
        Me.ImgTopLeft.Text = "Top Left"
        '
        'ImgBottomLeft
        '
        Me.ImgBottomLeft.Index = 5
        Me.ImgBottomLeft.Text = "Bottom Left"
        '
        'ImgTopRight
        '
        Me.ImgTopRight.Index = 6
        Me.ImgTopRight.Text = "Top Right"
        '
        'ImgBottomRight
        '
        Me.ImgBottomRight.Index = 7
        Me.ImgBottomRight.Text = "Bottom Right"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 12
        Me.MenuItem13.Text = "-"
        '
        'LayoutGrid
        '
        Me.LayoutGrid.Index = 13
        Me.LayoutGrid.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Width25, Me.Grid8x10, Me.Width7, Me.Width5, Me.Cover4, Me.Width3, Me.Width2, Me.MenuItem1, Me.Height32, Me.Height12, Me.Height9, Me.Height7, Me.Height5})
        Me.LayoutGrid.Text = "Layout Grid"
        '
        'Width25
        '
        Me.Width25.Index = 0
        Me.Width25.Text = "Letter - Width / 25"
        '
        'Grid8x10
        '
        Me.Grid8x10.Index = 1
        Me.Grid8x10.Text = "Letterhead - Width / 8"
        '
        'Width7
        '
        Me.Width7.Index = 2
        Me.Width7.Text = "Calendar - Width / 7"
        '
        'Width5
        '
        Me.Width5.Index = 3
        Me.Width5.Text = "Newspaper - Width / 5"
        '
        'Cover4
        '
        Me.Cover4.Index = 4
        Me.Cover4.Text = "Cover, Newsletter, Postcard - Width / 4"
        '
        'Width3
        '
        Me.Width3.Index = 5
        Me.Width3.Text = "Pictures - Width / 3"
        '
        'Width2
        '
        Me.Width2.Index = 6
        Me.Width2.Text = "Brochure - Width / 2"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 7
        Me.MenuItem1.Text = "-"
        '
        'Height32
        '
        Me.Height32.Index = 8
        Me.Height32.Text = "Business Calendar - Height / 32"
        '
        'Height12
        '
        Me.Height12.Index = 9
        Me.Height12.Text = "Checklist - Height / 14"
        '
        'Height9
        '
        Me.Height9.Index = 10
        Me.Height9.Text = "Feature List - Height / 9"
        '
        'Height7
        '
        Me.Height7.Index = 11
        Me.Height7.Text = "Feature List - Height / 7"
        '
        'Height5
        '
        Me.Height5.Index = 12
        Me.Height5.Text = "Calendar - Height / 5"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 14
        Me.MenuItem6.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ShapeWidth, Me.ShapeWidth2, Me.ShapeWidth3, Me.ShapeWidth4, Me.ShapeWidth8})
        Me.MenuItem6.Text = "Shape Layout Size"
        '
        'ShapeWidth
        '
        Me.ShapeWidth.Index = 0
        Me.ShapeWidth.Text = "Width"
        '
        'ShapeWidth2
        '
        Me.ShapeWidth2.Index = 1
        Me.ShapeWidth2.Text = "Width / 2"
        '
        'ShapeWidth3
        '
        Me.ShapeWidth3.Index = 2
        Me.ShapeWidth3.Text = "Width / 3"
        '
        'ShapeWidth4
        '
        Me.ShapeWidth4.Index = 3
        Me.ShapeWidth4.Text = "Width / 4"
        '
        'ShapeWidth8
        '
        Me.ShapeWidth8.Index = 4
        Me.ShapeWidth8.Text = "Width / 8"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 15
        Me.MenuItem3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem11, Me.MoveTo11, Me.MenuItem14, Me.AlignLeft, Me.AlignRight, Me.AlignTop, Me.AlignBottom})
        Me.MenuItem3.Text = "Shape Layout Location"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 0
        Me.MenuItem11.Text = "Move to 0,0"
        '
        'MoveTo11
        '
        Me.MoveTo11.Index = 1
        Me.MoveTo11.Text = "Move to 1,1"
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 2
        Me.MenuItem14.Text = "-"
        '
        'AlignLeft
        '
        Me.AlignLeft.Index = 3
        Me.AlignLeft.Text = "Align Left"
        '
        'AlignRight
        '
        Me.AlignRight.Index = 4
        Me.AlignRight.Text = "Align Right"
        '
        'AlignTop
        '
        Me.AlignTop.Index = 5
        Me.AlignTop.Text = "Align Top"
        '
        'AlignBottom
        '
        Me.AlignBottom.Index = 6
        Me.AlignBottom.Text = "Align Bottom"
        '
        'TextFormat
        '
        Me.TextFormat.Index = 16
        Me.TextFormat.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.TextCenter, Me.TextFar, Me.TextNear})
        Me.TextFormat.Text = "Shape Horizontal Text Alignment"
        '
        'TextCenter
        '
        Me.TextCenter.Index = 0
        Me.TextCenter.Text = "Center"
        '
        'TextFar
        '
        Me.TextFar.Index = 1
        Me.TextFar.Text = "Right"
        '
        'TextNear
        '
        Me.TextNear.Index = 2
        Me.TextNear.Text = "Left"
        '
        'VerticalAlignment
        '
        Me.VerticalAlignment.Index = 17
        Me.VerticalAlignment.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.TextVCenter, Me.TextVFar, Me.TextVNear})
        Me.VerticalAlignment.Text = "Shape Vertical Text Alignment"
        '
        'TextVCenter
        '
        Me.TextVCenter.Index = 0
        Me.TextVCenter.Text = "Center"
        '
        'TextVFar
        '
        Me.TextVFar.Index = 1
        Me.TextVFar.Text = "Bottom"
        '
        'TextVNear
        '
        Me.TextVNear.Index = 2
        Me.TextVNear.Text = "Top"
        '
        'Bevel
        '
        Me.Bevel.Index = 18
        Me.Bevel.Text = "Duplicate Concentric"
        '
        'SizeShapeToDocument
        '
        Me.SizeShapeToDocument.Index = 19
        Me.SizeShapeToDocument.Text = "Resize Shape To Document"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 20
        Me.MenuItem9.Text = "-"
        '
        'GridOn
        '
        Me.GridOn.Index = 21
        Me.GridOn.Text = "Grid On"
        '
        'GridOff
        '
        Me.GridOff.Index = 22
        Me.GridOff.Text = "Grid Off"
        '
        'MenuItem20
        '
        Me.MenuItem20.Index = 23
        Me.MenuItem20.Text = "-"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 26
        Me.MenuItem10.Text = "-"
        '
        'FitToObjects
        '
        Me.FitToObjects.Index = 27
        Me.FitToObjects.Shortcut = System.Windows.Forms.Shortcut.CtrlF1
        Me.FitToObjects.Text = "Resize Document To Objects"
        '
        'ZoomToFit
        '
        Me.ZoomToFit.Index = 28
        Me.ZoomToFit.Text = "Zoom to Show All Objects"
        '
        'ZoomTo100
        '
        Me.ZoomTo100.Index = 29
        Me.ZoomTo100.Text = "Zoom To 100%"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 30
        Me.MenuItem4.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ZoomIn, Me.ZoomOut})
        Me.MenuItem4.Text = "Zoom"
        '
        'ZoomIn
        '
        Me.ZoomIn.Index = 0
        Me.ZoomIn.Text = "Zoom View In"
        '
        'ZoomOut
        '
        Me.ZoomOut.Index = 1
        Me.ZoomOut.Text = "Zoom View Out"
        '
        'oDialog
        '
        Me.oDialog.CheckFileExists = False
        Me.oDialog.DefaultExt = "*.*"
        Me.oDialog.Title = "Select Folder to Watch"
        '
        'llFolderName
        '
        Me.llFolderName.BackColor = System.Drawing.SystemColors.Control
        Me.llFolderName.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llFolderName.ForeColor = System.Drawing.Color.White
        Me.llFolderName.Location = New System.Drawing.Point(48, 0)
        Me.llFolderName.Name = "llFolderName"
        Me.llFolderName.Size = New System.Drawing.Size(320, 16)
        Me.llFolderName.TabIndex = 30
        Me.llFolderName.TabStop = True
        Me.llFolderName.Text = "LinkLabel1"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Transparency)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.PrintScale)
        Me.Panel1.Controls.Add(Me.XMLFilemaker)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.llFolderName)
        Me.Panel1.Controls.Add(Me.lbEvent)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.trkZoom)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(912, 32)
        Me.Panel1.TabIndex = 35
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Location = New System.Drawing.Point(800, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 16)
        Me.Label5.TabIndex = 41
        Me.Label5.Text = "Translucency:"
        '
        'Transparency
        '
        Me.Transparency.Location = New System.Drawing.Point(864, 0)
        Me.Transparency.Maximum = 255
        Me.Transparency.Name = "Transparency"
        Me.Transparency.TabIndex = 40
        Me.Transparency.Value = 100
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Location = New System.Drawing.Point(472, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 16)
        Me.Label4.TabIndex = 39
        Me.Label4.Text = "Print Scale:"
        '
        'PrintScale
        '
        Me.PrintScale.Location = New System.Drawing.Point(536, 0)
        Me.PrintScale.Maximum = 1000
        Me.PrintScale.Minimum = 1
        Me.PrintScale.Name = "PrintScale"
        Me.PrintScale.TabIndex = 38
        Me.PrintScale.Value = 200
        '
        'XMLFilemaker
        '
        Me.XMLFilemaker.Location = New System.Drawing.Point(864, 0)
        Me.XMLFilemaker.Name = "XMLFilemaker"
        Me.XMLFilemaker.Size = New System.Drawing.Size(96, 24)
        Me.XMLFilemaker.TabIndex = 37
        Me.XMLFilemaker.Text = "<%@ Import Namespace=""System.Data"" %>" & vbLf &
            "<%@ Import Namespace=""System.IO"" %>" & vbLf &
            "<script language=""VB"" runat=""server"">" & vbLf &
            "Dim myDataSet as DataSet" & vbLf &
            "Dim strFilePath As String" & vbLf &
            "Sub Page_Load(Src As Object, E As EventArgs)" & vbLf & vbLf &
            vbTab & "'Create an XML file with the results of a posted form" & vbLf & vbLf &
            vbTab & "Dim sDateTime as String = String.Format(""{0:F}"", DateTime.Now).Replace("","","" "").Replace("":"",""-"")" & vbLf &
            vbTab & "sDateTime = DateTime.Now.ToString(""MMM-dd-yyyy-hh-mm-ss-"") + DateTime.Now.Millisecond.ToString() + ""-"" + DateTime.Now.DayOfWeek.ToString()" & vbLf &
            vbTab & "strFilePath = Server.MapPath(sDateTime + "".xml"")" & vbLf &
            vbTab & "If Page.IsPostBack Then" & vbLf &
            vbTab & "Try" & vbLf &
            vbTab & vbTab & "Dim var" & vbLf &
            vbTab & vbTab & "Dim sServerVar1, sServerVar2, sServerVar3" & vbLf &
            vbTab & vbTab & "'*** Custom Declares" & vbLf &
            vbTab & vbTab & vbLf & vbLf &
            vbTab & vbTab & "For Each var in Request.ServerVariables" & vbLf &
            vbTab & vbTab & vbTab & "if var = ""HTTP_REFERER"" then sServerVar1 = Request.ServerVariables(var) " & vbLf &
            vbTab & vbTab & vbTab & "if var = ""REMOTE_ADDR"" then sServerVar2 = Request.ServerVariables(var) " & vbLf &
            vbTab & vbTab & vbTab & "if var = ""REMOTE_HOST"" then sServerVar3 =  Request.ServerVariables(var) " & vbLf &
            vbTab & vbTab & "Next " & vbLf &
            vbTab & vbTab & vbLf &
            vbTab & vbTab & "Dim sTableName as string = ""Request""" & vbLf &
            vbTab & vbTab & "myDataSet = New DataSet()" & vbLf &
            vbTab & vbTab & "Dim myTable As DataTable = myDataSet.Tables.Add(sTableName)" & vbLf &
            vbTab & vbTab & "Dim myDataColumn as DataColumn = myTable.Columns.Add(""id"", Type.GetType(""System.Int32""))" & vbLf &
            vbTab & vbTab & "With myDataColumn" & vbLf &
            vbTab & vbTab & vbTab & ".AutoIncrement = true" & vbLf &
            vbTab & vbTab & vbTab & ".AutoIncrementSeed = 1" & vbLf &
            vbTab & vbTab & vbTab & ".AutoIncrementStep = 1" & vbLf &
            vbTab & vbTab & "End With" & vbLf &
            vbTab & vbTab & vbLf &
            vbTab & vbTab & "Dim arrPrimaryKey(1) As DataColumn" & vbLf &
            vbTab & vbTab & "arrPrimaryKey(0) = myDataColumn" & vbLf &
            vbTab & vbTab & "myTable.PrimaryKey = arrPrimaryKey" & vbLf &
            vbTab & vbTab & "myTable.Columns.Add(""datetime"", Type.GetType(""System.DateTime""))" & vbLf &
            vbTab & vbTab & "myTable.Columns.Add(""ServerVar1"", Type.GetType(""System.String""))" & vbLf &
            vbTab & vbTab & "myTable.Columns.Add(""ServerVar2"", Type.GetType(""System.String""))" & vbLf &
            vbTab & vbTab & "myTable.Columns.Add(""ServerVar3"", Type.GetType(""System.String""))" & vbLf &
            vbTab & vbTab & "'*** Custom Columns" & vbLf &
            vbTab & vbLf &
            vbTab & vbTab & "Dim myDataRow As DataRow = myDataSet.Tables(0).NewRow()" & vbLf &
            vbTab & vbTab & "myDataRow(""datetime"") = DateTime.Now()" & vbLf &
            vbTab & vbTab & "myDataRow(""ServerVar1"") = sServerVar1" & vbLf &
            vbTab & vbTab & "myDataRow(""ServerVar2"") = sServerVar2" & vbLf &
            vbTab & vbTab & "myDataRow(""ServerVar3"") = sServerVar3" & vbLf &
            vbTab & vbTab & "'*** Custom Values" & vbLf & vbLf &
            vbTab & vbTab & "myDataSet.Tables(0).Rows.Add(myDataRow)" & vbLf &
            vbTab & vbTab & "myDataSet.WriteXml(strFilePath, XMLWriteMode.WriteSchema)" & vbLf &
            vbTab & vbLf &
            vbTab & "Catch" & vbLf &
            vbTab & "End Try" & vbLf &
            vbTab & "end If" & vbLf &
            "End Sub" & vbLf &
            "</script>"
        Me.XMLFilemaker.Visible = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 16)
        Me.Label2.TabIndex = 35
        Me.Label2.Text = "Shapes:"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.fcxbar)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 32)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(243, 576)
        Me.Panel2.TabIndex = 36
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.PropertyGrid1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel3.Location = New System.Drawing.Point(712, 32)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(200, 576)
        Me.Panel3.TabIndex = 37
        Me.Panel3.Visible = False
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.fcx)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(243, 32)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(469, 576)
        Me.Panel4.TabIndex = 38
        '
        'cmTable
        '
        Me.cmTable.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miTableRename, Me.miTableAddRow})
        '
        'miTableRename
        '
        Me.miTableRename.Index = 0
        Me.miTableRename.Text = "Rename table"
        '
        'miTableAddRow
        '
        Me.miTableAddRow.Index = 1
        Me.miTableAddRow.Text = "Add row"
        '
        'cmRow
        '
        Me.cmRow.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miRowRenameTable, Me.miRowAdd, Me.miRowEdit, Me.miRowDelete})
        '
        'miRowRenameTable
        '
        Me.miRowRenameTable.Index = 0
        Me.miRowRenameTable.Text = "Rename table"
        '
        'miRowAdd
        '
        Me.miRowAdd.Index = 1
        Me.miRowAdd.Text = "Add row"
        '
        'miRowEdit
        '
        Me.miRowEdit.Index = 2
        Me.miRowEdit.Text = "Edit row"
        '
        'miRowDelete
        '
        Me.miRowDelete.Index = 3
        Me.miRowDelete.Text = "Delete row"
        '
        'DiagramForm
        '
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.exporthelper)
        Me.Name = "DiagramForm"
        Me.Size = New System.Drawing.Size(912, 608)
        CType(Me.trkZoom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.Transparency, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PrintScale, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
