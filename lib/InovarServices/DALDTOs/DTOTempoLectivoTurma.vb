Namespace DALDTOs

    ''' <summary>A lesson slot of a class ("HH:mm").</summary>
    Public Class DTOTempoLectivoTurma
        Public Property HoraInicio As String = ""
        Public Property HoraTermo As String = ""
    End Class

End Namespace
