' A modal dialog where the user picks an outdoor unit type with radio buttons, then a capacity
' from the shtOutdoor sheet, and gets both back through SelectedUnitType and SelectedCapacityNo.
' Initialize reads the system model defaults and may move the radio buttons into three flow
' panels. It then builds the Etc button's flag set, wires every radio button and checks one, and
' that check fills the sheet through the CheckedChanged handler. TargetPanelControls decides which
' container's buttons every later step sees, so the layout step must run first. OK or a double
' click copies the active cell's capacity into the properties and sets DialogResult to OK.
Imports PSC.Framework
Imports PSC.Framework.UI.Forms
Imports PSC.Framework.UI.Forms.Control
Imports Midarel.SFC.Entity
Imports Midarel.SFC.Manager
Imports Midarel.SFC.Service
Imports System.Linq

''' <summary>
''' Initialize reads SystemType, SystemModelNo and the two Selected properties, so they must be set
''' before it runs; the Selected pair is also the dialog's result.
''' </summary>
Public Class OutdoorModelSelectDialog
    Inherits BaseWindow

#Region "ユーザー定義"
    ''' <summary>
    ''' 空調システムを取得または設定します。
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property SystemType As Midarel.SystemTypes

    ''' <summary>
    ''' システムモデル連番を取得または設定します。
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property SystemModelNo As Integer

    ''' <summary>
    ''' 国別を取得または設定します。
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property CountryType As CountryTypes

    ''' <summary>
    ''' 選択されているシステム機器を取得または設定します。
    ''' </summary>
    Public Property SelectedUnitType As UnitTypes = UnitTypes.None

    ''' <summary>
    ''' 選択されている容量番号コードを取得または設定します。
    ''' </summary>
    Public Property SelectedCapacityNo As Integer

#End Region

#Region "イベントハンドラ"
    ''' <summary>
    ''' システム機器選択ラジオボタンチェック状態変更時の処理を行います。
    ''' </summary>
    Private Sub UnitRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim button As RadioButton = DirectCast(sender, RadioButton)
            ' Unchecked events, including those raised when ClearRadioButtonCheck unchecks the
            ' other buttons, are ignored, so the sheet is rebuilt only for the newly checked
            ' button.
            If Not button.Checked = True Then
                Exit Sub
            End If

            '他のRadioButton選択を解除する
            ClearRadioButtonCheck(button)

            '選択されたシステム機器に該当する容量リストを取得する
            Dim list As List(Of Midarel.Entity.OutdoorCapacity) = Parameter.GetOutdoorCapacites(DirectCast(button.Tag, UnitTypes))

            ' EndOperation sits in Finally, so the sheet's operation is closed even on the early
            ' exit for an empty list or on an exception.
            shtOutdoor.BeginOperation()

            '行数を取得したリストの個数と同じ個数にする
            shtOutdoor.MaxRows = list.Count
            ' An empty capacity list leaves the sheet with zero rows and nothing selected; the
            ' Finally block still runs.
            If shtOutdoor.MaxRows = 0 Then
                Exit Sub
            End If

            '容量順で並び替える
            Dim outdoorSort As New Entity.CompareOutdoorSeriesNo
            list.Sort(outdoorSort)

            '最初の行に全ての容量を表示する
            For i As Integer = 0 To list.Count - 1
                ' Value displays the entry, and Tag keeps the same OutdoorCapacity object, which
                ' Execute reads back from the active cell.
                shtOutdoor.Item(0, i).Value = list.Item(i)
                shtOutdoor.Item(0, i).Tag = list.Item(i)
            Next

            'アクティブにする
            If shtOutdoor.MaxRows > 0 Then
                ' Selects and scrolls to the first sorted entry; during Initialize this may then
                ' be moved to the preselected capacity.
                shtOutdoor.ActivePosition = New GrapeCity.Win.ElTabelleSheet.Position(0, 0)
                shtOutdoor.TopLeft = shtOutdoor.ActivePosition
            End If

            shtOutdoor.AutofitRowHeightFix()
        Catch ex As Exception
            ShowException(ex)
        Finally
            shtOutdoor.EndOperation()
        End Try
    End Sub

    ''' <summary>
    ''' シートのダブルクリック時の処理を行います。
    ''' </summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベントデータ</param>
    Private Sub shtOutdoor_CellDoubleClick(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ClickEventArgs) Handles shtOutdoor.CellDoubleClick
        ' A double click behaves exactly like OK, including its guard on the active cell.
        btnOK.PerformClick()

    End Sub

    ''' <summary>
    ''' OKボタンクリック処理を行います。
    ''' </summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベントデータ</param>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Execute()
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' キャンセルボタンクリック処理を行います。
    ''' </summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベントデータ</param>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closes without setting DialogResult, so the Selected properties keep the values passed
        ' in.
        Close()
    End Sub

#End Region

#Region "オーバーライド"

    ''' <summary>
    ''' 初期化処理
    ''' </summary>
    Protected Overrides Sub Initialize()
        MyBase.Initialize()

        'システムモデルデフォルト情報を取得
        Dim systemModelDefault = (New SystemModelDefaultManager).GetSystemModelDefault(SystemType, SystemModelNo, True)

        'レイアウトの設定
        InitializeLayout(systemModelDefault)

        'etcボタンのタグを設定する
        InitializeEtcButton(systemModelDefault)

        'ラジオボタン初期化・ボタンがクリックされた時のイベントの設定
        Dim checkFlag As Boolean = False
        ' Runs after InitializeLayout, so TargetPanelControls already returns the buttons from
        ' whichever container is in use.
        For Each control As System.Windows.Forms.Control In TargetPanelControls()
            If TypeOf control Is RadioButton Then
                Dim button As RadioButton = DirectCast(control, RadioButton)
                ' The handler is attached before Checked is set, so checking a button here fills
                ' the sheet at once; this is why FindText below can find the capacity name.
                AddHandler button.CheckedChanged, AddressOf UnitRadioButton_CheckedChanged
                Dim unit As UnitTypes = DirectCast(button.Tag, UnitTypes)

                '選択すべきボタンであれば選択してボタンを押下する
                If SelectedUnitType <> UnitTypes.None AndAlso (unit And SelectedUnitType) = SelectedUnitType Then
                    button.Checked = True
                    checkFlag = True

                    '容量アクティブ
                    Dim cap = Parameter.EquipmentEntity.GetOutdoorCapacity(CInt(SelectedUnitType), SelectedCapacityNo)
                    If cap IsNot Nothing Then
                        ' Searches the sheet that was just filled for this button's type and moves
                        ' the active cell onto the preselected capacity.
                        shtOutdoor.ActivePosition = shtOutdoor.FindText(cap.Name)
                        shtOutdoor.TopLeft = shtOutdoor.ActivePosition
                    End If
                End If

                ' If nothing has matched yet, the current button is checked as a fallback so the
                ' sheet is never left empty.
                If checkFlag = False Then
                    button.Checked = True
                    checkFlag = True
                End If

                'モデルに設定されている室外種別の可視設定
                button.Visible = systemModelDefault.HasConnectableOutdoorFlags(unit)
                ' A hidden button that ended up checked clears the flag, so the next visible
                ' button is checked instead.
                If Not button.Visible AndAlso button.Checked Then
                    checkFlag = False
                End If
            End If
        Next
    End Sub
#End Region

#Region "ロジック"

    ''' <summary>
    ''' ボタンクリック時の処理を行います。
    ''' </summary>
    Private Sub Execute()

        ' Without an active row holding an OutdoorCapacity tag, nothing is stored and the dialog
        ' stays open.
        If shtOutdoor.ActivePosition.Row >= 0 AndAlso TypeOf (shtOutdoor.ActiveCell.Tag) Is Midarel.Entity.OutdoorCapacity Then

            Dim capacityInfo As Midarel.Entity.OutdoorCapacity = DirectCast(shtOutdoor.ActiveCell.Tag, Midarel.Entity.OutdoorCapacity)

            '選択された室外機コードを保持する
            SelectedCapacityNo = capacityInfo.No
            SelectedUnitType = capacityInfo.UnitType

            ' Setting DialogResult ends the modal dialog and returns OK to the caller.
            Me.DialogResult = DialogResult.OK
        End If

    End Sub

    ''' <summary>
    ''' レイアウトを設定します。
    ''' </summary>
    ''' <param name="systemDefault">デフォル情報</param>
    Private Sub InitializeLayout(ByVal systemDefault As SystemModelDefault)

        'シンプルモデルの場合
        If systemDefault.ConnectableOutdoorUnit.Contains(UnitTypes.SMMS_e) OrElse
            systemDefault.ConnectableOutdoorUnit.Contains(UnitTypes.SHRM_e) Then

            ' Spreads the radio buttons over three flow panels by type; types with no case here
            ' stay in pnlOutdoorUnit, which is hidden below.
            For Each control As System.Windows.Forms.Control In TargetPanelControls()
                If TypeOf (control) Is RadioButton Then
                    Dim button As RadioButton = TryCast(control, RadioButton)
                    Select Case DirectCast(button.Tag, UnitTypes)
                        Case UnitTypes.No
                            Continue For
                        Case UnitTypes.S_MMS, UnitTypes.SMMS_i
                            TopOutdoorUnitFlowLayoutPanel.Controls.Add(button)
                        Case UnitTypes.S_HRM, UnitTypes.SHRM_i
                            MiddleOutdoorUnitFlowLayoutPanel.Controls.Add(button)
                        Case UnitTypes.None, UnitTypes.Mini_SMMS
                            LowOutdoorUnitFlowLayoutPanel.Controls.Add(button)
                    End Select
                End If
            Next
            ' From here on, TargetPanelControls reads the three flow panels instead of
            ' pnlOutdoorUnit.
            pnlOutdoorUnit.Visible = False
            OutdoorUnitTableLayoutPanel.Visible = True

            '移動位置を計算して設定
            Dim moveHeight As Integer = OutdoorUnitTableLayoutPanel.Height - pnlOutdoorUnit.Height
            Me.Height = Me.Height + moveHeight
            shtOutdoor.Top = shtOutdoor.Top + moveHeight
            ButtonPanel.Top = ButtonPanel.Top + moveHeight
        End If
    End Sub

    ''' <summary>
    ''' etcボタンの式別を設定します。
    ''' </summary>
    ''' <param name="systemDefault">デフォル情報</param>
    Private Sub InitializeEtcButton(ByVal systemDefault As SystemModelDefault)
        Dim types As UnitTypes = UnitTypes.None
        For Each unitType In systemDefault.ConnectableOutdoorUnit
            types = types Or unitType
        Next

        For Each control As System.Windows.Forms.Control In TargetPanelControls()
            If TypeOf (control) Is RadioButton Then
                Dim [type] As UnitTypes = DirectCast((TryCast(control, RadioButton)).Tag, UnitTypes)
                ' Clears this button's bits from the set. With flags 1, 2 and 4 connectable (7)
                ' and buttons tagged 1 and 2, 7 becomes 6 and then 4, so Etc is left with the
                ' types no other button covers.
                types = types Xor (types And [type])
            End If
        Next
        EtcRadioButton.Tag = types
    End Sub

    ''' <summary>
    ''' Panelコントロールを返します。
    ''' </summary>
    Private Function TargetPanelControls() As IEnumerable(Of System.Windows.Forms.Control)
        Dim pannels As New List(Of System.Windows.Forms.Control)
        Dim GetControls As Action(Of System.Windows.Forms.Panel) = Sub(panel)
                                                                       For Each c As System.Windows.Forms.Control In panel.Controls
                                                                           pannels.Add(c)
                                                                       Next
                                                                   End Sub
        ' Reads the hidden state that InitializeLayout sets, so callers get the buttons from
        ' whichever container currently holds them.
        If pnlOutdoorUnit.Visible = True Then
            GetControls(pnlOutdoorUnit)
        Else
            GetControls(TopOutdoorUnitFlowLayoutPanel)
            GetControls(MiddleOutdoorUnitFlowLayoutPanel)
            GetControls(LowOutdoorUnitFlowLayoutPanel)
        End If
        Return pannels
    End Function

    ''' <summary>
    ''' ラジオボタンコントロールのチェック状態を解除します。
    ''' </summary>
    ''' <param name="sender">選択したコントロール</param>
    Private Sub ClearRadioButtonCheck(ByVal sender As System.Windows.Forms.Control)
        '他のRadioButton選択を解除する
        For Each c In TargetPanelControls()
            ' Done by hand because the buttons may sit in different panels, and WinForms only
            ' unchecks sibling radio buttons within the same container.
            If TypeOf c Is RadioButton AndAlso Not c.Equals(sender) Then
                DirectCast(c, RadioButton).Checked = False
            End If
        Next
    End Sub

#End Region

End Class
