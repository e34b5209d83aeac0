''' <summary>
''' Removes the config and the default main form, so reopening writes a new config, shows only the
''' login tab and sets the title. An unnamed panel is then added, and both initialize_objects
''' routines run over it without failing. Last, a config with two accounts makes the site list offer
''' 111 and 222, in file order.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub Start_creates_the_config_opens_on_the_login_tab_and_lists_its_sites()
        Dim cfg = Path.Combine(UI.Folder, "MDPSPCAconfig.xml")
        UI.Run(Sub() SPCollectorAdmin.My.MyProject.Forms.frmMainPage = Nothing)
        File.Delete(cfg)
        UI.Reopen()
        Assert.True(File.Exists(cfg))
        Assert.Equal({"o_tabs_login"}, UI.Run(Function() UI.Main.o_tabs.TabPages.Cast(Of TabPage).Select(Function(p) p.Name).ToArray()))
        Assert.Equal("SharePoint Collector Admin", UI.Run(Function() UI.Main.Text))
        ' Colouring the controls by their names' prefixes passes over a control without a name.
        UI.Run(Sub()
                   UI.Main.o_tabs_login.Controls.Add(New Panel())
                   SPCollectorAdmin.generic_functions.initialize_objects()
                   UI.CallMain("initialize_objects")
               End Sub)

        File.WriteAllText(cfg, "<Configuration><Account><Site_ID>111</Site_ID></Account><Account><Site_ID>222</Site_ID></Account></Configuration>")
        UI.Reopen()
        Assert.Equal({"111", "222"}, UI.Run(Function() UI.Main.i_site_id.Items.Cast(Of String).ToArray()))
    End Sub
End Class
