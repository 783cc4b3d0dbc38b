<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TcpClient
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ButtonConnect = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.ButtonDisconnect = New System.Windows.Forms.Button()
        Me.ButtonLoad = New System.Windows.Forms.Button()
        Me.ButtonSend = New System.Windows.Forms.Button()
        Me.TextAddress = New System.Windows.Forms.TextBox()
        Me.TextPortNo = New System.Windows.Forms.TextBox()
        Me.TextReceive = New System.Windows.Forms.TextBox()
        Me.ComboBoxList = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'ButtonConnect
        '
        Me.ButtonConnect.Location = New System.Drawing.Point(337, 12)
        Me.ButtonConnect.Name = "ButtonConnect"
        Me.ButtonConnect.Size = New System.Drawing.Size(70, 21)
        Me.ButtonConnect.TabIndex = 0
        Me.ButtonConnect.Text = "Connect"
        Me.ButtonConnect.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(353, 419)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(58, 34)
        Me.Button2.TabIndex = 0
        Me.Button2.Text = "Button1"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'ButtonDisconnect
        '
        Me.ButtonDisconnect.Location = New System.Drawing.Point(337, 39)
        Me.ButtonDisconnect.Name = "ButtonDisconnect"
        Me.ButtonDisconnect.Size = New System.Drawing.Size(70, 20)
        Me.ButtonDisconnect.TabIndex = 0
        Me.ButtonDisconnect.Text = "Disconnect"
        Me.ButtonDisconnect.UseVisualStyleBackColor = True
        '
        'ButtonLoad
        '
        Me.ButtonLoad.Location = New System.Drawing.Point(337, 68)
        Me.ButtonLoad.Name = "ButtonLoad"
        Me.ButtonLoad.Size = New System.Drawing.Size(70, 20)
        Me.ButtonLoad.TabIndex = 0
        Me.ButtonLoad.Text = "Load"
        Me.ButtonLoad.UseVisualStyleBackColor = True
        '
        'ButtonSend
        '
        Me.ButtonSend.Location = New System.Drawing.Point(337, 212)
        Me.ButtonSend.Name = "ButtonSend"
        Me.ButtonSend.Size = New System.Drawing.Size(70, 34)
        Me.ButtonSend.TabIndex = 0
        Me.ButtonSend.Text = "Send"
        Me.ButtonSend.UseVisualStyleBackColor = True
        '
        'TextAddress
        '
        Me.TextAddress.Location = New System.Drawing.Point(15, 24)
        Me.TextAddress.Name = "TextAddress"
        Me.TextAddress.ReadOnly = True
        Me.TextAddress.Size = New System.Drawing.Size(180, 19)
        Me.TextAddress.TabIndex = 1
        '
        'TextPortNo
        '
        Me.TextPortNo.Location = New System.Drawing.Point(201, 24)
        Me.TextPortNo.Name = "TextPortNo"
        Me.TextPortNo.ReadOnly = True
        Me.TextPortNo.Size = New System.Drawing.Size(118, 19)
        Me.TextPortNo.TabIndex = 1
        '
        'TextReceive
        '
        Me.TextReceive.Location = New System.Drawing.Point(15, 110)
        Me.TextReceive.Multiline = True
        Me.TextReceive.Name = "TextReceive"
        Me.TextReceive.ReadOnly = True
        Me.TextReceive.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextReceive.Size = New System.Drawing.Size(304, 136)
        Me.TextReceive.TabIndex = 1
        '
        'ComboBoxList
        '
        Me.ComboBoxList.FormattingEnabled = True
        Me.ComboBoxList.Location = New System.Drawing.Point(15, 68)
        Me.ComboBoxList.Name = "ComboBoxList"
        Me.ComboBoxList.Size = New System.Drawing.Size(303, 20)
        Me.ComboBoxList.TabIndex = 2
        '
        'TcpClient
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(419, 283)
        Me.Controls.Add(Me.ComboBoxList)
        Me.Controls.Add(Me.TextReceive)
        Me.Controls.Add(Me.TextPortNo)
        Me.Controls.Add(Me.TextAddress)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.ButtonSend)
        Me.Controls.Add(Me.ButtonLoad)
        Me.Controls.Add(Me.ButtonDisconnect)
        Me.Controls.Add(Me.ButtonConnect)
        Me.Name = "TcpClient"
        Me.Text = "TcpClient"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonConnect As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents ButtonDisconnect As Button
    Friend WithEvents ButtonLoad As Button
    Friend WithEvents ButtonSend As Button
    Friend WithEvents TextAddress As TextBox
    Friend WithEvents TextPortNo As TextBox
    Friend WithEvents TextReceive As TextBox
    Friend WithEvents ComboBoxList As ComboBox
End Class
