Partial Public Class RenameForm
    Inherits System.Windows.Forms.Form
    Friend WithEvents button1 As System.Windows.Forms.Button
    Friend WithEvents tblName As System.Windows.Forms.TextBox

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Die Dispose-Methode der Form wird vom zugrundeliegenden Framework verwendet,
    'um die Komponentendefinitionen zu entsorgen.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich
    'Kann mit dem Windows Form-Designer erzeugt werden.
    'Verwenden Sie nicht den Code-Editor, um sie zu bearbeiten.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RenameForm))
        Me.button1 = New System.Windows.Forms.Button
        Me.tblName = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'button1
        '
        Me.button1.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.button1.Location = New System.Drawing.Point(106, 43)
        Me.button1.Name = "button1"
        Me.button1.Size = New System.Drawing.Size(80, 24)
        Me.button1.TabIndex = 3
        Me.button1.Text = "OK"
        '
        'tblName
        '
        Me.tblName.Location = New System.Drawing.Point(2, 11)
        Me.tblName.Name = "tblName"
        Me.tblName.Size = New System.Drawing.Size(288, 20)
        Me.tblName.TabIndex = 2
        Me.tblName.Text = ""
        '
        'RenameForm
        '
        Me.AcceptButton = Me.button1
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(292, 78)
        Me.Controls.Add(Me.button1)
        Me.Controls.Add(Me.tblName)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "RenameForm"
        Me.Text = "rename table"
        Me.ResumeLayout(False)

    End Sub

End Class
