' Part of the stand-in for the Gizmox.WebGUI framework: a small text host that shows the active form as text
' and turns typed commands into the events a browser would send.
Imports System.Data
Imports System.Globalization
Imports System.Reflection
Imports System.Text
Imports Gizmox.WebGUI.Common.Resources
Imports Gizmox.WebGUI.Forms

Namespace Host

    ' Commands (one a line; NAME is a control of the active form, "parent.child" to tell two apart):
    '   click NAME | type NAME TEXT... | enter NAME | check NAME on|off | pick NAME INDEX|TEXT
    '   cell GRID ROW COL | dbl GRID ROW COL | edit GRID ROW COL VALUE... | tick GRID ROW COL on|off
    '   date NAME dd-MM-yyyy | upload PATH [PATH...] | close | forms | show | help | quit ; "# ..." is a comment.
    Public NotInheritable Class TextHost

        Private Const MaxComboItems As Integer = 15
        Private Const MaxGridRows As Integer = 100
        Private Const MaxText As Integer = 300
        Private Const MaxCell As Integer = 60

        Private Const HelpText As String =
            "commands (NAME: a control of the active form, 'parent.child' to disambiguate; ROW: 0-based, -1 = header; COL: index or name):" & vbLf &
            "  click NAME                 click a button, label, check box or any control" & vbLf &
            "  type NAME TEXT...          set a text box's text (the rest of the line; nothing clears it)" & vbLf &
            "  enter NAME                 press Enter in a text box" & vbLf &
            "  check NAME on|off          set a check box" & vbLf &
            "  pick NAME INDEX|TEXT       select a combo item by 0-based index or by (the start of) its text" & vbLf &
            "  cell GRID ROW COL          click a grid cell (ROW -1 clicks the header)" & vbLf &
            "  dbl GRID ROW COL           double-click a grid cell" & vbLf &
            "  edit GRID ROW COL VALUE... edit a grid cell" & vbLf &
            "  tick GRID ROW COL on|off   set a check-box cell and click it" & vbLf &
            "  date NAME dd-MM-yyyy       set a calendar" & vbLf &
            "  upload PATH [PATH...]      answer the open file dialog" & vbLf &
            "  close                      close the active form (the title bar's X)" & vbLf &
            "  forms                      list the open forms, active last" & vbLf &
            "  show                       show the active form again" & vbLf &
            "  help                       this list" & vbLf &
            "  quit                       leave" & vbLf &
            "  # ...                      a comment" & vbLf

        Private Sub New()
        End Sub

        ' Shows the active form, then reads commands until "quit" or the end of input, showing the form after each.
        Public Shared Sub Run(ByVal input As IO.TextReader, ByVal output As IO.TextWriter)
            Dim shownDownloads As Integer = 0
            output.Write(State(shownDownloads))
            output.Flush()
            Do
                Dim line As String = input.ReadLine()
                If line Is Nothing Then Exit Do
                line = line.Trim()
                If line.Length = 0 Then Continue Do
                output.WriteLine("> " & line)
                If line.StartsWith("#") Then Continue Do
                Dim toks As List(Of Token) = Tokenize(line)
                Dim verb As String = toks(0).Text.ToLowerInvariant()
                If verb = "quit" OrElse verb = "exit" Then Exit Do
                Dim again As Boolean
                Try
                    again = Execute(verb, toks, line, output)
                Catch ex As HostError
                    output.WriteLine("?? " & ex.Message)
                    again = False
                Catch ex As Exception
                    output.WriteLine(Failure(ex))
                    again = True
                End Try
                If again Then output.Write(State(shownDownloads))
                output.Flush()
            Loop
            output.Flush()
        End Sub

        ' The text picture of one form: its title, then each visible control in tree order, indented by depth.
        Public Shared Function Render(ByVal form As Form) As String
            If form Is Nothing Then Return "(no open form)" & vbLf
            Dim sb As New StringBuilder()
            sb.Append("=== ").Append(Title(form)).Append(" ===").Append(vbLf)
            For Each c As Control In form.Controls
                RenderControl(sb, c, 1)
            Next
            Return sb.ToString()
        End Function

#Region "Commands"

        ' Runs one command; True when the form is to be shown again.
        Private Shared Function Execute(ByVal verb As String, ByVal t As List(Of Token), ByVal line As String, ByVal output As IO.TextWriter) As Boolean
            Select Case verb
                Case "help", "?"
                    output.Write(HelpText)
                    Return False
                Case "show"
                    Return True
                Case "forms"
                    output.Write(FormsList())
                    Return False
                Case "upload"
                    Need(t, 2, "upload PATH [PATH...]")
                    Dim dlg As OpenFileDialog = OpenFileDialog.Current
                    If dlg Is Nothing Then Throw New HostError("no file dialog is open")
                    Dim paths As New List(Of String)
                    For i As Integer = 1 To t.Count - 1
                        Dim p As String = IO.Path.GetFullPath(t(i).Text)
                        If Not IO.File.Exists(p) Then Throw New HostError("no such file: " & p)
                        paths.Add(p)
                    Next
                    If paths.Count > 1 AndAlso Not dlg.Multiselect Then Throw New HostError("the dialog takes one file")
                    dlg.PerformFileOk(paths)
                    Return True
            End Select

            Dim form As Form = Application.ActiveForm
            If form Is Nothing Then
                If IsKnown(verb) Then Throw New HostError("no open form")
                Throw New HostError("unknown command '" & verb & "' (help lists them)")
            End If

            Select Case verb
                Case "close"
                    form.Close()

                Case "click"
                    Need(t, 2, "click NAME")
                    Usable(form, t(1).Text).PerformClick()

                Case "type"
                    Need(t, 2, "type NAME TEXT...")
                    Dim box As TextBoxBase = TryCast(Usable(form, t(1).Text), TextBoxBase)
                    If box Is Nothing Then Throw New HostError(t(1).Text & " is not a text box")
                    If box.ReadOnly Then Throw New HostError(t(1).Text & " is read-only")
                    box.Text = RestAfter(t, 2, line)

                Case "enter"
                    Need(t, 2, "enter NAME")
                    Dim box As TextBoxBase = TryCast(Usable(form, t(1).Text), TextBoxBase)
                    If box Is Nothing Then Throw New HostError(t(1).Text & " is not a text box")
                    box.PerformEnterKeyDown()

                Case "check"
                    Need(t, 3, "check NAME on|off")
                    Dim cb As CheckBox = TryCast(Usable(form, t(1).Text), CheckBox)
                    If cb Is Nothing Then Throw New HostError(t(1).Text & " is not a check box")
                    cb.Checked = OnOff(t(2).Text)

                Case "pick"
                    Need(t, 3, "pick NAME INDEX|TEXT")
                    Dim cmb As ComboBox = TryCast(Usable(form, t(1).Text), ComboBox)
                    If cmb Is Nothing Then Throw New HostError(t(1).Text & " is not a combo box")
                    cmb.SelectedIndex = FindItem(cmb, RestAfter(t, 2, line))

                Case "cell", "dbl", "edit", "tick"
                    Need(t, 4, verb & " GRID ROW COL" & If(verb = "edit", " VALUE...", If(verb = "tick", " on|off", "")))
                    Dim g As DataGridView = TryCast(Usable(form, t(1).Text), DataGridView)
                    If g Is Nothing Then Throw New HostError(t(1).Text & " is not a grid")
                    Dim row As Integer = RowIndex(g, t(2).Text, verb = "cell")
                    Dim col As Integer = ColumnIndex(g, t(3).Text)
                    Select Case verb
                        Case "cell"
                            g.PerformCellClick(col, row)
                        Case "dbl"
                            g.PerformCellDoubleClick(col, row)
                        Case "edit"
                            If g.ReadOnly OrElse g.Columns(col).ReadOnly Then Throw New HostError("column " & t(3).Text & " is read-only")
                            g.PerformCellEndEdit(col, row, RestAfter(t, 4, line))
                        Case "tick"
                            Need(t, 5, "tick GRID ROW COL on|off")
                            If Not TypeOf g.Columns(col) Is DataGridViewCheckBoxColumn Then Throw New HostError("column " & t(3).Text & " is not a check-box column")
                            If g.ReadOnly OrElse g.Columns(col).ReadOnly Then Throw New HostError("column " & t(3).Text & " is read-only")
                            Dim value As Boolean = OnOff(t(4).Text)
                            g.Item(col, row).Value = value
                            g.PerformCellClick(col, row)
                    End Select

                Case "date"
                    Need(t, 3, "date NAME dd-MM-yyyy")
                    Dim c As Control = Usable(form, t(1).Text)
                    Dim d As Date
                    If Not Date.TryParseExact(t(2).Text, {"dd-MM-yyyy", "d-M-yyyy", "dd/MM/yyyy", "d/M/yyyy", "yyyy-MM-dd"},
                                              CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then
                        Throw New HostError("not a date (dd-MM-yyyy): " & t(2).Text)
                    End If
                    If TypeOf c Is MonthCalendar Then
                        DirectCast(c, MonthCalendar).Value = d
                    Else
                        Throw New HostError(t(1).Text & " is not a calendar")
                    End If

                Case Else
                    Throw New HostError("unknown command '" & verb & "' (help lists them)")
            End Select
            Return True
        End Function

        Private Shared Function IsKnown(ByVal verb As String) As Boolean
            Return Array.IndexOf({"close", "click", "type", "enter", "check", "pick", "cell", "dbl", "edit", "tick", "date"}, verb) >= 0
        End Function

        Private Shared Sub Need(ByVal t As List(Of Token), ByVal count As Integer, ByVal usage As String)
            If t.Count < count Then Throw New HostError("usage: " & usage)
        End Sub

        Private Shared Function OnOff(ByVal s As String) As Boolean
            Select Case s.ToLowerInvariant()
                Case "on", "true", "yes", "1", "x"
                    Return True
                Case "off", "false", "no", "0", "-"
                    Return False
            End Select
            Throw New HostError("on or off, not '" & s & "'")
        End Function

        ' The visible control named by path ("name" or "parent.child"), first in tree order; it must be enabled.
        Private Shared Function Usable(ByVal form As Form, ByVal path As String) As Control
            Dim c As Control = Find(form, path, True)
            If c Is Nothing Then
                If Find(form, path, False) IsNot Nothing Then Throw New HostError(path & " is not visible")
                Throw New HostError("no control " & path & " on " & Title(form))
            End If
            Dim p As Control = c
            While p IsNot Nothing AndAlso Not TypeOf p Is Form
                If Not p.Enabled Then Throw New HostError(path & " is disabled")
                p = p.Parent
            End While
            Return c
        End Function

        Private Shared Function Find(ByVal root As Control, ByVal path As String, ByVal visibleOnly As Boolean) As Control
            Dim parts As String() = path.Split("."c)
            For Each c As Control In Walk(root, visibleOnly)
                If SameName(c, parts(parts.Length - 1)) AndAlso AncestorsMatch(c, root, parts) Then Return c
            Next
            Return Nothing
        End Function

        ' The controls under root, depth first in tree order; with visibleOnly an invisible control hides its children.
        Private Shared Iterator Function Walk(ByVal root As Control, ByVal visibleOnly As Boolean) As IEnumerable(Of Control)
            For Each c As Control In root.Controls
                If visibleOnly AndAlso Not c.Visible Then Continue For
                Yield c
                For Each d As Control In Walk(c, visibleOnly)
                    Yield d
                Next
            Next
        End Function

        ' The names before the last part of the path must be found, in order, among c's ancestors up to root.
        Private Shared Function AncestorsMatch(ByVal c As Control, ByVal root As Control, ByVal parts As String()) As Boolean
            Dim j As Integer = parts.Length - 2
            Dim p As Control = c.Parent
            While j >= 0 AndAlso p IsNot Nothing
                If SameName(p, parts(j)) Then j -= 1
                If p Is root Then Exit While
                p = p.Parent
            End While
            Return j < 0
        End Function

        Private Shared Function SameName(ByVal c As Control, ByVal name As String) As Boolean
            Return Not String.IsNullOrEmpty(c.Name) AndAlso String.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase)
        End Function

        ' A 0-based index when numeric and in range, else the first item whose text equals, then starts with, the text.
        Private Shared Function FindItem(ByVal cmb As ComboBox, ByVal text As String) As Integer
            Dim count As Integer = cmb.Items.Count
            Dim n As Integer
            If Integer.TryParse(text, n) AndAlso n >= 0 AndAlso n < count Then Return n
            For i As Integer = 0 To count - 1
                If String.Equals(ItemText(cmb, cmb.Items(i)).Trim(), text, StringComparison.CurrentCultureIgnoreCase) Then Return i
            Next
            For i As Integer = 0 To count - 1
                If ItemText(cmb, cmb.Items(i)).Trim().StartsWith(text, StringComparison.CurrentCultureIgnoreCase) Then Return i
            Next
            Throw New HostError(cmb.Name & " has no item " & text & " (" & count & " items)")
        End Function

        Private Shared Function RowIndex(ByVal g As DataGridView, ByVal s As String, ByVal headerAllowed As Boolean) As Integer
            Dim r As Integer
            If Not Integer.TryParse(s, r) Then Throw New HostError("not a row number: " & s)
            If r = -1 AndAlso headerAllowed Then Return r
            If r < 0 OrElse r >= g.Rows.Count Then Throw New HostError(g.Name & " has no row " & s & " (" & g.Rows.Count & " rows)")
            Return r
        End Function

        ' A column by index, Name or header text; it must be visible.
        Private Shared Function ColumnIndex(ByVal g As DataGridView, ByVal s As String) As Integer
            Dim found As Integer = -1
            Dim n As Integer
            If Integer.TryParse(s, n) Then
                If n >= 0 AndAlso n < g.Columns.Count Then found = n
            Else
                For i As Integer = 0 To g.Columns.Count - 1
                    If String.Equals(g.Columns(i).Name, s, StringComparison.OrdinalIgnoreCase) Then found = i : Exit For
                Next
                If found < 0 Then
                    For i As Integer = 0 To g.Columns.Count - 1
                        If String.Equals(g.Columns(i).HeaderText, s, StringComparison.CurrentCultureIgnoreCase) Then found = i : Exit For
                    Next
                End If
            End If
            If found < 0 Then Throw New HostError(g.Name & " has no column " & s)
            If Not g.Columns(found).Visible Then Throw New HostError("column " & s & " of " & g.Name & " is hidden")
            Return found
        End Function

#End Region

#Region "Picture"

        ' The active form, the downloads written since last time, and the open forms and file dialog.
        Private Shared Function State(ByRef shownDownloads As Integer) As String
            Dim sb As New StringBuilder()
            Try
                sb.Append(Render(Application.ActiveForm))
            Catch ex As Exception
                sb.Append(Failure(ex)).Append(vbLf)
            End Try
            Dim downloads As IList(Of String) = Application.Downloads
            While shownDownloads < downloads.Count
                sb.Append("download: ").Append(downloads(shownDownloads)).Append(vbLf)
                shownDownloads += 1
            End While
            Dim open As IList(Of Form) = Application.OpenForms
            If open.Count > 1 Then
                Dim titles As New List(Of String)
                For Each f As Form In open
                    titles.Add(Title(f))
                Next
                sb.Append("open forms: ").Append(String.Join(" > ", titles)).Append(" (active last)").Append(vbLf)
            End If
            sb.Append(DialogLine())
            Return sb.ToString()
        End Function

        Private Shared Function FormsList() As String
            Dim sb As New StringBuilder()
            Dim open As IList(Of Form) = Application.OpenForms
            If open.Count = 0 Then sb.Append("(no open form)").Append(vbLf)
            For i As Integer = 0 To open.Count - 1
                sb.Append("  ").Append(i + 1).Append(". ").Append(Title(open(i)))
                If i = open.Count - 1 Then sb.Append("  (active)")
                sb.Append(vbLf)
            Next
            sb.Append(DialogLine())
            Return sb.ToString()
        End Function

        Private Shared Function DialogLine() As String
            Dim dlg As OpenFileDialog = OpenFileDialog.Current
            If dlg Is Nothing Then Return ""
            Return "file dialog open: answer with upload PATH" & If(dlg.Multiselect, " [PATH...]", "") & vbLf
        End Function

        Private Shared Function Title(ByVal form As Form) As String
            Dim s As String = If(String.IsNullOrEmpty(form.Text), "(untitled)", OneLine(form.Text, MaxText))
            Dim kind As String = form.GetType().Name
            If kind <> "Form" Then s &= " [" & kind & "]"
            Return s
        End Function

        Private Shared Sub RenderControl(ByVal sb As StringBuilder, ByVal c As Control, ByVal depth As Integer)
            If Not c.Visible Then Return
            Dim pad As String = New String(" "c, depth * 2)
            Dim name As String = ControlName(c)
            Dim state As String = Nothing

            If TypeOf c Is DataGridView Then
                RenderGrid(sb, DirectCast(c, DataGridView), pad)
                Return
            ElseIf TypeOf c Is ComboBox Then
                Dim cmb As ComboBox = DirectCast(c, ComboBox)
                Dim items As New List(Of String)
                Dim count As Integer = cmb.Items.Count
                For i As Integer = 0 To Math.Min(count, MaxComboItems) - 1
                    items.Add(OneLine(ItemText(cmb, cmb.Items(i)), MaxCell))
                Next
                Dim list As String = count & If(count = 1, " item", " items") &
                    If(count > 0, ": " & String.Join("; ", items), "") & If(count > MaxComboItems, "...", "")
                Dim selected As String = If(cmb.SelectedIndex >= 0 AndAlso cmb.SelectedIndex < count,
                                            OneLine(ItemText(cmb, cmb.Items(cmb.SelectedIndex)), MaxCell), "")
                sb.Append(pad).Append(name).Append(" [").Append(selected).Append("] (").Append(list).Append(")").Append(Flags(c)).Append(vbLf)
                Return
            ElseIf TypeOf c Is CheckBox Then
                state = If(DirectCast(c, CheckBox).Checked, "[x] ", "[ ] ") & Quote(c.Text)
            ElseIf TypeOf c Is Button Then
                state = "button " & Quote(c.Text) & If(String.IsNullOrEmpty(c.CustomTemplate), "", " {" & c.CustomTemplate & "}")
            ElseIf TypeOf c Is MaskedTextBox Then
                state = "masked " & Quote(c.Text)
            ElseIf TypeOf c Is TextBoxBase Then
                state = "text " & Quote(c.Text)
            ElseIf TypeOf c Is Label Then
                If String.IsNullOrEmpty(c.Text) Then Return
                state = Quote(c.Text)
            ElseIf TypeOf c Is MonthCalendar Then
                state = "date " & DirectCast(c, MonthCalendar).Value.ToString("dd-MM-yyyy", CultureInfo.InvariantCulture)
            ElseIf TypeOf c Is PictureBox Then
                ' a picture carries state only through its colour here
                Dim color As System.Drawing.Color = c.BackColor
                If color.IsEmpty OrElse color.A = 0 Then Return
                state = "picture (" & color.Name & ")"
            End If

            If state IsNot Nothing Then
                sb.Append(pad).Append(name).Append(": ").Append(state).Append(Flags(c)).Append(vbLf)
                Return
            End If

            ' containers and anything else: a heading when it has visible children, a line when it has text
            Dim visibleChildren As Boolean = False
            For Each child As Control In c.Controls
                If child.Visible Then visibleChildren = True : Exit For
            Next
            Dim text As String = If(TypeOf c Is Panel, "", c.Text)
            If visibleChildren Then
                sb.Append(pad).Append(name)
                If Not String.IsNullOrEmpty(text) Then sb.Append(" ").Append(Quote(text))
                sb.Append(Flags(c)).Append(":").Append(vbLf)
                For Each child As Control In c.Controls
                    RenderControl(sb, child, depth + 1)
                Next
            ElseIf Not String.IsNullOrEmpty(text) Then
                sb.Append(pad).Append(name).Append(": ").Append(c.GetType().Name).Append(" ").Append(Quote(text)).Append(Flags(c)).Append(vbLf)
            End If
        End Sub

        ' A name line, a header line of the visible columns (index:header), then one line per row, ">" on the current one.
        Private Shared Sub RenderGrid(ByVal sb As StringBuilder, ByVal g As DataGridView, ByVal pad As String)
            Dim rows As Integer = g.Rows.Count
            sb.Append(pad).Append(ControlName(g)).Append(": grid, ").Append(rows).Append(If(rows = 1, " row", " rows")).Append(Flags(g)).Append(vbLf)
            Dim cols As New List(Of Integer)
            Dim header As New List(Of String)
            For i As Integer = 0 To g.Columns.Count - 1
                Dim col As DataGridViewColumn = g.Columns(i)
                If Not col.Visible Then Continue For
                cols.Add(i)
                header.Add(i & ":" & If(String.IsNullOrEmpty(col.HeaderText), col.Name, OneLine(col.HeaderText, MaxCell)))
            Next
            sb.Append(pad).Append("    # | ").Append(String.Join(" | ", header)).Append(vbLf)
            Dim current As DataGridViewRow = g.CurrentRow
            For r As Integer = 0 To Math.Min(rows, MaxGridRows) - 1
                Dim row As DataGridViewRow = g.Rows(r)
                Dim cells As New List(Of String)
                For Each i As Integer In cols
                    cells.Add(CellText(g.Columns(i), g.Item(i, r).Value))
                Next
                sb.Append(pad).Append(If(current IsNot Nothing AndAlso current Is row, "  > ", "    ")).Append(r).Append(" | ")
                sb.Append(String.Join(" | ", cells)).Append(vbLf)
            Next
            If rows > MaxGridRows Then sb.Append(pad).Append("    ... ").Append(rows - MaxGridRows).Append(" more rows").Append(vbLf)
        End Sub

        Private Shared Function CellText(ByVal col As DataGridViewColumn, ByVal value As Object) As String
            If TypeOf col Is DataGridViewCheckBoxColumn Then
                Return If(TypeOf value Is Boolean AndAlso CBool(value), "[x]", "[ ]")
            End If
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return ""
            If TypeOf value Is ResourceHandle Then Return "[img " & value.ToString() & "]"
            Return OneLine(ValueText(value), MaxCell)
        End Function

        ' The text a combo shows for an item (its DisplayMember); a table row without one shows its first column.
        Private Shared Function ItemText(ByVal cmb As ComboBox, ByVal item As Object) As String
            Dim drv As DataRowView = TryCast(item, DataRowView)
            If drv IsNot Nothing AndAlso Not drv.Row.Table.Columns.Contains(cmb.DisplayMember) Then
                Return If(drv.Row.Table.Columns.Count > 0, ValueText(drv.Row(0)), "")
            End If
            Return cmb.GetItemText(item)
        End Function

        Private Shared Function ValueText(ByVal value As Object) As String
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return ""
            If TypeOf value Is Date Then
                Dim d As Date = CDate(value)
                Return d.ToString(If(d.TimeOfDay = TimeSpan.Zero, "dd-MM-yyyy", "dd-MM-yyyy HH:mm"), CultureInfo.InvariantCulture)
            End If
            Return Convert.ToString(value, CultureInfo.CurrentCulture)
        End Function

        Private Shared Function Flags(ByVal c As Control) As String
            Dim s As String = ""
            If Not c.Enabled Then s &= " (disabled)"
            If TypeOf c Is TextBoxBase AndAlso DirectCast(c, TextBoxBase).ReadOnly Then s &= " (read-only)"
            If TypeOf c Is DataGridView AndAlso DirectCast(c, DataGridView).ReadOnly Then s &= " (read-only)"
            Return s
        End Function

        Private Shared Function ControlName(ByVal c As Control) As String
            Return If(String.IsNullOrEmpty(c.Name), "(" & c.GetType().Name & ")", c.Name)
        End Function

        Private Shared Function Quote(ByVal text As String) As String
            Return """" & OneLine(text, MaxText) & """"
        End Function

        ' Line breaks shown as \n; long texts cut.
        Private Shared Function OneLine(ByVal text As String, ByVal max As Integer) As String
            If text Is Nothing Then Return ""
            Dim s As String = text.Replace(vbCrLf, "\n").Replace(vbCr, "\n").Replace(vbLf, "\n")
            If s.Length > max Then s = s.Substring(0, max) & "..."
            Return s
        End Function

        Private Shared Function Failure(ByVal ex As Exception) As String
            While (TypeOf ex Is TargetInvocationException) AndAlso ex.InnerException IsNot Nothing
                ex = ex.InnerException
            End While
            Return "!! " & ex.GetType().FullName & ": " & OneLine(ex.Message, MaxText)
        End Function

#End Region

#Region "Parsing"

        Private Class Token
            Public Text As String
            Public EndIndex As Integer   ' just past the token in the line
        End Class

        ' Words split on white space; "double quotes" keep spaces in one word.
        Private Shared Function Tokenize(ByVal line As String) As List(Of Token)
            Dim list As New List(Of Token)
            Dim i As Integer = 0
            While i < line.Length
                If Char.IsWhiteSpace(line(i)) Then i += 1 : Continue While
                Dim sb As New StringBuilder()
                If line(i) = """"c Then
                    i += 1
                    While i < line.Length AndAlso line(i) <> """"c
                        sb.Append(line(i))
                        i += 1
                    End While
                    i += 1
                Else
                    While i < line.Length AndAlso Not Char.IsWhiteSpace(line(i))
                        sb.Append(line(i))
                        i += 1
                    End While
                End If
                list.Add(New Token With {.Text = sb.ToString(), .EndIndex = Math.Min(i, line.Length)})
            End While
            Return list
        End Function

        ' The raw rest of the line after the first n words; one pair of surrounding quotes is taken off.
        Private Shared Function RestAfter(ByVal t As List(Of Token), ByVal n As Integer, ByVal line As String) As String
            If t.Count <= n Then Return ""
            Dim rest As String = line.Substring(t(n - 1).EndIndex).Trim()
            If rest.Length >= 2 AndAlso rest.StartsWith("""") AndAlso rest.EndsWith("""") Then rest = rest.Substring(1, rest.Length - 2)
            Return rest
        End Function

        Private Class HostError
            Inherits Exception

            Public Sub New(ByVal message As String)
                MyBase.New(message)
            End Sub
        End Class

#End Region

    End Class

End Namespace
