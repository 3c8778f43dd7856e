Imports Xunit
Imports LockScreenChanger
Imports MainForm = Core.Folder.Setting.XMLNodeNAme.MainForm

''' <summary>Set, Automatically change, Stop, the hidden start at logon and Lock PC now.</summary>
Public Class LockScreenTests
    Inherits TestBase

    ''' <summary>The picture that the lock-screen stand-in holds now.</summary>
    Private Shared Function LockScreenBytes() As Byte()
        ' Reads back the image file the lock screen now reports; Nothing means no picture has been
        ' set, which StartTests relies on.
        Dim uriImage As Uri = Windows.System.UserProfile.LockScreen.OriginalImageFile
        ' Comparing bytes rather than paths lets a test match the result against the source
        ' picture, whatever path the lock screen reports for it.
        Return If(uriImage Is Nothing, Nothing, IO.File.ReadAllBytes(uriImage.LocalPath))
    End Function

    ''' <summary>
    ''' Writes each named picture, saves the paths as the picture list before the form starts, and
    ''' returns them in list order, so strFiles(i) is the picture at saved index i, the same index
    ''' MainForm.CurrentImage holds.
    ''' </summary>
    Private Function SavedPictures(ParamArray strNames As String()) As String()
        Dim strFiles As String() = strNames.Select(Function(n) Picture(n)).ToArray()
        Settings.lPhotoList(False) = New ArrayList(strFiles)
        Return strFiles
    End Function

    <Fact>
    Public Sub SetMakesTheSelectedPictureTheLockScreen()
        Dim strFiles As String() = SavedPictures("a.png", "b.png")
        Dim frm As frmMain = StartBehindChecks()
        frm.ImageBrowser.Items(0).Selected = False
        frm.ImageBrowser.Items(1).Selected = True

        ' The dialog watcher is armed before the click because the click only returns once its
        ' modal dialog is answered; Assert.Single then proves the Set showed exactly one dialog.
        Dim dialogs = Answer(DialogResult.OK)
        frm.AsLockScreenButton.PerformClick()
        Assert.Single(dialogs)
        Assert.Equal(IO.File.ReadAllBytes(strFiles(1)), LockScreenBytes())
        ' Setting a picture also gives the tooltip on the current lock screen label an image.
        Assert.NotNull(frm.HoverTooltip.GetSuperTooltip(frm.CurrentLockScreenLabel).BodyImage)

        ' The menu item does the button's job on the selection now in force, so the lock screen
        ' moves back to a.png.
        frm.ImageBrowser.Items(1).Selected = False
        frm.ImageBrowser.Items(0).Selected = True
        Answer(DialogResult.OK)
        frm.SetAsLockScreenMenuItem.PerformClick()
        Assert.Equal(IO.File.ReadAllBytes(strFiles(0)), LockScreenBytes())
    End Sub

    <Fact>
    Public Sub AutomaticallyChangeCreatesTheLogonTaskAndStopRemovesIt()
        ' With three pictures and CurrentImage "1", Automatically change applies b.png at once and
        ' moves the saved index on to "2".
        Dim strFiles As String() = SavedPictures("a.png", "b.png", "c.png")
        Settings(MainForm.CurrentImage) = "1"
        Dim frm As frmMain = StartBehindChecks()

        Answer(DialogResult.OK)
        frm.AutoChangeButton.PerformClick()

        Assert.Equal(IO.File.ReadAllBytes(strFiles(1)), LockScreenBytes())
        Assert.Equal("2", Settings(MainForm.CurrentImage))
        ' The logon task is looked up by the program's path and the same message-resource string
        ' that StartTests passes on the command line.
        Assert.True(W8MPCL.TaskScheduler.TaskExist(Application.ExecutablePath, True, Core.MessageResources.GetString(5812)))
        Assert.True(frm.StopButton.Enabled AndAlso Not frm.AutoChangeButton.Enabled)

        ' A fresh form built from the same per-test data folder has to read the running state
        ' back, since nothing of the first form carries over.
        frm = StartBehindChecks() ' the task outlives a restart
        Assert.True(frm.StopButton.Enabled AndAlso Not frm.AutoChangeButton.Enabled)
        Dim dialogs = Answer(DialogResult.OK)
        frm.StopButton.PerformClick()
        Assert.Single(dialogs)
        ' After Stop, no task is left for the program's path, and the two buttons swap back.
        Assert.False(W8MPCL.TaskScheduler.TaskExist(Application.ExecutablePath, False, ""))
        Assert.True(frm.AutoChangeButton.Enabled AndAlso Not frm.StopButton.Enabled)
    End Sub

    <Fact>
    Public Sub SetWithThePictureGoneFromDiskKeepsTheLockScreen()
        Dim strFiles As String() = SavedPictures("a.png", "b.png")
        Dim frm As frmMain = StartBehindChecks()
        Answer(DialogResult.OK)
        frm.AsLockScreenButton.PerformClick()
        Dim bytesSet As Byte() = LockScreenBytes()
        ' The first Set applied a.png, the item the start selected; the file is deleted from disk
        ' but kept in the list, and the second Set must still show exactly one dialog and leave
        ' the earlier bytes in place.
        IO.File.Delete(strFiles(0))

        Dim dialogs = Answer(DialogResult.OK)
        frm.AsLockScreenButton.PerformClick()

        Assert.Single(dialogs)
        Assert.Equal(bytesSet, LockScreenBytes())
    End Sub

    <Fact>
    Public Sub AutomaticallyChangeAfterTheLastPictureWasRemovedStartsFromTheFirst()
        Dim strFiles As String() = SavedPictures("a.png", "b.png", "c.png")
        Settings(MainForm.CurrentImage) = "2"
        Dim frm As frmMain = StartBehindChecks()
        ' The start selects c.png from CurrentImage "2", and this button takes it off the list,
        ' leaving two pictures, so saved index 2 now points past the end.
        frm.DeleteSelectedImageButton.PerformClick()

        Answer(DialogResult.OK)
        frm.AutoChangeButton.PerformClick()

        ' An index past the end restarts at the first picture: a.png is applied and the index
        ' becomes "1".
        Assert.Equal(IO.File.ReadAllBytes(strFiles(0)), LockScreenBytes())
        Assert.Equal("1", Settings(MainForm.CurrentImage))
    End Sub

    <Fact>
    Public Sub HiddenStartAppliesTheSavedPictureAndMovesOnInOrder()
        Dim strFiles As String() = SavedPictures("a.png", "b.png", "c.png")
        Settings(MainForm.CurrentImage) = "2"
        ' StartHidden sends StartBehindChecks down its hidden path, which runs one state update
        ' and closes the form, so each call below is one logon start.
        Core.AppStartup.StartHidden = True

        StartBehindChecks()
        ' CurrentImage "2" applies c.png, then wraps to "0" because three pictures give indexes 0
        ' to 2; the next start applies a.png and stores "1".
        Assert.Equal(IO.File.ReadAllBytes(strFiles(2)), LockScreenBytes())
        Assert.Equal("0", Settings(MainForm.CurrentImage))

        StartBehindChecks()
        Assert.Equal(IO.File.ReadAllBytes(strFiles(0)), LockScreenBytes())
        Assert.Equal("1", Settings(MainForm.CurrentImage))
    End Sub

    <Fact>
    Public Sub HiddenStartInRandomOrderPicksASavedPicture()
        Dim strFiles As String() = SavedPictures("a.png", "b.png", "c.png", "d.png")
        ' Random order must still store only indexes of listed pictures; twenty starts are run so
        ' that more than one index can turn up.
        Settings(MainForm.SortOrder) = Core.LockScreenHelper.ImageSetter.EnumSort.Random.ToString()
        Core.AppStartup.StartHidden = True
        Dim seen As New HashSet(Of String)

        For intRun As Integer = 1 To 20
            StartBehindChecks()
            seen.Add(Settings(MainForm.CurrentImage))
        Next

        Assert.Subset(New HashSet(Of String) From {"0", "1", "2", "3"}, seen)
        Assert.True(seen.Count > 1)
    End Sub

    <Fact>
    Public Sub HiddenStartAddsTheBingPictureToTheSavedListOnce()
        Dim strFiles As String() = SavedPictures("a.png", "b.png")
        Settings(MainForm.AddBingImages) = "True"
        ' XDG_DATA_HOME points at DataFolder, so the Bing picture sits under the data folder where
        ' the Bing option finds it.
        Dim strBing As String = IO.Path.Combine(DataFolder, "Microsoft/BingWallpaperApp/WPImages1/bing.jpg")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(strBing))
        IO.File.Copy(Picture("bing.jpg"), strBing)
        Core.AppStartup.StartHidden = True

        StartBehindChecks()
        ' After two hidden starts, the Bing picture must appear once, at the end of the list, and
        ' the lock screen must hold b.png, the second saved picture.
        StartBehindChecks()

        Assert.Equal(strFiles.Concat({strBing}), SavedList())
        Assert.Equal(IO.File.ReadAllBytes(strFiles(1)), LockScreenBytes())
    End Sub

    <Fact>
    Public Sub LockPcNowLocksTheSession()
        Dim frm As frmMain = StartBehindChecks()
        ' The lock action reports by writing to the console, so its output is captured for the
        ' check below.
        Dim output As New IO.StringWriter
        Dim previous As IO.TextWriter = Console.Out
        Console.SetOut(output)
        Try
            frm.LockSystemButton.PerformClick()
        Finally
            ' Restoring in Finally keeps later tests from writing into this buffer even if the
            ' click throws.
            Console.SetOut(previous)
        End Try
        Assert.Contains("locked", output.ToString())
    End Sub
End Class
