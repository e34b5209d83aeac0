Imports SPCollectorAdmin
Imports Rijndael = SPCollectorAdmin.Encryption.RijndaelSimple

''' <summary>
''' Each login here uses site 100200300 and the seeded administrator; a correct password ends at the
''' "Not Licensed" message, which the tests answer before going on.
''' </summary>
Public Class LoginTests

    ''' <summary>
    ''' Reopen gives a fresh main form before the three fields are filled in one call on the UI
    ''' thread.
    ''' </summary>
    Private Shared Sub EnterCredentials(ByVal password As String)
        UI.Reopen()
        UI.Run(Sub()
                   UI.Main.i_site_id.Text = "100200300"
                   UI.Main.i_account_id.Text = "admin@example.com"
                   UI.Main.i_account_password.Text = password
               End Sub)
    End Sub

    ''' <summary>
    ''' Uses the passphrase, salt, hash, iteration count, vector and key size the program's own
    ''' class exposes, so the test reads back exactly what the program wrote.
    ''' </summary>
    Private Shared Function Decrypt(ByVal text As String) As String
        Return Rijndael.Decrypt(text, Rijndael.passPhrase, Rijndael.saltValue, Rijndael.hashAlgorithm, Rijndael.passwordIterations, Rijndael.initVector, Rijndael.keySize)
    End Function

    <Fact>
    Public Sub Login_with_the_seeded_user_saves_the_site_encrypted_and_ends_in_the_licence_refusal()
        EnterCredentials("secret1")
        Dim r = UI.Start(Sub() UI.Click(UI.Main.b_login_2))
        ' The name and site labels are filled even though the login ends at this refusal, after
        ' which only the login tab is shown.
        Assert.StartsWith("Not Licensed|You are not licensed", UI.Answer())
        UI.Wait(r)
        Assert.Equal("Admin, Ada", UI.Run(Function() UI.Main.i_name.Text))
        Assert.Equal("Example Site", UI.Run(Function() UI.Main.l_site_name.Text))
        Assert.Equal({"o_tabs_login"}, UI.TabNames())

        ' The program keeps one Account element per site here; Single fails if the site was
        ' written twice.
        Dim account = XDocument.Load(Path.Combine(UI.Folder, "MDPSPCAconfig.xml")).Descendants("Account").Single(Function(a) a.Element("Site_ID").Value = "100200300")
        Assert.Equal("Example Site", account.Element("Site_Name").Value)
        ' User ID and password are stored encrypted: the raw value differs, while decrypting gives
        ' back what was typed.
        Assert.NotEqual("admin@example.com", account.Element("User_ID").Value)
        Assert.Equal("admin@example.com", Decrypt(account.Element("User_ID").Value))
        Assert.Equal("secret1", Decrypt(account.Element("User_Password").Value))

        ' A password with a character that is special in addresses reaches the service whole.
        Service.Sql("UPDATE obreren_user SET password = 'secret#1' WHERE user_id = 'admin@example.com'")
        ' The Finally puts the original password back so other tests can still log in if this part
        ' fails.
        Try
            EnterCredentials("secret#1")
            r = UI.Start(Sub() UI.Click(UI.Main.b_login_2))
            ' Reaching the licence message rather than an invalid-login one shows the "#" did not
            ' cut the password short.
            Assert.StartsWith("Not Licensed|", UI.Answer())
            UI.Wait(r)
        Finally
            Service.Sql("UPDATE obreren_user SET password = 'secret1' WHERE user_id = 'admin@example.com'")
        End Try
    End Sub

    <Fact>
    Public Sub Login_with_a_wrong_password_ends_in_invalid_login_after_the_tries()
        EnterCredentials("wrong1")
        Dim r = UI.Start(Sub() UI.Click(UI.Main.b_login))
        ' Answer waits up to 60 seconds here, longer than elsewhere, because the message only
        ' comes after the login attempts are used up.
        Assert.StartsWith("Invalid Login|Invalid login.", UI.Answer(seconds:=60))
        UI.Wait(r)
        Assert.False(UI.Run(Function() UI.Main.i_name.Visible))
    End Sub

    <Fact>
    Public Sub Webdata_comes_back_with_no_rows_when_nothing_answers_at_its_address()
        EnterCredentials("secret1")
        Try
            ' The address is shared program-wide, so it points at a port where nothing listens
            ' only inside the Try; the Finally restores it from the environment for later tests.
            webdata_functions.webdata_url = "http://127.0.0.1:1/dbquery/dbquery_mdp.aspx"
            ' Starting the count at 1 means the 0 checked below can only come from the dialog
            ' resetting it.
            webdata_functions.webdata_rowcnt = 1
            UI.Run(Sub()
                       webdata_functions.webdata_sql = "SELECT * from obreren_site"
                       ' Run returns only after ShowDialog does, so the dialog has to close by
                       ' itself once the request fails.
                       SPCollectorAdmin.My.MyProject.Forms.webdata.ShowDialog()
                   End Sub)
            Assert.Equal(0, webdata_functions.webdata_rowcnt)
        Finally
            webdata_functions.webdata_url = Environment.GetEnvironmentVariable("SPCA_WEBDATA_URL")
        End Try
    End Sub

    <Fact>
    Public Sub An_active_system_lockout_message_blocks_the_login()
        Service.Sql("INSERT INTO obreren_user_message (site_id, message, user_lockout) VALUES ('SYSTEM', 'Down for maintenance', 'Y')")
        Try
            EnterCredentials("secret1")
            UI.Wait(UI.Start(Sub() UI.Click(UI.Main.b_login_2)))
            ' With the lockout row present the login stops before user details arrive: the name
            ' stays empty and the credentials-changed box is checked.
            Assert.Equal("", UI.Run(Function() UI.Main.i_name.Text))
            Assert.True(UI.Run(Function() UI.Main.o_login_credentials_changed.Checked))
        Finally
            Service.Sql("DELETE FROM obreren_user_message")
        End Try

        ' A message for this product while no release of it is active: the login goes on.
        Service.Sql("INSERT INTO obreren_user_message (site_id, product_id, message) VALUES ('100200300', 'SPCA', 'Welcome')")
        ' With every product row inactive, the site's message does not stop the login; the Finally
        ' restores the rows and clears the message.
        Service.Sql("UPDATE obreren_product SET active = 'N'")
        Try
            EnterCredentials("secret1")
            Dim r = UI.Start(Sub() UI.Click(UI.Main.b_login_2))
            Assert.StartsWith("Not Licensed|", UI.Answer())
            UI.Wait(r)
        Finally
            Service.Sql("UPDATE obreren_product SET active = 'Y'")
            Service.Sql("DELETE FROM obreren_user_message")
        End Try
    End Sub

    <Fact>
    Public Sub Choosing_a_site_fills_its_account_or_says_there_is_none()
        Dim cfg = Path.Combine(UI.Folder, "MDPSPCAconfig.xml")
        ' Site 7 has an encrypted user ID and password plus a name; site 8 has only its id, which
        ' is the "no account" case.
        File.WriteAllText(cfg, "<Configuration><Account><Site_ID>7</Site_ID><Site_Name>Seven</Site_Name><User_ID>" & Rijndael.Encrypt("a@b.c", Rijndael.passPhrase, Rijndael.saltValue, Rijndael.hashAlgorithm, Rijndael.passwordIterations, Rijndael.initVector, Rijndael.keySize) & "</User_ID><User_Password>" & Rijndael.Encrypt("pw7", Rijndael.passPhrase, Rijndael.saltValue, Rijndael.hashAlgorithm, Rijndael.passwordIterations, Rijndael.initVector, Rijndael.keySize) & "</User_Password></Account><Account><Site_ID>8</Site_ID></Account></Configuration>")
        UI.Reopen()
        UI.Run(Sub() UI.Main.i_site_id.SelectedItem = "7")
        Assert.Equal({"a@b.c", "pw7", "Seven"}, UI.Run(Function() {UI.Main.i_account_id.Text, UI.Main.i_account_password.Text, UI.Main.l_site_name.Text}))

        ' Start, because choosing site 8 raises a message box that must be answered before Wait
        ' can return.
        Dim r = UI.Start(Sub() UI.Main.i_site_id.SelectedItem = "8")
        Assert.Equal("No Account Information|No account information found for the specified site id.", UI.Answer())
        UI.Wait(r)
    End Sub

    <Fact>
    Public Sub The_request_buttons_say_development_mode_against_the_stand_in()
        UI.Reopen()
        ' The three buttons are gathered on the UI thread, then each click is started, answered
        ' and waited on in turn.
        For Each b In UI.Run(Function() New Control() {UI.Main.bb_request_my_account, UI.Main.bb_request_demo_account, UI.Main.b_send_password_2})
            Dim r = UI.Start(Sub() UI.Click(b))
            Assert.EndsWith("|In development mode.", UI.Answer())
            UI.Wait(r)
        Next
    End Sub

    <Fact>
    Public Sub Changing_the_account_after_login_and_moving_on_hides_the_other_tabs()
        UI.LoginBehindLicenceCheck()
        Assert.Contains("o_tabs_profiles", UI.TabNames())
        UI.Run(Sub()
                   UI.Main.o_tabs.SelectedTab = UI.Main.o_tabs_login
                   ' Focus goes to the account field before its text changes, so moving the focus
                   ' to the password field afterwards is the step that makes the program react to
                   ' the change.
                   UI.Main.i_account_id.Focus()
               End Sub)
        UI.Run(Sub() UI.Main.i_account_id.Text = "someone@example.com")
        UI.Run(Sub() UI.Main.i_account_password.Focus())
        ' Only the login tab is left, and the focus still lands where it was sent.
        Assert.Equal({"o_tabs_login"}, UI.TabNames())
        Assert.True(UI.Run(Function() UI.Main.i_account_password.Focused))
        ' The program goes on answering: the next field takes a change and the focus again.
        UI.Run(Sub()
                   UI.Main.i_account_password.Text = "other1"
                   UI.Main.i_site_id.Focus()
               End Sub)
        Assert.True(UI.Run(Function() UI.Main.i_site_id.Focused))
        Assert.False(UI.Run(Function() UI.Main.i_name.Visible))
    End Sub

    <Fact>
    Public Sub Deactivate_removes_this_computers_licence_and_folders_and_hides_the_tabs()
        UI.LoginBehindLicenceCheck()
        ' Quoted machine and user names, e.g. 'PC1', 'jo', fill computer_id and license_id in the
        ' licence row and computer_id and security_id in the folder row.
        Dim who = "'" & Environment.MachineName & "', '" & Environment.UserName & "'"
        Service.Sql("INSERT INTO obreren_license (account_id, product_id, computer_id, license_id) VALUES ('500600700', 'SPCA', " & who & ")")
        Service.Sql("INSERT INTO obreren_client_folder (site_id, computer_id, security_id, folder, folder_type, client_application) VALUES ('100200300', " & who & ", '/tmp', 'PROFILE', 'SPCA')")
        ' A licence for another computer must survive the deactivation.
        Service.Sql("INSERT INTO obreren_license (account_id, product_id, computer_id, license_id) VALUES ('500600700', 'SPCA', 'OTHER-PC', 'other')")

        Dim r = UI.Start(Sub() UI.Click(UI.Main.b_deactivate))
        ' Answering Yes confirms the question before anything is removed.
        Assert.Equal("Deactivate License|Are you sure you want to deactivate this license?", UI.Answer("Yes"))
        UI.Wait(r)
        Assert.Equal({"OTHER-PC"}, Service.Sql("SELECT computer_id FROM obreren_license"))
        Assert.Empty(Service.Sql("SELECT folder FROM obreren_client_folder WHERE client_application = 'SPCA'"))
        Assert.Equal({"o_tabs_login"}, UI.TabNames())
        Assert.False(UI.Run(Function() UI.Main.b_deactivate_2.Visible))
        Service.Sql("DELETE FROM obreren_license")
    End Sub
    <Fact>
    Public Sub After_a_granted_licence_frmDemo_shows_its_type_and_expiry()
        UI.Reopen()
        Dim r = UI.Start(Sub()
                             ' The licence type and expiry are shared program values set before
                             ' the modal dialog opens, which is why the whole block runs through
                             ' Start.
                             generic_functions.license_type = "TRIAL"
                             generic_functions.license_expiration_date = New Date(2027, 1, 14)
                             SPCollectorAdmin.My.MyProject.Forms.frmDemo.ShowDialog()
                         End Sub)
        Dim demo = UI.Dialog(Of frmDemo)()
        ' ToString("d") gives the short date of the current culture, so the check holds whatever
        ' culture the run uses.
        Assert.Equal({"License Type:  TRIAL", "License Expires:  " & New Date(2027, 1, 14).ToString("d")}, UI.Run(Function() {demo.l_license_type.Text, demo.l_license_expiration_date.Text}))
        ' Pressing OK closes the dialog and lets Wait return.
        UI.Run(Sub() demo.OKButton.PerformClick())
        UI.Wait(r)
    End Sub
End Class
