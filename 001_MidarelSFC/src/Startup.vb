' Starts the application, exiting early if another process with the same name is running.
' Otherwise it shows the splash while parameters, the model correspondence table and sheet
' settings load. It then closes the splash and runs the main window with that data.
#Region " Option/Import "

Option Strict On
Option Explicit On

#End Region 'Optrion/Import

Module Startup

    <STAThread()> _
    Public Sub Main()
        '同じプロセスが無ければアプリケーション起動
        If System.Diagnostics.Process.GetProcessesByName(System.Diagnostics.Process.GetCurrentProcess.ProcessName).Length > 1 Then
            Return
        End If

        'スプラッシュを表示
        Dim splashWindow As New SplashWindow()
        splashWindow.ShowSplash(GetType(SplashWindow))


        'パラメータをロード
        Dim param As Entity.Parameter = New Manager.ParameterManager().Read()
        '機種モデル対応表をXMLから読み込む
        Dim corresponceModelManager As Manager.CorrespondenceModelManager = New Manager.CorrespondenceModelManager()
        param.SystemModelNameEntity = corresponceModelManager.Read()
        'シート設定をロード
        Dim sheetSetting As Entity.SheetSetting = New Manager.SheetSettingManager().GetSheetSetting()

        '強制待機(無いと一瞬で消える)
        System.Threading.Thread.Sleep(1000)

        'スプラッシュ消去(本画面起動直前にしておかないと本画面表示されないので注意)
        splashWindow.CloseSplash()

        'アプリケーション起動
        Dim mainWin As New MainWindow()
        mainWin.Parameter = param
        mainWin.SheetSetting = sheetSetting
        ' Blocks until the main window closes.
        System.Windows.Forms.Application.Run(mainWin)
    End Sub

End Module
