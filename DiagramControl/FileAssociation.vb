' FileAssociation: registers a file extension, its content type, its file type and the type's shell commands in the registry.
Imports Microsoft.Win32

Public Class FileAssociation
    Public Extension As String
    Public ContentType As String
    Public FullName As String
    Public ProperName As String
    Private Commands As New Hashtable

    Public Sub AddCommand(ByVal Verb As String, ByVal CommandLine As String)
        Commands(Verb) = CommandLine
    End Sub

    ' The extension's default value names the file type key, which holds the description and the commands.
    Public Sub Create()
        Dim Key As RegistryKey = Registry.ClassesRoot.CreateSubKey("." & Extension)
        Key.SetValue("", ProperName)
        Key.SetValue("Content Type", ContentType)
        Key.Close()
        Key = Registry.ClassesRoot.CreateSubKey(ProperName)
        Key.SetValue("", FullName)
        For Each Verb As String In Commands.Keys
            Key.CreateSubKey("shell\" & Verb & "\command").SetValue("", Commands(Verb))
        Next
        Key.Close()
    End Sub

End Class
