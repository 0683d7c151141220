Imports System.Diagnostics
Imports System.IO
Imports System.Net.Sockets

''' <summary>
''' Starts the site with start.sh on free ports, from a copy of src/ with a fresh database,
''' once for all tests; reads its database (sqlite3) and its mail log.
''' </summary>
Public Class SiteFixture
    Implements IDisposable

    ''' <summary>
    ''' BaseUrl ends with a slash, and tests append page names to it.
    ''' </summary>
    Public ReadOnly BaseUrl As String
    Public ReadOnly SiteDir As String
    ''' <summary>
    ''' start.sh is given RunDir, and the fixture reads mail.log and mono.log from it.
    ''' </summary>
    Private ReadOnly RunDir As String
    Private ReadOnly Proc As Process

    Public Sub New()
        ' The repository root is four directories up from the test output folder.
        Dim repo As String = Path.GetFullPath(Path.Combine(AppContext.BaseDirectory, "..", "..", "..", ".."))
        ' Each fixture run gets its own work directory, named with a new GUID.
        Dim work As String = Path.Combine(Path.GetTempPath(), "telemarket-test-" & Guid.NewGuid().ToString("N"))
        SiteDir = Path.Combine(work, "site")
        RunDir = Path.Combine(work, "run")
        ' The copy leaves out every .db file, so the site does not start from the source's
        ' database files.
        CopyDir(Path.Combine(repo, "src"), SiteDir)
        Dim smtpPort As Integer = FreePort()
        ' The mail sink listens on a free port; the copy's web.config points SmtpClient at it.
        Dim config As String = Path.Combine(SiteDir, "web.config")
        ' The mail settings are inserted just before the closing </configuration> tag of the
        ' copied web.config.
        File.WriteAllText(config, File.ReadAllText(config).Replace("</configuration>",
            "<system.net><mailSettings><smtp><network host=""127.0.0.1"" port=""" & smtpPort & """ /></smtp></mailSettings></system.net></configuration>"))
        Dim httpPort As Integer = FreePort()
        BaseUrl = "http://127.0.0.1:" & httpPort & "/"
        ' UseShellExecute must be False for the Environment entries below to reach start.sh.
        Dim info As New ProcessStartInfo("bash", Path.Combine(repo, "start.sh")) With {.UseShellExecute = False}
        info.Environment("HTTP_PORT") = httpPort.ToString()
        info.Environment("FCGI_PORT") = FreePort().ToString()
        info.Environment("SMTP_PORT") = smtpPort.ToString()
        info.Environment("SITE") = SiteDir
        info.Environment("RUN_DIR") = RunDir
        Proc = Process.Start(info)
        ' Default.aspx is polled once a second, up to 120 times. Errors such as a refused
        ' connection are ignored, and the first success status returns from the constructor.
        Using client As New HttpClient() With {.Timeout = TimeSpan.FromSeconds(60)}
            For i As Integer = 1 To 120
                Try
                    If client.GetAsync(BaseUrl & "Default.aspx").Result.IsSuccessStatusCode Then Return
                Catch ex As Exception
                End Try
                Threading.Thread.Sleep(1000)
            Next
        End Using
        ' If no poll succeeds, the exception carries the contents of mono.log from RunDir.
        Throw New Exception("The site did not start: " & File.ReadAllText(Path.Combine(RunDir, "mono.log")))
    End Sub

    ''' <summary>
    ''' Copies the tree recursively, skipping .db files and any folder named obj.
    ''' </summary>
    Private Shared Sub CopyDir(ByVal source As String, ByVal target As String)
        Directory.CreateDirectory(target)
        For Each f As String In Directory.GetFiles(source)
            If Not f.EndsWith(".db") Then File.Copy(f, Path.Combine(target, Path.GetFileName(f)))
        Next
        For Each d As String In Directory.GetDirectories(source)
            If Path.GetFileName(d) <> "obj" Then CopyDir(d, Path.Combine(target, Path.GetFileName(d)))
        Next
    End Sub

    Private Shared Function FreePort() As Integer
        ' Port 0 makes the system choose a free port, which is read back after Start.
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Return port
    End Function

    ''' <summary>The first column of the query's rows, as sqlite3 prints them.</summary>
    Public Function Sql(ByVal query As String) As String
        ' The database path and the query are passed as separate arguments, so no shell quoting is
        ' involved. Tests join several columns with || into one.
        Dim info As New ProcessStartInfo("sqlite3", {Path.Combine(SiteDir, "App_Data", "Marketing.db"), query}) With {.RedirectStandardOutput = True}
        Using p As Process = Process.Start(info)
            Dim output As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            ' Trim drops the trailing newline that sqlite3 prints.
            Return output.Trim()
        End Using
    End Function

    ''' <summary>The text of a resource string, as the site shows it.</summary>
    Public Function Resource(ByVal name As String) As String
        Return Sql("SELECT ResourceValue FROM tbl_Master_Resources WHERE ResourceName='" & name & "'")
    End Function

    Public Function MailLog() As String
        ' The half-second wait gives the mail sink time to write its log.
        Threading.Thread.Sleep(500)
        Return File.ReadAllText(Path.Combine(RunDir, "mail.log"))
    End Function

    Public Function NewBrowser() As Browser
        ' A new browser starts without a sign-in, as a visitor would.
        Return New Browser(BaseUrl)
    End Function

    ''' <summary>A browser signed in as the seeded operator.</summary>
    Public Function SignedIn() As Browser
        Dim b As Browser = NewBrowser()
        b.Open("SignUp.aspx")
        b.Submit("btnSignUp", New Dictionary(Of String, String) From {{"txtUserName", "admin@telemarket.local"}, {"txtPassword", "admin123"}})
        Return b
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' kill sends SIGTERM to the bash process started from start.sh, and the fixture then waits
        ' up to ten seconds for it to exit.
        Process.Start("kill", "-TERM " & Proc.Id).WaitForExit()
        Proc.WaitForExit(10000)
    End Sub
End Class

''' <summary>
''' This definition ties SiteFixture to the "Site" collection. xUnit then builds one fixture for all
''' three classes and does not run their tests in parallel.
''' </summary>
<CollectionDefinition("Site")>
Public Class SiteCollection
    Implements ICollectionFixture(Of SiteFixture)
End Class
