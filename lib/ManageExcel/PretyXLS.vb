''' <summary>
''' Builds an Excel 97-2003 (.xls) workbook row by row, with NPOI's HSSF model.
''' </summary>
Public Class PretyXLS

    Private _workbook As NPOI.HSSF.UserModel.HSSFWorkbook
    Private _sheet As NPOI.SS.UserModel.ISheet
    Private _nextRow As Integer

    ' Cell styles are shared between cells of the same look (a workbook holds at most 4000).
    Private ReadOnly _styles As New Dictionary(Of String, NPOI.SS.UserModel.ICellStyle)

    ''' <summary>
    ''' One cell of a row: its value, how many columns it spans, its font colour (an Excel colour
    ''' index; 64 is Automatic) and its horizontal alignment.
    ''' </summary>
    Public Class Cell
        Public ReadOnly Property Value As Object
        Public ReadOnly Property ColumnSpan As Integer
        Public ReadOnly Property ColorIndex As Integer
        Public ReadOnly Property Alignment As NPOI.SS.UserModel.HorizontalAlignment

        Public Sub New(ByVal value As Object, ByVal columnSpan As Integer, ByVal colorIndex As Integer, ByVal alignment As NPOI.SS.UserModel.HorizontalAlignment)
            Me.Value = value
            Me.ColumnSpan = Math.Max(1, columnSpan)
            Me.ColorIndex = colorIndex
            Me.Alignment = alignment
        End Sub
    End Class

    Public Sub New()
        _workbook = New NPOI.HSSF.UserModel.HSSFWorkbook()
    End Sub

    ''' <summary>
    ''' Starts a new workbook with one sheet of that name.
    ''' </summary>
    Public Sub CreatSingleShet(ByVal name As String)
        _workbook = New NPOI.HSSF.UserModel.HSSFWorkbook()
        _styles.Clear()
        _sheet = _workbook.CreateSheet(NPOI.SS.Util.WorkbookUtil.CreateSafeSheetName(name))
        _nextRow = 0
    End Sub

    ''' <summary>
    ''' Appends a row below the last one: the cells in order from column firstColumn, with fonts of
    ''' fontSize points.
    ''' </summary>
    Public Sub AddRow(ByVal cells As Cell(), ByVal fontSize As Integer, ByVal firstColumn As Integer)
        If _sheet Is Nothing Then CreatSingleShet("Sheet1")

        Dim row = _sheet.CreateRow(_nextRow)
        Dim column = firstColumn

        For Each c In cells
            Dim xlsCell = row.CreateCell(column)
            SetValue(xlsCell, c.Value)
            xlsCell.CellStyle = GetStyle(fontSize, c.ColorIndex, c.Alignment, TypeOf c.Value Is Date)

            If c.ColumnSpan > 1 Then
                _sheet.AddMergedRegion(New NPOI.SS.Util.CellRangeAddress(_nextRow, _nextRow, column, column + c.ColumnSpan - 1))
            End If
            column += c.ColumnSpan
        Next

        _nextRow += 1
    End Sub

    ''' <summary>
    ''' The workbook as the bytes of an .xls file.
    ''' </summary>
    Public ReadOnly Property AsByteArray As Byte()
        Get
            If _sheet Is Nothing Then CreatSingleShet("Sheet1")

            Using ms As New IO.MemoryStream()
                _workbook.Write(ms, True)
                Return ms.ToArray()
            End Using
        End Get
    End Property

    Private Sub SetValue(ByVal xlsCell As NPOI.SS.UserModel.ICell, ByVal value As Object)
        If value Is Nothing OrElse value Is DBNull.Value Then Exit Sub

        Select Case Type.GetTypeCode(value.GetType())
            Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32,
                 TypeCode.Int64, TypeCode.UInt64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                xlsCell.SetCellValue(Convert.ToDouble(value))
            Case TypeCode.Boolean
                xlsCell.SetCellValue(CBool(value))
            Case TypeCode.DateTime
                xlsCell.SetCellValue(CDate(value))
            Case Else
                xlsCell.SetCellValue(value.ToString())
        End Select
    End Sub

    Private Function GetStyle(ByVal fontSize As Integer, ByVal colorIndex As Integer, ByVal alignment As NPOI.SS.UserModel.HorizontalAlignment, ByVal asDate As Boolean) As NPOI.SS.UserModel.ICellStyle
        Dim key = String.Join("|", fontSize, colorIndex, CInt(alignment), asDate)

        Dim style As NPOI.SS.UserModel.ICellStyle = Nothing
        If _styles.TryGetValue(key, style) Then Return style

        Dim font = _workbook.CreateFont()
        If fontSize > 0 Then font.FontHeightInPoints = fontSize
        font.Color = CShort(colorIndex)

        style = _workbook.CreateCellStyle()
        style.SetFont(font)
        style.Alignment = alignment
        If asDate Then style.DataFormat = _workbook.CreateDataFormat().GetFormat("dd-mm-yyyy")

        _styles(key) = style
        Return style
    End Function

End Class
