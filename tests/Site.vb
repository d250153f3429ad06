''' <summary>
''' Starts the site with the README's start script on a copy of src/ at its own port, and stops what it started by process id.
''' </summary>
Public Class Site
    Implements IDisposable

    ''' <summary>
    ''' The same port is handed to the start script through SITE_PORT below.
    ''' </summary>
    Public Const Address As String = "http://127.0.0.1:18080"
    ''' <summary>
    ''' A new GUID per instance, so each run works on its own copy.
    ''' </summary>
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "introduction-site-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly WebConfigPath As String = Path.Combine(Folder, "web.config")
    ''' <summary>
    ''' The shipped text, read once; Store builds on it and tests compare against it.
    ''' </summary>
    Public ReadOnly WebConfig As String
    Private ReadOnly Server As Process

    Public Sub New()
        ' Four levels up from the test output folder reaches the repository root.
        Dim Repo As String = Path.GetFullPath(Path.Combine(AppContext.BaseDirectory, "..", "..", "..", ".."))
        ' Folder does not exist yet, so cp -r creates it as a copy of src.
        Process.Start("cp", {"-r", Path.Combine(Repo, "src"), Folder}).WaitForExit()
        ' Removes any copied App_Data, so the install log starts empty.
        If Directory.Exists(Path.Combine(Folder, "App_Data")) Then Directory.Delete(Path.Combine(Folder, "App_Data"), True)
        WebConfig = File.ReadAllText(WebConfigPath)

        Dim StartInfo As New ProcessStartInfo(Path.Combine(Repo, "start"), Folder)
        StartInfo.Environment("SITE_PORT") = "18080"
        Server = Process.Start(StartInfo)
        Using Client As New HttpClient()
            ' Up to 300 tries at 500 ms, about 150 seconds; before the server listens, .Result
            ' throws AggregateException, which is ignored.
            For Attempt As Integer = 1 To 300
                Try
                    If Client.GetAsync(Address & "/App_Themes/stylesheet-8000.css").Result.IsSuccessStatusCode Then Return
                Catch ex As AggregateException
                End Try
                Threading.Thread.Sleep(500)
            Next
        End Using
        ' Cleans up here because a constructor that throws leaves no object whose Dispose could be
        ' called.
        Dispose()
        Throw New TimeoutException("The site did not start at " & Address)
    End Sub

    ''' <summary>web.config as it shipped, with these appSettings key and value pairs stored as well.</summary>
    Public Sub Store(ParamArray KeysAndValues() As String)
        Dim Settings As String = ""
        ' Entries alternate key then value, so the array's length must be even.
        For Index As Integer = 0 To KeysAndValues.Length - 1 Step 2
            Settings &= "<add key=""" & KeysAndValues(Index) & """ value=""" & KeysAndValues(Index + 1) & """ />"
        Next
        ' The pairs go straight after the opening tag, which the shipped file must contain in
        ' exactly this form.
        File.WriteAllText(WebConfigPath, WebConfig.Replace("<appSettings>", "<appSettings>" & Settings))
    End Sub

    Public Function Setting(Key As String) As String
        ' The first matching add element's value, or Nothing when the key is absent.
        Return XDocument.Load(WebConfigPath).Root.Element("appSettings").Elements("add").Where(Function(Add) Add.@key = Key).Select(Function(Add) Add.@value).FirstOrDefault()
    End Function

    Public Function InstallLog() As String
        Dim LogPath As String = Path.Combine(Folder, "App_Data", "InstallLog.txt")
        ' An empty string when no log exists yet, so callers can take Length and Substring.
        Return If(File.Exists(LogPath), File.ReadAllText(LogPath), "")
    End Function

    ''' <summary>A browser of its own: its own session cookie, and redirects are not followed.</summary>
    Public Function NewBrowser() As HttpClient
        Return New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False, .CookieContainer = New CookieContainer()}) With {.BaseAddress = New Uri(Address)}
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Kill(True) ends the whole tree the start script launched, not just the script.
        Server.Kill(True)
        Server.WaitForExit()
        Directory.Delete(Folder, True)
    End Sub

End Class
