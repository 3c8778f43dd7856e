Namespace LockScreenChanger
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents OtherSettingsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents OrderComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents OrderLabel As System.Windows.Forms.Label
    Friend WithEvents PreventDuplicatesCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents BingImageGroup As System.Windows.Forms.GroupBox
    Friend WithEvents AddBingImageCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonPanel As System.Windows.Forms.Panel
    Friend WithEvents CancelBtn As DevComponents.DotNetBar.ButtonX
    Friend WithEvents OkBtn As DevComponents.DotNetBar.ButtonX

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.OtherSettingsGroup = New System.Windows.Forms.GroupBox
        Me.PreventDuplicatesCheckBox = New System.Windows.Forms.CheckBox
        Me.OrderComboBox = New System.Windows.Forms.ComboBox
        Me.OrderLabel = New System.Windows.Forms.Label
        Me.BingImageGroup = New System.Windows.Forms.GroupBox
        Me.AddBingImageCheckBox = New System.Windows.Forms.CheckBox
        Me.ButtonPanel = New System.Windows.Forms.Panel
        Me.CancelBtn = New DevComponents.DotNetBar.ButtonX
        Me.OkBtn = New DevComponents.DotNetBar.ButtonX
        Me.OtherSettingsGroup.SuspendLayout()
        Me.BingImageGroup.SuspendLayout()
        Me.ButtonPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'OtherSettingsGroup
        '
        Me.OtherSettingsGroup.BackColor = System.Drawing.SystemColors.Window
        Me.OtherSettingsGroup.Controls.Add(Me.PreventDuplicatesCheckBox)
        Me.OtherSettingsGroup.Controls.Add(Me.OrderComboBox)
        Me.OtherSettingsGroup.Controls.Add(Me.OrderLabel)
        Me.OtherSettingsGroup.Location = New System.Drawing.Point(12, 12)
        Me.OtherSettingsGroup.Name = "OtherSettingsGroup"
        Me.OtherSettingsGroup.Size = New System.Drawing.Size(428, 114)
        Me.OtherSettingsGroup.TabIndex = 0
        Me.OtherSettingsGroup.TabStop = False
        Me.OtherSettingsGroup.Text = "Other Settings"
        '
        'PreventDuplicatesCheckBox
        '
        Me.PreventDuplicatesCheckBox.AutoSize = True
        Me.PreventDuplicatesCheckBox.Location = New System.Drawing.Point(26, 80)
        Me.PreventDuplicatesCheckBox.Name = "PreventDuplicatesCheckBox"
        Me.PreventDuplicatesCheckBox.Size = New System.Drawing.Size(187, 21)
        Me.PreventDuplicatesCheckBox.TabIndex = 2
        Me.PreventDuplicatesCheckBox.Text = "Prevent duplicate downloads"
        Me.PreventDuplicatesCheckBox.UseVisualStyleBackColor = True
        '
        'OrderComboBox
        '
        Me.OrderComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.OrderComboBox.Items.AddRange(New Object() {"Order", "Random"})
        Me.OrderComboBox.Location = New System.Drawing.Point(119, 35)
        Me.OrderComboBox.Name = "OrderComboBox"
        Me.OrderComboBox.Size = New System.Drawing.Size(159, 25)
        Me.OrderComboBox.TabIndex = 1
        '
        'OrderLabel
        '
        Me.OrderLabel.AutoSize = True
        Me.OrderLabel.Location = New System.Drawing.Point(24, 38)
        Me.OrderLabel.Name = "OrderLabel"
        Me.OrderLabel.Size = New System.Drawing.Size(91, 17)
        Me.OrderLabel.TabIndex = 0
        Me.OrderLabel.Text = "Cycle wallpaper"
        '
        'BingImageGroup
        '
        Me.BingImageGroup.BackColor = System.Drawing.SystemColors.Window
        Me.BingImageGroup.Controls.Add(Me.AddBingImageCheckBox)
        Me.BingImageGroup.Location = New System.Drawing.Point(12, 139)
        Me.BingImageGroup.Name = "BingImageGroup"
        Me.BingImageGroup.Size = New System.Drawing.Size(428, 103)
        Me.BingImageGroup.TabIndex = 1
        Me.BingImageGroup.TabStop = False
        Me.BingImageGroup.Text = "Bing Settings"
        '
        'AddBingImageCheckBox
        '
        Me.AddBingImageCheckBox.AutoSize = True
        Me.AddBingImageCheckBox.Location = New System.Drawing.Point(25, 39)
        Me.AddBingImageCheckBox.Name = "AddBingImageCheckBox"
        Me.AddBingImageCheckBox.Size = New System.Drawing.Size(365, 21)
        Me.AddBingImageCheckBox.TabIndex = 0
        Me.AddBingImageCheckBox.Text = "Add the latest Bing wallpaper image to the list (if available)"
        Me.AddBingImageCheckBox.UseVisualStyleBackColor = True
        '
        'ButtonPanel
        '
        Me.ButtonPanel.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonPanel.Controls.Add(Me.CancelBtn)
        Me.ButtonPanel.Controls.Add(Me.OkBtn)
        Me.ButtonPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ButtonPanel.Location = New System.Drawing.Point(0, 254)
        Me.ButtonPanel.Name = "ButtonPanel"
        Me.ButtonPanel.Size = New System.Drawing.Size(452, 43)
        Me.ButtonPanel.TabIndex = 2
        '
        'CancelBtn
        '
        Me.CancelBtn.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.CancelBtn.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelBtn.Location = New System.Drawing.Point(357, 7)
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.Size = New System.Drawing.Size(86, 29)
        Me.CancelBtn.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.CancelBtn.TabIndex = 1
        Me.CancelBtn.Text = "Cancel"
        '
        'OkBtn
        '
        Me.OkBtn.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.OkBtn.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.OkBtn.Location = New System.Drawing.Point(265, 7)
        Me.OkBtn.Name = "OkBtn"
        Me.OkBtn.Size = New System.Drawing.Size(86, 29)
        Me.OkBtn.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.OkBtn.TabIndex = 0
        Me.OkBtn.Text = "OK"
        '
        'frmOptions
        '
        Me.AcceptButton = Me.OkBtn
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.CancelButton = Me.CancelBtn
        Me.ClientSize = New System.Drawing.Size(452, 297)
        Me.Controls.Add(Me.ButtonPanel)
        Me.Controls.Add(Me.BingImageGroup)
        Me.Controls.Add(Me.OtherSettingsGroup)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Options"
        Me.OtherSettingsGroup.ResumeLayout(False)
        Me.OtherSettingsGroup.PerformLayout()
        Me.BingImageGroup.ResumeLayout(False)
        Me.BingImageGroup.PerformLayout()
        Me.ButtonPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
