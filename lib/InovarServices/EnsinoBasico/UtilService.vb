Namespace EnsinoBasico

    Public Class UtilService

        ''' <summary>"user (ip)" cut to maxLen characters, for the columns that keep who made a change.</summary>
        Public Shared Function BuildBySubSonic(user As String, ip As String, maxLen As Integer) As String
            Dim texto = If(user, "").Trim()
            If Not String.IsNullOrWhiteSpace(ip) Then texto &= " (" & ip.Trim() & ")"
            If maxLen >= 0 AndAlso texto.Length > maxLen Then texto = texto.Substring(0, maxLen)
            Return texto
        End Function

    End Class

End Namespace
