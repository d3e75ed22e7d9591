Namespace Web.Extensions.UI

    Public Module DataGrids

        ''' <summary>
        ''' True when a cell click must be ignored: the grid has no rows, no current row, or the
        ''' click fell outside the data rows (a header, for instance).
        ''' </summary>
        Public Function SkipCellClick(ByVal grid As DataGridView, ByVal e As DataGridViewCellEventArgs) As Boolean
            If grid.Rows.Count = 0 Then Return True
            If grid.CurrentRow Is Nothing Then Return True
            Return e.RowIndex < 0 OrElse e.RowIndex > grid.Rows.Count - 1
        End Function

    End Module

End Namespace
