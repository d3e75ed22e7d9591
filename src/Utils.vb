' Shared helpers for a Gizmox WebGUI school application. They convert and validate typed dates,
' times, numbers, tax numbers and identity numbers, build client-side textbox validators, fill
' combo boxes with class time slots, and format sizes, file names, query strings and log labels.
' The class holds no state. Several members create a new InovarServices UtilService or
' TurmaServiceNovoLayout on each call and return its answer. Validators raise MyMsg.W warnings
' only when asked and return False, leaving the caller to decide whether to stop. CInteger, CData
' and ToDate do not throw on bad text; they fall back to 0, a caller-chosen value or 1 January
' 1900.
Imports InovarMais.Core
Imports InovarMais.Core.Extensions
Imports InovarServices.EnsinoBasico
Imports System.Drawing

Namespace Global.EnsinoBasico

Public Class Utils

    ''' <summary>
    ''' Default and fallback maximum length for TruncaTextoParaChrome, used whenever the caller's
    ''' limit is rejected.
    ''' </summary>
    Public Const LimiteTamanhoTextoChrome As Integer = 2000

    ''' <summary>
    ''' Plain holder for four memory figures, with no logic of its own.
    ''' </summary>
    Public Class MemoryInfo
        Public Property TotalPhysicalMemory As Long
        Public Property FreePhysicalMemory As Long
        Public Property FreeVirtualMemory As Long
        Public Property TotalVirtualMemorySize As Long
    End Class

    ''' <summary>
    ''' Replaces a DBNull read from a data reader with the given default, which is converted to
    ''' String on return; any other value goes through CStr.
    ''' </summary>
    Friend Shared Function VerificaCampoNuloVemDaBaseDados(Valor As Object, ValorPorDefeito As Object) As String
        If Valor Is DBNull.Value Then
            VerificaCampoNuloVemDaBaseDados = ValorPorDefeito
        Else
            VerificaCampoNuloVemDaBaseDados = CStr(Valor)
        End If
    End Function

    ''' <summary>
    ''' Counts the declared names of the enum's type, so aliased names sharing one value are each
    ''' counted.
    ''' </summary>
    Friend Shared Function EnumItemCount(e As [Enum]) As Integer
        Return [Enum].GetNames(e.[GetType]).Length
    End Function

    ''' <summary>
    ''' Builds a new 20×20 white 16-bit bitmap; the caller owns the returned Image and must dispose
    ''' it.
    ''' </summary>
    Public Shared Function GetWhiteBMP() As Image
        Dim imagem As Image = New Bitmap(20, 20, Imaging.PixelFormat.Format16bppRgb555)
        Using grafico As Graphics = Graphics.FromImage(imagem)
            grafico.FillRectangle(Brushes.White, 0, 0, 20, 20)
        End Using
        Return imagem
    End Function

    ''' <summary>
    ''' Converts the white bitmap to bytes with ImageConverter. The Using block disposes the
    ''' temporary image only after ConvertTo has produced the array.
    ''' </summary>
    Public Shared Function GetWhiteBMPInByteArray() As Byte()
        Dim conversor As New ImageConverter()
        Using imagem As Image = GetWhiteBMP()
            Return CType(conversor.ConvertTo(imagem, GetType(Byte())), Byte())
        End Using
    End Function

    ''' <summary>
    ''' Validates a dd-mm-aaaa string in steps: length, then year, then month, then a full date
    ''' check. It stops at the first failure. An empty value or an untouched mask passes as valid,
    ''' because only a non-empty date is checked.
    ''' </summary>
    Friend Shared Function ValidaDatasCaixas(NomeData As String, Valor As String, MostraMensagem As Boolean) As Boolean
        Dim DiaNumerico As String
        Dim MesNumerico As String
        Dim AnoNumerico As String

        ValidaDatasCaixas = False
        'Não faz nada se a data for vazia
        If Trim(Valor) <> "" And Valor <> "  -  -" And Valor <> "  -  -    " Then
            ' Fewer than ten trimmed characters cannot hold dd-mm-aaaa, so the date is rejected
            ' before any substring is taken.
            If Len(Trim(Valor)) < 10 Then
                If MostraMensagem Then MyMsg.W("Validação de Dados", "A data inserida para '" & NomeData & "' é inválida !" & vbNewLine & "Formato da data : dd-mm-aaaa .")
                Exit Function
            End If
            'Apanha Dia, Mês e Ano
            DiaNumerico = Mid(Valor, 1, 2)
            ' Day, month and year come from fixed positions 1–2, 4–5 and 7–10, so the separators
            ' themselves are never checked here.
            MesNumerico = Trim(Mid(Valor, 4, 2))
            AnoNumerico = Mid(Valor, 7, 4)

            'Verifica Ano
            If IsNumeric(AnoNumerico) Then
                If CInt(AnoNumerico) < 1800 Then ' se o ano for inferior a 1800 ainda se vê o ano como o ano corrente da data do sistema
                    If MostraMensagem Then MyMsg.W("Validação de Dados", "O Ano inserida para '" & NomeData & "' é inválido.")
                    Exit Function
                End If
            Else
                If MostraMensagem Then MyMsg.W("Validação de Dados", "O Ano inserida para '" & NomeData & "' é inválido.")
                Exit Function
            End If

            'Verifica Mês
            If IsNumeric(MesNumerico) Then
                ' The month must still be two characters after trimming and at most 12. A value
                ' such as "00" gets through this step and is left for the Dates.IsDate check
                ' below.
                If Len(MesNumerico) < 2 Or CInt(MesNumerico) > 12 Then
                    If MostraMensagem Then MyMsg.W("Validação de Dados", "A data inserida para '" & NomeData & "' é inválida !" & vbNewLine & "Formato da data : dd-mm-aaaa .")
                    Exit Function
                End If
            Else
                If MostraMensagem Then MyMsg.W("Validação de Dados", "A data inserida para '" & NomeData & "' é inválida !" & vbNewLine & "Formato da data : dd-mm-aaaa .")
                Exit Function
            End If

            ' Nothing earlier checks the day, so day range and month length (for example day 31 in
            ' a 30-day month) are left to Dates.IsDate on the rebuilt string.
            If Not Dates.IsDate(DiaNumerico & "-" & MesNumerico & "-" & AnoNumerico) Then
                If MostraMensagem Then MyMsg.W("Validação de Dados", "A data inserida para '" & NomeData & "' é inválida !" & vbNewLine & "Formato da data : dd-mm-aaaa .")
                Exit Function
            End If
        End If
        ValidaDatasCaixas = True
    End Function

    ''' <summary>
    ''' Same steps as the String overload, applied to a MaskedTextBox. When a message is shown it
    ''' also moves focus to the box, but only if the box is visible. Unlike the String overload, the
    ''' empty check compares the untrimmed text.
    ''' </summary>
    Friend Shared Function ValidaDatasCaixas(NomeData As String, Caixa As Gizmox.WebGUI.Forms.MaskedTextBox, MostraMensagem As Boolean) As Boolean
        Dim DiaNumerico As String
        Dim MesNumerico As String
        Dim AnoNumerico As String

        ValidaDatasCaixas = False
        'Não faz nada se a data for vazia
        If Caixa.Text <> "" And Caixa.Text <> "  -  -" And Caixa.Text <> "  -  -    " Then
            If Len(Trim(Caixa.Text)) < 10 Then
                If MostraMensagem Then
                    MyMsg.W("Validação de Dados", "A data inserida para '" & NomeData & "' é inválida !" & vbNewLine & "Formato da data : dd-mm-aaaa .")
                    If Caixa.Visible = True Then Caixa.Focus()
                End If
                Exit Function
            End If
            'Apanha Dia, Mês e Ano
            DiaNumerico = Mid(Caixa.Text, 1, 2)
            MesNumerico = Trim(Mid(Caixa.Text, 4, 2))
            AnoNumerico = Mid(Caixa.Text, 7, 4)

            'Verifica Ano
            If IsNumeric(AnoNumerico) Then
                If CInt(AnoNumerico) < 1800 Then ' se o ano for inferior a 1800 ainda se vê o ano como o ano corrente da data do sistema
                    If MostraMensagem Then
                        MyMsg.W("Validação de Dados", "O Ano inserida para '" & NomeData & "' é inválido.")
                        If Caixa.Visible = True Then Caixa.Focus()
                    End If
                    Exit Function
                End If
            Else
                If MostraMensagem Then
                    MyMsg.W("Validação de Dados", "O Ano inserida para '" & NomeData & "' é inválido.")
                    If Caixa.Visible = True Then Caixa.Focus()
                End If
                Exit Function
            End If

            'Verifica Mês
            If IsNumeric(MesNumerico) Then
                If Len(MesNumerico) < 2 Or CInt(MesNumerico) > 12 Then
                    If MostraMensagem Then
                        MyMsg.W("Validação de Dados", "A data inserida para '" & NomeData & "' é inválida !" & vbNewLine & "Formato da data : dd-mm-aaaa .")
                        If Caixa.Visible = True Then Caixa.Focus()
                    End If
                    Exit Function
                End If
            Else
                If MostraMensagem Then
                    MyMsg.W("Validação de Dados", "A data inserida para '" & NomeData & "' é inválida !" & vbNewLine & "Formato da data : dd-mm-aaaa .")
                    If Caixa.Visible = True Then Caixa.Focus()
                End If
                Exit Function
            End If

            If Not Dates.IsDate(DiaNumerico & "-" & MesNumerico & "-" & AnoNumerico) Then
                If MostraMensagem Then
                    MyMsg.W("Validação de Dados", "A data inserida para '" & NomeData & "' é inválida !" & vbNewLine & "Formato da data : dd-mm-aaaa .")
                    If Caixa.Visible = True Then Caixa.Focus()
                End If
                Exit Function
            End If
        End If
        ValidaDatasCaixas = True
    End Function

    ''' <summary>
    ''' Validates hh:mm text in a masked box. The hour must be two digits no greater than 24, and
    ''' the minutes two digits no greater than 59. Empty text or the bare "  :" mask counts as
    ''' valid.
    ''' </summary>
    Friend Shared Function ValidaHorasCaixas(NomeHora As String, Caixa As Gizmox.WebGUI.Forms.MaskedTextBox, MostraMensagem As Boolean) As Boolean
        Dim HoraNumerica As String
        Dim MinutosNumeric As String

        ValidaHorasCaixas = False
        'Não faz nada se a hora for vazia
        If Caixa.Text <> "" And Caixa.Text <> "  :" Then

            If Len(Trim(Caixa.Text)) < 5 Then
                If MostraMensagem Then MyMsg.W("A Hora inserida para '" & NomeHora & "' é inválida !" & vbNewLine & "Formato da hora : hh:mm .", "Validação de Campos")
                ' Here the box gets focus whether or not a message is shown, unlike in
                ' ValidaDatasCaixas.
                If Caixa.Visible = True Then Caixa.Focus()
                Exit Function
            End If
            'Apanha Hora e Minutos
            HoraNumerica = Mid(Caixa.Text, 1, 2)
            MinutosNumeric = Trim(Mid(Caixa.Text, 4, 2))

            'Verifica Hora
            If ENumero(HoraNumerica, False) Then
                If Len(HoraNumerica) < 2 Or CInt(HoraNumerica) > 24 Then
                    If MostraMensagem Then MyMsg.W("A Hora inserida para '" & NomeHora & "' é inválida !" & vbNewLine & "Formato da hora : hh:mm .", "Validação de Campos")
                    If Caixa.Visible = True Then Caixa.Focus()
                    Exit Function
                End If
            Else
                If MostraMensagem Then MyMsg.W("A Hora inserida para '" & NomeHora & "' é inválida !" & vbNewLine & "Formato da hora : hh:mm .", "Validação de Campos")
                If Caixa.Visible = True Then Caixa.Focus()
                Exit Function
            End If
            'Verifica Minutos
            If ENumero(MinutosNumeric, False) Then
                If Len(MinutosNumeric) < 2 Or CInt(MinutosNumeric) > 59 Then
                    If MostraMensagem Then MyMsg.W("A Hora inserida para '" & NomeHora & "' é inválida !" & vbNewLine & "Formato da hora : hh:mm .", "Validação de Campos")
                    If Caixa.Visible = True Then Caixa.Focus()
                    Exit Function
                End If
            Else
                If MostraMensagem Then MyMsg.W("A Hora inserida para '" & NomeHora & "' é inválida !" & vbNewLine & "Formato da hora : hh:mm .", "Validação de Campos")
                If Caixa.Visible = True Then Caixa.Focus()
                Exit Function
            End If
        End If
        ValidaHorasCaixas = True
    End Function

    ''' <summary>
    ''' Turns text into a Date. It first tries CDate under the current culture. If that throws, it
    ''' splits on "-" or "/" and builds the date by hand. Any failure in the manual path, including
    ''' a part that CInteger turns into 0, makes the DateTime constructor throw, and the method
    ''' returns Now.
    ''' </summary>
    Friend Shared Function CDateMinha(data As String) As Date

        Dim dump As Date
        Try
            dump = CDate("31-08-2009")
            CDateMinha = CDate(data)
            Exit Function
        Catch ex As Exception
        End Try

        Try
            Dim m_Ano As Integer = 0
            Dim m_Mes As Integer = 0
            Dim m_Dia As Integer = 0

            If InStr(data, "-", CompareMethod.Text) Then
                Dim arrData As String() = Split(data, "-", , CompareMethod.Binary)
                ' A first part above 100 can only be a year, so the text is read as
                ' year-month-day. Otherwise it is read as day-month-year.
                If (CInteger(arrData(0)) > 100) Then
                    m_Dia = CInteger(arrData(2))
                    m_Mes = CInteger(arrData(1))
                    ' The year part is cut to its first four characters, so trailing text such as
                    ' a time glued to the year still yields a year.
                    If (Len(arrData(0)) > 4) Then
                        m_Ano = CInteger(Mid(arrData(0), 1, 4))
                    Else
                        m_Ano = CInteger(arrData(0))
                    End If
                Else
                    m_Dia = CInteger(arrData(0))
                    m_Mes = CInteger(arrData(1))
                    If (Len(arrData(2)) > 4) Then
                        m_Ano = CInteger(Mid(arrData(2), 1, 4))
                    Else
                        m_Ano = CInteger(arrData(2))
                    End If
                End If

                Return New DateTime(m_Ano, m_Mes, m_Dia)
            ElseIf InStr(data, "/", CompareMethod.Text) Then
                ' Slash-separated text is read as month/day/year: part 0 is passed as the month
                ' and part 1 as the day.
                Dim arrData As String() = Split(data, "/", , CompareMethod.Binary)
                If (Len(arrData(2)) > 4) Then
                    m_Ano = CInteger(Mid(arrData(2), 1, 4))
                Else
                    m_Ano = CInteger(arrData(2))
                End If
                Return New DateTime(m_Ano, CInteger(arrData(0)), CInteger(arrData(1)))
            End If
        Catch ex As Exception
            Return Now
        End Try
    End Function

    'Devolve uma string com a data com a formatação dd-MM-yyyy usada para fazer pesquisas num SQLserver
    Friend Shared Function CDateddMMyyyy(Data As Date) As String
        ' Pads day and month to two digits, while the year is written unpadded, giving dd-MM-yyyy
        ' for four-digit years.
        CDateddMMyyyy = IIf(Data.Day < 10, "0", "") & Data.Day & "-" & IIf(Data.Month < 10, "0", "") & Data.Month & "-" & Data.Year
    End Function

    ''' <summary>
    ''' Accepts key codes for digits 48–57 plus backspace (8), tab (9), line feed (10), enter (13),
    ''' escape (27), comma (44) and period (46), so these keys can be allowed in a numeric field.
    ''' </summary>
    Friend Shared Function ENumero(Tecla As Integer) As Boolean
        ENumero = False
        Select Case Tecla
            Case 8, 9, 10, 13, 27, 44, 46, 48 To 57
                ENumero = True
            Case Else
                ENumero = False
        End Select
    End Function

    ''' <summary>
    ''' Verifica se uma string tem apenas numeros
    ''' </summary>
    ''' <param name="Valor">Valor</param>
    ''' <returns>Estado</returns>
    Friend Shared Function ChekENumero(ByVal Valor As String) As Boolean
        Dim Lista As List(Of String)
        Dim Letra As String
        Dim x As Integer

        ' Only the ten ASCII digits count, so signs, separators and spaces make the result False.
        ' An empty string returns True because the loop never runs.
        Lista = New String() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "0"}.ToList

        For x = 1 To Len(Valor)
            Letra = Mid(Valor, x, 1)
            If Not Lista.Contains(Letra) Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Accepts only nine-digit values (100000000 to 999999999). The last digit is the check digit.
    ''' Digit n of the first eight is weighted n+1, and the sum is taken mod 11. Example: 123456789
    ''' gives 1·2+2·3+…+8·9 = 240, and 240 mod 11 = 9, which equals the last digit, so it is valid.
    ''' </summary>
    Friend Shared Function ValidaNIF(nif As Integer) As Boolean
        Dim dControlo As Integer
        Dim dSoma As Integer
        Dim sNif As String
        Dim dMultiplicador As Integer
        Dim iValor As Integer

        If Not Len(CStr(nif)) = 9 Then
            Return False
        End If

        dControlo = CInt(Right(CStr(nif), 1))
        sNif = CStr(nif)
        dSoma = 0
        For dMultiplicador = 2 To 9 Step 1
            dSoma = dSoma + dMultiplicador * CInt(Mid(sNif, dMultiplicador - 1, 1))
        Next dMultiplicador
        iValor = dSoma Mod 11
        ' A remainder of 10 cannot be one digit, so it is matched against a check digit of 0.
        If iValor = 10 Then
            Return dControlo = 0
        Else
            Return dControlo = iValor
        End If
    End Function

    ''' <summary>
    ''' Delegates month naming to UtilService, creating a new instance on each call.
    ''' </summary>
    Public Shared Function DaNomeMes(mes As Integer, Optional abreviatura As Boolean = False) As String
        Dim service = New InovarServices.GLOBAL_.UtilService()

        Return service.DaNomeMes(mes, abreviatura)
    End Function

    ''' <summary>
    ''' Index 0 is Sunday, matching .NET DayOfWeek numbering. Values outside 0–6 return an empty
    ''' string. With numerico set, the weekdays use the short "2ª-feira" forms.
    ''' </summary>
    Public Shared Function DaDiaSemana(diaSemana As Integer, Optional numerico As Boolean = False) As String
        DaDiaSemana = ""
        If diaSemana < 0 OrElse diaSemana > 6 Then Exit Function

        Dim DiaDaSemana As String() = New String() {"domingo", "segunda-feira", "terça-feira", "quarta-feira", "quinta-feira", "sexta-feira", "sábado"}
        If numerico Then
            DiaDaSemana = New String() {"domingo", "2ª-feira", "3ª-feira", "4ª-feira", "5ª-feira", "6ª-feira", "sábado"}
        End If
        Return DiaDaSemana(diaSemana)
    End Function

    ''' <summary>
    ''' Builds a long-form date: an optional weekday, then the unpadded day, "de", the month name
    ''' from UtilService, "de" and the year. For a Tuesday with colocaDiaSemana set, the text starts
    ''' with "terça-feira, ".
    ''' </summary>
    Public Shared Function ConstroiDataExtenso(data As Date, colocaDiaSemana As Boolean) As String
        Dim diaSemana As String = ""
        If colocaDiaSemana Then diaSemana = DaDiaSemana(CInt(data.DayOfWeek), False) + ", "

        Dim service = New InovarServices.GLOBAL_.UtilService()
        Dim mes = service.DaNomeMes(data.Month, False)
        Return diaSemana & data.Day & " de " & mes & " de " & data.Year
    End Function

#Region "Validators for Web"

    ''' <summary>
    ''' Each validator below passes an unanchored pattern, a message and a character list to
    ''' GenericValidator, which anchors the pattern for whole-value matching.
    ''' </summary>
    Public Shared Function PositiveDecimal() As Gizmox.WebGUI.Forms.TextBoxValidation
        Const MESSAGE As String = "Este campo espera um número decimal maior ou igual a zero."
        ' Requires at least one digit, optionally followed by a comma and more digits. Empty text
        ' fails this pattern.
        Return GenericValidator("[0-9]+(,[0-9]+){0,1}", MESSAGE, ",0-9")
    End Function

    Public Shared Function PositiveDecimalVazio() As Gizmox.WebGUI.Forms.TextBoxValidation
        Const MESSAGE As String = "Este campo espera um número decimal maior ou igual a zero."
        ' Allows empty text, and both comma and period as the decimal mark. The allowed-character
        ' list still names only the comma and digits.
        Return GenericValidator("^\d*([,.]\d+)?$", MESSAGE, ",0-9")
    End Function

    Public Shared Function PositiveInteger() As Gizmox.WebGUI.Forms.TextBoxValidation
        Const MESSAGE As String = "Este campo espera um número inteiro maior ou igual a zero."
        Return GenericValidator("[0-9]+", MESSAGE, "0-9")
    End Function

    Public Shared Function PositiveIntegerComVazios() As Gizmox.WebGUI.Forms.TextBoxValidation
        Const MESSAGE As String = "Este campo espera um número inteiro maior ou igual a zero."
        ' "*" instead of "+" lets an empty field pass.
        Return GenericValidator("[0-9]*", MESSAGE, "0-9")
    End Function

    Public Shared Function PositiveIntegerComVazios1A5() As Gizmox.WebGUI.Forms.TextBoxValidation
        Const MESSAGE As String = "Este campo espera um número inteiro entre 1 e 5."
        Return GenericValidator("[1-5]?", MESSAGE, "1-5")
    End Function

    Public Shared Function PositiveIntegerComVazios1A20() As Gizmox.WebGUI.Forms.TextBoxValidation
        Const MESSAGE As String = "Este campo espera um número inteiro entre 1 e 20."
        ' The alternatives accept 1–9, 10–19 or 20, and the trailing "?" also accepts empty text.
        ' Zero and leading zeros fail.
        Return GenericValidator("([1-9]|1[0-9]|20)?", MESSAGE, "0-9")
    End Function

    Public Shared Function NumeroBI() As Gizmox.WebGUI.Forms.TextBoxValidation
        Const MESSAGE As String = "Este campo espera um número com 7 ou 8 digitos."
        ' Exactly seven or eight digits. The character list also allows a comma, which the pattern
        ' itself rejects.
        Return GenericValidator("[0-9]{7,8}", MESSAGE, ",0-9")
    End Function

#End Region

    ''' <summary>
    ''' Maps an empty string to "0" or "" depending on ColocarZero and returns other text unchanged.
    ''' Valor must not be Nothing, because ToString is called on it.
    ''' </summary>
    Friend Shared Function VerificaCamposTextoNormal(Valor As String, Optional ColocarZero As Boolean = False) As String
        ' Verifica se o valor na base de dados é igual a "" e nestes casos mete automaticamente zero 
        If Valor.ToString = "" Then
            If ColocarZero Then
                Return "0"
            Else
                Return ""
            End If
        Else
            Return Valor
        End If
    End Function

    Private Shared Function GenericValidator(regex As String, errorMessage As String, allowedChars As String) As Gizmox.WebGUI.Forms.TextBoxValidation
        ' Wraps the pattern in ^…$ inside a JavaScript match expression evaluated on the client
        ' against String(value). A pattern must therefore be written for the whole value and in
        ' JavaScript regex syntax.
        Dim validator As String = String.Format("String(value).match(/^{0}$/)", regex)
        Return New Gizmox.WebGUI.Forms.TextBoxValidation(validator, errorMessage, allowedChars)
    End Function

    ''' <summary>
    ''' Same as the three-argument overload, with an empty list of allowed characters.
    ''' </summary>
    Private Shared Function GenericValidator(regex As String, errorMessage As String) As Gizmox.WebGUI.Forms.TextBoxValidation
        Return GenericValidator(regex, errorMessage, "")
    End Function

    ''' <summary>
    ''' Both limits are inclusive: a date equal to either bound passes.
    ''' </summary>
    Public Shared Function VerificaDataEntreLimites(Data As Date, LimiteInferior As Date, LimiteSuperior As Date,
                                                   MostraMensagem As Boolean) As Boolean
        If Data < LimiteInferior Or Data > LimiteSuperior Then
            If MostraMensagem Then MyMsg.W("Data inválida.", "Validação de Campos")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Fills the combo from a four-column DataTable. ID holds the start time, and Descricao shows
    ''' "start - end". Time slots with an empty start time are skipped. With getempty set, a blank
    ''' first row lets the user choose nothing.
    ''' </summary>
    Public Shared Sub PreencheComboTemposLectivosTurmaNovo(ByRef cmb As Gizmox.WebGUI.Forms.ComboBox, pkTurma As Integer, getempty As Boolean)
        ' Preencher a combo no layout novo
        Dim dt As New DataTable()
        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))

        dt.Columns.Add("HoraInicio", GetType(String))
        dt.Columns.Add("HoraTermo", GetType(String))
        ' AcceptChanges marks the rows as unchanged, so the bound table carries no pending row
        ' states.
        dt.AcceptChanges()
        If getempty Then
            dt.Rows.Add("", "", "", "")
        End If

        For Each item In (From x As InovarServices.DALDTOs.DTOTempoLectivoTurma In New InovarServices.EnsinoBasico.TurmaServiceNovoLayout().DaTemposLectivosTurma(pkTurma, False) Where x.HoraInicio <> "")
            dt.Rows.Add(item.HoraInicio, item.HoraInicio + " - " + item.HoraTermo, item.HoraInicio, item.HoraTermo)
        Next
        dt.AcceptChanges()

        ' Binds ID as the value member and Descricao as the display member. Selected values are
        ' therefore start-time strings, or an empty string for the blank row.
        cmb.SetDataSource(dt, "ID", "Descricao")
    End Sub

    ''' <summary>
    ''' Same as the overload above, but adds one extra caller-defined row after the optional blank
    ''' row and before the time slots. Its integer value is stored in the string ID column.
    ''' </summary>
    Public Shared Sub PreencheComboTemposLectivosTurmaNovo(ByRef cmb As Gizmox.WebGUI.Forms.ComboBox, pkTurma As Integer, getempty As Boolean, extavalue As Integer, extraDisplay As String)
        ' Preencher a combo no layout novo
        Dim dt As New DataTable()
        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))

        dt.Columns.Add("HoraInicio", GetType(String))
        dt.Columns.Add("HoraTermo", GetType(String))
        dt.AcceptChanges()
        If getempty Then
            dt.Rows.Add("", "", "", "")
        End If
        dt.Rows.Add(extavalue, extraDisplay, "", "")

        For Each item In (From x As InovarServices.DALDTOs.DTOTempoLectivoTurma In New InovarServices.EnsinoBasico.TurmaServiceNovoLayout().DaTemposLectivosTurma(pkTurma, False) Where x.HoraInicio <> "")
            dt.Rows.Add(item.HoraInicio, item.HoraInicio + " - " + item.HoraTermo, item.HoraInicio, item.HoraTermo)
        Next
        dt.AcceptChanges()

        cmb.SetDataSource(dt, "ID", "Descricao")
    End Sub

    ''' <summary>
    ''' Delegates the emptiness test to UtilService. CInteger relies on it to decide when to return
    ''' its fallback.
    ''' </summary>
    Public Shared Function Empty(value As Object) As Boolean
        Dim service = New InovarServices.GLOBAL_.UtilService()
        Return service.Empty(value)
    End Function

    ''' <summary>
    ''' Returns True only when the whole text parses as an Int32 under the current culture.
    ''' Whitespace-only text returns False without a message. Other failures, including values
    ''' beyond Int32 range, warn when asked.
    ''' </summary>
    Friend Shared Function ENumero(texto As String, Optional mostraMensagem As Boolean = False) As Boolean
        Dim number As Integer
        If Integer.TryParse(texto, number) Then Return True

        If Trim(texto) = "" Then
            Return False
        Else
            If mostraMensagem Then MyMsg.W("Neste campo só são permitidos números.")
            Return False
        End If
    End Function

    ''' <summary>
    ''' Double counterpart of ENumero, using the current culture's number format, so which decimal
    ''' mark is accepted depends on that culture.
    ''' </summary>
    Friend Shared Function IsDecimal(Texto As String, MostraMensagem As Boolean) As Boolean
        Dim number As Double
        If Double.TryParse(Texto, number) Then Return True

        If Trim(Texto) = "" Then
            Return False
        Else
            If MostraMensagem Then MyMsg.W("Neste campo só são permitidos decimais.")
            Return False
        End If
    End Function

    ''' <summary>
    ''' Trims the text and requires 8 or 9 characters that parse as an Integer. Only then, and only
    ''' when validarDigito is set, does it compare UtilService.DaDigitoBI with the given check
    ''' digit. Any 8–9 digit string fits in Int32, so TryParse fails only on non-numeric text.
    ''' </summary>
    Public Shared Function BIValido(bi As String, digito As Integer, validarDigito As Boolean) As Boolean
        Dim service = New InovarServices.GLOBAL_.UtilService()
        Dim boo_BadBi As Integer

        Dim str_Bi As String = Trim(bi)
        If str_Bi.Length < 8 OrElse str_Bi.Length > 9 Then
            boo_BadBi = 1
        Else
            If str_Bi <> "" Then
                If Utils.ENumero(str_Bi, False) Then
                    boo_BadBi = 0
                Else
                    boo_BadBi = 1
                End If
            Else
                boo_BadBi = 1
            End If
        End If

        ' boo_BadBi is an Integer flag used as a Boolean: 1 means the format check failed.
        If boo_BadBi Then Return False

        If validarDigito Then
            Return service.DaDigitoBI(bi) = digito
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Each tuple pairs a failure flag with its message. If any flag is True, all messages of
    ''' failing entries go to MyMsg.W with a newline separator, and the method returns True so the
    ''' caller can abort.
    ''' </summary>
    Public Shared Function BadDataOn(ParamArray validation As Tuple(Of Boolean, String)()) As Boolean
        Dim toDo = From x In validation Where x.Item1

        If toDo.Count() = 0 Then Return False

        MyMsg.W((From x In toDo Select x.Item2), vbNewLine)
        Return True
    End Function

    ''' <summary>
    ''' Dictionary form of BadDataOn: keys are the messages and values are the failure flags.
    ''' </summary>
    Public Shared Function BadDataOn(values As Dictionary(Of String, Boolean)) As Boolean
        Dim validations = From x In values Where x.Value
        If validations.Count() = 0 Then Return False

        MyMsg.W((From x In validations Select x.Key), vbNewLine)
        Return True
    End Function

    Friend Shared Function CInteger(valor As Object) As Integer
        Return CInteger(valor, 0)
    End Function

    ''' <summary>
    ''' Returns ifCant for values UtilService.Empty considers empty, and for trimmed text that is
    ''' not a plain Int32. For example, "12.5" or "abc" both give ifCant.
    ''' </summary>
    Friend Shared Function CInteger(valor As Object, ifCant As Integer) As Integer
        If Utils.Empty(valor) Then Return ifCant

        Dim result As Integer
        If Not Integer.TryParse(Trim(CStr(valor)), result) Then
            Return ifCant
        Else
            Return result
        End If
    End Function

    ''' <summary>
    ''' Nothing becomes an empty string; any other value goes through CStr.
    ''' </summary>
    Friend Shared Function CString(valor As Object) As String
        If valor Is Nothing Then
            Return ""
        End If

        Return CStr(valor)
    End Function

    ''' <summary>
    ''' Uses 1 January 1900 as a "no date" marker when the trimmed text does not parse under the
    ''' current culture.
    ''' </summary>
    Friend Shared Function CData(valor As String) As Date
        Dim infinite As New Date(1900, 1, 1)
        Dim data As Date
        Return If(Date.TryParse(Trim(valor), data), data, infinite)
    End Function

    ''' <summary>
    ''' Returns the date as zero-padded dd-mm-yyyy text through the To_ddmmyyyy_ZeroPadded
    ''' extension, or an empty string when CDate throws.
    ''' </summary>
    Friend Shared Function IfNotDateReturnEmpty(Value As String) As String
        Try
            Return CDate(Trim(Value)).To_ddmmyyyy_ZeroPadded()
        Catch
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Unparseable text yields 0, so a genuine zero and bad input look the same to the caller.
    ''' </summary>
    Friend Shared Function CDouble(Valor As String) As Double
        Dim resultado As Double
        If Double.TryParse(Valor, resultado) Then
            Return resultado
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Blanks only numeric text that CInteger reads as 0. "0" gives "". "0.0" also gives "", since
    ''' IsNumeric is True while TryParse fails and returns 0. Non-numeric text such as "abc" comes
    ''' back trimmed.
    ''' </summary>
    Friend Shared Function IfZeroReturnEmptyValue(value As String) As String
        If CInteger(value) <> 0 OrElse IsNumeric(value) = False Then Return Trim(value)

        Return ""
    End Function

    ''' <summary>
    ''' Checks the text with EData before CDate, so bad input returns the placeholder instead of
    ''' throwing.
    ''' </summary>
    Public Shared Function CDateToStr(value As String, Optional ifnotdate As String = "__-__-____") As String
        If Not EData(value) Then Return ifnotdate

        Return CDate(value).To_ddmmyyyy_ZeroPadded()
    End Function

    ''' <summary>
    ''' Date and time checks are delegated to a new UtilService each call. EHora passes its argument
    ''' by reference to the service.
    ''' </summary>
    Public Shared Function EData(data As String) As Boolean
        Dim service = New InovarServices.GLOBAL_.UtilService()

        Return service.EData(data)
    End Function

    Public Shared Function EHora(ByRef hora As String) As Boolean
        Dim service = New InovarServices.GLOBAL_.UtilService()

        Return service.EHora(hora)
    End Function

    ''' <summary>
    ''' Collects the first character of each space-separated word, skipping empty pieces from
    ''' repeated spaces, so "Ana  Maria" gives "AM". This is an instance method, unlike most members
    ''' here.
    ''' </summary>
    Public Function GetFirstCharBetweenSpaces(text As String) As String
        Dim firstChars = From x In Split(text, " ") Where Trim(x) <> ""
                         Select CStr(x(0))

        Return String.Join("", firstChars)
    End Function

    Public Shared Function VerificaNivelEnsino(pkAno As Integer) As Dictionary(Of NivelEnsino, Boolean)
        Dim service As New InovarServices.EnsinoBasico.TurmaServiceNovoLayout()
        Return service.VerificaNivelPeloAno(pkAno)
    End Function

    ''' <summary>
    ''' Combines a date string and a time string by re-rendering the date as dd-MM-yyyy and parsing
    ''' it with the time under the current culture. An invalid date or time, or a failed parse,
    ''' gives 1 January 1900.
    ''' </summary>
    Friend Shared Function ToDate(data As String, hora As String) As Date
        Dim infinite As New DateTime(1900, 1, 1, 0, 0, 0)

        If Not EData(data) Then Return infinite
        If Not EHora(hora) Then Return infinite
        Try
            Dim dt As DateTime = CDate(data)
            Return DateTime.Parse(dt.ToString("dd-MM-yyyy") & " " & hora)
        Catch
            Return infinite
        End Try
    End Function

    ''' <summary>
    ''' An invalid time is replaced by midnight instead of failing, so only a failed parse returns 1
    ''' January 1900.
    ''' </summary>
    Friend Shared Function ToDate(data As DateTime, hora As String) As Date
        If Not Utils.EHora(hora) Then hora = "00:00"

        Try
            Return DateTime.Parse(data.ToString("dd-MM-yyyy") & " " & hora)
        Catch
            Dim infinite As New DateTime(1900, 1, 1, 0, 0, 0)
            Return infinite
        End Try
    End Function

    ''' <summary>
    ''' Builds a name of the form yyyyMMddHHmmss.extension from the current clock. Each part except
    ''' the year is padded to two digits so names sort by time.
    ''' </summary>
    Friend Shared Function BuildClockFileName(extension As String) As String
        Dim year As Integer = Now.Year
        Dim month As String = Now.Month.ToString().PadLeft(2, "0"c)
        Dim day As String = Now.Day.ToString().PadLeft(2, "0"c)
        Dim hour As String = Now.Hour.ToString().PadLeft(2, "0"c)
        Dim minute As String = Now.Minute.ToString().PadLeft(2, "0"c)
        Dim second As String = Now.Second.ToString().PadLeft(2, "0"c)
        Return year & month & day & hour & minute & second & "." & extension
    End Function

    ''' <summary>
    ''' Returns the upper-cased registration status in parentheses when pkSit is not 1 or 6.
    ''' Otherwise it returns the subject status when pkSitDisc is not 1, and otherwise an empty
    ''' string.
    ''' </summary>
    Public Function ControiTextoParaSituacao(pkSit As Integer, desc As String, pkSitDisc As Integer, descDisc As String) As String
        If Not pkSit.IsIn(New Integer() {1, 6}) Then
            Return " (" + desc.ToUpper() + ")"
        End If

        If pkSitDisc <> 1 Then ' Nao Frequenta
            Return " (" & descDisc.ToUpper & ")"
        End If
        Return ""
    End Function

    Public Shared Function GetClockError(ByRef horaInicio As String, ByRef horaTermo As String) As String
        Dim errors As New List(Of String)()
        Dim horaIOk As Boolean = EHora(horaInicio)
        Dim horaTOk As Boolean = EHora(horaTermo)
        If Not horaIOk Then
            errors.Add("Hora de início inválida.")
        End If

        If Not horaTOk Then
            errors.Add("Hora de termo inválida.")
        End If

        ' The order check runs only when both times are valid, so DateTime.Parse is never reached
        ' with bad text. Equal times are allowed.
        If horaIOk AndAlso horaTOk AndAlso DateTime.Parse(horaInicio) > DateTime.Parse(horaTermo) Then
            errors.Add("Hora de início tem que ser menor ou igual à de termo.")
        End If

        ' Returns an empty string when there are no errors, otherwise one message per line.
        Return String.Join(vbNewLine, errors)
    End Function

    Public Shared Function ConstroiNomeUtilizadorParaLOGS(userID As String, userName As String, tipos As List(Of String)) As String
        Dim formato As String = "{0} » {1} ({2})"
        ' Produces "id » name (type1, type2)" through the FormatWith extension. An empty type list
        ' leaves empty parentheses.
        Return formato.FormatWith(New Object() {userID, userName, String.Join(", ", tipos)})
    End Function

    ''' <summary>
    ''' Uses 1440 minutes per day. The reverse conversion rounds to two decimals, so 100 minutes
    ''' gives 0.07 days.
    ''' </summary>
    Public Shared Function CalcularDiasParaMinutos(dias As Double) As Double
        Return dias * 1440
    End Function

    Public Shared Function CalcularMinutosParaDias(minutos As Double) As Double
        Return Math.Round(minutos / 1440, 2)
    End Function

    ''' <summary>
    ''' Chooses the largest unit the size reaches, using powers of 1024. Bytes are shown as a whole
    ''' number. Larger units use the "N" format, which follows the current culture and shows two
    ''' decimals by default, so 1536 becomes "1.50 KB" in an English culture.
    ''' </summary>
    Public Shared Function FormatFileSize(size As Long) As String
        Dim kb As Integer = 1024
        Dim mb As Double = Math.Pow(kb, 2)
        Dim gb As Double = 1024 ^ 3

        Try
            Dim valor As Double
            If size < kb Then
                Return size.ToString("D") & " bytes"
            End If
            If size < mb Then
                valor = size / kb
                Return valor.ToString("N") & " KB"
            End If
            If size < gb Then
                valor = size / mb
                Return valor.ToString("N") & " MB"
            End If
            valor = size / gb
            Return valor.ToString("N") & " GB"
        Catch
            Return size.ToString()
        End Try
    End Function

    ''' <summary>
    ''' Walks the tree with an explicit stack, so deep folder trees cannot overflow the call stack.
    ''' Subfolders are taken in last-pushed-first order. A missing root returns an empty list, while
    ''' access errors from GetFiles or GetDirectories propagate.
    ''' </summary>
    Public Shared Function GetFilesRecursive(path As String, Optional searchPattern As String = "*.*") As List(Of String)
        Dim ficheiros As New List(Of String)()
        If Not IO.Directory.Exists(path) Then Return ficheiros

        Dim pastas As New Stack(Of String)()
        pastas.Push(path)
        While pastas.Count > 0
            Dim pasta As String = pastas.Pop()
            ficheiros.AddRange(IO.Directory.GetFiles(pasta, searchPattern))
            For Each subPasta As String In IO.Directory.GetDirectories(pasta)
                pastas.Push(subPasta)
            Next
        End While
        Return ficheiros
    End Function

    ''' <summary>
    ''' Delegates to InovarServices UtilService.BuildBySubSonic with user, IP and a fixed 50.
    ''' </summary>
    Public Shared Function GetUserAndIp(user As String, ip As String) As String
        Return InovarServices.EnsinoBasico.UtilService.BuildBySubSonic(user, ip, 50)
    End Function

    ''' <summary>
    ''' Registration situation 1 makes the subject situation the one that counts. Any other
    ''' registration situation is itself the main one.
    ''' </summary>
    Friend Shared Function GetMainSituationBetweenRegistryAndDiscipline(sitMatriculaId As Integer) As SituacaoAlunoPrimaria
        If sitMatriculaId <> 1 Then
            Return SituacaoAlunoPrimaria.Matricula
        Else
            Return SituacaoAlunoPrimaria.Disciplina
        End If
    End Function

    ''' <summary>
    ''' Turns the readable, non-null public properties of an object into an escaped key=value query
    ''' string joined by "&amp;". Collections of primitives or strings are first joined with the
    ''' separator. For example, Ids = {1, 2} and Name = "a b" give "Ids=1%2C2&amp;Name=a%20b".
    ''' </summary>
    Public Shared Function ToQueryString(request As Object, Optional separator As String = ",") As String
        If request Is Nothing Then Throw New ArgumentNullException("request")

        Dim properties As Dictionary(Of String, Object) = request.GetType().GetProperties() _
            .Where(Function(x) x.CanRead) _
            .Where(Function(x) x.GetValue(request, Nothing) IsNot Nothing) _
            .ToDictionary(Function(x) x.Name, Function(x) x.GetValue(request, Nothing))

        ' Selects values that are IEnumerable but not String, so strings are kept whole and not
        ' treated as character sequences.
        Dim propertyNames As List(Of String) = properties _
            .Where(Function(x) Not (TypeOf x.Value Is String OrElse Not TypeOf x.Value Is IEnumerable)) _
            .Select(Function(x) x.Key) _
            .ToList()

        For Each key As String In propertyNames
            Dim valueType As Type = properties(key).GetType()
            ' Generic collections take their first type argument, and arrays their element type.
            ' Other collections get Nothing here and are later written with their own ToString.
            Dim valueElemType As Type = If(valueType.IsGenericType, valueType.GetGenericArguments()(0), valueType.GetElementType())
            If valueElemType IsNot Nothing AndAlso (valueElemType.IsPrimitive OrElse valueElemType = GetType(String)) Then
                Dim enumerable As IEnumerable = TryCast(properties(key), IEnumerable)
                ' Values are replaced through a separate key list, so the dictionary is never
                ' changed while it is being enumerated.
                properties(key) = String.Join(Of Object)(separator, enumerable.Cast(Of Object)())
            End If
        Next

        Return String.Join("&", properties.Select(Function(x) Uri.EscapeDataString(x.Key) & "=" & Uri.EscapeDataString(x.Value.ToString())))
    End Function

    ''' <summary>
    ''' Accepts only text that Integer.TryParse reads. Empty text, decimals and values beyond Int32
    ''' range are rejected.
    ''' </summary>
    Friend Shared Function VerificaCamposInteirosDataGrid(Valor As String) As Boolean
        Dim numero As Integer
        If Not Integer.TryParse(Valor, numero) Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Counts each CR as an extra character, since the split gives one piece more than there are
    ''' CRs. Over the limit, the text is cut so that it ends with "(...)". With no CR and 2010
    ''' characters, 2011 &gt; 2000, giving 1995 characters plus the marker, 2000 in total.
    ''' </summary>
    Public Shared Function TruncaTextoParaChrome(Texto As String, Optional tamanhoMaximo As Integer = LimiteTamanhoTextoChrome) As String
        ' Limits that IsBetween does not place between 1 and 15000 fall back to the default.
        tamanhoMaximo = If(tamanhoMaximo.IsBetween(1, 15000), tamanhoMaximo, LimiteTamanhoTextoChrome)

        Dim numeroDeCarreiras As Integer = Texto.Split(Chr(13)).Length
        Dim tamanhoTexto As Integer = Texto.Length + numeroDeCarreiras

        If tamanhoTexto > tamanhoMaximo Then
            ' When the text fits by itself and only the CR count pushes it over, the cut is based
            ' on the text length. For example, 1998 characters with 3 CRs give 1993 characters
            ' plus "(...)".
            If tamanhoMaximo > Texto.Length Then tamanhoMaximo = Texto.Length
            Return Texto.Substring(0, tamanhoMaximo - 5) & "(...)"
        End If

        Return Texto
    End Function

    ''' <summary>
    ''' Result of GetMainSituationBetweenRegistryAndDiscipline: which situation, registration or
    ''' subject, determines the pupil's status.
    ''' </summary>
    Friend Enum SituacaoAlunoPrimaria
        Matricula
        Disciplina
    End Enum

End Class

End Namespace
