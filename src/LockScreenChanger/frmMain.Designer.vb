Imports W8MPCL
Imports Manina.Windows.Forms
Imports System.ComponentModel
Namespace LockScreenChanger
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.BarStatus = New DevComponents.DotNetBar.Bar()
        Me.LabelTotalFiles = New DevComponents.DotNetBar.LabelItem()
        Me.LabelSelectedFile = New DevComponents.DotNetBar.LabelItem()
        Me.FileOpenDialog = New System.Windows.Forms.OpenFileDialog()
        Me.FolderSelectDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.PreviewMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeparatorAfterPreview = New System.Windows.Forms.ToolStripSeparator()
        Me.SetAsLockScreenMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeparatorAfterSetAsLockScreen = New System.Windows.Forms.ToolStripSeparator()
        Me.RemoveMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeparatorAfterRemove = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteFileMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RightClickMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.HoverTooltip = New DevComponents.DotNetBar.SuperTooltip()
        Me.MainToolbar = New DevComponents.DotNetBar.Bar()
        Me.AutoChangeButton = New DevComponents.DotNetBar.ButtonItem()
        Me.StopButton = New DevComponents.DotNetBar.ButtonItem()
        Me.AsLockScreenButton = New DevComponents.DotNetBar.ButtonItem()
        Me.AddButton = New DevComponents.DotNetBar.ButtonItem()
        Me.AddFilesButton = New DevComponents.DotNetBar.ButtonItem()
        Me.AddFolderButton = New DevComponents.DotNetBar.ButtonItem()
        Me.AddBingImagesButton = New DevComponents.DotNetBar.ButtonItem()
        Me.RemoveButton = New DevComponents.DotNetBar.ButtonItem()
        Me.DeleteSelectedImageButton = New DevComponents.DotNetBar.ButtonItem()
        Me.DeleteSelectedFilesButton = New DevComponents.DotNetBar.ButtonItem()
        Me.PreviewButton = New DevComponents.DotNetBar.ButtonItem()
        Me.LockSystemButton = New DevComponents.DotNetBar.ButtonItem()
        Me.OptionsButton = New DevComponents.DotNetBar.ButtonItem()
        Me.ExitButton = New DevComponents.DotNetBar.ButtonItem()
        Me.OtherBar = New DevComponents.DotNetBar.Bar()
        Me.RendererComboBox = New System.Windows.Forms.ComboBox()
        Me.ThumbnailSizeComboBox = New System.Windows.Forms.ComboBox()
        Me.ViewComboBox = New System.Windows.Forms.ComboBox()
        Me.CurrentLockScreenLabel = New DevComponents.DotNetBar.LabelItem()
        Me.RendererContainerItem = New DevComponents.DotNetBar.ControlContainerItem()
        Me.ThumbnailSizeContainerItem = New DevComponents.DotNetBar.ControlContainerItem()
        Me.ViewContainerItem = New DevComponents.DotNetBar.ControlContainerItem()
        Me.ImageBrowser = New Manina.Windows.Forms.ImageListView()
        CType(Me.BarStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RightClickMenu.SuspendLayout()
        CType(Me.MainToolbar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OtherBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OtherBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'BarStatus
        '
        Me.BarStatus.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarStatus.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.BarStatus.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelTotalFiles, Me.LabelSelectedFile})
        Me.BarStatus.Location = New System.Drawing.Point(0, 549)
        Me.BarStatus.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BarStatus.Name = "BarStatus"
        Me.BarStatus.Size = New System.Drawing.Size(846, 22)
        Me.BarStatus.Stretch = True
        Me.BarStatus.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.BarStatus.TabIndex = 10
        Me.BarStatus.TabStop = False
        Me.BarStatus.Text = "Bar1"
        '
        'LabelTotalFiles
        '
        Me.LabelTotalFiles.Name = "liStatusTotalFiles"
        '
        'LabelSelectedFile
        '
        Me.LabelSelectedFile.BeginGroup = True
        Me.LabelSelectedFile.Name = "liStatusSelectedFile"
        Me.LabelSelectedFile.Stretch = True
        '
        'PreviewMenuItem
        '
        Me.PreviewMenuItem.Name = "mnuPreview"
        Me.PreviewMenuItem.Size = New System.Drawing.Size(229, 22)
        Me.PreviewMenuItem.Text = "Preview"
        '
        'SeparatorAfterPreview
        '
        Me.SeparatorAfterPreview.Name = "ToolStripSeparator2"
        Me.SeparatorAfterPreview.Size = New System.Drawing.Size(226, 6)
        '
        'SetAsLockScreenMenuItem
        '
        Me.SetAsLockScreenMenuItem.Name = "mnuSetAsLockScreen"
        Me.SetAsLockScreenMenuItem.Size = New System.Drawing.Size(229, 22)
        Me.SetAsLockScreenMenuItem.Text = "Use as a lock screen"
        '
        'SeparatorAfterSetAsLockScreen
        '
        Me.SeparatorAfterSetAsLockScreen.Name = "ToolStripSeparator10"
        Me.SeparatorAfterSetAsLockScreen.Size = New System.Drawing.Size(226, 6)
        '
        'RemoveMenuItem
        '
        Me.RemoveMenuItem.Name = "mnuRemove"
        Me.RemoveMenuItem.Size = New System.Drawing.Size(229, 22)
        Me.RemoveMenuItem.Text = "Remove"
        '
        'SeparatorAfterRemove
        '
        Me.SeparatorAfterRemove.Name = "ToolStripSeparator8"
        Me.SeparatorAfterRemove.Size = New System.Drawing.Size(226, 6)
        '
        'DeleteFileMenuItem
        '
        Me.DeleteFileMenuItem.Name = "mnuDeleteFile"
        Me.DeleteFileMenuItem.Size = New System.Drawing.Size(229, 22)
        Me.DeleteFileMenuItem.Text = "Delete photo"
        '
        'RightClickMenu
        '
        Me.RightClickMenu.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.RightClickMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PreviewMenuItem, Me.SeparatorAfterPreview, Me.SetAsLockScreenMenuItem, Me.SeparatorAfterSetAsLockScreen, Me.RemoveMenuItem, Me.SeparatorAfterRemove, Me.DeleteFileMenuItem})
        Me.RightClickMenu.Name = "CMSRightClick"
        Me.RightClickMenu.Size = New System.Drawing.Size(230, 110)
        '
        'HoverTooltip
        '
        Me.HoverTooltip.HoverDelayMultiplier = 0
        Me.HoverTooltip.TooltipDuration = 30
        '
        'MainToolbar
        '
        Me.MainToolbar.Dock = System.Windows.Forms.DockStyle.Top
        Me.MainToolbar.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.MainToolbar.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.AutoChangeButton, Me.StopButton, Me.AsLockScreenButton, Me.AddButton, Me.RemoveButton, Me.PreviewButton, Me.LockSystemButton, Me.OptionsButton, Me.ExitButton})
        Me.MainToolbar.Location = New System.Drawing.Point(0, 0)
        Me.MainToolbar.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MainToolbar.Name = "Bar1"
        Me.MainToolbar.Size = New System.Drawing.Size(846, 33)
        Me.MainToolbar.Stretch = True
        Me.MainToolbar.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.MainToolbar.TabIndex = 8
        Me.MainToolbar.TabStop = False
        Me.MainToolbar.Text = "Bar1"
        '
        'AutoChangeButton
        '
        Me.AutoChangeButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.AutoChangeButton.Image = CType(resources.GetObject("btiAutoChange.Image"), System.Drawing.Image)
        Me.AutoChangeButton.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.AutoChangeButton.Name = "btiAutoChange"
        Me.AutoChangeButton.Text = "Automatically change"
        Me.AutoChangeButton.Tooltip = "Start automatically changing your lock screen"
        '
        'StopButton
        '
        Me.StopButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.StopButton.Image = CType(resources.GetObject("btiStop.Image"), System.Drawing.Image)
        Me.StopButton.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.StopButton.Name = "btiStop"
        Me.StopButton.Text = "Stop"
        Me.StopButton.Tooltip = "Stop changing your lock screen image"
        '
        'AsLockScreenButton
        '
        Me.AsLockScreenButton.BeginGroup = True
        Me.AsLockScreenButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.AsLockScreenButton.Image = CType(resources.GetObject("btiAsLockScreen.Image"), System.Drawing.Image)
        Me.AsLockScreenButton.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.AsLockScreenButton.Name = "btiAsLockScreen"
        Me.AsLockScreenButton.Text = "Set"
        Me.AsLockScreenButton.Tooltip = "Set as a lock screen"
        '
        'AddButton
        '
        Me.AddButton.AutoExpandOnClick = True
        Me.AddButton.BeginGroup = True
        Me.AddButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.AddButton.Image = CType(resources.GetObject("BIAdd.Image"), System.Drawing.Image)
        Me.AddButton.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.AddButton.Name = "BIAdd"
        Me.AddButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.AddFilesButton, Me.AddFolderButton, Me.AddBingImagesButton})
        Me.AddButton.Text = "Add images"
        Me.AddButton.Tooltip = "Choose you image"
        '
        'AddFilesButton
        '
        Me.AddFilesButton.Name = "btiAddFiles"
        Me.AddFilesButton.Text = "Add file(s)"
        Me.AddFilesButton.Tooltip = "Browse and add file(s)"
        '
        'AddFolderButton
        '
        Me.AddFolderButton.Name = "btiAddFolder"
        Me.AddFolderButton.Text = "Add folder"
        Me.AddFolderButton.Tooltip = "Browse and add folder"
        '
        'AddBingImagesButton
        '
        Me.AddBingImagesButton.BeginGroup = True
        Me.AddBingImagesButton.Name = "btiAddBingImages"
        Me.AddBingImagesButton.Text = "Add Microsoft Bing images"
        Me.AddBingImagesButton.Tooltip = "Add images from" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Microsoft Bing Wallpaper"
        '
        'RemoveButton
        '
        Me.RemoveButton.AutoExpandOnClick = True
        Me.RemoveButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.RemoveButton.Image = CType(resources.GetObject("btiRemove.Image"), System.Drawing.Image)
        Me.RemoveButton.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.RemoveButton.Name = "btiRemove"
        Me.RemoveButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.DeleteSelectedImageButton, Me.DeleteSelectedFilesButton})
        Me.RemoveButton.Text = "Delete"
        Me.RemoveButton.Tooltip = "Delete files"
        '
        'DeleteSelectedImageButton
        '
        Me.DeleteSelectedImageButton.Name = "btiDeleteSelectedImage"
        Me.DeleteSelectedImageButton.Text = "Delete photo from list view"
        Me.DeleteSelectedImageButton.Tooltip = "Delete the photo from list. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "This will not delete the original" & _
    "."
        '
        'DeleteSelectedFilesButton
        '
        Me.DeleteSelectedFilesButton.Name = "btiDeleteSelectedFiles"
        Me.DeleteSelectedFilesButton.Text = "Delete photo"
        Me.DeleteSelectedFilesButton.Tooltip = "Warning: This will delete the original file!"
        '
        'PreviewButton
        '
        Me.PreviewButton.BeginGroup = True
        Me.PreviewButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.PreviewButton.Image = CType(resources.GetObject("btiPreview.Image"), System.Drawing.Image)
        Me.PreviewButton.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.PreviewButton.Name = "btiPreview"
        Me.PreviewButton.Text = "Preview"
        Me.PreviewButton.Tooltip = "Preview your lock screen image"
        '
        'LockSystemButton
        '
        Me.LockSystemButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.LockSystemButton.Image = CType(resources.GetObject("btiEffect.Image"), System.Drawing.Image)
        Me.LockSystemButton.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.LockSystemButton.Name = "btiEffect"
        Me.LockSystemButton.Text = "Lock PC now"
        Me.LockSystemButton.Tooltip = "Preview and lock your PC now"
        '
        'OptionsButton
        '
        Me.OptionsButton.BeginGroup = True
        Me.OptionsButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.OptionsButton.Image = CType(resources.GetObject("btiOptions.Image"), System.Drawing.Image)
        Me.OptionsButton.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.OptionsButton.Name = "btiOptions"
        Me.OptionsButton.Text = "Option"
        Me.OptionsButton.Tooltip = "Click here to configure options"
        '
        'ExitButton
        '
        Me.ExitButton.BeginGroup = True
        Me.ExitButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ExitButton.Image = CType(resources.GetObject("btiExit.Image"), System.Drawing.Image)
        Me.ExitButton.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ExitButton.Name = "btiExit"
        Me.ExitButton.Text = "Exit"
        Me.ExitButton.Tooltip = "Click here to exit Lock Screen Changer"
        '
        'OtherBar
        '
        Me.OtherBar.BarType = DevComponents.DotNetBar.eBarType.DockWindow
        Me.OtherBar.Controls.Add(Me.RendererComboBox)
        Me.OtherBar.Controls.Add(Me.ThumbnailSizeComboBox)
        Me.OtherBar.Controls.Add(Me.ViewComboBox)
        Me.OtherBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.OtherBar.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.OtherBar.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.CurrentLockScreenLabel, Me.RendererContainerItem, Me.ThumbnailSizeContainerItem, Me.ViewContainerItem})
        Me.OtherBar.Location = New System.Drawing.Point(0, 33)
        Me.OtherBar.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.OtherBar.Name = "BarOther"
        Me.OtherBar.Size = New System.Drawing.Size(846, 30)
        Me.OtherBar.Stretch = True
        Me.OtherBar.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.OtherBar.TabIndex = 12
        Me.OtherBar.TabStop = False
        '
        'RendererComboBox
        '
        Me.RendererComboBox.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.RendererComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RendererComboBox.FormattingEnabled = True
        Me.RendererComboBox.Location = New System.Drawing.Point(475, 2)
        Me.RendererComboBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RendererComboBox.Name = "cboRenderer"
        Me.RendererComboBox.Size = New System.Drawing.Size(160, 25)
        Me.RendererComboBox.TabIndex = 0
        '
        'ThumbnailSizeComboBox
        '
        Me.ThumbnailSizeComboBox.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.ThumbnailSizeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ThumbnailSizeComboBox.FormattingEnabled = True
        Me.ThumbnailSizeComboBox.Location = New System.Drawing.Point(639, 2)
        Me.ThumbnailSizeComboBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ThumbnailSizeComboBox.Name = "cboThumbnailSize"
        Me.ThumbnailSizeComboBox.Size = New System.Drawing.Size(100, 25)
        Me.ThumbnailSizeComboBox.TabIndex = 1
        '
        'ViewComboBox
        '
        Me.ViewComboBox.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.ViewComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ViewComboBox.FormattingEnabled = True
        Me.ViewComboBox.Location = New System.Drawing.Point(743, 2)
        Me.ViewComboBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ViewComboBox.Name = "cboView"
        Me.ViewComboBox.Size = New System.Drawing.Size(100, 25)
        Me.ViewComboBox.TabIndex = 2
        '
        'CurrentLockScreenLabel
        '
        Me.CurrentLockScreenLabel.Image = CType(resources.GetObject("lbiCurrentLockScreen.Image"), System.Drawing.Image)
        Me.CurrentLockScreenLabel.Name = "lbiCurrentLockScreen"
        Me.CurrentLockScreenLabel.Text = "Current lock screen: "
        '
        'RendererContainerItem
        '
        Me.RendererContainerItem.AllowItemResize = False
        Me.RendererContainerItem.Control = Me.RendererComboBox
        Me.RendererContainerItem.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.RendererContainerItem.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.RendererContainerItem.Name = "ControlContainerItem1"
        '
        'ThumbnailSizeContainerItem
        '
        Me.ThumbnailSizeContainerItem.AllowItemResize = False
        Me.ThumbnailSizeContainerItem.Control = Me.ThumbnailSizeComboBox
        Me.ThumbnailSizeContainerItem.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ThumbnailSizeContainerItem.Name = "ControlContainerItem2"
        '
        'ViewContainerItem
        '
        Me.ViewContainerItem.AllowItemResize = False
        Me.ViewContainerItem.Control = Me.ViewComboBox
        Me.ViewContainerItem.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ViewContainerItem.Name = "ControlContainerItem3"
        '
        'ImageBrowser
        '
        Me.ImageBrowser.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ImageBrowser.ContextMenuStrip = Me.RightClickMenu
        Me.ImageBrowser.DefaultImage = CType(resources.GetObject("ImageListView1.DefaultImage"), System.Drawing.Image)
        Me.ImageBrowser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ImageBrowser.ErrorImage = CType(resources.GetObject("ImageListView1.ErrorImage"), System.Drawing.Image)
        Me.ImageBrowser.HeaderFont = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ImageBrowser.Location = New System.Drawing.Point(0, 63)
        Me.ImageBrowser.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ImageBrowser.Name = "ImageListView1"
        Me.ImageBrowser.Size = New System.Drawing.Size(846, 486)
        Me.ImageBrowser.TabIndex = 0
        Me.ImageBrowser.Text = ""
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(846, 571)
        Me.Controls.Add(Me.ImageBrowser)
        Me.Controls.Add(Me.OtherBar)
        Me.Controls.Add(Me.BarStatus)
        Me.Controls.Add(Me.MainToolbar)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.BarStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RightClickMenu.ResumeLayout(False)
        CType(Me.MainToolbar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OtherBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OtherBar.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BarStatus As DevComponents.DotNetBar.Bar
    Friend WithEvents LabelTotalFiles As DevComponents.DotNetBar.LabelItem
    Friend WithEvents LabelSelectedFile As DevComponents.DotNetBar.LabelItem
    Friend WithEvents FileOpenDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FolderSelectDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents PreviewMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeparatorAfterPreview As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SetAsLockScreenMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeparatorAfterSetAsLockScreen As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RemoveMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeparatorAfterRemove As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DeleteFileMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RightClickMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents HoverTooltip As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents MainToolbar As DevComponents.DotNetBar.Bar
    Friend WithEvents AutoChangeButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents StopButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents AsLockScreenButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents AddButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents AddFilesButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents AddFolderButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents AddBingImagesButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RemoveButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents DeleteSelectedImageButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents DeleteSelectedFilesButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents PreviewButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LockSystemButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ExitButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents OptionsButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents OtherBar As DevComponents.DotNetBar.Bar
    Friend WithEvents RendererComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ThumbnailSizeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ViewComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents CurrentLockScreenLabel As DevComponents.DotNetBar.LabelItem
    Friend WithEvents RendererContainerItem As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ThumbnailSizeContainerItem As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ViewContainerItem As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ImageBrowser As Manina.Windows.Forms.ImageListView
End Class
End Namespace
