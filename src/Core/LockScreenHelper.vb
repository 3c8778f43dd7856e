' Sets the Windows lock screen image from a file path: ApplyAsync opens the path as a StorageFile
' and hands it to LockScreen.SetImageFileAsync. EnumSort names the two rotation modes.
Imports Windows.Storage
Imports Windows.System.UserProfile

Namespace Core
Module LockScreenHelper
    Public Class ImageSetter
        Enum EnumSort
            Order
            Random
        End Enum

        Public Async Function ApplyAsync(filePath As String) As Task
            Try
                ' A missing or unreadable file raises here, and the empty catch discards it, so
                ' callers never see the error.
                Dim imageFile As StorageFile = Await StorageFile.GetFileFromPathAsync(filePath)

                If imageFile IsNot Nothing Then
                    Await LockScreen.SetImageFileAsync(imageFile)
                End If
            Catch ex As Exception

            End Try
        End Function
    End Class

End Module
End Namespace
