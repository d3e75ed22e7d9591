' Styles Visual WebGUI DataGridView controls through the BaseStyle base class, which receives
' controls through the IStyle Apply and ForceApply members and passes them on to
' ApplyDefaultStyles. The default pass builds three separate cell style objects, one each for
' alternating rows, column headers and ordinary rows, and all three format with the pt-PT culture.
' It then turns off row editing, resizing and row headers. The private variants each overwrite a
' few of the same grid properties, so whichever runs last decides those properties. The shared
' helpers restyle one cell on the row that LastRow returns for a grid.
Option Explicit On
Option Strict On

Imports InovarMais.Core.Web.Style
Imports Gizmox.WebGUI.Forms


Public Class DataGridViewStyler
    Inherits BaseStyle(Of DataGridView)
    Implements IStyle


    Protected Overrides Sub ApplyDefaultStyles(ByVal c As DataGridView)
        ' A grid whose CustomTemplate is exactly "NoStyler" keeps all its current settings;
        ' without an Option Compare statement the string comparison is binary, so it is
        ' case-sensitive.
        If c.CustomTemplate = ("NoStyler") Then Exit Sub

        ' One culture instance is the FormatProvider for all three styles, so headers, rows and
        ' alternate rows format numbers and dates the same way, for example with a comma as the
        ' decimal separator.
        Dim Pt = New Globalization.CultureInfo("pt-PT")


        'Alternating Style 
        Dim styAlt = New DataGridViewCellStyle()
        ' Every second row gets this grey fill; NoAlternatingRows and TemporarioNovoStyle remove
        ' it by assigning an empty style.
        styAlt.BackColor = Drawing.Color.FromArgb(240, 240, 240)
        styAlt.FormatProvider = Pt

        'Colunas Style 
        Dim styCol = New DataGridViewCellStyle()
        styCol.Alignment = DataGridViewContentAlignment.MiddleCenter
        styCol.BackColor = Drawing.SystemColors.Control
        ' CType(0, Byte) is the character-set argument of the Font constructor, and 8.25! is a
        ' Single literal, because Option Strict On rejects an implicit narrowing from Double to
        ' Single.
        styCol.Font = New Drawing.Font("Tahoma", 8.25!, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CType(0, Byte))
        styCol.ForeColor = Drawing.Color.Blue
        styCol.FormatProvider = Pt
        styCol.SelectionBackColor = Drawing.SystemColors.Highlight
        styCol.SelectionForeColor = Drawing.SystemColors.HighlightText
        styCol.WrapMode = DataGridViewTriState.[True]

        'row 
        Dim styrow = New DataGridViewCellStyle()
        styrow.Font = New Drawing.Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        styrow.ForeColor = Drawing.Color.DimGray
        styrow.FormatProvider = Pt
        styrow.SelectionBackColor = Drawing.Color.FromArgb(192, 192, 255)
        styrow.SelectionForeColor = Drawing.Color.DimGray
        ' Cells whose value is null or DBNull show blank text.
        styrow.NullValue = ""

        ' Users can't add, delete or resize rows; AllowUserToInsertAndDelete turns back on only
        ' the add and delete flags.
        c.AllowUserToAddRows = False
        c.AllowUserToDeleteRows = False

        c.AllowUserToResizeColumns = False
        c.AllowUserToResizeRows = False

        c.AlternatingRowsDefaultCellStyle = styAlt
        c.BackgroundColor = Drawing.Color.White

        c.BorderColor = Drawing.Color.GhostWhite
        c.BorderStyle = BorderStyle.Fixed3D
        ' With no cell borders, a GridColor draws no lines until CellBorderStyle is Single again,
        ' as NoAlternatingRows and TemporarioNovoStyle set it.
        c.CellBorderStyle = DataGridViewCellBorderStyle.None
        c.ColumnHeadersDefaultCellStyle = styCol
        c.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing

        ' The header starts at 26; HeaderMMaior raises it to 35 and HeaderMaior to 45.
        c.ColumnHeadersHeight = 26
        c.RowHeadersVisible = False
        ' The width is stored even though row headers are hidden, so turning RowHeadersVisible
        ' back on shows them 50 wide.
        c.RowHeadersWidth = 50
        c.RowsDefaultCellStyle = styrow
        ' Only a vertical scroll bar is shown; BothScroolBars allows both directions.
        c.ScrollBars = ScrollBars.Vertical
    End Sub

    ''' <summary>
    ''' Shadows hides the base Apply of the same name, and the Implements clause routes IStyle.Apply
    ''' calls here, which pass the control unchanged to the base implementation.
    ''' </summary>
    Public Shadows Sub Apply(ByVal c As Gizmox.WebGUI.Forms.Control) Implements InovarMais.Core.Web.Style.IStyle.Apply
        MyBase.Apply(c)
    End Sub

    ''' <summary>
    ''' IStyle.ForceApply calls arrive here and go unchanged to the base ForceApply.
    ''' </summary>
    Public Shadows Sub ForceApply(ByVal c As Gizmox.WebGUI.Forms.Control) Implements InovarMais.Core.Web.Style.IStyle.ForceApply
        MyBase.ForceApply(c)
    End Sub

    Private Sub BothScroolBars(ByVal c As DataGridView)
        c.ScrollBars = ScrollBars.Both
    End Sub

    Private Sub FullRowSelect(ByVal c As DataGridView)
        c.SelectionMode = DataGridViewSelectionMode.FullRowSelect
    End Sub

    Private Sub AllowUserToInsertAndDelete(ByVal c As DataGridView)
        c.AllowUserToAddRows = True
        c.AllowUserToDeleteRows = True
    End Sub

    Private Sub NoAlternatingRows(ByVal c As DataGridView)
        c.RowHeadersVisible = False
        ' An empty style clears the grey alternate fill, so alternate rows fall back to the rows
        ' style.
        c.AlternatingRowsDefaultCellStyle = New DataGridViewCellStyle
        c.GridColor = Drawing.Color.Silver
        c.BorderWidth = 1
        c.CellBorderStyle = DataGridViewCellBorderStyle.Single

    End Sub

    Private Sub BorderPopUp(ByVal c As DataGridView)
        c.BorderColor = Drawing.Color.LightSteelBlue
        c.BorderWidth = 1
        c.BorderStyle = BorderStyle.FixedSingle
    End Sub

    Private Sub BlackTextHeader(ByVal c As DataGridView)
        Dim styCol = New DataGridViewCellStyle()
        styCol.Alignment = DataGridViewContentAlignment.MiddleCenter
        styCol.BackColor = Drawing.SystemColors.Control
        styCol.Font = New Drawing.Font("Trebuchet MS", 8.25!, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CType(0, Byte))
        styCol.ForeColor = Drawing.Color.Black
        styCol.SelectionBackColor = Drawing.SystemColors.Highlight
        styCol.SelectionForeColor = Drawing.SystemColors.HighlightText
        styCol.WrapMode = DataGridViewTriState.[True]

        c.ColumnHeadersDefaultCellStyle = styCol

    End Sub

    Private Sub TemporarioNovoStyle(ByVal c As DataGridView)
        ' This header style sets no FormatProvider, so once it is assigned the header no longer
        ' carries the pt-PT provider of the default header style.
        Dim styCol = New DataGridViewCellStyle()
        styCol.Alignment = DataGridViewContentAlignment.MiddleCenter
        styCol.BackColor = Drawing.SystemColors.Control
        styCol.Font = New Drawing.Font("Trebuchet MS", 8.25!, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CType(0, Byte))
        styCol.ForeColor = Drawing.Color.Black
        styCol.SelectionBackColor = Drawing.SystemColors.Highlight
        styCol.SelectionForeColor = Drawing.SystemColors.HighlightText
        styCol.WrapMode = DataGridViewTriState.[True]

        ' Two colours are changed on the grid's existing rows style instead of a new one being
        ' assigned, so the font and null text it already holds stay in place.
        c.RowsDefaultCellStyle.SelectionBackColor = System.Drawing.ColorTranslator.FromHtml("#d5d5d5")
        c.RowsDefaultCellStyle.ForeColor = System.Drawing.ColorTranslator.FromHtml("#28517A")

        c.BorderColor = Drawing.Color.Silver
        c.BorderStyle = BorderStyle.FixedSingle
        c.ColumnHeadersDefaultCellStyle = styCol
        c.AlternatingRowsDefaultCellStyle = New DataGridViewCellStyle
        c.GridColor = Drawing.Color.Silver
        c.BorderWidth = 1
        c.CellBorderStyle = DataGridViewCellBorderStyle.Single

    End Sub

    Private Sub SemBorder(ByVal c As DataGridView)
        c.BorderStyle = BorderStyle.None
    End Sub

    Private Sub TextoHeaderPequeno(ByVal c As DataGridView)
        Dim styCol = New DataGridViewCellStyle()

        styCol.BackColor = Drawing.SystemColors.Control
        styCol.Alignment = DataGridViewContentAlignment.MiddleCenter
        styCol.ForeColor = Drawing.Color.Black
        ' At 7.25 points this header is one point smaller than the 8.25 of every other header
        ' style here, and it sets no wrap mode or selection colours.
        styCol.Font = New Drawing.Font("Trebuchet MS", 7.25!, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CType(0, Byte))

        c.ColumnHeadersDefaultCellStyle = styCol

    End Sub

    Public Shared Sub TextoCorVerde(ByVal dg As DataGridView, ByVal col As DataGridViewTextBoxColumn)
        ' The cell is found by col.Name on the row LastRow returns, so col must be a column of dg
        ' with that Name; only that one cell turns green.
        LastRow(dg).Cells(col.Name).Style.ForeColor = Drawing.Color.Green
    End Sub

    Public Shared Sub TextoCorVerdeEbold(ByVal dg As DataGridView, ByVal col As DataGridViewTextBoxColumn)
        LastRow(dg).Cells(col.Name).Style.ForeColor = Drawing.Color.Green
        ' LastRow is called again for this statement, and each call to these helpers creates a new
        ' Font object for the cell.
        LastRow(dg).Cells(col.Name).Style.Font = New Drawing.Font("Tahoma", 8.25!, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CType(0, Byte))


    End Sub

    Public Shared Sub TextoBold(ByVal dg As DataGridView, ByVal col As DataGridViewTextBoxColumn)
        LastRow(dg).Cells(col.Name).Style.Font = New Drawing.Font("Tahoma", 8.25!, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CType(0, Byte))


    End Sub

    Private Sub HeaderMaior(ByVal c As DataGridView)
        c.ColumnHeadersHeight = 45
    End Sub

    Private Sub HeaderMMaior(ByVal c As DataGridView)
        c.ColumnHeadersHeight = 35
    End Sub

    ''' <summary>
    ''' The header looks like TextoHeaderPequeno's but keeps the normal 8.25-point size and aligns
    ''' text to the left.
    ''' </summary>
    Private Sub HeaderAlignLeft(ByVal c As DataGridView)
        Dim styCol = New DataGridViewCellStyle()

        styCol.BackColor = Drawing.SystemColors.Control
        styCol.Alignment = DataGridViewContentAlignment.MiddleLeft
        styCol.ForeColor = Drawing.Color.Black
        styCol.Font = New Drawing.Font("Trebuchet MS", 8.25!, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CType(0, Byte))

        c.ColumnHeadersDefaultCellStyle = styCol

    End Sub

End Class
