Imports InovarMais.Core.Shared

Namespace DALDTOs

    ''' <summary>A disciplinary record with the names the lists show.</summary>
    Public Class DTOAcaoDisciplinar
        ''' <summary>
        ''' A key of 0 or less makes GravaRegistoDisciplinar insert a new record, and that method
        ''' then writes the new key back here.
        ''' </summary>
        Public Property PK_RegistoDisciplinar As Integer
        ''' <summary>
        ''' Only an insert writes the enrolment. FK_Aluno, FK_Turma and AnoLetivo are read through
        ''' the enrolment and its class, and the save never writes them.
        ''' </summary>
        Public Property FK_Matricula As Integer
        Public Property FK_Aluno As Integer
        Public Property FK_Turma As Integer
        Public Property AnoLetivo As Integer
        Public Property AppItem As AppItem
        Public Property IDAno As Integer
        Public Property TurmaAno As String = ""
        Public Property Turma As String = ""
        Public Property AlunoNome As String = ""
        Public Property AlunoProcesso As Integer
        Public Property DataOcorrencia As Date
        ''' <summary>
        ''' 0 means no motive: it is stored as NULL and read back as 0 with an empty description.
        ''' </summary>
        Public Property FK_MotivoDisciplinar As Integer
        Public Property DescricaoMotivo As String = ""
        Public Property NumProcessoDisciplinar As String = ""
        Public Property ObservacoesOcorrencia As String = ""
        ''' <summary>
        ''' 0 means no measure, stored as NULL, just like the motive and the relator.
        ''' </summary>
        Public Property FK_PenaDisciplinar As Integer
        Public Property DescricaoPena As String = ""
        ''' <summary>Date of the measure as "dd-mm-aaaa", or "" when there is none.</summary>
        Public Property DataPena As String = ""
        Public Property ObservacoesPena As String = ""
        Public Property FK_Relator As Integer
        Public Property NomeRelator As String = ""
    End Class

End Namespace
