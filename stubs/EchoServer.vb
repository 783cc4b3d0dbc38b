' Stand-in for the server that TcpClient sends its messages to, which is another program.
' It listens on 127.0.0.1 at the port given as its argument (9000 when none), serves one
' connection after another, and answers each message between STX (2) and ETX (3) with STX,
' the same text, ETX, until the client closes.
Module EchoServer
    Sub Main(args As String())
        Dim port As Integer = If(args.Length > 0, Integer.Parse(args(0)), 9000)
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("listening on 127.0.0.1:" & port)
        While True
            Try
                Using client = listener.AcceptTcpClient(), ns = client.GetStream()
                    Dim message As New MemoryStream()
                    Dim inFrame As Boolean = False
                    Dim b As Integer = ns.ReadByte()
                    While b >= 0
                        If b = 2 Then
                            inFrame = True
                            message.SetLength(0)
                        ElseIf b = 3 AndAlso inFrame Then
                            Dim body As Byte() = message.ToArray()
                            Console.WriteLine(Encoding.UTF8.GetString(body))
                            ns.WriteByte(2)
                            ns.Write(body, 0, body.Length)
                            ns.WriteByte(3)
                            inFrame = False
                        ElseIf inFrame Then
                            message.WriteByte(CByte(b))
                        End If
                        b = ns.ReadByte()
                    End While
                End Using
            Catch ex As IOException
                Console.WriteLine(ex.Message)
            End Try
        End While
    End Sub
End Module
