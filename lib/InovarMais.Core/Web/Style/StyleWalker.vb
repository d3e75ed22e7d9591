Namespace Web.Style

    ''' <summary>
    ''' Styles a form or user control and every control under it with the stylers of the root's own
    ''' assembly (a plain user control of another assembly, such as a module's screen in a host form,
    ''' brings its own): each control gets the styler whose type is the nearest in its inheritance chain.
    ''' </summary>
    Friend Module StyleWalker

        Private Const IGNORE_TAG As String = "IgnoreByReflection"

        ' One list of (styled type, styler) per assembly; each styler is created once.
        Private ReadOnly stylersByAssembly As New Dictionary(Of [Assembly], Dictionary(Of Type, IStyle))

        Friend Sub StyleTree(ByVal root As Control)
            StyleControl(root, root, GetStylers(root.GetType().Assembly))
        End Sub

        Private Sub StyleControl(ByVal c As Control, ByVal root As Control, ByVal stylers As Dictionary(Of Type, IStyle))
            If IsIgnored(c) Then Exit Sub
            ' A nested UserControlBase styles itself when its own Load runs.
            If c IsNot root AndAlso TypeOf c Is Web.UserControlBase Then Exit Sub
            If TypeOf c Is UserControl AndAlso c.GetType().Assembly IsNot root.GetType().Assembly Then stylers = GetStylers(c.GetType().Assembly)

            Dim styler = FindStyler(c.GetType(), stylers)
            If styler IsNot Nothing Then
                Try
                    styler.Apply(c)
                Catch ex As Exception
                    Trace.WriteLine(String.Format("Style of {0} ({1}) failed: {2}", c.Name, c.GetType().Name, ex.Message))
                End Try
            End If

            For Each child In c.Controls.Cast(Of Control)().ToList()
                StyleControl(child, root, stylers)
            Next
        End Sub

        Private Function IsIgnored(ByVal c As Control) As Boolean
            Return TypeOf c.Tag Is String AndAlso CStr(c.Tag) = IGNORE_TAG
        End Function

        Private Function FindStyler(ByVal controlType As Type, ByVal stylers As Dictionary(Of Type, IStyle)) As IStyle
            Dim t = controlType
            While t IsNot Nothing
                Dim styler As IStyle = Nothing
                If stylers.TryGetValue(t, styler) Then Return styler
                t = t.BaseType
            End While
            Return Nothing
        End Function

        Private Function GetStylers(ByVal asm As [Assembly]) As Dictionary(Of Type, IStyle)
            SyncLock stylersByAssembly
                Dim stylers As Dictionary(Of Type, IStyle) = Nothing
                If Not stylersByAssembly.TryGetValue(asm, stylers) Then
                    stylers = CreateStylers(asm)
                    stylersByAssembly(asm) = stylers
                End If
                Return stylers
            End SyncLock
        End Function

        Private Function CreateStylers(ByVal asm As [Assembly]) As Dictionary(Of Type, IStyle)
            Dim result As New Dictionary(Of Type, IStyle)

            Dim types As Type()
            Try
                types = asm.GetTypes()
            Catch ex As ReflectionTypeLoadException
                types = ex.Types.Where(Function(x) x IsNot Nothing).ToArray()
            End Try

            For Each t In types
                If Not t.IsClass OrElse t.IsAbstract OrElse Not t.IsPublic Then Continue For
                If Not GetType(IStyle).IsAssignableFrom(t) Then Continue For
                If t.GetConstructor(Type.EmptyTypes) Is Nothing Then Continue For

                Dim styledType = GetStyledType(t)
                If styledType Is Nothing OrElse result.ContainsKey(styledType) Then Continue For

                Try
                    result(styledType) = DirectCast(Activator.CreateInstance(t), IStyle)
                Catch ex As Exception
                    Trace.WriteLine(String.Format("Styler {0} could not be created: {1}", t.FullName, ex.Message))
                End Try
            Next

            Return result
        End Function

        ''' <summary>The T of the BaseStyle(Of T) the styler derives from.</summary>
        Private Function GetStyledType(ByVal stylerType As Type) As Type
            Dim t = stylerType
            While t IsNot Nothing
                If t.IsGenericType AndAlso t.GetGenericTypeDefinition() Is GetType(BaseStyle(Of )) Then
                    Return t.GetGenericArguments()(0)
                End If
                t = t.BaseType
            End While
            Return Nothing
        End Function

    End Module

End Namespace
