Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.IO

Imports MindFusion.FlowChartX



Partial Public Class DiagramForm
    Inherits System.Windows.Forms.UserControl
    Implements System.Windows.Forms.IMessageFilter


#Region " Windows Form Designer generated code "

#End Region


End Class
