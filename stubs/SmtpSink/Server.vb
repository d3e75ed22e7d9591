' Stand-in for the school's mail server: a small SMTP server on 127.0.0.1 that writes every
' message it receives to a folder as a .eml file. It speaks just enough SMTP for System.Net.Mail.

Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Class Server

    Private _porta As Integer
    Private ReadOnly _pasta As String
    Private _listener As TcpListener
    Private _thread As Thread
    Private _contador As Integer

    Public Sub New(port As Integer, folder As String)
        _porta = port
        _pasta = Path.GetFullPath(folder)
    End Sub

    ''' <summary>The folder the .eml files are written to.</summary>
    Public ReadOnly Property Folder As String
        Get
            Return _pasta
        End Get
    End Property

    ''' <summary>The port listened on (the one the system chose when 0 was given).</summary>
    Public ReadOnly Property Port As Integer
        Get
            Return _porta
        End Get
    End Property

    Public Sub Start()
        Directory.CreateDirectory(_pasta)
        _listener = New TcpListener(IPAddress.Loopback, _porta)
        _listener.Start()
        _porta = CType(_listener.LocalEndpoint, IPEndPoint).Port
        _thread = New Thread(AddressOf Aceita) With {.IsBackground = True, .Name = "SmtpSink"}
        _thread.Start()
    End Sub

    Public Sub [Stop]()
        If _listener Is Nothing Then Exit Sub
        _listener.Stop()
        _thread.Join(2000)
    End Sub

    Private Sub Aceita()
        Do
            Dim cliente As TcpClient
            Try
                cliente = _listener.AcceptTcpClient()
            Catch ex As SocketException
                Exit Do
            Catch ex As ObjectDisposedException
                Exit Do
            End Try
            Dim t As New Thread(Sub() Atende(cliente)) With {.IsBackground = True}
            t.Start()
        Loop
    End Sub

    ''' <summary>One SMTP session.</summary>
    Private Sub Atende(cliente As TcpClient)
        Try
            Using cliente
                cliente.ReceiveTimeout = 120000
                Dim stream = cliente.GetStream()
                Dim entrada As New BufferedStream(stream)
                Dim remetente As String = Nothing
                Dim destinatarios As New List(Of String)

                Responde(stream, "220 localhost SMTP stand-in ready")
                Do
                    Dim bytes = LeLinha(entrada)
                    If bytes Is Nothing Then Exit Do
                    Dim linha = Encoding.ASCII.GetString(bytes)
                    Dim comando = linha.Split(" "c)(0).ToUpperInvariant()

                    Select Case comando
                        Case "EHLO"
                            Responde(stream, "250-localhost" & vbCrLf & "250-8BITMIME" & vbCrLf & "250 OK")
                        Case "HELO"
                            Responde(stream, "250 localhost")
                        Case "MAIL"
                            remetente = Endereco(linha)
                            destinatarios.Clear()
                            Responde(stream, "250 OK")
                        Case "RCPT"
                            If remetente Is Nothing Then
                                Responde(stream, "503 MAIL first")
                            Else
                                destinatarios.Add(Endereco(linha))
                                Responde(stream, "250 OK")
                            End If
                        Case "DATA"
                            If remetente Is Nothing OrElse destinatarios.Count = 0 Then
                                Responde(stream, "503 MAIL and RCPT first")
                            Else
                                Responde(stream, "354 End data with <CR><LF>.<CR><LF>")
                                Dim nome = GuardaMensagem(entrada, remetente, destinatarios)
                                If nome Is Nothing Then Exit Do
                                Responde(stream, "250 OK " & nome)
                                remetente = Nothing
                                destinatarios.Clear()
                            End If
                        Case "RSET"
                            remetente = Nothing
                            destinatarios.Clear()
                            Responde(stream, "250 OK")
                        Case "NOOP"
                            Responde(stream, "250 OK")
                        Case "QUIT"
                            Responde(stream, "221 Bye")
                            Exit Do
                        Case Else
                            Responde(stream, "502 Command not implemented")
                    End Select
                Loop
            End Using
        Catch ex As IOException
            ' client went away
        Catch ex As ObjectDisposedException
        End Try
    End Sub

    ''' <summary>Reads the message up to the lone dot, undoing dot-stuffing, and writes it as a .eml file.</summary>
    Private Function GuardaMensagem(entrada As Stream, remetente As String, destinatarios As List(Of String)) As String
        Dim nome = String.Format("{0:yyyyMMdd-HHmmss-fff}-{1}.eml", Date.Now, Interlocked.Increment(_contador))
        Dim temporario = Path.Combine(_pasta, nome & ".tmp")
        Using ficheiro As New FileStream(temporario, FileMode.Create, FileAccess.Write)
            Dim cabecalho = Encoding.ASCII.GetBytes("Return-Path: <" & remetente & ">" & vbCrLf &
                                                    "X-Envelope-To: " & String.Join(", ", destinatarios) & vbCrLf)
            ficheiro.Write(cabecalho, 0, cabecalho.Length)
            Do
                Dim linha = LeLinha(entrada)
                If linha Is Nothing Then
                    ficheiro.Close()
                    File.Delete(temporario)
                    Return Nothing
                End If
                If linha.Length = 1 AndAlso linha(0) = AscW("."c) Then Exit Do
                Dim inicio = If(linha.Length > 0 AndAlso linha(0) = AscW("."c), 1, 0)
                ficheiro.Write(linha, inicio, linha.Length - inicio)
                ficheiro.Write(New Byte() {13, 10}, 0, 2)
            Loop
        End Using
        File.Move(temporario, Path.Combine(_pasta, nome))
        Return nome
    End Function

    ''' <summary>The address inside &lt;...&gt; of a MAIL FROM or RCPT TO line.</summary>
    Private Shared Function Endereco(linha As String) As String
        Dim inicio = linha.IndexOf("<"c)
        Dim fim = linha.IndexOf(">"c, Math.Max(inicio, 0))
        If inicio >= 0 AndAlso fim > inicio Then Return linha.Substring(inicio + 1, fim - inicio - 1)
        ' Addresses with no angle brackets are still accepted here, taken from after the colon,
        ' whereas the SMTP standard's syntax requires the angle brackets around every path.
        Dim doisPontos = linha.IndexOf(":"c)
        Return If(doisPontos >= 0, linha.Substring(doisPontos + 1).Trim(), "")
    End Function

    ''' <summary>One line without its CR LF; Nothing at the end of the stream.</summary>
    Private Shared Function LeLinha(entrada As Stream) As Byte()
        Dim linha As New MemoryStream()
        Do
            Dim b = entrada.ReadByte()
            If b < 0 Then Return If(linha.Length > 0, linha.ToArray(), Nothing)
            If b = 10 Then Exit Do
            linha.WriteByte(CByte(b))
        Loop
        Dim bytes = linha.ToArray()
        If bytes.Length > 0 AndAlso bytes(bytes.Length - 1) = 13 Then Array.Resize(bytes, bytes.Length - 1)
        Return bytes
    End Function

    Private Shared Sub Responde(stream As Stream, texto As String)
        Dim bytes = Encoding.ASCII.GetBytes(texto & vbCrLf)
        stream.Write(bytes, 0, bytes.Length)
        stream.Flush()
    End Sub

End Class
