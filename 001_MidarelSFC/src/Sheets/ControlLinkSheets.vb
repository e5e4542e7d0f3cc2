Imports System.Collections.Generic
Imports GrapeCity.Win.ElTabelleSheet
Imports Midarel.Entity
Imports Midarel.SFC.UI.Forms.Control

Namespace Sheets

    ''' <summary>
    ''' 連動設定シート
    ''' ControlLinkSheet: one row per linked controller (Settings.LinkControllers). Columns:
    ''' 0 IP address, 1 and 2 the indoor input numbers its signals go to.
    ''' </summary>
    Public Class ControlLinkSheets
        Inherits AbstractListSheets(Of LinkControllerEntity)

        Private Const MaxLinkController As Integer = 32

        Public Sub New(ByVal sheet As SettingSheet, ByVal settings As Midarel.Entity.Settings)
            MyBase.New(sheet, settings)
        End Sub

        Protected Overrides ReadOnly Property Items As List(Of LinkControllerEntity)
            Get
                Return Me.Settings.LinkControllers
            End Get
        End Property

        Protected Overrides ReadOnly Property Columns As String()
            Get
                Return New String() {"IPAddress", "IndoorInputNo1", "IndoorInputNo2"}
            End Get
        End Property

        Protected Overrides ReadOnly Property MaxCount As Integer
            Get
                Return MaxLinkController
            End Get
        End Property

        Protected Overrides ReadOnly Property AddressColumns As Integer()
            Get
                Return New Integer() {0}
            End Get
        End Property

        ''' <summary>Whether an indoor unit takes its general signal from the input number.</summary>
        Private Function IsUsedInput(ByVal inputNo As Integer) As Boolean
            If inputNo <= 0 Then Return False
            For Each indoor As IndoorSetting In Me.Settings.ZoneSetting.GetIndoorList()
                If indoor.GeneralChannel = inputNo Then Return True
            Next
            Return False
        End Function

        ''' <summary>
        ''' Whether an input number being changed is used by an indoor unit (the change then needs
        ''' confirmation).
        ''' </summary>
        ''' <param name="e">The change of the cell.</param>
        ''' <returns>True when an indoor unit uses it.</returns>
        Public Function CheckUsedIoFunction(ByVal e As ValueChangingEventArgs) As Boolean
            If e.Position.Column = 0 OrElse e.OldValue Is Nothing OrElse Not IsNumeric(e.OldValue) Then Return False
            Return IsUsedInput(Convert.ToInt32(e.OldValue))
        End Function

        ''' <summary>Whether a selected row's input numbers are used by an indoor unit.</summary>
        Public Function CheckRemove() As Boolean
            For Each row As Integer In SelectedRowIndexes()
                Dim link As LinkControllerEntity = TryCast(Me.Sheet.Rows(row).Tag, LinkControllerEntity)
                If link IsNot Nothing AndAlso (IsUsedInput(link.IndoorInputNo1) OrElse IsUsedInput(link.IndoorInputNo2)) Then Return True
            Next
            Return False
        End Function

    End Class

End Namespace
