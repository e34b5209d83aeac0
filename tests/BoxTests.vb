Imports SPCollectorAdmin

''' <summary>The Box.com account jobs, through the BoxSync.Core stand-in; behind the licence check.</summary>
Public Class BoxTests

    ''' <summary>Chooses the Box.com account and enters its settings with a known ticket.</summary>
    Private Shared Sub EnterBoxAccount(ByVal ticket As String)
        ' Logging in past the licence check comes first, since the setup tab and its Box controls
        ' are only reached after it; the tab is then chosen and every field filled in one call on
        ' the UI thread.
        UI.LoginBehindLicenceCheck()
        UI.Run(Sub()
                   UI.Main.o_tabs.SelectedTab = UI.Main.o_tabs_setup
                   UI.Main.i_use_my_box_account.Checked = True
                   UI.Main.o_box_api_key.Text = "api-key-1"
                   UI.Main.o_box_login.Text = "ada@box.example"
                   UI.Main.o_box_password.Text = "box-secret"
                   ' The ticket is the only value callers vary; the save test passes an empty one
                   ' to get the refusal.
                   UI.Main.o_box_authorization_ticket.Text = ticket
               End Sub)
    End Sub

    ''' <summary>
    ''' Clicking validation refreshes the space labels and the file list, so the upload test calls
    ''' it again before reading an id from that list.
    ''' </summary>
    Private Shared Sub Validate()
        UI.Run(Sub() UI.Click(UI.Main.b_box_account_validation))
    End Sub

    <Fact>
    Public Sub Validation_with_a_known_ticket_shows_the_account_space_and_the_MyDocPublisher_files()
        ' The nested Archive folder holds no files, so the Single below also checks that only the
        ' top-level MyDocPublisher file is listed.
        Directory.CreateDirectory(Path.Combine(Service.BoxFolder, "Archive", "MyDocPublisher"))
        File.WriteAllText(Path.Combine(Service.BoxFolder, "MyDocPublisher", "Budget.txt"), "12345")
        EnterBoxAccount("known-ticket")
        Assert.True(UI.Run(Function() UI.Main.b_box_account_validation.Enabled))
        Validate()
        Assert.Equal("Validation Successful", UI.Run(Function() UI.Main.l_box_validation_status.Text))
        ' Budget.txt was written with five characters, the same figure the used-space label must
        ' show.
        Assert.Equal({"5368709120", "5"}, UI.Run(Function() {UI.Main.o_box_account_disk_available.Text, UI.Main.o_box_account_disk_used.Text}))
        Assert.NotEqual("", UI.Run(Function() UI.Main.o_box_mydocpublisher_folder_id.Text))
        Dim files = UI.Run(Function() UI.Main.o_box_account_files.Items.Cast(Of String).ToArray())
        Assert.StartsWith("MyDocPublisher | Budget.txt | ", files.Single())
    End Sub

    <Fact>
    Public Sub Upload_then_delete_change_the_account_folder()
        EnterBoxAccount("known-ticket")
        Validate()
        Dim source = Path.Combine(Path.GetTempPath(), "Report.txt")
        File.WriteAllText(source, "report")
        UI.Run(Sub() BoxSync.FileUploaderApp.Program.Main({source}, "UPLOAD", 0))
        Dim uploaded = Path.Combine(Service.BoxFolder, "MyDocPublisher", "Report.txt")
        Assert.True(File.Exists(uploaded))

        ' A second validation reloads the file list so it includes the upload.
        Validate()
        Dim line = UI.Run(Function() UI.Main.o_box_account_files.Items.Cast(Of String).Single(Function(i) i.Contains("| Report.txt |")))
        ' Each list line reads "folder | name | id", so splitting on the bar and trimming the
        ' third part gives the id; "MyDocPublisher | Report.txt | 42" yields 42.
        Dim id = CLng(line.Split("|"c)(2).Trim())
        UI.Run(Sub() BoxSync.FileUploaderApp.Program.Main({}, "DELETE", id))
        Assert.False(File.Exists(uploaded))

        ' Three files or more go up together, into the same folder.
        Dim sources = {"One.txt", "Two.txt", "Three.txt"}.Select(Function(n) Path.Combine(Path.GetTempPath(), n)).ToArray()
        For Each s In sources
            File.WriteAllText(s, "part")
        Next
        ' One call carries all three paths, with the id argument left at 0 as in the single
        ' upload.
        UI.Run(Sub() BoxSync.FileUploaderApp.Program.Main(sources, "UPLOAD", 0))
        For Each s In sources
            Assert.True(File.Exists(Path.Combine(Service.BoxFolder, "MyDocPublisher", Path.GetFileName(s))))
            ' Each copy is removed once checked, so later runs start without it.
            File.Delete(Path.Combine(Service.BoxFolder, "MyDocPublisher", Path.GetFileName(s)))
        Next
    End Sub

    <Fact>
    Public Sub Saved_box_settings_are_read_back_at_the_next_login_and_blank_ones_are_refused()
        Service.Sql("DELETE FROM obreren_ftp")
        EnterBoxAccount("")
        ' Start rather than Run, because the save waits on a message box; Answer reads it as
        ' "title|text" and closes it, and only then can Wait return.
        Dim r = UI.Start(Sub() UI.Click(UI.Main.b_save_setup))
        Assert.StartsWith("Box.com Account Information Required|", UI.Answer())
        UI.Wait(r)
        ' A refused save writes no row.
        Assert.Empty(Service.Sql("SELECT site_id FROM obreren_ftp"))

        UI.Run(Sub() UI.Main.o_box_authorization_ticket.Text = "known-ticket")
        UI.Run(Sub() UI.Click(UI.Main.b_save_setup))
        Assert.Equal({"Y"}, Service.Sql("SELECT active FROM obreren_ftp WHERE account_type = 'BOX'"))
        ' The stored login differs from what was typed, yet the next login shows the typed value
        ' again, so the program changes it on save and turns it back on load.
        Assert.NotEqual({"ada@box.example"}, Service.Sql("SELECT box_login FROM obreren_ftp"))

        ' A fresh login reads the saved row back, and the status reads successful without any
        ' click on validation.
        UI.LoginBehindLicenceCheck()
        Assert.Equal({"True", "ada@box.example", "known-ticket", "Validation Successful"},
                     UI.Run(Function() {CStr(UI.Main.i_use_my_box_account.Checked), UI.Main.o_box_login.Text, UI.Main.o_box_authorization_ticket.Text, UI.Main.l_box_validation_status.Text}))
        Service.Sql("DELETE FROM obreren_ftp")
    End Sub
End Class
