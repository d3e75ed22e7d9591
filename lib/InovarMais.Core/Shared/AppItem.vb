Namespace [Shared]

    ''' <summary>
    ''' The area of the school application a record belongs to. The module compares it with the
    ''' literal 2 for the basic-education area, whose enrolment lines may be marked "NF".
    ''' </summary>
    Public Enum AppItem As Integer
        COMPORT_AULA = 1
        ENSINO_BASICO = 2
    End Enum

End Namespace
