' Shows a form for recording or editing one student's behaviour entry and hands the actual editing
' and saving to ComportamentoControl. Each PopulateForm overload first runs Initialize, which
' turns dirty warnings off, puts the student's process number and name in the title and shows a
' browser text-length notice. It then fills the control and turns the warnings back on, so the
' call order matters. A successful save runs OnSaveAction and closes the form, and closing always
' reports through OnSaveOrCloseAction whether a save happened.
Imports InovarDal
Imports InovarDal.DALIDENT
Imports InovarMais.Core.Web
Imports InovarMais.Core.Shared
Imports InovarServices
Imports InovarServices.DALDTOs
Imports Gizmox.WebGUI.Forms
Imports InovarServices.GLOBAL_

Public Class JRegistoComportamentoAluno : Inherits FormBase

#Region "Atributos públicos"

    Public OnSaveAction As Action

    Public OnSaveOrCloseAction As Action(Of Boolean)

#End Region

#Region "Atributos privados"

    Private _dirtyWarning As New WarningOnDirty
    ''' <summary>
    ''' Stays False unless btnSave_Click gets success from the control, so a form closed without
    ''' saving reports False.
    ''' </summary>
    Dim _saved As Boolean = false

#End Region

#Region "Construtor"
    Public Sub New()

        InitializeComponent()

    End Sub
#End Region

    Public Sub PopulateForm(appItem As AppItem, pkTurma As Integer, pkProfessor As Integer, pkAluno As Integer, 
                            pkMatricula As Integer, pkDisciplina As Integer, appConfig As MyApplicationHelper,
                            pkLinhaMatricula As Integer)

        Me.Initialize(pkAluno)
        ComportamentoControl.PopulateForm(appItem, pkTurma, pkProfessor, pkAluno, pkMatricula, pkDisciplina, appConfig, pkLinhaMatricula)
        _dirtyWarning.SetWarningsToEnableTo(True)
    End Sub
    Public Sub PopulateForm(appItem As AppItem, pkTurma As Integer, pkProfessor As Integer, pkAluno As Integer,
                            pkMatricula As Integer, pkDisciplina As Integer, data as datetime, horaInicio As String, horaTermo As String, appConfig As MyApplicationHelper)

        Me.Initialize(pkAluno)
        ComportamentoControl.PopulateForm(appItem, pkTurma, pkProfessor, pkAluno, pkMatricula, pkDisciplina, data, horaInicio, horaTermo, appConfig)
        _dirtyWarning.SetWarningsToEnableTo(True)
    End Sub

    ''' <summary>
    ''' Edits an existing entry, so the student key comes from the entry's FK_Aluno rather than a
    ''' parameter.
    ''' </summary>
    Public Sub PopulateForm(pkTurma As Integer, pkProfessor As Integer, comportamento as DTOComportamentoAluno, 
                            appConfig As MyApplicationHelper, pkLinhaMatricula As Integer)

        Me.Initialize(comportamento.FK_Aluno)
        ComportamentoControl.PopulateForm(pkTurma, pkProfessor, comportamento, appConfig, pkLinhaMatricula)
        _dirtyWarning.SetWarningsToEnableTo(True)
    End Sub

    Private Sub Initialize(pkAluno As Integer)

        _dirtyWarning.SetWarningsToEnableTo(False)
        _dirtyWarning.SetOriginalWarningControlTemplate()

        Dim servicoAluno As New AlunoService()
        Dim aluno As IdentAluno = servicoAluno.DaDadosAlunoPeloPK(pkAluno)

        ' Appends to the current title, so a title "T" with process 123 becomes "T (123 - Name)".
        Me.Text = Me.Text & " (" & aluno.NumeroProcesso & " - " & aluno.Nome & ")"

        lblAviso.Visible = True
        ' This overwrites the designer text, which has "x" where the limit goes.
        lblAviso.Text = "Há navegadores (browsers) que poderão não suportar a visualização de textos com mais de " & EnsinoBasico.Utils.LimiteTamanhoTextoChrome & " caracteres."

    End Sub


#Region "Private methods"

    Private Sub btnClose_Click(sender As Object, e As EventArgs)

        Me.Close()
        Me.Dispose()
    End Sub


    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click

        ' Close and the callbacks run only when the control reports success; a failed save leaves
        ' the form open.
        _saved = ComportamentoControl.Save()
        if _saved Then
        
            if Not OnSaveAction Is Nothing Then
                OnSaveAction.Invoke()
            End If

            Me.Close()
            Me.Dispose()
        End If
        
    End Sub

    ''' <summary>
    ''' Fires on every close, whether after a save or not, and passes _saved so the caller can tell
    ''' which.
    ''' </summary>
    Private Sub JRegistoComportamentoAluno_FormClosed(sender As Object, e As EventArgs) Handles Me.FormClosed
        if Not OnSaveOrCloseAction Is Nothing Then
                OnSaveOrCloseAction.Invoke(_saved)
        End If
    End Sub

    Private Sub JRegistoComportamentoAluno_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The dirty-warning helper is tied to btnSave and watches the whole form as its controls
        ' change.
        _dirtyWarning.SetWarningControl(btnSave)
        _dirtyWarning.SetControlsToHandlerWhenDirty({Me})
    End Sub
#End Region


End Class
