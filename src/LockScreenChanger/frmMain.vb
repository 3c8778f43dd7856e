' Main window for managing a list of lock-screen images. At startup it reads view preferences and
' the saved photo list from the settings object and shows the current lock-screen image in a
' tooltip. The user can then add files, folders or Bing cache images, and can remove entries or
' delete the files themselves. Each add or remove rewrites the saved list through SaveFileList and
' then calls UpdateControlStates, which works out button states from the item count, the selection
' and whether a scheduled task exists. View, thumbnail-size and renderer choices are applied to
' the ImageListView and written back only while _persistSettings is True. Option Compare Text
' makes every string comparison in the file case-insensitive.
Option Compare Text
Imports W8MPCL
Imports System.IO
Imports Manina.Windows.Forms

Namespace LockScreenChanger
Partial Public Class frmMain
    ''' <summary>
    ''' Settings store indexed by XML node names through its default property; lPhotoList holds the
    ''' saved list of image paths.
    ''' </summary>
    Private _settings As New Core.LockScreenHelper.ImageSetter
    ''' <summary>
    ''' Index of the first selected item; it is reset to 0 whenever it points past the last item.
    ''' </summary>
    Private _lastSelectedIndex As Integer = 0
    ''' <summary>
    ''' Set only by LoadFileList in count mode, to the path of the existing file at the requested
    ''' position.
    ''' </summary>
    Private _selectedFilePath As String
    ''' <summary>
    ''' Number of listed files that exist on disk, set only by LoadFileList in count mode.
    ''' </summary>
    Private _fileCount As Integer
    Private _addBingImages As Boolean
    Private _sortOrder As String
    ''' <summary>
    ''' Gate for writing the view, size and renderer choices back to settings; it defaults to False.
    ''' </summary>
    Private _persistSettings As Boolean
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' Runs the startup steps in order: toolbar sizing, then the combos (which also reselect saved
    ''' choices), then the settings restore and list load. An exception skips the remaining steps
    ''' silently.
    ''' </summary>
    Private Async Sub OnFormLoad(sender As Object, e As EventArgs)
        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            W8MPCL.DPI.SetBarHeight(MainToolbar, True)
            PopulateViewOptions()
            RestoreSettings(False)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Applies toolbar sizing again with the second argument False, unlike the True used at load.
    ''' </summary>
    Private Sub FixBarHeight()
        W8MPCL.DPI.SetBarHeight(MainToolbar, False)

    End Sub
    Private Sub PopulateViewOptions()
        With ImageBrowser
            .SetColumnHeader(ColumnType.Name, Import.STR_ColumnName, 150, 0, True)
            .SetColumnHeader(ColumnType.FilePath, Import.STR_ColumnPath, 350, 1, True)
            .SetColumnHeader(ColumnType.FileName, Import.STR_ColumnFileName, 100, 2, True)
            .SetColumnHeader(ColumnType.FileType, Import.STR_ColumnFileType, 150, 3)
        End With

        Try
            ' OnThumbnailSizeChanged later converts the selected value with CInt, so each entry
            ' must parse as a number.
            Dim collectionSize As New ArrayList

            collectionSize.Add(Import.STR_ThumbnailSize32)

            collectionSize.Add(Import.STR_ThumbnailSize48)

            collectionSize.Add(Import.STR_ThumbnailSize64)

            collectionSize.Add(Import.STR_ThumbnailSize96)

            collectionSize.Add(Import.STR_ThumbnailSize128)

            collectionSize.Add(Import.STR_ThumbnailSize256)

            W8MPCL.ComboBoxSetting.AddDataToComboBox(ThumbnailSizeComboBox, collectionSize)

            'Select last used thumbnail size
            Dim tmpComboBoxSize As String = _settings(Core.Folder.Setting.XMLNodeNAme.MainForm.ThumbnailSize)

            ' The 128 entry is passed as the fallback for when the saved size matches nothing.
            W8MPCL.ComboBoxSetting.MatchComboBoxValueMemberOrDisplayMember(ThumbnailSizeComboBox, True, False, tmpComboBoxSize, Import.STR_ThumbnailSize128)

        Catch ex As Exception
        End Try

        Try
            Dim collectionView As New ArrayList

            collectionView.Add(Import.STR_ThumbnailsView)

            collectionView.Add(Import.STR_DetailsView)

            collectionView.Add(Import.STR_GalleryView)

            collectionView.Add(Import.STR_PaneView)

            'Add data to combobox
            W8MPCL.ComboBoxSetting.AddDataToComboBox(ViewComboBox, collectionView)

            'selection of current selected item
            Dim tmpComboBoxView As String = _settings(Core.Folder.Setting.XMLNodeNAme.MainForm.View)

            W8MPCL.ComboBoxSetting.MatchComboBoxValueMemberOrDisplayMember(ViewComboBox, True, False, tmpComboBoxView, Import.STR_ThumbnailsView)

        Catch ex As Exception

        End Try

        Try
            'Get assembly of Manina.Windows.Forms.ImageListView
            Dim rendererAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetAssembly(GetType(Manina.Windows.Forms.ImageListView))
            ' Only types whose direct base type is ImageListViewRenderer are listed; a renderer
            ' that derives from another renderer is not.
            For Each _Type As System.Type In rendererAssembly.GetTypes
                If _Type.BaseType Is GetType(Manina.Windows.Forms.ImageListView.ImageListViewRenderer) Then
                    Dim tmpItem As New RendererInfo(_Type)
                    With tmpItem
                        ' Compared case-insensitively because of Option Compare Text; this one
                        ' renderer is kept out of the list.
                        If .ToString = "FileListRenderer" Then
                            Continue For
                        End If
                        RendererComboBox.Items.Add(tmpItem)
                    End With
                End If
            Next
        Catch ex As Exception

        End Try
        Dim blnItemSelected As Boolean = False
        Try
            ' The saved value is a renderer type name, as RendererInfo.ToString returns it.
            Dim currentItemText As String = _settings(Core.Folder.Setting.XMLNodeNAme.MainForm.Renderer)
            For Each item As RendererInfo In RendererComboBox.Items
                With item
                    If .ToString = currentItemText Then
                        RendererComboBox.Text = currentItemText
                        blnItemSelected = True
                    End If
                End With
            Next
        Catch ex As Exception

        End Try
        ' When nothing matched, or reading the setting failed, the combo text falls back to this
        ' literal.
        If blnItemSelected = False Then
            RendererComboBox.Text = "Details Renderer"
        End If
    End Sub
    ''' <summary>
    ''' Reads three settings into fields, each in its own Try, so a failed read leaves that field at
    ''' its previous value. With False it then fills the browser; on reload it only resolves the
    ''' path and the file count for _lastSelectedIndex.
    ''' </summary>
    Private Sub RestoreSettings(ByVal blnReloadSetting As Boolean)
        Try
            _lastSelectedIndex = _settings(Core.Folder.Setting.XMLNodeNAme.MainForm.CurrentImage)
        Catch ex As Exception
        End Try
        Try
            _sortOrder = _settings(Core.Folder.Setting.XMLNodeNAme.MainForm.SortOrder)
            ' An empty saved value falls back to the name of the Order member of EnumSort.
            If _sortOrder = "" Then
                _sortOrder = Core.LockScreenHelper.ImageSetter.EnumSort.Order.ToString
            End If
        Catch ex As Exception

        End Try
        Try
            _addBingImages = _settings(Core.Folder.Setting.XMLNodeNAme.MainForm.AddBingImages)

        Catch ex As Exception

        End Try
        If blnReloadSetting = False Then
            LoadFileList(blnReloadSetting)
            Call UpdatePreviewTooltip()
            ' Clamps after loading: with 3 items, a saved index of 5 becomes 0.
            If Me.ImageBrowser.Items.Count = 0 OrElse _lastSelectedIndex > Me.ImageBrowser.Items.Count - 1 Then ' If photo showed is not available, reset current image to 0
                _lastSelectedIndex = 0
            End If
        Else
            LoadFileList(blnReloadSetting, _lastSelectedIndex)
        End If

    End Sub
    ''' <summary>
    ''' Works in two modes. With blnOnlyAddFile False it adds each saved path that exists on disk to
    ''' the browser. With True it adds nothing; it walks the existing files, takes the one at
    ''' position intOnlyAddIndex and counts them. Missing files are skipped in both modes, so
    ''' positions count existing files only: for the list {a missing, b, c} and index 1, it sets
    ''' _selectedFilePath to c and _fileCount to 2. An index past the count leaves _selectedFilePath
    ''' unchanged.
    ''' </summary>
    Private Sub LoadFileList(ByVal blnOnlyAddFile As Boolean, Optional ByVal intOnlyAddIndex As Integer = 0)
        Try

            ' Reads the saved list through the property with False as its argument.
            Dim arrPhotoList As ArrayList = _settings.lPhotoList(False)
            Dim tmpCurrentItem As Integer = 0
            For intIndex = 0 To arrPhotoList.Count - 1
                If IO.File.Exists(arrPhotoList(intIndex).ToString) = True Then
                    If blnOnlyAddFile = False Then
                        Me.ImageBrowser.Items.Add(arrPhotoList(intIndex).ToString)
                    Else
                        If tmpCurrentItem = intOnlyAddIndex Then
                            Me._selectedFilePath = CType(arrPhotoList(intIndex), String)
                        End If
                        tmpCurrentItem += 1
                    End If
                End If
            Next
            If blnOnlyAddFile = True Then
                _fileCount = tmpCurrentItem
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' End terminates the process once Exit has closed the windows, so no code after this point
    ''' runs.
    ''' </summary>
    Private Sub OnFormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Application.Exit()
        Application.DoEvents()
        End

    End Sub

    Private Sub OnStopClick(sender As Object, e As EventArgs) Handles StopButton.Click
        Cursor = Cursors.WaitCursor

        Try
            ' The task is removed by application title; the message appears only when DeleteTask
            ' reports success.
            If W8MPCL.TaskScheduler.DeleteTask(My.Application.Info.Title) = True Then
                MessageBox.Show(Import.STR_MsgAutomaticallyStopped, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception

        End Try
        UpdateControlStates()
        Cursor = Cursors.Default
    End Sub

    Private Sub OnAddFilesClick(sender As Object, e As EventArgs) Handles AddFilesButton.Click
        Try
            ' Duplicate handling is read from settings before each add; a failed read keeps the
            ' control's current value.
            Me.ImageBrowser.AllowDuplicateFileNames = _settings(Core.Folder.Setting.XMLNodeNAme.MainForm.AllowDuplicateFiles)
        Catch ex As Exception

        End Try

        ' Starts in the Windows folder, with STR_FolderPath appended.
        FileOpenDialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Windows) & Import.STR_FolderPath

        FileOpenDialog.Filter = Import.STR_FilterBrowseFile

        FileOpenDialog.Multiselect = True

        If FileOpenDialog.ShowDialog = DialogResult.OK Then
            Cursor = Cursors.WaitCursor
            ' Adds the chosen files, then rewrites the whole saved list.
            Me.ImageBrowser.Items.AddRange(FileOpenDialog.FileNames)
            SaveFileList()
            UpdateControlStates()
            Cursor = Cursors.Default
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds every path as folder plus backslash plus the item text and replaces the saved list
    ''' as a whole, so the stored order follows the browser's current item order.
    ''' </summary>
    Private Sub SaveFileList()
        Dim allFiles As New ArrayList
        For Each _FileInfo As ImageListViewItem In Me.ImageBrowser.Items
            If (_FileInfo.FilePath & "\" & _FileInfo.Text) <> "" Then
                allFiles.Add(_FileInfo.FilePath & "\" & _FileInfo.Text)
            End If

        Next
        ' The property is written with Core.AppStartup.StartHidden as its argument.
        _settings.lPhotoList(Core.AppStartup.StartHidden) = allFiles
    End Sub
    Private Sub OnAddFolderClick(sender As Object, e As EventArgs) Handles AddFolderButton.Click

        Try
            Me.ImageBrowser.AllowDuplicateFileNames = _settings(Core.Folder.Setting.XMLNodeNAme.MainForm.AllowDuplicateFiles)
        Catch ex As Exception

        End Try

        If FolderSelectDialog.ShowDialog = DialogResult.OK Then

            AddFilesFromFolder(FolderSelectDialog.SelectedPath)
        End If
    End Sub
    Private Sub AddFilesFromFolder(ByVal strFolder As String)
        Cursor = Cursors.WaitCursor

        ' Searches subfolders too; the pattern narrows the candidates and the extension check
        ' below keeps only the listed image types.
        For Each fi As String In IO.Directory.GetFiles(strFolder, Import.STR_FilterBrowseFilePattern, IO.SearchOption.AllDirectories)
            ' Each file has its own Try, so one bad file does not stop the rest.
            Try
                ' ToLower together with Option Compare Text makes the match case-insensitive, so
                ' an upper-case extension also matches.
                Select Case IO.Path.GetExtension(fi).ToLower
                    Case Import.STR_ImageExtension1, Import.STR_ImageExtension2, Import.STR_ImageExtension3, Import.STR_ImageExtension4, Import.STR_ImageExtension5, Import.STR_ImageExtension6, Import.STR_ImageExtension7
                        'Get only image files
                        Me.ImageBrowser.Items.Add(fi)
                End Select
            Catch ex As Exception
                'Skip
            End Try
        Next
        If Me.ImageBrowser.Items.Count > 0 Then
            ' Selects the first item of the whole list, not the first of the files just added.
            Me.ImageBrowser.Items.Item(0).Selected = True
        End If
        SaveFileList()
        UpdateControlStates()
        Cursor = Cursors.Default
    End Sub


    Private Sub OnAddBingImagesClick(sender As Object, e As EventArgs) Handles AddBingImagesButton.Click
        Dim strBingFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & Import.STR_BingFolder
        ' Existence is checked on STR_BingFolder, but files are taken from the subfolders of
        ' STR_BingPackageFolder whose names match STR_formatBingFolderName.
        If Directory.Exists(strBingFolder) = False Then
            ' The message is suppressed while the app runs hidden.
            If Core.AppStartup.StartHidden = False Then
                MessageBox.Show(Import.STR_MsgHaveNotFoundBingFolder, My.Application.Info.Title, MessageBoxButtons.OK)
            End If
            Exit Sub
        Else
            Dim strBingPackageFolder = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & Import.STR_BingPackageFolder

            For Each packageFolder In Directory.GetDirectories(strBingPackageFolder, Import.STR_formatBingFolderName)
                ' Each package folder triggers its own save and control-state update.
                AddFilesFromFolder(packageFolder)
            Next
        End If


    End Sub

    Private Sub OnRemoveClick(sender As Object, e As EventArgs) Handles DeleteSelectedImageButton.Click
        Cursor = Cursors.WaitCursor
        Try


            ' Walks backwards because each removal also drops the item from SelectedItems; walking
            ' forwards would skip entries.
            For index = Me.ImageBrowser.SelectedItems.Count - 1 To 0 Step -1
                Me.ImageBrowser.Items.Remove(Me.ImageBrowser.SelectedItems.Item(index))
            Next
            SaveFileList()
            UpdateControlStates()
        Catch ex As Exception

        End Try
        Cursor = Cursors.Default
    End Sub


    Private Sub OnDeleteSelectedFilesClick(sender As Object, e As EventArgs) Handles DeleteSelectedFilesButton.Click
        If MessageBox.Show(Import.STR_MsgDeleteSelectedFiles, My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Try
                ' Deletes from disk first, backwards over the selection. If one delete throws, the
                ' files deleted before it stay gone and the list is left as it was, because
                ' OnRemoveClick is never reached.
                For index = Me.ImageBrowser.SelectedItems.Count - 1 To 0 Step -1
                    IO.File.Delete(Me.ImageBrowser.SelectedItems.Item(index).FilePath & Import.STR_PathSeparator & Me.ImageBrowser.SelectedItems.Item(index).Text)
                Next
                ' Reuses the remove handler to drop the deleted entries and save the list.
                OnRemoveClick(Nothing, Nothing)
            Catch ex As Exception
                MessageBox.Show(ex.Message)

            End Try
        End If

    End Sub

    Private Sub OnPreviewClick(sender As Object, e As EventArgs) Handles PreviewButton.Click
        Try
            ' Opens the first selected file with its associated program; with nothing selected the
            ' index throws and the error is ignored.
            System.Diagnostics.Process.Start(Me.ImageBrowser.SelectedItems.Item(0).FileName)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub OnLockSystemClick(sender As Object, e As EventArgs) Handles LockSystemButton.Click
        W8MPCL.Shutdown.LockSystem()
    End Sub


    Private Sub OnOptionsClick(sender As Object, e As EventArgs) Handles OptionsButton.Click
        Dim frm As New frmOptions
        frm.ShowDialog()
    End Sub

    Private Sub OnExitClick(sender As Object, e As EventArgs) Handles ExitButton.Click
        Me.Close()

    End Sub

    Private Sub UpdatePreviewTooltip()

        ' Takes the thumbnail and then disposes the original; the thumbnail stays in use by the
        ' tooltip.
        Dim oriImg As System.Drawing.Image = _settings.GetLockScreenImage()
        If oriImg IsNot Nothing Then
            ' Scales to 625 x 365 whatever the source's aspect ratio.
            Dim tmbImg = oriImg.GetThumbnailImage(625, 365, Nothing, Nothing)
            oriImg.Dispose()

            HoverTooltip.SetSuperTooltip(CurrentLockScreenLabel, New DevComponents.DotNetBar.SuperTooltipInfo(Import.STR_CurrentLockScreen, "", "", tmbImg, Nothing, DevComponents.DotNetBar.eTooltipColor.System, True, False, New Size(640, 400)))

        End If

    End Sub

    ''' <summary>
    ''' Returns a whole number from minValue to maxValue inclusive. Rnd lies in [0, 1), so for 1 and
    ''' 6 the product plus minValue spans [1, 7), and Int gives 1 to 6. Randomize reseeds from the
    ''' system timer on every call.
    ''' </summary>
    Public Function GetOneRND(ByVal minValue As Integer, ByVal maxValue As Integer) As Integer
        Randomize()
        Return CInt(Int((maxValue - minValue + 1) * Rnd() + minValue))
    End Function

    ''' <summary>
    ''' Context-menu items call the matching toolbar handlers with Nothing; OnPreviewClick,
    ''' OnRemoveClick and OnDeleteSelectedFilesClick do not read their arguments.
    ''' </summary>
    Private Sub OnOpenMenuClick(sender As Object, e As EventArgs) Handles PreviewMenuItem.Click
        OnPreviewClick(Nothing, Nothing)
    End Sub

    Private Sub OnSetAsLockScreenMenuClick(sender As Object, e As EventArgs) Handles SetAsLockScreenMenuItem.Click
        OnAsLockScreenClick(Nothing, Nothing)
    End Sub

    Private Sub OnRemoveMenuClick(sender As Object, e As EventArgs) Handles RemoveMenuItem.Click
        OnRemoveClick(Nothing, Nothing)
    End Sub

    Private Sub OnDeleteFileMenuClick(sender As Object, e As EventArgs) Handles DeleteFileMenuItem.Click
        OnDeleteSelectedFilesClick(Nothing, Nothing)
    End Sub

    Private Sub OnThumbnailSizeChanged(sender As Object, e As EventArgs) Handles ThumbnailSizeComboBox.SelectedIndexChanged
        Cursor = Cursors.WaitCursor
        Try
            ' The selected value is taken as the edge of a square, so 96 gives 96 x 96; a
            ' non-numeric value throws and the error is ignored.
            Me.ImageBrowser.ThumbnailSize = New Size(CInt(ThumbnailSizeComboBox.SelectedValue.ToString), CInt(ThumbnailSizeComboBox.SelectedValue.ToString))
            If _persistSettings = True Then
                _settings(Core.Folder.Setting.XMLNodeNAme.MainForm.ThumbnailSize) = ThumbnailSizeComboBox.SelectedValue.ToString
            End If
        Catch ex As Exception

        End Try
        Cursor = Cursors.Default
    End Sub

    Private Sub OnViewChanged(sender As Object, e As EventArgs) Handles ViewComboBox.SelectedIndexChanged
        Cursor = Cursors.WaitCursor
        Try
            ' Gallery is the only view that shows the renderer combo, and Thumbnails also hides
            ' the size combo. A value that matches none of these changes nothing, yet it is still
            ' saved when persistence is on.
            If ViewComboBox.SelectedValue.ToString = Import.STR_GalleryView Then
                Me.ImageBrowser.View = Manina.Windows.Forms.View.Gallery
                ThumbnailSizeComboBox.Visible = True
                RendererComboBox.Visible = True
            ElseIf ViewComboBox.SelectedValue.ToString = Import.STR_DetailsView Then
                Me.ImageBrowser.View = Manina.Windows.Forms.View.Details
                ThumbnailSizeComboBox.Visible = True
                RendererComboBox.Visible = False
            ElseIf ViewComboBox.SelectedValue.ToString = Import.STR_PaneView Then
                Me.ImageBrowser.View = Manina.Windows.Forms.View.Pane
                ThumbnailSizeComboBox.Visible = True
                RendererComboBox.Visible = False
            ElseIf ViewComboBox.SelectedValue.ToString = Import.STR_ThumbnailsView Then
                Me.ImageBrowser.View = Manina.Windows.Forms.View.Thumbnails
                ThumbnailSizeComboBox.Visible = False
                RendererComboBox.Visible = False
            End If
            If _persistSettings = True Then
                _settings(Core.Folder.Setting.XMLNodeNAme.MainForm.View) = ViewComboBox.SelectedValue.ToString
            End If
        Catch ex As Exception

        End Try
        Cursor = Cursors.Default
    End Sub
    Private Sub OnRendererChanged(sender As Object, e As EventArgs) Handles RendererComboBox.SelectedIndexChanged
        Cursor = Cursors.WaitCursor
        Try
            Dim rendererAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetAssembly(GetType(Manina.Windows.Forms.ImageListView))
            Dim itemRenderer As RendererInfo = RendererComboBox.SelectedItem
            ' Creates the renderer by full type name from the library assembly, which needs a
            ' public parameterless constructor; every change makes a new instance.
            Dim renderer As Manina.Windows.Forms.ImageListView.ImageListViewRenderer = CType(rendererAssembly.CreateInstance(itemRenderer.RendererType.FullName), Manina.Windows.Forms.ImageListView.ImageListViewRenderer)

            ImageBrowser.SetRenderer(renderer)
            ImageBrowser.Focus()
            If _persistSettings = True Then
                ' Stored as the short type name, which is what PopulateViewOptions matches on.
                _settings(Core.Folder.Setting.XMLNodeNAme.MainForm.Renderer) = RendererComboBox.SelectedItem.ToString()
            End If
        Catch ex As Exception

        End Try
        Cursor = Cursors.Default
    End Sub

    Private Sub OnSelectionChanged(sender As Object, e As EventArgs) Handles ImageBrowser.SelectionChanged
        UpdateControlStates()
    End Sub

    Private Sub OnItemDoubleClick(sender As Object, e As ItemClickEventArgs) Handles ImageBrowser.ItemDoubleClick
        Try
            System.Diagnostics.Process.Start(e.Item.FileName)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub OnImageBrowserMouseUp(sender As Object, e As MouseEventArgs) Handles ImageBrowser.MouseUp
        ' A right-click on empty space, with nothing selected, hides the context menu.
        If e.Button = MouseButtons.Right AndAlso Me.ImageBrowser.SelectedItems.Count = 0 Then
            RightClickMenu.Visible = False
        End If
    End Sub

    Private Sub UpdateControlStates()
        Try
            ' Auto-change is offered only when there are at least two images and no scheduled task
            ' exists for this executable.
            If Me.ImageBrowser.Items.Count > 1 Then
                If W8MPCL.TaskScheduler.TaskExist(Application.ExecutablePath, False, "") = False Then
                    AutoChangeButton.Enabled = True
                Else
                    AutoChangeButton.Enabled = False
                End If
            Else
                AutoChangeButton.Enabled = False
            End If
            ' Stop depends on task existence alone. Here the task is looked up by executable path,
            ' while OnStopClick deletes it by application title.
            StopButton.Enabled = W8MPCL.TaskScheduler.TaskExist(Application.ExecutablePath, False, "")

            If Me.ImageBrowser.Items.Count = 0 Then
                OtherBar.Enabled = False
            Else
                OtherBar.Enabled = True
            End If

            ' With several items selected, preview and set-as-lock-screen are disabled but remove
            ' stays enabled; the label and _lastSelectedIndex follow the first selected item.
            If Me.ImageBrowser.Items.Count = 0 OrElse Me.ImageBrowser.SelectedItems.Count = 0 Then
                PreviewButton.Enabled = False
                PreviewMenuItem.Enabled = False
                RemoveButton.Enabled = False
                RemoveMenuItem.Enabled = False
                AsLockScreenButton.Enabled = False
                SetAsLockScreenMenuItem.Enabled = False
                LabelSelectedFile.Text = Import.STR_NoSelectedPicture
            ElseIf Me.ImageBrowser.SelectedItems.Count = 1 Then
                PreviewButton.Enabled = True
                PreviewMenuItem.Enabled = True
                RemoveButton.Enabled = True
                RemoveMenuItem.Enabled = True
                AsLockScreenButton.Enabled = True
                SetAsLockScreenMenuItem.Enabled = True
                LabelSelectedFile.Text = Import.STR_Path & Me.ImageBrowser.SelectedItems.Item(0).FilePath & Import.STR_PathSeparator & Me.ImageBrowser.SelectedItems.Item(0).Text
                _lastSelectedIndex = Me.ImageBrowser.SelectedItems.Item(0).Index
            ElseIf Me.ImageBrowser.SelectedItems.Count > 1 Then
                PreviewButton.Enabled = False
                PreviewMenuItem.Enabled = False
                RemoveButton.Enabled = True
                RemoveMenuItem.Enabled = True
                AsLockScreenButton.Enabled = False
                SetAsLockScreenMenuItem.Enabled = False
                LabelSelectedFile.Text = Import.STR_Path & Me.ImageBrowser.SelectedItems.Item(0).FilePath & Import.STR_PathSeparator & Me.ImageBrowser.SelectedItems.Item(0).Text
                _lastSelectedIndex = Me.ImageBrowser.SelectedItems.Item(0).Index
            End If

            LabelTotalFiles.Text = Import.STR_TotalFiles & Me.ImageBrowser.Items.Count
            ' Clamps after removals: if index 3 of 4 items was selected and two items are removed,
            ' the index resets to 0.
            If _lastSelectedIndex > Me.ImageBrowser.Items.Count - 1 Then
                _lastSelectedIndex = 0
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Wraps a renderer type for the combo; ToString gives the short type name, which serves as
    ''' both the display text and the saved setting.
    ''' </summary>
    Private Structure RendererInfo
        Public RendererType As System.Type
        Public Sub New(ByVal itemType As System.Type)
            RendererType = itemType
        End Sub
        Public Overrides Function ToString() As String
            Return RendererType.Name
        End Function
    End Structure
End Class

End Namespace
