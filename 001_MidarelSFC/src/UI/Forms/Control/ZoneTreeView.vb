Namespace UI.Forms.Control

    ''' <summary>
    ''' ゾーンツリー
    ''' The tree of zones (levels and their zones) in the system configuration window and the
    ''' tenant setting dialog.
    ''' </summary>
    Public Class ZoneTreeView
        Inherits System.Windows.Forms.TreeView

    End Class

End Namespace
