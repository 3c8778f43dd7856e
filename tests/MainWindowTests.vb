Imports Xunit
Imports LockScreenChanger
Imports Manina.Windows.Forms
Imports MainForm = Core.Folder.Setting.XMLNodeNAme.MainForm

''' <summary>The main window's list jobs, run through frmMain's own handlers.</summary>
Public Class MainWindowTests
    Inherits TestBase

    <Fact>
    Public Sub StartShowsTheSavedListAndState()
        ' gone.png has no file behind it, so the start shows three pictures; CurrentImage "2" then
        ' selects c.png, index 2 of the shown list, not b.png, which held index 2 in the saved
        ' one.
        Settings.lPhotoList(False) = New ArrayList From {Picture("a.png"), IO.Path.Combine(DataFolder, "gone.png"), Picture("b.png"), Picture("c.png")}
        Settings(MainForm.CurrentImage) = "2"
        Settings(MainForm.View) = Import.STR_PaneView
        Settings(MainForm.ThumbnailSize) = Import.STR_ThumbnailSize48
        Settings(MainForm.Renderer) = "TilesRenderer"

        Dim frm As frmMain = StartBehindChecks()

        Assert.Equal({"a.png", "b.png", "c.png"}, Names(frm))
        Assert.Equal(View.Pane, frm.ImageBrowser.View)
        Assert.Equal(New Size(48, 48), frm.ImageBrowser.ThumbnailSize)
        Assert.Equal("TilesRenderer", frm.RendererComboBox.Text)
        Assert.Equal(Import.STR_PaneView, Settings(MainForm.View)) ' filling the boxes saved nothing
        Assert.Equal(2, frm.ImageBrowser.SelectedItems.Single().Index)
        ' The total label is STR_TotalFiles followed by the count of shown pictures, here 3.
        Assert.Equal(Import.STR_TotalFiles & "3", frm.LabelTotalFiles.Text)
        Assert.EndsWith("c.png", frm.LabelSelectedFile.Text)
        ' With pictures listed and no logon task in the fresh data folder, every action is open
        ' except Stop.
        Assert.True(frm.AutoChangeButton.Enabled AndAlso frm.AsLockScreenButton.Enabled AndAlso frm.OtherBar.Enabled)
        Assert.False(frm.StopButton.Enabled)
    End Sub

    <Fact>
    Public Sub StartFallsBackToTheFirstPictureAndDefaults()
        Settings.lPhotoList(False) = New ArrayList From {Picture("a.png"), Picture("b.png")}
        ' Index 2 past the end of a two-picture list leaves the first picture selected, and with
        ' no saved view or size the browser falls back to Thumbnails at 128 by 128.
        Settings(MainForm.CurrentImage) = "2"

        Dim frm As frmMain = StartBehindChecks()

        Assert.Equal(0, frm.ImageBrowser.SelectedItems.Single().Index)
        Assert.Equal(View.Thumbnails, frm.ImageBrowser.View)
        Assert.Equal(New Size(128, 128), frm.ImageBrowser.ThumbnailSize)
    End Sub

    <Fact>
    Public Sub ButtonsFollowTheListAndSelection()
        Dim frm As frmMain = StartBehindChecks()
        ' An empty list disables the actions and shows the no-selection text.
        Assert.False(frm.OtherBar.Enabled OrElse frm.AutoChangeButton.Enabled OrElse frm.PreviewButton.Enabled)
        Assert.Equal(Import.STR_NoSelectedPicture, frm.LabelSelectedFile.Text)

        ' Selecting two pictures enables Remove but disables the actions that work on a single
        ' picture: preview and Set.
        frm.ImageBrowser.Items.AddRange({Picture("a.png"), Picture("b.png")})
        frm.ImageBrowser.Items(0).Selected = True
        frm.ImageBrowser.Items(1).Selected = True

        Assert.True(frm.RemoveButton.Enabled AndAlso frm.RemoveMenuItem.Enabled)
        Assert.False(frm.PreviewButton.Enabled OrElse frm.AsLockScreenButton.Enabled OrElse frm.SetAsLockScreenMenuItem.Enabled)
    End Sub

    <Fact>
    Public Sub AddFilesAddsTheChosenFilesAndSavesTheList()
        Dim strA As String = Picture("a.png"), strB As String = Picture("b.png")
        Dim frm As frmMain = StartBehindChecks()

        ' ChooseFiles types both quoted paths into the file dialog and presses Open; the pictures
        ' are added in that order and the list is saved straight away.
        Dim dialogs = ChooseFiles(strA, strB)
        frm.AddFilesButton.PerformClick()

        Assert.Single(dialogs)
        Assert.Equal({"a.png", "b.png"}, Names(frm))
        Assert.Equal({strA, strB}, SavedList())
    End Sub

    <Fact>
    Public Sub AddFolderAddsThePicturesBelowIt()
        ' Picture writes PNG data whatever the extension, so b.JPG checks that the folder scan
        ' matches an upper-case extension inside a subfolder, while notes.txt must be left out.
        Dim strA As String = Picture("set/a.png"), strB As String = Picture("set/sub/b.JPG")
        IO.File.WriteAllText(IO.Path.Combine(DataFolder, "pictures/set/notes.txt"), "")
        Dim frm As frmMain = StartBehindChecks()

        ' The path is set on the dialog beforehand, so the watcher only has to press OK.
        frm.FolderSelectDialog.SelectedPath = IO.Path.GetDirectoryName(strA)
        OnNextDialog(Sub(dlg) PressButton(dlg, "OK"))
        frm.AddFolderButton.PerformClick()

        ' Names are sorted before the check because the order in which files come back from a
        ' folder scan is not fixed.
        Assert.Equal({"a.png", "b.JPG"}, Names(frm).OrderBy(Function(n) n).ToArray())
        Assert.True(frm.ImageBrowser.Items(0).Selected)
        Assert.Equal(2, SavedList().Length)
    End Sub

    <Fact>
    Public Sub AddBingImagesAddsThePackagePicturesOrSaysTheFolderIsMissing()
        Dim frm As frmMain = StartBehindChecks()
        Dim dialogs = Answer(DialogResult.OK)
        ' With no Bing folder under the data folder, the click shows one message and adds nothing.
        frm.AddBingImagesButton.PerformClick()
        Assert.Single(dialogs)
        Assert.Equal(0, frm.ImageBrowser.Items.Count)

        Dim strBing As String = IO.Path.Combine(DataFolder, "Microsoft/BingWallpaperApp/WPImages20261215/bing.jpg")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(strBing))
        IO.File.Copy(Picture("bing.jpg"), strBing)
        ' No dialog watcher is armed for this click, so it has to finish without a modal dialog;
        ' the picture in the new WPImages folder is added and saved.
        frm.AddBingImagesButton.PerformClick()
        Assert.Equal({strBing}, SavedList())
    End Sub

    <Fact>
    Public Sub RemoveTakesTheSelectionOffTheListOnly()
        Dim strA As String = Picture("a.png"), strB As String = Picture("b.png"), strC As String = Picture("c.png")
        Settings.lPhotoList(False) = New ArrayList From {strA, strB, strC}
        Dim frm As frmMain = StartBehindChecks() ' selects the first picture

        ' The button takes a.png off the list, leaving b.png and c.png; Items(1) is then c.png,
        ' which the menu item removes, so only b.png stays saved while both files stay on disk.
        frm.DeleteSelectedImageButton.PerformClick()
        frm.ImageBrowser.Items(1).Selected = True
        frm.RemoveMenuItem.PerformClick()

        Assert.Equal({strB}, SavedList())
        Assert.True(IO.File.Exists(strA) AndAlso IO.File.Exists(strC))
    End Sub

    <Fact>
    Public Sub DeletePhotoDeletesTheFilesOnlyAfterYes()
        Dim strA As String = Picture("a.png"), strB As String = Picture("b.png")
        Settings.lPhotoList(False) = New ArrayList From {strA, strB}
        Dim frm As frmMain = StartBehindChecks()

        ' No keeps the file; Yes through the menu item deletes a.png from disk and from the saved
        ' list, leaving b.png.
        Answer(DialogResult.No)
        frm.DeleteSelectedFilesButton.PerformClick()
        Assert.True(IO.File.Exists(strA))

        Answer(DialogResult.Yes)
        frm.DeleteFileMenuItem.PerformClick()
        Assert.False(IO.File.Exists(strA))
        Assert.Equal({strB}, SavedList())
    End Sub

    <Fact>
    Public Sub PreviewAndDoubleClickHandTheFileToTheSystem()
        ' Mono runs an executable file itself rather than handing it to xdg-open, so this "picture" records that it was opened.
        Dim strOpened As String = IO.Path.Combine(DataFolder, "opened")
        ' The PNG data is overwritten by a script that appends a line to strOpened each time it
        ' runs, and chmod makes it executable.
        Dim strFile As String = Picture("a.png")
        IO.File.WriteAllText(strFile, "#!/bin/sh" & vbLf & "echo opened >> '" & strOpened & "'" & vbLf)
        Process.Start("chmod", "+x " & strFile).WaitForExit()
        Settings.lPhotoList(False) = New ArrayList From {strFile}
        Dim frm As frmMain = StartBehindChecks()

        ' Four triggers follow, the first with a.png selected and the rest after it is deselected;
        ' exactly two launches are expected from them.
        frm.PreviewButton.PerformClick()
        frm.ImageBrowser.Items(0).Selected = False
        frm.PreviewMenuItem.PerformClick()
        CallMember(frm, "OnPreviewClick", Nothing, Nothing)
        ' The browser's protected double-click handler is called through reflection with a
        ' left-button, two-click event at 5,5.
        CallMember(frm.ImageBrowser, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0))

        ' Process.Start does not wait for the script to run, so the test sleeps before reading the
        ' lines back.
        Threading.Thread.Sleep(2000)
        Assert.Equal({"opened", "opened"}, IO.File.ReadAllLines(strOpened))
    End Sub

    <Fact>
    Public Sub ViewSizeAndRendererChangeTheBrowserAndAreSaved()
        Settings.lPhotoList(False) = New ArrayList From {Picture("a.png")}
        Dim frm As frmMain = StartBehindChecks()

        ' Gallery view shows both the size and the renderer boxes; picking TilesRenderer swaps the
        ' browser's private renderer object, checked by its type name.
        frm.ViewComboBox.SelectedItem = Import.STR_GalleryView
        Assert.Equal(View.Gallery, frm.ImageBrowser.View)
        Assert.True(Shown(frm.ThumbnailSizeComboBox) AndAlso Shown(frm.RendererComboBox))
        frm.RendererComboBox.SelectedIndex = frm.RendererComboBox.FindStringExact("TilesRenderer")
        Assert.Equal("TilesRenderer", Field(frm.ImageBrowser, "_renderer").GetType().Name)
        frm.ThumbnailSizeComboBox.SelectedItem = Import.STR_ThumbnailSize256
        Assert.Equal(New Size(256, 256), frm.ImageBrowser.ThumbnailSize)

        ' Details hides the renderer box, and Thumbnails hides the size box.
        frm.ViewComboBox.SelectedItem = Import.STR_DetailsView
        Assert.False(Shown(frm.RendererComboBox))
        frm.ViewComboBox.SelectedItem = Import.STR_ThumbnailsView
        Assert.False(Shown(frm.ThumbnailSizeComboBox))

        ' Only the last choice in each box is kept; these writes happen because StartBehindChecks
        ' sets _persistSettings at its end.
        Assert.Equal({Import.STR_ThumbnailsView, Import.STR_ThumbnailSize256, "TilesRenderer"}, {Settings(MainForm.View), Settings(MainForm.ThumbnailSize), Settings(MainForm.Renderer)})
    End Sub

    <Fact>
    Public Sub RightClickWithNothingSelectedOpensNoMenu()
        Settings.lPhotoList(False) = New ArrayList From {Picture("a.png")}
        Dim frm As frmMain = StartBehindChecks()
        Dim rightUp As New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0)

        frm.ImageBrowser.Items(0).Selected = True
        ' The menu is opened by hand; a right-button mouse-up with a.png selected must leave it
        ' open, and the same event with nothing selected must close it.
        frm.RightClickMenu.Show(Point.Empty)
        CallMember(frm.ImageBrowser, "OnMouseUp", rightUp)
        Assert.True(frm.RightClickMenu.Visible)

        frm.ImageBrowser.Items(0).Selected = False
        CallMember(frm.ImageBrowser, "OnMouseUp", rightUp)
        Assert.False(frm.RightClickMenu.Visible)
    End Sub
End Class
