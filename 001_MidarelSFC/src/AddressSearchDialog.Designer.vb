<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddressSearchDialog
    Inherits Midarel.SFC.BaseWindow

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

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim CustomFormatter1 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
        Dim CustomFormatter2 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
        Me.DeviceSearchButton = New PSC.Framework.UI.Forms.Control.BasicButton
        Me.IpAddressNetworkBox = New PSC.Framework.UI.Forms.Control.NetworkBox
        Me.IpAddressLabel = New PSC.Framework.UI.Forms.Control.BasicLabel
        Me.MessageLable = New PSC.Framework.UI.Forms.Control.BasicLabel
        Me.CloseButton = New PSC.Framework.UI.Forms.Control.BasicButton
        Me.DeviceSearchBackgroundWorker = New System.ComponentModel.BackgroundWorker
        Me.SuspendLayout()
        '
        'DeviceSearchButton
        '
        Me.DeviceSearchButton.Location = New System.Drawing.Point(12, 52)
        Me.DeviceSearchButton.Name = "DeviceSearchButton"
        Me.DeviceSearchButton.Size = New System.Drawing.Size(110, 35)
        Me.DeviceSearchButton.TabIndex = 10
        Me.DeviceSearchButton.Text = "device search"
        Me.DeviceSearchButton.UseVisualStyleBackColor = True
        '
        'IpAddressNetworkBox
        '
        Me.IpAddressNetworkBox.AllowInternalTab = False
        Me.IpAddressNetworkBox.AutoHeight = True
        Me.IpAddressNetworkBox.BackColor = System.Drawing.SystemColors.Window
        Me.IpAddressNetworkBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.IpAddressNetworkBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.IpAddressNetworkBox.Enabled = False
        Me.IpAddressNetworkBox.Location = New System.Drawing.Point(223, 60)
        Me.IpAddressNetworkBox.MinimumSize = New System.Drawing.Size(90, 19)
        Me.IpAddressNetworkBox.Name = "IpAddressNetworkBox"
        Me.IpAddressNetworkBox.ReadOnly = False
        Me.IpAddressNetworkBox.Size = New System.Drawing.Size(128, 19)
        Me.IpAddressNetworkBox.TabIndex = 9
        Me.IpAddressNetworkBox.Text = "..."
        '
        'IpAddressLabel
        '
        Me.IpAddressLabel.AutoSize = True
        CustomFormatter1.FormatPattern = ""
        Me.IpAddressLabel.CustomFormatter = CustomFormatter1
        Me.IpAddressLabel.Location = New System.Drawing.Point(135, 63)
        Me.IpAddressLabel.Name = "IpAddressLabel"
        Me.IpAddressLabel.Size = New System.Drawing.Size(51, 12)
        Me.IpAddressLabel.TabIndex = 8
        Me.IpAddressLabel.Text = "IPアドレス"
        Me.IpAddressLabel.Value = "IPアドレス"
        '
        'MessageLable
        '
        Me.MessageLable.AutoSize = True
        CustomFormatter2.FormatPattern = ""
        Me.MessageLable.CustomFormatter = CustomFormatter2
        Me.MessageLable.Location = New System.Drawing.Point(12, 9)
        Me.MessageLable.Name = "MessageLable"
        Me.MessageLable.Size = New System.Drawing.Size(83, 12)
        Me.MessageLable.TabIndex = 11
        Me.MessageLable.Text = "address search" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.MessageLable.Value = "address search" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'CloseButton
        '
        Me.CloseButton.Location = New System.Drawing.Point(372, 52)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(90, 35)
        Me.CloseButton.TabIndex = 12
        Me.CloseButton.Text = "close"
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'DeviceSearchBackgroundWorker
        '
        '
        'AddressSearchDialog
        '
        Me.ClientSize = New System.Drawing.Size(474, 102)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.MessageLable)
        Me.Controls.Add(Me.DeviceSearchButton)
        Me.Controls.Add(Me.IpAddressNetworkBox)
        Me.Controls.Add(Me.IpAddressLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AddressSearchDialog"
        Me.SavePosition = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Controls.SetChildIndex(Me.IpAddressLabel, 0)
        Me.Controls.SetChildIndex(Me.IpAddressNetworkBox, 0)
        Me.Controls.SetChildIndex(Me.DeviceSearchButton, 0)
        Me.Controls.SetChildIndex(Me.MessageLable, 0)
        Me.Controls.SetChildIndex(Me.CloseButton, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DeviceSearchButton As PSC.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents IpAddressNetworkBox As PSC.Framework.UI.Forms.Control.NetworkBox
    Friend WithEvents IpAddressLabel As PSC.Framework.UI.Forms.Control.BasicLabel
    Friend WithEvents MessageLable As PSC.Framework.UI.Forms.Control.BasicLabel
    Friend WithEvents CloseButton As PSC.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents DeviceSearchBackgroundWorker As System.ComponentModel.BackgroundWorker
End Class
