Imports System.Collections.Generic
Imports Midarel.Entity
Imports Midarel.SFC.UI.Forms.Control

Namespace Sheets

    ''' <summary>
    ''' 機器設定シート
    ''' ControlObjectSheet: one row per object the controller shows (Settings.ControlObjects).
    ''' Columns: 0 object type, 1 instance No., 2 name, 3 use.
    ''' </summary>
    Public Class ControlObjectSheets
        Inherits AbstractListSheets(Of ControlObjectEntity)

        Private Const MaxControlObject As Integer = 256

        Public Sub New(ByVal sheet As SettingSheet, ByVal settings As Midarel.Entity.Settings)
            MyBase.New(sheet, settings)
        End Sub

        Protected Overrides ReadOnly Property Items As List(Of ControlObjectEntity)
            Get
                Return Me.Settings.ControlObjects
            End Get
        End Property

        Protected Overrides ReadOnly Property Columns As String()
            Get
                Return New String() {"ObjectType", "InstanceNo", "Name", "Use"}
            End Get
        End Property

        Protected Overrides ReadOnly Property MaxCount As Integer
            Get
                Return MaxControlObject
            End Get
        End Property

        ''' <summary>
        ''' Outside secret mode hides the objects not in use and locks the instance numbers.
        ''' </summary>
        ''' <param name="isSecretMode">Whether the program is in secret mode.</param>
        Public Sub ChangeObjectHidden(ByVal isSecretMode As Boolean)
            Me.Sheet.Columns(1).Lock = Not isSecretMode
            For row As Integer = 0 To Me.Sheet.MaxRows - 1
                Dim item As ControlObjectEntity = TryCast(Me.Sheet.Rows(row).Tag, ControlObjectEntity)
                Me.Sheet.Rows(row).Hidden = Not isSecretMode AndAlso item IsNot Nothing AndAlso Not item.Use
            Next
        End Sub

        ''' <summary>
        ''' Checks that the instance numbers are unique within an object type (message 3606).
        ''' </summary>
        Public Overrides Sub Check()
            Dim seen As New HashSet(Of String)
            For row As Integer = 0 To Me.Sheet.MaxRows - 1
                Dim item As ControlObjectEntity = TryCast(Me.Sheet.Rows(row).Tag, ControlObjectEntity)
                If item Is Nothing OrElse Not item.Use Then Continue For
                If Not seen.Add(item.ObjectType & "/" & item.InstanceNo.ToString()) Then Throw Inadequate(3606, 1, row)
            Next
        End Sub

        ''' <summary>
        ''' Gives every object the system's event priority.
        ''' </summary>
        Public Sub UpdateEventPriority()
            For Each item As ControlObjectEntity In Me.Items
                item.EventPriority = Me.Settings.SystemSetting.EventPriority
            Next
        End Sub

        ''' <summary>
        ''' Clears the objects (the controller lists its defaults again).
        ''' </summary>
        Public Sub InitializeAllSettings()
            Me.Items.Clear()
            SetValue()
        End Sub

    End Class

End Namespace
