Imports System.Collections.Generic
Imports GrapeCity.Win.ElTabelleSheet
Imports GrapeCity.Win.ElTabelleSheet.Editors
Imports Midarel.Entity
Imports Midarel.SFC.UI.Forms.Control
Imports PSC.Framework.Globalization.Localizer

Namespace Sheets

    ''' <summary>
    ''' デマンド室内機シート
    ''' DemandIndoorSheet: one row per indoor unit (its Tag). Columns: 0 model ID, 1 floor,
    ''' 2 tenant, 3 area, 4 unit name, 5 demand level (-1: none).
    ''' </summary>
    Public Class DemandIndoorSheets
        Inherits AbstractSheets

        ''' <summary>
        ''' The demand level column index, used by WriteRow, the column hiding, the combo items and
        ''' the level updates; it must stay in step with the sheet layout.
        ''' </summary>
        Private Const LevelColumn As Integer = 5

        Public Sub New(ByVal sheet As SettingSheet, ByVal settings As Midarel.Entity.Settings)
            MyBase.New(sheet, settings)
        End Sub

        ''' <summary>値を設定する</summary>
        Public Sub SetValue()
            ' Every indoor unit of the zone setting gets a row; Sort then re-applies the sheet's
            ' current sort so a refill keeps the order the user chose.
            ShowRows(Of IndoorSetting)(Me.Settings.ZoneSetting.GetIndoorList(), AddressOf WriteRow)
            Me.Sheet.Sort()
        End Sub

        Private Sub WriteRow(ByVal row As Integer, ByVal indoor As IndoorSetting)
            Put(0, row, indoor.ModelID)
            ' Floor, tenant and area are shown as names looked up by their numbers; a number with
            ' no matching name shows as empty text.
            Put(1, row, DemandSheets.ZoneName(Me.Settings.ZoneNameSetting.FloorNames, indoor.FloorNo))
            Put(2, row, DemandSheets.ZoneName(Me.Settings.ZoneNameSetting.TenantNames, indoor.TenantNo))
            Put(3, row, DemandSheets.ZoneName(Me.Settings.ZoneNameSetting.AreaNames, indoor.AreaNo))
            Put(4, row, indoor.UnitName)
            ' A level of -1 means no demand; it matches the -1 entry with empty text that
            ' LevelItems puts first in the combo.
            Put(LevelColumn, row, indoor.DemandLevel)
        End Sub

        ''' <summary>
        ''' Shows the demand column only when some channel is a demand input.
        ''' </summary>
        Public Sub SetDemandAlarmColumn()
            ' The column is hidden unless some channel of the channel servers has the Demand
            ' function.
            Me.Sheet.Columns(LevelColumn).Hidden = Not DemandSheets.HasDemandChannel(Me.Settings)
        End Sub

        ''' <summary>
        ''' Sets the choices of the demand column: the levels of the combo box, and none (-1).
        ''' </summary>
        ''' <param name="items">The levels.</param>
        Public Sub SetDemandSheetEditer(ByVal items As List(Of ResourceItem))
            SetComboItems(LevelColumn, DemandSheets.LevelItems(items))
        End Sub

        ''' <summary>
        ''' Gives the selected units the demand level.
        ''' </summary>
        ''' <param name="level">The level; -1 releases the units.</param>
        Public Sub ChangeDemandAlarmSetting(ByVal level As Integer)
            ' Each selected row's entity is updated first and then its cell, so the sheet and the
            ' settings agree; rows whose Tag is not an IndoorSetting are skipped.
            For Each row As Integer In SelectedRowIndexes()
                Dim indoor As IndoorSetting = TryCast(Me.Sheet.Rows(row).Tag, IndoorSetting)
                If indoor Is Nothing Then Continue For
                indoor.DemandLevel = level
                Put(LevelColumn, row, level)
            Next
        End Sub

        ''' <summary>並べ替え</summary>
        Public Sub Sort(ByVal column As Integer)
            DemandSheets.Sort(Me.Sheet, column)
        End Sub

    End Class

    ''' <summary>デマンドシートの共通処理</summary>
    Friend NotInheritable Class DemandSheets

        ''' <summary>
        ''' The private constructor keeps this class from being created; it only holds shared
        ''' helpers.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' With no name list the result is empty text; otherwise it is the name of the first entry
        ''' whose No. matches, or empty text if none matches.
        ''' </summary>
        Friend Shared Function ZoneName(ByVal names As List(Of ZoneNameEntity), ByVal no As Integer) As String
            If names Is Nothing Then Return String.Empty
            Dim found As ZoneNameEntity = names.Find(Function(name) name.No = no)
            Return If(found Is Nothing, String.Empty, found.Name)
        End Function

        ''' <summary>
        ''' Walks server, interface and channel in turn and stops at the first channel set to
        ''' Demand; it returns False when nothing matches.
        ''' </summary>
        Friend Shared Function HasDemandChannel(ByVal settings As Midarel.Entity.Settings) As Boolean
            For Each server As ServerSetting In DigitalIOSheets.ChannelServers(settings)
                For Each relay As RelayInterface In server.DigitalIOInterface
                    For Each channel As Channel In relay.Channels
                        If channel.IOFunction = IOFunctions.Demand Then Return True
                    Next
                Next
            Next
            Return False
        End Function

        ''' <summary>
        ''' The combo always starts with -1 shown as empty text (no demand). Each resource's Value
        ''' becomes the item's number, so values "1" and "2" give the items -1, 1, 2. Nothing gives
        ''' only the -1 entry.
        ''' </summary>
        Friend Shared Function LevelItems(ByVal items As List(Of ResourceItem)) As List(Of ComboItem)
            Dim list As New List(Of ComboItem)
            list.Add(New ComboItem(-1, String.Empty))
            If items Is Nothing Then Return list
            For Each item As ResourceItem In items
                list.Add(New ComboItem(Convert.ToInt32(item.Value), item.Content))
            Next
            Return list
        End Function

        ''' <summary>Sorts by a column, the order turning on a second click.</summary>
        Friend Shared Sub Sort(ByVal sheet As SettingSheet, ByVal column As Integer)
            ' Clicking the same column again while it is ascending turns it descending; any other
            ' click sorts ascending. For example, clicking column 2 three times gives ascending,
            ' then descending, then ascending.
            If sheet.SortKey = column AndAlso sheet.SortKeyOrder = SortOrder.Ascending Then
                sheet.SortKeyOrder = SortOrder.Descending
            Else
                sheet.SortKeyOrder = SortOrder.Ascending
            End If
            sheet.SortKey = column
            sheet.Sort()
        End Sub

    End Class

End Namespace
