''' <summary>
''' TCC-LINK子機設定ダイアログ
''' Edits the child units of the TCC-LINK setting (Settings.TccLinkSetting): whether each child is
''' used and its address. OK checks the addresses and writes them back; Cancel leaves the settings
''' as they were.
''' </summary>
Public Class TccLinkSettingDialog

    ''' <summary>子機アドレスの最大値</summary>
    Private Const MaxAddress As Integer = 64

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>全体設定情報</summary>
    <System.ComponentModel.Browsable(False)>
    Public Property Settings As Midarel.Entity.Settings

    ''' <summary>
    ''' Fills one grid row for each child, in Children order, so grid row index and child index
    ''' match. btnOK_Click depends on this to write values back by position. Clearing the rows first
    ''' keeps a repeated call from adding duplicate rows.
    ''' </summary>
    Protected Overrides Sub Initialize()
        MyBase.Initialize()
        ChildGridView.Rows.Clear()
        For Each child As Midarel.Entity.TccLinkChildEntity In Settings.TccLinkSetting.Children
            ChildGridView.Rows.Add(child.No, child.Enabled, child.Address)
        Next
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' Commits the cell being edited, so the last typed address or checkbox is in
            ' Cells(...).Value before Check reads it.
            ChildGridView.EndEdit()
            ' Check throws before anything is written, so a bad address leaves every child
            ' unchanged.
            Dim addresses As List(Of Integer) = Check()
            For index As Integer = 0 To addresses.Count - 1
                Dim child As Midarel.Entity.TccLinkChildEntity = Settings.TccLinkSetting.Children(index)
                child.Enabled = Convert.ToBoolean(ChildGridView.Rows(index).Cells(EnabledColumn.Index).Value)
                ' A disabled child whose address is blank, unparsable or out of range is stored as
                ' 0. A disabled child with a valid address keeps that address.
                child.Address = addresses(index)
            Next
            ' DialogResult is set to OK only after every child has been written.
            DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As ApplicationException
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 入力チェック。使用する子機のアドレスは 1～64 で重複不可。誤りはセルを選択して ApplicationException にします。
    ''' </summary>
    ''' <returns>各行のアドレス</returns>
    Private Function Check() As List(Of Integer)
        ' addresses gets one entry per row, in row order. used holds only the addresses of enabled
        ' rows, for the duplicate test.
        Dim addresses As New List(Of Integer)
        Dim used As New List(Of Integer)
        For Each row As DataGridViewRow In ChildGridView.Rows
            Dim address As Integer = 0
            Dim text As String = Convert.ToString(row.Cells(AddressColumn.Index).Value)
            ' For example, "65" parses but fails the upper bound, while "" and "abc" fail
            ' TryParse, so all three are invalid.
            Dim isValid As Boolean = Integer.TryParse(text, address) AndAlso address >= 1 AndAlso address <= MaxAddress
            ' Disabled rows never take part in the duplicate test, so they may share an address
            ' with each other or with an enabled row.
            If Convert.ToBoolean(row.Cells(EnabledColumn.Index).Value) Then
                If Not isValid Then
                    ' Selecting the cell before throwing takes the user to the offending address
                    ' while the message is shown.
                    ChildGridView.CurrentCell = row.Cells(AddressColumn.Index)
                    Throw New ApplicationException(MessageManager.GetMessage(2111, row.Cells(NoColumn.Index).Value, MaxAddress))
                End If
                If used.Contains(address) Then
                    ChildGridView.CurrentCell = row.Cells(AddressColumn.Index)
                    Throw New ApplicationException(MessageManager.GetMessage(2112, address))
                End If
                used.Add(address)
            ElseIf Not isValid Then
                address = 0
            End If
            addresses.Add(address)
        Next
        Return addresses
    End Function

End Class
