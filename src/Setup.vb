Namespace Passwordstate

    Public Module Setup

        Public Sub Read_SetupStage()

            ' A new site has no stage stored yet, and starts at the introduction.
            HttpContext.Current.Session("SetupStage") = If(ReadAppSetting("SetupStage"), "Introduction")

        End Sub

        ''' <summary>
        ''' Writes web.config first and only then sets the session, so the stored stage and this
        ''' session's copy agree once the call returns.
        ''' </summary>
        Public Sub Write_SetupStage(ByVal Stage As String)

            WriteAppSetting("SetupStage", Stage)
            HttpContext.Current.Session("SetupStage") = Stage

        End Sub

        Public Sub Read_HighAvailabilityOption()

            ' The flag is True only for the exact string "True"; a missing key gives Nothing,
            ' which VB compares as an empty string, so the session gets False.
            HttpContext.Current.Session("PassiveNode") = (ReadAppSetting("HighAvailabilityInstance") = "True")

        End Sub

        Public Sub EnableHighAvailabilityInstance()

            WriteAppSetting("HighAvailabilityInstance", "True")
            HttpContext.Current.Session("PassiveNode") = True

        End Sub

        ''' <summary>
        ''' Appends a timestamped line to App_Data/InstallLog.txt, creating both when missing.
        ''' </summary>
        Public Sub UpdateInstallLogFile(ByVal Text As String)

            Dim LogFolder As String = HttpContext.Current.Server.MapPath("~/App_Data")
            ' CreateDirectory does nothing when the folder already exists, so it is safe to call
            ' on every entry.
            IO.Directory.CreateDirectory(LogFolder)
            ' AppendAllText creates the file on its first call; vbNewLine ends each entry with CR
            ' LF, which the tests match at the end of the log.
            IO.File.AppendAllText(IO.Path.Combine(LogFolder, "InstallLog.txt"), Now.ToString("yyyy-MM-dd HH:mm:ss") & "  " & Text & vbNewLine)

        End Sub

        Private Sub WriteAppSetting(ByVal Key As String, ByVal Value As String)

            ' A fresh load each time, so values written by earlier calls are kept when the whole
            ' document is saved back below.
            Dim Doc As XmlDocument = LoadWebConfig()
            Dim Settings As XmlElement = Doc.SelectSingleNode("/configuration/appSettings")
            Dim Setting As XmlElement = Settings.SelectSingleNode("add[@key='" & Key & "']")
            ' An absent key gets a new add element at the end of appSettings; otherwise only its
            ' value changes, so repeated writes of one key update the same element.
            If Setting Is Nothing Then
                Setting = Doc.CreateElement("add")
                Setting.SetAttribute("key", Key)
                Settings.AppendChild(Setting)
            End If
            Setting.SetAttribute("value", Value)
            Doc.Save(HttpContext.Current.Server.MapPath("~/web.config"))

        End Sub

    End Module

End Namespace
