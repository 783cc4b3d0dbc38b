Public Class Setup
    Private Sub Setup_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim parent As TcpClient = CType(Me.Owner, TcpClient)
        Me.TextAddress.Text = parent.m_strIpAddress
        Me.TextPortNo.Text = parent.m_iPortNo.ToString
    End Sub

    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        Try
            ' A port that is not a whole number throws here, so nothing is taken and the dialog stays open.
            Dim iPortNo As Integer = Integer.Parse(Me.TextPortNo.Text)
            Dim parent As TcpClient = CType(Me.Owner, TcpClient)
            parent.m_strIpAddress = Me.TextAddress.Text
            parent.m_iPortNo = iPortNo
            Me.Close()
        Catch

        End Try
    End Sub
End Class
