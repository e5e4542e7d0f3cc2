#Region " Option/Import "

Option Strict On
Option Explicit On

#End Region 'Optrion/Import

''' <summary>
''' クラス名    ：SplashWindow<br/>
''' <br/>
''' クラス概要  ：スプラッシュフォーム<br/>
''' </summary>
Public Class SplashWindow
    Inherits PSC.Framework.UI.Forms.Control.SplashForm

#Region "オーバーライドメソッド"

    ''' <summary>ロード時に呼び出されます。</summary>
    Protected Overrides Sub OnCreateControl()
        MyBase.OnCreateControl()
        Dim path As String = System.IO.Path.Combine(PSC.Framework.Util.AppUtils.GetAppPath(), "image", "splash.png")
        If System.IO.File.Exists(path) Then
            ' The file image is copied into a new Bitmap and released at once, so the form owns
            ' only the copy and the file is not held open.
            Using img As System.Drawing.Image = System.Drawing.Image.FromFile(path)
                Me.splashImage = New System.Drawing.Bitmap(img)
            End Using
            MyBase.BackgroundImage = Me.splashImage
            ' The handler is added only when an image was loaded, since its job is to dispose that
            ' copy.
            AddHandler Me.Disposed, AddressOf Me.SplashWindow_Disposed
        End If
        Me.CopyrightLabel.Text = MyBase.Copyright.Replace(".", "." & vbCrLf)
        Me.VersionLabel.Text = String.Format("Version {0}", MyBase.Version)
    End Sub

    ''' <summary>スプラッシュ画像</summary>
    Private splashImage As System.Drawing.Image

    ''' <summary>破棄時にスプラッシュ画像を解放します。</summary>
    Private Sub SplashWindow_Disposed(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.splashImage IsNot Nothing Then
            Me.splashImage.Dispose()
            Me.splashImage = Nothing
        End If
    End Sub

    ''' <summary>描画時に呼び出されます。</summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
    End Sub

    ''' <summary>クリック可能領域を設定します。</summary>
    Public Sub SetClickableRange()
        Dim areaName As String = PSC.Framework.Util.AppUtils.GetAppSetting("AreaName")
        '国内版の領域
        Dim rct As New Rectangle(32, 16, 16, 20)
        ' Nothing is tested first so that Equals is never called on a null setting; a null or
        ' unrecognized value keeps the default rectangle.
        Select Case True
            Case areaName Is Nothing
                'Multi版の領域
            Case areaName.Equals("MULTI", StringComparison.OrdinalIgnoreCase)
                rct = New Rectangle(37, 18, 18, 21)
                'NorthAmerica版の領域
            Case areaName.Equals("NORTHAMERICA", StringComparison.OrdinalIgnoreCase)
                rct = New Rectangle(33, 19, 12, 14)
        End Select
        MyBase.ClickableRange = rct
    End Sub

#End Region 'OverrideMethod

End Class
