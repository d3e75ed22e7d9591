Namespace Extensions

    Public Module Enums

        ''' <summary>
        ''' Text of the member's Description attribute, or its name when it has none.
        ''' </summary>
        <Extension()>
        Public Function GetDescription(ByVal value As [Enum]) As String
            Dim name = value.ToString()
            Dim field = value.GetType().GetField(name)
            If field Is Nothing Then Return name

            Dim attr = field.GetCustomAttributes(GetType(System.ComponentModel.DescriptionAttribute), False) _
                            .Cast(Of System.ComponentModel.DescriptionAttribute)().FirstOrDefault()
            Return If(attr Is Nothing, name, attr.Description)
        End Function

    End Module

End Namespace
