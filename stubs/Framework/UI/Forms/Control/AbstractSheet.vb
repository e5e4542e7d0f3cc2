' Stand-in for the maker's framework: PSC.Framework.UI.Forms.Control.AbstractSheet, the base of the
' program's setting sheets on top of the grid's Sheet.
Option Strict On

Imports GrapeCity.Win.ElTabelleSheet

Namespace Global.PSC.Framework.UI.Forms.Control

    Public MustInherit Class AbstractSheet
        Inherits Sheet

        ''' <summary>The selected blocks that are whole rows.</summary>
        Public MustOverride Function GetSelectedRows() As Range()
    End Class

End Namespace
