Namespace Extensions

    Public Module Texts

        ''' <summary>
        ''' String.Format with the text as the format.
        ''' </summary>
        <Extension()>
        Public Function FormatWith(ByVal format As String, ByVal ParamArray args As Object()) As String
            Return String.Format(format, args)
        End Function

        ''' <summary>
        ''' True when the value contains, or matches as a Like pattern, any of the patterns
        ''' (case-insensitive).
        ''' </summary>
        <Extension()>
        Public Function LikeAny(ByVal value As String, ByVal ParamArray patterns As String()) As Boolean
            If value Is Nothing OrElse patterns Is Nothing Then Return False

            Dim v = value.ToLowerInvariant()
            For Each p In patterns
                If String.IsNullOrEmpty(p) Then Continue For

                Dim pat = p.ToLowerInvariant()
                If v.Contains(pat) Then Return True
                Try
                    If v Like "*" & pat & "*" Then Return True
                Catch ex As ArgumentException
                    ' Not a valid Like pattern: only the plain search above applies.
                End Try
            Next

            Return False
        End Function

    End Module

End Namespace
