Imports System.IO
Imports Windows.Storage
Imports Windows.System.UserProfile

Namespace LockScreenTools
Module LockScreenHelper

    Partial Public Class LockScreenImageSetter

        ' Description   : Copy the image into the hidden image folder when needed and set it as lock screen image.
        Public Async Function SetImage(ByVal strImageFile As String, ByVal iMaxFiles As Integer) As Task

            Dim strTargetFile As String
            Dim iFileCount As Integer
            Dim lockScreenFile As StorageFile

            ' Any failure here is passed on, so the caller is told when the image was not set.
            Try

                ' Images already under the Pictures folder are used in place without a copy.
                strTargetFile = strImageFile

                ' Images outside the pictures folder are copied into the hidden image folder
                If Not Path.GetDirectoryName(strImageFile).ToLower.Contains(Environment.GetFolderPath(Environment.SpecialFolder.MyPictures).ToString.ToLower) Then

                    If Not Directory.Exists(strImageFolder) Then
                        Directory.CreateDirectory(strImageFolder)
                        Application.DoEvents()
                    End If

                    SetAttr(strImageFolder, FileAttribute.Hidden)

                    ' Clear the folder when it holds too many files
                    iFileCount = Directory.GetFiles(strImageFolder).Count()
                    ' The folder is cleared only when the count exceeds iMaxFiles, so it can hold
                    ' iMaxFiles + 1 files before it is emptied.
                    If iFileCount > iMaxFiles Then
                        For Each strFile As String In Directory.GetFiles(strImageFolder)
                            File.Delete(strFile)
                        Next
                        iFileCount = 0
                    End If

                    ' The file count becomes the name suffix; with 3 files present, a ".jpg"
                    ' source gets a name ending in "3.jpg", and an existing file of that name is
                    ' overwritten.
                    strTargetFile = strImageFolder & SpChar(6384) & iFileCount & Path.GetExtension(strImageFile)
                    File.Copy(strImageFile, strTargetFile, True)

                End If

                ' Set the lock screen image
                lockScreenFile = Await StorageFile.GetFileFromPathAsync(strTargetFile)
                If lockScreenFile IsNot Nothing Then
                    Await LockScreen.SetImageFileAsync(lockScreenFile)
                End If

            Catch ex As Exception
                Throw
            End Try

        End Function

    End Class

End Module
End Namespace
