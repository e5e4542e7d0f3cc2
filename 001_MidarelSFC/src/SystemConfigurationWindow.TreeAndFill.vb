' Helper routines of the system configuration window, which share its state: the _treeDialog
' reference, the indoor sheet's IsRunning flag, Settings, the node selected in ZoneTreeView and
' the _ctrlPress flag. The tree refresh is skipped while the indoor sheet is running, and the
' Ctrl-drag autofill handler sets that flag on the sheet it fills. Input-shortage exceptions are
' reported by focusing the offending cell and building a message from header captions. Indoor
' settings are pushed to linked child units through an IndoorSheets wrapper built around the
' selected zone.
Imports PSC.Framework.Util
Imports Midarel.Common.Util.ParsingUtils
Imports Midarel.SFC.Utility
Imports Midarel.SFC.Sheets
Imports PSC.Framework.UI.Forms
Imports PSC.Framework.Common
Imports Midarel.SFC.Common
Imports Midarel.Common
Imports Midarel.Entity

Partial Public Class SystemConfigurationWindow
    Inherits BaseWindow

    ''' <summary>
    ''' 必要に応じてツリー表示を更新する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateTreeDisplay()

        ' Refreshing is skipped while the indoor sheet is mid-operation, for example after
        ' FillName has set IsRunning on it.
        If _treeDialog IsNot Nothing AndAlso Not shtIndoor.IsRunning Then
            _treeDialog.UpdateTreeView()
        End If

    End Sub

    ''' <summary>
    ''' シートの入力不足例外を表示します。
    ''' </summary>
    ''' <param name="ex">入力不足例外</param>
    ''' <remarks></remarks>
    Private Sub ShowSheetsInadequateInputException(ByVal ex As InadequateInputException)
        ' Focus moves to the offending cell before any message box, so the user lands on it after
        ' closing the message.
        Me.SetSheetFocus(ex.Column, ex.Row, ex.Sheets)

        ' A negative MessageID means no catalogue message, so the exception's own text is shown
        ' instead.
        If ex.MessageID > -1 Then
            Dim column As String = ex.Column.ToString()
            ' The header caption is used only when it is non-empty; otherwise the numeric column
            ' index stays as the label.
            If Not (ex.Sheets.ColumnHeaders(ex.Column, 0).Caption Is Nothing) AndAlso _
            Not String.IsNullOrEmpty(ex.Sheets.ColumnHeaders(ex.Column, 0).Caption) Then
                column = ex.Sheets.ColumnHeaders(ex.Column, 0).Caption
            End If

            Dim row As String = ex.Row.ToString()
            If Not (ex.Sheets.RowHeaders(0, ex.Row).Caption Is Nothing) AndAlso _
            Not String.IsNullOrEmpty(ex.Sheets.RowHeaders(0, ex.Row).Caption) Then
                row = ex.Sheets.RowHeaders(0, ex.Row).Caption
            End If

            ' For message 238 on the system sheet, both placeholders receive the row label.
            If ex.MessageID = 238 AndAlso ex.Sheets.Equals(shtSystem) Then
                column = row
            End If

            MessageBox.Show(Me.MessageManager.GetMessage(ex.MessageID, column, row), _
                            Me.Text, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation)
        Else
            '入力不足エラー(行ヘッダーの確認)
            MessageBox.Show(ex.Message, _
                            Me.Text, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' リンク子機の値を設定
    ''' </summary>
    ''' <param name="indoorSetting">設定情報</param>
    ''' <remarks></remarks>
    Private Sub SetLinkChildrenValue(ByVal indoorSetting As Midarel.Entity.IndoorSetting)
        ' A node must be selected and its Tag must hold a ZoneComposite; otherwise this line
        ' throws.
        Dim selectedNode As Midarel.Entity.ZoneComposite = _
            CType(ZoneTreeView.SelectedNode.Tag, Midarel.Entity.ZoneComposite)

        Dim iSheets As New IndoorSheets(shtIndoor, Settings, selectedNode)

        iSheets.ChangeChildrenValue(indoorSetting)
    End Sub

    ''' <summary>
    ''' システム名を表示します。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetSystemInformation()
        ' The result is used below without a null check, so the type and model number in Settings
        ' must match a known model.
        Dim selectedModel As Entity.CorrespondenceModel = _
            Parameter.SystemModelNameEntity.GetCorrespondenceModel(Settings.SystemType, Settings.SystemModelNo)

        '系統名設定
        Dim systemName As String = SettingUtility.GetSystemName(Settings.SystemType, _
                                                                Me.MessageManager)
        Me.SystemModelLabel.Text = Me.MessageManager.GetMessage(18, _
                                                                systemName, _
                                                                selectedModel.ModelName)
    End Sub

    ''' <summary>
    ''' オートフィル
    ''' </summary>
    ''' <param name="sheet">シート</param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FillName(ByVal sheet As UI.Forms.Control.SettingSheet, ByVal e As GrapeCity.Win.ElTabelleSheet.FillingDataEventArgs)

        ' Autofill is changed only while Ctrl is held; otherwise the sheet's default fill runs.
        If Not Me._ctrlPress Then
            Return
        End If

        Dim startText As String = sheet(e.OriginalRange.Position.Column, e.OriginalRange.Position.Row).Text

        ' OrElse stops on empty text, so Substring never runs on an empty string; only text ending
        ' in a digit is filled as a series.
        If String.IsNullOrEmpty(startText) OrElse Not NumberUtils.IsNumeric(startText.Substring(startText.Length - 1, 1)) Then
            Return
        End If
        sheet.BeginOperation()
        sheet.IsRunning = True

        'ここで変更します
        e.ActionType = GrapeCity.Win.ElTabelleSheet.ActionType.UpdateHidden

        Dim seri As String = startText
        ' When the source row is the top of the range, the drag went downward. For example, source
        ' row 5 with range 5 to 8 gives rows 5, 6, 7 and 8 the start text followed by successive
        ' increments.
        If e.OriginalRange.Position.Row = e.CurrentRange.TopRow Then   '下へドラッグコピー
            For rowIndex As Integer = e.CurrentRange.TopRow To e.CurrentRange.BottomRow
                sheet.SetValue(e.CurrentRange.LeftColumn, rowIndex, seri)
                seri = Midarel.Common.Util.StringUtils.IncrementString(seri)
            Next
        Else                                                          '上へドラッグコピー
            ' For an upward drag, such as source row 8 with range 5 to 8, rows 8, 7, 6 and 5
            ' receive the start text followed by successive decrements.
            For rowIndex As Integer = e.CurrentRange.BottomRow To e.CurrentRange.TopRow Step -1
                sheet.SetValue(e.CurrentRange.LeftColumn, rowIndex, seri)
                seri = StringUtility.DecrementString(seri)
            Next
        End If

    End Sub

End Class
