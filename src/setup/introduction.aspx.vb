' Runs the Introduction step of the setup wizard. On first load it checks that the stored setup
' stage is Introduction, then confirms the site can read and rewrite its own web.config before
' loading the high-availability option. Clicking Begin records the next stage and sends the user
' to either the primary or the high-availability database settings page, based on the instance
' list. Changing that list also swaps the labels and tables shown.
Imports System.Web.UI.WebControls
Imports Passwordstate

Partial Class setup_introduction
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If Not Page.IsPostBack Then

            Setup.Read_SetupStage()
            litHead.Text = vbNewLine & Common.ReturnCSSStyling()    ' Insert our CSS styling file relevant to the selected UI Theme of the page

            Session.Timeout = 2880    ' This will keep the users session alive for 2 days

            ' Redirect without an end flag ends the response, so the permission test below runs
            ' only when the stage matches.
            If Session("SetupStage") <> "Introduction" Then
                Response.Redirect("/setup/setupstage.aspx")
            End If

            Setup.UpdateInstallLogFile("Starting testing for correct NTFS Permissions.")
            TestFilePermissions()
            Setup.UpdateInstallLogFile("Finished testing for correct NTFS Permissions.")

            Setup.Read_HighAvailabilityOption()

        End If

    End Sub

    Protected Sub BeginButton1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BeginButton1.Click

        Setup.UpdateInstallLogFile("Next button on Introduction page clicked.")

        ' The stage is recorded before either redirect, so both branches leave setup at Database
        ' Settings.
        Setup.Write_SetupStage("Database Settings")

        ' Any value other than "Primary Instance" is treated as a high-availability instance.
        If PasswordstateInstance.SelectedValue = "Primary Instance" Then
            Response.Redirect("databasesettings.aspx")
        Else
            Setup.EnableHighAvailabilityInstance()
            Response.Redirect("databasesettings_ha.aspx")
        End If

    End Sub

    Sub TestFilePermissions()

        Try
            Dim filePath As String = Server.MapPath("/web.config")
            Dim reader As IO.StreamReader = IO.File.OpenText(filePath)

            Dim contents As String = reader.ReadToEnd

            reader.Close()
            reader.Dispose()

            ' Writing the unchanged contents back proves write access without altering the file; a
            ' read or write failure lands on the NTFS permissions error page.
            WriteTextFile("/web.config", contents)

        Catch ex As Exception
            Response.Redirect("/error/ntfspermissions.aspx", True)
        End Try

    End Sub

    Sub TestServerAddedToDomain()

        Try
            ' GetComputerDomain throws when the server is not joined to a domain, which sends the
            ' user to the domain error page.
            Dim DomainName As String = System.DirectoryServices.ActiveDirectory.Domain.GetComputerDomain.ToString
        Catch ex As Exception
            Response.Redirect("/error/domainerror.aspx", True)
        End Try

    End Sub

    Sub WriteTextFile(ByVal strFileNameAndPath As String, ByVal strContents As String)

        Try
            Dim filePath As String = Server.MapPath(strFileNameAndPath)
            ' CreateText overwrites an existing file rather than appending to it.
            Dim writer As IO.StreamWriter = IO.File.CreateText(filePath)

            writer.Write(strContents)
            writer.Flush()
            writer.Close()

        Catch ex As Exception
            Response.Redirect("/error/ntfspermissions.aspx")
        End Try

    End Sub

    Private Sub PasswordstateInstance_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PasswordstateInstance.SelectedIndexChanged

        If PasswordstateInstance.SelectedValue = "Primary Instance" Then
            PrimaryLabel.Visible = True
            HAlabel.Visible = False
            PrimaryTable.Visible = True
            HATable.Visible = False
        Else
            PrimaryLabel.Visible = False
            HAlabel.Visible = True
            PrimaryTable.Visible = False
            HATable.Visible = True
        End If

    End Sub

End Class
