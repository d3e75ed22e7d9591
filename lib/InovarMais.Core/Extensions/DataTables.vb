Namespace Extensions

    Public Module DataTables

        ''' <summary>
        ''' The column names of the table, in order.
        ''' </summary>
        <Extension()>
        Public Function ColumnNames(ByVal dt As DataTable) As IEnumerable(Of String)
            Return dt.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName).ToList()
        End Function

        ''' <summary>
        ''' The table as the bytes of an xlsx workbook: a header row with the column names, then one
        ''' row per data row.
        ''' </summary>
        <Extension()>
        Public Function ExportToNewByteXLSXArrayExcel(ByVal dt As DataTable) As Byte()
            Using ms As New IO.MemoryStream()
                dt.ToExcelStream(ms)
                Return ms.ToArray()
            End Using
        End Function

        ''' <summary>
        ''' Writes the table as an xlsx workbook into the stream, which is left open and positioned at
        ''' the end of what was written.
        ''' </summary>
        <Extension()>
        Public Sub ToExcelStream(ByVal dt As DataTable, ByVal output As IO.Stream)
            Dim workbook = New NPOI.XSSF.UserModel.XSSFWorkbook()
            Dim sheet = workbook.CreateSheet(NPOI.SS.Util.WorkbookUtil.CreateSafeSheetName(If(String.IsNullOrEmpty(dt.TableName), "Sheet1", dt.TableName)))

            Dim headerFont = workbook.CreateFont()
            headerFont.IsBold = True
            Dim headerStyle = workbook.CreateCellStyle()
            headerStyle.SetFont(headerFont)

            Dim dateStyle = workbook.CreateCellStyle()
            dateStyle.DataFormat = workbook.CreateDataFormat().GetFormat("dd-mm-yyyy")

            Dim header = sheet.CreateRow(0)
            For i = 0 To dt.Columns.Count - 1
                Dim cell = header.CreateCell(i)
                cell.SetCellValue(dt.Columns(i).ColumnName)
                cell.CellStyle = headerStyle
            Next

            For r = 0 To dt.Rows.Count - 1
                Dim row = sheet.CreateRow(r + 1)
                For i = 0 To dt.Columns.Count - 1
                    SetValue(row.CreateCell(i), Data.DataRows.Try(dt.Rows(r), dt.Columns(i).ColumnName), dateStyle)
                Next
            Next

            workbook.Write(output, True)

            If output.CanSeek Then output.Seek(0, IO.SeekOrigin.End)
        End Sub

        Private Sub SetValue(ByVal cell As NPOI.SS.UserModel.ICell, ByVal value As Object, ByVal dateStyle As NPOI.SS.UserModel.ICellStyle)
            If value Is Nothing Then Exit Sub

            Select Case Type.GetTypeCode(value.GetType())
                Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32,
                     TypeCode.Int64, TypeCode.UInt64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                    cell.SetCellValue(Convert.ToDouble(value))
                Case TypeCode.Boolean
                    cell.SetCellValue(CBool(value))
                Case TypeCode.DateTime
                    cell.SetCellValue(CDate(value))
                    cell.CellStyle = dateStyle
                Case Else
                    cell.SetCellValue(value.ToString())
            End Select
        End Sub

    End Module

End Namespace
