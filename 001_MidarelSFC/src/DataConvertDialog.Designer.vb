<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DataConvertDialog
    Inherits BaseWindow

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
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
        Dim CustomFormatter3 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
        Dim CustomFormatter4 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
        Dim CustomFormatter5 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
        Dim CustomFormatter6 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
        Dim CustomFormatter7 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
        Dim CustomFormatter8 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
        Me.SourceSystemLabel = New PSC.Framework.UI.Forms.Control.BasicLabel
        Me.SourceSystemComboBox = New PSC.Framework.UI.Forms.Control.BasicComboBox
        Me.SourceFilePathLabel = New PSC.Framework.UI.Forms.Control.BasicLabel
        Me.SourceModelLabel = New PSC.Framework.UI.Forms.Control.BasicLabel
        Me.SourceModelComboBox = New PSC.Framework.UI.Forms.Control.BasicComboBox
        Me.SourceGroupBox = New PSC.Framework.UI.Forms.Control.BasicGroupBox
        Me.SourceBrowseButton = New PSC.Framework.UI.Forms.Control.BasicButton
        Me.SourceFilePathTextBox = New PSC.Framework.UI.Forms.Control.BasicTextBox
        Me.DestinationGroupBox = New PSC.Framework.UI.Forms.Control.BasicGroupBox
        Me.DestinationBrowseButton = New PSC.Framework.UI.Forms.Control.BasicButton
        Me.DestinationFilePathTextBox = New PSC.Framework.UI.Forms.Control.BasicTextBox
        Me.DestinationSystemLabel = New PSC.Framework.UI.Forms.Control.BasicLabel
        Me.DestinationModelComboBox = New PSC.Framework.UI.Forms.Control.BasicComboBox
        Me.DestinationModelLabel = New PSC.Framework.UI.Forms.Control.BasicLabel
        Me.DestinationSystemComboBox = New PSC.Framework.UI.Forms.Control.BasicComboBox
        Me.DestinationFilePathLabel = New PSC.Framework.UI.Forms.Control.BasicLabel
        Me.ConvertActionButton = New PSC.Framework.UI.Forms.Control.BasicButton
        Me.CancelActionButton = New PSC.Framework.UI.Forms.Control.BasicButton
        Me.SourceGroupBox.SuspendLayout()
        Me.DestinationGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'SourceSystemLabel
        '
        Me.SourceSystemLabel.AutoSize = True
        CustomFormatter1.FormatPattern = ""
        Me.SourceSystemLabel.CustomFormatter = CustomFormatter1
        Me.SourceSystemLabel.Location = New System.Drawing.Point(8, 23)
        Me.SourceSystemLabel.Name = "SourceSystemLabel"
        Me.SourceSystemLabel.Size = New System.Drawing.Size(27, 12)
        Me.SourceSystemLabel.TabIndex = 0
        Me.SourceSystemLabel.Text = "type"
        Me.SourceSystemLabel.Value = "type"
        '
        'SourceSystemComboBox
        '
        Me.SourceSystemComboBox.DropDownHeight = 144
        Me.SourceSystemComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SourceSystemComboBox.FormattingEnabled = True
        Me.SourceSystemComboBox.IntegralHeight = False
        Me.SourceSystemComboBox.ItemHeight = 12
        Me.SourceSystemComboBox.Location = New System.Drawing.Point(142, 20)
        Me.SourceSystemComboBox.Name = "SourceSystemComboBox"
        Me.SourceSystemComboBox.Size = New System.Drawing.Size(240, 20)
        Me.SourceSystemComboBox.TabIndex = 1
        '
        'SourceFilePathLabel
        '
        Me.SourceFilePathLabel.AutoSize = True
        CustomFormatter2.FormatPattern = ""
        Me.SourceFilePathLabel.CustomFormatter = CustomFormatter2
        Me.SourceFilePathLabel.Location = New System.Drawing.Point(8, 84)
        Me.SourceFilePathLabel.Name = "SourceFilePathLabel"
        Me.SourceFilePathLabel.Size = New System.Drawing.Size(47, 12)
        Me.SourceFilePathLabel.TabIndex = 4
        Me.SourceFilePathLabel.Text = "file path"
        Me.SourceFilePathLabel.Value = "file path"
        '
        'SourceModelLabel
        '
        Me.SourceModelLabel.AutoSize = True
        CustomFormatter3.FormatPattern = ""
        Me.SourceModelLabel.CustomFormatter = CustomFormatter3
        Me.SourceModelLabel.Location = New System.Drawing.Point(8, 54)
        Me.SourceModelLabel.Name = "SourceModelLabel"
        Me.SourceModelLabel.Size = New System.Drawing.Size(35, 12)
        Me.SourceModelLabel.TabIndex = 2
        Me.SourceModelLabel.Text = "model"
        Me.SourceModelLabel.Value = "model"
        '
        'SourceModelComboBox
        '
        Me.SourceModelComboBox.DropDownHeight = 144
        Me.SourceModelComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SourceModelComboBox.FormattingEnabled = True
        Me.SourceModelComboBox.IntegralHeight = False
        Me.SourceModelComboBox.ItemHeight = 12
        Me.SourceModelComboBox.Location = New System.Drawing.Point(142, 50)
        Me.SourceModelComboBox.Name = "SourceModelComboBox"
        Me.SourceModelComboBox.Size = New System.Drawing.Size(240, 20)
        Me.SourceModelComboBox.TabIndex = 3
        '
        'SourceGroupBox
        '
        Me.SourceGroupBox.Controls.Add(Me.SourceBrowseButton)
        Me.SourceGroupBox.Controls.Add(Me.SourceFilePathTextBox)
        Me.SourceGroupBox.Controls.Add(Me.SourceSystemLabel)
        Me.SourceGroupBox.Controls.Add(Me.SourceModelComboBox)
        Me.SourceGroupBox.Controls.Add(Me.SourceModelLabel)
        Me.SourceGroupBox.Controls.Add(Me.SourceSystemComboBox)
        Me.SourceGroupBox.Controls.Add(Me.SourceFilePathLabel)
        Me.SourceGroupBox.Location = New System.Drawing.Point(12, 12)
        Me.SourceGroupBox.Margin = New System.Windows.Forms.Padding(10, 10, 10, 20)
        Me.SourceGroupBox.Name = "SourceGroupBox"
        Me.SourceGroupBox.Size = New System.Drawing.Size(631, 120)
        Me.SourceGroupBox.TabIndex = 3
        Me.SourceGroupBox.TabStop = False
        Me.SourceGroupBox.Text = "source"
        '
        'SourceBrowseButton
        '
        Me.SourceBrowseButton.Location = New System.Drawing.Point(539, 79)
        Me.SourceBrowseButton.Name = "SourceBrowseButton"
        Me.SourceBrowseButton.Size = New System.Drawing.Size(85, 23)
        Me.SourceBrowseButton.TabIndex = 8
        Me.SourceBrowseButton.Text = "browse"
        Me.SourceBrowseButton.UseVisualStyleBackColor = True
        '
        'SourceFilePathTextBox
        '
        Me.SourceFilePathTextBox.BackColor = System.Drawing.SystemColors.Window
        CustomFormatter4.FormatPattern = ""
        Me.SourceFilePathTextBox.CustomFormatter = CustomFormatter4
        Me.SourceFilePathTextBox.Location = New System.Drawing.Point(142, 81)
        Me.SourceFilePathTextBox.Name = "SourceFilePathTextBox"
        Me.SourceFilePathTextBox.ReadOnly = True
        Me.SourceFilePathTextBox.Size = New System.Drawing.Size(386, 19)
        Me.SourceFilePathTextBox.TabIndex = 7
        '
        'DestinationGroupBox
        '
        Me.DestinationGroupBox.Controls.Add(Me.DestinationBrowseButton)
        Me.DestinationGroupBox.Controls.Add(Me.DestinationFilePathTextBox)
        Me.DestinationGroupBox.Controls.Add(Me.DestinationSystemLabel)
        Me.DestinationGroupBox.Controls.Add(Me.DestinationModelComboBox)
        Me.DestinationGroupBox.Controls.Add(Me.DestinationModelLabel)
        Me.DestinationGroupBox.Controls.Add(Me.DestinationSystemComboBox)
        Me.DestinationGroupBox.Controls.Add(Me.DestinationFilePathLabel)
        Me.DestinationGroupBox.Location = New System.Drawing.Point(12, 140)
        Me.DestinationGroupBox.Margin = New System.Windows.Forms.Padding(10)
        Me.DestinationGroupBox.Name = "DestinationGroupBox"
        Me.DestinationGroupBox.Size = New System.Drawing.Size(631, 120)
        Me.DestinationGroupBox.TabIndex = 4
        Me.DestinationGroupBox.TabStop = False
        Me.DestinationGroupBox.Text = "dest"
        '
        'DestinationBrowseButton
        '
        Me.DestinationBrowseButton.Location = New System.Drawing.Point(539, 79)
        Me.DestinationBrowseButton.Name = "DestinationBrowseButton"
        Me.DestinationBrowseButton.Size = New System.Drawing.Size(85, 23)
        Me.DestinationBrowseButton.TabIndex = 8
        Me.DestinationBrowseButton.Text = "browse"
        Me.DestinationBrowseButton.UseVisualStyleBackColor = True
        '
        'DestinationFilePathTextBox
        '
        Me.DestinationFilePathTextBox.BackColor = System.Drawing.SystemColors.Window
        CustomFormatter5.FormatPattern = ""
        Me.DestinationFilePathTextBox.CustomFormatter = CustomFormatter5
        Me.DestinationFilePathTextBox.Location = New System.Drawing.Point(142, 81)
        Me.DestinationFilePathTextBox.Name = "DestinationFilePathTextBox"
        Me.DestinationFilePathTextBox.ReadOnly = True
        Me.DestinationFilePathTextBox.Size = New System.Drawing.Size(386, 19)
        Me.DestinationFilePathTextBox.TabIndex = 7
        '
        'DestinationSystemLabel
        '
        Me.DestinationSystemLabel.AutoSize = True
        CustomFormatter6.FormatPattern = ""
        Me.DestinationSystemLabel.CustomFormatter = CustomFormatter6
        Me.DestinationSystemLabel.Location = New System.Drawing.Point(8, 23)
        Me.DestinationSystemLabel.Name = "DestinationSystemLabel"
        Me.DestinationSystemLabel.Size = New System.Drawing.Size(27, 12)
        Me.DestinationSystemLabel.TabIndex = 0
        Me.DestinationSystemLabel.Text = "type"
        Me.DestinationSystemLabel.Value = "type"
        '
        'DestinationModelComboBox
        '
        Me.DestinationModelComboBox.DropDownHeight = 144
        Me.DestinationModelComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DestinationModelComboBox.FormattingEnabled = True
        Me.DestinationModelComboBox.IntegralHeight = False
        Me.DestinationModelComboBox.ItemHeight = 12
        Me.DestinationModelComboBox.Location = New System.Drawing.Point(142, 50)
        Me.DestinationModelComboBox.Name = "DestinationModelComboBox"
        Me.DestinationModelComboBox.Size = New System.Drawing.Size(240, 20)
        Me.DestinationModelComboBox.TabIndex = 3
        '
        'DestinationModelLabel
        '
        Me.DestinationModelLabel.AutoSize = True
        CustomFormatter7.FormatPattern = ""
        Me.DestinationModelLabel.CustomFormatter = CustomFormatter7
        Me.DestinationModelLabel.Location = New System.Drawing.Point(8, 54)
        Me.DestinationModelLabel.Name = "DestinationModelLabel"
        Me.DestinationModelLabel.Size = New System.Drawing.Size(35, 12)
        Me.DestinationModelLabel.TabIndex = 2
        Me.DestinationModelLabel.Text = "model"
        Me.DestinationModelLabel.Value = "model"
        '
        'DestinationSystemComboBox
        '
        Me.DestinationSystemComboBox.DropDownHeight = 144
        Me.DestinationSystemComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DestinationSystemComboBox.FormattingEnabled = True
        Me.DestinationSystemComboBox.IntegralHeight = False
        Me.DestinationSystemComboBox.ItemHeight = 12
        Me.DestinationSystemComboBox.Location = New System.Drawing.Point(142, 20)
        Me.DestinationSystemComboBox.Name = "DestinationSystemComboBox"
        Me.DestinationSystemComboBox.Size = New System.Drawing.Size(240, 20)
        Me.DestinationSystemComboBox.TabIndex = 1
        '
        'DestinationFilePathLabel
        '
        Me.DestinationFilePathLabel.AutoSize = True
        CustomFormatter8.FormatPattern = ""
        Me.DestinationFilePathLabel.CustomFormatter = CustomFormatter8
        Me.DestinationFilePathLabel.Location = New System.Drawing.Point(8, 84)
        Me.DestinationFilePathLabel.Name = "DestinationFilePathLabel"
        Me.DestinationFilePathLabel.Size = New System.Drawing.Size(47, 12)
        Me.DestinationFilePathLabel.TabIndex = 4
        Me.DestinationFilePathLabel.Text = "file path"
        Me.DestinationFilePathLabel.Value = "file path"
        '
        'ConvertActionButton
        '
        Me.ConvertActionButton.Location = New System.Drawing.Point(455, 273)
        Me.ConvertActionButton.Name = "ConvertActionButton"
        Me.ConvertActionButton.Size = New System.Drawing.Size(85, 23)
        Me.ConvertActionButton.TabIndex = 8
        Me.ConvertActionButton.Text = "convert"
        Me.ConvertActionButton.UseVisualStyleBackColor = True
        '
        'CancelActionButton
        '
        Me.CancelActionButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelActionButton.Location = New System.Drawing.Point(551, 273)
        Me.CancelActionButton.Name = "CancelActionButton"
        Me.CancelActionButton.Size = New System.Drawing.Size(85, 23)
        Me.CancelActionButton.TabIndex = 8
        Me.CancelActionButton.Text = "cancel"
        Me.CancelActionButton.UseVisualStyleBackColor = True
        '
        'DataConvertDialog
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.CancelButton = Me.CancelActionButton
        Me.ClientSize = New System.Drawing.Size(658, 342)
        Me.Controls.Add(Me.CancelActionButton)
        Me.Controls.Add(Me.ConvertActionButton)
        Me.Controls.Add(Me.DestinationGroupBox)
        Me.Controls.Add(Me.SourceGroupBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DataConvertDialog"
        Me.Padding = New System.Windows.Forms.Padding(8)
        Me.SavePosition = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DataConvertDialog"
        Me.Controls.SetChildIndex(Me.SourceGroupBox, 0)
        Me.Controls.SetChildIndex(Me.DestinationGroupBox, 0)
        Me.Controls.SetChildIndex(Me.ConvertActionButton, 0)
        Me.Controls.SetChildIndex(Me.CancelActionButton, 0)
        Me.SourceGroupBox.ResumeLayout(False)
        Me.SourceGroupBox.PerformLayout()
        Me.DestinationGroupBox.ResumeLayout(False)
        Me.DestinationGroupBox.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SourceSystemLabel As PSC.Framework.UI.Forms.Control.BasicLabel
    Friend WithEvents SourceSystemComboBox As PSC.Framework.UI.Forms.Control.BasicComboBox
    Friend WithEvents SourceFilePathLabel As PSC.Framework.UI.Forms.Control.BasicLabel
    Friend WithEvents SourceModelLabel As PSC.Framework.UI.Forms.Control.BasicLabel
    Friend WithEvents SourceModelComboBox As PSC.Framework.UI.Forms.Control.BasicComboBox
    Friend WithEvents SourceGroupBox As PSC.Framework.UI.Forms.Control.BasicGroupBox
    Friend WithEvents SourceBrowseButton As PSC.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents SourceFilePathTextBox As PSC.Framework.UI.Forms.Control.BasicTextBox
    Friend WithEvents DestinationGroupBox As PSC.Framework.UI.Forms.Control.BasicGroupBox
    Friend WithEvents DestinationBrowseButton As PSC.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents DestinationFilePathTextBox As PSC.Framework.UI.Forms.Control.BasicTextBox
    Friend WithEvents DestinationSystemLabel As PSC.Framework.UI.Forms.Control.BasicLabel
    Friend WithEvents DestinationModelComboBox As PSC.Framework.UI.Forms.Control.BasicComboBox
    Friend WithEvents DestinationModelLabel As PSC.Framework.UI.Forms.Control.BasicLabel
    Friend WithEvents DestinationSystemComboBox As PSC.Framework.UI.Forms.Control.BasicComboBox
    Friend WithEvents DestinationFilePathLabel As PSC.Framework.UI.Forms.Control.BasicLabel
    Friend WithEvents ConvertActionButton As PSC.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents CancelActionButton As PSC.Framework.UI.Forms.Control.BasicButton
End Class
