' Part of a stand-in for the Gizmox.WebGUI framework (a plain object model, no rendering): buttons, labels, text boxes.
Imports System.Drawing
Imports Gizmox.WebGUI.Common.Resources

Namespace Forms

    Public Class ButtonBase
        Inherits Control

        Public Property FlatStyle As FlatStyle = FlatStyle.Standard
    End Class

    Public Class FlatButtonAppearance
        Public Property MouseOverBackColor As Color = Color.Empty
        Public Property BorderSize As Integer = 1
    End Class

    Public Class Button
        Inherits ButtonBase

        Public Property BackgroundImage As ResourceHandle
        Public Property BackgroundImageLayout As ImageLayout = ImageLayout.Tile
        Public ReadOnly Property FlatAppearance As New FlatButtonAppearance()
    End Class

    Public Class CheckBox
        Inherits ButtonBase

        Private _checked As Boolean

        Public Property CheckAlign As ContentAlignment = ContentAlignment.MiddleLeft

        Public Event CheckedChanged As EventHandler

        ' Setting a different value raises CheckedChanged.
        Public Property Checked As Boolean
            Get
                Return _checked
            End Get
            Set(ByVal value As Boolean)
                If value = _checked Then Return
                _checked = value
                OnCheckedChanged(EventArgs.Empty)
            End Set
        End Property

        Protected Overridable Sub OnCheckedChanged(ByVal e As EventArgs)
            RaiseEvent CheckedChanged(Me, e)
        End Sub

        ' A user click toggles Checked (CheckedChanged) and then raises Click.
        Public Overrides Sub PerformClick()
            Checked = Not Checked
            MyBase.PerformClick()
        End Sub
    End Class

    Public Class RadioButton
        Inherits ButtonBase

        Public Property CheckAlign As ContentAlignment = ContentAlignment.MiddleLeft
    End Class

    Public Class Label
        Inherits Control

        Public Property TextAlign As ContentAlignment = ContentAlignment.TopLeft
    End Class

    Public Class TextBoxBase
        Inherits Control

        Public Property [ReadOnly] As Boolean

        Public Event EnterKeyDown As KeyEventHandler

        ' Simulated Enter key in the box.
        Public Sub PerformEnterKeyDown()
            OnEnterKeyDown(New KeyEventArgs())
        End Sub

        Protected Overridable Sub OnEnterKeyDown(ByVal e As KeyEventArgs)
            RaiseEvent EnterKeyDown(Me, e)
        End Sub
    End Class

    Public Class TextBox
        Inherits TextBoxBase

        Public Property Multiline As Boolean
        Public Property ScrollBars As ScrollBars
        Public Property MaxLength As Integer = 32767
        Public Property TextAlign As HorizontalAlignment = HorizontalAlignment.Left
    End Class

    ' Not a TextBox: callers test TypeOf TextBox before TypeOf MaskedTextBox.
    Public Class MaskedTextBox
        Inherits TextBoxBase

        Public Property Mask As String = ""

        ' Nothing typed: the browser sends the mask's literals, each input position as a blank ("  :  ").
        Public Overrides Property Text As String
            Get
                If MyBase.Text <> "" OrElse Mask = "" Then Return MyBase.Text
                Return System.Text.RegularExpressions.Regex.Replace(Mask, "[#09LlAaC&?]", " ")
            End Get
            Set(ByVal value As String)
                MyBase.Text = value
            End Set
        End Property
    End Class

    ' Client-side validation rule of a text box; only built and handed around.
    Public Class TextBoxValidation
        Public Sub New(ByVal validator As String, ByVal errorMessage As String, ByVal allowedChars As String)
            Me.Validator = validator
            Me.ErrorMessage = errorMessage
            Me.AllowedChars = allowedChars
        End Sub

        Public ReadOnly Property Validator As String
        Public ReadOnly Property ErrorMessage As String
        Public ReadOnly Property AllowedChars As String
    End Class

End Namespace
