Imports System.Globalization
Imports System.Text.RegularExpressions

Namespace GLOBAL_

    ''' <summary>Checks and names for dates, times and identity numbers (no database).</summary>
    Public Class UtilService

        Private Shared ReadOnly FormatosData As String() = {"dd-MM-yyyy", "d-M-yyyy", "dd/MM/yyyy", "d/M/yyyy"}

        Private Shared ReadOnly Meses As String() = {"janeiro", "fevereiro", "março", "abril", "maio", "junho",
                                                     "julho", "agosto", "setembro", "outubro", "novembro", "dezembro"}

        ''' <summary>True when the text is a date written day-month-year ("15-12-2026").</summary>
        Public Function EData(data As String) As Boolean
            If String.IsNullOrWhiteSpace(data) Then Return False
            Dim valor As Date
            Return Date.TryParseExact(data.Trim(), FormatosData, CultureInfo.InvariantCulture, DateTimeStyles.None, valor)
        End Function

        ''' <summary>True when the text is a time "hh:mm"; it is then rewritten as "HH:mm" ("9:5" gives "09:05").</summary>
        Public Function EHora(ByRef hora As String) As Boolean
            Dim m = Regex.Match(If(hora, "").Trim(), "^(\d{1,2}):(\d{1,2})$")
            If Not m.Success Then Return False
            Dim horas = CInt(m.Groups(1).Value)
            Dim minutos = CInt(m.Groups(2).Value)
            If horas > 23 OrElse minutos > 59 Then Return False
            hora = horas.ToString("00") & ":" & minutos.ToString("00")
            Return True
        End Function

        ''' <summary>Nothing, DBNull and blank text are empty.</summary>
        Public Function Empty(value As Object) As Boolean
            If value Is Nothing OrElse value Is DBNull.Value Then Return True
            If TypeOf value Is String Then Return DirectCast(value, String).Trim() = ""
            Return False
        End Function

        ''' <summary>Portuguese month name, lower case ("dezembro", or "dez" abbreviated); "" outside 1 to 12.</summary>
        Public Function DaNomeMes(mes As Integer, abreviatura As Boolean) As String
            If mes < 1 OrElse mes > 12 Then Return ""
            If abreviatura Then Return Meses(mes - 1).Substring(0, 3)
            Return Meses(mes - 1)
        End Function

        ''' <summary>
        ''' Check digit of an identity card (BI) number: the digits weighted from n+1 down to 2, then
        ''' 11 minus the sum modulo 11, with 10 and 11 giving 0. -1 when the text is not a number.
        ''' </summary>
        Public Function DaDigitoBI(bi As String) As Integer
            Dim digitos = If(bi, "").Trim()
            If digitos = "" OrElse Not digitos.All(Function(c) Char.IsDigit(c)) Then Return -1
            Dim soma = 0
            For i = 0 To digitos.Length - 1
                soma += (AscW(digitos(i)) - AscW("0"c)) * (digitos.Length + 1 - i)
            Next
            Dim digito = 11 - (soma Mod 11)
            If digito >= 10 Then digito = 0
            Return digito
        End Function

    End Class

End Namespace
