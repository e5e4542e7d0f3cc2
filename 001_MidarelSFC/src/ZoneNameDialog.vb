''' <summary>
''' Shows the floors, tenants, areas and indoor units held in Settings as a tree, and can save that
''' tree as indented plain text. UpdateTreeView clears and rebuilds the nodes from ZoneNameSetting
''' names and the ZoneSetting indoor list. It finds existing parents by Name keys such as "Floor3"
''' through the recursive GetTreeNode pair, drops floors left without children, and restores the
''' scroll position. The save menu turns the tree into text through the recursive MakeTreeText pair.
''' A user close of the modeless form only hides it, so the same instance can be refreshed and shown
''' again.
''' </summary>
Public Class ZoneNameDialog

#Region " Define "
    ''' <summary>
    ''' Patterns for TreeNode.Name keys, filled with the entity number, so floor No 3 gives
    ''' "Floor3". GetTreeNode matches these keys exactly, and the distinct prefixes keep floor 3,
    ''' tenant 3 and area 3 from matching each other.
    ''' </summary>
    Private FloorNodeName As String = "Floor{0}"
    Private TenantNodeName As String = "Tenant{0}"
    Private AreaNodeName As String = "Area{0}"
    Private IndoorNodeName As String = "Indoor{0}"
    ''' <summary>
    ''' Connectors for MakeTreeText. TreeLineNext carries the vertical line under a node that has
    ''' later siblings. TreeLineNode and TreeLineNodeEnd hold the same text, so a last sibling
    ''' differs only in the indent its children get.
    ''' </summary>
    Private TreeLineNext As String = "| "
    Private TreeLineNode As String = "+---"
    Private TreeLineNodeEnd As String = "+---"

#End Region

#Region "Member Variables"

    ''' <summary>
    ''' Assigning Settings does not rebuild the tree; the tree shows new data only after
    ''' UpdateTreeView runs.
    ''' </summary>
    Dim _settings As Midarel.Entity.Settings

#End Region

#Region " Property "
    ''' <summary>
    ''' データです。
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property Settings As Midarel.Entity.Settings
        Get
            Return _settings
        End Get
        Set(ByVal value As Midarel.Entity.Settings)
            _settings = value
        End Set
    End Property

#End Region

#Region " Event "

    ''' <summary>
    ''' A user close of the modeless form, including Me.Close from the menu, is cancelled and the
    ''' form only hidden, so this instance and its tree stay alive for reuse; other close reasons,
    ''' such as application exit, close it for real. Shown with ShowDialog, the close goes on:
    ''' it ends the modal loop and enables the owner again (a Hide there leaves the owner locked
    ''' under Mono), and a closed modal form is hidden, not disposed, so it is reused all the same.
    ''' </summary>
    Private Sub ZoneNameDialog_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If e.CloseReason = CloseReason.UserClosing AndAlso Not Me.Modal Then
                'アプリケーションのクローズ処理ではない場合
                '処理をキャンセルしHideする
                e.Cancel = True

                Me.Hide()
            End If
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

#End Region

#Region " Menu "

    Private Sub FileSaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileSaveToolStripMenuItem.Click
        Try
            Using dlg As New SaveFileDialog

                dlg.Filter = Me.MessageManager.GetMessage(1701)

                If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                    Dim text As New System.Text.StringBuilder
                    text = MakeTreeText()

                    ' StreamWriter on a path overwrites any existing file there and writes UTF-8
                    ' by default.
                    Using writer As New System.IO.StreamWriter(dlg.FileName)
                        writer.Write(text.ToString())
                    End Using

                    ShowMessage(1702, MessageBoxIcon.Information)
                End If
            End Using
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    Private Sub FileExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileExitToolStripMenuItem.Click
        Try
            ' Close raises FormClosing, which hides the form when it is modeless instead of
            ' closing it.
            Me.Close()
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

#End Region

    Protected Overrides Sub Initialize()
        MyBase.Initialize()

        Me.BasicStatusBar1.Visible = False

        ' The tree is built from whatever Settings holds at this moment; if it is still Nothing,
        ' the tree stays empty until UpdateTreeView is called again.
        UpdateTreeView()
    End Sub

    Public Sub UpdateTreeView()

        If Me.Settings Is Nothing Then
            Return
        End If

        Try
            ' Redrawing is suspended during the clear and rebuild. The Finally makes sure
            ' EndUpdate runs even if building throws; the Nothing check above returns before
            ' BeginUpdate, so the two calls stay paired.
            ZoneNameTreeView.BeginUpdate()

            ' The top node is captured before Clear, so its Name key can be looked up again in the
            ' rebuilt tree.
            Dim orgTopNode As TreeNode = Me.ZoneNameTreeView.TopNode
            ZoneNameTreeView.Nodes.Clear()

            ' Every named floor becomes a root, even one without units; the empty ones are removed
            ' after the indoor pass.
            For Each floor As Midarel.Entity.ZoneNameEntity In Me.Settings.ZoneNameSetting.FloorNames
                Dim floorNode As New TreeNode
                floorNode.Text = floor.Name
                floorNode.Name = String.Format(FloorNodeName, floor.No)
                ZoneNameTreeView.Nodes.Add(floorNode)
            Next

            ' Each unit is placed under its floor, tenant and area, and the tenant and area nodes
            ' are created on first use. For example, two units with FloorNo 1, TenantNo 2 and
            ' AreaNo 5 share one "Tenant2" and one "Area5" node under "Floor1", and each gets its
            ' own "IndoorN" leaf. A unit is skipped when its floor node is missing, or when its
            ' tenant or area has no name entity.
            For Each indoor As Midarel.Entity.IndoorSetting In Me.Settings.ZoneSetting.GetIndoorList
                Dim flNode As TreeNode = GetTreeNode(String.Format(FloorNodeName, indoor.FloorNo))
                If flNode IsNot Nothing Then
                    ' The tenant lookup is limited to this floor's subtree, so the same tenant on
                    ' two floors gets a separate node under each floor. Likewise, the area lookup
                    ' below is limited to the tenant.
                    Dim tenantNode As TreeNode = GetTreeNode(String.Format(TenantNodeName, indoor.TenantNo), flNode)
                    If tenantNode Is Nothing Then
                        Dim tenantEntity As Midarel.Entity.ZoneNameEntity = Me.Settings.ZoneNameSetting.TenantNames.GetEntity(indoor.TenantNo)
                        If tenantEntity Is Nothing Then
                            Continue For
                        End If
                        tenantNode = New TreeNode
                        tenantNode.Text = tenantEntity.Name
                        tenantNode.Name = String.Format(TenantNodeName, tenantEntity.No)
                        flNode.Nodes.Add(tenantNode)
                    End If

                    Dim areaNode As TreeNode = GetTreeNode(String.Format(AreaNodeName, indoor.AreaNo), tenantNode)
                    If areaNode Is Nothing Then
                        Dim areaEntity As Midarel.Entity.ZoneNameEntity = Me.Settings.ZoneNameSetting.AreaNames.GetEntity(indoor.AreaNo)
                        If areaEntity Is Nothing Then
                            Continue For
                        End If
                        areaNode = New TreeNode
                        areaNode.Text = areaEntity.Name
                        areaNode.Name = String.Format(AreaNodeName, areaEntity.No)
                        tenantNode.Nodes.Add(areaNode)
                    End If

                    Dim toiletNode As New TreeNode
                    toiletNode.Text = indoor.UnitName
                    toiletNode.Name = String.Format(IndoorNodeName, indoor.No)
                    areaNode.Nodes.Add(toiletNode)

                End If
            Next

            '枝がないフロアを削除する
            Dim floorNodes As New List(Of TreeNode)
            ' Empty floors are collected first and removed in a second loop, because removing
            ' items from Nodes while For Each walks it would break the enumeration.
            For Each node As TreeNode In Me.ZoneNameTreeView.Nodes
                If node.Nodes.Count = 0 Then
                    floorNodes.Add(node)
                End If
            Next
            For Each node As TreeNode In floorNodes
                Me.ZoneNameTreeView.Nodes.Remove(node)
            Next

            Me.ZoneNameTreeView.ExpandAll()

            ' If the old top node is gone, or there was none, the view scrolls to the first root;
            ' an empty tree leaves TopNode unchanged.
            Dim newTopNode As TreeNode = If(orgTopNode Is Nothing, Nothing, GetTreeNode(orgTopNode.Name))
            If newTopNode Is Nothing Then
                If Me.ZoneNameTreeView.Nodes.Count > 0 Then
                    Me.ZoneNameTreeView.TopNode = ZoneNameTreeView.Nodes(0)
                End If
            Else
                Me.ZoneNameTreeView.TopNode = newTopNode
            End If

        Finally
            ZoneNameTreeView.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Searches each root's subtree depth-first in order and returns the first node whose Name
    ''' equals the key, or Nothing.
    ''' </summary>
    Private Function GetTreeNode(ByVal targetNodeName As String) As TreeNode
        For Each node As TreeNode In Me.ZoneNameTreeView.Nodes
            Dim targetNode As TreeNode = GetTreeNode(targetNodeName, node)
            If targetNode IsNot Nothing Then
                Return targetNode
            End If
        Next

        Return Nothing
    End Function

    Private Function GetTreeNode(ByVal targetNodeName As String, ByVal targetNodes As TreeNode) As TreeNode
        ' A Nothing or empty key matches nothing. This also keeps the search from hitting nodes
        ' whose Name was never set, since an unset Name is empty.
        If String.IsNullOrEmpty(targetNodeName) Then
            Return Nothing
        End If

        If targetNodes.Name = targetNodeName Then
            Return targetNodes
        Else
            For Each node As TreeNode In targetNodes.Nodes
                Dim targetNode As TreeNode = GetTreeNode(targetNodeName, node)
                If targetNode IsNot Nothing Then
                    Return targetNode
                End If
            Next

            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Roots get no indent. For roots A and B, where A has one child C, the output is "+---A", then
    ''' "|   +---C", then "+---B". A is not last, so its children are prefixed with "| " plus two
    ''' spaces; B is last, so its children would get four spaces.
    ''' </summary>
    Private Function MakeTreeText() As System.Text.StringBuilder
        Dim TreeTextBuilder As New System.Text.StringBuilder

        For lngNodeLoop As Integer = 0 To ZoneNameTreeView.Nodes.Count - 1
            Dim trvTargetNode As TreeNode = ZoneNameTreeView.Nodes(lngNodeLoop)
            Dim NestString As String
            If lngNodeLoop < ZoneNameTreeView.Nodes.Count - 1 Then
                '後に兄弟Nodeが続く場合の線
                NestString = String.Format("{0}{1}", TreeLineNext, New String(" "c, 2))

                TreeTextBuilder.AppendLine(String.Format("{0}{1}", TreeLineNode, trvTargetNode.Text))

            Else
                '兄弟Node最後のNodeの線
                NestString = New String(" "c, 4)

                TreeTextBuilder.AppendLine(String.Format("{0}{1}", TreeLineNodeEnd, trvTargetNode.Text))

            End If

            TreeTextBuilder.Append(MakeTreeText(trvTargetNode, NestString).ToString)
        Next
        Return TreeTextBuilder
    End Function

    ''' <summary>
    ''' nestString carries the prefixes of all ancestor levels, and each level adds four characters.
    ''' The vertical line continues only under nodes that have later siblings. A leaf runs no loop
    ''' and returns an empty builder.
    ''' </summary>
    Private Function MakeTreeText(ByVal targetNodes As TreeNode, ByVal nestString As String) As System.Text.StringBuilder
        Dim TreeTextBuilder As New System.Text.StringBuilder

        For lngNodeLoop As Integer = 0 To targetNodes.Nodes.Count - 1
            Dim trvTargetNode As TreeNode = targetNodes.Nodes(lngNodeLoop)
            Dim childNestString As String
            If lngNodeLoop < targetNodes.Nodes.Count - 1 Then
                '後に兄弟Nodeが続く場合の線

                childNestString = String.Format("{0}{1}{2}", nestString, TreeLineNext, New String(" "c, 2))

                TreeTextBuilder.AppendLine(String.Format("{0}{1}{2}", nestString, TreeLineNode, trvTargetNode.Text))

            Else
                '兄弟Node最後のNodeの線
                childNestString = String.Format("{0}{1}", nestString, New String(" "c, 4))

                TreeTextBuilder.AppendLine(String.Format("{0}{1}{2}", nestString, TreeLineNodeEnd, trvTargetNode.Text))

            End If

            TreeTextBuilder.Append(MakeTreeText(trvTargetNode, childNestString).ToString)


        Next
        Return TreeTextBuilder
    End Function
End Class
