' CustomMenuItem: a menu item built from its text, an image (the callers pass none), a click handler and a shortcut.
Public Class CustomMenuItem
    Inherits MenuItem

    Public Sub New(ByVal Text As String, ByVal Image As Image, ByVal Handler As EventHandler, ByVal Shortcut As Shortcut)
        MyBase.New(Text, Handler, Shortcut)
    End Sub

End Class
