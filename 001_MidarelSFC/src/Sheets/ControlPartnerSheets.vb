Imports System.Collections.Generic
Imports Midarel.Entity
Imports Midarel.SFC.UI.Forms.Control

Namespace Sheets

    ''' <summary>
    ''' 通信パートナーシート
    ''' ControlPartnerSheet: one row per communication partner (Settings.CommunicationPartners).
    ''' Columns: 0 IP address, 1 name.
    ''' </summary>
    Public Class ControlPartnerSheets
        Inherits AbstractListSheets(Of CommunicationPartnerEntity)

        ''' <summary>
        ''' Upper limit on communication partners, handed to the base class through MaxCount.
        ''' </summary>
        Private Const MaxPartner As Integer = 16

        Public Sub New(ByVal sheet As SettingSheet, ByVal settings As Midarel.Entity.Settings)
            MyBase.New(sheet, settings)
        End Sub

        ''' <summary>
        ''' Returns the list object held by Settings, so rows the base class adds or removes change
        ''' Settings.CommunicationPartners itself.
        ''' </summary>
        Protected Overrides ReadOnly Property Items As List(Of CommunicationPartnerEntity)
            Get
                Return Me.Settings.CommunicationPartners
            End Get
        End Property

        ''' <summary>
        ''' The order here must match the column indexes the sheet uses: 0 is the IP address and 1
        ''' is the name.
        ''' </summary>
        Protected Overrides ReadOnly Property Columns As String()
            Get
                Return New String() {"IPAddress", "Name"}
            End Get
        End Property

        Protected Overrides ReadOnly Property MaxCount As Integer
            Get
                Return MaxPartner
            End Get
        End Property

        ''' <summary>
        ''' Marks column 0, the IP address, as an address column; this index must stay in step with
        ''' Columns if the layout changes.
        ''' </summary>
        Protected Overrides ReadOnly Property AddressColumns As Integer()
            Get
                Return New Integer() {0}
            End Get
        End Property

    End Class

End Namespace
