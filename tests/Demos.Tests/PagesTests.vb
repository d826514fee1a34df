' 001 and 005: the pages served as the README starts them (stubs/WebHost), their forms posted as a browser does.
Public Module Pages

    Public Function Serve(site As String, port As Integer) As Diagnostics.Process
        Dim root = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(root, "MailBeeDemos.slnx"))
            root = Path.GetDirectoryName(root.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Dim host = Path.Combine(root, "stubs", "WebHost", "bin", "Debug", "net48")
        Dim start As New Diagnostics.ProcessStartInfo("mono", $"""{Path.Combine(host, "WebHost.exe")}"" ""{Path.Combine(root, site)}"" {port}") With {
            .UseShellExecute = False, .RedirectStandardOutput = True}
        start.EnvironmentVariables("MONO_PATH") = host
        Dim server = Diagnostics.Process.Start(start)
        StringAssert.StartsWith("listening", server.StandardOutput.ReadLine())
        Return server
    End Function

    ''' <summary>Loads the page, then posts its form back with its hidden fields and the given ones.</summary>
    Public Function Post(url As String, fields As Dictionary(Of String, String)) As String
        Using client As New Net.WebClient()
            Dim form As New Specialized.NameValueCollection()
            For Each hidden As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(
                    client.DownloadString(url), "<input type=""hidden"" name=""([^""]+)"" id=""[^""]+"" value=""([^""]*)""")
                form(hidden.Groups(1).Value) = hidden.Groups(2).Value
            Next
            For Each field In fields
                form(field.Key) = field.Value
            Next
            Return Text.Encoding.UTF8.GetString(client.UploadValues(url, form))
        End Using
    End Function

End Module

Public Class SmtpPageTests

    Private server As Diagnostics.Process

    <OneTimeSetUp> Public Sub Start()
        server = Serve("001_aspnetsmtpdemo/src", 8091)
    End Sub

    <OneTimeTearDown> Public Sub [Stop]()
        server.Kill()
    End Sub

    <TestCase("")> <TestCase("on")>
    Public Sub SendShowsTheLicenceRefusalInRed(useAuth As String)
        Dim page = Post("http://127.0.0.1:8091/WebFormMain.aspx", New Dictionary(Of String, String) From {
            {"txtMailServer", "mail.example.org"}, {"txtLicenseKey", "any key"}, {"chkUseAuth", useAuth},
            {"txtUserName", "me"}, {"txtPassword", "secret"}, {"txtFrom", "me@example.org"},
            {"txtTo", "you@example.org"}, {"txtSubject", "Hello"}, {"txtBody", "Hi"}, {"sbmtSend", "Send"}})

        StringAssert.Contains("<font color=red>The licence key is not valid, Error #10</font>", page)
    End Sub

End Class

Public Class Pop3PageTests

    <Test> Public Sub GetMailShowsTheLicenceRefusalInTheStatus()
        Dim server = Serve("005_aspnetpop3demo/src", 8095)
        Try
            Dim page = Post("http://127.0.0.1:8095/WebFormMain.aspx", New Dictionary(Of String, String) From {
                {"txtMailServer", "mail.example.org"}, {"txtLicenseKey", "any key"},
                {"txtUserName", "me"}, {"txtPassword", "secret"}, {"sbmtGetMail", "Get mail"}})

            StringAssert.Contains("<span id=""lblStatus"" style=""color:red""><br>The licence key is not valid, Error #10<br><br></span>", page)
            StringAssert.Contains("<span id=""lblFrom""></span>", page)
        Finally
            server.Kill()
        End Try
    End Sub

End Class
