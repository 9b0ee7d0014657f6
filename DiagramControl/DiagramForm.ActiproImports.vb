Imports TextControl

Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Resources
Imports System.Windows.Forms.ComponentModel.Com2Interop

Imports FlowChart.NET
Imports FlowChart.NET.Connectors
Imports FlowChart.NET.Shapes
Imports ActiproSoftware.WinUICore
Imports ActiproSoftware.Shared
Imports ActiproSoftware.Shared.Win32
Imports ActiproSoftware.Wizard
Partial Public Class DiagramForm
	Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

#End Region
End Class
