Imports System.Net
Imports SPCollectorAdmin

''' <summary>The SharePoint jobs; they begin behind the licence check.</summary>
Public Class ProfileTests

    ''' <summary>
    ''' The service prefix with its trailing slash dropped; it is the value the login dialog saves,
    ''' so it must match exactly at the saved-sites check, and its host and port go into the history
    ''' file name.
    ''' </summary>
    Public Shared ReadOnly Property SiteUrl As String
        Get
            Return Service.Prefix.TrimEnd("/"c)
        End Get
    End Property

    ''' <summary>SharePoint login through frmSPLogin with the given site address and custom login.</summary>
    Public Shared Sub SharePointLogin(ByVal address As String, Optional ByVal login As String = "", Optional ByVal password As String = "")
        ' Start, because the SharePoint login dialog is modal; Dialog then returns the open form
        ' so its fields can be set.
        Dim r = UI.Start(Sub() UI.Click(UI.Main.b_sharepoint_login_2))
        Dim dialog = UI.Dialog(Of frmSPLogin)()
        UI.Run(Sub()
                   dialog.i_sp_site_url.Text = address
                   ' Custom credentials are chosen even when login and password keep their empty
                   ' defaults.
                   DialogControl(Of RadioButton)(dialog, "o_custom_credentials").Checked = True
                   DialogControl(Of TextBox)(dialog, "i_sp_login").Text = login
                   DialogControl(Of TextBox)(dialog, "i_sp_password").Text = password
                   UI.Click(dialog.b_sharepoint_login_2)
               End Sub)
        ' Wait returns once the login has run and the dialog has closed.
        UI.Wait(r)
    End Sub

    ''' <summary>One of the login dialog's private controls, by name (on the UI thread).</summary>
    Private Shared Function DialogControl(Of T)(ByVal dialog As frmSPLogin, ByVal name As String) As T
        ' Looks the control up as a non-public instance property by name and casts it to T; a name
        ' with no such property makes GetProperty return Nothing and the call throw.
        Return CType(GetType(frmSPLogin).GetProperty(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(dialog), T)
    End Function

    Private Shared Function ListTitles() As String()
        ' The list box holds bound rows, so each title comes from the row's TitleRender column, in
        ' list order.
        Return UI.Run(Function() UI.Control(Of ListBox)("i_sp_list").Items.Cast(Of DataRowView).Select(Function(v) CStr(v("TitleRender"))).ToArray())
    End Function

    Private Shared ReadOnly Property ProfileFile As String
        Get
            ' One profile file per site and user, e.g. user "jo" gives MDPSPCA_100200300_jo.xml in
            ' the program folder; tests needing a clean start delete it first.
            Return Path.Combine(UI.Folder, "MDPSPCA_100200300_" & Environment.UserName & ".xml")
        End Get
    End Property

    ''' <summary>Logs in to the site, picks the library and enters a category with the given columns.</summary>
    Public Shared Sub EnterProfile(ByVal category As String, ParamArray ByVal columns() As String)
        UI.Run(Sub()
                   ' Index 1 is the "Shared Documents" library in the order the login loads the
                   ' lists.
                   UI.Control(Of ListBox)("i_sp_list").SelectedIndex = 1
                   UI.Main.i_document_category.Text = category
                   For Each item As ListViewItem In UI.Main.i_column_names.Items
                       ' Every item is set, not just the wanted ones, so columns picked for an
                       ' earlier profile are cleared.
                       item.Selected = columns.Contains(item.Text)
                   Next
               End Sub)
    End Sub

    Public Shared Sub SaveProfile()
        ' Any message other than the completion text fails the test, so callers need not check for
        ' a refusal.
        Dim r = UI.Start(Sub() UI.Click(UI.Main.b_save_profile_2))
        Assert.Equal("Profile Update|This profile update is complete.", UI.Answer())
        UI.Wait(r)
    End Sub

    <Fact>
    Public Sub Save_profile_writes_the_profile_registers_the_folder_and_adds_the_approval_row()
        File.Delete(ProfileFile)
        ' Emptying the folder table lets the check below see only the row this save adds.
        Service.Sql("DELETE FROM obreren_client_folder")
        UI.LoginBehindLicenceCheck()
        SharePointLogin(SiteUrl)
        EnterProfile("Finance", "Title", "Department")
        ' The list type shown follows the chosen list, here the library at index 1.
        Assert.Equal("Document Library", UI.Run(Function() UI.Main.i_list_type.Text))
        SaveProfile()

        Dim profile = XDocument.Load(ProfileFile).Descendants("Profile").Single()
        Assert.Equal({"Shared Documents", "Finance"}, {profile.Element("List").Value, profile.Element("Category").Value})
        ' Columns are compared sorted, as their order in the file is not checked.
        Assert.Equal({"Department", "Title"}, profile.Elements("Column").Select(Function(c) c.Attribute("StaticName").Value).OrderBy(Function(n) n).ToArray())
        ' The profile folder is registered as the program folder without a trailing slash.
        Assert.Equal({UI.Folder.TrimEnd("/"c)}, Service.Sql("SELECT folder FROM obreren_client_folder WHERE folder_type = 'PROFILE' AND client_application = 'SPCA'"))
        ' Row 0, cell 1 of the approval grid shows the category just saved.
        Assert.Equal("Finance", UI.Run(Function() CStr(UI.Main.i_category_approval_list.Rows(0).Cells(1).Value)))
    End Sub

    Private Shared Function SelectedColumns() As String()
        ' Sorted by name so the check does not depend on list order.
        Return UI.Run(Function() UI.Main.i_column_names.SelectedItems.Cast(Of ListViewItem).Select(Function(i) i.Text).OrderBy(Function(n) n).ToArray())
    End Function

    ''' <summary>The view and both filters: view, then name, operator, value and reset of each filter.</summary>
    Private Shared Property ViewAndFilters As String()
        Get
            ' Nine values in a fixed order: index 0 is the view, 1 to 4 are name, operator, value
            ' and reset of the first filter, 5 to 8 the same for the second; the setter writes
            ' them back in that order.
            Return UI.Run(Function() {UI.Main.i_view_name.Text,
                                      UI.Main.i_column_filter_name_1_select.Text, UI.Main.i_column_filter_operator_1_select.Text, UI.Main.i_column_filter_value_1_select.Text, UI.Main.i_column_filter_reset_1_select.Text,
                                      UI.Main.i_column_filter_name_2_select.Text, UI.Main.i_column_filter_operator_2_select.Text, UI.Main.i_column_filter_value_2_select.Text, UI.Main.i_column_filter_reset_2_select.Text})
        End Get
        Set(ByVal values As String())
            UI.Run(Sub()
                       UI.Main.i_view_name.Text = values(0)
                       UI.Main.i_column_filter_name_1_select.Text = values(1)
                       UI.Main.i_column_filter_operator_1_select.Text = values(2)
                       UI.Main.i_column_filter_value_1_select.Text = values(3)
                       UI.Main.i_column_filter_reset_1_select.Text = values(4)
                       UI.Main.i_column_filter_name_2_select.Text = values(5)
                       UI.Main.i_column_filter_operator_2_select.Text = values(6)
                       UI.Main.i_column_filter_value_2_select.Text = values(7)
                       UI.Main.i_column_filter_reset_2_select.Text = values(8)
                   End Sub)
        End Set
    End Property

    ''' <summary>Two profiles of the library with their own views, columns, filters and removal flags.</summary>
    Private Shared ReadOnly finance_filters As String() = {"By Department", "Department", "Equal", "Finance", "", "Title", "Like", "Bud", "Old"}
    ''' <summary>
    ''' Both arrays follow the ViewAndFilters order, e.g. finance_filters(5) to (8) set a second
    ''' filter on Title with Like "Bud" and reset "Old".
    ''' </summary>
    Private Shared ReadOnly hr_filters As String() = {"All Documents", "Title", "Not Equal", "Draft", "", "Department", "Equal", "HR", "Gone"}

    Private Shared Sub SaveFinanceAndHR()
        ' The library is chosen before the first filter values are set.
        UI.Run(Sub() UI.Control(Of ListBox)("i_sp_list").SelectedIndex = 1)
        ViewAndFilters = finance_filters
        EnterProfile("Finance", "Title", "Department")
        ' The values are set again after EnterProfile, so the save stores the arrays as written
        ' whatever choosing the list or entering the category did to these fields.
        ViewAndFilters = finance_filters
        SaveProfile()
        ViewAndFilters = hr_filters
        EnterProfile("HR", "Title")
        ViewAndFilters = hr_filters
        ' Only HR gets the removal flag; AssertRestored expects it checked for HR and clear for
        ' Finance.
        UI.Run(Sub() UI.Main.i_delete_on_removal.Checked = True)
        SaveProfile()
    End Sub

    Private Shared Sub AssertRestored(ByVal category As String)
        ' Choosing the category is what brings its stored values back into the fields.
        UI.Run(Sub() UI.Main.i_document_category.SelectedItem = category)
        Assert.Equal(If(category = "HR", hr_filters, finance_filters), ViewAndFilters)
        Assert.Equal(If(category = "HR", {"Title"}, {"Department", "Title"}), SelectedColumns())
        Assert.Equal(category = "HR", UI.Run(Function() UI.Main.i_delete_on_removal.Checked))
        Assert.Equal("Shared Documents", UI.Run(Function() UI.Control(Of ListBox)("i_sp_list").Text))
    End Sub

    <Fact>
    Public Sub Choosing_a_category_brings_back_its_saved_profile_whole()
        File.Delete(ProfileFile)
        UI.LoginBehindLicenceCheck()
        SharePointLogin(SiteUrl)
        SaveFinanceAndHR()
        ' Finance comes twice so that going back from HR shows none of HR's values left behind.
        For Each category In {"Finance", "HR", "Finance"}
            AssertRestored(category)
        Next
    End Sub

    <Fact>
    Public Sub Delete_profile_marks_its_documents_and_keeps_the_other_profiles_whole()
        File.Delete(ProfileFile)
        Service.Sql("DELETE FROM obreren_document")
        ' The temp uploads folder is made here and registered below as this computer's document
        ' folder for the SPC application.
        Dim uploads = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "spc-uploads")).FullName
        Service.Sql("DELETE FROM obreren_client_folder")
        Service.Sql("INSERT INTO obreren_client_folder (site_id, computer_id, security_id, folder, folder_type, client_application) VALUES ('100200300', '" & Environment.MachineName & "', '" & Environment.UserName & "', '" & uploads & "', 'DOCUMENT', 'SPC')")
        ' Two document rows: one in the Legal category about to be deleted, and one in HR that
        ' must stay unmarked.
        Service.Sql("INSERT INTO obreren_document (site_id, category_name, file_name) VALUES ('100200300', 'Legal', 'Budget.txt'), ('100200300', 'HR', 'Handbook.txt')")
        UI.LoginBehindLicenceCheck()
        SharePointLogin(SiteUrl)
        SaveFinanceAndHR()
        EnterProfile("Legal", "Title")
        SaveProfile()
        ' Re-reads the file on each call and, for every profile other than Legal, joins with "|"
        ' the values of its child elements without attributes, which leaves out the Column
        ' elements with their StaticName; comparing before and after shows the delete left the
        ' other profiles' plain values alone.
        Dim kept = Function() XDocument.Load(ProfileFile).Descendants("Profile").Where(Function(p) p.Element("Category").Value <> "Legal").Select(Function(p) String.Join("|", p.Elements().Where(Function(e) Not e.HasAttributes).Select(Function(e) e.Value))).ToArray()
        Dim before = kept()

        UI.Run(Sub() UI.Main.i_document_category.Text = "Legal")
        ' The first message is the confirmation, answered Yes; the second reports the deletion.
        Dim r = UI.Start(Sub() UI.Click(UI.Main.b_delete_profile_2))
        Assert.StartsWith("Delete", UI.Answer("Yes"))
        Assert.Equal("Profile Deleted|This profile has been deleted.", UI.Answer())
        UI.Wait(r)
        ' Only the two other categories remain, in file order.
        Assert.Equal({"Finance", "HR"}, XDocument.Load(ProfileFile).Descendants("Category").Select(Function(c) c.Value).ToArray())
        Assert.Equal(before, kept())
        ' HR's Document_Removal is still "Y" from SaveFinanceAndHR.
        Assert.Equal({"Y"}, XDocument.Load(ProfileFile).Descendants("Profile").Where(Function(p) p.Element("Category").Value = "HR").Select(Function(p) p.Element("Document_Removal").Value).ToArray())
        ' Only the Legal document is marked; HR's row is left as it was.
        Assert.Equal({"Budget.txt"}, Service.Sql("SELECT file_name FROM obreren_document WHERE ready_to_delete = 'Y'"))
        Service.Sql("DELETE FROM obreren_document")
        AssertRestored("HR")
        AssertRestored("Finance")

        ' Without an uploads folder on this computer the documents are marked all the same.
        Service.Sql("DELETE FROM obreren_client_folder WHERE folder_type = 'DOCUMENT'")
        ' With the document folder row removed, the HR document is the only row that can be
        ' marked.
        Service.Sql("INSERT INTO obreren_document (site_id, category_name, file_name) VALUES ('100200300', 'HR', 'Handbook.txt')")
        UI.Run(Sub() UI.Main.i_document_category.Text = "HR")
        r = UI.Start(Sub() UI.Click(UI.Main.b_delete_profile_2))
        Assert.StartsWith("Delete", UI.Answer("Yes"))
        Assert.Equal("Profile Deleted|This profile has been deleted.", UI.Answer())
        UI.Wait(r)
        Assert.Equal({"Handbook.txt"}, Service.Sql("SELECT file_name FROM obreren_document WHERE ready_to_delete = 'Y'"))
        Service.Sql("DELETE FROM obreren_document")

        ' A profile file that can't be read whole is kept, and the delete is reported as failed.
        Dim broken = File.ReadAllText(ProfileFile).Replace("</Library>", "")
        ' Removing the closing Library tag leaves a file that no longer parses; the program must
        ' leave it unchanged and report the failure.
        File.WriteAllText(ProfileFile, broken)
        UI.Run(Sub() UI.Main.i_document_category.Text = "Finance")
        r = UI.Start(Sub() UI.Click(UI.Main.b_delete_profile_2))
        Assert.StartsWith("Delete", UI.Answer("Yes"))
        Assert.Equal("ERROR|Delete Profile Error", UI.Answer())
        UI.Wait(r)
        Assert.Equal(broken, File.ReadAllText(ProfileFile))
    End Sub

    <Fact>
    Public Sub Choosing_a_list_shows_its_type_views_and_content()
        UI.LoginBehindLicenceCheck()
        SharePointLogin(SiteUrl)
        Dim types As New List(Of String)
        For i = 0 To 3
            ' A copy per pass, so the lambda reads this pass's index.
            Dim index = i
            types.Add(UI.Run(Function()
                                 UI.Control(Of ListBox)("i_sp_list").SelectedIndex = index
                                 Return UI.Main.i_list_type.Text
                             End Function))
        Next
        ' The four lists give four different types, in the order the login loads them.
        Assert.Equal({"List", "Document Library", "Survey", "Discussion Board"}, types)
        ' The list's columns after its Attachments marker are offered as filters too.
        UI.Run(Sub() UI.Control(Of ListBox)("i_sp_list").SelectedIndex = 0)
        ' Sorted so the check does not rest on the order the filter names are added in.
        Assert.Equal({"Body", "Expires", "ID", "Title"}, UI.Run(Function() UI.Main.i_column_filter_name_1_select.Items.Cast(Of String).OrderBy(Function(n) n).ToArray()))
        UI.Run(Sub() UI.Control(Of ListBox)("i_sp_list").SelectedIndex = 1)
        ' The library's two views, read from the bound rows' DisplayName.
        Assert.Equal({"All Documents", "By Department"}, UI.Run(Function() UI.Main.i_view_name.Items.Cast(Of DataRowView).Select(Function(v) CStr(v("DisplayName"))).ToArray()))
        ' The grid's empty new-row line is skipped; the rest are the library's files by their
        ' ows_LinkFilename cell.
        Assert.Equal({"Budget.txt", "Handbook.txt"}, UI.Run(Function() UI.Control(Of DataGridView)("o_list_content").Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells("ows_LinkFilename").Value)).ToArray()))
    End Sub

    <Fact>
    Public Sub A_chosen_view_stays_and_view_only_shows_its_columns()
        UI.LoginBehindLicenceCheck()
        SharePointLogin(SiteUrl)
        UI.Run(Sub() UI.Control(Of ListBox)("i_sp_list").SelectedIndex = 1)
        ' Index 1 is "By Department", which stays chosen, as the check shows.
        UI.Run(Sub() UI.Main.i_view_name.SelectedIndex = 1)
        Assert.Equal("By Department", UI.Run(Function() UI.Main.i_view_name.Text))
        ' View-only limits the column list to the chosen view's columns, read from the second
        ' column of each item.
        UI.Run(Sub() UI.Control(Of RadioButton)("o_column_filter_view").Checked = True)
        ' The view's LinkFilename is the FileLeafRef column.
        Assert.Equal({"Department", "FileLeafRef"}, UI.Run(Function() UI.Main.i_column_names.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text).OrderBy(Function(n) n).ToArray()))
        ' Going back to all columns brings back Title, which the view does not hold.
        UI.Run(Sub() UI.Control(Of RadioButton)("o_column_filter_all").Checked = True)
        Assert.Contains("Title", UI.Run(Function() UI.Main.i_column_names.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text).ToArray()))
    End Sub

    Private Shared Function SaveRefused(ByVal category As String, ByVal list As Integer, ParamArray ByVal columns() As String) As String
        ' EnterProfile picks the library first; the list is then replaced by the given index and
        ' the category typed again before saving.
        EnterProfile(category, columns)
        UI.Run(Sub() UI.Control(Of ListBox)("i_sp_list").SelectedIndex = list)
        UI.Run(Sub() UI.Main.i_document_category.Text = category)
        Dim r = UI.Start(Sub() UI.Click(UI.Main.b_save_profile_2))
        Dim message = UI.Answer()
        UI.Wait(r)
        ' Returns the message title, the text before the first "|": "Invalid List Type|..." gives
        ' "Invalid List Type", and a message with no "|" would make Substring throw.
        Return message.Substring(0, message.IndexOf("|"c))
    End Function

    <Fact>
    Public Sub Save_profile_refuses_lists_bad_names_blank_columns_and_views_past_the_limit()
        File.Delete(ProfileFile)
        UI.LoginBehindLicenceCheck()
        SharePointLogin(SiteUrl)
        ' Index 0 is the plain list, type "List", which a profile can't use.
        Assert.Equal("Invalid List Type", SaveRefused("News", 0, "Title"))
        ' The hyphen makes the name invalid; "Finance" itself passes below.
        Assert.Equal("Invalid Profile Name", SaveRefused("Fin-ance", 1, "Title"))
        Assert.Equal("Missing Profile Values", SaveRefused("Finance", 1))
        ' With one live view already on record and a limit of one, a new profile would pass the
        ' limit; the Finally puts the limit back to 10 and removes the view.
        Service.Sql("INSERT INTO mdp_view (site_id, view_name, state) VALUES ('100200300', 'Legal', 'Live')")
        Service.Sql("UPDATE mdp_account SET max_view_count = 1")
        Try
            Assert.Equal("Maximum View Count Reached", SaveRefused("Finance", 1, "Title"))
        Finally
            Service.Sql("DELETE FROM mdp_view")
            Service.Sql("UPDATE mdp_account SET max_view_count = 10")
        End Try
        ' None of the refused saves wrote the profile file.
        Assert.False(File.Exists(ProfileFile))

        ' Stored profiles that can't be read whole are kept and the save is reported as failed.
        File.WriteAllText(ProfileFile, "<Library><Profile><Site>x</Site>")
        ' The file written just above stops after its Site element, so it can't be parsed.
        EnterProfile("Finance", "Title")
        Dim r = UI.Start(Sub() UI.Click(UI.Main.b_save_profile_2))
        Assert.Equal("ERROR|Save Profile Error", UI.Answer())
        UI.Wait(r)
        ' The unreadable file is left exactly as written.
        Assert.Equal("<Library><Profile><Site>x</Site>", File.ReadAllText(ProfileFile))
        File.Delete(ProfileFile)
    End Sub

    <Fact>
    Public Sub SharePoint_login_to_a_wrong_or_malformed_address_gives_the_messages()
        UI.LoginBehindLicenceCheck()
        ' Each pair is an address and the title expected back: another site path under the same
        ' service fails its credentials, and text that is not a URL fails as one.
        For Each test In {({Service.Prefix & "sites/other", "Invalid Site Credentials"}), ({"not a url", "Invalid URL"})}
            Dim r = UI.Start(Sub() UI.Click(UI.Main.b_sharepoint_login_2))
            Dim dialog = UI.Dialog(Of frmSPLogin)()
            UI.Run(Sub()
                       dialog.i_sp_site_url.Text = test(0)
                       UI.Click(dialog.b_sharepoint_login_2)
                   End Sub)
            Assert.StartsWith(test(1) & "|", UI.Answer())
            UI.Wait(r)
        Next
        ' Failed logins never show the delete tab.
        Assert.DoesNotContain("o_tabs_delete", UI.TabNames())
    End Sub

    <Fact>
    Public Sub The_login_dialog_offers_saved_sites_and_keeps_connections_that_profiles_use()
        File.Delete(ProfileFile)
        UI.LoginBehindLicenceCheck()
        SharePointLogin(SiteUrl)
        EnterProfile("Finance", "Title")
        ' Saving a profile puts this connection in use, which the delete below must respect.
        SaveProfile()

        Dim r = UI.Start(Sub() UI.Click(UI.Main.b_sharepoint_login_2))
        Dim dialog = UI.Dialog(Of frmSPLogin)()
        ' The dialog offers the saved site as its only entry.
        Assert.Equal({SiteUrl}, UI.Run(Function() dialog.i_sp_site_url.Items.Cast(Of String).ToArray()))
        ' The delete click is started while the dialog stays open, since it raises its own message
        ' box.
        Dim d = UI.Start(Sub()
                             dialog.i_sp_site_url.SelectedIndex = 0
                             UI.Click(dialog.b_delete_connection)
                         End Sub)
        Assert.StartsWith("Connection Has Profiles|", UI.Answer())
        UI.Wait(d)
        d = UI.Start(Sub()
                         ' An address no profile uses only asks for confirmation; answering No
                         ' keeps it.
                         dialog.i_sp_site_url.Text = "http://elsewhere.example/sites/x"
                         UI.Click(dialog.b_delete_connection)
                     End Sub)
        Assert.Equal("Delete Connection|Are you sure you want to delete this connection?", UI.Answer("No"))
        UI.Wait(d)
        ' Closing the dialog ends the outer Start so Wait can return.
        UI.Run(Sub() dialog.Close())
        UI.Wait(r)
    End Sub

    <Fact>
    Public Sub Delete_tab_lists_the_uploaded_files_shows_details_and_deletes_a_document()
        File.Delete(ProfileFile)
        Dim spc = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "spc-profile")).FullName
        Dim uploads = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "spc-uploads")).FullName
        ' The SPC program's config enables category approval for Finance with an e-mail address,
        ' which the delete tab reads into the approval grid.
        File.WriteAllText(Path.Combine(spc, "MDPSPCconfig.xml"), "<Configuration><Account><Site_ID>100200300</Site_ID><Enable_Category_Approval>Yes</Enable_Category_Approval><Approval Category=""Finance"" Required=""Yes"" Email_Address=""boss@example.com"" Pending_Review=""No"" /></Account></Configuration>")
        Dim who = "'" & Environment.MachineName & "', '" & Environment.UserName & "'"
        Service.Sql("DELETE FROM obreren_client_folder")
        ' The same computer and user own both rows: the SPC profile folder holding that config and
        ' the uploads folder.
        Service.Sql("INSERT INTO obreren_client_folder (site_id, computer_id, security_id, folder, folder_type, client_application) VALUES ('100200300', " & who & ", '" & spc & "', 'PROFILE', 'SPC'), ('100200300', " & who & ", '" & uploads & "', 'DOCUMENT', 'SPC')")
        Service.Sql("DELETE FROM obreren_document")
        Service.Sql("INSERT INTO obreren_document (site_id, category_name, file_name) VALUES ('100200300', 'Finance', 'Budget_1.txt')")
        UI.LoginBehindLicenceCheck()
        SharePointLogin(SiteUrl)
        EnterProfile("Finance", "Title")
        SaveProfile()
        ' The history file name joins site id, the site's host and port and the list title, e.g.
        ' "h:81" and "Shared Documents" give MDPSPC_100200300_h:81_Shared Documents_history.xml.
        Dim history = Path.Combine(UI.Folder, "MDPSPC_100200300_" & New Uri(SiteUrl).Authority & "_Shared Documents_history.xml")
        ' Logged in again after saving; the history is then written with two files, each with an
        ' original and a program name.
        SharePointLogin(SiteUrl)
        File.WriteAllText(history, "<History><File Original_Name=""Budget.txt"" MDP_Name=""Budget_1.txt"" Category=""Finance"" Size=""1234"" Date=""2026-01-05"" Owner=""Ada"" Source=""Shared Documents"" /><File Original_Name=""Handbook.txt"" MDP_Name=""Handbook_2.txt"" Category=""HR"" Size=""10"" Date=""2026-02-11"" Owner=""Ada"" Source=""Shared Documents"" /></History>")

        UI.Run(Sub()
                   UI.Main.o_tabs.SelectedTab = UI.Main.o_tabs_delete
                   ' After choosing the tab, its OnClick is raised by name, as a user's click on
                   ' the tab would.
                   UI.Raise(UI.Main.o_tabs, "OnClick")
               End Sub)
        Assert.Equal("boss@example.com", UI.Run(Function() CStr(UI.Main.i_category_approval_list.Rows(0).Cells(2).Value)))
        UI.Run(Sub() UI.Main.i_uploaded_category.SelectedItem = "Finance")
        ' Both history entries are listed, the HR one included, by their program names.
        Assert.Equal({"Budget_1.txt", "Handbook_2.txt"}, UI.Run(Function() UI.Main.i_uploaded_file_list.Items.Cast(Of String).ToArray()))
        UI.Run(Sub() UI.Main.i_uploaded_file_list.SelectedItem = "Budget_1.txt")
        ' The size of 1234 is shown with a group separator, as "1,234 Bytes".
        Assert.Equal({"Budget.txt", "1,234 Bytes", "Ada"}, UI.Run(Function() {UI.Main.l_original_file_name.Text, UI.Main.l_file_size.Text, UI.Main.l_owner.Text}))

        ' Started from a folder it can't write in, the program still rewrites the history.
        Environment.CurrentDirectory = "/proc"
        ' The Finally restores the working folder to the program folder so later relative paths
        ' still resolve there.
        Try
            Dim r = UI.Start(Sub() UI.Click(UI.Main.b_delete_document_2))
            ' The confirmation names the selected program file name and is answered Yes.
            Assert.StartsWith("Delete File From Web Site|Selected Document:  Budget_1.txt", UI.Answer("Yes"))
            UI.Wait(r)
        Finally
            Environment.CurrentDirectory = UI.Folder
        End Try
        Assert.Equal({"Handbook_2.txt"}, UI.Run(Function() UI.Main.i_uploaded_file_list.Items.Cast(Of String).ToArray()))
        ' The deleted entry is gone from both the list and the history file, and its document row
        ' is marked.
        Assert.Equal({"Handbook_2.txt"}, XDocument.Load(history).Descendants("File").Select(Function(f) f.Attribute("MDP_Name").Value).ToArray())
        Assert.Equal({"Budget_1.txt"}, Service.Sql("SELECT file_name FROM obreren_document WHERE ready_to_delete = 'Y'"))
        Service.Sql("DELETE FROM obreren_document")
    End Sub

    <Fact>
    Public Sub Reload_reads_the_categories_again()
        File.Delete(ProfileFile)
        UI.LoginBehindLicenceCheck()
        SharePointLogin(SiteUrl)
        EnterProfile("Finance", "Title")
        SaveProfile()
        ' The category is renamed in the file without the program knowing, so only a reload can
        ' show the new name.
        File.WriteAllText(ProfileFile, File.ReadAllText(ProfileFile).Replace("<Category>Finance</Category>", "<Category>Legal</Category>"))
        UI.Run(Sub() UI.Click(UI.Main.b_reload))
        ' Finance is gone from the list: the reload replaced the items rather than adding to them.
        Assert.Equal({"Legal"}, UI.Run(Function() UI.Main.i_document_category.Items.Cast(Of String).ToArray()))
    End Sub

    <Fact>
    Public Sub Download_saves_the_chosen_items_file()
        UI.LoginBehindLicenceCheck()
        SharePointLogin(SiteUrl)
        UI.Run(Sub() UI.Control(Of ListBox)("i_sp_list").SelectedIndex = 1)
        ' The program saves under c:\, a folder the run makes beside the program here.
        Directory.CreateDirectory(Path.Combine(UI.Folder, "c:"))
        ' Removing an earlier copy means the read below sees this download.
        File.Delete(Path.Combine(UI.Folder, "c:", "Handbook.txt"))
        ' Row 1 is Handbook.txt, the second file in the library.
        Download(1)
        Assert.Equal("The staff handbook.", File.ReadAllText(Path.Combine(UI.Folder, "c:", "Handbook.txt")))

        ' A file that can't be written (a folder has its name) is left out and the program goes on.
        Dim taken = Directory.CreateDirectory(Path.Combine(UI.Folder, "c:", "Budget.txt")).FullName
        ' Row 0 is Budget.txt, whose path is now a folder; the call only has to come back.
        Download(0)
        Directory.Delete(taken)

        ' Through a site that asks for the SharePoint login, a file larger than 100 KB comes down whole.
        Dim large = New String("x"c, 150000)
        ' The extra site asks for Basic authentication on every request, answered by
        ' ServeWithLogin on its own thread.
        Dim site As New HttpListener With {.AuthenticationSchemes = AuthenticationSchemes.Basic}
        ' A port 500 above the service's, e.g. 8080 becomes 8580, so the two never share one.
        Dim address = "http://127.0.0.1:" & (New Uri(Service.Prefix).Port + 500)
        ' HttpListener prefixes must end in "/".
        site.Prefixes.Add(address & "/")
        site.Start()
        ' A background thread, so a server still waiting does not keep the process alive.
        Dim server As New Threading.Thread(Sub() ServeWithLogin(site, "ada", large)) With {.IsBackground = True}
        server.Start()
        Try
            ' The custom login is what the extra site checks; the password is not compared.
            SharePointLogin(address, "ada", "pw1")
            UI.Run(Sub() UI.Control(Of ListBox)("i_sp_list").SelectedIndex = 1)
            Download(1)
        Finally
            ' Stopping the listener makes the waiting GetContext throw, which ends
            ' ServeWithLogin's loop.
            site.Stop()
        End Try
        ' All 150000 characters must arrive, well past 100 KB.
        Assert.Equal(large, File.ReadAllText(Path.Combine(UI.Folder, "c:", "Handbook.txt")))
    End Sub

    Private Shared Sub Download(ByVal row As Integer)
        UI.Run(Sub()
                   Dim grid = UI.Control(Of DataGridView)("o_list_content")
                   ' Clearing first leaves just the given row selected before the click.
                   grid.ClearSelection()
                   grid.Rows(row).Selected = True
                   UI.Click(UI.Main.b_download_file)
               End Sub)
    End Sub

    ''' <summary>
    ''' Answers as a SharePoint site that takes only the given user: its SOAP calls go on to the
    ''' stand-in, and every document is the given content.
    ''' </summary>
    Private Shared Sub ServeWithLogin(ByVal site As HttpListener, ByVal user As String, ByVal content As String)
        ' Serves one request per pass until the listener is stopped or disposed; those two
        ' exceptions end the loop quietly.
        Try
            Do
                Dim ctx = site.GetContext()
                Dim reply() As Byte = {}
                ' A request without credentials, or for another user, gets 401 with a Basic
                ' challenge so the client sends its login again; the reply stays empty.
                If ctx.User Is Nothing OrElse ctx.User.Identity.Name <> user Then
                    ctx.Response.StatusCode = 401
                    ctx.Response.AddHeader("WWW-Authenticate", "Basic realm=""site""")
                ElseIf ctx.Request.HttpMethod = "POST" Then
                    Using client As New WebClient()
                        client.Headers("Content-Type") = ctx.Request.ContentType
                        client.Headers("SOAPAction") = ctx.Request.Headers("SOAPAction")
                        reply = client.UploadData(Service.Prefix.TrimEnd("/"c) & ctx.Request.RawUrl, New BinaryReader(ctx.Request.InputStream).ReadBytes(CInt(ctx.Request.ContentLength64)))
                        ctx.Response.ContentType = client.ResponseHeaders("Content-Type")
                    End Using
                Else
                    ' Every other request, the file downloads among them, gets the given content
                    ' as UTF-8.
                    reply = Text.Encoding.UTF8.GetBytes(content)
                End If
                ctx.Response.OutputStream.Write(reply, 0, reply.Length)
                ' Closing the response sends it and frees the loop for the next GetContext.
                ctx.Response.Close()
            Loop
        Catch ex As HttpListenerException
        Catch ex As ObjectDisposedException
        End Try
    End Sub

    <Fact>
    Public Sub Saving_a_category_again_replaces_its_profile()
        File.Delete(ProfileFile)
        UI.LoginBehindLicenceCheck()
        SharePointLogin(SiteUrl)
        EnterProfile("Finance", "Title")
        SaveProfile()
        EnterProfile("Finance", "Department")
        ' Saving the same category again replaces its profile rather than adding one, so the
        ' single profile holds only Department.
        SaveProfile()
        Dim profile = XDocument.Load(ProfileFile).Descendants("Profile").Single()
        Assert.Equal({"Department"}, profile.Elements("Column").Select(Function(c) c.Attribute("StaticName").Value).ToArray())
    End Sub

    <Fact>
    Public Sub FormatToAllXML_leaves_out_the_system_fields()
        Dim fields = New Xml.XmlDocument()
        ' Three fields: a text Title, the computed LinkFilename and the ContentTypeId field; only
        ' Title must come out.
        fields.LoadXml("<Fields><Field Name=""Title"" StaticName=""Title"" DisplayName=""Title"" Type=""Text"" /><Field Name=""LinkFilename"" StaticName=""LinkFilename"" DisplayName=""Name"" Type=""Computed"" /><Field Name=""ContentTypeId"" StaticName=""ContentTypeId"" DisplayName=""Content Type ID"" Type=""ContentTypeId"" /></Fields>")
        Dim result = XElement.Parse(frmMainPage.FormatToAllXML(fields.DocumentElement))
        Assert.Equal({"Title"}, result.Elements().Select(Function(f) f.Attribute("StaticName").Value).ToArray())

        ' A display name with markup characters comes back as it is.
        fields.DocumentElement.FirstChild.Attributes("DisplayName").Value = "R&D <""Budget"">"
        ' The first child is Title; parsing the result back shows the markup characters were
        ' escaped and return unchanged.
        result = XElement.Parse(frmMainPage.FormatToAllXML(fields.DocumentElement))
        Assert.Equal("R&D <""Budget"">", result.Elements().Single().Attribute("DisplayName").Value)
    End Sub

    <Fact>
    Public Sub SharePoint_login_loads_the_visible_lists_and_shows_the_tabs()
        UI.LoginBehindLicenceCheck()
        SharePointLogin(SiteUrl)
        ' The four visible lists, in load order.
        Assert.Equal({"Announcements", "Shared Documents", "Staff Survey", "Team Discussion"}, ListTitles())
        ' A successful SharePoint login shows five tabs, in this order.
        Assert.Equal({"o_tabs_profiles", "o_tabs_delete", "o_tabs_setup", "o_tabs_web_site", "o_tabs_login"}, UI.TabNames())

        ' With the current account chosen in the dialog, the main page uses it too.
        Dim r = UI.Start(Sub() UI.Click(UI.Main.b_sharepoint_login_2))
        Dim dialog = UI.Dialog(Of frmSPLogin)()
        UI.Run(Sub()
                   dialog.i_sp_site_url.Text = SiteUrl
                   ' The current-account choice this time, with no login or password typed.
                   DialogControl(Of RadioButton)(dialog, "o_current_credentials").Checked = True
                   UI.Click(dialog.b_sharepoint_login_2)
               End Sub)
        UI.Wait(r)
        ' The main page's own radio button follows the dialog's choice, and the same lists load.
        Assert.True(UI.Run(Function() UI.Main.o_current_credentials.Checked))
        Assert.Equal({"Announcements", "Shared Documents", "Staff Survey", "Team Discussion"}, ListTitles())
    End Sub
End Class
