Imports System.Collections.Generic
Imports Midarel.Entity
Imports Midarel.SFC.UI.Forms.Control

Namespace Sheets

    ''' <summary>
    ''' 外部デバイスシート
    ''' ControlForeignDeviceSheet: one row per foreign device (Settings.ForeignDevices).
    ''' Columns: 0 system No., 1 IP address.
    ''' </summary>
    Public Class ControlForeignDeviceSheets
        Inherits AbstractListSheets(Of ForeignDeviceEntity)

        ''' <summary>
        ''' Upper limit on foreign devices, handed to the base list sheet through MaxCount.
        ''' </summary>
        Private Const MaxForeignDevice As Integer = 16

        Public Sub New(ByVal sheet As SettingSheet, ByVal settings As Midarel.Entity.Settings)
            MyBase.New(sheet, settings)
        End Sub

        Protected Overrides ReadOnly Property Items As List(Of ForeignDeviceEntity)
            Get
                ' Returns the settings' own ForeignDevices list reference, not a new list.
                Return Me.Settings.ForeignDevices
            End Get
        End Property

        Protected Overrides ReadOnly Property Columns As String()
            Get
                ' Property names in column order, so SystemNo is column 0 and IPAddress is column
                ' 1.
                Return New String() {"SystemNo", "IPAddress"}
            End Get
        End Property

        Protected Overrides ReadOnly Property MaxCount As Integer
            Get
                Return MaxForeignDevice
            End Get
        End Property

        Protected Overrides ReadOnly Property AddressColumns As Integer()
            Get
                ' Column 1 is IPAddress under the Columns order above.
                Return New Integer() {1}
            End Get
        End Property

        ''' <summary>
        ''' Checks the addresses as the base class does, and that the system numbers are unique
        ''' (message 3606).
        ''' </summary>
        Public Overrides Sub Check()
            ' The base checks run first, so their errors come before any duplicate system number
            ' is found.
            MyBase.Check()
            Dim seen As New HashSet(Of Integer)
            For row As Integer = 0 To Me.Sheet.MaxRows - 1
                Dim device As ForeignDeviceEntity = TryCast(Me.Sheet.Rows(row).Tag, ForeignDeviceEntity)
                ' HashSet.Add returns False for a number already seen, so the later duplicate
                ' throws. Example: system numbers 2, 5, 2 throw on the third row, at column 0.
                ' Rows without a device Tag are skipped.
                If device IsNot Nothing AndAlso Not seen.Add(device.SystemNo) Then Throw Inadequate(3606, 0, row)
            Next
        End Sub

    End Class

End Namespace
