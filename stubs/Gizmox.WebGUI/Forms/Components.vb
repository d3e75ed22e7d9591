' Part of a stand-in for the Gizmox.WebGUI framework (a plain object model, no rendering): pictures, dates, tooltips, file dialog.
Imports System.ComponentModel
Imports Gizmox.WebGUI.Common.Resources

Namespace Forms

    Public Class PictureBox
        Inherits Control
        Implements ISupportInitialize

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class SelectionRange
        Public Sub New(ByVal lower As Date, ByVal upper As Date)
            Start = lower
            [End] = upper
        End Sub

        Public Property Start As Date
        Public Property [End] As Date
    End Class

    ' Setting a different Value raises ValueChanged.
    Public Class MonthCalendar
        Inherits Control

        Private _value As Date = Date.Today

        Public Property SelectionStart As Date = Date.Today
        Public Property SelectionEnd As Date = Date.Today

        Public Event ValueChanged As EventHandler

        Public Property SelectionRange As SelectionRange
            Get
                Return New SelectionRange(SelectionStart, SelectionEnd)
            End Get
            Set(ByVal value As SelectionRange)
                SelectionStart = value.Start
                SelectionEnd = value.End
            End Set
        End Property

        Public Property Value As Date
            Get
                Return _value
            End Get
            Set(ByVal value As Date)
                If value = _value Then Return
                _value = value
                OnValueChanged(EventArgs.Empty)
            End Set
        End Property

        Protected Overridable Sub OnValueChanged(ByVal e As EventArgs)
            RaiseEvent ValueChanged(Me, e)
        End Sub
    End Class

    Public Class DateTimePicker
        Inherits Control
    End Class

    Public Class ToolTip
        Inherits Component

        Private ReadOnly _captions As New Dictionary(Of Control, String)

        ''' <summary>
        ''' Only stores the caption in a private map that nothing reads, so no tooltip ever appears,
        ''' whereas the real ToolTip shows it over the control.
        ''' </summary>
        Public Sub SetToolTip(ByVal control As Control, ByVal caption As String)
            If control Is Nothing Then Return
            _captions(control) = caption
        End Sub
    End Class

    ' ShowDialog returns at once; the upload arrives later through PerformFileOk, which fills Files and raises FileOk.
    Public Class OpenFileDialog
        Inherits Component

        Private Shared _current As OpenFileDialog

        Public Property Multiselect As Boolean
        Public ReadOnly Property Files As New List(Of HttpPostedFileHandle)

        Public Event FileOk As CancelEventHandler

        ' The last dialog shown and not yet answered.
        Public Shared ReadOnly Property Current As OpenFileDialog
            Get
                Return _current
            End Get
        End Property

        Public Function ShowDialog() As DialogResult
            _current = Me
            Return DialogResult.None
        End Function

        Public Sub PerformFileOk(ByVal paths As IEnumerable(Of String))
            If _current Is Me Then _current = Nothing
            Files.Clear()
            For Each p As String In paths
                Files.Add(New HttpPostedFileHandle(p, IO.Path.GetFileName(p)))
                If Not Multiselect Then Exit For
            Next
            OnFileOk(New CancelEventArgs())
        End Sub

        Protected Overridable Sub OnFileOk(ByVal e As CancelEventArgs)
            RaiseEvent FileOk(Me, e)
        End Sub
    End Class

End Namespace
