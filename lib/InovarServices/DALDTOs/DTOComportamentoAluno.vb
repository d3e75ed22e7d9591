Imports InovarMais.Core.Shared

Namespace DALDTOs

    ''' <summary>A behaviour record of an enrolment.</summary>
    Public Class DTOComportamentoAluno
        ''' <summary>
        ''' The key of the behaviour record; 0 when it comes from either constructor.
        ''' </summary>
        Public Property Pk_MatriculaComportamentoAluno As Integer
        Public Property Fk_Matricula As Integer
        Public Property Fk_Professor As Integer
        Public Property FK_Disciplina As Integer
        Public Property FK_Aluno As Integer
        Public Property FK_Turma As Integer
        Public Property AnoLetivo As Integer
        Public Property AppItem As AppItem
        Public Property Data As Date
        ''' <summary>
        ''' Start and end times are kept as text, not as Date values.
        ''' </summary>
        Public Property HoraInicio As String = ""
        Public Property HoraTermo As String = ""
        Public Property Comportamento As String = ""
        Public Property Grau As Integer
        Public Property Grau_Descricao As String = ""
        Public Property Grau_Positivo As Boolean
        Public Property DisponivelEE As Boolean
        Public Property ConhecimentoDirecao As Boolean
        Public Property Fk_RegistoDT As Integer
        Public Property FK_RegistoDisciplinar As Integer
        Public Property ProfessorNomeReduzido As String = ""
        Public Property Nome_Disciplina As String = ""

        ''' <summary>
        ''' Leaves every field at its default so a caller can fill it with an object initializer.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>A new record of the enrolment for the teacher and subject.</summary>
        Public Sub New(pkMatricula As Integer, pkProfessor As Integer, pkDisciplina As Integer, pkAluno As Integer, appItem As AppItem)
            ' Only the four keys and AppItem are set. The strings stay "", the numbers and the key
            ' stay 0, the flags stay False and Data stays at the default Date.
            Fk_Matricula = pkMatricula
            Fk_Professor = pkProfessor
            FK_Disciplina = pkDisciplina
            FK_Aluno = pkAluno
            Me.AppItem = appItem
        End Sub
    End Class

End Namespace
