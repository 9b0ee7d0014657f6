' Test helpers: a DiagramForm shown as frmChild1 shows it, its charts, and answers to the modal dialogs that its jobs open.
Imports System.IO
Imports System.Reflection
Imports DiagramControl
Imports MindFusion.FlowChartX

' Windows Forms and the drawing library run on one thread here.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Ui
    Function NewDiagram() As DiagramForm
        Dim host As New Form
        Dim d As New DiagramForm
        d.Dock = DockStyle.Fill
        host.Size = New Size(816, 600)
        host.Controls.Add(d)
        host.Show()
        Application.DoEvents()
        Return d
    End Function

    ' The chart ("fcx") or the palette ("fcxbar") inside the control.
    Function Chart(ByVal d As DiagramForm, Optional ByVal name As String = "fcx") As FlowChart
        Return d.Controls.Find(name, True)(0)
    End Function

    ' A mouse press, move, release or double click on a chart at pixel (x, y), as the user makes it.
    Sub Mouse(ByVal c As Control, ByVal what As String, ByVal x As Integer, ByVal y As Integer, Optional ByVal b As MouseButtons = MouseButtons.Left)
        c.GetType().GetMethod("OnMouse" & what, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {New MouseEventArgs(b, 1, x, y, 0)})
    End Sub

    Sub Drag(ByVal c As Control, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer)
        Mouse(c, "Down", x1, y1)
        Mouse(c, "Move", x2, y2)
        Mouse(c, "Up", x2, y2)
    End Sub

    ' A data file that ships beside the program, as Toolbars\Templates.emd.
    Function DataFile(ByVal name As String) As String
        Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, name)
    End Function

    Function TempFile(ByVal name As String) As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Return Path.Combine(dir, name)
    End Function

    ' Runs answer on the newest modal form (a dialog, a file dialog or a message box) until it returns True.
    Sub OnDialog(ByVal answer As Func(Of Form, Boolean))
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               Dim f As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(o) o.Modal)
                               If f IsNot Nothing AndAlso answer(f) Then t.Dispose()
                           End Sub
        t.Start()
    End Sub

    ' Types the file name into the next file dialog and presses Save or Open; a message box on the way gets OK.
    Sub OnFileDialog(ByVal file As String)
        ' Mono's file dialog opens on the desktop folder and stops on a message when it is missing.
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory))
        OnDialog(Function(f)
                     Dim name As ComboBox = Find(Of ComboBox)(f, Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                     If name Is Nothing Then
                         Click(f, "OK")
                         Return False
                     End If
                     name.Text = file
                     ' The dialog lists its folder on a thread that Invokes it; closing it in the middle deadlocks.
                     Dim until As DateTime = DateTime.Now.AddSeconds(1)
                     While DateTime.Now < until
                         Application.DoEvents()
                     End While
                     Click(f, If(Find(Of Button)(f, Function(b) b.Text = "Save") Is Nothing, "Open", "Save"))
                     Return True
                 End Function)
    End Sub

    Sub Click(ByVal c As Control, ByVal text As String)
        Find(Of Button)(c, Function(b) b.Text.Replace("&", "") = text).PerformClick()
    End Sub

    Function Find(Of T As Control)(ByVal c As Control, ByVal match As Func(Of T, Boolean)) As T
        For Each k As Control In c.Controls
            If TypeOf k Is T AndAlso match(k) Then Return k
            Dim r As T = Find(k, match)
            If r IsNot Nothing Then Return r
        Next
        Return Nothing
    End Function
End Module
