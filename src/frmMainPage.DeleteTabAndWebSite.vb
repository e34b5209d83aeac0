Option Strict Off
Option Explicit On

Imports System.Net.Mail
Imports System.IO
Imports System.Xml
Imports System.Security.Cryptography


Partial Public Class frmMainPage
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the detail labels for the entry selected in i_uploaded_file_list. It scans the profile
    ''' folder for that entry's history XML and stores the matching file's path in l_history_file.
    ''' delete_file_and_history then passes that path to delete_file_history. If nothing matches,
    ''' the labels and l_history_file keep whatever text they held before.
    ''' </summary>
    Private Sub load_history_detail()
        Try
            'The site address is taken from i_sp_site_url.Text rather than from the stored proxy url,
            '   as that would be a problem for multiple administrators
            Dim sp_online_web_site As String = LCase(Me.i_sp_site_url.Text)
            sp_online_web_site = sp_online_web_site.Replace("https://", "")
            sp_online_web_site = sp_online_web_site.Replace("http://", "")
            Dim pos As Integer = 0
            Dim O_SearchPattern As String
            Dim O_StrPosition As Integer
            Dim attribute_name As String
            Dim old_original_file_name As String = ""
            Dim old_mdp_file_name As String = ""
            Dim old_category As String = ""
            Dim old_size As String = ""
            Dim old_date As String = ""
            Dim old_owner As String = ""
            Dim old_source As String = ""
            Dim temp_value As String
            Dim history_site As String

            ' Directory.GetFiles throws when the profile folder text is empty or the folder does
            ' not exist. The outer Catch then logs Error(14) and the labels stay unchanged.
            For Each site_file As String In Directory.GetFiles(Me.i_profile_folder.Text)

                history_site = LCase(site_file)
                ' A file qualifies when its lowercased full path contains "mdpspc_<site id>_<site
                ' address>_<list name>" anywhere, and also contains "_history.xml". The pattern is
                ' lowercased at the InStr call, so letter case in the site id or list name does
                ' not matter.
                O_SearchPattern = "MDPSPC_" & i_site_id.Text & "_" & sp_online_web_site & "_" & l_list_actual_name.Text
                ' InStr is 1-based and returns 0 when the text is absent, so any value above zero
                ' means the pattern occurs somewhere in the path.
                O_StrPosition = InStr(history_site, LCase(O_SearchPattern))

                If O_StrPosition > 0 Then
                    O_SearchPattern = "_history.xml"
                    O_StrPosition = InStr(LCase(site_file), O_SearchPattern)

                    If O_StrPosition > 0 Then
                        'If the mdp history file is related to the selected sp site, load the file
                        Dim mdp_history_xml As New XmlDocument()
                        mdp_history_xml.Load(site_file)
                        Dim itemList As XmlNodeList = mdp_history_xml.GetElementsByTagName("History")
                        Dim node_item As XmlNode
                        For Each node_item In itemList
                            ' The old_ variables are not cleared between File elements. A File
                            ' element that lacks an attribute therefore keeps the value read from
                            ' the element before it.
                            For i = 0 To node_item.ChildNodes.Count - 1
                                temp_value = node_item.ChildNodes.Item(i).Name
                                ' Only children named "File" are read; any other child element
                                ' under History is ignored here.
                                If temp_value = "File" Then
                                    For j = 0 To node_item.ChildNodes.Item(i).Attributes.Count - 1
                                        attribute_name = node_item.ChildNodes.Item(i).Attributes.Item(j).Name
                                        temp_value = node_item.ChildNodes.Item(i).Attributes.Item(j).Value
                                        If attribute_name = "Original_Name" Then old_original_file_name = temp_value
                                        If attribute_name = "MDP_Name" Then old_mdp_file_name = temp_value
                                        If attribute_name = "Category" Then old_category = temp_value
                                        If attribute_name = "Size" Then old_size = temp_value
                                        If attribute_name = "Date" Then old_date = temp_value
                                        If attribute_name = "Owner" Then old_owner = temp_value
                                        If attribute_name = "Source" Then old_source = temp_value
                                    Next
                                    ' An entry matches only when both its Category equals the
                                    ' selected category and its MDP_Name equals the selected list
                                    ' text. The first such entry found wins.
                                    If old_category = Me.i_uploaded_category.Text Then
                                        If old_mdp_file_name = Me.i_uploaded_file_list.Text Then
                                            l_original_file_name.Text = old_original_file_name
                                            Try
                                                ' FormatNumber with zero decimals adds the current
                                                ' culture's digit grouping, so a stored Size of
                                                ' "1234567" shows as "1,234,567 Bytes". A
                                                ' non-numeric Size throws, is logged as Error(13)
                                                ' and shows "0 Bytes" instead.
                                                l_file_size.Text = FormatNumber(old_size, 0) & " Bytes"
                                            Catch ex As Exception
                                                obreren_log(product_id & ", Load History Detail", "Error(13):  " & ex.ToString)
                                                l_file_size.Text = "0 Bytes"
                                            End Try
                                            l_date_time_stamp.Text = old_date
                                            l_owner.Text = old_owner
                                            l_original_source.Text = old_source
                                            l_history_file.Text = site_file
                                            ' pos = -1 acts as the found flag. The Exit For below
                                            ' leaves only the child loop, so the checks after each
                                            ' outer loop repeat it to leave the History loop and
                                            ' then the file loop.
                                            pos = -1
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next
                            If pos = -1 Then Exit For
                        Next
                        If pos = -1 Then Exit For
                    End If
                End If
            Next

        Catch ex As Exception
            obreren_log(product_id & ", Load History Detail", "Error(14):  " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites the history XML at FSA_history_xml without the entries whose MDP_Name equals the
    ''' file-name part of ofname. A new document is written to a fixed temp file, copied over the
    ''' original only if reading succeeded, and then the temp file is deleted.
    ''' </summary>
    Private Sub delete_file_history(ByVal ofname, ByVal FSA_history_xml)
        Dim attribute_name As String = ""
        Dim temp_value As String = ""
        Dim original_xml_name As String = ""
        Dim mdp_xml_name As String
        Dim category_xml As String
        Dim size_xml As String
        Dim date_xml As String
        Dim owner_xml As String
        Dim source_xml As String

        ' The temp file name is fixed, so each call overwrites the previous temp file, and the
        ' Kill at the end removes it again.
        Dim new_history_xml As String = Path.Combine(Path.GetTempPath(), "newhistory.xml")
        ' Passing Nothing as the encoding makes XmlTextWriter write UTF-8 with no encoding
        ' attribute in the declaration.
        Dim writer As XmlTextWriter = New XmlTextWriter(new_history_xml, Nothing)
        'Set the Indentation, The Formatting property specifies to indent the nodes based on the indentation property.
        writer.Indentation = 2
        writer.Formatting = Formatting.Indented
        writer.WriteStartDocument()
        writer.WriteStartElement("History")
        ' doWrite stays -1 unless loading or reading the history fails. On failure the writer is
        ' still closed below, so the temp file is released, but the original file is left
        ' untouched.
        Dim doWrite As Integer = -1

        Try
            Dim mdp_history_xml As New XmlDocument()
            ' An empty or unreadable path, for example an empty l_history_file, throws here; the
            ' Catch then logs Error(15) and skips the copy.
            mdp_history_xml.Load(FSA_history_xml)
            Dim itemList As XmlNodeList = mdp_history_xml.GetElementsByTagName("History")
            Dim node_item As XmlNode

            For Each node_item In itemList
                If node_item.NodeType = XmlNodeType.XmlDeclaration Then
                Else
                    'Add each XML file related to the site topic
                    For i = 0 To node_item.ChildNodes.Count - 1
                        'Reset the variables as they will be populated in the loop (if they still exist on the XML)
                        original_xml_name = ""
                        mdp_xml_name = ""
                        category_xml = ""
                        size_xml = ""
                        date_xml = ""
                        owner_xml = ""
                        source_xml = ""

                        For j = 0 To node_item.ChildNodes.Item(i).Attributes.Count - 1
                            attribute_name = node_item.ChildNodes.Item(i).Attributes.Item(j).Name
                            temp_value = node_item.ChildNodes.Item(i).Attributes.Item(j).Value

                            If attribute_name = "Original_Name" Then original_xml_name = temp_value
                            If attribute_name = "MDP_Name" Then mdp_xml_name = temp_value
                            If attribute_name = "Category" Then category_xml = temp_value
                            If attribute_name = "Size" Then size_xml = temp_value
                            If attribute_name = "Date" Then date_xml = temp_value
                            If attribute_name = "Owner" Then owner_xml = temp_value
                            If attribute_name = "Source" Then source_xml = temp_value

                        Next
                        ' Only the file-name part of ofname is compared, so a full path or a bare
                        ' name both work. Every entry with that MDP_Name is dropped, and if none
                        ' matches, the same entries are written back.
                        If System.IO.Path.GetFileName(ofname) = mdp_xml_name Then
                            'Do nothing as we shouldn't write the deleted (old) file
                        Else
                            'Write the current (existing) file
                            writer.WriteStartElement("File")
                            writer.WriteAttributeString("Original_Name", original_xml_name)
                            writer.WriteAttributeString("MDP_Name", mdp_xml_name)
                            writer.WriteAttributeString("Category", category_xml)
                            writer.WriteAttributeString("Size", size_xml)
                            writer.WriteAttributeString("Date", date_xml)
                            writer.WriteAttributeString("Owner", owner_xml)
                            writer.WriteAttributeString("Source", source_xml)
                            writer.WriteEndElement()
                        End If
                    Next
                End If

            Next
        Catch ex As Exception
            obreren_log(product_id & ", Delete File History", "Error(15):  " & ex.ToString)
            doWrite = 0
        End Try
        ' These calls run after the Try even when reading failed, so the temp file always ends as
        ' a closed History document.
        writer.WriteEndElement()
        writer.WriteEndDocument()
        writer.Close()
        If doWrite = -1 Then
            ' FileCopy replaces the existing history file with the rewritten one.
            FileCopy(new_history_xml, FSA_history_xml)
        End If
        ' The temp file is deleted whether or not the copy took place.
        Kill(new_history_xml)
    End Sub

    ''' <summary>
    ''' Returns a status string for a category from the first i_category_approval_list row whose
    ''' column 1 equals it. Columns are as add_category_to_list builds them: 0 required, 1 category,
    ''' 2 e-mail, 3 pending review. Pending review unticked with required ticked gives "PENDING
    ''' APPROVAL", and with required unticked gives "READY". Pending review ticked gives "PENDING
    ''' CATEGORY REVIEW", and no matching row gives "ERROR". With no As clause, the result is typed
    ''' Object.
    ''' </summary>
    Private Function get_document_status(ByVal category)

        Dim required_found As Integer = 0
        For i = 0 To Me.i_category_approval_list.RowCount - 1
            If Me.i_category_approval_list.Rows(i).Cells(1).Value = category Then
                required_found = -1
                If Me.i_category_approval_list.Rows(i).Cells(3).Value = False Then
                    If Me.i_category_approval_list.Rows(i).Cells(0).Value = True Then
                        get_document_status = "PENDING APPROVAL"
                    Else
                        get_document_status = "READY"
                    End If
                Else
                    get_document_status = "PENDING CATEGORY REVIEW"
                End If
                ' Only the first row for a category counts, so a duplicate category row further
                ' down never affects the status.
                Exit For
            End If
        Next
        If required_found = 0 Then
            get_document_status = "ERROR"
        End If

    End Function

    ''' <summary>
    ''' Builds one row in the column order that get_document_status reads. Only the exact text "Yes"
    ''' ticks a checkbox; any other value, including an empty one, leaves it unticked.
    ''' </summary>
    Private Sub add_category_to_list(ByVal required, ByVal category, ByVal email_address, ByVal pending_review)
        Dim row As New DataGridViewRow()
        Dim cell_type As DataGridViewCell

        cell_type = New DataGridViewCheckBoxCell()
        If required = "Yes" Then
            cell_type.Value = True
        Else
            cell_type.Value = False
        End If
        row.Cells.Add(cell_type)

        cell_type = New DataGridViewTextBoxCell()
        cell_type.Value = category
        row.Cells.Add(cell_type)

        cell_type = New DataGridViewTextBoxCell()
        cell_type.Value = email_address
        row.Cells.Add(cell_type)

        cell_type = New DataGridViewCheckBoxCell()
        If pending_review = "Yes" Then
            cell_type.Value = True
        Else
            cell_type.Value = False
        End If
        row.Cells.Add(cell_type)

        Me.i_category_approval_list.Rows.Add(row)

    End Sub

    ''' <summary>
    ''' Deletes the selected document after a Yes/No confirmation. It first asks the data dialog for
    ''' a DOCUMENT client folder registered to this machine and Windows user for the SPC client.
    ''' Only when that query returns rows does deletion go ahead.
    ''' </summary>
    Private Sub b_delete_document_2_Click(sender As System.Object, e As System.EventArgs) Handles b_delete_document_2.Click
        If Me.i_uploaded_file_list.Text <> "" Then
            Dim msg As Integer
            msg = MsgBox("Selected Document:  " & Me.i_uploaded_file_list.Text & vbCrLf & vbCrLf & "The selected file will be physically deleted from the web site and all references to it on the web site will be removed." & vbCrLf & vbCrLf & "Are you sure you want to delete this file from the website?", MsgBoxStyle.YesNo, "Delete File From Web Site")
            If msg = vbYes Then
                Dim wf As String
                Dim sql_text As String
                wf = "SELECT *,'[" & Now() & "]' as ROWDATE,'[ROWEND]' as ROWEND "
                wf = wf & "from mdp_client_folder "
                wf = wf & "where site_id = '[SID]' "
                wf = wf & "and folder_type = 'DOCUMENT' "
                ' Apostrophes in the machine and user names are doubled so they stay inside the
                ' quoted SQL literals.
                wf = wf & "and computer_id = '" & Environment.MachineName.Replace("'", "''") & "' "
                wf = wf & "and security_id = '" & Environment.UserName.Replace("'", "''") & "' "
                wf = wf & "and client_application = 'SPC' "
                wf = wf & "and " & random_and_for_query()
                webdata_functions.webdata_sql = wf
                ' The dialog runs the query held in webdata_functions.webdata_sql and leaves its
                ' results there. The SQL must therefore be set before ShowDialog, and rowcnt is
                ' read after it.
                webdata.ShowDialog()
                If webdata_functions.webdata_rowcnt > 0 Then
                    'Here is where we need to render the file as deleted on the web
                    delete_file_and_history(Me.i_uploaded_file_list.Text, sql_text, "I")
                End If
            End If
        Else
            MsgBox("No file has been selected.", vbCritical + vbSystemModal, "No File Selected")
        End If
    End Sub

    ''' <summary>
    ''' The order matters here. load_history_detail must run first so that l_history_file names the
    ''' history file for the current selection before delete_file_history rewrites it. Then the
    ''' optional database update runs, and finally the list entry and labels are cleared.
    ''' </summary>
    Private Sub delete_file_and_history(ByVal fle, ByVal wf, ByVal sw)

        Dim ofname As String
        ofname = fle
        'Load History details to set the paramters. We will use these paramter if selected file exists in the transaction file
        'Load history detail
        '   We need this so that when we update our history file (delete the old record for the file), we can add the new one with the same history paramters
        Call load_history_detail()
        Call delete_file_history(ofname, l_history_file.Text)

        Dim sql_text As String

        If sw = "I" Then
            ' The document row is not removed. It is hidden and flagged with display and active
            ' set to 'N' and ready_to_delete set to 'Y', matched on file_name with apostrophes
            ' doubled.
            sql_text = "update mdp_document set display='N', active='N', ready_to_delete = 'Y' where site_id='[SID]' and file_name = '" & Replace(fle, "'", "''") & "'"
            webdata_functions.webdata_sql = sql_text
            webdata.ShowDialog()
        End If

        Dim pos As Integer
        ' Only the first list item equal to ofname is removed. Exit For is needed because RemoveAt
        ' shifts later items while the loop bound was fixed at the start.
        For pos = 0 To Me.i_uploaded_file_list.Items.Count - 1
            If Me.i_uploaded_file_list.Items(pos) = ofname Then
                Me.i_uploaded_file_list.Items.RemoveAt(pos)
                Exit For
            End If
        Next
        ' Clearing the selection and setting every detail label to "N/A" leaves no stale details
        ' from the deleted file on screen.
        Me.i_uploaded_file_list.Text = ""
        Me.l_original_file_name.Text = "N/A"
        Me.l_file_size.Text = "N/A"
        Me.l_date_time_stamp.Text = "N/A"
        Me.l_owner.Text = "N/A"
        Me.l_original_source.Text = "N/A"
    End Sub

    Private Sub b_deactivate_2_Click(sender As System.Object, e As System.EventArgs) Handles b_deactivate_2.Click, b_deactivate.Click
        Call deactivate_license()

    End Sub

    ''' <summary>
    ''' Deactivates the license for this machine and Windows user. Only Yes in the Yes/No/Cancel
    ''' prompt proceeds. The site's account_id is looked up first, then the license row and the
    ''' client folder rows are deleted. The management tabs are then removed and the account
    ''' controls hidden, and the button colour is restored on every path.
    ''' </summary>
    Private Sub deactivate_license()

        Dim sub_msg As Integer
        Dim account_id As String
        Dim sql_text As String
        Me.b_deactivate.BackColor = button_background_updated
        sub_msg = MsgBox("Are you sure you want to deactivate this license?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.SystemModal, "Deactivate License")
        If sub_msg = vbYes Then
            sql_text = "SELECT account_id,'[" & Now() & "]' as ROWDATE,'[ROWEND]' as ROWEND "
            sql_text = sql_text & "from mdp_site "
            sql_text = sql_text & "where site_id = '[SID]' "
            sql_text = sql_text & "and " & random_and_for_query()
            webdata_functions.webdata_sql = sql_text
            webdata.ShowDialog()
            If webdata_functions.webdata_rowcnt > 0 Then
                'First, delete the license of this computer and user
                account_id = webdata_functions.webdata_fields(1, webdata_functions.get_column_id("account_id"))
                ' The license delete is keyed by account, machine name, product SPCA and Windows
                ' user name, so licenses held on other machines or by other users are kept.
                sql_text = "delete mdp_license "
                sql_text = sql_text & "where account_id = '" & Replace(account_id, "'", "''") & "' "
                sql_text = sql_text & "and computer_id = '" & Environment.MachineName.Replace("'", "''") & "' "
                sql_text = sql_text & "and product_id = 'SPCA' "
                sql_text = sql_text & "and license_id = '" & Environment.UserName.Replace("'", "''") & "' "
                sql_text = sql_text & "and " & random_and_for_query()
                webdata_functions.webdata_sql = sql_text
                webdata.ShowDialog()

                'Second, delete all profile information
                sql_text = "delete mdp_client_folder "
                sql_text = sql_text & "where site_id = '[SID]' "
                sql_text = sql_text & "and computer_id = '" & Environment.MachineName.Replace("'", "''") & "' "
                sql_text = sql_text & "and client_application = 'SPCA' "
                sql_text = sql_text & "and security_id = '" & Environment.UserName.Replace("'", "''") & "' "
                sql_text = sql_text & "and " & random_and_for_query()
                webdata_functions.webdata_sql = sql_text
                webdata.ShowDialog()

                'Now lets remove the tabs and hide the account information
                Me.o_tabs.TabPages.Remove(Me.profiles_tab)
                Me.o_tabs.TabPages.Remove(Me.delete_tab)
                Me.o_tabs.TabPages.Remove(Me.setup_tab)
                Me.o_tabs.TabPages.Remove(Me.web_site_tab)
                Me.l_account_info.Visible = False
                Me.l_name.Visible = False
                Me.i_name.Visible = False
                Me.b_deactivate_2.Visible = False
                Me.b_deactivate_2_disabled.Visible = True
            End If
        End If
        Me.b_deactivate.BackColor = button_background_normal

    End Sub

    Private Sub b_send_password_2_Click(sender As System.Object, e As System.EventArgs) Handles b_send_password_2.Click, b_send_password.Click, bb_request_my_account.Click
        If webdata_functions.webdata_url = webdata_functions.webdata_url_builtin Then
            ' An empty account id stops the request with an error box, because the page needs an
            ' address to send to.
            If Me.i_account_id.Text <> "" Then
                If Me.i_site_id.Text = "802682405" Or Me.i_site_id.Text = "741291070" Then
                    open_in_default_program("http://www.app-portal.example/senddemoaccount.aspx")
                Else
                    open_in_default_program("http://www.app-portal.example/sendpw.aspx?b_submit=Y&email_address=" & Uri.EscapeDataString(Me.i_account_id.Text))
                End If
            Else
                MsgBox("To request your password, you must enter a valid PriveLio email Address.", vbCritical + vbSystemModal, "Email Address Required")
            End If
        Else
            MsgBox("In development mode.")
        End If
    End Sub

    Private Sub bb_request_demo_account_Click(sender As System.Object, e As System.EventArgs) Handles bb_request_demo_account.Click
        ' Like the password button, this acts only against the built-in data URL.
        If webdata_functions.webdata_url = webdata_functions.webdata_url_builtin Then
            open_in_default_program("http://www.app-portal.example/senddemoaccount.aspx")
        Else
            MsgBox("In development mode.")
        End If
    End Sub

    ''' <summary>
    ''' A change to the site id, account or password marks the login credentials changed, so that
    ''' leaving the field hides the other tabs until the next login.
    ''' </summary>
    Private Sub i_login_credentials_TextChanged(sender As Object, e As System.EventArgs) Handles i_site_id.TextChanged, i_account_id.TextChanged, i_account_password.TextChanged
        o_login_credentials_changed.Checked = True
    End Sub

    Private Sub b_reload_Click(sender As System.Object, e As System.EventArgs) Handles b_reload.Click
        ' Reloads the category list on demand.
        Call load_category_list()

    End Sub

    ''' <summary>
    ''' Any tab whose caption contains "Delete" rereads the configuration on every click. InStr
    ''' returns a position, and any nonzero position counts as True here.
    ''' </summary>
    Private Sub o_tabs_Click(sender As Object, e As System.EventArgs) Handles o_tabs.Click
        Dim o_item As TabPage
        o_item = Me.o_tabs.SelectedTab
        If InStr(o_item.Text, "Delete") Then
            Call read_sp_configuration()
        End If
    End Sub

    ''' <summary>
    ''' Each web-site button builds "site|account|password|/page" from the login fields, encrypts it
    ''' with the RijndaelSimple settings and opens it through launch_web_page. The buttons differ
    ''' only in the page path.
    ''' </summary>
    Private Sub b_web_site_my_account_Click(sender As System.Object, e As System.EventArgs) Handles b_web_site_my_account.Click
        Dim url As String
        url = Me.i_site_id.Text & "|" & Me.i_account_id.Text & "|" & Me.i_account_password.Text & "|/myaccount.aspx"
        url = RijndaelSimple.Encrypt(url, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)
        launch_web_page(url)
    End Sub

    ''' <summary>
    ''' Same pattern, targeting the admin account status page.
    ''' </summary>
    Private Sub b_web_site_account_status_Click(sender As System.Object, e As System.EventArgs) Handles b_web_site_account_status.Click
        Dim url As String
        url = Me.i_site_id.Text & "|" & Me.i_account_id.Text & "|" & Me.i_account_password.Text & "|/admin/account_status.aspx"
        url = RijndaelSimple.Encrypt(url, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)
        launch_web_page(url)
    End Sub

    ''' <summary>
    ''' Same pattern, targeting the admin billing page.
    ''' </summary>
    Private Sub b_web_site_billing_Click(sender As System.Object, e As System.EventArgs) Handles b_web_site_billing.Click
        Dim url As String
        url = Me.i_site_id.Text & "|" & Me.i_account_id.Text & "|" & Me.i_account_password.Text & "|/admin/billing.aspx"
        url = RijndaelSimple.Encrypt(url, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)
        launch_web_page(url)
    End Sub

    ''' <summary>
    ''' Two buttons share this handler, so both open the admin list view.
    ''' </summary>
    Private Sub b_web_site_view_list_Click(sender As System.Object, e As System.EventArgs) Handles b_web_site_view_list.Click, b_web_site_view_list_contributor.Click
        Dim url As String
        url = Me.i_site_id.Text & "|" & Me.i_account_id.Text & "|" & Me.i_account_password.Text & "|/admin/view_list.aspx"
        url = RijndaelSimple.Encrypt(url, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)
        launch_web_page(url)
    End Sub

    ''' <summary>
    ''' Same pattern, targeting the admin document page.
    ''' </summary>
    Private Sub b_web_site_document_list_Click(sender As System.Object, e As System.EventArgs) Handles b_web_site_document_list.Click
        Dim url As String
        url = Me.i_site_id.Text & "|" & Me.i_account_id.Text & "|" & Me.i_account_password.Text & "|/admin/document.aspx"
        url = RijndaelSimple.Encrypt(url, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)
        launch_web_page(url)
    End Sub

    ''' <summary>
    ''' The contributor variant opens the same account page as b_web_site_my_account.
    ''' </summary>
    Private Sub b_web_site_myaccount_contributor_Click(sender As System.Object, e As System.EventArgs) Handles b_web_site_myaccount_contributor.Click
        Dim url As String
        url = Me.i_site_id.Text & "|" & Me.i_account_id.Text & "|" & Me.i_account_password.Text & "|/myaccount.aspx"
        url = RijndaelSimple.Encrypt(url, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)
        launch_web_page(url)
    End Sub

    ''' <summary>
    ''' The contributor variant opens the same account status page as the admin button.
    ''' </summary>
    Private Sub b_web_site_account_status_contributor_Click(sender As System.Object, e As System.EventArgs) Handles b_web_site_account_status_contributor.Click
        Dim url As String
        url = Me.i_site_id.Text & "|" & Me.i_account_id.Text & "|" & Me.i_account_password.Text & "|/admin/account_status.aspx"
        url = RijndaelSimple.Encrypt(url, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)
        launch_web_page(url)
    End Sub
    ''' <summary>
    ''' Opens the web site (the data service's scheme and host) in the default browser, with the
    ''' encrypted "site|account|password|/page.aspx" string as its query, "+" written as "!!!!!".
    ''' </summary>
    Private Sub launch_web_page(ByVal url As String)
        Dim site As String = New Uri(webdata_functions.webdata_url).GetLeftPart(UriPartial.Authority) & "/?" & Replace(url, "+", "!!!!!")
        Try
            ' A failure to start the browser is logged and reported in a message box instead of
            ' propagating to the click handler.
            open_in_default_program(site)
        Catch ex As Exception
            obreren_log(product_id & ", Web Site", "Error:  " & ex.ToString)
            MsgBox("There is a problem opening the web site in the default browser.", MsgBoxStyle.OkOnly, "Web Site Error")
        End Try
    End Sub
End Class
