Imports System.Collections.Generic

Namespace Entity

    ''' <summary>
    ''' シート設定
    ''' The per-system settings of the program's sheets and input boxes: byte limits of input
    ''' (SheetInputCollection) and column widths (SheetSizeCollection).
    ''' </summary>
    <Serializable()>
    Public Class SheetSetting

        Public Property SheetInputCollection As New SheetInputCollection()

        Public Property SheetSizeCollection As New SheetSizeCollection()

        ''' <summary>
        ''' 入力制限を取得する
        ''' The input limit for a control (a sheet cell when column/row are given). An entry for
        ''' the system type comes before a general one (SystemType Nothing); Nothing when there is
        ''' no entry.
        ''' </summary>
        Public Function GetInputLimit(ByVal formName As String, ByVal controlName As String, ByVal column As Integer?, ByVal row As Integer?, ByVal systemType As SystemTypes?) As SheetInput
            Dim found As SheetInput = Nothing
            For Each input As SheetInput In SheetInputCollection
                If input.FormName <> formName OrElse input.ControlName <> controlName Then Continue For
                If Not Nullable.Equals(input.Column, column) OrElse Not Nullable.Equals(input.Row, row) Then Continue For
                If input.SystemType.HasValue Then
                    If systemType.HasValue AndAlso input.SystemType.Value = systemType.Value Then Return input
                ElseIf found Is Nothing Then
                    found = input
                End If
            Next
            Return found
        End Function

    End Class

    ''' <summary>入力制限</summary>
    <Serializable()>
    Public Class SheetInput
        Public Property FormName As String
        Public Property ControlName As String
        ''' <summary>The sheet column (Nothing for a whole control).</summary>
        Public Property Column As Integer?
        ''' <summary>The sheet row (Nothing for every row).</summary>
        Public Property Row As Integer?
        Public Property SystemType As SystemTypes?
        ''' <summary>Most UTF-8 bytes the input takes; 0 means no limit.</summary>
        Public Property LimitInputByte As Integer
    End Class

    <Serializable()>
    Public Class SheetInputCollection
        Inherits List(Of SheetInput)
    End Class

    ''' <summary>列幅</summary>
    <Serializable()>
    Public Class SheetSize
        Public Property FormName As String
        Public Property ControlName As String
        Public Property Column As Integer
        Public Property SystemType As SystemTypes?
        Public Property Width As Integer
    End Class

    <Serializable()>
    Public Class SheetSizeCollection
        Inherits List(Of SheetSize)
    End Class

End Namespace
