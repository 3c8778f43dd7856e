Namespace Core
    ''' <summary>
    ''' The program's hidden string table is not in this repository. Each id gives a stable placeholder made from its
    ''' digits alone, so that the places calling it with the same id still meet.
    ''' </summary>
    Public Class MessageResources
        Public Shared Function GetString(id As Integer) As String
            Return "{" & id & "}"
        End Function
    End Class
End Namespace
