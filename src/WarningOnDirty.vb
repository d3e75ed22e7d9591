Imports Gizmox.WebGUI.Forms

Namespace Global.EnsinoBasico

    ''' <summary>
    ''' Watches a screen's input controls and, after an edit, shows its save button in the alert
    ''' style until the screen is reset.
    ''' </summary>
    Public Class WarningOnDirty

        ''' <summary>
        ''' Starts True, so edits count from construction until SetWarningsToEnableTo(False) is
        ''' called.
        ''' </summary>
        Private _enabled As Boolean = True
        Private _isInEditMode As Boolean
        Private _warningControl As Button
        ''' <summary>
        ''' The button's template as it was when SetWarningControl ran; clearing edit mode restores
        ''' it, and AlertTemplate picks the alert variant from it.
        ''' </summary>
        Private _originalTemplate As String

        Public Property IsInEditMode As Boolean
            Get
                Return _isInEditMode
            End Get
            Set(ByVal value As Boolean)
                _isInEditMode = value
                ' Every assignment applies a template again, even False over False; ApplyTemplate
                ' then skips it when nothing would change.
                ApplyTemplate(If(value, AlertTemplate(), _originalTemplate))
            End Set
        End Property

        ''' <summary>
        ''' False while code fills the screen, so those changes do not count as edits.
        ''' </summary>
        Public Sub SetWarningsToEnableTo(ByVal enabled As Boolean)
            _enabled = enabled
        End Sub

        Public Sub SetWarningControl(ByVal ctrl As Button)
            _warningControl = ctrl
            ' Call this before edits start, while the button shows its normal template: edits made
            ' with no button set only flip the flag, and setting the button later does not restyle
            ' it.
            _originalTemplate = ctrl.CustomTemplate
        End Sub

        Public Sub SetOriginalWarningControlTemplate()
            IsInEditMode = False
        End Sub

        Public Sub SetControlsToHandlerWhenDirty(ByVal ParamArray controls As Control())
            For Each c As Control In controls
                Watch(c)
            Next
        End Sub

        Private Sub Watch(ByVal c As Control)
            ' TextBoxBase covers both TextBox and MaskedTextBox; other control types are not
            ' hooked themselves, but their children are still walked below.
            If TypeOf c Is TextBoxBase Then
                AddHandler c.TextChanged, AddressOf OnEdit
            ElseIf TypeOf c Is CheckBox Then
                AddHandler CType(c, CheckBox).CheckedChanged, AddressOf OnEdit
            ElseIf TypeOf c Is ComboBox Then
                AddHandler CType(c, ComboBox).SelectedIndexChanged, AddressOf OnEdit
            ElseIf TypeOf c Is MonthCalendar Then
                AddHandler CType(c, MonthCalendar).ValueChanged, AddressOf OnEdit
            ElseIf TypeOf c Is DataGridView Then
                AddHandler CType(c, DataGridView).CellEndEdit, AddressOf OnEdit
            End If
            ' The recursion means that passing a container watches every nested input present now;
            ' controls added later are not hooked.
            For Each child As Control In c.Controls
                Watch(child)
            Next
        End Sub

        Private Sub OnEdit(ByVal sender As Object, ByVal e As EventArgs)
            If _enabled Then IsInEditMode = True
        End Sub

        Private Function AlertTemplate() As String
            ' "BtGravarGrandeInativo" gives "AlertGravarGrande"; any other original, including
            ' Nothing, gives "AlertGravar".
            Return If(_originalTemplate = "BtGravarGrandeInativo", "AlertGravarGrande", "AlertGravar")
        End Function

        Private Sub ApplyTemplate(ByVal template As String)
            If _warningControl Is Nothing OrElse _warningControl.CustomTemplate = template Then Return
            _warningControl.CustomTemplate = template
            Call New ButtonStyler().ForceApply(_warningControl)
        End Sub

    End Class

End Namespace
