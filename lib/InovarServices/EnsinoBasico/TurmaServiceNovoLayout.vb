Imports InovarDal
Imports InovarServices.DALDTOs
Imports InovarServices.Extensions

Namespace EnsinoBasico

    ''' <summary>
    ''' Reads a class's lesson slots and a grade year's teaching level straight from the database,
    ''' and keeps no state between calls.
    ''' </summary>
    Public Class TurmaServiceNovoLayout

        ''' <summary>The class's lesson slots, by start time.</summary>
        Public Function DaTemposLectivosTurma(pkTurma As Integer, flag As Boolean) As IEnumerable(Of DTOTempoLectivoTurma)
            ' Returns the list that TemposLetivos builds, typed as a sequence.
            Return TemposLetivos(pkTurma)
        End Function

        Friend Shared Function TemposLetivos(pkTurma As Integer) As List(Of DTOTempoLectivoTurma)
            ' Rows are sorted by start time, then by end time. A NULL time comes back as ""
            ' through Texto, and a class with no slots gives an empty list.
            Return (From row As DataRow In Db.Query("SELECT hora_inicio, hora_termo FROM tempo_letivo_turma WHERE turma_id = @p0 ORDER BY hora_inicio, hora_termo", pkTurma).Rows
                    Select New DTOTempoLectivoTurma With {.HoraInicio = row.Texto("hora_inicio"), .HoraTermo = row.Texto("hora_termo")}).ToList()
        End Function

        ''' <summary>For each teaching level, whether the grade year belongs to it.</summary>
        Public Function VerificaNivelPeloAno(pkAno As Integer) As Dictionary(Of NivelEnsino, Boolean)
            Dim nivel = Db.Scalar("SELECT nivel FROM ano WHERE id = @p0", pkAno)
            Dim resultado As New Dictionary(Of NivelEnsino, Boolean)
            ' The result has one entry for each of the five NivelEnsino members. A grade year with
            ' nivel 3 gives SEGUNDO_CICLO True and the other four False. A missing year, or a
            ' nivel outside 1 to 5, gives all five False.
            For Each valor As NivelEnsino In [Enum].GetValues(GetType(NivelEnsino))
                resultado(valor) = nivel IsNot Nothing AndAlso CInt(nivel) = valor
            Next
            Return resultado
        End Function

    End Class

End Namespace
