Namespace DALIDENT

    ''' <summary>Identification of a student: process number and name.</summary>
    Public Class IdentAluno
        Public Property NumeroProcesso As Integer
        Public Property Nome As String = ""
    End Class

End Namespace
