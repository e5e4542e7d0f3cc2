' Dialog that asks how many units to copy and limits the answer to the room left under the unit
' cap. The caller sets NowUnitCount and MaxUnitCount before Initialize runs, since Initialize
' turns them into the spin box maximum. After an OK result, CopyUnitCount holds the chosen number.
#Region " Option/Import "

Option Strict On
Option Explicit On

#End Region 'Option/Import

Public Class UnitCopyDialog

#Region "変数"
    ''' <summary>
    ''' 現在コピーボタンを押下した時点でのユニットの総数
    ''' </summary>
    ''' <remarks></remarks>
    Private _nowUnitCount As Integer = 0
    ''' <summary>
    ''' ユニットの最大作成数
    ''' </summary>
    ''' <remarks></remarks>
    Private _maxUnitCount As Integer = 64
    ''' <summary>
    ''' コピーユニットの数
    ''' </summary>
    ''' <remarks></remarks>
    Private _copyUnitCount As Integer = 0
#End Region 'Member

#Region "プロパティ"

    ''' <summary>現在コピーボタンを押下した時点でのユニットの総数を取得/設定します</summary>
    Public Property NowUnitCount() As Integer
        Get
            Return _nowUnitCount
        End Get
        Set(ByVal value As Integer)
            _nowUnitCount = value
        End Set
    End Property

    ''' <summary>ユニットの最大作成数を取得/設定します</summary>
    Public Property MaxUnitCount() As Integer
        Get
            Return _maxUnitCount
        End Get
        Set(ByVal value As Integer)
            _maxUnitCount = value
        End Set
    End Property

    ''' <summary>コピーユニットの数を取得します</summary>
    Public ReadOnly Property CopyUnitCount() As Integer
        Get
            Return _copyUnitCount
        End Get
    End Property

#End Region 'Property

#Region "イベント"

    Private Sub nudUnitCount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles nudUnitCount.KeyDown
        ' Enter acts as a shortcut for OK, so a typed count is accepted without leaving the
        ' keyboard.
        Select Case e.KeyCode
            Case Keys.Enter
                Me.btnOK.Focus()
                Me.btnOK.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' コピー数に入力された値が数値の最大値を越えてしまっていた場合、最大値に上書きする
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub nudUnitCount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudUnitCount.TextChanged
        Dim parseNum As Integer = 0
        ' Text that is not an integer is left alone; only a parsed value above the maximum is
        ' replaced.
        If Integer.TryParse(Me.nudUnitCount.Text, parseNum) Then

            Dim max As Decimal = nudUnitCount.Maximum
            Dim text As Decimal = parseNum
            If text > max Then
                ' For example, with a maximum of 4, typing 10 turns the text into 4.
                Me.nudUnitCount.Text = Me.nudUnitCount.Maximum.ToString
            End If

        End If
    End Sub

    ''' <summary>コピー数を取得し、OKボタンを押下します。</summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' The spin box value is a Decimal and is converted here; setting DialogResult to OK
            ' closes a dialog shown modally.
            Me._copyUnitCount = Convert.ToInt32(nudUnitCount.Value)
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Catch ex As Exception
            ' On failure DialogResult is not set, so the dialog stays open.
            ShowException(ex)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' CopyUnitCount is not updated here and keeps its earlier value.
        Me.Close()
    End Sub

#End Region 'Event

#Region "オーバーライドメソッド"

    ''' <summary>コントロールを初期化します。</summary>
    Protected Overrides Sub Initialize()
        MyBase.Initialize()
        ' For example, a cap of 64 with 60 units already present allows copying at most 4.
        Me.nudUnitCount.Maximum = New Decimal(Me._maxUnitCount - Me._nowUnitCount)
    End Sub

#End Region 'OverrideMethod
   End Class
