' Stand-in for the school's mail server, run from the command line:
'   mono SmtpSink.exe PORT FOLDER
' Listens on 127.0.0.1:PORT and writes every message received to FOLDER as a .eml file, until killed.

Module Program

    Function Main(args As String()) As Integer
        Dim porta As Integer
        If args.Length < 2 OrElse Not Integer.TryParse(args(0), porta) Then
            Console.Error.WriteLine("usage: SmtpSink.exe PORT FOLDER")
            Return 2
        End If
        Dim servidor As New Server(porta, args(1))
        servidor.Start()
        Console.WriteLine("SmtpSink listening on 127.0.0.1:{0}, writing to {1}", servidor.Port, servidor.Folder)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
        Return 0
    End Function

End Module
