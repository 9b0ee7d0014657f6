Option Strict On
Option Explicit On

Imports Microsoft.Win32
Imports System.Runtime.InteropServices

Public Class WallpaperForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The box stays editable, so the path used is whatever it holds when Apply is clicked.
    ''' </summary>
    Public Sub New(ByVal sImage As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.Filename.Text = sImage
    End Sub

    Const SPI_SETDESKWALLPAPER As Integer = 20
    Const SPIF_UPDATEINIFILE As Integer = &H1
    Const SPIF_SENDWININICHANGE As Integer = &H2

    ''' <summary>
    ''' The A alias sends the path as an ANSI string, so characters outside the system code page may
    ''' not reach Windows intact.
    ''' </summary>
    Private Declare Function SystemParametersInfo Lib "user32" Alias "SystemParametersInfoA" _
    (ByVal uAction As Integer, ByVal uParam As Integer, _
    ByVal lpvParam As String, ByVal fuWinIni As Integer) _
    As Integer

	''' <summary>
	''' The style values are written before the system call so that the call, which reapplies the
	''' wallpaper, picks them up.
	''' </summary>
	Public Sub SetWallpaper()
        Dim key As RegistryKey

        '  Open the "Desktop" key in the "Control Panel" of the current user.
        key = Registry.CurrentUser.CreateSubKey("Control Panel\Desktop")


        'Set the value of the Wallpaper
        If rStretch.Checked = True Then
            'Stretch
            key.SetValue("WallpaperStyle", 2.ToString)
            key.SetValue("TileWallpaper", 0.ToString)
        End If

        If rCenter.Checked = True Then
            'Center
            key.SetValue("WallpaperStyle", 1.ToString)
            key.SetValue("TileWallpaper", 0.ToString)
        End If

        If rTile.Checked = True Then
            'Tile
            key.SetValue("WallpaperStyle", 1.ToString)
            ' Tile and center write the same WallpaperStyle, and only TileWallpaper tells them
            ' apart.
            key.SetValue("TileWallpaper", 1.ToString)
        End If

        key.Close()


        'Broadcast a WM_SETTINGCHANGE message to apply settings
        Call SystemParametersInfo( _
            SPI_SETDESKWALLPAPER, _
            0, Filename.Text, _
            SPIF_UPDATEINIFILE Or _
            SPIF_SENDWININICHANGE)
    End Sub

    Private Sub Apply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Apply.Click
        SetWallpaper()
    End Sub

    ''' <summary>
    ''' Finish does not write the wallpaper; Apply does.
    ''' </summary>
    Private Sub WallpaperWizard_FinishButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles WallpaperWizard.FinishButtonClick
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub WallpaperWizard_CancelButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles WallpaperWizard.CancelButtonClick
        Me.Close()
    End Sub
End Class
