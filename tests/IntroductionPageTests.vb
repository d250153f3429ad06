''' <summary>
''' The jobs of ../shared/JOBS.md, each through the started site as a browser would drive it.
''' </summary>
Public Class IntroductionPageTests
    Implements IClassFixture(Of Site)

    ''' <summary>
    ''' Every request in this class opens this page, and PostBack posts back to it.
    ''' </summary>
    Private Const PagePath As String = "/setup/introduction.aspx"
    ''' <summary>
    ''' One started site is shared by all tests in the class, so most tests first call Store to
    ''' reset web.config to its shipped form.
    ''' </summary>
    Private ReadOnly Site As Site

    Public Sub New(Site As Site)
        Me.Site = Site
    End Sub

    ''' <summary>
    ''' The browser's handler does not follow redirects, so a redirect comes back as this response
    ''' itself.
    ''' </summary>
    Private Shared Function Open(Browser As HttpClient) As HttpResponseMessage
        Return Browser.GetAsync(PagePath).Result
    End Function

    Private Shared Function Html(Response As HttpResponseMessage) As String
        Return Response.Content.ReadAsStringAsync().Result
    End Function

    ''' <summary>Posts the page's form back, as a click on the control named by Target does.</summary>
    Private Shared Function PostBack(Browser As HttpClient, Page As String, Target As String, Instance As String) As HttpResponseMessage
        Dim Fields As New Dictionary(Of String, String)
        ' Copies each hidden field (view state and the like) from the page's HTML, decoded as a
        ' browser would submit it; only inputs written as name, id, value in that order match.
        For Each Hidden As Match In Regex.Matches(Page, "<input type=""hidden"" name=""([^""]*)"" id=""[^""]*"" value=""([^""]*)""")
            Fields(Hidden.Groups(1).Value) = WebUtility.HtmlDecode(Hidden.Groups(2).Value)
        Next
        ' __EVENTTARGET names the control raising the event, and the radio list's choice goes
        ' under its own name, so the server sees both the click and the selection.
        Fields("__EVENTTARGET") = Target
        Fields("PasswordstateInstance") = Instance
        Return Browser.PostAsync(PagePath, New FormUrlEncodedContent(Fields)).Result
    End Function

    <Fact>
    Public Sub Job1_NewSiteShowsTheIntroductionAndTestsPermissions()
        Site.Store()
        ' Backdating the file makes a rewrite during the page load show up in its write time.
        File.SetLastWriteTimeUtc(Site.WebConfigPath, New DateTime(2020, 1, 1))
        ' Only log text past this length comes from this request.
        Dim LogBefore As Integer = Site.InstallLog().Length

        Dim Response As HttpResponseMessage = Open(Site.NewBrowser())

        Assert.Equal(HttpStatusCode.OK, Response.StatusCode)
        Dim Page As String = Html(Response)
        Assert.Contains("Before you can begin to use", Page)
        Assert.Contains("value=""Primary Instance"" checked=""checked""", Page)
        Assert.Contains("<label id=""PrimaryLabel"">", Page)
        Assert.Contains("<table id=""PrimaryTable""", Page)
        Assert.DoesNotContain("id=""HATable""", Page)
        Assert.Matches("<head[^>]*>(.|\n)*<link rel=""stylesheet"" type=""text/css"" href=""/App_Themes/Default/stylesheet.css"" />(.|\n)*</head>", Page)
        Dim Log As String = Site.InstallLog().Substring(LogBefore)
        ' The two permission-test lines must be the last ones logged; each .* spans only the
        ' timestamp at the start of its line.
        Assert.Matches("Starting testing for correct NTFS Permissions.\r\n.*Finished testing for correct NTFS Permissions.\r\n$", Log)
        Assert.True(File.GetLastWriteTimeUtc(Site.WebConfigPath).Year > 2020, "web.config was not rewritten")
        ' The page rewrote web.config to test permissions, yet left its content exactly as
        ' shipped.
        Assert.Equal(Site.WebConfig, File.ReadAllText(Site.WebConfigPath))
    End Sub

    <Fact>
    Public Sub Job2_FinishedIntroductionSendsTheUserOnWithoutPermissionTest()
        Site.Store("SetupStage", "Database Settings")
        Dim LogBefore As String = Site.InstallLog()

        Dim Response As HttpResponseMessage = Open(Site.NewBrowser())

        Assert.Equal(HttpStatusCode.Redirect, Response.StatusCode)
        Assert.Equal("/setup/setupstage.aspx", Response.Headers.Location.OriginalString)
        ' No log line at all, so the permission test did not run.
        Assert.Equal(LogBefore, Site.InstallLog())
    End Sub

    <Fact>
    Public Sub Job3_SiteThatCannotRewriteWebConfigIsRefused()
        ' Root writes a read-only file, so as root web.config is made immutable instead.
        Site.Store()
        Dim AsRoot As Boolean = Environment.UserName = "root"
        If AsRoot Then Process.Start("chattr", {"+i", Site.WebConfigPath}).WaitForExit() Else File.SetAttributes(Site.WebConfigPath, FileAttributes.ReadOnly)
        Try
            Dim Response As HttpResponseMessage = Open(Site.NewBrowser())

            Assert.Equal(HttpStatusCode.Redirect, Response.StatusCode)
            Assert.Equal("/error/ntfspermissions.aspx", Response.Headers.Location.OriginalString)
        Finally
            ' Restored in Finally, so a failed assertion does not leave later tests with a
            ' web.config that cannot be rewritten.
            If AsRoot Then Process.Start("chattr", {"-i", Site.WebConfigPath}).WaitForExit() Else File.SetAttributes(Site.WebConfigPath, FileAttributes.Normal)
        End Try
    End Sub

    <Fact>
    Public Sub Job4_ChoosingTheInstanceTypeShowsItsLabelAndTable()
        Site.Store()
        Dim Browser As HttpClient = Site.NewBrowser()

        ' Item 1 of the radio list is the high availability choice; the page this returns supplies
        ' the hidden fields for the next postback.
        Dim HighAvailability As String = Html(PostBack(Browser, Html(Open(Browser)), "PasswordstateInstance$1", "High Availability Instance"))

        Assert.Contains("<label id=""HAlabel"">", HighAvailability)
        Assert.Contains("<table id=""HATable""", HighAvailability)
        Assert.DoesNotContain("id=""PrimaryLabel""", HighAvailability)
        Assert.DoesNotContain("id=""PrimaryTable""", HighAvailability)

        Dim Primary As String = Html(PostBack(Browser, HighAvailability, "PasswordstateInstance$0", "Primary Instance"))

        Assert.Contains("<label id=""PrimaryLabel"">", Primary)
        Assert.Contains("<table id=""PrimaryTable""", Primary)
        Assert.DoesNotContain("id=""HAlabel""", Primary)
        Assert.DoesNotContain("id=""HATable""", Primary)
    End Sub

    ''' <summary>
    ''' For the primary choice Nothing is expected, because that path never writes the
    ''' HighAvailabilityInstance key.
    ''' </summary>
    <Theory>
    <InlineData("Primary Instance", "/setup/databasesettings.aspx", Nothing)>
    <InlineData("High Availability Instance", "/setup/databasesettings_ha.aspx", "True")>
    Public Sub Job5_BeginStoresTheStageAndGoesToTheDatabaseSettings(Instance As String, Location As String, HighAvailability As String)
        Site.Store()
        Dim Browser As HttpClient = Site.NewBrowser()
        Dim Page As String = Html(Open(Browser))

        Dim Response As HttpResponseMessage = PostBack(Browser, Page, "BeginButton1", Instance)

        Assert.Equal(HttpStatusCode.Redirect, Response.StatusCode)
        Assert.Equal(Location, Response.Headers.Location.OriginalString)
        Assert.Equal("Database Settings", Site.Setting("SetupStage"))
        Assert.Equal(HighAvailability, Site.Setting("HighAvailabilityInstance"))
        ' vbCrLf matches the line ending that UpdateInstallLogFile writes.
        Assert.EndsWith("Next button on Introduction page clicked." & vbCrLf, Site.InstallLog())
    End Sub

    <Fact>
    Public Sub Job6_HighAvailabilityInstanceSelectsItsViewOnPageLoad()
        Site.Store("HighAvailabilityInstance", "True")

        Dim Page As String = Html(Open(Site.NewBrowser()))

        ' With the key stored, the page load emits client script that hides the primary label and
        ' selects item 1.
        Assert.Contains("$find('PrimaryLabel').set_visible(false);", Page)
        Assert.Contains("$find('PasswordstateInstance').get_items().getItem(1).select();", Page)
    End Sub

    <Fact>
    Public Sub ThemeStylesheetIsTheNamedThemeOrTheDefault()
        ' Writes the file directly instead of through Store, replacing value="Default" in the
        ' shipped text so the named theme becomes Dark.
        File.WriteAllText(Site.WebConfigPath, Site.WebConfig.Replace("value=""Default""", "value=""Dark"""))
        Assert.Contains("href=""/App_Themes/Dark/stylesheet.css""", Html(Open(Site.NewBrowser())))

        ' With the UITheme element removed, ReadAppSetting returns Nothing and the page must fall
        ' back to the Default theme.
        File.WriteAllText(Site.WebConfigPath, Regex.Replace(Site.WebConfig, "<add key=""UITheme""[^>]*>", ""))
        Assert.Contains("href=""/App_Themes/Default/stylesheet.css""", Html(Open(Site.NewBrowser())))
    End Sub

End Class
