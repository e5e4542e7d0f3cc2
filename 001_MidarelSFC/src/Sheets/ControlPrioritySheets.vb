Imports System.Collections.Generic
Imports Midarel.Entity
Imports Midarel.SFC.UI.Forms.Control

Namespace Sheets

    ''' <summary>
    ''' 優先設定シート
    ''' ControlPrioritySheet: one row per controlled function (Settings.ControlPriorities).
    ''' Columns: 0 function, 1 priority.
    ''' </summary>
    Public Class ControlPrioritySheets
        Inherits AbstractListSheets(Of ControlPriorityEntity)

        Public Sub New(ByVal sheet As SettingSheet, ByVal settings As Midarel.Entity.Settings)
            MyBase.New(sheet, settings)
        End Sub

        ''' <summary>
        ''' Rows are bound to Settings.ControlPriorities directly, one per controlled function.
        ''' </summary>
        Protected Overrides ReadOnly Property Items As List(Of ControlPriorityEntity)
            Get
                Return Me.Settings.ControlPriorities
            End Get
        End Property

        Protected Overrides ReadOnly Property Columns As String()
            Get
                Return New String() {"FunctionName", "Priority"}
            End Get
        End Property

        ''' <summary>
        ''' The limit always equals the number of entries already in the list, so the base can never
        ''' be allowed more rows than exist; with an empty list the limit is 0.
        ''' </summary>
        Protected Overrides ReadOnly Property MaxCount As Integer
            Get
                Return Me.Items.Count
            End Get
        End Property

    End Class

End Namespace
