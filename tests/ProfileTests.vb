Imports SPCollectorAdmin

''' <summary>The SharePoint jobs; they begin behind the licence check.</summary>
Public Class ProfileTests

    Public Shared ReadOnly Property SiteUrl As String
        Get
            Return Service.Prefix & "sites/demo"
        End Get
    End Property

    ''' <summary>SharePoint login through frmSPLogin with the given site address.</summary>
    Public Shared Sub SharePointLogin(ByVal address As String)
        Dim r = UI.Start(Sub() UI.Click(UI.Main.b_sharepoint_login_2))
        Dim dialog = UI.Dialog(Of frmSPLogin)()
        UI.Run(Sub()
                   dialog.i_sp_site_url.Text = address
                   UI.Click(dialog.b_sharepoint_login_2)
               End Sub)
        UI.Wait(r)
    End Sub

    Private Shared Function ListTitles() As String()
        Return UI.Run(Function() UI.Control(Of ListBox)("i_sp_list").Items.Cast(Of DataRowView).Select(Function(v) CStr(v("TitleRender"))).ToArray())
    End Function

    <Fact>
    Public Sub SharePoint_login_loads_the_visible_lists_and_shows_the_tabs()
        UI.LoginBehindLicenceCheck()
        SharePointLogin(SiteUrl)
        Assert.Equal({"Announcements", "Shared Documents", "Staff Survey", "Team Discussion"}, ListTitles())
        Assert.Equal({"o_tabs_profiles", "o_tabs_delete", "o_tabs_setup", "o_tabs_web_site", "o_tabs_login"}, UI.TabNames())
    End Sub
End Class
