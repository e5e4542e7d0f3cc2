' Stand-in for the maker's framework: PSC.Framework.UI.Forms.Control.ControlManager
' (copies control texts and list items between a form's controls and a ControlResource).
Imports System.Collections.Generic
Imports PSC.Framework.Globalization.Localizer

Namespace Global.PSC.Framework.UI.Forms.Control

    Public Class ControlManager

        Private ReadOnly _controls As IList(Of System.Windows.Forms.Control)
        Private _resource As ControlResource

        Public Sub New(ByVal controls As IList(Of System.Windows.Forms.Control))
            _controls = controls
        End Sub

        ''' <summary>読み書きするリソース</summary>
        Public Property Resource() As ControlResource
            Get
                Return _resource
            End Get
            Set(ByVal value As ControlResource)
                _resource = value
            End Set
        End Property

        ''' <summary>名前のあるコントロールのテキストと、リスト項目（ResourceItem）をリソースに書き込みます。</summary>
        Public Sub Save()
            _resource.Clear()
            For Each ctl As System.Windows.Forms.Control In _controls
                If String.IsNullOrEmpty(ctl.Name) Then
                    Continue For
                End If
                Dim item As New ControlResourceItem With {.Name = ctl.Name, .Text = ctl.Text}
                Dim combo As ComboBox = TryCast(ctl, ComboBox)
                If combo IsNot Nothing AndAlso TypeOf combo.DataSource Is List(Of ResourceItem) Then
                    item.Text = Nothing
                    item.Items = New List(Of ResourceItem)(DirectCast(combo.DataSource, List(Of ResourceItem)))
                End If
                _resource.Add(item)
            Next
        End Sub

        ''' <summary>
        ''' リソースのテキストを同じ名前のコントロールに設定し、項目のあるものはリストの
        ''' DataSource（List(Of ResourceItem)、表示 Content、値 Value）にします。
        ''' </summary>
        Public Sub Load()
            For Each ctl As System.Windows.Forms.Control In _controls
                If TypeOf ctl Is ToolStrip Then LoadItems(DirectCast(ctl, ToolStrip).Items)
                Dim item As ControlResourceItem = _resource.FindByName(ctl.Name)
                If item Is Nothing Then
                    Continue For
                End If
                If item.Text IsNot Nothing Then
                    ctl.Text = item.Text
                End If
                Dim list As ListControl = TryCast(ctl, ListControl)
                If list IsNot Nothing AndAlso item.Items IsNot Nothing Then
                    ' 画面から外されているリスト（外したタブページ上）は自分のバインディングで項目を持ちます。
                    If list.TopLevelControl Is Nothing Then list.BindingContext = New BindingContext()
                    list.DisplayMember = "Content"
                    list.ValueMember = "Value"
                    list.DataSource = New List(Of ResourceItem)(item.Items)
                End If
            Next
        End Sub

        ''' <summary>リソースのテキストを同じ名前のメニュー・ツールバー項目（ドロップダウンの子孫を含む）に設定します。</summary>
        Private Sub LoadItems(ByVal items As ToolStripItemCollection)
            For Each tsi As ToolStripItem In items
                Dim item As ControlResourceItem = _resource.FindByName(tsi.Name)
                If item IsNot Nothing AndAlso item.Text IsNot Nothing Then tsi.Text = item.Text
                If TypeOf tsi Is ToolStripDropDownItem Then LoadItems(DirectCast(tsi, ToolStripDropDownItem).DropDownItems)
            Next
        End Sub

    End Class

End Namespace
