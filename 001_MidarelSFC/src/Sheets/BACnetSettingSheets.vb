Imports System.Collections.Generic
Imports System.Reflection
Imports GrapeCity.Win.ElTabelleSheet
Imports GrapeCity.Win.ElTabelleSheet.Editors
Imports Midarel.Entity
Imports Midarel.SFC.UI.Forms.Control

Namespace Sheets

    ''' <summary>
    ''' BACnet設定シート
    ''' BACnetSheet of the BACnet setting dialog: one row per property of the BACnetSetting
    ''' (its Tag the PropertyInfo). Columns: 0 item, 1 range, 2 value. The values stay on the
    ''' sheet until SetSettings writes them into the settings (OK).
    ''' </summary>
    Public Class BACnetSettingSheets
        Inherits AbstractSheets

        Private Const ItemColumn As Integer = 0
        Private Const RangeColumn As Integer = 1
        Private Const ValueColumn As Integer = 2

        ''' <summary>メーカー設定の項目 (shown in secret mode only)</summary>
        Private Shared ReadOnly SecretItems() As String = {"IndoorCountType"}

        Public Sub New(ByVal sheet As SettingSheet, ByVal settings As Midarel.Entity.Settings)
            MyBase.New(sheet, settings)
        End Sub

        Private Shared Function Items() As List(Of PropertyInfo)
            Dim list As New List(Of PropertyInfo)
            For Each prop As PropertyInfo In GetType(BACnetSetting).GetProperties(BindingFlags.Public Or BindingFlags.Instance)
                If prop.CanRead AndAlso prop.CanWrite AndAlso prop.GetIndexParameters().Length = 0 Then list.Add(prop)
            Next
            Return list
        End Function

        ''' <summary>値を設定する</summary>
        Public Sub SetValue()
            ShowSetting(Me.Settings.BACnetSetting)
        End Sub

        Private Sub ShowSetting(ByVal setting As BACnetSetting)
            ShowRows(Of PropertyInfo)(Items(), Sub(row, prop)
                                                   Put(ItemColumn, row, prop.Name)
                                                   If prop.PropertyType.IsEnum Then
                                                       Dim combo As New List(Of ComboItem)
                                                       For Each value As Object In [Enum].GetValues(prop.PropertyType)
                                                           combo.Add(New ComboItem(Convert.ToInt32(value), value.ToString()))
                                                       Next
                                                       SetComboItems(ValueColumn, row, combo)
                                                       Put(RangeColumn, row, String.Join(" / ", [Enum].GetNames(prop.PropertyType)))
                                                   ElseIf prop.PropertyType Is GetType(Integer) Then
                                                       Me.Sheet(ValueColumn, row).Editor = New NumberEditor()
                                                       Put(RangeColumn, row, "0 - " & CInt(New NumberEditor().MaxValue).ToString())
                                                   End If
                                                   Put(ValueColumn, row, prop.GetValue(setting, Nothing))
                                               End Sub)
        End Sub

        ''' <summary>
        ''' Shows the maker's items in secret mode only.
        ''' </summary>
        ''' <param name="isSecretMode">Whether the program is in secret mode.</param>
        Public Sub SetSecretMode(ByVal isSecretMode As Boolean)
            For row As Integer = 0 To Me.Sheet.MaxRows - 1
                Dim prop As PropertyInfo = TryCast(Me.Sheet.Rows(row).Tag, PropertyInfo)
                If prop IsNot Nothing AndAlso Array.IndexOf(SecretItems, prop.Name) >= 0 Then Me.Sheet.Rows(row).Hidden = Not isSecretMode
            Next
        End Sub

        ''' <summary>
        ''' Puts a value that is not of the item's type back to the setting's (message 3610).
        ''' </summary>
        ''' <param name="e">The change of the cell.</param>
        Public Sub CheckChangedValue(ByVal e As ValueChangedEventArgs)
            Dim prop As PropertyInfo = TryCast(Me.Sheet.Rows(e.Position.Row).Tag, PropertyInfo)
            If prop Is Nothing Then Return
            If ConvertValue(prop, Me.Sheet(ValueColumn, e.Position.Row).Value, Nothing) Then Return
            Put(ValueColumn, e.Position.Row, prop.GetValue(Me.Settings.BACnetSetting, Nothing))
            Throw New ApplicationException(GetMessage(3610, prop.Name))
        End Sub

        Private Shared Function ConvertValue(ByVal prop As PropertyInfo, ByVal value As Object, ByRef result As Object) As Boolean
            Try
                If prop.PropertyType.IsEnum Then
                    result = [Enum].ToObject(prop.PropertyType, Convert.ToInt32(value))
                Else
                    result = Convert.ChangeType(value, prop.PropertyType)
                End If
                Return True
            Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Puts the sheet's values into the settings.
        ''' </summary>
        Public Sub SetSettings()
            For row As Integer = 0 To Me.Sheet.MaxRows - 1
                Dim prop As PropertyInfo = TryCast(Me.Sheet.Rows(row).Tag, PropertyInfo)
                If prop Is Nothing Then Continue For
                Dim value As Object = Nothing
                If ConvertValue(prop, Me.Sheet(ValueColumn, row).Value, value) Then prop.SetValue(Me.Settings.BACnetSetting, value, Nothing)
            Next
        End Sub

        ''' <summary>
        ''' Sets the settings back to the defaults of a new BACnet setting.
        ''' </summary>
        Public Sub InitializeBACnetSetting()
            Me.Settings.BACnetSetting = New BACnetSetting()
            SetValue()
        End Sub

    End Class

End Namespace
