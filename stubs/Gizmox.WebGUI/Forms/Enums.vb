' Part of a stand-in for the Gizmox.WebGUI framework (a plain object model, no rendering): enums and small value types.
Imports System.Drawing

Namespace Forms

    <Flags>
    Public Enum AnchorStyles
        None = 0
        Top = 1
        Bottom = 2
        Left = 4
        Right = 8
    End Enum

    Public Enum DockStyle
        None
        Top
        Bottom
        Left
        Right
        Fill
    End Enum

    ' BorderStyle sits in a module (still reached as Gizmox.WebGUI.Forms.BorderStyle) so that a file importing both
    ' the ComboBox type and this namespace finds the property Control.BorderStyle first, not an ambiguity.
    Public Module BorderStyles
        ' None = 0 and FixedSingle = 1: the stylers assign these as plain Integers.
        Public Enum BorderStyle
            None = 0
            FixedSingle = 1
            Fixed3D = 2
            Solid = 3
            Shadow = 4
        End Enum
    End Module

    Public Enum ScrollBars
        None
        Horizontal
        Vertical
        Both
    End Enum

    Public Enum FlatStyle
        Flat
        Popup
        Standard
        System
    End Enum

    Public Enum ImageLayout
        None
        Tile
        Center
        Stretch
        Zoom
    End Enum

    Public Enum ComboBoxStyle
        Simple
        DropDown
        DropDownList
    End Enum

    Public Enum FormBorderStyle
        None
        FixedSingle
        Fixed3D
        FixedDialog
        Sizable
        FixedToolWindow
        SizableToolWindow
    End Enum

    Public Enum FormStartPosition
        Manual
        CenterScreen
        WindowsDefaultLocation
        WindowsDefaultBounds
        CenterParent
    End Enum

    Public Enum HorizontalAlignment
        Left
        Right
        Center
    End Enum

    Public Enum AutoValidate
        Inherit = -1
        Disable = 0
        EnablePreventFocusChange = 1
        EnableAllowFocusChange = 2
    End Enum

    ''' <summary>
    ''' Only None, OK and Cancel, with the same values as in Windows Forms; its Abort, Retry,
    ''' Ignore, Yes and No members do not exist here.
    ''' </summary>
    Public Enum DialogResult
        None
        OK
        Cancel
    End Enum

    Public Enum DataGridViewTriState
        NotSet
        [True]
        [False]
    End Enum

    Public Enum DataGridViewContentAlignment
        NotSet = 0
        TopLeft = 1
        TopCenter = 2
        TopRight = 4
        MiddleLeft = 16
        MiddleCenter = 32
        MiddleRight = 64
        BottomLeft = 256
        BottomCenter = 512
        BottomRight = 1024
    End Enum

    Public Enum DataGridViewCellBorderStyle
        Custom
        [Single]
        Raised
        Sunken
        None
        SingleVertical
        RaisedVertical
        SunkenVertical
        SingleHorizontal
        RaisedHorizontal
        SunkenHorizontal
        AllBorders
    End Enum

    Public Enum DataGridViewAutoSizeColumnMode
        NotSet = 0
        None = 1
        AllCells = 6
        Fill = 16
    End Enum

    Public Enum DataGridViewAutoSizeColumnsMode
        None = 1
        AllCells = 6
        Fill = 16
    End Enum

    Public Enum DataGridViewColumnSortMode
        NotSortable
        Automatic
        Programmatic
    End Enum

    ''' <summary>
    ''' Lacks RowHeaderSelect and ColumnHeaderSelect, which Windows Forms also has.
    ''' </summary>
    Public Enum DataGridViewSelectionMode
        CellSelect
        FullRowSelect
        FullColumnSelect
    End Enum

    Public Enum DataGridViewColumnHeadersHeightSizeMode
        EnableResizing
        DisableResizing
        AutoSize
    End Enum

    Public Enum DataGridViewRowHeadersWidthSizeMode
        EnableResizing
        DisableResizing
    End Enum

    ' Border colour of a control; a Color converts to it implicitly.
    Public Class BorderColor
        Public Sub New(ByVal color As Color)
            Me.Color = color
        End Sub
        Public ReadOnly Property Color As Color
        Public Shared Widening Operator CType(ByVal color As Color) As BorderColor
            Return New BorderColor(color)
        End Operator
        Public Overrides Function ToString() As String
            Return Color.ToString()
        End Function
    End Class

    ' Border width of a control in pixels; an Integer converts to it implicitly.
    Public Class BorderWidth
        Public Sub New(ByVal width As Integer)
            Me.Width = width
        End Sub
        Public ReadOnly Property Width As Integer
        Public Shared Widening Operator CType(ByVal width As Integer) As BorderWidth
            Return New BorderWidth(width)
        End Operator
        Public Overrides Function ToString() As String
            Return Width.ToString()
        End Function
    End Class

    Public Structure Padding
        Public Sub New(ByVal all As Integer)
            Me.New(all, all, all, all)
        End Sub
        Public Sub New(ByVal left As Integer, ByVal top As Integer, ByVal right As Integer, ByVal bottom As Integer)
            Me.Left = left
            Me.Top = top
            Me.Right = right
            Me.Bottom = bottom
        End Sub
        Public Property Left As Integer
        Public Property Top As Integer
        Public Property Right As Integer
        Public Property Bottom As Integer
    End Structure

    Public Class Cursor
        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub
        Public ReadOnly Property Name As String
        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    ''' <summary>
    ''' Only four cursors, each just a name, while Windows Forms offers many more.
    ''' </summary>
    Public NotInheritable Class Cursors
        Private Sub New()
        End Sub
        Public Shared ReadOnly [Default] As New Cursor("Default")
        Public Shared ReadOnly Arrow As New Cursor("Arrow")
        Public Shared ReadOnly Hand As New Cursor("Hand")
        Public Shared ReadOnly WaitCursor As New Cursor("WaitCursor")
    End Class

    ' Padding of the docked children of a container (UserControl.DockPadding).
    Public Class DockPaddingEdges
        Public Property All As Integer
    End Class

    ''' <summary>
    ''' Carries no data, while the Windows Forms class gives KeyCode, KeyData, modifier flags and
    ''' Handled.
    ''' </summary>
    Public Class KeyEventArgs
        Inherits EventArgs
    End Class

    Public Delegate Sub KeyEventHandler(ByVal sender As Object, ByVal e As KeyEventArgs)

    Public Class FormClosingEventArgs
        Inherits System.ComponentModel.CancelEventArgs
    End Class

    Public Delegate Sub FormClosingEventHandler(ByVal sender As Object, ByVal e As FormClosingEventArgs)

    Public Class FormClosedEventArgs
        Inherits EventArgs
    End Class

    Public Delegate Sub FormClosedEventHandler(ByVal sender As Object, ByVal e As FormClosedEventArgs)

End Namespace
