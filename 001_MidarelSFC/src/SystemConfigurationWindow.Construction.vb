Imports GrapeCity.Win.ElTabelleSheet

Partial Public Class SystemConfigurationWindow
    Inherits BaseWindow

    ''' <summary>
    ''' セーブされているかどうか
    ''' </summary>
    Private _isEdited As Boolean = False
    ''' <summary>
    ''' ツールを実行しているかどうか
    ''' </summary>
    Private _isRun As Boolean = False

    ''' <summary>
    ''' 室内機データ変更されたかを保持する
    ''' </summary>
    Private _isChangeControlIndoor As Boolean = False

    ''' <summary>
    ''' 選択された制御機器情報
    ''' </summary>
    Private _selectedGatawayNo As Integer = 1

    ''' <summary>
    ''' 分割パターン（コンボボックス用リスト）
    ''' </summary>
    ''' <remarks>空白行は除く</remarks>
    Private _dividTypeComboItems As New List(Of GrapeCity.Win.ElTabelleSheet.Editors.ComboItem)

    ''' <summary>
    ''' Ctrlキーを押しているか
    ''' </summary>
    Private _ctrlPress As Boolean = False

    ''' <summary>
    ''' 編集モードに入る時のセルの値
    ''' </summary>
    Private _oldActiveCellValue As String = String.Empty

    ''' <summary>
    ''' Field defaults above are set before InitializeComponent builds the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing unless the designer created one, so both checks are needed; on
        ' the finalizer path (disposing False) managed objects are left alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on both paths and after the local cleanup, so the base window releases its own
        ' resources last.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。

End Class
