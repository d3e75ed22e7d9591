Namespace Extensions.Data

    Public Module DataRows

        ''' <summary>
        ''' The value of the row's column; Nothing when the column is missing or the value is DBNull.
        ''' Never throws.
        ''' </summary>
        <Extension()>
        Public Function [Try](ByVal row As DataRow, ByVal column As String) As Object
            Try
                If row Is Nothing OrElse row.Table Is Nothing OrElse Not row.Table.Columns.Contains(column) Then Return Nothing

                Dim value = row(column)
                If value Is DBNull.Value Then Return Nothing
                Return value
            Catch
                Return Nothing
            End Try
        End Function

    End Module

End Namespace
