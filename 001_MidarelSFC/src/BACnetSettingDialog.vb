' Hosts a dialog for editing BACnet settings through a grid sheet. Each handler wraps the sheet
' and the Settings object in a fresh BACnetSettingSheets instance: Initialize loads the values and
' applies secret mode, edits in column 2 are checked, OK writes the sheet back, and the default
' button reinitializes the values. Settings and IsSecretMode are read in Initialize, so they must
' be set before it runs. IsEdited drives a title asterisk and a confirmation prompt on close.
Imports PSC.Framework

Imports Midarel.SFC.UI.Forms.Control
Imports Midarel.SFC.Sheets

''' <summary>
''' BACnet設定
''' </summary>
''' <remarks></remarks>
Public Class BACnetSettingDialog
    Inherits BaseWindow

#Region " Field "

    Private _isSecretMode As Boolean = False
    Private _isEdited As Boolean = False

#End Region

#Region " Property "

    Private _Settings As Midarel.Entity.Settings

    Public Property Settings() As Midarel.Entity.Settings
        Get
            Return Me._Settings
        End Get
        Set(ByVal value As Midarel.Entity.Settings)
            Me._Settings = value
        End Set
    End Property

    <Global.System.ComponentModel.Browsable(False)> _
    Public Property IsSecretMode() As Boolean
        Get
            Return Me._isSecretMode
        End Get
        Set(ByVal value As Boolean)
            Me._isSecretMode = value
            ' When not in secret mode, the window shrinks by a fifth of its width and an eighth of
            ' its height using integer division, e.g. 500x400 becomes 400x350.
            If Not Me.IsSecretMode Then
                Me.Width = Me.Width - (Me.Width \ 5)
                Me.Height = Me.Height - (Me.Height \ 8)
            End If
        End Set
    End Property

    Public Property IsEdited() As Boolean
        Get
            Return Me._isEdited
        End Get
        Set(ByVal value As Boolean)
            Me._isEdited = value
            If value Then
                ' The check keeps the asterisk from doubling, so "BACnet" becomes "BACnet*" only
                ' once.
                If Not Me.Text.EndsWith("*", StringComparison.Ordinal) Then
                    Me.Text = String.Format("{0}*", Me.Text)
                End If
            Else
                If Me.Text.EndsWith("*", StringComparison.Ordinal) Then
                    ' TrimEnd strips every trailing asterisk, not just one.
                    Me.Text = Me.Text.TrimEnd("*"c)
                End If
            End If
        End Set
    End Property

#End Region

#Region " Constructor/Destruector "

    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        Me.InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

#End Region

#Region " Method "

    Private Sub BACnetSettingDialog_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' An unedited dialog closes without asking.
            If Not Me.IsEdited Then Return

            ' Any answer other than OK to message 712 cancels the close and keeps the form open.
            If Me.MessageManager.Show(712, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> DialogResult.OK Then
                e.Cancel = True
            End If

        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    Private Sub BACnetSheet_ValueChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ValueChangedEventArgs) Handles BACnetSheet.ValueChanged
        Try
            ' Only changes in column index 2 are checked and mark the dialog edited; other columns
            ' are ignored.
            If e.Position.Column <> 2 Then Return

            Dim sheetOper As New BACnetSettingSheets(Me.BACnetSheet, Me.Settings)
            sheetOper.CheckChangedValue(e)
            Me.IsEdited = True
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 設定ボタンクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OKActionButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKActionButton.Click
        Try
            Dim sheetOper As New BACnetSettingSheets(Me.BACnetSheet, Me.Settings)
            sheetOper.SetSettings()

            ' IsEdited is cleared before DialogResult is set, so the close this triggers skips the
            ' FormClosing prompt.
            Me.IsEdited = False
            Me.DialogResult = Windows.Forms.DialogResult.OK

        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    Private Sub DefaultActionButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DefaultButton.Click
        Try
            ' Message 714 asks for confirmation before the settings are reset to defaults.
            If Me.MessageManager.Show(714, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.OK Then
                Return
            End If

            Dim sheetOper As New BACnetSettingSheets(Me.BACnetSheet, Me.Settings)
            sheetOper.InitializeBACnetSetting()

            Me.IsEdited = False
            Me.DialogResult = Windows.Forms.DialogResult.OK

        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    Protected Overrides Sub Initialize()
        MyBase.Initialize()

        Me.BasicStatusBar1.Visible = False

        ' The sheet gets the message manager and sheet settings before the operator object uses
        ' it.
        Me.BACnetSheet.MessageManager = Me.MessageManager
        Me.BACnetSheet.SheetSetting = Me.SheetSetting

        Dim operator1 As New BACnetSettingSheets(Me.BACnetSheet, Me.Settings)
        operator1.SetValue()
        operator1.SetSecretMode(Me.IsSecretMode)
        ' IsEdited is cleared last, so the dialog opens unmodified and its title carries no
        ' asterisk.
        Me.IsEdited = False
    End Sub

#End Region

End Class
