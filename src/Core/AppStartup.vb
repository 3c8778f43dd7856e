Namespace Core
    ''' <summary>
    ''' The program's start. The logon task starts it with MessageResources.GetString(5812): a hidden start.
    ''' </summary>
    Public Class AppStartup
        Public Shared StartHidden As Boolean

        <STAThread>
        Public Shared Sub Main(args As String())
            StartHidden = args.Contains(MessageResources.GetString(5812))
            Application.EnableVisualStyles()
            Application.Run(New LockScreenChanger.frmMain)
        End Sub
    End Class
End Namespace
