Namespace LockScreenChanger
    ''' <summary>The splash shown while the start's checks run.</summary>
    Public Class frmInitializing
        Inherits Form

        Public Sub New()
            FormBorderStyle = FormBorderStyle.None
            StartPosition = FormStartPosition.CenterScreen
            ShowInTaskbar = False
            ClientSize = New Size(360, 120)
            ' Docked to fill the borderless 360 by 120 client area, the label centres the title in
            ' the whole splash, which frmMain shows as its owner and closes after loading.
            Controls.Add(New Label With {.Text = My.Application.Info.Title, .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter, .Font = New Font("Segoe UI", 14)})
        End Sub
    End Class
End Namespace
