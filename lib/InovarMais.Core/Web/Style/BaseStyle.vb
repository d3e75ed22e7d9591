Namespace Web.Style

    ''' <summary>
    ''' Styler of the controls of type T. Applying it sets the defaults (ApplyDefaultStyles) and then
    ''' calls, for each space-separated name in the control's CustomTemplate, the private method of the
    ''' styler with that name (case-insensitive) and one parameter of type T. Unknown names are ignored.
    ''' </summary>
    Public MustInherit Class BaseStyle(Of T As Control)
        Implements IStyle

        ' Controls already styled by a styler of this T; Apply skips them, ForceApply does not.
        Private Shared ReadOnly styled As New ConditionalWeakTable(Of Control, Object)

        Protected MustOverride Sub ApplyDefaultStyles(ByVal c As T)

        Public Sub Apply(ByVal c As Control) Implements IStyle.Apply
            If Not TypeOf c Is T Then Exit Sub

            Dim mark As Object = Nothing
            If styled.TryGetValue(c, mark) Then Exit Sub

            ApplyStyles(DirectCast(c, T))
        End Sub

        Public Sub ForceApply(ByVal c As Control) Implements IStyle.ForceApply
            If Not TypeOf c Is T Then Exit Sub

            ApplyStyles(DirectCast(c, T))
        End Sub

        Private Sub ApplyStyles(ByVal c As T)
            styled.Remove(c)
            styled.Add(c, Nothing)

            ApplyDefaultStyles(c)

            If String.IsNullOrEmpty(c.CustomTemplate) Then Exit Sub

            For Each name In c.CustomTemplate.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                Dim method = FindTemplateMethod(name, c.GetType())
                If method Is Nothing Then Continue For

                Try
                    method.Invoke(Me, New Object() {c})
                Catch ex As TargetInvocationException When ex.InnerException IsNot Nothing
                    Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
                End Try
            Next
        End Sub

        Private Function FindTemplateMethod(ByVal name As String, ByVal controlType As Type) As MethodInfo
            For Each m In Me.GetType().GetMethods(BindingFlags.Instance Or BindingFlags.NonPublic)
                If Not m.IsPrivate Then Continue For
                If Not String.Equals(m.Name, name, StringComparison.OrdinalIgnoreCase) Then Continue For

                Dim pars = m.GetParameters()
                If pars.Length <> 1 Then Continue For

                Dim parType = pars(0).ParameterType
                If parType.IsByRef Then parType = parType.GetElementType()
                If parType.IsAssignableFrom(controlType) Then Return m
            Next

            Return Nothing
        End Function

    End Class

End Namespace
