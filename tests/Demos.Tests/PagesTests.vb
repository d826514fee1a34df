' 001 and 005: the pages served as the README starts them (stubs/WebHost), their forms posted as a browser does.
Public MustInherit Class PageTests

    ''' <summary>
    ''' site is a folder relative to the repository root; port is fixed per subclass (8091 and
    ''' 8095), so each fixture's host listens on its own port.
    ''' </summary>
    Private ReadOnly site As String, port As Integer
    Private server As Diagnostics.Process

    Protected Sub New(site As String, port As Integer)
        Me.site = site
        Me.port = port
    End Sub

    <OneTimeSetUp> Public Sub Start()
        Dim root = AppDomain.CurrentDomain.BaseDirectory
        ' Walks up from the test binaries' folder to the one holding MailBeeDemos.slnx; TrimEnd
        ' drops a trailing separator so GetDirectoryName goes up a level instead of returning the
        ' same folder.
        Do Until File.Exists(Path.Combine(root, "MailBeeDemos.slnx"))
            root = Path.GetDirectoryName(root.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Dim host = Path.Combine(root, "stubs", "WebHost", "bin", "Debug", "net48")
        ' WebHost.exe runs under mono with the site folder and port as its two arguments, and
        ' MONO_PATH lets it load the assemblies beside it.
        Dim command As New Diagnostics.ProcessStartInfo("mono", $"""{Path.Combine(host, "WebHost.exe")}"" ""{Path.Combine(root, site)}"" {port}") With {
            .UseShellExecute = False, .RedirectStandardOutput = True}
        command.EnvironmentVariables("MONO_PATH") = host
        server = Diagnostics.Process.Start(command)
        ' Output is redirected so setup can block on the host's first line, which must start with
        ' listening before any test posts.
        StringAssert.StartsWith("listening", server.StandardOutput.ReadLine())
    End Sub

    <OneTimeTearDown> Public Sub [Stop]()
        server.Kill()
    End Sub

    ''' <summary>Loads the page, then posts its form back with its hidden fields and the given ones.</summary>
    Protected Function Post(fields As Dictionary(Of String, String)) As String
        Dim url = $"http://127.0.0.1:{port}/WebFormMain.aspx"
        Using client As New Net.WebClient()
            Dim form As New Specialized.NameValueCollection()
            ' The regex only matches hidden inputs whose attributes come in the order type, name,
            ' id, value; each name and value is posted back unchanged.
            For Each hidden As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(
                    client.DownloadString(url), "<input type=""hidden"" name=""([^""]+)"" id=""[^""]+"" value=""([^""]*)""")
                form(hidden.Groups(1).Value) = hidden.Groups(2).Value
            Next
            ' Given fields are set after the hidden ones, so a given name overrides a hidden value
            ' of the same name.
            For Each field In fields
                form(field.Key) = field.Value
            Next
            ' UploadValues posts the collection form-encoded and the response bytes are decoded as
            ' UTF-8.
            Return Text.Encoding.UTF8.GetString(client.UploadValues(url, form))
        End Using
    End Function

End Class

Public Class SmtpPageTests
    Inherits PageTests

    Public Sub New()
        MyBase.New("001_aspnetsmtpdemo/src", 8091)
    End Sub

    ''' <summary>
    ''' Runs once with the auth box unticked (empty value) and once ticked (on, as a browser sends a
    ''' checkbox); the refusal shows either way.
    ''' </summary>
    <TestCase("")> <TestCase("on")>
    Public Sub SendShowsTheLicenceRefusalInRed(useAuth As String)
        Dim page = Post(New Dictionary(Of String, String) From {
            {"txtMailServer", "mail.example.org"}, {"txtLicenseKey", "any key"}, {"chkUseAuth", useAuth},
            {"txtUserName", "me"}, {"txtPassword", "secret"}, {"txtFrom", "me@example.org"},
            {"txtTo", "you@example.org"}, {"txtSubject", "Hello"}, {"txtBody", "Hi"}, {"sbmtSend", "Send"}})

        StringAssert.Contains("<font color=red>The licence key is not valid, Error #10</font>", page)
    End Sub

End Class

Public Class Pop3PageTests
    Inherits PageTests

    Public Sub New()
        MyBase.New("005_aspnetpop3demo/src", 8095)
    End Sub

    <Test> Public Sub GetMailShowsTheLicenceRefusalInTheStatus()
        Dim page = Post(New Dictionary(Of String, String) From {
            {"txtMailServer", "mail.example.org"}, {"txtLicenseKey", "any key"},
            {"txtUserName", "me"}, {"txtPassword", "secret"}, {"sbmtGetMail", "Get mail"}})

        StringAssert.Contains("<span id=""lblStatus"" style=""color:red""><br>The licence key is not valid, Error #10<br><br></span>", page)
        ' An empty lblFrom span shows no message was displayed after the refusal.
        StringAssert.Contains("<span id=""lblFrom""></span>", page)
    End Sub

End Class
