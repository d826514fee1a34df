Partial Class FormMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

	Friend WithEvents label12 As System.Windows.Forms.Label
	Friend WithEvents checkBoxHeadersOnly As System.Windows.Forms.CheckBox
	Friend WithEvents panel2 As System.Windows.Forms.Panel
	Friend WithEvents textBoxAttachments As System.Windows.Forms.TextBox
	Friend WithEvents textBoxPOP3Server As System.Windows.Forms.TextBox
	Friend WithEvents textBoxFrom As System.Windows.Forms.TextBox
	Friend WithEvents textBoxTo As System.Windows.Forms.TextBox
	Friend WithEvents textBoxSubject As System.Windows.Forms.TextBox
	Friend WithEvents textBoxBody As System.Windows.Forms.TextBox
	Friend WithEvents textBoxPOP3UserName As System.Windows.Forms.TextBox
	Friend WithEvents textBoxPOP3Password As System.Windows.Forms.TextBox
	Friend WithEvents textBoxLicenseKey As System.Windows.Forms.TextBox
	Friend WithEvents buttonRetrieveMail As System.Windows.Forms.Button
	Friend WithEvents panel1 As System.Windows.Forms.Panel
	Friend WithEvents label1 As System.Windows.Forms.Label
	Friend WithEvents label2 As System.Windows.Forms.Label
	Friend WithEvents label3 As System.Windows.Forms.Label
	Friend WithEvents label4 As System.Windows.Forms.Label
	Friend WithEvents label5 As System.Windows.Forms.Label
	Friend WithEvents label6 As System.Windows.Forms.Label
	Friend WithEvents label7 As System.Windows.Forms.Label
	Friend WithEvents buttonNextMessage As System.Windows.Forms.Button
	Friend WithEvents buttonPrevMessage As System.Windows.Forms.Button
	Friend WithEvents labelStatus As System.Windows.Forms.Label
	Friend WithEvents label9 As System.Windows.Forms.Label
	Friend WithEvents label10 As System.Windows.Forms.Label
	Friend WithEvents labelTotalCnt As System.Windows.Forms.Label
	Friend WithEvents labelCurIdx As System.Windows.Forms.Label
	Friend WithEvents label8 As System.Windows.Forms.Label
	Friend WithEvents label11 As System.Windows.Forms.Label

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.label12 = New System.Windows.Forms.Label
        Me.checkBoxHeadersOnly = New System.Windows.Forms.CheckBox
        Me.panel2 = New System.Windows.Forms.Panel
        Me.textBoxAttachments = New System.Windows.Forms.TextBox
        Me.textBoxPOP3Server = New System.Windows.Forms.TextBox
        Me.textBoxFrom = New System.Windows.Forms.TextBox
        Me.textBoxTo = New System.Windows.Forms.TextBox
        Me.textBoxSubject = New System.Windows.Forms.TextBox
        Me.textBoxBody = New System.Windows.Forms.TextBox
        Me.textBoxPOP3UserName = New System.Windows.Forms.TextBox
        Me.textBoxPOP3Password = New System.Windows.Forms.TextBox
        Me.textBoxLicenseKey = New System.Windows.Forms.TextBox
        Me.buttonRetrieveMail = New System.Windows.Forms.Button
        Me.panel1 = New System.Windows.Forms.Panel
        Me.label1 = New System.Windows.Forms.Label
        Me.label2 = New System.Windows.Forms.Label
        Me.label3 = New System.Windows.Forms.Label
        Me.label4 = New System.Windows.Forms.Label
        Me.label5 = New System.Windows.Forms.Label
        Me.label6 = New System.Windows.Forms.Label
        Me.label7 = New System.Windows.Forms.Label
        Me.buttonNextMessage = New System.Windows.Forms.Button
        Me.buttonPrevMessage = New System.Windows.Forms.Button
        Me.labelStatus = New System.Windows.Forms.Label
        Me.label9 = New System.Windows.Forms.Label
        Me.label10 = New System.Windows.Forms.Label
        Me.labelTotalCnt = New System.Windows.Forms.Label
        Me.labelCurIdx = New System.Windows.Forms.Label
        Me.label8 = New System.Windows.Forms.Label
        Me.label11 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'label12
        '
        Me.label12.Location = New System.Drawing.Point(8, 279)
        Me.label12.Name = "label12"
        Me.label12.Size = New System.Drawing.Size(72, 20)
        Me.label12.TabIndex = 38
        Me.label12.Text = "Attachments:"
        Me.label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'checkBoxHeadersOnly
        '
        Me.checkBoxHeadersOnly.Location = New System.Drawing.Point(344, 215)
        Me.checkBoxHeadersOnly.Name = "checkBoxHeadersOnly"
        Me.checkBoxHeadersOnly.TabIndex = 30
        Me.checkBoxHeadersOnly.Text = "Headers Only"
        '
        'panel2
        '
        Me.panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panel2.Location = New System.Drawing.Point(344, 127)
        Me.panel2.Name = "panel2"
        Me.panel2.Size = New System.Drawing.Size(208, 4)
        Me.panel2.TabIndex = 35
        '
        'textBoxAttachments
        '
        Me.textBoxAttachments.Location = New System.Drawing.Point(80, 279)
        Me.textBoxAttachments.Name = "textBoxAttachments"
        Me.textBoxAttachments.ReadOnly = True
        Me.textBoxAttachments.Size = New System.Drawing.Size(248, 20)
        Me.textBoxAttachments.TabIndex = 32
        Me.textBoxAttachments.TabStop = False
        Me.textBoxAttachments.Text = ""
        '
        'textBoxPOP3Server
        '
        Me.textBoxPOP3Server.Location = New System.Drawing.Point(440, 39)
        Me.textBoxPOP3Server.Name = "textBoxPOP3Server"
        Me.textBoxPOP3Server.Size = New System.Drawing.Size(112, 20)
        Me.textBoxPOP3Server.TabIndex = 26
        Me.textBoxPOP3Server.Text = ""
        '
        'textBoxFrom
        '
        Me.textBoxFrom.Location = New System.Drawing.Point(56, 7)
        Me.textBoxFrom.Name = "textBoxFrom"
        Me.textBoxFrom.ReadOnly = True
        Me.textBoxFrom.Size = New System.Drawing.Size(272, 20)
        Me.textBoxFrom.TabIndex = 36
        Me.textBoxFrom.TabStop = False
        Me.textBoxFrom.Text = ""
        '
        'textBoxTo
        '
        Me.textBoxTo.Location = New System.Drawing.Point(56, 31)
        Me.textBoxTo.Name = "textBoxTo"
        Me.textBoxTo.ReadOnly = True
        Me.textBoxTo.Size = New System.Drawing.Size(272, 20)
        Me.textBoxTo.TabIndex = 37
        Me.textBoxTo.TabStop = False
        Me.textBoxTo.Text = ""
        '
        'textBoxSubject
        '
        Me.textBoxSubject.Location = New System.Drawing.Point(56, 55)
        Me.textBoxSubject.Name = "textBoxSubject"
        Me.textBoxSubject.ReadOnly = True
        Me.textBoxSubject.Size = New System.Drawing.Size(272, 20)
        Me.textBoxSubject.TabIndex = 39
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
        Me.textBoxBody.TabIndex = 40
        Me.textBoxBody.TabStop = False
        Me.textBoxBody.Text = ""
        '
        'textBoxPOP3UserName
        '
        Me.textBoxPOP3UserName.Location = New System.Drawing.Point(440, 71)
        Me.textBoxPOP3UserName.Name = "textBoxPOP3UserName"
        Me.textBoxPOP3UserName.Size = New System.Drawing.Size(112, 20)
        Me.textBoxPOP3UserName.TabIndex = 27
        Me.textBoxPOP3UserName.Text = ""
        '
        'textBoxPOP3Password
        '
        Me.textBoxPOP3Password.Location = New System.Drawing.Point(440, 103)
        Me.textBoxPOP3Password.Name = "textBoxPOP3Password"
        Me.textBoxPOP3Password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.textBoxPOP3Password.Size = New System.Drawing.Size(112, 20)
        Me.textBoxPOP3Password.TabIndex = 29
        Me.textBoxPOP3Password.Text = ""
        '
        'textBoxLicenseKey
        '
        Me.textBoxLicenseKey.Location = New System.Drawing.Point(440, 7)
        Me.textBoxLicenseKey.Name = "textBoxLicenseKey"
        Me.textBoxLicenseKey.Size = New System.Drawing.Size(112, 20)
        Me.textBoxLicenseKey.TabIndex = 25
        Me.textBoxLicenseKey.Text = ""
        '
        'buttonRetrieveMail
        '
        Me.buttonRetrieveMail.Location = New System.Drawing.Point(448, 215)
        Me.buttonRetrieveMail.Name = "buttonRetrieveMail"
        Me.buttonRetrieveMail.Size = New System.Drawing.Size(100, 23)
        Me.buttonRetrieveMail.TabIndex = 31
        Me.buttonRetrieveMail.Text = "Retrieve Mail"
        '
        'panel1
        '
        Me.panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panel1.Location = New System.Drawing.Point(336, 7)
        Me.panel1.Name = "panel1"
        Me.panel1.Size = New System.Drawing.Size(4, 296)
        Me.panel1.TabIndex = 28
        '
        'label1
        '
        Me.label1.Location = New System.Drawing.Point(8, 7)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(48, 16)
        Me.label1.TabIndex = 15
        Me.label1.Text = "From:"
        Me.label1.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'label2
        '
        Me.label2.Location = New System.Drawing.Point(8, 31)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(48, 16)
        Me.label2.TabIndex = 16
        Me.label2.Text = "To:"
        Me.label2.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'label3
        '
        Me.label3.Location = New System.Drawing.Point(8, 55)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(48, 16)
        Me.label3.TabIndex = 17
        Me.label3.Text = "Subject:"
        Me.label3.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'label4
        '
        Me.label4.Location = New System.Drawing.Point(8, 79)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(48, 16)
        Me.label4.TabIndex = 14
        Me.label4.Text = "Body:"
        Me.label4.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'label5
        '
        Me.label5.Location = New System.Drawing.Point(344, 39)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(96, 20)
        Me.label5.TabIndex = 11
        Me.label5.Text = "POP3 Server"
        Me.label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'label6
        '
        Me.label6.Location = New System.Drawing.Point(344, 71)
        Me.label6.Name = "label6"
        Me.label6.Size = New System.Drawing.Size(96, 20)
        Me.label6.TabIndex = 12
        Me.label6.Text = "POP3 UserName"
        Me.label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'label7
        '
        Me.label7.Location = New System.Drawing.Point(344, 103)
        Me.label7.Name = "label7"
        Me.label7.Size = New System.Drawing.Size(96, 20)
        Me.label7.TabIndex = 13
        Me.label7.Text = "POP3 Password"
        Me.label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'buttonNextMessage
        '
        Me.buttonNextMessage.Enabled = False
        Me.buttonNextMessage.Location = New System.Drawing.Point(520, 279)
        Me.buttonNextMessage.Name = "buttonNextMessage"
        Me.buttonNextMessage.Size = New System.Drawing.Size(32, 23)
        Me.buttonNextMessage.TabIndex = 33
        Me.buttonNextMessage.Text = ">>"
        '
        'buttonPrevMessage
        '
        Me.buttonPrevMessage.Enabled = False
        Me.buttonPrevMessage.Location = New System.Drawing.Point(440, 279)
        Me.buttonPrevMessage.Name = "buttonPrevMessage"
        Me.buttonPrevMessage.Size = New System.Drawing.Size(32, 23)
        Me.buttonPrevMessage.TabIndex = 34
        Me.buttonPrevMessage.Text = "<<"
        '
        'labelStatus
        '
        Me.labelStatus.Location = New System.Drawing.Point(344, 135)
        Me.labelStatus.Name = "labelStatus"
        Me.labelStatus.Size = New System.Drawing.Size(208, 20)
        Me.labelStatus.TabIndex = 22
        Me.labelStatus.Text = "Not Connected"
        Me.labelStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'label9
        '
        Me.label9.Location = New System.Drawing.Point(344, 167)
        Me.label9.Name = "label9"
        Me.label9.Size = New System.Drawing.Size(96, 20)
        Me.label9.TabIndex = 23
        Me.label9.Text = "Total Messages:"
        Me.label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'label10
        '
        Me.label10.Location = New System.Drawing.Point(448, 255)
        Me.label10.Name = "label10"
        Me.label10.Size = New System.Drawing.Size(96, 20)
        Me.label10.TabIndex = 24
        Me.label10.Text = "Current Message:"
        Me.label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'labelTotalCnt
        '
        Me.labelTotalCnt.Location = New System.Drawing.Point(448, 167)
        Me.labelTotalCnt.Name = "labelTotalCnt"
        Me.labelTotalCnt.Size = New System.Drawing.Size(24, 20)
        Me.labelTotalCnt.TabIndex = 21
        Me.labelTotalCnt.Text = "0"
        Me.labelTotalCnt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'labelCurIdx
        '
        Me.labelCurIdx.Location = New System.Drawing.Point(488, 279)
        Me.labelCurIdx.Name = "labelCurIdx"
        Me.labelCurIdx.Size = New System.Drawing.Size(24, 20)
        Me.labelCurIdx.TabIndex = 18
        Me.labelCurIdx.Text = "N/A"
        Me.labelCurIdx.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'label8
        '
        Me.label8.Location = New System.Drawing.Point(344, 7)
        Me.label8.Name = "label8"
        Me.label8.Size = New System.Drawing.Size(96, 20)
        Me.label8.TabIndex = 19
        Me.label8.Text = "License Key"
        Me.label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'label11
        '
        Me.label11.Location = New System.Drawing.Point(448, 255)
        Me.label11.Name = "label11"
        Me.label11.Size = New System.Drawing.Size(96, 20)
        Me.label11.TabIndex = 20
        Me.label11.Text = "Current Message:"
        Me.label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FormMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(560, 311)
        Me.Controls.Add(Me.label12)
        Me.Controls.Add(Me.checkBoxHeadersOnly)
        Me.Controls.Add(Me.panel2)
        Me.Controls.Add(Me.textBoxAttachments)
        Me.Controls.Add(Me.textBoxPOP3Server)
        Me.Controls.Add(Me.textBoxFrom)
        Me.Controls.Add(Me.textBoxTo)
        Me.Controls.Add(Me.textBoxSubject)
        Me.Controls.Add(Me.textBoxBody)
        Me.Controls.Add(Me.textBoxPOP3UserName)
        Me.Controls.Add(Me.textBoxPOP3Password)
        Me.Controls.Add(Me.textBoxLicenseKey)
        Me.Controls.Add(Me.buttonRetrieveMail)
        Me.Controls.Add(Me.panel1)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.label3)
        Me.Controls.Add(Me.label4)
        Me.Controls.Add(Me.label5)
        Me.Controls.Add(Me.label6)
        Me.Controls.Add(Me.label7)
        Me.Controls.Add(Me.buttonNextMessage)
        Me.Controls.Add(Me.buttonPrevMessage)
        Me.Controls.Add(Me.labelStatus)
        Me.Controls.Add(Me.label9)
        Me.Controls.Add(Me.label10)
        Me.Controls.Add(Me.labelTotalCnt)
        Me.Controls.Add(Me.labelCurIdx)
        Me.Controls.Add(Me.label8)
        Me.Controls.Add(Me.label11)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MailBee POP3 Demo 2 VB.NET"
        Me.ResumeLayout(False)

    End Sub

End Class
