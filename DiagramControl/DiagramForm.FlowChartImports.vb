Option Strict Off

Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Xml.Serialization
Imports DiagramControl.PublicEnumerations
Imports FlowChart.Net
Imports Package = FlowChart.Net.Package
Imports Microsoft.Win32
Imports ActiproSoftware.WinUICore.Wizards
Imports TextControl

Partial Public Class DiagramForm
    Inherits System.Windows.Forms.UserControl
    Implements System.Windows.Forms.IMessageFilter

End Class
