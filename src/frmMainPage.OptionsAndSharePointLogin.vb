' Handles the login tab, the setup options and the SharePoint connection on the main form. Picking
' a site id hides every editing tab and loads that site's stored account details. The login button
' opens frmSPLogin. When that dialog is confirmed, sp_login connects to the site's Lists web
' service, binds the visible lists, loads categories and restores the tabs, and
' read_sp_configuration then runs. Setup edits all go through one handler that marks the setup
' unsaved. Box validation hands the form's values to BoxSync through shared fields and reads its
' results back the same way.
Option Explicit On

Imports SPCollectorAdmin.SPWSLists.Lists
Imports System.Runtime.InteropServices
Imports System.Collections.Generic
Imports System.Xml

Partial Public Class frmMainPage
    Inherits System.Windows.Forms.Form

    Private Sub i_site_id_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles i_site_id.SelectedIndexChanged
        Dim _temp As String = ""
        Dim _temp_name_temp As String = ""
        Dim _temp_AAID_temp As String = ""
        Dim _temp_account_password_temp As String = ""
        ' Every tab but the login tab (which holds this box) is removed, so another site's profiles
        ' can't be edited until its SharePoint login succeeds. sp_login restores the other tabs.
        o_tabs.TabPages.Remove(profiles_tab)
        o_tabs.TabPages.Remove(delete_tab)
        o_tabs.TabPages.Remove(setup_tab)
        o_tabs.TabPages.Remove(web_site_tab)
        l_account_info.Visible = False
        l_name.Visible = False
        i_name.Visible = False
        l_site_name.Text = ""
        b_deactivate_2.Visible = False
        b_deactivate_2_disabled.Visible = True
        ' Unchecking raises i_use_my_box_account_CheckedChanged only if the box was checked. That
        ' handler disables the Box controls and marks the setup as changed.
        i_use_my_box_account.Checked = False
        _temp = i_site_id.Text
        ' The three empty strings are filled by this lookup for the chosen site. The fields are
        ' filled only when both the ID and the password come back non-empty.
        generic_functions.get_user_id_and_password(_temp, _temp_name_temp, _temp_AAID_temp, _temp_account_password_temp)
        If _temp_AAID_temp <> "" And _temp_account_password_temp <> "" Then
            l_site_name.Text = _temp_name_temp
            i_account_id.Text = _temp_AAID_temp
            i_account_password.Text = _temp_account_password_temp
        Else
            ' On this path i_account_id and i_account_password keep whatever they held before, and
            ' l_site_name stays blank.
            MsgBox("No account information found for the specified site id.", MsgBoxStyle.OkOnly, "No Account Information")
        End If

    End Sub

    ''' <summary>
    ''' Any change to the profile folder or the Box.com settings marks the setup as unsaved and shows the "changed" image.
    ''' </summary>
    Private Sub i_profile_folder_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles i_profile_folder.TextChanged, o_box_login.TextChanged, o_box_password.TextChanged, o_box_api_key.TextChanged, o_box_authorization_ticket.TextChanged
        ' o_setup_has_changed is a check box used as an unsaved flag. The two update images are
        ' swapped so only the "changed" one shows.
        o_setup_has_changed.Checked = True
        b_save_setup.BackColor = generic_functions.button_background_updated
        b_setup_update_changed.Visible = True
        b_setup_update_normal.Visible = False
    End Sub

    ''' <summary>
    ''' The Box.com settings and their validation are usable only while the Box.com account is
    ''' chosen; the choice is part of the setup.
    ''' </summary>
    Private Sub i_use_my_box_account_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles i_use_my_box_account.CheckedChanged
        For Each box_control As Control In {l_box_api_key, o_box_api_key, l_box_login, o_box_login, l_box_password, o_box_password, b_box_account_validation, l_box_validation, l_box_validation_status}
            ' Each label, field and button tied to the Box account follows the check box, so none
            ' can be edited unless the account is chosen.
            box_control.Enabled = i_use_my_box_account.Checked
        Next
        ' Called directly so that toggling the choice counts as an unsaved setup change, like
        ' editing one of the text fields.
        i_profile_folder_TextChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Validates the Box.com account with the entered settings and shows what comes back: the
    ''' ticket, the disk space, the MyDocPublisher folder and its files.
    ''' </summary>
    Private Sub b_box_account_validation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles b_box_account_validation.Click
        ' The form values go into shared fields that BoxSync's Main reads, because it takes no
        ' arguments.
        box_api_key = o_box_api_key.Text
        box_login = o_box_login.Text
        box_password = o_box_password.Text
        box_authorization_ticket = o_box_authorization_ticket.Text
        ' The folder id and the invalid flag are reset first, so values from an earlier run can't
        ' pass for this one.
        box_mydocpublisher_folder_id = ""
        box_account_invalid_sw = 0
        o_box_account_files.Items.Clear()
        ' Runs synchronously. The results come back only through the shared flags and the output
        ' fields checked below.
        BoxSync.GetFolderStructureApp.Program.Main()
        ' Success needs all three flags at zero: no error, a valid account, and no authentication
        ' still in progress.
        If box_error_sw = 0 And box_account_invalid_sw = 0 And box_finished_authentication_in_progress = 0 Then
            ' Writing the ticket raises the shared TextChanged handler, so a new ticket marks the
            ' setup as unsaved.
            o_box_authorization_ticket.Text = box_authorization_ticket
            o_box_account_disk_available.Text = box_account_disk_available
            o_box_account_disk_used.Text = box_account_disk_used
            o_box_mydocpublisher_folder_id.Text = box_mydocpublisher_folder_id
            l_box_validation_status.Text = "Validation Successful"
        Else
            o_box_authorization_ticket.Text = ""
            l_box_validation_status.Text = "Validation Failed"
        End If
    End Sub

    Private Sub o_custom_credentials_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles o_custom_credentials.CheckedChanged
        ' The custom user, password and domain fields can be used only while custom credentials
        ' are chosen.
        If o_custom_credentials.Checked = True Then
            p_custom_credentials.Enabled = True
        Else
            p_custom_credentials.Enabled = False
        End If
    End Sub

    Private Sub o_current_credentials_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles o_current_credentials.CheckedChanged
        ' Mirrors o_custom_credentials_CheckedChanged, so either option's event alone leaves the
        ' panel in the right state.
        If o_current_credentials.Checked = True Then
            p_custom_credentials.Enabled = False
        Else
            p_custom_credentials.Enabled = True

        End If
    End Sub

    Private Sub o_filter_select_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles o_filter_select.CheckedChanged
        ' Exactly one of the two filter panels is shown. The two handlers set the same states from
        ' opposite sides.
        If o_filter_select.Checked = True Then
            p_filter_select.Visible = True
            p_filter_delete.Visible = False

        Else
            p_filter_select.Visible = False
            p_filter_delete.Visible = True

        End If
    End Sub

    Private Sub o_filter_delete_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles o_filter_delete.CheckedChanged
        If o_filter_delete.Checked = True Then
            p_filter_select.Visible = False
            p_filter_delete.Visible = True

        Else
            p_filter_select.Visible = True
            p_filter_delete.Visible = False

        End If
    End Sub


    Private Sub o_column_filter_view_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles o_column_filter_view.CheckedChanged
        ' Either column-filter option rebuilds the column check list the same way.
        reload_column_check()
    End Sub

    Private Sub o_column_filter_all_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles o_column_filter_all.CheckedChanged
        reload_column_check()
    End Sub

    Sub sp_login()
        ' The outer Try catches failures while building the service client, such as a malformed
        ' URL. The inner Try catches failures of the web-service call itself.
        Try
            i_column_names.Items.Clear()
            i_column_names_2.Items.Clear()
            WSlists = New SPWSLists.Lists()
            WSlists.Url = String.Format("{0}/_vti_bin/Lists.asmx", CleanUrl(i_sp_site_url.Text))
            If (o_custom_credentials.Checked = True) Then
                WSlists.Credentials = New Net.NetworkCredential(i_sp_login.Text.Trim, i_sp_password.Text.Trim, i_sp_domain.Text.Trim)
            Else
                ' DefaultCredentials sends the security context of the Windows user running the
                ' program.
                WSlists.Credentials = Net.CredentialCache.DefaultCredentials
            End If
            Try

                Dim NTitleColumn As DataColumn
                ' The list collection comes back as XML. Read into a DataSet, it gives a "List"
                ' table with a row per list.
                Dim MyLists As XmlNode = WSlists.GetListCollection
                DsLists = New DataSet
                Dim DSReader As XmlReader
                DSReader = New XmlNodeReader(MyLists)
                DsLists.ReadXml(DSReader)
                Dim dTM As DataTable
                dTM = DsLists.Tables("List")
                NTitleColumn = New DataColumn("TitleRender", Type.GetType("System.String"))
                ' For example, a list titled "Archive" with Hidden set to True is shown as
                ' "Archive (Hidden)".
                NTitleColumn.Expression = "IIF(Hidden='False', Title, Title + ' (Hidden)') "
                dTM.Columns.Add(NTitleColumn)
                Dim dvM As DataView
                dvM = New DataView(dTM)
                dvM.Sort = "Hidden asc, Title asc"
                ' Only non-hidden lists other than "Pages" are offered. They are sorted by title
                ' within the Hidden grouping.
                dvM.RowFilter = "Hidden='False' and Title <>'Pages'"
                i_sp_list.DisplayMember = "TitleRender"
                i_sp_list.DataSource = dvM
                dvM = Nothing
                DsLists = Nothing
                load_category_list()
                p_main.Enabled = True
                p_buttons.Enabled = True
                ' Every page is removed and then re-added in a fixed order. Each page therefore
                ' appears once, the pages hidden by a site change come back, and the login tab
                ' ends up last.
                o_tabs.TabPages.Remove(profiles_tab)
                o_tabs.TabPages.Remove(delete_tab)
                o_tabs.TabPages.Remove(setup_tab)
                o_tabs.TabPages.Remove(web_site_tab)
                o_tabs.TabPages.Remove(login_tab)
                o_tabs.TabPages.Add(profiles_tab)
                o_tabs.TabPages.Add(delete_tab)
                o_tabs.TabPages.Add(setup_tab)
                o_tabs.TabPages.Add(web_site_tab)
                o_tabs.TabPages.Add(login_tab)
            Catch ex As Exception
                ' Error(7) in the log marks a failed web-service call. Error(8) marks a failure
                ' before the call.
                generic_functions.obreren_log(generic_functions.product_id & ", SP Login", "Error(7):  " & ex.ToString)
                MsgBox("The access credentials for this site are invalid" & ControlChars.CrLf & ControlChars.CrLf & " OR " & ControlChars.CrLf & ControlChars.CrLf & "This site is unavailable at this time.", MsgBoxStyle.OkOnly, "Invalid Site Credentials")
                p_main.Enabled = False
                p_buttons.Enabled = False
                ' Clearing the URL makes b_sharepoint_login_2_Click skip read_sp_configuration
                ' after a failed login.
                i_sp_site_url.Text = ""
                clear_profile()
            End Try
        Catch ex As Exception
            generic_functions.obreren_log(generic_functions.product_id & ", SP Login", "Error(8):  " & ex.ToString)
            MsgBox("Check the SharePoint URL as it appears to be in the wrong format.", MsgBoxStyle.OkOnly, "Invalid URL")
            p_main.Enabled = False
            p_buttons.Enabled = False
            i_sp_site_url.Text = ""
        End Try
    End Sub



    Private Sub b_save_profile_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_save_profile_2.Click
        If i_list_type.Text = "Document Library" Then
            Dim _invalid_name As Integer = 0
            ' Only spaces, digits 0-9 and letters A-Z and a-z pass. For example, "Q3 Reports" is
            ' accepted, but "Q3-Reports" is rejected because "-" has code 45. Codes above 122 are
            ' rejected as well.
            For i As Integer = 1 To Len(i_document_category.Text)
                If Asc(Mid(i_document_category.Text, i, 1)) > 0 And Asc(Mid(i_document_category.Text, i, 1)) < 48 And Asc(Mid(i_document_category.Text, i, 1)) <> 32 Then
                    _invalid_name = -1
                    Exit For
                ElseIf Asc(Mid(i_document_category.Text, i, 1)) > 57 And Asc(Mid(i_document_category.Text, i, 1)) < 65 Then
                    _invalid_name = -1
                    Exit For
                ElseIf Asc(Mid(i_document_category.Text, i, 1)) > 90 And Asc(Mid(i_document_category.Text, i, 1)) < 97 Then
                    _invalid_name = -1
                    Exit For
                ElseIf Asc(Mid(i_document_category.Text, i, 1)) > 122 Then
                    _invalid_name = -1
                    Exit For
                End If
            Next

            If _invalid_name = 0 Then
                Dim _category_found As Integer = 0
                ' The category counts as new only if its text matches none of the existing items.
                For k As Integer = 0 To i_document_category.Items.Count - 1
                    If i_document_category.Items(k) = i_document_category.Text Then
                        _category_found = -1
                        Exit For
                    End If
                Next
                Dim _can_save As Integer = -1
                If _category_found = 0 Then
                    ' The view limit is checked only for a new, non-empty category. A refused name
                    ' is cleared so it can't be saved by a later click.
                    If check_max_view_count() = False And i_document_category.Text <> "" Then
                        _can_save = 0
                        i_document_category.Text = ""
                        MsgBox("The maximum number of web site views has been reached.  One view has to be deleted by logging into the web site before a new view can be created." & vbCrLf & vbCrLf & "Views are automatically created using the category name when the first document in a category is uploaded to the web site", MsgBoxStyle.Exclamation, "Maximum View Count Reached")
                    End If
                End If
                If _can_save = -1 Then
                    b_save_profile.BackColor = generic_functions.button_background_updated
                    save_profile()

                    Dim _approval_found As Integer = 0
                    For j As Integer = 0 To i_category_approval_list.RowCount - 1
                        ' Column 1 of the approval grid holds the category name. A category
                        ' already in the grid keeps its existing approval settings.
                        If i_category_approval_list.Rows(j).Cells(1).Value = i_document_category.Text Then
                            _approval_found = -1
                            Exit For
                        End If
                    Next
                    Dim _approval_required As String = ""
                    If _approval_found = 0 Then
                        ' Approval is marked as required only when an approval e-mail address has
                        ' been entered.
                        If i_approval_email_address.Text = "" Then
                            _approval_required = "No"
                        Else
                            _approval_required = "Yes"
                        End If
                        add_category_to_list(_approval_required, i_document_category.Text, i_approval_email_address.Text, "Yes")
                    End If
                End If
                b_save_profile.BackColor = generic_functions.button_background_normal
            Else
                MsgBox("The profile name can only contain numbers and letters.  Special characters are invalid.", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal, "Invalid Profile Name")
            End If
        Else
            MsgBox("Profiles can only be saved using a 'Document Library'.  Please select a library for this profile.", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal, "Invalid List Type")
        End If

    End Sub

    Private Sub b_sharepoint_login_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_sharepoint_login_2.Click
        Application.DoEvents()
        Cursor = Cursors.WaitCursor
        b_sharepoint_login.BackColor = generic_functions.button_background_updated
        ' The flag is cleared before the dialog opens, so only a confirmation during this dialog
        ' leads to a login.
        o_sp_login_sw.Checked = False
        frmSPLogin.ShowDialog()
        If o_sp_login_sw.Checked = True Then
            If i_sp_site_url.Text <> "" Then
                Application.DoEvents()
                sp_login()
            End If

            Application.DoEvents()

            ' The URL is checked again because sp_login clears it on failure. The configuration is
            ' therefore read only after a successful login.
            If i_sp_site_url.Text <> "" Then
                read_sp_configuration()
            End If
        End If
        b_sharepoint_login.BackColor = generic_functions.button_background_normal

        Cursor = Cursors.Default
    End Sub

End Class
