Partial Class FormMain
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents label9 As System.Windows.Forms.Label
    Friend WithEvents panel2 As System.Windows.Forms.Panel
    Friend WithEvents textBoxAttachments As System.Windows.Forms.TextBox
    Friend WithEvents buttonLastMessage As System.Windows.Forms.Button
    Friend WithEvents textBoxIMAP4Server As System.Windows.Forms.TextBox
    Friend WithEvents panel1 As System.Windows.Forms.Panel
    Friend WithEvents textBoxFrom As System.Windows.Forms.TextBox
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents label2 As System.Windows.Forms.Label
    Friend WithEvents label3 As System.Windows.Forms.Label
    Friend WithEvents label4 As System.Windows.Forms.Label
    Friend WithEvents textBoxTo As System.Windows.Forms.TextBox
    Friend WithEvents textBoxSubject As System.Windows.Forms.TextBox
    Friend WithEvents textBoxBody As System.Windows.Forms.TextBox
    Friend WithEvents textBoxIMAP4UserName As System.Windows.Forms.TextBox
    Friend WithEvents textBoxIMAP4Password As System.Windows.Forms.TextBox
    Friend WithEvents label5 As System.Windows.Forms.Label
    Friend WithEvents label6 As System.Windows.Forms.Label
    Friend WithEvents label7 As System.Windows.Forms.Label
    Friend WithEvents textBoxLicenseKey As System.Windows.Forms.TextBox
    Friend WithEvents label8 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.label9 = New System.Windows.Forms.Label
        Me.panel2 = New System.Windows.Forms.Panel
        Me.textBoxAttachments = New System.Windows.Forms.TextBox
        Me.buttonLastMessage = New System.Windows.Forms.Button
        Me.textBoxIMAP4Server = New System.Windows.Forms.TextBox
        Me.panel1 = New System.Windows.Forms.Panel
        Me.textBoxFrom = New System.Windows.Forms.TextBox
        Me.label1 = New System.Windows.Forms.Label
        Me.label2 = New System.Windows.Forms.Label
        Me.label3 = New System.Windows.Forms.Label
        Me.label4 = New System.Windows.Forms.Label
        Me.textBoxTo = New System.Windows.Forms.TextBox
        Me.textBoxSubject = New System.Windows.Forms.TextBox
        Me.textBoxBody = New System.Windows.Forms.TextBox
        Me.textBoxIMAP4UserName = New System.Windows.Forms.TextBox
        Me.textBoxIMAP4Password = New System.Windows.Forms.TextBox
        Me.label5 = New System.Windows.Forms.Label
        Me.label6 = New System.Windows.Forms.Label
        Me.label7 = New System.Windows.Forms.Label
        Me.textBoxLicenseKey = New System.Windows.Forms.TextBox
        Me.label8 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'label9
        '
        Me.label9.Location = New System.Drawing.Point(8, 279)
        Me.label9.Name = "label9"
        Me.label9.Size = New System.Drawing.Size(72, 20)
        Me.label9.TabIndex = 59
        Me.label9.Text = "Attachments:"
        Me.label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'panel2
        '
        Me.panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panel2.Location = New System.Drawing.Point(344, 127)
        Me.panel2.Name = "panel2"
        Me.panel2.Size = New System.Drawing.Size(208, 4)
        Me.panel2.TabIndex = 58
        '
        'textBoxAttachments
        '
        Me.textBoxAttachments.Location = New System.Drawing.Point(80, 279)
        Me.textBoxAttachments.Name = "textBoxAttachments"
        Me.textBoxAttachments.ReadOnly = True
        Me.textBoxAttachments.Size = New System.Drawing.Size(248, 20)
        Me.textBoxAttachments.TabIndex = 57
        Me.textBoxAttachments.TabStop = False
        Me.textBoxAttachments.Text = ""
        '
        'buttonLastMessage
        '
        Me.buttonLastMessage.Location = New System.Drawing.Point(344, 136)
        Me.buttonLastMessage.Name = "buttonLastMessage"
        Me.buttonLastMessage.Size = New System.Drawing.Size(208, 23)
        Me.buttonLastMessage.TabIndex = 47
        Me.buttonLastMessage.Text = "Display Last Message"
        '
        'textBoxIMAP4Server
        '
        Me.textBoxIMAP4Server.Location = New System.Drawing.Point(440, 39)
        Me.textBoxIMAP4Server.Name = "textBoxIMAP4Server"
        Me.textBoxIMAP4Server.Size = New System.Drawing.Size(112, 20)
        Me.textBoxIMAP4Server.TabIndex = 41
        Me.textBoxIMAP4Server.Text = ""
        '
        'panel1
        '
        Me.panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panel1.Location = New System.Drawing.Point(336, 7)
        Me.panel1.Name = "panel1"
        Me.panel1.Size = New System.Drawing.Size(4, 296)
        Me.panel1.TabIndex = 56
        '
        'textBoxFrom
        '
        Me.textBoxFrom.Location = New System.Drawing.Point(56, 7)
        Me.textBoxFrom.Name = "textBoxFrom"
        Me.textBoxFrom.ReadOnly = True
        Me.textBoxFrom.Size = New System.Drawing.Size(272, 20)
        Me.textBoxFrom.TabIndex = 39
        Me.textBoxFrom.TabStop = False
        Me.textBoxFrom.Text = ""
        '
        'label1
        '
        Me.label1.Location = New System.Drawing.Point(8, 7)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(48, 16)
        Me.label1.TabIndex = 49
        Me.label1.Text = "From:"
        Me.label1.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'label2
        '
        Me.label2.Location = New System.Drawing.Point(8, 31)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(48, 16)
        Me.label2.TabIndex = 48
        Me.label2.Text = "To:"
        Me.label2.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'label3
        '
        Me.label3.Location = New System.Drawing.Point(8, 55)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(48, 16)
        Me.label3.TabIndex = 51
        Me.label3.Text = "Subject:"
        Me.label3.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'label4
        '
        Me.label4.Location = New System.Drawing.Point(8, 79)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(48, 16)
        Me.label4.TabIndex = 54
        Me.label4.Text = "Body:"
        Me.label4.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'textBoxTo
        '
        Me.textBoxTo.Location = New System.Drawing.Point(56, 31)
        Me.textBoxTo.Name = "textBoxTo"
        Me.textBoxTo.ReadOnly = True
        Me.textBoxTo.Size = New System.Drawing.Size(272, 20)
        Me.textBoxTo.TabIndex = 42
        Me.textBoxTo.TabStop = False
        Me.textBoxTo.Text = ""
        '
        'textBoxSubject
        '
        Me.textBoxSubject.Location = New System.Drawing.Point(56, 55)
        Me.textBoxSubject.Name = "textBoxSubject"
        Me.textBoxSubject.ReadOnly = True
        Me.textBoxSubject.Size = New System.Drawing.Size(272, 20)
        Me.textBoxSubject.TabIndex = 44
        Me.textBoxSubject.TabStop = False
        Me.textBoxSubject.Text = ""
        '
        'textBoxBody
        '
        Me.textBoxBody.Location = New System.Drawing.Point(8, 103)
        Me.textBoxBody.Multiline = True
        Me.textBoxBody.Name = "textBoxBody"
        Me.textBoxBody.ReadOnly = True
        Me.textBoxBody.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.textBoxBody.Size = New System.Drawing.Size(320, 168)
        Me.textBoxBody.TabIndex = 46
        Me.textBoxBody.TabStop = False
        Me.textBoxBody.Text = ""
        '
        'textBoxIMAP4UserName
        '
        Me.textBoxIMAP4UserName.Location = New System.Drawing.Point(440, 71)
        Me.textBoxIMAP4UserName.Name = "textBoxIMAP4UserName"
        Me.textBoxIMAP4UserName.Size = New System.Drawing.Size(112, 20)
        Me.textBoxIMAP4UserName.TabIndex = 43
        Me.textBoxIMAP4UserName.Text = ""
        '
        'textBoxIMAP4Password
        '
        Me.textBoxIMAP4Password.Location = New System.Drawing.Point(440, 103)
        Me.textBoxIMAP4Password.Name = "textBoxIMAP4Password"
        Me.textBoxIMAP4Password.PasswordChar = Microsoft.VisualBasic.ChrW(42)
        Me.textBoxIMAP4Password.Size = New System.Drawing.Size(112, 20)
        Me.textBoxIMAP4Password.TabIndex = 45
        Me.textBoxIMAP4Password.Text = ""
        '
        'label5
        '
        Me.label5.Location = New System.Drawing.Point(344, 39)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(96, 20)
        Me.label5.TabIndex = 52
        Me.label5.Text = "IMAP4 Server"
        Me.label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'label6
        '
        Me.label6.Location = New System.Drawing.Point(344, 71)
        Me.label6.Name = "label6"
        Me.label6.Size = New System.Drawing.Size(96, 20)
        Me.label6.TabIndex = 53
        Me.label6.Text = "IMAP4 UserName"
        Me.label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'label7
        '
        Me.label7.Location = New System.Drawing.Point(344, 103)
        Me.label7.Name = "label7"
        Me.label7.Size = New System.Drawing.Size(96, 20)
        Me.label7.TabIndex = 50
        Me.label7.Text = "IMAP4 Password"
        Me.label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'textBoxLicenseKey
        '
        Me.textBoxLicenseKey.Location = New System.Drawing.Point(440, 7)
        Me.textBoxLicenseKey.Name = "textBoxLicenseKey"
        Me.textBoxLicenseKey.Size = New System.Drawing.Size(112, 20)
        Me.textBoxLicenseKey.TabIndex = 40
        Me.textBoxLicenseKey.Text = ""
        '
        'label8
        '
        Me.label8.Location = New System.Drawing.Point(344, 7)
        Me.label8.Name = "label8"
        Me.label8.Size = New System.Drawing.Size(96, 20)
        Me.label8.TabIndex = 55
        Me.label8.Text = "License Key"
        Me.label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FormMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(560, 311)
        Me.Controls.Add(Me.label9)
        Me.Controls.Add(Me.panel2)
        Me.Controls.Add(Me.textBoxAttachments)
        Me.Controls.Add(Me.buttonLastMessage)
        Me.Controls.Add(Me.textBoxIMAP4Server)
        Me.Controls.Add(Me.panel1)
        Me.Controls.Add(Me.textBoxFrom)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.label3)
        Me.Controls.Add(Me.label4)
        Me.Controls.Add(Me.textBoxTo)
        Me.Controls.Add(Me.textBoxSubject)
        Me.Controls.Add(Me.textBoxBody)
        Me.Controls.Add(Me.textBoxIMAP4UserName)
        Me.Controls.Add(Me.textBoxIMAP4Password)
        Me.Controls.Add(Me.label5)
        Me.Controls.Add(Me.label6)
        Me.Controls.Add(Me.label7)
        Me.Controls.Add(Me.textBoxLicenseKey)
        Me.Controls.Add(Me.label8)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "IMAP4 Demo 1 VB.NET"
        Me.ResumeLayout(False)

    End Sub

End Class
