Imports Xunit

''' <summary>The program as a person starts it: every start ends at the licence check.</summary>
Public Class StartTests
    Inherits TestBase

    <Fact>
    Public Sub EveryStartEndsAtTheLicenceCheck()
        Settings.lPhotoList(False) = New ArrayList From {Picture("a.png")}
        For Each strArguments As String In {"", """" & Core.MessageResources.GetString(5812) & """"}
            Using app As Process = Process.Start(New ProcessStartInfo("mono", """" & GetType(LockScreenChanger.frmMain).Assembly.Location & """ " & strArguments) With {.UseShellExecute = False})
                Assert.True(app.WaitForExit(60000))
                Assert.Equal(0, app.ExitCode)
            End Using
        Next
        Assert.Null(Windows.System.UserProfile.LockScreen.OriginalImageFile) ' the hidden start set nothing
    End Sub
End Class
