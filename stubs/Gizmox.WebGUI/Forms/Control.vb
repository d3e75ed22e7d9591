' Part of a stand-in for the Gizmox.WebGUI framework (a plain object model, no rendering): Control and its collection.
Imports System.Drawing

Namespace Forms

    Public Class Control
        Inherits System.ComponentModel.Component

        Private _text As String = ""
        Private _controls As ControlCollection

        Public Sub New()
            _controls = New ControlCollection(Me)
        End Sub

        Public Property Name As String = ""
        Public Property TabIndex As Integer
        Public Property TabStop As Boolean = True
        Public Property Visible As Boolean = True
        Public Property Enabled As Boolean = True
        Public Property Tag As Object
        Public Property Anchor As AnchorStyles = AnchorStyles.Top Or AnchorStyles.Left
        Public Property Dock As DockStyle
        Public Property BackColor As Color = Color.Empty
        Public Property ForeColor As Color = Color.Empty
        Public Property Font As Font
        Public Property Cursor As Cursor = Cursors.Default
        Public Property Padding As Padding
        Public Property Margin As Padding = New Padding(3)
        Public Property AutoSize As Boolean
        Public Property CustomTemplate As String
        Public Property CustomStyle As String
        Public Property AllowDrag As Boolean
        Public Property BorderColor As BorderColor
        Public Property BorderStyle As BorderStyle
        Public Property BorderWidth As BorderWidth
        Public Property CausesValidation As Boolean = True
        Public Property Left As Integer
        Public Property Top As Integer
        Public Property Width As Integer
        Public Property Height As Integer

        Public Event Click As EventHandler
        Public Event TextChanged As EventHandler

        Public Overridable Property Text As String
            Get
                Return _text
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then value = ""
                If value = _text Then Return
                _text = value
                OnTextChanged(EventArgs.Empty)
            End Set
        End Property

        Public Property Location As Point
            Get
                Return New Point(Left, Top)
            End Get
            Set(ByVal value As Point)
                Left = value.X
                Top = value.Y
            End Set
        End Property

        Public Property Size As Size
            Get
                Return New Size(Width, Height)
            End Get
            Set(ByVal value As Size)
                Width = value.Width
                Height = value.Height
            End Set
        End Property

        Public ReadOnly Property Right As Integer
            Get
                Return Left + Width
            End Get
        End Property

        Public Property Parent As Control

        Public ReadOnly Property Controls As ControlCollection
            Get
                Return _controls
            End Get
        End Property

        Public ReadOnly Property HasChildren As Boolean
            Get
                Return _controls.Count > 0
            End Get
        End Property

        Public ReadOnly Property IsDisposed As Boolean

        ' There is no designer here.
        Protected ReadOnly Property IsInDesignMode As Boolean
            Get
                Return False
            End Get
        End Property

        ' The web session of this host (one per process).
        Protected ReadOnly Property SessionId As String
            Get
                Return Application.SessionId
            End Get
        End Property

        ' The Form at the top of the Parent chain (itself when it is a Form), or Nothing.
        Public Function FindForm() As Form
            Dim c As Control = Me
            Dim found As Form = Nothing
            While c IsNot Nothing
                If TypeOf c Is Form Then found = DirectCast(c, Form)
                c = c.Parent
            End While
            Return found
        End Function

        ''' <summary>
        ''' Moves no focus: it only reports whether the control is enabled and visible, whereas the
        ''' real Focus gives the control input focus.
        ''' </summary>
        Public Function Focus() As Boolean
            Return Enabled AndAlso Visible
        End Function

        ''' <summary>
        ''' Update, SuspendLayout and both ResumeLayout overloads do nothing here, since no layout
        ''' or painting happens in this stub.
        ''' </summary>
        Public Sub Update()
        End Sub

        Public Sub SuspendLayout()
        End Sub

        Public Sub ResumeLayout()
        End Sub

        Public Sub ResumeLayout(ByVal performLayout As Boolean)
        End Sub

        Public Sub UnregisterClientAction()
        End Sub

        ' Simulated user click (the host and the tests call it).
        Public Overridable Sub PerformClick()
            OnClick(EventArgs.Empty)
        End Sub

        Protected Overridable Sub OnClick(ByVal e As EventArgs)
            RaiseEvent Click(Me, e)
        End Sub

        Protected Overridable Sub OnTextChanged(ByVal e As EventArgs)
            RaiseEvent TextChanged(Me, e)
        End Sub

        ' Idempotent and silent; a disposed child stays in its parent's Controls.
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            _IsDisposed = True
            MyBase.Dispose(disposing)
        End Sub

        ' Raises Load on every UserControl under this control not yet loaded, in tree order.
        Friend Sub LoadUserControls()
            For Each child As Control In _controls.ToArray()
                If TypeOf child Is UserControl Then DirectCast(child, UserControl).RaiseLoadOnce()
                child.LoadUserControls()
            Next
        End Sub

        Public Overrides Function ToString() As String
            Return Me.GetType().Name & ": " & Name
        End Function
    End Class

    Public Class ControlCollection
        Inherits ItemList(Of Control)

        Private ReadOnly _owner As Control

        Public Sub New(ByVal owner As Control)
            _owner = owner
        End Sub

        ' Sets Parent; under a shown form the added UserControls get their Load.
        Public Sub Add(ByVal value As Control)
            If value Is Nothing Then Return
            If value.Parent IsNot Nothing AndAlso value.Parent IsNot _owner Then value.Parent.Controls.Remove(value)
            If Not _items.Contains(value) Then _items.Add(value)
            value.Parent = _owner
            Dim f As Form = _owner.FindForm()
            If f IsNot Nothing AndAlso f.IsShown Then
                If TypeOf value Is UserControl Then DirectCast(value, UserControl).RaiseLoadOnce()
                value.LoadUserControls()
            End If
        End Sub

        Public Sub Remove(ByVal value As Control)
            If _items.Remove(value) Then value.Parent = Nothing
        End Sub

        Public Sub Clear()
            For Each c As Control In _items.ToArray()
                c.Parent = Nothing
            Next
            _items.Clear()
        End Sub

        Friend Function ToArray() As Control()
            Return _items.ToArray()
        End Function
    End Class

End Namespace
