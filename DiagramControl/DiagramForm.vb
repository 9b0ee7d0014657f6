' Hosts a MindFusion FlowChart diagram editor in a Windows Forms user control, with
' designer-declared menus, dialogs, track bars, labels, panels and three FlowChart instances.
' Construction builds the designer controls first. It then registers the instance as an
' application message filter and marks its window handle as a drop target for files from the
' Windows shell, so drops arrive as WM_DROPFILES messages that the shell32 declarations below can
' read and release. It also sets the main chart's multi-selection style and a gradient brush for
' tables, while module-level fields hold editing state such as last positions and sizes, copy and
' paste rectangles, layout settings and the current file.
Imports System.Resources
Imports MindFusion.FlowChartX
Imports System.Text
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Drawing.Drawing2D
Imports DiagramControl.DiagramUserControl

Partial Public Class DiagramForm
    Inherits System.Windows.Forms.UserControl
    Implements IMessageFilter

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Declared WithEvents so event procedures can bind to them through Handles clauses; each holds
    ''' Nothing until assigned, and the constructor relies on InitializeComponent having done that
    ''' before it touches fcx.
    ''' </summary>
    Friend WithEvents Perpendicular As System.Windows.Forms.MenuItem
    Friend WithEvents ShapeWidth3 As System.Windows.Forms.MenuItem
    Friend WithEvents ShapeWidth2 As System.Windows.Forms.MenuItem
    Friend WithEvents ShapeWidth4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents Height32 As System.Windows.Forms.MenuItem
    Friend WithEvents Width2 As System.Windows.Forms.MenuItem
    Friend WithEvents ShapeWidth8 As System.Windows.Forms.MenuItem
    Friend WithEvents Height12 As System.Windows.Forms.MenuItem
    Friend WithEvents Width5 As System.Windows.Forms.MenuItem
    Friend WithEvents Cover4 As System.Windows.Forms.MenuItem
    Friend WithEvents Height9 As System.Windows.Forms.MenuItem
    Friend WithEvents Height5 As System.Windows.Forms.MenuItem
    Friend WithEvents Width7 As System.Windows.Forms.MenuItem
    Friend WithEvents Width3 As System.Windows.Forms.MenuItem
    Friend WithEvents Width25 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents Height7 As System.Windows.Forms.MenuItem
    Friend WithEvents Grid8x10 As System.Windows.Forms.MenuItem
    Friend WithEvents LayoutGrid As System.Windows.Forms.MenuItem
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents MenuPaste As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents Transparency As System.Windows.Forms.TrackBar
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents AlignLeft As System.Windows.Forms.MenuItem
    Friend WithEvents AlignRight As System.Windows.Forms.MenuItem
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents AlignTop As System.Windows.Forms.MenuItem
    Friend WithEvents AlignBottom As System.Windows.Forms.MenuItem
    Friend WithEvents ZoomTo100 As System.Windows.Forms.MenuItem
    Friend WithEvents PrintScale As System.Windows.Forms.TrackBar
    Friend WithEvents ShapeWidth As System.Windows.Forms.MenuItem
    Friend WithEvents MoveTo11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents XMLFilemaker As System.Windows.Forms.RichTextBox
    Friend WithEvents Position As System.Windows.Forms.MenuItem
    Friend WithEvents ImgCenter As System.Windows.Forms.MenuItem
    Friend WithEvents ImgFit As System.Windows.Forms.MenuItem
    Friend WithEvents miExit As System.Windows.Forms.MenuItem
    Friend WithEvents ImgStretch As System.Windows.Forms.MenuItem
    Friend WithEvents ImgTile As System.Windows.Forms.MenuItem
    Friend WithEvents ImgTopLeft As System.Windows.Forms.MenuItem
    Friend WithEvents miDelete As System.Windows.Forms.MenuItem
    Friend WithEvents ImgBottomLeft As System.Windows.Forms.MenuItem
    Friend WithEvents ImgTopRight As System.Windows.Forms.MenuItem
    Friend WithEvents ImgBottomRight As System.Windows.Forms.MenuItem
    Friend WithEvents miRename As System.Windows.Forms.MenuItem
    Friend WithEvents TextFormat As System.Windows.Forms.MenuItem
    Friend WithEvents TextCenter As System.Windows.Forms.MenuItem
    Friend WithEvents TextFar As System.Windows.Forms.MenuItem
    Friend WithEvents miCreate As System.Windows.Forms.MenuItem
    Friend WithEvents TextNear As System.Windows.Forms.MenuItem
    Friend WithEvents VerticalAlignment As System.Windows.Forms.MenuItem
    Friend WithEvents TextVCenter As System.Windows.Forms.MenuItem
    Friend WithEvents miSave As System.Windows.Forms.MenuItem
    Friend WithEvents TextVFar As System.Windows.Forms.MenuItem
    Friend WithEvents TextVNear As System.Windows.Forms.MenuItem
    Friend WithEvents Bevel As System.Windows.Forms.MenuItem
    Friend WithEvents miLoad As System.Windows.Forms.MenuItem
    Friend WithEvents SizeShapeToDocument As System.Windows.Forms.MenuItem
    Friend WithEvents ConnectorText As System.Windows.Forms.MenuItem
    Friend WithEvents RevWithLineHead As System.Windows.Forms.MenuItem
    Friend WithEvents miNew As System.Windows.Forms.MenuItem
    Friend WithEvents RevWithCircHead As System.Windows.Forms.MenuItem
    Friend WithEvents BackSlashHead As System.Windows.Forms.MenuItem
    Friend WithEvents SlashHead As System.Windows.Forms.MenuItem
    Friend WithEvents miRowDelete As System.Windows.Forms.MenuItem
    Friend WithEvents Tail As System.Windows.Forms.MenuItem
    Friend WithEvents NoTail As System.Windows.Forms.MenuItem
    Friend WithEvents ArrowTail As System.Windows.Forms.MenuItem
    Friend WithEvents TriangleTail As System.Windows.Forms.MenuItem
    Friend WithEvents miRowEdit As System.Windows.Forms.MenuItem
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents HandleColor As System.Windows.Forms.MenuItem
    Friend WithEvents ShapeColor As System.Windows.Forms.MenuItem
    Friend WithEvents miRowAdd As System.Windows.Forms.MenuItem
    Friend WithEvents BackgroundColor As System.Windows.Forms.MenuItem
    Friend WithEvents PasteTop As System.Windows.Forms.MenuItem
    Friend WithEvents cd As System.Windows.Forms.ColorDialog
    Friend WithEvents FrameColor As System.Windows.Forms.MenuItem
    Friend WithEvents ShadowColor As System.Windows.Forms.MenuItem
    Friend WithEvents GridOn As System.Windows.Forms.MenuItem
    Friend WithEvents miRowRenameTable As System.Windows.Forms.MenuItem
    Friend WithEvents QuillTail As System.Windows.Forms.MenuItem
    Friend WithEvents QuillHead As System.Windows.Forms.MenuItem
    Friend WithEvents RevTriangleTail As System.Windows.Forms.MenuItem
    Friend WithEvents CircleTail As System.Windows.Forms.MenuItem
    Friend WithEvents TetragonTail As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents RevWithLineTail As System.Windows.Forms.MenuItem
    Friend WithEvents cmRow As System.Windows.Forms.ContextMenu
    Friend WithEvents PasteLeft As System.Windows.Forms.MenuItem
    Friend WithEvents BackSlashTail As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents RevWithCircTail As System.Windows.Forms.MenuItem
    Friend WithEvents GridOff As System.Windows.Forms.MenuItem
    Friend WithEvents Arrow As System.Windows.Forms.MenuItem
    Friend WithEvents Head As System.Windows.Forms.MenuItem
    Friend WithEvents sfd As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ReversedTail As System.Windows.Forms.MenuItem
    Friend WithEvents miTableAddRow As System.Windows.Forms.MenuItem
    Friend WithEvents PasteHeight As System.Windows.Forms.MenuItem
    Friend WithEvents oDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents NoHead As System.Windows.Forms.MenuItem
    Friend WithEvents ArrowHead As System.Windows.Forms.MenuItem
    Friend WithEvents BowArrowTail As System.Windows.Forms.MenuItem
    Friend WithEvents TriangleHead As System.Windows.Forms.MenuItem
    Friend WithEvents PasteWidth As System.Windows.Forms.MenuItem
    Friend WithEvents ZoomToFit As System.Windows.Forms.MenuItem
    Friend WithEvents CircleHead As System.Windows.Forms.MenuItem
    Friend WithEvents RhombusTail As System.Windows.Forms.MenuItem
    Friend WithEvents TetragonHead As System.Windows.Forms.MenuItem
    Friend WithEvents RhombusHead As System.Windows.Forms.MenuItem
    Friend WithEvents PasteSize As System.Windows.Forms.MenuItem
    Friend WithEvents ZoomOut As System.Windows.Forms.MenuItem
    Friend WithEvents BowArrowHead As System.Windows.Forms.MenuItem
    Friend WithEvents miTableRename As System.Windows.Forms.MenuItem
    Friend WithEvents PointerArrowHead As System.Windows.Forms.MenuItem
    Friend WithEvents PentagonHead As System.Windows.Forms.MenuItem
    Friend WithEvents llFolderName As System.Windows.Forms.LinkLabel
    Friend WithEvents PasteProperties As System.Windows.Forms.MenuItem
    Friend WithEvents ZoomIn As System.Windows.Forms.MenuItem
    Friend WithEvents DoubleArrowHead As System.Windows.Forms.MenuItem
    Friend WithEvents ReversedHead As System.Windows.Forms.MenuItem
    Friend WithEvents RevTriangleHead As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents FitToObjects As System.Windows.Forms.MenuItem
    Friend WithEvents SelectAll As System.Windows.Forms.MenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Paste As System.Windows.Forms.MenuItem
    Friend WithEvents Copy As System.Windows.Forms.MenuItem
    Friend WithEvents Cut As System.Windows.Forms.MenuItem
    Friend WithEvents cmTable As System.Windows.Forms.ContextMenu
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Edit As System.Windows.Forms.MenuItem
    Friend WithEvents Model As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents PointerArrowTail As System.Windows.Forms.MenuItem
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents BMP As System.Windows.Forms.MenuItem
    Friend WithEvents GIF As System.Windows.Forms.MenuItem
    Friend WithEvents JPG As System.Windows.Forms.MenuItem
    Friend WithEvents DoubleArrowTail As System.Windows.Forms.MenuItem
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents MenuItem22 As System.Windows.Forms.MenuItem
    Friend WithEvents AsUMLStateDiagram As System.Windows.Forms.MenuItem
    Friend WithEvents OpenText As System.Windows.Forms.MenuItem
    Friend WithEvents ModelAccurate As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem24 As System.Windows.Forms.MenuItem
    Friend WithEvents OpenXML As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Because VB names are case-insensitive, inside this class an unqualified File resolves to
    ''' this MenuItem rather than System.IO.File, even with System.IO imported, so file-system calls
    ''' here need the IO.File qualifier.
    ''' </summary>
    Friend WithEvents File As System.Windows.Forms.MenuItem
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents PentagonTail As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' The constructor configures only this chart's selection style and table brush, so
    ''' exporthelper and fcxbar, as separate FlowChart instances, do not pick up those settings.
    ''' </summary>
    Friend WithEvents fcx As MindFusion.FlowChartX.FlowChart
    Friend WithEvents PropertyGrid1 As System.Windows.Forms.PropertyGrid
    Friend WithEvents exporthelper As MindFusion.FlowChartX.FlowChart
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents SlashTail As System.Windows.Forms.MenuItem
    Friend WithEvents trkZoom As System.Windows.Forms.TrackBar
    Friend WithEvents ShapeBackground As System.Windows.Forms.MenuItem
    Friend WithEvents OpenBackground As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem20 As System.Windows.Forms.MenuItem
    Friend WithEvents Bezier As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents fcxbar As MindFusion.FlowChartX.FlowChart
    Friend WithEvents mBringToFront As System.Windows.Forms.MenuItem
    Friend WithEvents mSendToBack As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents lbEvent As System.Windows.Forms.Label
    Friend WithEvents Appearance As System.Windows.Forms.MenuItem
    Friend WithEvents Polyline As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Windows posts this message to a window registered through DragAcceptFiles when files are
    ''' dropped on it; its wParam carries the HDROP handle that DragQueryFile and DragFinish take.
    ''' </summary>
    Public Const WM_DROPFILES As Integer = &H233
    Dim ImageFileList() As String
    Dim LoadCount As Integer
    Dim TextureNameEnumerator As Integer
    Dim _yIndent As Integer
    ''' <summary>
    ''' The X/Y position and size fields are Integer while the Left/Top/Width/Height fields below
    ''' are Single, so assigning a Single to one of them rounds to nearest with halves going to
    ''' even, e.g. 2.5 becomes 2 and 3.5 becomes 4.
    ''' </summary>
    Dim iLastX As Integer = 0
    Dim iLastY As Integer = 0
    Dim iLastMaxX As Integer = 1280
    Dim iLastMaxY As Integer = 600
    Dim iLastSizeX As Integer = 20
    Dim iLastSizeY As Integer = 20
    Dim iLastMouseX As Integer
    Dim iLastMouseY As Integer
    Dim iLastLeft As Single = 0
    Dim iLastTop As Single = 0
    Dim iLastWidth As Single = 0
    Dim iLastHeight As Single = 0
    Dim iLastShadowWidth As Single = 0
    Dim iLastShadowHeight As Single = 0
    ''' <summary>
    ''' Both rectangles stay empty, with all four values zero and IsEmpty True, until something
    ''' assigns them.
    ''' </summary>
    Dim RectCopySelection As RectangleF
    Dim RectPasteSelection As RectangleF
    Dim fcxbarMode As String
    Dim iTableCount As Integer = 0
    Dim bDocumentChanged As Boolean = False
    ''' <summary>
    ''' Both default to 128 and, as Single, keep fractional sizes without rounding.
    ''' </summary>
    Dim sWidth As Single = 128
    Dim sHeight As Single = 128
    ''' <summary>
    ''' This field also shadows the System.Windows.Forms.Clipboard class within the class body, so
    ''' an unqualified Clipboard here means this ChartObjectCollection, not the system clipboard.
    ''' </summary>
    Dim clipboard As ChartObjectCollection
    Dim sCurrentFile As String
    Dim sCurrentPath As String
    ''' <summary>
    ''' Layout and connector settings are kept as text rather than enums, so any code matching them
    ''' depends on exact spelling such as "BottomToTop"; under VB's default binary comparison a
    ''' differently cased value would not match.
    ''' </summary>
    Dim sLayout As String = "Border"
    Dim sLine As String = "Perpendicular"
    Dim sDirection As String = "BottomToTop"
    Dim iLevelDistance As Integer = 20
    Dim iNodeDistance As Integer = 20
    Dim ixGap As Integer = 10
    Dim iyGap As Integer = 10
    Dim sCurrentBMP As String
    ''' <summary>
    ''' Typed Object, so the False stored here is boxed and any test or assignment on it goes
    ''' through late binding, unlike the Boolean bDocumentChanged above.
    ''' </summary>
    Dim bDirty As Object = False

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#End Region

    ''' <summary>
    ''' Order matters: InitializeComponent must run before the lines that use fcx or the window
    ''' handle, otherwise fcx would still be Nothing when its properties are set.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The filter is added for the whole application thread, so its PreFilterMessage sees
        ' queued messages for every window on that thread, not just this control, and must check
        ' the target before acting.
        Application.AddMessageFilter(Me)
        ' Reading Me.Handle inside the constructor forces the window handle to be created now; the
        ' drop registration belongs to that handle, so if the control's handle is later recreated
        ' the new window is not registered by this call.
        DragAcceptFiles(Me.Handle, True)

        ' Add any initialization after the InitializeComponent() call
        fcx.Selection.MultiSelStyle = CType(2, EMultiSelStyle)
        ' Replaces whatever table brush the chart had after InitializeComponent with a linear
        ' gradient from Yellow to BurlyWood at an angle argument of 90.
        fcx.TableBrush = New MindFusion.FlowChartX.LinearGradientBrush(Color.Yellow, Color.BurlyWood, 90)

    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing _
        As Boolean)
        ' disposing is True only on an explicit Dispose call, not during finalization, so the
        ' component container is disposed only on that path; the Nothing check covers a form whose
        ' designer added no components.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs on both paths so the base UserControl always releases its own resources, whatever
        ' the disposing flag.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Turns shell file-drop acceptance on or off for a window handle; with True the window starts
    ''' receiving WM_DROPFILES.
    ''' </summary>
    Private Declare Function DragAcceptFiles Lib "shell32.dll" (ByVal hwnd As IntPtr, _
    ByVal accept As Boolean) As Long

    ''' <summary>
    ''' Declared Unicode so the StringBuilder receives wide-character paths; passing ifile as -1
    ''' (0xFFFFFFFF) returns the count of dropped files, and for a real index a null buffer returns
    ''' the path length without the terminator, so the buffer must hold that length plus one, with
    ''' fnsize giving its capacity in characters.
    ''' </summary>
    Private Declare Unicode Function DragQueryFile Lib "shell32.dll" (ByVal hdrop As IntPtr, _
      ByVal ifile As Integer, _
      ByVal fname As StringBuilder, _
      ByVal fnsize As Integer) As Integer

    ''' <summary>
    ''' Frees the memory behind the HDROP; it must run once after all DragQueryFile calls for a
    ''' drop, and the handle must not be queried afterwards.
    ''' </summary>
    Private Declare Sub DragFinish Lib "Shell32.dll" (ByVal hdrop As IntPtr)

    ''' <summary>
    ''' A counter separate from iTableCount; both start at 0 and changing one does not change the
    ''' other.
    ''' </summary>
    Dim tableCount As Integer = 0
    ''' <summary>
    ''' Both start unset, Nothing for the table and 0 for the row index, so 0 alone cannot tell
    ''' apart "first row" from "no row recorded"; check tblClicked for Nothing first.
    ''' </summary>
    Private tblClicked As Table = Nothing
    Private rowClicked As Integer = 0
End Class
