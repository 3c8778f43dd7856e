Imports Xunit
Imports LockScreenChanger
Imports MainForm = Core.Folder.Setting.XMLNodeNAme.MainForm

''' <summary>The Options dialog, and frmMain following what it saves.</summary>
Public Class OptionsTests
    Inherits TestBase

    <Fact>
    Public Sub OkSavesTheOptionsAndTheMainWindowFollowsThem()
        ' The Bing folder is made first, so the first start after OK adds bing.jpg because of the
        ' saved option.
        Dim strBing As String = IO.Path.Combine(DataFolder, "Microsoft/BingWallpaperApp/WPImages1/bing.jpg")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(strBing))
        IO.File.Copy(Picture("bing.jpg"), strBing)
        Dim dlg As New frmOptions
        dlg.Show()
        Assert.Equal("Order", dlg.OrderComboBox.Text)

        ' Choosing Random, no duplicates and Bing pictures, then OK, saves them and disposes the
        ' dialog.
        dlg.OrderComboBox.Text = "Random"
        dlg.PreventDuplicatesCheckBox.Checked = True
        dlg.AddBingImageCheckBox.Checked = True
        dlg.OkBtn.PerformClick()
        Assert.True(dlg.IsDisposed)

        Dim frm As frmMain = StartBehindChecks()
        Assert.Equal({"bing.jpg"}, Names(frm))
        Dim strA As String = Picture("one/a.png"), strOtherA As String = Picture("two/a.png")
        ' strA given twice is added once, while a file of the same name at another path is kept:
        ' duplicates go by path, not by name.
        ChooseFiles(strA, strA, strOtherA)
        frm.AddFilesButton.PerformClick()
        Assert.Equal({"bing.jpg", "a.png", "a.png"}, Names(frm))
        Assert.Equal("Random", Field(frm, "_sortOrder"))

        ' A second start adds the Bing picture already listed no more.
        Assert.Equal({"bing.jpg", "a.png", "a.png"}, Names(StartBehindChecks()))
        Assert.Equal({strBing, strA, strOtherA}, SavedList())

        dlg = New frmOptions
        dlg.Show()
        Assert.True(dlg.OrderComboBox.Text = "Random" AndAlso dlg.PreventDuplicatesCheckBox.Checked AndAlso dlg.AddBingImageCheckBox.Checked)
        dlg.Close()
    End Sub

    <Fact>
    Public Sub CancelKeepsTheSavedOptionsAndAnUnknownOrderShowsOrder()
        ' An order the box does not know shows as "Order"; Cancel writes nothing, so the unknown
        ' value stays and the duplicate option is still unset, read back as an empty string.
        Settings(MainForm.SortOrder) = "Sideways"
        Dim dlg As New frmOptions
        dlg.Show()
        Assert.Equal("Order", dlg.OrderComboBox.Text)

        dlg.PreventDuplicatesCheckBox.Checked = True
        dlg.CancelBtn.PerformClick()

        Assert.Equal("Sideways", Settings(MainForm.SortOrder))
        Assert.Equal("", Settings(MainForm.AllowDuplicateFiles))
    End Sub
End Class
