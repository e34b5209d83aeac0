Imports SPCollectorAdmin
Imports Rijndael = SPCollectorAdmin.Encryption.RijndaelSimple

''' <summary>Help, About, the Setup tab and the Web Site tab.</summary>
Public Class SetupTests

    ''' <summary>
    ''' Runs a step that opens a page or a document and returns what xdg-open handed the browser:
    ''' the browser named here is a shell that writes what it is given to a file.
    ''' </summary>
    Private Shared Function Opened(ByVal b As Control) As String
        ' Clicks through UI.Click inside the step, so the other overload does the waiting.
        Return Opened(Sub() UI.Click(b))
    End Function

    Private Shared Function Opened(ByVal step_action As Action) As String
        ' Deleted first so a previous step's page can't be read; BROWSER makes xdg-open run sh,
        ' which echoes the page ($0, put in place of %s) into that file, with ${IFS} standing in
        ' for spaces.
        Dim opened_file = Path.Combine(Path.GetTempPath(), "spca-browser.txt")
        File.Delete(opened_file)
        Environment.SetEnvironmentVariable("BROWSER", "sh -c echo${IFS}""$0"">" & opened_file & " %s")
        UI.Run(step_action)
        ' The browser runs in its own process, so this waits up to 10 seconds (100 × 100 ms) for a
        ' line ending in a newline.
        For i As Integer = 1 To 100
            If File.Exists(opened_file) AndAlso File.ReadAllText(opened_file).EndsWith(vbLf) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Return File.ReadAllText(opened_file).Trim()
    End Function

    Private Shared Function MenuItem(ByVal menu As Integer, ByVal item As Integer) As MenuItem
        Return UI.Run(Function() UI.Main.Menu.MenuItems(menu).MenuItems(item))
    End Function

    <Fact>
    Public Sub Help_contents_the_about_label_and_the_request_buttons_hand_their_page_to_the_browser()
        UI.Reopen()
        ' Second top menu, first item; the expected page is the help PDF beside the test binaries.
        Dim contents = MenuItem(1, 0)
        Dim help_file = Path.Combine(UI.Folder, "SPCAHelp.pdf")
        Assert.True(File.Exists(help_file))
        Assert.Equal(help_file, Opened(Sub() contents.PerformClick()))

        Dim about_item = MenuItem(1, 1)
        ' About is shown modally, so its click runs through Start; Dialog finds the form, OK
        ' closes it and Wait ends the step.
        Dim r = UI.Start(Sub() about_item.PerformClick())
        Dim about = UI.Dialog(Of frmAbout)()
        Assert.Equal("http://www.ixsavik.com", Opened(about.Label1))
        UI.Run(Sub() about.OKButton.PerformClick())
        UI.Wait(r)

        webdata_functions.webdata_url = webdata_functions.webdata_url_builtin
        Try
            UI.Run(Sub() UI.Main.i_account_id.Text = "ada+1@example.com")
            Dim buttons = UI.Run(Function() New Control() {UI.Main.bb_request_my_account, UI.Main.b_send_password, UI.Main.b_send_password_2, UI.Main.bb_request_demo_account})
            For Each b In buttons.Take(3)
                ' The first three buttons share the password page, with '+' and '@' in the email
                ' escaped as %2B and %40.
                Assert.Equal("http://www.app-portal.example/sendpw.aspx?b_submit=Y&email_address=ada%2B1%40example.com", Opened(b))
            Next
            Assert.Equal("http://www.app-portal.example/senddemoaccount.aspx", Opened(buttons(3)))
            ' With either of these site ids, b_send_password_2 opens the demo page instead.
            For Each demo_site In {"802682405", "741291070"}
                UI.Run(Sub() UI.Main.i_site_id.Text = demo_site)
                Assert.Equal("http://www.app-portal.example/senddemoaccount.aspx", Opened(buttons(2)))
            Next

            UI.Run(Sub() UI.Main.i_account_id.Text = "")
            ' With no email the button shows a message box instead of opening a page, so it runs
            ' through Start and is answered.
            r = UI.Start(Sub() UI.Click(buttons(2)))
            Assert.StartsWith("Email Address Required|", UI.Answer())
            UI.Wait(r)
        Finally
            webdata_functions.webdata_url = Environment.GetEnvironmentVariable("SPCA_WEBDATA_URL")
        End Try
    End Sub

    <Fact>
    Public Sub About_shows_the_product_version_company_and_description()
        UI.Reopen()
        Dim about_item = MenuItem(1, 1)
        Dim r = UI.Start(Sub() about_item.PerformClick())
        Dim about = UI.Dialog(Of frmAbout)()
        ' Product, version and company come from the program's assembly, which UI sets as the
        ' source of My.Application.Info.
        Assert.Equal({"Product:  SharePoint Collector Admin", "Version 1.0.0.0", "Company Name:  MyDocumentPublisher"},
                     UI.Run(Function() {about.l_product_name.Text, about.l_version.Text, about.l_company_name.Text}))
        Assert.StartsWith("MyDocumentPublisher software suite", UI.Run(Function() about.TextBoxDescription.Text))
        UI.Run(Sub() about.OKButton.PerformClick())
        UI.Wait(r)
    End Sub

    <Fact>
    Public Sub Validate_folder_selection_refuses_drive_roots_and_system_folders()
        ' A refusal shows a message box, so the check runs through Start and the box's title|text
        ' is returned.
        Dim refused = Function(folder As String) As String
                          Dim r = UI.Start(Sub() Assert.False(generic_functions.validate_folder_selection(folder)))
                          Dim message = UI.Answer()
                          UI.Wait(r)
                          Return message
                      End Function
        Assert.StartsWith("Invalid Folder Selection|The folder you have selected is invalid.", refused("C:\"))
        ' Folders under application data and drive-letter paths are refused as well; only the
        ' drive root's message is checked.
        refused(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "/profiles")
        refused("D:\Users\ada\profiles")
        ' An ordinary absolute folder passes without a box, so Run is enough.
        Assert.True(UI.Run(Function() CBool(generic_functions.validate_folder_selection("/srv/spca-profiles"))))
    End Sub

    <Fact>
    Public Sub Save_setup_moves_the_profile_file_to_the_new_folder_and_registers_it()
        UI.LoginBehindLicenceCheck()
        Dim old_folder = UI.Run(Function() UI.Main.i_profile_folder.Text)
        Dim new_folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "spca-profiles-new")).FullName
        Dim profile_name = "MDPSPCA_100200300_" & Environment.UserName & ".xml"
        File.Delete(Path.Combine(new_folder, profile_name))
        ' The profile file, named from the site id and user name, sits in the old folder before
        ' the save.
        File.WriteAllText(Path.Combine(old_folder, profile_name), "<Library />")
        UI.Run(Sub()
                   UI.Main.o_tabs.SelectedTab = UI.Main.o_tabs_setup
                   UI.Main.o_previous_profile_folder.Text = old_folder
                   UI.Main.i_profile_folder.Text = new_folder
               End Sub)
        ' Changing the folder away from o_previous_profile_folder shows the update button.
        Assert.True(UI.Run(Function() UI.Main.b_setup_update_changed.Visible))
        ' Started from another folder, the program keeps its config beside the exe.
        Environment.CurrentDirectory = Path.GetTempPath()
        Try
            UI.Run(Sub() UI.Click(UI.Main.b_setup_update_changed))
        Finally
            Environment.CurrentDirectory = UI.Folder
        End Try

        Assert.True(File.Exists(Path.Combine(new_folder, profile_name)))
        Assert.False(File.Exists(Path.Combine(old_folder, profile_name)))
        Assert.Equal(new_folder, XDocument.Load(Path.Combine(UI.Folder, "MDPSPCAconfig.xml")).Descendants("Account").Single(Function(a) a.Element("Site_ID").Value = "100200300").Element("Profile_Folder").Value)
        Assert.Equal({new_folder}, Service.Sql("SELECT folder FROM obreren_client_folder WHERE folder_type = 'PROFILE' AND client_application = 'SPCA'"))

        ' A second save with nothing changed is answered with a message box.
        Dim r = UI.Start(Sub() UI.Click(UI.Main.b_save_setup))
        Assert.StartsWith("No Change In Setup Information|", UI.Answer())
        UI.Wait(r)

        ' A config that can't be read whole is kept as it is.
        Dim cfg = Path.Combine(UI.Folder, "MDPSPCAconfig.xml")
        Dim saved = File.ReadAllText(cfg)
        File.WriteAllText(cfg, saved.Replace("</Configuration>", ""))
        UI.Run(Sub() UI.Main.i_profile_folder.Text = old_folder)
        ' The folder is set back to the old one so this save has a change to write.
        UI.Run(Sub() UI.Click(UI.Main.b_save_setup))
        Assert.Equal(saved.Replace("</Configuration>", ""), File.ReadAllText(cfg))
        ' Puts the config back, with the old folder, for the tests that follow.
        File.WriteAllText(cfg, saved.Replace(new_folder, old_folder))
    End Sub

    <Fact>
    Public Sub The_web_site_buttons_open_their_pages_with_the_encrypted_login()
        UI.LoginBehindLicenceCheck()
        UI.Run(Sub() UI.Main.o_tabs.SelectedTab = UI.Main.o_tabs_web_site)
        Assert.True(UI.Run(Function() UI.Main.p_web_site_administrator.Visible))
        Dim pages As New List(Of String)
        For Each b In UI.Run(Function() New Control() {UI.Main.b_web_site_my_account, UI.Main.b_web_site_account_status, UI.Main.b_web_site_billing, UI.Main.b_web_site_view_list, UI.Main.b_web_site_document_list, UI.Main.b_web_site_myaccount_contributor, UI.Main.b_web_site_account_status_contributor, UI.Main.b_web_site_view_list_contributor})
            Dim address = Opened(b)
            Assert.StartsWith(New Uri(Service.Prefix).GetLeftPart(UriPartial.Authority) & "/?", address)
            Dim plain = Rijndael.Decrypt(address.Substring(address.IndexOf("?") + 1).Replace("!!!!!", "+"), Rijndael.passPhrase, Rijndael.saltValue, Rijndael.hashAlgorithm, Rijndael.passwordIterations, Rijndael.initVector, Rijndael.keySize)
            ' The plain text is site id|account|password|page.
            Dim parts = plain.Split("|"c)
            Assert.Equal({"100200300", "admin@example.com", "secret1"}, parts.Take(3).ToArray())
            pages.Add(parts(3))
        Next
        ' The contributor buttons reuse the administrator pages for my account, account status and
        ' view list.
        Assert.Equal({"/myaccount.aspx", "/admin/account_status.aspx", "/admin/billing.aspx", "/admin/view_list.aspx", "/admin/document.aspx", "/myaccount.aspx", "/admin/account_status.aspx", "/admin/view_list.aspx"}, pages)
    End Sub
End Class
