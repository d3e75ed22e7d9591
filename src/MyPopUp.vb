' Hosts a user control inside a 10-pixel border on a form, with a save button below it, and sends
' closing and saving through actions the caller supplies. Callers set a close action and,
' optionally, a save action. The FormClosing handler cancels every close when there is no close
' action. Otherwise it runs that action and lets the form go only when asked to. Dismiss is the
' real way out, and it also runs when a MsgToDismiss reaches the form through the bus it registers
' with when built. A WarningOnDirty watches the form's controls and is tied to the save button.
Imports Gizmox.WebGUI.Common
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Bus
Imports InovarMais.Core.Web

Friend Partial Class MyPopUp
    Inherits FormBase
    Implements IHandle(Of MyPopUp.MsgToDismiss)

    Private Const BORDER_SIZE = 10

    Private pWhenClose As Action
    Private pWhenSave As Action

    Private pCloseUIAfterInvokeSave As Boolean
    Private pCloseUIAfterInvokeClose As Boolean
    Private pCanCloseMe As Boolean

    Private dirtyByWarning As WarningOnDirty = New WarningOnDirty()

    Public Sub New(ByVal container As UserControl)
        ' Esta chamada é requerida pelo Windows Form Designer.
        InitializeComponent()

        If IsInDesignMode Then Exit Sub

        ' Width and height add a border on each side, and the height also adds room for the save
        ' button. For example, a 300 by 200 container and a 25-pixel button give a form of 320 by
        ' 245.
        Me.Size = New Size(BORDER_SIZE + container.Width + BORDER_SIZE, BORDER_SIZE + container.Height + BORDER_SIZE + btnSave.Height)

        Me.Controls.Add(container)
        container.Location = New Point(BORDER_SIZE, BORDER_SIZE)

        Me.Update()

        Bus.Register(Me)
        InitialiseWatchingToDirty()
    End Sub

    Public Sub SetTitle(ByVal title As String)
        Me.Text = title.ToUpper.Trim
    End Sub

    Public Sub SetCloseAction()
        SetCloseAction(AddressOf Dismiss, False)
    End Sub
    ''' <summary>
    ''' Passing Nothing clears pCanCloseMe, so every later user attempt to close the window is
    ''' cancelled.
    ''' </summary>
    Public Sub SetCloseAction(ByVal whenClose As Action, Optional ByVal closeAfterInvokeClose As Boolean = False)
        pWhenClose = whenClose
        pCanCloseMe = whenClose IsNot Nothing
        pCloseUIAfterInvokeClose = closeAfterInvokeClose
    End Sub
    Public Sub SetSaveAction(ByVal whenSave As Action, Optional ByVal closeAfterInvokeSave As Boolean = False)
        pWhenSave = whenSave
        ' With no save action the button is hidden, and a click handler with nothing to run is
        ' skipped.
        btnSave.Visible = whenSave IsNot Nothing
        pCloseUIAfterInvokeSave = closeAfterInvokeSave
    End Sub

    Public Sub Dismiss()
        ' Unhooking the handler first keeps the close below from being cancelled or sent back into
        ' the close action.
        RemoveHandler FormClosing, AddressOf MyPopUp_FormClosing
        pWhenClose = Nothing
        pWhenSave = Nothing
        Me.DisposeChildren
        close
        dispose
    End Sub

    Public ReadOnly Property Identity() As String Implements Bus.IHaveAnIdentity.Identity
        Get
            Return SessionId
        End Get
    End Property

    Public Class MsgToDismiss
        Inherits MessageBase
        Public Sub New(ByVal source As String)
            MyBase.New(source)
        End Sub
    End Class

    Public Sub React(ByVal message As MyPopUp.MsgToDismiss) Implements IHandle(Of MyPopUp.MsgToDismiss).React
        Dismiss()
    End Sub

    Public Function IsDirty() As Boolean
        If dirtyByWarning Is Nothing Then Return False

        Return dirtyByWarning.IsInEditMode
    End Function
    Public Sub SetWarningsToEnableTo(status As Boolean)
        dirtyByWarning.SetWarningsToEnableTo(status)
    End Sub

    Private Sub MyPopUp_FormClosing(ByVal sender As Object, _
                                    ByVal e As Gizmox.WebGUI.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' This cancels the close unless a close action is set.
        If (pCanCloseMe AndAlso (pWhenClose IsNot Nothing)) = False Then
            e.Cancel = True
            Exit Sub
        End If

        pWhenClose.Invoke()

        If pCloseUIAfterInvokeClose Then
            Dismiss()
            Exit Sub
        End If

        ' The close action ran, but without the close flag the window stays open.
        e.Cancel = True
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If pWhenSave Is Nothing Then Exit Sub

        pWhenSave.Invoke()

        ' Without the flag, the window stays open after a save.
        If pCloseUIAfterInvokeSave Then Dismiss()
    End Sub

    Private Sub InitialiseWatchingToDirty()
        dirtyByWarning.SetControlsToHandlerWhenDirty(Me)
        dirtyByWarning.SetWarningControl(btnSave)
    End Sub
End Class
