Imports System.IO
Imports PSC.Framework.UI.Forms.Control
Imports PSC.Framework.Util

Partial Public Class SplashWindow
    Inherits SplashForm

    Public Sub New()
        Me.InitializeComponent()
    End Sub

    Protected Overrides Sub OnCreateControl()
        MyBase.OnCreateControl()

        ' The image is optional; without the file, the form keeps its default background.
        Dim splashFilePath As String = System.IO.Path.Combine(AppUtils.GetAppPath, "image", "splash.png")
        If System.IO.File.Exists(splashFilePath) Then
            ' A copy is shown, so the file is not held open; the copy is released with the window.
            Dim splashImage As Image
            Using file As Image = Image.FromFile(splashFilePath)
                splashImage = New Bitmap(file)
            End Using
            Me.BackgroundImage = splashImage
            AddHandler Me.Disposed, Sub(sender, e) splashImage.Dispose()
        End If
        '改行を挿入.
        Me.CopyrightLabel.Text = MyBase.Copyright.Replace(".", "." + vbCrLf)
        Me.VersionLabel.Text = String.Format("Version {0}", Me.Version)
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
    End Sub

    Public Sub SetClickableRange()
        Dim areaName As String = AppUtils.GetAppSetting("AreaName")
        ' This default applies when AreaName is missing or matches neither named area.
        Dim range As Rectangle = New Rectangle(32, 16, 16, 20)
        Select Case True
            ' This empty case keeps the default and stops Equals from being called on Nothing. The
            ' other comparisons ignore case.
            Case areaName Is Nothing
            Case areaName.Equals("MULTI", StringComparison.OrdinalIgnoreCase)
                range = New Rectangle(37, 18, 18, 21)
            Case areaName.Equals("NORTHAMERICA", StringComparison.OrdinalIgnoreCase)
                range = New Rectangle(33, 19, 12, 14)
        End Select
        Me.ClickableRange = range
    End Sub

End Class
