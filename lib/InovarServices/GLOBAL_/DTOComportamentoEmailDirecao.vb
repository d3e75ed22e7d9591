Imports InovarDal.DataStructRegular
Imports InovarMais.Core.Shared

Namespace GLOBAL_

    ''' <summary>What the notice to school management about a new, changed or deleted behaviour needs.</summary>
    Public Class DTOComportamentoEmailDirecao
        ''' <summary>
        ''' The settings are used as they are. When this is Nothing, SendEmailToDirecao loads them
        ''' for PkTurma, or for the enrolment's class when PkTurma is 0 or less.
        ''' </summary>
        Public Property CComportamento As ConfigTurmaComportamento
        Public Property Comportamento As String = ""
        Public Property DataOcorrencia As Date
        Public Property HoraInicio As String = ""
        Public Property HoraFim As String = ""
        ''' <summary>
        ''' Matched against the settings' grades to find its description.
        ''' </summary>
        Public Property Grau As Integer
        Public Property IsNew As Boolean
        ''' <summary>
        ''' Checked before IsNew, so it wins when both are set.
        ''' </summary>
        Public Property IsDeleted As Boolean
        Public Property PkDisciplina As Integer
        ''' <summary>
        ''' When blank, the name is read from the subject table using PkDisciplina.
        ''' </summary>
        Public Property NomeDisciplina As String
        Public Property PkMatricula As Integer
        Public Property PkTurma As Integer
        Public Property PkProfessor As Integer
        Public Property NomeUser As String = ""
        Public Property AppItem As AppItem
        Public Property EmailSMTP As String = ""
        Public Property EmailLoginSMTP As String = ""
        Public Property EmailPasswSMTP As String = ""
        ''' <summary>
        ''' Used as given. EnviaEmail replaces 0 or less with 25.
        ''' </summary>
        Public Property EmailPortaSMTP As Integer
        Public Property EmailEnableSSL As Boolean
    End Class

End Namespace
