Namespace Global.EnsinoBasico

    ''' <summary>
    ''' The signed-in user's context, built by the host application after sign-in.
    ''' </summary>
    Public Class MyApplicationHelper

        ''' <summary>
        ''' Integers here default to 0 until the host fills them in after sign-in; nothing in this
        ''' class validates them.
        ''' </summary>
        Public Property Escola_ID As Integer
        ''' <summary>
        ''' Not created here, so it is Nothing until the host assigns a school year.
        ''' </summary>
        Public Property AnoLectivo As AnoLetivo
        Public Property User_IdUtilizador As Integer
        Public Property User_TipoUtilizador As Integer
        Public Property User_Nome As String
        Public Property User_IdProfessor As Integer
        Public Property User_E_CoordenadorEscola As Boolean
        ''' <summary>
        ''' Created with the helper, so ConfigExtra and ConfigEmail are never Nothing unless
        ''' replaced; every flag starts False and every mail string starts as Nothing.
        ''' </summary>
        Public Property ConfigExtra As New ConfiguracaoExtra
        Public Property ConfigEmail As New ConfiguracaoEmail

        ''' <summary>
        ''' Permission flags of the signed-in user.
        ''' </summary>
        Public Class ConfiguracaoExtra
            ''' <summary>
            ''' All twelve flags default to False, so any flag the host never sets stays off.
            ''' </summary>
            Public Property AcoesDiscAluno_ControloTotal As Boolean
            Public Property AcoesDiscAlunoTurma_ControloTotal As Boolean
            Public Property AcoesDiscAlunoTurma_ApenasConsulta As Boolean
            Public Property AcoesDiscRelator_ControloTotal As Boolean
            Public Property AcoesDiscRelator_Consulta As Boolean
            Public Property AcoesDiscAddEdit_ControloTotal As Boolean
            Public Property AcoesDiscAddEdit_EdicaoAvancada As Boolean
            Public Property AcoesDiscAddEdit_UsaComportamentos As Boolean
            Public Property AcoesDiscAddEdit_UsaRelator As Boolean
            Public Property ComportAlunoAddEdit_ControloTotal As Boolean
            Public Property ComportAlunoMatric_ControloTotal As Boolean
            Public Property PesquisaDocentes_ControloTotal As Boolean
        End Class

        ''' <summary>
        ''' The school's mail settings.
        ''' </summary>
        Public Class ConfiguracaoEmail
            Public Property Escola_Email As String
            Public Property EmailSMTP As String
            Public Property EmailLoginSMTP As String
            Public Property EmailPasswSMTP As String
            ''' <summary>
            ''' Held as text rather than a number, so nothing here checks that it is a valid port.
            ''' </summary>
            Public Property EmailPortaSMTP As String
            Public Property EmailEnableSSL As Boolean
        End Class

    End Class

    ''' <summary>
    ''' A school year: its number (2026 for 2026/27) and the first and last day of each period.
    ''' </summary>
    Public Class AnoLetivo
        Public Property Inteiro As Integer
        ''' <summary>
        ''' Each date is Date.MinValue until set, and nothing here checks that a period's start
        ''' comes before its end or that the periods follow one another.
        ''' </summary>
        Public Property Inicio1P As Date
        Public Property Fim1P As Date
        Public Property Inicio2P As Date
        Public Property Fim2P As Date
        Public Property Inicio3P As Date
        Public Property Fim3P As Date
    End Class

End Namespace
