Imports Midarel.SFC.UI.Forms.Control

Namespace Sheets

    ''' <summary>
    ''' 入力不足例外
    ''' A sheet cell whose value is missing or wrong. The window focuses the cell (Sheets, Column,
    ''' Row) and shows the message: MessageID with the column and row captions, or Message when
    ''' MessageID is -1.
    ''' </summary>
    <Serializable()>
    Public Class InadequateInputException
        Inherits ApplicationException

        Public Sub New(ByVal message As String, ByVal sheets As SettingSheet, ByVal column As Integer, ByVal row As Integer)
            MyBase.New(message)
            Me.Sheets = sheets
            Me.Column = column
            Me.Row = row
            Me.MessageID = -1
        End Sub

        Public Sub New(ByVal messageID As Integer, ByVal sheets As SettingSheet, ByVal column As Integer, ByVal row As Integer)
            MyBase.New(String.Empty)
            Me.Sheets = sheets
            Me.Column = column
            Me.Row = row
            Me.MessageID = messageID
        End Sub

        ''' <summary>シート</summary>
        Public ReadOnly Property Sheets As SettingSheet

        ''' <summary>列</summary>
        Public ReadOnly Property Column As Integer

        ''' <summary>行</summary>
        Public ReadOnly Property Row As Integer

        ''' <summary>メッセージID (-1: Message をそのまま表示)</summary>
        Public ReadOnly Property MessageID As Integer

    End Class

End Namespace
