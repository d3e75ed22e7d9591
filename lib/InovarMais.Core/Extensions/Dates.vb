Namespace Extensions

    Public Module Dates

        Private ReadOnly pt As New Globalization.CultureInfo("pt-PT")

        Private ReadOnly dateFormats As String() = {"dd-MM-yyyy", "d-M-yyyy", "dd/MM/yyyy", "d/M/yyyy",
                                                    "dd-MM-yyyy HH:mm:ss", "dd-MM-yyyy HH:mm", "dd/MM/yyyy HH:mm:ss", "dd/MM/yyyy HH:mm",
                                                    "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss"}

        ''' <summary>
        ''' The date as dd-MM-yyyy, e.g. 05-03-2016.
        ''' </summary>
        <Extension()>
        Public Function To_ddmmyyyy_ZeroPadded(ByVal d As Date) As String
            Return d.ToString("dd-MM-yyyy", Globalization.CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' The date and time as dd-MM-yyyy HH:mm:ss.
        ''' </summary>
        <Extension()>
        Public Function To_ddmmyyyyhhmmss(ByVal d As DateTime) As String
            Return d.ToString("dd-MM-yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' True when the text is a valid date: dd-MM-yyyy (as the date masks give it), or a date in
        ''' the current or the Portuguese culture.
        ''' </summary>
        <Extension()>
        Public Function IsDate(ByVal s As String) As Boolean
            If String.IsNullOrWhiteSpace(s) Then Return False

            Dim value As DateTime
            Dim text = s.Trim()
            Return DateTime.TryParseExact(text, dateFormats, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, value) _
                OrElse DateTime.TryParse(text, Globalization.CultureInfo.CurrentCulture, Globalization.DateTimeStyles.None, value) _
                OrElse DateTime.TryParse(text, pt, Globalization.DateTimeStyles.None, value)
        End Function

        ''' <summary>
        ''' The first date on or after d that falls on the given day of the week (time of day kept).
        ''' </summary>
        <Extension()>
        Public Function GetNext(ByVal d As DateTime, ByVal day As DayOfWeek) As DateTime
            Dim days = (CInt(day) - CInt(d.DayOfWeek) + 7) Mod 7
            Return d.AddDays(days)
        End Function

    End Module

End Namespace
