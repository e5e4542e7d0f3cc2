<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TccLinkSettingDialog
    Inherits BaseWindow

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ChildGridView = New System.Windows.Forms.DataGridView
        Me.NoColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.EnabledColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.AddressColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.btnOK = New PSC.Framework.UI.Forms.Control.BasicButton
        Me.btnCancel = New PSC.Framework.UI.Forms.Control.BasicButton
        CType(Me.ChildGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ChildGridView
        '
        Me.ChildGridView.AllowUserToAddRows = False
        Me.ChildGridView.AllowUserToDeleteRows = False
        Me.ChildGridView.AllowUserToResizeRows = False
        Me.ChildGridView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChildGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ChildGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.NoColumn, Me.EnabledColumn, Me.AddressColumn})
        Me.ChildGridView.Location = New System.Drawing.Point(12, 12)
        Me.ChildGridView.Name = "ChildGridView"
        Me.ChildGridView.RowHeadersVisible = False
        Me.ChildGridView.Size = New System.Drawing.Size(300, 260)
        Me.ChildGridView.TabIndex = 0
        '
        'NoColumn
        '
        Me.NoColumn.HeaderText = "Child No."
        Me.NoColumn.Name = "NoColumn"
        Me.NoColumn.ReadOnly = True
        Me.NoColumn.Width = 80
        '
        'EnabledColumn
        '
        Me.EnabledColumn.HeaderText = "Use"
        Me.EnabledColumn.Name = "EnabledColumn"
        Me.EnabledColumn.Width = 60
        '
        'AddressColumn
        '
        Me.AddressColumn.HeaderText = "Address"
        Me.AddressColumn.Name = "AddressColumn"
        Me.AddressColumn.Width = 120
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(136, 284)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(85, 30)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(227, 284)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(85, 30)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        '
        'TccLinkSettingDialog
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(324, 326)
        Me.Controls.Add(Me.ChildGridView)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TccLinkSettingDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "TCC-LINK Parameter Setting"
        CType(Me.ChildGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ChildGridView As System.Windows.Forms.DataGridView
    Friend WithEvents NoColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EnabledColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents AddressColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnOK As PSC.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents btnCancel As PSC.Framework.UI.Forms.Control.BasicButton

End Class
