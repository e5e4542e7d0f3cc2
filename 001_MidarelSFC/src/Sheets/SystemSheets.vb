Imports System.Collections.Generic
Imports System.Reflection
Imports GrapeCity.Win.ElTabelleSheet
Imports GrapeCity.Win.ElTabelleSheet.Editors
Imports Midarel.Entity
Imports Midarel.SFC.UI.Forms.Control

Namespace Sheets

    ''' <summary>
    ''' システムシート
    ''' shtSystem: one row per SystemSettingRows member, the value in column 0. A row shows the
    ''' SystemSetting property of its name (or the one the window writes it to, see
    ''' PropertyNames); the serial rows show BACnetSetting's, the contact rows Contacts.
    ''' </summary>
    Public Class SystemSheets
        Inherits AbstractSheets

        Private Const ValueColumn As Integer = 0
        Private Const ContactCount As Integer = 10

        ''' <summary>行 → SystemSetting のプロパティ (rows stored under another name)</summary>
        Private Shared ReadOnly PropertyNames As New Dictionary(Of String, String) From {
            {"ServerIntegration", "IntegrationServer"},
            {"IntegrationGateway", "GatewayCount"},
            {"BuiltInIO", "ControllerBuiltInIO"},
            {"IOKit", "IOKitCount"},
            {"IndoorUnit", "IndoorUnitCount"},
            {"LockCentralizedControl", "LinkageLockCentralizedControl"},
            {"OperationCentralizedControl", "ScheduleOperationCentralizedControl"},
            {"EnergyMonitoringSetting", "EnergyMonitoring"},
            {"GroupDivision", "DivideType"},
            {"ScreenSettingMode", "WholeBuildingDisplayMode"},
            {"DisplayButtonCountForArea", "NumberOfBlockDisplayButtons"},
            {"DisplayButtonCountForTenant", "NumberOfTenantDisplayButtons"},
            {"DisplayButtonCountForFloor", "NumberOfAreaDisplayButtons"},
            {"DisplayButtonCountForGroup", "NumberOfRCGroupIndoorDisplayButtons"},
            {"PartsChange", "BackLightSaveCount"},
            {"Language", "CodeFileLanguage"},
            {"TemperatureIntervals", "TemperatureInterval"},
            {"CollaborateSmartManager", "TogetherSmartManager"},
            {"CollaborateTouchController", "TogetherTouchController"},
            {"CollaborateRemoteMonitoring", "TogetherRemoteMonitoring"},
            {"CollaborationMethod", "TogetherRemoteMonitoringType"},
            {"ConstraintMonitoringStartDateTime", "WebRebootTime"},
            {"ModeTypeOfDetailedSettingMenu", "DetailSettingMode"},
            {"ID", "LocalID"}}

        ''' <summary>BACnetSetting に書く行</summary>
        Private Shared ReadOnly SerialRows() As SystemSettingRows = {SystemSettingRows.Baudrate, SystemSettingRows.DataLength, SystemSettingRows.StopBit, SystemSettingRows.Parity}

        ''' <summary>シークレットモードのみ表示する行</summary>
        Private Shared ReadOnly SecretRows() As SystemSettingRows = {SystemSettingRows.CodeFileLanguage, SystemSettingRows.ID}

        Public Sub New(ByVal sheet As SettingSheet, ByVal settings As Midarel.Entity.Settings)
            MyBase.New(sheet, settings)
        End Sub

        ''' <summary>
        ''' Shows every row from the settings.
        ''' </summary>
        Public Sub SetValue()
            Me.Sheet.BeginOperation()
            Try
                For Each row As SystemSettingRows In [Enum].GetValues(GetType(SystemSettingRows))
                    If CInt(row) >= Me.Sheet.MaxRows Then Continue For
                    Me.Sheet.Rows(row).Tag = row
                    Put(ValueColumn, row, GetSettingValue(row))
                Next
            Finally
                Me.Sheet.EndOperation()
            End Try
        End Sub

        ''' <summary>The value a row shows (Nothing for a row without a property).</summary>
        Private Function GetSettingValue(ByVal row As SystemSettingRows) As Object
            If row >= SystemSettingRows.Contact01 AndAlso row < SystemSettingRows.Contact01 + ContactCount Then
                Dim index As Integer = row - SystemSettingRows.Contact01
                If Me.Settings.SystemSetting.Contacts Is Nothing OrElse index >= Me.Settings.SystemSetting.Contacts.Length Then Return Nothing
                Return Me.Settings.SystemSetting.Contacts(index)
            End If
            Dim target As Object = If(Array.IndexOf(SerialRows, row) >= 0, CObj(Me.Settings.BACnetSetting), Me.Settings.SystemSetting)
            If target Is Nothing Then Return Nothing
            Dim name As String = row.ToString()
            Dim mapped As String = Nothing
            If PropertyNames.TryGetValue(name, mapped) Then name = mapped
            Dim prop As PropertyInfo = target.GetType().GetProperty(name)
            If prop Is Nothing OrElse Not prop.CanRead Then Return Nothing
            Dim value As Object = prop.GetValue(target, Nothing)
            If TypeOf value Is Boolean Then Return If(CBool(value), 1, 0)
            Return value
        End Function

#Region " Checks "

        ''' <summary>
        ''' Checks that the building name is not blank (message 238) and no shown number lies
        ''' outside its row's range (message 3611).
        ''' </summary>
        Public Sub Check()
            If String.IsNullOrEmpty(Me.Settings.SystemSetting.BuildingName) OrElse Me.Settings.SystemSetting.BuildingName.Trim().Length = 0 Then
                Throw Inadequate(238, ValueColumn, SystemSettingRows.BuildingName)
            End If
            For row As Integer = 0 To Me.Sheet.MaxRows - 1
                If Me.Sheet.Rows(row).Hidden Then Continue For
                Dim editor As NumberEditor = TryCast(Me.Sheet(ValueColumn, row).Editor, NumberEditor)
                Dim value As Object = Me.Sheet(ValueColumn, row).Value
                If editor Is Nothing OrElse value Is Nothing OrElse Not IsNumeric(value) Then Continue For
                Dim number As Decimal = Convert.ToDecimal(value)
                If number < editor.MinValue OrElse number > editor.MaxValue Then Throw Inadequate(3611, ValueColumn, row)
            Next
        End Sub

        ''' <summary>
        ''' Refuses a typed number outside its row's range (message 3605 with the row caption and
        ''' the range).
        ''' </summary>
        ''' <param name="e">The change of the cell.</param>
        Public Sub CheckInputRange(ByVal e As ValueChangingEventArgs)
            Dim editor As NumberEditor = TryCast(Me.Sheet(e.Position.Column, e.Position.Row).Editor, NumberEditor)
            If editor Is Nothing OrElse e.Value Is Nothing OrElse Not IsNumeric(e.Value) Then Return
            Dim number As Decimal = Convert.ToDecimal(e.Value)
            If number < editor.MinValue OrElse number > editor.MaxValue Then
                e.Cancel = True
                Dim caption As String = Me.Sheet.RowHeaders(0, e.Position.Row).Caption
                MessageBox.Show(Me.Sheet.FindForm(), GetMessage(3605, caption, editor.MinValue, editor.MaxValue), If(Me.Sheet.FindForm() Is Nothing, String.Empty, Me.Sheet.FindForm().Text),
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Sub

#End Region

#Region " Items "

        ''' <summary>
        ''' Lets the group division row list the choices given; without energy monitoring it keeps
        ''' only the first and is disabled.
        ''' </summary>
        ''' <param name="monitoring">The energy monitoring.</param>
        ''' <param name="items">The choices.</param>
        Public Sub ChangeDividTypeComboItems(ByVal monitoring As EnergyMonitorings, ByVal items As List(Of ComboItem))
            Dim row As Integer = SystemSettingRows.GroupDivision
            If row >= Me.Sheet.MaxRows OrElse items Is Nothing Then Return
            Dim shown As New List(Of ComboItem)
            If monitoring = EnergyMonitorings.None Then
                If items.Count > 0 Then shown.Add(items(0))
            Else
                shown.AddRange(items)
            End If
            SetComboItems(ValueColumn, row, shown)
            Me.Sheet(ValueColumn, row).Enabled = (monitoring <> EnergyMonitorings.None)
            If shown.Count > 0 AndAlso shown.Find(Function(item) Object.Equals(item.Value, Me.Sheet(ValueColumn, row).Value)) Is Nothing Then
                Me.Sheet.SetValue(ValueColumn, row, shown(0).Value)
            End If
        End Sub

        ''' <summary>
        ''' Makes the code-file language follow the language.
        ''' </summary>
        Public Sub ChangeSameLanguage()
            Dim row As Integer = SystemSettingRows.CodeFileLanguage
            Dim language As Object = Me.Sheet(ValueColumn, SystemSettingRows.Language).Value
            If row < Me.Sheet.MaxRows AndAlso Not Object.Equals(Me.Sheet(ValueColumn, row).Value, language) Then
                Me.Sheet.SetValue(ValueColumn, row, language)
            End If
        End Sub

        ''' <summary>
        ''' Shows the secret rows in secret mode only.
        ''' </summary>
        ''' <param name="isSecretMode">Whether the program is in secret mode.</param>
        Public Sub ChangeSettingHidden(ByVal isSecretMode As Boolean)
            For Each row As SystemSettingRows In SecretRows
                If CInt(row) < Me.Sheet.MaxRows Then Me.Sheet.Rows(row).Hidden = Not isSecretMode
            Next
        End Sub

        ''' <summary>
        ''' Gives the text rows the byte limits the sheet setting gives the system (a cell entry
        ''' before the column's).
        ''' </summary>
        Public Sub ChangeInputLimitValue()
            Dim setting As Midarel.SFC.Entity.SheetSetting = Me.Sheet.SheetSetting
            Dim form As Form = Me.Sheet.FindForm()
            If setting Is Nothing OrElse form Is Nothing Then Return
            For row As Integer = 0 To Me.Sheet.MaxRows - 1
                If Not TypeOf Me.Sheet(ValueColumn, row).Editor Is TextEditor Then Continue For
                Dim limit As Midarel.SFC.Entity.SheetInput = setting.GetInputLimit(form.Name, Me.Sheet.Name, ValueColumn, row, Me.Settings.SystemType)
                If limit Is Nothing Then Continue For
                Dim editor As New TextEditor()
                editor.MaxLength = limit.LimitInputByte
                Me.Sheet(ValueColumn, row).Editor = editor
            Next
        End Sub

#End Region

    End Class

End Namespace
