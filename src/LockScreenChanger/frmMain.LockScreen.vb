' Drives the main form's startup and the lock screen rotation. On load it checks the Windows
' version, a running instance and registration, and ends the process if any check fails. It then
' restores settings and either shows the image browser or, when started hidden, applies the next
' image and closes. RunStateUpdateAsync serves both startup and the schedule button: it applies
' the current image, then advances _lastSelectedIndex in order or at random and saves it. Option
' Compare Text makes string equality case-insensitive.
Option Compare Text

Imports Core
Imports W8MPCL

Namespace LockScreenChanger
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Events "

    Private Async Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' This stays Nothing on a hidden start; it is closed further down only under the same
        ' StartHidden test, so both checks must stay paired.
        Dim frmSplash As frmInitializing = Nothing

        If Not AppStartup.StartHidden Then
            Visible = False
            frmSplash = New frmInitializing
            frmSplash.Show(Me)
            Application.DoEvents()
        End If

        Text = My.Application.Info.Title & MessageResources.GetString(5876) &
               My.Application.Info.Version.Major & MessageResources.GetString(5881) &
               My.Application.Info.Version.Minor

        ' End stops the whole process at once, without running Close or the form's closing
        ' handlers.
        If Not DetectWindowsVersion.WindowsVersionOK Then End

        ' Exit this copy if an instance of the program is already running.
        If InstanceRunning.InstanceRunning Then End

        If Not RegisterPWDOK.RegisteredAndPasswordOK(Me) Then End

        FixBarHeight()

        ' Answering Yes clears both startup flags and loading continues; No closes the form and
        ' loading stops.
        If _settings.AutoRun OrElse _settings.KeepAtBoot Then
            If MessageBox.Show(MessageResources.GetString(5884), My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                _settings.AutoRun = False
                _settings.KeepAtBoot = False
            Else
                Close()
                Exit Sub
            End If
        End If

        ' View options are filled only when the form will be shown.
        If Not AppStartup.StartHidden Then PopulateViewOptions()
        RestoreSettings(AppStartup.StartHidden)

        If Not AppStartup.StartHidden Then
            If ImageBrowser.Items.Count > 0 Then
                Try
                    ' A stored index beyond the current list throws here, and the catch simply
                    ' skips the selection.
                    ImageBrowser.Items.Item(_lastSelectedIndex).Selected = True
                    ImageBrowser.EnsureVisible(_lastSelectedIndex)
                Catch
                End Try
            Else
                UpdateControlStates()
            End If

            If _addBingImages Then
                OnAddBingImagesClick(Nothing, Nothing)
            End If
        Else
            ' On a hidden start it applies and advances using the saved path and file count, adds
            ' Bing images if enabled, then closes without ever showing the form.
            Await RunStateUpdateAsync(True)

            If _addBingImages Then
                OnAddBingImagesClick(Nothing, Nothing)
            End If

            Close()
        End If

        ' This still runs after Close() on the hidden path, and only once settings are restored.
        _persistSettings = True

        If Not AppStartup.StartHidden Then
            frmSplash.Close()
            Visible = True
        End If

    End Sub

    Private Async Sub OnAsLockScreenClick(sender As Object, e As EventArgs) Handles AsLockScreenButton.Click
        Cursor = Cursors.WaitCursor

        Try
            ' With nothing selected, SelectedItems(0) throws, and the catch skips both the tooltip
            ' update and the message.
            Await _settings.ApplyAsync(ImageBrowser.SelectedItems(0).FileName)
            UpdatePreviewTooltip()

            MessageBox.Show(MessageResources.GetString(6238), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception

        End Try

        Cursor = Cursors.Default
    End Sub

#Region " Left menu "

    Private Async Sub mnuScheduleTask_Click(sender As Object, e As EventArgs) Handles AutoChangeButton.Click

        Cursor = Cursors.WaitCursor

        Try
            ' The image is applied and the index advanced only when the task was created; control
            ' states are refreshed either way.
            If W8MPCL.TaskScheduler.CreateTaskOnLog(My.Application.Info.Title, Application.ExecutablePath, MessageResources.GetString(5812)) Then
                Await RunStateUpdateAsync(False)
                MessageBox.Show(MessageResources.GetString(6028), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception

        End Try

        UpdateControlStates()
        Cursor = Cursors.Default

    End Sub

#End Region

#End Region

#Region " Functions "

    Private Async Function RunStateUpdateAsync(ByVal runHidden As Boolean) As Task

        Dim itemCount As Integer

        If Not runHidden Then
            ' A visible run applies the browser item at the current index. A hidden run has no
            ' list, so it uses _selectedFilePath and skips an empty path.
            Await _settings.ApplyAsync(ImageBrowser.Items(_lastSelectedIndex).FileName)
            UpdatePreviewTooltip()
        ElseIf _selectedFilePath <> "" Then
            Await _settings.ApplyAsync(_selectedFilePath)
        End If

        If Not runHidden Then
            itemCount = ImageBrowser.Items.Count
        Else
            itemCount = _fileCount
        End If

        ' With no items, the index and the stored CurrentImage stay unchanged. Otherwise the value
        ' saved is the index after advancing.
        If itemCount > 0 Then
            ' EnumSort.Order.ToString() gives "Order", and under Option Compare Text a stored
            ' "order" also matches. For example, with 5 items, index 4 becomes 5, which equals the
            ' count, so it wraps to 0.
            If _sortOrder = LockScreenHelper.ImageSetter.EnumSort.Order.ToString() Then
                _lastSelectedIndex += 1
                If _lastSelectedIndex = itemCount Then
                    _lastSelectedIndex = 0
                End If
            Else
                ' Any other sort value draws a new index from GetOneRND with bounds 0 and
                ' itemCount - 1.
                _lastSelectedIndex = GetOneRND(0, itemCount - 1)
            End If

            ' Index of the image that was set last
            _settings(Folder.Setting.XMLNodeNAme.MainForm.CurrentImage) = _lastSelectedIndex.ToString()
        End If

    End Function

#End Region

End Class
End Namespace
