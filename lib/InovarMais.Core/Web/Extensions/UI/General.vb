Namespace Web.Extensions.UI

    Public Module General

        Private Const XLSX_MIME As String = "application/vnd.openxmlformats-officedocument.spreadsheetml.sheet"
        Private Const ATTACHMENT_MIME As String = "application/octet-stream"

        ''' <summary>
        ''' Address of the client behind the request that reached the control.
        ''' </summary>
        <Extension()>
        Public Function GetCallerIP(ByVal ctrl As Control) As String
            Return Application.CallerIP
        End Function

        ''' <summary>
        ''' Sends the bytes to the browser as a download named fileName.
        ''' </summary>
        <Extension()>
        Public Sub SendFile(ByVal ctrl As Control, ByVal data As Byte(), ByVal fileName As String, ByVal type As DownloadContentType)
            Application.Download(data, fileName, MimeTypeOf(type))
        End Sub

        Private Function MimeTypeOf(ByVal type As DownloadContentType) As String
            Select Case type
                Case DownloadContentType.Excel
                    Return XLSX_MIME
                Case Else
                    Return ATTACHMENT_MIME
            End Select
        End Function

    End Module

End Namespace
