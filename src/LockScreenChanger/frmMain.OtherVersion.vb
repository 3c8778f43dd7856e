Option Compare Text

#Region " Imports "

Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports Windows.Storage
Imports Windows.Storage.FileProperties
Imports Windows.System.UserProfile
Imports System.Security.Cryptography
Imports System.Runtime.CompilerServices
Imports LockScreenTools

#End Region

Namespace LockScreenChanger
Partial Public Class frmMain

#Region " Startup "

    ''' <summary>
    ''' Load runs the startup checks first; failing any of them ends the process, and in debug mode
    ''' the form rotates the image once and then closes.
    ''' </summary>
    Private Async Sub frmMain_Load(sender As System.Object, e As System.EventArgs)

        ' Set the form title
        Me.Text = AppHost.AppInfo.Info.Title & SpChar(5919) & AppHost.AppInfo.Info.Version.Major & SpChar(5924) & AppHost.AppInfo.Info.Version.Minor

        ' Check windows version and if an instance is running
        If Not W8MPCL.DetectWindowsVersion.WindowsVersionOK OrElse W8MPCL.InstanceRunning.InstanceRunning OrElse Not W8MPCL.RegisterPWDOK.RegisteredAndPasswordOK(Me) Then
            End
        End If

        ' Set the DotNetBar Color Scheme
        W8MPCL.DotNetBarColorSchemeType.SetDotNetBarColorSchemeStyle(CurrentSchemeStyle)

        ' Check for direct update
        If PropUpdater.StartupUpdate OrElse PropUpdater.FakeupdateAvailable Then
            ' Answering Yes clears both update flags so the prompt does not repeat; answering No
            ' closes the form and loading stops.
            If MessageBox.Show(SpChar(5927), AppHost.AppInfo.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                PropUpdater.StartupUpdate = False
                PropUpdater.FakeupdateAvailable = False
            Else
                Me.Close()
                Exit Sub
            End If
        End If

        ' Resize the imageListView
        If Not PropDebug.IsDebugEnabled Then
            ResizeImageListView()
        End If

        ' Set the size of the imageListView thumbnails
        SetThumbnailsSize(PropDebug.IsDebugEnabled)

        ' Select the current image of the imagelist
        If Not PropDebug.IsDebugEnabled Then

            ' With an empty list, ChangeLockScreenImage runs instead of selecting an item.
            If Me.imglLockScreenImages.Items.Count > 0 Then

                ' The stored index can exceed the current item count, so a failed selection is
                ' ignored and loading continues.
                Try
                    ' Select the entry of the imageListView
                    Me.imglLockScreenImages.Items(iImageListViewSelectedIndex).Selected = True
                    Me.imglLockScreenImages.EnsureVisible(iImageListViewSelectedIndex)
                Catch
                End Try

            Else
                ChangeLockScreenImage()
            End If

            ' Set the random timer
            If blnRandomTimer Then
                tmrRandomTimer_Tick(Nothing, Nothing)
            End If

        Else
            ' In debug mode the list is rebuilt with the stored file, the timer runs once, and the
            ' form closes without showing.
            Await cmImageListViewResetAdd(True)

            ' Set the random timer
            If blnRandomTimer Then
                tmrRandomTimer_Tick(Nothing, Nothing)
            End If

            Me.Close()
        End If

        ' Set the loaded flag
        IsLoaded = True

    End Sub

#End Region

#Region " Common Methods "

    ' Description   : Select either a random file or the next file of the image list.
    Private Async Function SetNewFile(ByVal blnUseStoredFile As Boolean) As Task

        ' Set the current selected file
        Dim iImageListCount As Integer

        ' Set the lock screen image
        If Not blnUseStoredFile Then
            ' The image at the current index is applied before the index advances, so the stored
            ' index always names the next image to show.
            Await PropUpdater.SetLockScreenImage(Me.imglLockScreenImages.Items(iImageListViewSelectedIndex).FileName)
            SetCurrentLockScreenImage()
        ElseIf strCurrentImageFile <> "" Then
            Await PropUpdater.SetLockScreenImage(strCurrentImageFile)
        End If

        ' In stored-file mode the saved iImageCount is used, because the list view may not be
        ' filled yet.
        If Not blnUseStoredFile Then
            iImageListCount = Me.imglLockScreenImages.Items.Count
        Else
            iImageListCount = iImageCount
        End If

        ' With zero images the index stays unchanged, which avoids calling GetOneRND(0, -1).
        If iImageListCount > 0 Then

            ' Validate in which order the files are displayed, default is random
            If strSort = LockScreenHelper.LockScreenImageSetter.EnumSort.Order.ToString Then

                ' Set the next file
                iImageListViewSelectedIndex += 1

                ' Reset the imageListView counter
                If iImageListViewSelectedIndex = iImageListCount Then
                    ' Wrap to the first item; with 5 images, index 4 becomes 5 and then 0.
                    iImageListViewSelectedIndex = 0
                End If

            Else

                ' Set the random file
                iImageListViewSelectedIndex = GetOneRND(0, iImageListCount - 1)

            End If

            ' Store the currently displayed file
            PropUpdater(SpChar(3845)) = iImageListViewSelectedIndex.ToString

        End If

    End Function

#End Region

#Region " Tool Bar "

    ' Description   : Force a lock screen change.
    ' Invoked       : Change lock screen button
    Private Async Sub cmtbChangeLockScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Change the cursor to an hourglass
        Me.Cursor = Cursors.WaitCursor

        ' Change the lock screen image
        Try

            ' ChangeLockScreenImage below runs whether this check passes, fails or throws.
            If PropUpdater.CanChangeLockScreen(True) Then

                Await cmImageListViewResetAdd(False)

                MessageBox.Show(SpChar(6071), AppHost.AppInfo.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

            End If

        Catch ex As Exception
        End Try

        ' Change the lock screen image
        ChangeLockScreenImage()

        ' Change the cursor back
        Me.Cursor = Cursors.Default

    End Sub

    ' Description   : Set the currently selected image as lock screen wallpaper.
    ' Invoked       : Set lock screen image button
    Private Async Sub cmtbSetLockScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.Cursor = Cursors.WaitCursor

        ' SelectedItems(0) throws when nothing is selected; the exception is caught and no message
        ' is shown.
        Try

            ' Set the wallpaper
            Await PropUpdater.SetLockScreenImage(Me.imglLockScreenImages.SelectedItems(0).FileName)

            ' Set the current lock screen image
            SetCurrentLockScreenImage()

            MessageBox.Show(SpChar(6281), AppHost.AppInfo.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

        Catch ex As Exception
        End Try

        Me.Cursor = Cursors.Default

    End Sub

#End Region

End Class
End Namespace
