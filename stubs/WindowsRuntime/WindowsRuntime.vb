' Stand-in for the Windows Runtime's lock-screen API (Windows.Storage.StorageFile and
' Windows.System.UserProfile.LockScreen), which only Windows has. The lock screen picture is kept as a copy in
' the user's local application data, under LockScreen. Only the members that the program calls.

Namespace Windows.Storage
    Public Class StorageFile
        Public ReadOnly Property Path As String

        Private Sub New(strPath As String)
            Path = strPath
        End Sub

        ''' <summary>Fails with FileNotFoundException for a missing file, as the real call does.</summary>
        Public Shared Function GetFileFromPathAsync(strPath As String) As Task(Of StorageFile)
            If Not IO.File.Exists(strPath) Then Return Task.FromException(Of StorageFile)(New IO.FileNotFoundException(Nothing, strPath))
            Return Task.FromResult(New StorageFile(strPath))
        End Function
    End Class
End Namespace

Namespace Windows.System.UserProfile
    Public Class LockScreen
        Private Shared ReadOnly Property ImageFolder As String
            Get
                Return IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "LockScreen")
            End Get
        End Property

        ''' <summary>Replaces the lock screen picture with a copy of the file.</summary>
        Public Shared Function SetImageFileAsync(imageFile As Windows.Storage.StorageFile) As Task
            IO.Directory.CreateDirectory(ImageFolder)
            For Each strOld As String In IO.Directory.GetFiles(ImageFolder)
                IO.File.Delete(strOld)
            Next
            IO.File.Copy(imageFile.Path, IO.Path.Combine(ImageFolder, "LockScreen" & IO.Path.GetExtension(imageFile.Path)))
            Return Task.CompletedTask
        End Function

        ''' <summary>The picture last set, or Nothing before any was set.</summary>
        Public Shared ReadOnly Property OriginalImageFile As Uri
            Get
                If Not IO.Directory.Exists(ImageFolder) Then Return Nothing
                Dim strFile As String = IO.Directory.GetFiles(ImageFolder).FirstOrDefault()
                Return If(strFile Is Nothing, Nothing, New Uri(strFile))
            End Get
        End Property
    End Class
End Namespace
