' Options dialog that reads the sort order and two flags from an ImageSetter into its controls on
' load, writes them back as strings when OK is clicked, and closes without saving on Cancel.
Option Compare Text

Namespace LockScreenChanger
Public Class frmOptions
    Private Settings As New Core.LockScreenHelper.ImageSetter
    Private Sub frmOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Option Compare Text makes these string cases case-insensitive, and any stored value
            ' other than order or random shows as Order.
            Select Case Settings.rawSort
                Case Core.LockScreenHelper.ImageSetter.EnumSort.Order.ToString.ToLower
                    OrderComboBox.Text = Core.LockScreenHelper.ImageSetter.EnumSort.Order.ToString
                Case Core.LockScreenHelper.ImageSetter.EnumSort.Random.ToString.ToLower
                    OrderComboBox.Text = Core.LockScreenHelper.ImageSetter.EnumSort.Random.ToString
                Case Else
                    OrderComboBox.Text = Core.LockScreenHelper.ImageSetter.EnumSort.Order.ToString
            End Select

            ' The flags are stored as strings, so CBool parses them; for example "True" gives a
            ' checked box.
            PreventDuplicatesCheckBox.Checked = CBool(Settings.preventDuplicateDownloads)
            AddBingImageCheckBox.Checked = CBool(Settings.addBingImage)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub OkBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkBtn.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            Settings.rawSort = OrderComboBox.Text
            ' Checked.ToString writes "True" or "False", the form CBool reads back on the next
            ' load.
            Settings.preventDuplicateDownloads = PreventDuplicatesCheckBox.Checked.ToString
            Settings.addBingImage = AddBingImageCheckBox.Checked.ToString
        Catch ex As Exception

        End Try
        ' The form closes whether or not the assignments above threw.
        Me.Close()
    End Sub

    Private Sub CancelBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        Me.Close()
    End Sub

End Class

End Namespace
