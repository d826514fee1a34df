Namespace IMAP4Demo2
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

    Friend WithEvents labelStatus As System.Windows.Forms.Label
    Friend WithEvents checkBoxNewOnly As System.Windows.Forms.CheckBox
    Friend WithEvents buttonGetMailList As System.Windows.Forms.Button
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents textBoxKey As System.Windows.Forms.TextBox
    Friend WithEvents textBoxIMAPServer As System.Windows.Forms.TextBox
    Friend WithEvents textBoxIMAPUser As System.Windows.Forms.TextBox
    Friend WithEvents textBoxIMAPPassword As System.Windows.Forms.TextBox
    Friend WithEvents listViewMsgs As System.Windows.Forms.ListView
    Friend WithEvents columnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents columnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents columnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents columnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents columnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents label2 As System.Windows.Forms.Label
    Friend WithEvents label3 As System.Windows.Forms.Label
    Friend WithEvents label4 As System.Windows.Forms.Label
    Friend WithEvents checkBoxNewerFirst As System.Windows.Forms.CheckBox
    Friend WithEvents ImageListMsgIcons As System.Windows.Forms.ImageList

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FormMain))
        Me.labelStatus = New System.Windows.Forms.Label
        Me.checkBoxNewOnly = New System.Windows.Forms.CheckBox
        Me.buttonGetMailList = New System.Windows.Forms.Button
        Me.label1 = New System.Windows.Forms.Label
        Me.textBoxKey = New System.Windows.Forms.TextBox
        Me.textBoxIMAPServer = New System.Windows.Forms.TextBox
        Me.textBoxIMAPUser = New System.Windows.Forms.TextBox
        Me.textBoxIMAPPassword = New System.Windows.Forms.TextBox
        Me.listViewMsgs = New System.Windows.Forms.ListView
        Me.columnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ImageListMsgIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.label2 = New System.Windows.Forms.Label
        Me.label3 = New System.Windows.Forms.Label
        Me.label4 = New System.Windows.Forms.Label
        Me.checkBoxNewerFirst = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'labelStatus
        '
        Me.labelStatus.Location = New System.Drawing.Point(296, 83)
        Me.labelStatus.Name = "labelStatus"
        Me.labelStatus.Size = New System.Drawing.Size(280, 23)
        Me.labelStatus.TabIndex = 18
        Me.labelStatus.Text = "Not Connected..."
        Me.labelStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'checkBoxNewOnly
        '
        Me.checkBoxNewOnly.Location = New System.Drawing.Point(296, 29)
        Me.checkBoxNewOnly.Name = "checkBoxNewOnly"
        Me.checkBoxNewOnly.Size = New System.Drawing.Size(168, 24)
        Me.checkBoxNewOnly.TabIndex = 17
        Me.checkBoxNewOnly.Text = "Display New Message Only"
        '
        'buttonGetMailList
        '
        Me.buttonGetMailList.Location = New System.Drawing.Point(296, 56)
        Me.buttonGetMailList.Name = "buttonGetMailList"
        Me.buttonGetMailList.Size = New System.Drawing.Size(168, 23)
        Me.buttonGetMailList.TabIndex = 19
        Me.buttonGetMailList.Text = "Get List Of Messages"
        '
        'label1
        '
        Me.label1.Location = New System.Drawing.Point(8, 3)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(120, 20)
        Me.label1.TabIndex = 14
        Me.label1.Text = "MailBee License Key:"
        Me.label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'textBoxKey
        '
        Me.textBoxKey.Location = New System.Drawing.Point(136, 3)
        Me.textBoxKey.Name = "textBoxKey"
        Me.textBoxKey.Size = New System.Drawing.Size(144, 20)
        Me.textBoxKey.TabIndex = 8
        Me.textBoxKey.Text = ""
        '
        'textBoxIMAPServer
        '
        Me.textBoxIMAPServer.Location = New System.Drawing.Point(136, 29)
        Me.textBoxIMAPServer.Name = "textBoxIMAPServer"
        Me.textBoxIMAPServer.Size = New System.Drawing.Size(144, 20)
        Me.textBoxIMAPServer.TabIndex = 9
        Me.textBoxIMAPServer.Text = ""
        '
        'textBoxIMAPUser
        '
        Me.textBoxIMAPUser.Location = New System.Drawing.Point(136, 55)
        Me.textBoxIMAPUser.Name = "textBoxIMAPUser"
        Me.textBoxIMAPUser.Size = New System.Drawing.Size(144, 20)
        Me.textBoxIMAPUser.TabIndex = 10
        Me.textBoxIMAPUser.Text = ""
        '
        'textBoxIMAPPassword
        '
        Me.textBoxIMAPPassword.Location = New System.Drawing.Point(136, 81)
        Me.textBoxIMAPPassword.Name = "textBoxIMAPPassword"
        Me.textBoxIMAPPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.textBoxIMAPPassword.Size = New System.Drawing.Size(144, 20)
        Me.textBoxIMAPPassword.TabIndex = 15
        Me.textBoxIMAPPassword.Text = ""
        '
        'listViewMsgs
        '
        Me.listViewMsgs.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.columnHeader1, Me.columnHeader2, Me.columnHeader3, Me.columnHeader4, Me.columnHeader5})
        Me.listViewMsgs.FullRowSelect = True
        Me.listViewMsgs.Location = New System.Drawing.Point(1, 115)
        Me.listViewMsgs.MultiSelect = False
        Me.listViewMsgs.Name = "listViewMsgs"
        Me.listViewMsgs.Size = New System.Drawing.Size(600, 232)
        Me.listViewMsgs.StateImageList = Me.ImageListMsgIcons
        Me.listViewMsgs.TabIndex = 20
        Me.listViewMsgs.View = System.Windows.Forms.View.Details
        '
        'columnHeader1
        '
        Me.columnHeader1.Text = ""
        Me.columnHeader1.Width = 15
        '
        'columnHeader2
        '
        Me.columnHeader2.Text = "From"
        Me.columnHeader2.Width = 120
        '
        'columnHeader3
        '
        Me.columnHeader3.Text = "To"
        Me.columnHeader3.Width = 120
        '
        'columnHeader4
        '
        Me.columnHeader4.Text = "Subject"
        Me.columnHeader4.Width = 160
        '
        'columnHeader5
        '
        Me.columnHeader5.Text = "Date"
        Me.columnHeader5.Width = 115
        '
        'ImageListMsgIcons
        '
        Me.ImageListMsgIcons.ImageSize = New System.Drawing.Size(13, 14)
        Me.ImageListMsgIcons.ImageStream = CType(resources.GetObject("ImageListMsgIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListMsgIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'label2
        '
        Me.label2.Location = New System.Drawing.Point(8, 55)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(120, 20)
        Me.label2.TabIndex = 13
        Me.label2.Text = "IMAP4 UserName:"
        Me.label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'label3
        '
        Me.label3.Location = New System.Drawing.Point(8, 29)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(120, 20)
        Me.label3.TabIndex = 12
        Me.label3.Text = "IMAP4 Server:"
        Me.label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'label4
        '
        Me.label4.Location = New System.Drawing.Point(8, 81)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(120, 20)
        Me.label4.TabIndex = 11
        Me.label4.Text = "IMAP4 Password:"
        Me.label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'checkBoxNewerFirst
        '
        Me.checkBoxNewerFirst.Location = New System.Drawing.Point(296, 3)
        Me.checkBoxNewerFirst.Name = "checkBoxNewerFirst"
        Me.checkBoxNewerFirst.Size = New System.Drawing.Size(152, 24)
        Me.checkBoxNewerFirst.TabIndex = 16
        Me.checkBoxNewerFirst.Text = "List Newer Message First"
        '
        'FormMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(602, 351)
        Me.Controls.Add(Me.labelStatus)
        Me.Controls.Add(Me.checkBoxNewOnly)
        Me.Controls.Add(Me.buttonGetMailList)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.textBoxKey)
        Me.Controls.Add(Me.textBoxIMAPServer)
        Me.Controls.Add(Me.textBoxIMAPUser)
        Me.Controls.Add(Me.textBoxIMAPPassword)
        Me.Controls.Add(Me.listViewMsgs)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.label3)
        Me.Controls.Add(Me.label4)
        Me.Controls.Add(Me.checkBoxNewerFirst)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MailBee IMAP4 Demo 2 VB.NET"
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
