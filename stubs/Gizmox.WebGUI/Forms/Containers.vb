' Part of a stand-in for the Gizmox.WebGUI framework (a plain object model, no rendering): forms and containers.
Imports System.Drawing

Namespace Forms

    Public Class ContainerControl
        Inherits Control

        Public Property AutoValidate As AutoValidate = AutoValidate.EnablePreventFocusChange
        Public ReadOnly Property DockPadding As New DockPaddingEdges()
    End Class

    ' Load is raised once: when its form is shown, or when it is added under an already shown form.
    Public Class UserControl
        Inherits ContainerControl

        Public Event Load As EventHandler

        Public ReadOnly Property IsLoaded As Boolean

        Friend Sub RaiseLoadOnce()
            If _IsLoaded Then Return
            _IsLoaded = True
            OnLoad(EventArgs.Empty)
        End Sub

        Protected Overridable Sub OnLoad(ByVal e As EventArgs)
            RaiseEvent Load(Me, e)
        End Sub
    End Class

    Public Class Form
        Inherits ContainerControl

        Private _loaded As Boolean
        Private _closing As Boolean
        Private _closeAskedWhileClosing As Boolean

        Public Property FormBorderStyle As FormBorderStyle = FormBorderStyle.Sizable
        Public Property StartPosition As FormStartPosition
        Public Property MaximizeBox As Boolean = True
        Public Property MinimizeBox As Boolean = True

        Public ReadOnly Property IsShown As Boolean
        Public ReadOnly Property IsClosed As Boolean

        Public Event Load As EventHandler
        Public Event FormClosing As FormClosingEventHandler
        Public Event FormClosed As FormClosedEventHandler

        ' Never blocks: the form becomes the active one and the call returns at once.
        Public Function ShowDialog() As DialogResult
            Show()
            Return DialogResult.None
        End Function

        Public Sub Show()
            If IsDisposed OrElse IsClosed Then Return
            _IsShown = True
            Application.AddOpenForm(Me)
            If Not _loaded Then
                _loaded = True
                OnLoad(EventArgs.Empty)
            End If
            LoadUserControls()
        End Sub

        ' FormClosing (cancellable), then FormClosed once. A Close asked from inside a FormClosing handler
        ' is not run again; it makes the outer close finish even if the handler then cancels.
        Public Sub Close()
            If _closing Then
                _closeAskedWhileClosing = True
                Return
            End If
            If IsClosed OrElse Not IsShown Then Return
            _closing = True
            _closeAskedWhileClosing = False
            Try
                Dim e As New FormClosingEventArgs()
                OnFormClosing(e)
                If e.Cancel AndAlso Not _closeAskedWhileClosing Then Return
                _IsClosed = True
                Application.RemoveOpenForm(Me)
                OnFormClosed(New FormClosedEventArgs())
            Finally
                _closing = False
            End Try
        End Sub

        Protected Overridable Sub OnLoad(ByVal e As EventArgs)
            RaiseEvent Load(Me, e)
        End Sub

        Protected Overridable Sub OnFormClosing(ByVal e As FormClosingEventArgs)
            RaiseEvent FormClosing(Me, e)
        End Sub

        Protected Overridable Sub OnFormClosed(ByVal e As FormClosedEventArgs)
            RaiseEvent FormClosed(Me, e)
        End Sub

        ' Raises nothing; safe twice. An open form disposed outside its own close is destroyed: it
        ' leaves the open forms, closed, with no close events.
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If IsShown AndAlso Not IsClosed AndAlso Not _closing Then _IsClosed = True : Application.RemoveOpenForm(Me)
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ' A message box is an ordinary Form: a label "lblMessage" and a button "btnOK" that closes it.
    Public Class MessageBox
        Inherits Form

        Private ReadOnly _onClosed As EventHandler
        Private _notified As Boolean

        Private Sub New(ByVal text As String, ByVal caption As String, ByVal onClosed As EventHandler)
            _onClosed = onClosed
            Me.Text = If(caption, "")
            Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
            Me.StartPosition = FormStartPosition.CenterScreen
            ' Always this fixed size with a single OK button: there is no Show overload taking
            ' buttons or an icon, unlike the real MessageBox.
            Me.Size = New Size(320, 150)
            Dim lbl As New Label() With {.Name = "lblMessage", .Text = If(text, ""), .Location = New Point(10, 10), .Size = New Size(300, 80)}
            Dim btn As New Button() With {.Name = "btnOK", .Text = "OK", .Location = New Point(120, 95), .Size = New Size(80, 25)}
            AddHandler btn.Click, Sub() Close()
            Controls.Add(lbl)
            Controls.Add(btn)
        End Sub

        Public Overloads Shared Sub Show(ByVal text As String, Optional ByVal caption As String = "", Optional ByVal onClosed As EventHandler = Nothing)
            Dim box As New MessageBox(text, caption, onClosed)
            box.ShowDialog()
        End Sub

        Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
            MyBase.OnFormClosed(e)
            If _notified Then Return
            _notified = True
            If _onClosed IsNot Nothing Then _onClosed.Invoke(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class Panel
        Inherits Control
    End Class

    Public Class FlowLayoutPanel
        Inherits Panel
    End Class

    Public Class GroupBox
        Inherits Control

        Public Property FlatStyle As FlatStyle = FlatStyle.Standard
    End Class

    Public Class TabPage
        Inherits Panel
    End Class

    Public Class TabControl
        Inherits Control

        Public ReadOnly Property TabPages As New List(Of TabPage)
        Public Property SelectedItem As TabPage
    End Class

    ' The session-wide state of the host: the open forms, the client and the downloads.
    Public NotInheritable Class Application
        Private Sub New()
        End Sub

        Private Shared ReadOnly _openForms As New List(Of Form)
        Private Shared ReadOnly _downloads As New List(Of String)
        Private Shared ReadOnly _sessionId As String = Guid.NewGuid().ToString()
        Private Shared _downloadsFolder As String

        Public Shared ReadOnly Property OpenForms As IList(Of Form)
            Get
                Return _openForms.AsReadOnly()
            End Get
        End Property

        ''' <summary>
        ''' The open form shown most recently (Show moves a form to the end of the list), not one
        ''' tracked by user focus as in the real host.
        ''' </summary>
        Public Shared ReadOnly Property ActiveForm As Form
            Get
                Return If(_openForms.Count = 0, Nothing, _openForms(_openForms.Count - 1))
            End Get
        End Property

        Public Shared ReadOnly Property SessionId As String
            Get
                Return _sessionId
            End Get
        End Property

        ''' <summary>
        ''' A fixed loopback default rather than the address of a real client request.
        ''' </summary>
        Public Shared Property CallerIP As String = "127.0.0.1"

        Public Shared Property DownloadsFolder As String
            Get
                If String.IsNullOrEmpty(_downloadsFolder) Then
                    Dim env As String = Environment.GetEnvironmentVariable("GIZMOX_DOWNLOADS")
                    _downloadsFolder = If(String.IsNullOrEmpty(env), IO.Path.Combine(IO.Path.GetTempPath(), "downloads"), env)
                End If
                Return _downloadsFolder
            End Get
            Set(ByVal value As String)
                _downloadsFolder = value
            End Set
        End Property

        Public Shared ReadOnly Property Downloads As IList(Of String)
            Get
                Return _downloads.AsReadOnly()
            End Get
        End Property

        ' Writes a download to DownloadsFolder (a numeric suffix when the name is taken) and returns its path.
        Public Shared Function Download(ByVal data As Byte(), ByVal fileName As String, ByVal contentType As String) As String
            Dim folder As String = DownloadsFolder
            IO.Directory.CreateDirectory(folder)
            If String.IsNullOrEmpty(fileName) Then fileName = "download"
            fileName = IO.Path.GetFileName(fileName)
            Dim path As String = IO.Path.Combine(folder, fileName)
            Dim n As Integer = 1
            While IO.File.Exists(path)
                path = IO.Path.Combine(folder, IO.Path.GetFileNameWithoutExtension(fileName) & "_" & n & IO.Path.GetExtension(fileName))
                n += 1
            End While
            IO.File.WriteAllBytes(path, If(data, New Byte() {}))
            SyncLock _downloads
                _downloads.Add(path)
            End SyncLock
            Return path
        End Function

        Public Shared Sub Reset()
            SyncLock _openForms
                _openForms.Clear()
            End SyncLock
            SyncLock _downloads
                _downloads.Clear()
            End SyncLock
        End Sub

        Friend Shared Sub AddOpenForm(ByVal f As Form)
            SyncLock _openForms
                _openForms.Remove(f)
                _openForms.Add(f)
            End SyncLock
        End Sub

        Friend Shared Sub RemoveOpenForm(ByVal f As Form)
            SyncLock _openForms
                _openForms.Remove(f)
            End SyncLock
        End Sub
    End Class

End Namespace
