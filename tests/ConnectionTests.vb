<Collection("Forms")>
Public Class ConnectionTests
    ''' <summary>
    ''' Returns the whole entry text, which is a path the test reads back; First throws if no file
    ''' name matches.
    ''' </summary>
    Private Shared Function SelectFile(main As Form, fileName As String) As String
        Dim combo = CType(main.Controls("ComboBoxList"), ComboBox)
        combo.SelectedItem = combo.Items.Cast(Of String)().First(Function(s) Path.GetFileName(s) = fileName)
        Return combo.SelectedItem.ToString()
    End Function

    ' Opens the main form against a listener on 127.0.0.1, clicks Connect and hands the accepted peer to the job.
    Private Shared Sub WithPeer(job As Action(Of TcpClient, NetworkStream))
        ' Port 0 lets the system pick a free port, which is then typed into Setup.
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Try
            Using main = StartTests.OpenMain("127.0.0.1", CType(listener.LocalEndpoint, IPEndPoint).Port.ToString())
                StartTests.Click(main, "ButtonConnect")
                ' Connect must have finished its handshake by the time the click returns, or no
                ' connection would be pending here.
                Assert.True(listener.Pending())
                Using peer = listener.AcceptTcpClient()
                    peer.ReceiveTimeout = 60000 ' only so that a broken client fails the test instead of hanging it
                    job(main, peer.GetStream())
                End Using
            End Using
        Finally
            listener.Stop()
        End Try
    End Sub

    ''' <summary>
    ''' Reads byte by byte up to and including ETX, or until the stream ends, and keeps the STX too,
    ''' so the result can be compared with a whole frame.
    ''' </summary>
    Private Shared Function ReadFrame(ns As NetworkStream) As Byte()
        Dim frame As New MemoryStream()
        Dim b As Integer = ns.ReadByte()
        While b >= 0
            frame.WriteByte(CByte(b))
            If b = 3 Then Exit While
            b = ns.ReadByte()
        End While
        Return frame.ToArray()
    End Function

    Private Shared Sub Reply(ns As NetworkStream, text As String)
        Dim bytes = Encoding.UTF8.GetBytes(text)
        ns.Write(bytes, 0, bytes.Length)
    End Sub

    <Fact>
    Public Sub SendWritesShiftJisFileAsUtf8BetweenStxAndEtxAndShowsReply()
        WithPeer(Sub(main, ns)
                     Dim file = SelectFile(main, "sample_sjis.xml")
                     ' The reply is queued before Send because the click runs on this same thread,
                     ' so nothing could answer once the click has begun.
                     Reply(ns, Chr(2) & "応答 OK" & Chr(3))
                     StartTests.Click(main, "ButtonSend")
                     Dim text = IO.File.ReadAllText(file, Encoding.GetEncoding("Shift_JIS"))
                     Assert.Contains("電文", text)
                     ' The Shift_JIS file must arrive re-encoded as UTF-8 and framed by STX and
                     ' ETX, while the receive box shows the reply without its framing bytes.
                     Assert.Equal(Encoding.UTF8.GetBytes(Chr(2) & text & Chr(3)), ReadFrame(ns))
                     Assert.Equal("応答 OK", main.Controls("TextReceive").Text)
                 End Sub)
    End Sub

    <Fact>
    Public Sub DisconnectClosesTheConnection()
        WithPeer(Sub(main, ns)
                     StartTests.Click(main, "ButtonDisconnect")
                     ' A read of 0 bytes is end of stream, meaning the form closed its side; had
                     ' it not, the read would wait until the receive timeout.
                     Assert.Equal(0, ns.Read(New Byte(0) {}, 0, 1))
                 End Sub)
    End Sub

    <Fact>
    Public Sub LoadListsANewFileInASubfolderOnce()
        Dim folder = Path.Combine("xml", "loadtest")
        Using main = StartTests.OpenMain("127.0.0.1", "9000")
            Try
                Directory.CreateDirectory(folder)
                IO.File.WriteAllText(Path.Combine(folder, "added.xml"), "<message/>")
                StartTests.Click(main, "ButtonLoad")
                Dim items = StartTests.ListedNames(main)
                Assert.Contains("added.xml", items)
                Assert.Contains("sample_sjis.xml", items)
                ' Equal counts show that Load added no entry twice.
                Assert.Equal(items.Count, items.Distinct().Count())
            Finally
                Directory.Delete(folder, True)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub MistakesAreShownAndLeaveTheReceiveBoxAsItWas()
        ' Connect with nothing listening, then Send.
        Dim closed As New TcpListener(IPAddress.Loopback, 0)
        ' A port that was just released gives a number with nothing listening on it.
        closed.Start()
        Dim port = CType(closed.LocalEndpoint, IPEndPoint).Port.ToString()
        closed.Stop()
        Using main = StartTests.OpenMain("127.0.0.1", port)
            SelectFile(main, "sample_ascii.xml")
            Assert.Equal(1, StartTests.MessagesShown(Sub() StartTests.Click(main, "ButtonConnect")))
            Assert.Equal(1, StartTests.MessagesShown(Sub() StartTests.Click(main, "ButtonSend")))
            Assert.Equal("", main.Controls("TextReceive").Text)
        End Using
        WithPeer(Sub(main, ns)
                     ' Send with no file chosen.
                     Assert.Equal(1, StartTests.MessagesShown(Sub() StartTests.Click(main, "ButtonSend")))
                     Assert.Equal("", main.Controls("TextReceive").Text)
                     ' A reply whose first byte is not STX.
                     SelectFile(main, "sample_ascii.xml")
                     ' The leading X breaks the frame, so the receive box must stay empty.
                     Reply(ns, "X" & Chr(2) & "not shown" & Chr(3))
                     StartTests.Click(main, "ButtonSend")
                     Assert.Equal("", main.Controls("TextReceive").Text)
                 End Sub)
    End Sub
End Class
