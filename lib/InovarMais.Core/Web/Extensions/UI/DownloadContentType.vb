Namespace Web.Extensions.UI

    ''' <summary>
    ''' How a file sent to the browser is typed: an Excel workbook (xlsx) or any attachment.
    ''' </summary>
    Public Enum DownloadContentType
        Excel
        Attachment
    End Enum

End Namespace
