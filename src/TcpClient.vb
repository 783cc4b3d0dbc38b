' Sends XML files to a TCP server and shows the server's reply. On load a setup dialog runs, then
' the address and port are displayed and the xml folder is listed into the combo box. Connect
' opens the stream that Send later writes to and reads from. Send frames the chosen file with
' STX/ETX bytes and reads back one framed reply.
Imports System.Net.Sockets
Imports System.IO
Imports System.Text




Public Class TcpClient
    Public m_strIpAddress As String = "127.0.0.1"
    Public m_iPortNo As Integer = 9000

    Dim m_tcp As System.Net.Sockets.TcpClient
    Dim m_ns As System.Net.Sockets.NetworkStream
    ''' <summary>
    ''' The setup dialog is modal, so the text boxes are filled only after it closes, from whatever
    ''' the public address and port fields hold then.
    ''' </summary>
    Private Sub TcpClient_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim SetupForm As New Setup()
        SetupForm.Owner = Me
        SetupForm.ShowDialog()
        Me.TextAddress.Text = m_strIpAddress
        Me.TextPortNo.Text = m_iPortNo.ToString
        Dim fs() As String
        Try
            ' The path is relative to the working directory and the search includes subfolders; a
            ' missing folder throws and is shown as a message.
            fs = System.IO.Directory.GetFiles(".\xml", "*.xml", System.IO.SearchOption.AllDirectories)
            For i As Integer = 0 To fs.Length - 1
                ComboBoxList.Items.Add(fs(i))
            Next i
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    Private Sub ComboBoxList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxList.SelectedIndexChanged


    End Sub

    Private Sub ButtonConnect_Click(sender As Object, e As EventArgs) Handles ButtonConnect.Click
        Try
            Dim old As System.Net.Sockets.TcpClient = m_tcp
            ' The new client is created before the old one is closed, so a failed connect leaves
            ' the previous connection in use.
            m_tcp = New System.Net.Sockets.TcpClient(m_strIpAddress, m_iPortNo)
            m_ns = m_tcp.GetStream
            If old IsNot Nothing Then old.Close()
            ' The timeouts are in milliseconds, so a read that waits more than five seconds throws
            ' and is shown as a message.
            m_ns.ReadTimeout = 5000
            m_ns.WriteTimeout = 5000
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub ButtonDisconnect_Click(sender As Object, e As EventArgs) Handles ButtonDisconnect.Click
        ' Any error here is ignored, including a click before any connect, when both fields are
        ' still Nothing.
        Try
            m_ns.Close()
            m_tcp.Close()
        Catch

        End Try
    End Sub

    Private Sub ButtonLoad_Click(sender As Object, e As EventArgs) Handles ButtonLoad.Click
        ' Clearing the list first keeps repeated loads from adding duplicate entries.
        ComboBoxList.Items.Clear()
        Dim fs() As String
        Try
            fs = System.IO.Directory.GetFiles(".\xml", "*.xml", System.IO.SearchOption.AllDirectories)
            For i As Integer = 0 To fs.Length - 1
                ComboBoxList.Items.Add(fs(i))
            Next i
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub ButtonSend_Click(sender As Object, e As EventArgs) Handles ButtonSend.Click
        Try
            ' With nothing selected this throws and is reported; the file is read as Shift_JIS and
            ' sent as UTF-8.
            Dim sr As New StreamReader(ComboBoxList.SelectedItem.ToString(), Encoding.GetEncoding("Shift_JIS"))
            Dim text As String = sr.ReadToEnd()
            sr.Close()
            Dim enc As Encoding = Encoding.UTF8
            Dim sendMsg As [Byte]() = enc.GetBytes(Convert.ToChar(2) & text & Convert.ToChar(3))
            m_ns.Write(sendMsg, 0, sendMsg.Length)
            Dim res As [Byte]() = New [Byte](1024) {}
            Dim res2 As [Byte]() = New [Byte](1) {}
            Dim resBytes As Integer = 0


            ' The reply is read one byte at a time; if its first byte is not STX (2), the rest of
            ' the reply is not read.
            If m_ns.Read(res2, 0, 1) > 0 Then
                If res2(0) = 2 Then


                    While True
                        If m_ns.Read(res2, 0, 1) > 0 Then
                            If res2(0) <> 3 Then
                                ' Bytes between STX and ETX are collected, so for 02 4F 4B 03 the
                                ' text shown is "OK".
                                res(resBytes) = res2(0)
                                resBytes += 1
                            Else


                                ' データが2つ以上の場合、または2つ以上のフレームにまたがっている
                                ' 可能性があるため、ループして、すべてを受信する．
                                Dim strMsg As [String] = enc.GetString(res, 0, resBytes)
                                TextReceive.Text = strMsg

                                Exit While
                            End If

                        Else
                            ' A read of zero bytes means the server closed the stream, so the loop
                            ' ends without showing any text.
                            Exit While
                        End If
                    End While
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
