Namespace My
    ''' <summary>
    ''' The application start of MyType WindowsForms: IMAP4Demo2.FormMain is the main form.
    ''' </summary>
    Partial Friend Class MyApplication
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = New Global.IMAP4Demo2.FormMain()
        End Sub
    End Class
End Namespace
