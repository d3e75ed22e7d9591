Namespace [Shared]

    ''' <summary>
    ''' The area of the school application a record belongs to. Enrolment lines of the
    ''' basic-education area may be marked "NF".
    ''' </summary>
    Public Enum AppItem As Integer
        COMPORT_AULA = 1
        ENSINO_BASICO = 2
    End Enum

End Namespace
