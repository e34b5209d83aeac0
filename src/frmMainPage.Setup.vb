Imports System.IO.Compression
Imports System.IO
Imports System.Xml
Imports System.Net
Imports System.ComponentModel

Partial Public Class frmMainPage
    Inherits System.Windows.Forms.Form

    Private Sub get_internal_list_name(ByVal url, ByVal listname, ByVal view_guid, ByRef internal_list_id)
        Try
            Dim sharepointService = New SPWSLists.Lists()
            sharepointService.PreAuthenticate = True
            ' The credentials come from the WSlists service, so this call authenticates the same
            ' way the rest of the form's list calls do.
            sharepointService.Credentials = WSlists.Credentials
            sharepointService.Url = url & "/_vti_bin/lists.asmx"

            Dim xmlReader As XmlTextReader = Nothing
            Dim spOutputDS As DataSet = Nothing
            Dim xmlQuery As XmlNode
            Dim xmlQueryOptions As XmlNode
            ' A failure in this inner block is logged as Error(4) and execution carries on to the
            ' DataSet read, where any further failure is logged as Error(5).
            Try
                Dim myXML As New XmlDocument
                xmlQuery = myXML.CreateNode(XmlNodeType.Element, "Query", "")
                ' An empty Query adds no filter of its own, so the rows returned are those of the
                ' view named by view_guid.
                xmlQuery.InnerXml = ""

                xmlQueryOptions = myXML.CreateElement("QueryOptions")
                ' Scope='Recursive' makes the query return items inside the list's folders too,
                ' not only items at the list's top level.
                xmlQueryOptions.InnerXml =
                "<IncludeAttachmentUrls>True</IncludeAttachmentUrls>" &
                "<ViewAttributes Scope='Recursive' />"

                Dim listItems As XmlNode
                ' The row limit of 1 asks for a single item, so the loop below normally runs at
                ' most once. Passing Nothing for the view fields leaves the view's own field set
                ' in place.
                listItems = sharepointService.GetListItems(listname, view_guid, xmlQuery, Nothing, 1, xmlQueryOptions, String.Empty)
                ' The returned node is re-read as an XML fragment so that DataSet.ReadXml can
                ' infer tables from it.
                xmlReader = New XmlTextReader(listItems.OuterXml, XmlNodeType.Element, Nothing)

            Catch ex As Exception
                obreren_log(product_id & ", Save Profile", "Error(4):  " & ex.ToString())
            End Try
            spOutputDS = New DataSet
            spOutputDS.ReadXml(xmlReader)
            ' ReadXml infers one table per repeated element name, so the list items land in the
            ' table "row". When the list returns no items that table does not exist, and
            ' internal_list_id keeps the value the caller passed in.
            If Not spOutputDS.Tables("row") Is Nothing Then
                For Each dRow As DataRow In spOutputDS.Tables("row").Rows
                    Dim trimChar() As Char = New Char() {"#"}
                    Dim spItemURL = dRow("ows_FileRef").ToString
                    ' ows_FileRef holds the item id, ";#" and the server-relative path, and index
                    ' 1 of the split is that path. A value without "#" makes index 1 throw, which
                    ' ends up in the outer handler.
                    spItemURL = spItemURL.Split(trimChar)(1).ToString

                    trimChar = New Char() {"/"}
                    ' Splitting on "/" gives "http:", "", "host", ..., so elements 0 and 2 rebuild
                    ' the scheme and host in front of the relative path.
                    spItemURL = url.Split(trimChar)(0).ToString & "//" & url.Split(trimChar)(2).ToString & "/" & spItemURL

                    internal_list_id = spItemURL
                    internal_list_id = internal_list_id.Replace(LCase(url), "")
                    ' GetDirectoryName drops the item's file name and leaves the rest in the
                    ' platform's separator.
                    internal_list_id = System.IO.Path.GetDirectoryName(internal_list_id)

                    Dim pathpart As String = internal_list_id
                    ' The leading separator left over from stripping url is removed first, so the
                    ' next step measures from the first folder name.
                    If pathpart.Substring(0, 1) = Path.DirectorySeparatorChar Then
                        pathpart = pathpart.Substring(1)
                    End If
                    ' InStr is 1-based, hence the "- 1" to keep only the text before the first
                    ' separator. For "Lists\Tasks", InStr gives 6 and Substring(0, 5) gives
                    ' "Lists".
                    If InStr(pathpart, Path.DirectorySeparatorChar) > 0 Then
                        pathpart = pathpart.Substring(0, InStr(pathpart, Path.DirectorySeparatorChar) - 1)
                    End If

                    internal_list_id = pathpart
                Next
            End If
        Catch ex As Exception
            obreren_log(product_id & ", Save Profile", "Error(5):  " & ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Returns the text in sub-item 2 of the first i_column_names row whose sub-item 1 equals
    ''' column_name. ct is an untyped local, so an empty name or a name with no matching row returns
    ''' Nothing.
    ''' </summary>
    Private Function get_column_type(ByVal column_name)
        Dim ct
        If column_name <> "" Then
            For i_col = 0 To Me.i_column_names.Items.Count - 1 Step 1
                If Me.i_column_names.Items(i_col).SubItems.Item(1).Text = column_name Then
                    ct = Me.i_column_names.Items(i_col).SubItems.Item(2).Text
                    Exit For
                End If
            Next

        End If
        Return ct
    End Function

    ''' <summary>
    ''' Lets the user pick a profile folder without creating a new one. The old folder is kept in
    ''' o_previous_profile_folder so that save_setup can move the profile file from it. Cancelling,
    ''' or a choice rejected by validate_folder_selection, leaves both fields as they were.
    ''' </summary>
    Private Sub b_profile_folder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_profile_folder.Click
        Dim fbd As New FolderBrowserDialog
        fbd.Description = "Select the Folder"
        fbd.ShowNewFolderButton = False
        Dim dr As DialogResult = fbd.ShowDialog()
        If dr <> DialogResult.Cancel Then
            If validate_folder_selection(fbd.SelectedPath) = True Then
                o_previous_profile_folder.Text = i_profile_folder.Text
                i_profile_folder.Text = fbd.SelectedPath
            End If
        End If
    End Sub

    Private Sub b_save_setup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_save_setup.Click
        save_setup()
    End Sub

    ''' <summary>
    ''' Saves the setup in three stages. First it rewrites MDPSPCAconfig.xml through a temporary
    ''' newconfig.xml and updates the site's server rows in obreren_ftp. Next it moves the user's
    ''' profile file if the folder changed. Last it records the profile folder in
    ''' obreren_client_folder. Each SQL statement runs through webdata.ShowDialog, which is modal,
    ''' so the statements run one at a time in the order they are written.
    ''' </summary>
    Private Sub save_setup()
        Dim last_site_id As String = ""
        Dim last_site_name As String = ""
        Dim last_user_id As String = ""
        Dim last_user_password As String = ""
        Dim last_profile_folder As String = ""
        ' -1 means every required BOX field is filled in. Any one empty field sets it to 0, which
        ' skips all saving and shows the message at the end.
        Dim account_exists As Integer = -1
        Dim push_sql As String
        If i_use_my_box_account.Checked Then
            If o_box_password.Text = "" Then
                account_exists = 0
            End If
            If o_box_login.Text = "" Then
                account_exists = 0
            End If
            If o_box_api_key.Text = "" Then
                account_exists = 0
            End If
            If o_box_authorization_ticket.Text = "" Then
                account_exists = 0
            End If
        End If
        If account_exists = -1 Then
            ' Nothing is written unless o_setup_has_changed is checked. That box is cleared at the
            ' end of every call, whichever way the call goes.
            If o_setup_has_changed.Checked = True Then
                ' The new configuration is built in a separate file, so the live MDPSPCAconfig.xml
                ' is only overwritten after the whole new document has been written and closed.
                Dim setup_info As New XmlTextWriter(Application.StartupPath & "\newconfig.xml", Nothing)
                Dim config_read As Boolean = True
                setup_info.Indentation = 2
                setup_info.Formatting = System.Xml.Formatting.Indented
                setup_info.WriteStartDocument()
                setup_info.WriteStartElement("Configuration")
                Try
                    Dim xmlDoc As New XmlDocument
                    ' If the existing config cannot be loaded or walked, the handler below marks
                    ' config_read False. The temporary file then ends up holding only an empty
                    ' Configuration element, and it is not copied over the live file.
                    xmlDoc.Load(Application.StartupPath & "\MDPSPCAconfig.xml")
                    Dim nodelist As XmlNodeList = xmlDoc.GetElementsByTagName("Account")
                    Dim node As XmlNode
                    For Each node In nodelist
                        If node.NodeType = XmlNodeType.XmlDeclaration Then
                        Else
                            ' Each Account's child elements are matched by name, so their order
                            ' inside the Account does not matter.
                            For node_ptr = 0 To node.ChildNodes.Count - 1 Step 1
                                If node.ChildNodes.Item(node_ptr).Name = "Site_ID" Then
                                    last_site_id = node.ChildNodes.Item(node_ptr).InnerText
                                End If
                                If node.ChildNodes.Item(node_ptr).Name = "Site_Name" Then
                                    last_site_name = node.ChildNodes.Item(node_ptr).InnerText
                                End If
                                If node.ChildNodes.Item(node_ptr).Name = "User_ID" Then
                                    last_user_id = node.ChildNodes.Item(node_ptr).InnerText
                                End If
                                If node.ChildNodes.Item(node_ptr).Name = "User_Password" Then
                                    last_user_password = node.ChildNodes.Item(node_ptr).InnerText
                                End If
                                If node.ChildNodes.Item(node_ptr).Name = "Profile_Folder" Then
                                    last_profile_folder = node.ChildNodes.Item(node_ptr).InnerText
                                End If
                            Next
                            ' Accounts for other sites are copied unchanged. Only an existing
                            ' Account whose Site_ID equals i_site_id.Text takes the form's values.
                            ' If no such Account exists, the new file holds only the copied
                            ' accounts.
                            If last_site_id <> i_site_id.Text Then
                                setup_info.WriteStartElement("Account")
                                setup_info.WriteElementString("Site_ID", last_site_id)
                                setup_info.WriteElementString("Site_Name", last_site_name)
                                setup_info.WriteElementString("User_ID", last_user_id)
                                setup_info.WriteElementString("User_Password", last_user_password)
                                setup_info.WriteElementString("Profile_Folder", last_profile_folder)
                                setup_info.WriteEndElement()
                            Else
                                ' The matching account keeps its stored User_ID and User_Password,
                                ' while its site name and profile folder come from the form.
                                setup_info.WriteStartElement("Account")
                                setup_info.WriteElementString("Site_ID", i_site_id.Text)
                                setup_info.WriteElementString("Site_Name", l_site_name.Text)
                                setup_info.WriteElementString("User_ID", last_user_id)
                                setup_info.WriteElementString("User_Password", last_user_password)
                                setup_info.WriteElementString("Profile_Folder", i_profile_folder.Text)
                                If i_use_my_box_account.Checked = True Then
                                    ' The box_ variables are not locals, so the values typed here
                                    ' stay available to the rest of the class after this call.
                                    box_password = o_box_password.Text
                                    box_login = o_box_login.Text
                                    box_api_key = o_box_api_key.Text
                                    box_authorization_ticket = o_box_authorization_ticket.Text
                                    'save seyup elements
                                    push_sql = "update obreren_ftp set active = 'N' "
                                    push_sql = push_sql & "where site_id = '[SID]' "
                                    push_sql = push_sql & "and account_type <> 'BOX' "
                                    push_sql = push_sql & "and " & random_and_for_query()
                                    ' Choosing the BOX account first marks every other account
                                    ' type for the site inactive. The site id is written as the
                                    ' token [SID] rather than as a value.
                                    webdata_functions.webdata_sql = push_sql
                                    webdata.ShowDialog()
                                    Dim ect As String
                                    ' This select only counts the site's BOX rows, and
                                    ' webdata_rowcnt then decides between an insert and an update.
                                    ' The ROWDATE and ROWEND columns are literal values added to
                                    ' each row.
                                    push_sql = "SELECT *,'[" & Now() & "]' as ROWDATE,'[ROWEND]' as ROWEND "
                                    push_sql = push_sql & "from obreren_ftp "
                                    push_sql = push_sql & "where site_id = '[SID]' "
                                    push_sql = push_sql & "and account_type = 'BOX' "
                                    push_sql = push_sql & "and " & random_and_for_query()
                                    webdata_functions.webdata_sql = push_sql
                                    webdata.ShowDialog()
                                    If webdata_rowcnt = 0 Then
                                        ' The insert uses a select with a WHERE clause and no FROM
                                        ' clause, so the row is added only when the
                                        ' random_and_for_query condition holds.
                                        push_sql = "insert into obreren_ftp (site_id, account_type, box_password, box_login, box_api_key, box_authorization_ticket, date_created, active) "
                                        push_sql = push_sql & "select "
                                        push_sql = push_sql & "'[SID]',"
                                        push_sql = push_sql & "'BOX',"
                                        ' Each of the four BOX values is passed through
                                        ' RijndaelSimple.Encrypt on its own, using the same shared
                                        ' parameters, before it is placed between quotes.
                                        ect = RijndaelSimple.Encrypt(box_password, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)
                                        push_sql = push_sql & "'" & ect & "',"
                                        ect = RijndaelSimple.Encrypt(box_login, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)
                                        push_sql = push_sql & "'" & ect & "',"
                                        ect = RijndaelSimple.Encrypt(box_api_key, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)
                                        push_sql = push_sql & "'" & ect & "',"
                                        ect = RijndaelSimple.Encrypt(box_authorization_ticket, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)
                                        push_sql = push_sql & "'" & ect & "',"
                                        ' Now() is turned into text in the current culture's date
                                        ' format.
                                        push_sql = push_sql & "'" & Now() & "',"
                                        push_sql = push_sql & "'Y' "
                                        push_sql = push_sql & "where " & random_and_for_query()

                                        webdata_functions.webdata_sql = push_sql
                                        webdata.ShowDialog()
                                    Else
                                        ' An existing BOX row is overwritten with freshly
                                        ' encrypted values and made active again, so a site keeps
                                        ' a single BOX row rather than gaining a new one on each
                                        ' save.
                                        push_sql = "update obreren_ftp set "
                                        ect = RijndaelSimple.Encrypt(box_password, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)
                                        push_sql = push_sql & "box_password = '" & ect & "', "
                                        ect = RijndaelSimple.Encrypt(box_login, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)
                                        push_sql = push_sql & "box_login = '" & ect & "',  "
                                        ect = RijndaelSimple.Encrypt(box_api_key, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)
                                        push_sql = push_sql & "box_api_key = '" & ect & "', "
                                        ect = RijndaelSimple.Encrypt(box_authorization_ticket, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)
                                        push_sql = push_sql & "box_authorization_ticket = '" & ect & "', "
                                        push_sql = push_sql & "active = 'Y' "
                                        push_sql = push_sql & "where site_id = '[SID]' "
                                        push_sql = push_sql & "and account_type = 'BOX' "
                                        push_sql = push_sql & "and " & random_and_for_query()

                                        webdata_functions.webdata_sql = push_sql
                                        webdata.ShowDialog()
                                    End If
                                Else
                                    ' With the BOX account not in use, the site's BOX rows are
                                    ' made inactive and every other account type is made active,
                                    ' the reverse of the checked branch.
                                    push_sql = "update obreren_ftp set active = 'N' "
                                    push_sql = push_sql & "where site_id = '[SID]' "
                                    push_sql = push_sql & "and account_type = 'BOX' "
                                    push_sql = push_sql & "and " & random_and_for_query()
                                    webdata_functions.webdata_sql = push_sql
                                    webdata.ShowDialog()

                                    push_sql = "update obreren_ftp set active = 'Y' "
                                    push_sql = push_sql & "where site_id = '[SID]' "
                                    push_sql = push_sql & "and account_type <> 'BOX' "
                                    push_sql = push_sql & "and " & random_and_for_query()
                                    webdata_functions.webdata_sql = push_sql
                                    webdata.ShowDialog()
                                End If
                                ' This closes the Account element opened for the matching site.
                                ' The server statements above sit between the open and the close,
                                ' but they write nothing to the file.
                                setup_info.WriteEndElement()
                            End If

                        End If
                    Next node
                Catch ex As Exception
                    config_read = False
                    obreren_log(product_id & ", Save Profile", "Error(6):  " & ex.ToString())
                End Try
                ' The root element and the document are closed even after a failure, so the
                ' temporary file is always well-formed before it is copied or deleted.
                setup_info.WriteEndElement()
                setup_info.WriteEndDocument()
                setup_info.Close()

                ' A config that could not be read whole is kept as it is.
                If config_read Then FileCopy(Application.StartupPath & "\newconfig.xml", Application.StartupPath & "\MDPSPCAconfig.xml")
                ' The temporary file is deleted whether or not it replaced the live config.
                Kill(Application.StartupPath & "\newconfig.xml")
                '******************************************************
                ' check to see if profile folder was changed
                ' get the settings from the old folder and copy the file ot the new location.
                ' delete the old file
                '******************************************************
                Try
                    ' The profile file is moved only when an earlier folder was recorded and
                    ' differs from the current one. Its name is built from the site id and the
                    ' Windows user name.
                    If o_previous_profile_folder.Text <> "" Then
                        If o_previous_profile_folder.Text <> i_profile_folder.Text Then
                            Dim msource As String = o_previous_profile_folder.Text & "\MDPSPCA_" & i_site_id.Text & "_" & Environment.UserName & ".xml"
                            Dim mdestination As String = i_profile_folder.Text & "\MDPSPCA_" & i_site_id.Text & "_" & Environment.UserName & ".xml"
                            ' The old copy is deleted only after the copy succeeds. If any step
                            ' here fails, the empty handler swallows the error and
                            ' o_previous_profile_folder keeps the old folder, so the next save
                            ' tries the move again.
                            FileCopy(msource, mdestination)
                            Kill(o_previous_profile_folder.Text & "\MDPSPCA_" & i_site_id.Text & "_" & Environment.UserName & ".xml")

                            ' Single quotes are doubled so that folder, machine and user names
                            ' containing an apostrophe still form a valid SQL string.
                            push_sql = "update obreren_client_folder set folder = '" & i_profile_folder.Text.Replace("'", "''") & "' "
                            push_sql = push_sql & "where site_id = '[SID]' "
                            push_sql = push_sql & "and computer_id = '" & Environment.MachineName.Replace("'", "''") & "' "
                            push_sql = push_sql & "and security_id = '" & Environment.UserName.Replace("'", "''") & "' "
                            push_sql = push_sql & "and folder_type = 'PROFILE' "
                            push_sql = push_sql & "and client_application = 'SPCA' "
                            push_sql = push_sql & "and " & random_and_for_query()
                            obreren_log(product_id & ", Profile Folder", "New Folder = :  " & i_profile_folder.Text)
                            webdata_functions.webdata_sql = push_sql
                            webdata.ShowDialog()
                            ' The previous folder is set equal to the current one before the
                            ' nested call, so the nested save_setup skips this move and does not
                            ' recurse again. o_setup_has_changed is still checked at that point,
                            ' so the nested call rewrites the config, reruns the BOX statements
                            ' and records the folder itself before this call carries on.
                            o_previous_profile_folder.Text = i_profile_folder.Text
                            Call save_setup()

                        End If
                    End If
                Catch

                End Try
                '******************************************************
                push_sql = "SELECT *,'[" & Now() & "]' as ROWDATE,'[ROWEND]' as ROWEND "
                ' After any move, the PROFILE row for this site, machine and user is looked up and
                ' then inserted or updated with the current folder. The server therefore holds the
                ' folder even when it did not change.
                push_sql = push_sql & "from obreren_client_folder "
                push_sql = push_sql & "where site_id = '[SID]' "
                push_sql = push_sql & "and computer_id = '" & Environment.MachineName.Replace("'", "''") & "' "
                push_sql = push_sql & "and security_id = '" & Environment.UserName.Replace("'", "''") & "' "
                push_sql = push_sql & "and folder_type = 'PROFILE' "
                push_sql = push_sql & "and client_application = 'SPCA' "
                push_sql = push_sql & "and " & random_and_for_query()
                webdata_functions.webdata_sql = push_sql
                webdata.ShowDialog()
                If webdata_rowcnt = 0 Then
                    push_sql = "insert into obreren_client_folder (site_id,  computer_id, security_id, folder, folder_type, client_application) "
                    push_sql = push_sql & "select "
                    push_sql = push_sql & "'[SID]',"
                    push_sql = push_sql & "'" & Environment.MachineName.Replace("'", "''") & "',"
                    push_sql = push_sql & "'" & Environment.UserName.Replace("'", "''") & "',"
                    push_sql = push_sql & "'" & i_profile_folder.Text.Replace("'", "''") & "', "
                    push_sql = push_sql & "'PROFILE', "
                    push_sql = push_sql & "'SPCA' "
                    push_sql = push_sql & "where " & random_and_for_query()
                    webdata_functions.webdata_sql = push_sql
                    webdata.ShowDialog()
                Else
                    push_sql = "update obreren_client_folder set folder = '" & i_profile_folder.Text.Replace("'", "''") & "' "
                    push_sql = push_sql & "where site_id = '[SID]' "
                    push_sql = push_sql & "and computer_id = '" & Environment.MachineName.Replace("'", "''") & "' "
                    push_sql = push_sql & "and security_id = '" & Environment.UserName.Replace("'", "''") & "' "
                    push_sql = push_sql & "and folder_type = 'PROFILE' "
                    push_sql = push_sql & "and client_application = 'SPCA' "
                    push_sql = push_sql & "and " & random_and_for_query()
                    webdata_functions.webdata_sql = push_sql
                    webdata.ShowDialog()
                End If
                ' The save button and the two setup update indicators go back to their unchanged
                ' state only after every server statement above has run.
                b_save_setup.BackColor = button_background_normal
                b_setup_update_changed.Visible = False
                b_setup_update_normal.Visible = True

            Else
                ' When o_login_sw is checked, the call ends without any message.
                If Not o_login_sw.Checked = True Then
                    MsgBox("No changes have been made to the Setup information.  No changes were saved.", MsgBoxStyle.OkOnly, Title:="No Change In Setup Information")
                End If
            End If
        Else
            If Not o_login_sw.Checked = True Then
                MsgBox("Since you plan to use your Box.com account, all account settings must contain valid information.  Be sure to validate your account settings to generate an Authorization Ticket ID.", MsgBoxStyle.OkOnly, Title:="Box.com Account Information Required")
            End If
        End If
        o_setup_has_changed.Checked = False

    End Sub

    ''' <summary>
    ''' Handles loss of focus on the site id, account id and password fields. When
    ''' o_login_credentials_changed is checked, the form hides everything that depends on the old
    ''' login. The flag is cleared on every loss of focus, so the tabs are removed only once per
    ''' change.
    ''' </summary>
    Private Sub i_site_id_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles i_site_id.LostFocus, i_account_id.LostFocus, i_account_password.LostFocus
        If o_login_credentials_changed.Checked = True Then
            ' The tabs go once the focus has moved: Mono's TabControl can't take their removal
            ' while the focus moves between two controls of the selected tab, and takes the focus
            ' as it removes them, so the control the user moved to gets it back.
            BeginInvoke(New MethodInvoker(Sub()
                                              ' ActiveControl is read when the queued call runs,
                                              ' after the focus has moved, so it names the control
                                              ' the user moved to rather than the one being left.
                                              Dim focused As Control = ActiveControl
                                              o_tabs.TabPages.Remove(profiles_tab)
                                              o_tabs.TabPages.Remove(delete_tab)
                                              o_tabs.TabPages.Remove(setup_tab)
                                              o_tabs.TabPages.Remove(web_site_tab)
                                              ' The null-conditional call covers the case where no
                                              ' control holds the focus when the tabs are removed.
                                              focused?.Focus()
                                          End Sub))
            ' These changes run at once, before the queued tab removal, so the account details
            ' disappear as soon as the field loses focus.
            l_account_info.Visible = False
            l_name.Visible = False
            i_name.Visible = False
            l_site_name.Text = ""
            b_deactivate_2.Visible = False
            b_deactivate_2_disabled.Visible = True
        End If
        o_login_credentials_changed.Checked = False
    End Sub

End Class
