Namespace Passwordstate

    Public Module Common

        ''' <summary>
        ''' The link to the stylesheet of the UI theme that web.config names, the "Default" theme when it names none.
        ''' </summary>
        Public Function ReturnCSSStyling() As String

            Dim Theme As String = If(ReadAppSetting("UITheme"), "Default")
            Return "<link rel=""stylesheet"" type=""text/css"" href=""/App_Themes/" & Theme & "/stylesheet.css"" />"

        End Function

        ''' <summary>
        ''' web.config, loaded from the file on each call: setup rewrites it while the site runs.
        ''' </summary>
        Friend Function LoadWebConfig() As XmlDocument

            Dim Doc As New XmlDocument With {.PreserveWhitespace = True}
            Doc.Load(HttpContext.Current.Server.MapPath("~/web.config"))
            Return Doc

        End Function

        ''' <summary>
        ''' The value of an appSettings key, or Nothing when web.config holds none.
        ''' </summary>
        Friend Function ReadAppSetting(ByVal Key As String) As String

            Dim Setting As XmlElement = LoadWebConfig().SelectSingleNode("/configuration/appSettings/add[@key='" & Key & "']")
            If Setting Is Nothing Then Return Nothing
            Return Setting.GetAttribute("value")

        End Function

    End Module

End Namespace
