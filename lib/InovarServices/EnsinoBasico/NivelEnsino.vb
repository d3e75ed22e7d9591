Namespace EnsinoBasico

    ''' <summary>Teaching level of a grade year (column ano.nivel).</summary>
    Public Enum NivelEnsino As Integer
        PRE_ESCOLAR = 1
        PRIMEIRO_CICLO = 2
        SEGUNDO_CICLO = 3
        TERCEIRO_CICLO = 4
        SECUNDARIO = 5
    End Enum

End Namespace
