Imports System.IO
Imports System.Web.Services.Protocols
Imports System.Xml

Imports BoxSync.Core

Partial Public Class frmMainPage
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns False only when the server reports a newer product version, the program was started
    ''' with no command-line arguments, and the first message row has user_lockout "Y"; every other
    ''' path returns True. Each query is handed to the webdata dialog through webdata_sql, and
    ''' ShowDialog leaves the result in webdata_rowcnt and webdata_fields, whose rows start at 1.
    ''' </summary>
    Private Function software_message() As Object
        Dim s_info_location As String

        Dim s_message_text As String
        Dim s_user_lockout As String

        Dim s_version_major As String
        Dim s_version_minor As String
        Dim s_version_revision As String
        Dim n_version_newer As Integer
        Dim n_lockdown As Integer
        Dim s_new_sql As String
        Dim s_site_id As String
        Dim s_repeating As String
        Dim s_user_id As String


        ' Only row 1 of the result is read below, so the descending site_id order decides which
        ' active message row supplies the lockout flag.
        s_new_sql = "SELECT *,'[" & Now() & "]' as ROWDATE,'[ROWEND]' as ROWEND from mdp_user_message where site_id in ('SYSTEM','[SID]') and active = 'Y' and product_id = 'SPCA' and " & random_and_for_query() & " order by site_id desc"
        webdata_sql = s_new_sql
        webdata.ShowDialog()

        ' Defaults mean "no lockdown", so an empty result or any branch that does not set -1 ends
        ' in True.
        n_lockdown = 0
        s_message_text = ""
        s_info_location = ""
        If webdata_rowcnt > 0 Then
            s_info_location = webdata_fields(1, get_column_id("message"))
            ' The exact text "Y" or "N" from this row is tested later; any other value neither
            ' locks the user out nor deactivates the message.
            s_user_lockout = webdata_fields(1, get_column_id("user_lockout"))
            s_site_id = webdata_fields(1, get_column_id("site_id"))
            s_user_id = webdata_fields(1, get_column_id("user_id"))
            s_repeating = webdata_fields(1, get_column_id("repeating"))

            s_new_sql = "SELECT *,'[" & Now() & "]' as ROWDATE,'[ROWEND]' as ROWEND from mdp_user_message where site_id in ('SYSTEM','[SID]') and active = 'Y' and product_id = 'SPCA' and " & random_and_for_query() & " order by site_id desc"
            ' Sorting by major and then minor version, both descending, puts the highest active
            ' product version in row 1. Revision is fetched but plays no part in the comparison.
            s_new_sql = "SELECT dbo.mdp_product.product_name, dbo.mdp_product.version_major, dbo.mdp_product.version_minor, dbo.mdp_product.version_revision, dbo.mdp_product.release_date, dbo.mdp_product.release_type, dbo.mdp_product.active,'[" & Now() & "]' as ROWDATE,'[ROWEND]' as ROWEND "
            s_new_sql = s_new_sql & "FROM dbo.mdp_user_message INNER JOIN dbo.mdp_product ON dbo.mdp_user_message.product_id = dbo.mdp_product.product_id "
            s_new_sql = s_new_sql & "WHERE     (dbo.mdp_product.active = 'Y') and dbo.mdp_product.product_id = 'SPCA' and " & random_and_for_query()
            s_new_sql = s_new_sql & " order by dbo.mdp_product.version_major desc, dbo.mdp_product.version_minor desc"
            webdata_sql = s_new_sql
            webdata.ShowDialog()

            n_version_newer = 0
            If webdata_rowcnt > 0 Then
                s_version_major = webdata_fields(1, get_column_id("version_major"))
                s_version_minor = webdata_fields(1, get_column_id("version_minor"))
                s_version_revision = webdata_fields(1, get_column_id("version_revision"))

                ' Major and minor are compared in turn. For example, running 2.3 against a listed
                ' 2.5 passes the major test as equal and the minor test as lower, so the version
                ' counts as newer. Running 3.0 against 2.9 sets nothing. Text that CDbl cannot
                ' convert raises an exception that nothing here catches.
                If My.Application.Info.Version.Major < CDbl(s_version_major) Then n_version_newer = -1
                ' Running 2.5 against a listed 2.5.4 is not newer, because revision is never
                ' compared.
                If My.Application.Info.Version.Major = CDbl(s_version_major) And My.Application.Info.Version.Minor < CDbl(s_version_minor) Then n_version_newer = -1
            End If

            If n_version_newer = -1 Then
                ' Command() is empty only when there are no command-line arguments. With any
                ' argument, the notice, lockout and message deactivation are all skipped.
                If Command() = "" Then
                    s_message_text = "A New Software Version Is Now Available" & vbCrLf & vbCrLf
                    s_message_text = s_message_text & "Version " & s_version_major & "." & s_version_minor & " is currently available for download on www.product.example." & vbCrLf & vbCrLf
                    ' Lockout needs both a newer version and the flag; the flag alone changes
                    ' nothing.
                    If s_user_lockout = "Y" Then
                        n_lockdown = -1
                        s_message_text = s_message_text & "You will not be able to log back in with this application until the new version is upgraded.  This is due to added functionality that requires the new version."
                        obreren_log(product_id & ",  User Message", "New version required before using this application again.")
                    Else
                        n_lockdown = 0
                    End If

                    ' The same modal notice is shown in both cases; only its last sentence
                    ' differs.
                    MsgBox(s_message_text, MsgBoxStyle.Exclamation, "New Software Update")

                    ' Setting active to 'N' drops these rows from the next run's active = 'Y'
                    ' query, so a non-blocking notice appears once. Only rows of the '[SID]' site
                    ' are changed, so 'SYSTEM' rows stay active.
                    If s_user_lockout = "N" Then
                        s_new_sql = "update mdp_user_message set active = 'N' "
                        s_new_sql = s_new_sql & "where site_id = '[SID]' "
                        s_new_sql = s_new_sql & "and product_id = 'SPCA' "
                        s_new_sql = s_new_sql & "and active = 'Y' "
                        s_new_sql = s_new_sql & "and " & random_and_for_query()
                        webdata_sql = s_new_sql
                        webdata.ShowDialog()
                    End If
                End If
            End If
        End If

        ' -1 is the code's "true" marker for lockdown and becomes the False return value.
        If n_lockdown = -1 Then
            software_message = False
        Else
            software_message = True
        End If

    End Function


    ''' <summary>
    ''' Runs only when site id, account id and password are all non-empty. It checks the credentials
    ''' against v_mdp_site_user, then writes the encrypted credentials into MDPSPCAconfig.xml as a
    ''' new or updated Account. After that it saves the setup, checks the license, and only with a
    ''' valid, unexpired license opens the profiles screen. The setup buttons are reset at the end
    ''' on every path, including the early exits.
    ''' </summary>
    Private Sub login()
        ' Variables
        Dim n_pass As Integer

        Dim s_account_password As String
        Dim s_account_id As String
        Dim s_site_id As String
        Dim s_account_id_coded As String
        Dim s_account_password_coded As String

        Dim n_site_found As Integer

        Dim n_site_counter As Integer
        Dim s_new_sql As String
        Dim xmlDoc As XmlDocument
        Dim rootNode As XmlNode
        Dim username As XmlNode
        Dim Account As XmlElement
        Dim Site_ID_Element As XmlElement
        Dim Site_Name As XmlElement
        Dim User_ID As XmlElement
        Dim User_Password As XmlElement
        Dim Profile_Folder As XmlElement

        Dim attr_node As XmlNodeList
        Dim node As XmlNode
        Dim site_list As String

        Dim n_site_name As Integer
        Dim xmlDoc2 As XmlDocument
        Dim n_field_name_cnt As Integer

        Dim s_xml_node_name As String
        Dim NewElement As XmlElement

        ' Validation
        If i_site_id.Text <> "" Then
            If i_account_id.Text <> "" Then
                If i_account_password.Text <> "" Then

                    ' Assign Variables
                    s_site_id = Trim(i_site_id.Text)
                    ' The sanitized copies go only into the SQL text. The credentials stored later
                    ' are taken again from the trimmed text boxes, not from these copies.
                    sanitize_data(s_site_id, 1)

                    s_account_id = Trim(i_account_id.Text)
                    sanitize_data(s_account_id, 3)

                    s_account_password = Trim(i_account_password.Text)
                    sanitize_data(s_account_password, 1)

                    ' Submit SQL
                    n_pass = 1
                    ' Tries at most five passes (1 to 5). A hit exits before the wait. Each miss
                    ' logs, optionally logs the query, and sleeps 5 seconds on the form's thread,
                    ' so a login that never matches keeps the form unresponsive for about 25
                    ' seconds before the invalid-login message.
                    Do Until n_pass = 6
                        ' Build SQL Statement
                        s_new_sql = "SELECT *,'[" & Now() & "]' as ROWDATE,'[ROWEND]' as ROWEND "
                        s_new_sql = s_new_sql & "from v_mdp_site_user "
                        s_new_sql = s_new_sql & "where site_id = '[SID]' and "
                        s_new_sql = s_new_sql & "user_id = '" & s_account_id & "' and "
                        s_new_sql = s_new_sql & "password = '" & s_account_password & "' and "
                        s_new_sql = s_new_sql & random_and_for_query()
                        webdata_sql = s_new_sql
                        webdata.ShowDialog()

                        ' Check for rows
                        If webdata_rowcnt > 0 Then
                            obreren_log(product_id & ",  Login", "Pass " & n_pass)
                            Exit Do
                        Else
                            obreren_log(product_id & ",  Invalid Login", "Pass " & n_pass)
                        End If
                        ' Runs only on failed passes, because a hit leaves the loop first. Before
                        ' logging, the password literal is masked and every case-sensitive "mdp_"
                        ' is renamed (start 1, count -1 means all).
                        If log_sql_statements = -1 Then obreren_log(product_id & ", Login", ">>>>>QUERY(1):  " & Replace(Replace(s_new_sql, "password = '" & s_account_password & "'", "password = '********'"), "mdp_", "table_name_", 1, -1, CompareMethod.Binary))
                        Threading.Thread.Sleep(5000)
                        n_pass = n_pass + 1
                    Loop

                    ' Permission Level
                    If webdata_rowcnt > 0 Then
                        ' webdata_rowcnt still holds the result of the last pass, so these fields
                        ' come from the row that matched.
                        i_name.Text = webdata_fields(1, get_column_id("last_name")) & ", " & webdata_fields(1, get_column_id("first_name"))
                        l_site_name.Text = webdata_fields(1, get_column_id("site_name"))
                        ' Only the exact text "Administrator" shows the administrator panel; any
                        ' other level, including an empty one, gets the contributor panel.
                        If webdata_fields(1, get_column_id("permission_level")) = "Administrator" Then
                            p_web_site_administrator.Visible = True
                            p_web_site_contributor.Visible = False
                        Else
                            p_web_site_administrator.Visible = False
                            p_web_site_contributor.Visible = True
                        End If

                        ' Check for site history
                        n_site_found = 0
                        ' An exact, case-sensitive match against the drop-down items decides the
                        ' branch below. A match (-1) updates the existing Account entries; no
                        ' match appends a new Account.
                        For n_site_counter = 0 To i_site_id.Items.Count - 1
                            If i_site_id.Text = i_site_id.Items.Item(n_site_counter) Then
                                n_site_found = -1
                                Exit For
                            End If

                        Next n_site_counter

                        ' Create Credentials
                        s_account_id_coded = Trim(i_account_id.Text)
                        ' The site id stays plain text in the file. The account id and password
                        ' are stored only in the encrypted form produced with the parameters held
                        ' by RijndaelSimple.
                        s_account_id_coded = RijndaelSimple.Encrypt(s_account_id_coded, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)

                        s_account_password_coded = Trim(i_account_password.Text)
                        s_account_password_coded = RijndaelSimple.Encrypt(s_account_password_coded, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)

                        ' Read Previous Configuration
                        read_configuration()

                        ' Profile Folder
                        If i_profile_folder.Text = "" Then i_profile_folder.Text = Application.StartupPath

                        ' Save Site Information
                        If n_site_found = 0 Then
                            'Create an XML Document and load MDPSPCAconfig.xml  into it
                            xmlDoc = New XmlDocument()
                            ' The configuration file must already exist in the startup folder;
                            ' Load throws if it is missing or is not well-formed XML.
                            xmlDoc.Load(Application.StartupPath & "\MDPSPCAconfig.xml")

                            'Get a pointer to the DocumentElement of this Document (the root node)
                            rootNode = xmlDoc.DocumentElement


                            'SelectSingle Node returna a reference to 'username' in MDPSPCAconfig.xml
                            username = xmlDoc.SelectSingleNode("Configuration")

                            ' Create New nodes
                            Account = xmlDoc.CreateElement("Account")
                            ' A new Account gets five children in a fixed order, Site_ID first.
                            ' The update branch relies on that order because it matches children
                            ' only after it has seen Site_ID.
                            Site_ID_Element = xmlDoc.CreateElement("Site_ID")
                            Site_Name = xmlDoc.CreateElement("Site_Name")
                            User_ID = xmlDoc.CreateElement("User_ID")
                            User_Password = xmlDoc.CreateElement("User_Password")
                            Profile_Folder = xmlDoc.CreateElement("Profile_Folder")

                            ' Assign values to elements
                            Site_ID_Element.InnerText = i_site_id.Text
                            Account.AppendChild(Site_ID_Element)
                            Site_Name.InnerText = l_site_name.Text
                            Account.AppendChild(Site_Name)
                            ' The encrypted strings are stored, so reading them back needs the
                            ' same RijndaelSimple parameters.
                            User_ID.InnerText = s_account_id_coded
                            Account.AppendChild(User_ID)
                            User_Password.InnerText = s_account_password_coded
                            Account.AppendChild(User_Password)
                            Profile_Folder.InnerText = i_profile_folder.Text
                            Account.AppendChild(Profile_Folder)

                            'Add the New Account element to the root node
                            rootNode.AppendChild(Account)


                            ' Save to XML file
                            xmlDoc.Save(Application.StartupPath & "\MDPSPCAconfig.xml")
                        Else

                            ' Initialize XMLDoc
                            xmlDoc2 = New XmlDocument()
                            ' The file is reloaded instead of reusing the other branch's document,
                            ' because only one of the two branches runs.
                            xmlDoc2.Load(Application.StartupPath & "\MDPSPCAconfig.xml")

                            ' Site History ListingModified
                            attr_node = xmlDoc2.GetElementsByTagName("Account")
                            ' Every Account whose Site_ID equals the entered site id gets its
                            ' user, password and profile folder overwritten, so duplicates of one
                            ' site are all updated alike. site_list keeps its value from the
                            ' previous Account until this Account's Site_ID child is reached.
                            For Each node In attr_node

                                ' Cycle through Ellements
                                For n_field_name_cnt = 0 To node.ChildNodes.Count - 1

                                    ' Find Site ID Node and Assign Data
                                    If node.ChildNodes.Item(n_field_name_cnt).Name = "Site_ID" Then
                                        ' From this child on, the checks below apply to the rest
                                        ' of this Account.
                                        site_list = node.ChildNodes.Item(n_field_name_cnt).InnerText
                                    End If

                                    ' Update Data
                                    If site_list = i_site_id.Text Then
                                        ' Site Name
                                        If node.ChildNodes.Item(n_field_name_cnt).Name = "Site_Name" Then
                                            n_site_name = -1
                                        End If

                                        ' Account ID
                                        If node.ChildNodes.Item(n_field_name_cnt).Name = "User_ID" Then
                                            node.ChildNodes.Item(n_field_name_cnt).InnerText = s_account_id_coded
                                        End If

                                        ' Account Pass
                                        If node.ChildNodes.Item(n_field_name_cnt).Name = "User_Password" Then
                                            node.ChildNodes.Item(n_field_name_cnt).InnerText = s_account_password_coded
                                        End If

                                        ' Profile Folder
                                        If node.ChildNodes.Item(n_field_name_cnt).Name = "Profile_Folder" Then
                                            node.ChildNodes.Item(n_field_name_cnt).InnerText = i_profile_folder.Text
                                        End If
                                    End If
                                Next

                                ' Check for an Existing Site Name
                                n_site_name = 0
                                ' A second scan over the same children checks only whether a
                                ' Site_Name child exists at all, whatever the site.
                                For n_field_name_cnt = 0 To node.ChildNodes.Count - 1

                                    ' If Site Name exists then go to next record
                                    If node.ChildNodes.Item(n_field_name_cnt).Name = "Site_Name" Then
                                        n_site_name = -1
                                        Exit For
                                    End If
                                Next

                                ' If Site Name does not exist then create new Site_name element and save information to it
                                If site_list = i_site_id.Text Then
                                    ' Only matching Accounts that have no Site_Name get one,
                                    ' filled with the site name returned by the login query.
                                    If n_site_name = 0 Then
                                        ' Create New Site Name Element
                                        s_xml_node_name = "Site_Name"
                                        NewElement = xmlDoc2.CreateElement(s_xml_node_name)
                                        NewElement.InnerText = l_site_name.Text

                                        ' Add to origianal document
                                        node.InsertAfter(NewElement, node.ChildNodes.Item(node.ChildNodes.Count))
                                    End If
                                End If
                            Next

                            ' Save file
                            xmlDoc2.Save(Application.StartupPath & "\MDPSPCAconfig.xml")
                        End If

                        ' Profile Folder Exists
                        If i_profile_folder.Text = "" Or Directory.Exists(i_profile_folder.Text) = False Then i_profile_folder.Text = Application.StartupPath

                        ' Save setup information
                        Call save_setup()

                        ' License Check
                        get_license_info(license_type, license_expiration_date, license_sw)
                        ' get_license_info fills the shared license values. "OK" continues,
                        ' "NOTLICENSED" gets its own message, and any other value is treated as
                        ' the license count being reached.
                        If license_sw = "OK" Then
                            obreren_log(product_id & ",  Login", "License Check = OK.")

                            ' DateDiff counts whole days from now to the expiry date. For example,
                            ' an expiry of yesterday gives -1 and is refused, while today gives 0
                            ' and is still accepted.
                            If DateDiff(DateInterval.Day, Now(), license_expiration_date) < 0 Then
                                obreren_log(product_id & ",  Login", "Expired License.")
                                MsgBox("Your license has expired for this product.  Please check with support to resolve or update license issues.", MsgBoxStyle.OkOnly, "License Has Expired")
                            Else
                                ' The dialog is modal, so the site list and profile controls below
                                ' are set up only after it closes.
                                frmDemo.ShowDialog()

                                ' Fillout Select Site ID Combobox
                                get_site_id_list(Application.StartupPath & "\MDPSPCAconfig.xml")

                                ' Allow Profile Controls
                                l_name.Visible = True
                                i_name.Visible = True
                                ' Profile and setup panels become usable only after a login that
                                ' passed the license check.
                                p_profile.Enabled = True
                                p_setup.Enabled = True

                                ' Switch to Profiles Screen
                                o_tabs.SelectedTab = o_tabs_profiles

                                ' Clear Profile Controls
                                Call clear_profile()

                                ' Enable Deactivation Button
                                b_deactivate_2.Visible = True
                                ' The deactivation button replaces its disabled twin; the site id
                                ' drop-down handler swaps them back.
                                b_deactivate_2_disabled.Visible = False
                            End If
                        Else
                            If license_sw = "NOTLICENSED" Then
                                MsgBox("You are not licensed to use this product in stand-a-lone mode.  Please check with support@vendor.example if you feel this message is being displayed in error.", MsgBoxStyle.OkOnly, "Not Licensed")
                            Else
                                ' The message is suppressed when command-line arguments are
                                ' present, but the account controls are hidden either way.
                                If Command() = "" Then MsgBox("The current license count has been reached.  One license has to be removed before your account can be activated.  Please check with support@vendor.example to resolve this issue or deactivate a license to proceed.", MsgBoxStyle.OkOnly, "Max License Count Reached")
                            End If
                            l_account_info.Visible = False
                            l_name.Visible = False
                            i_name.Visible = False
                        End If
                    Else
                        ' Reached only after all five passes returned no rows.
                        MsgBox("Invalid login.  Please verify your login information and try again.  If the problem continues, please contact support@vendor.example.", MsgBoxStyle.OkOnly, "Invalid Login")
                        l_account_info.Visible = False
                        l_name.Visible = False
                        i_name.Visible = False
                    End If
                End If
            End If
        End If

        ' Disable Setup Button until change to update profile occurs
        b_save_setup.BackColor = button_background_normal
        ' Runs on every call, so even a login stopped by an empty field leaves the setup button
        ' showing "normal".
        b_setup_update_normal.Visible = True
        b_setup_update_changed.Visible = False
    End Sub
    ''' <summary>
    ''' Empties every profile input and unbinds the view and list drop-downs from the data that
    ''' sp_login bound. It then rebuilds the tab strip as profiles, setup, web site and login.
    ''' </summary>
    Private Sub clear_profile()

        ' Clear Profile Variables
        i_sp_site_url.Text = ""
        i_list_type.Text = ""
        i_view_name.Text = ""
        i_view_name.DataSource = Nothing
        i_sp_list.Text = ""
        i_sp_list.DataSource = Nothing
        i_document_category.Text = ""
        i_document_category.Items.Clear()
        i_approval_email_address.Text = ""
        i_column_names.Text = ""
        i_column_names.Items.Clear()
        i_column_names_2.Text = ""
        i_column_names_2.Items.Clear()
        i_column_filter_name_1_select.Text = ""
        i_column_filter_operator_1_select.Text = ""
        i_column_filter_value_1_select.Text = ""
        i_column_filter_reset_1_select.Text = ""
        i_column_filter_name_2_select.Text = ""
        i_column_filter_operator_2_select.Text = ""
        i_column_filter_value_2_select.Text = ""
        i_column_filter_reset_2_select.Text = ""

        ' All tabs are removed before any are added, so the order is fixed and no tab appears
        ' twice.
        o_tabs.TabPages.Remove(profiles_tab)
        o_tabs.TabPages.Remove(delete_tab)
        o_tabs.TabPages.Remove(setup_tab)
        o_tabs.TabPages.Remove(web_site_tab)
        o_tabs.TabPages.Remove(login_tab)

        o_tabs.TabPages.Add(profiles_tab)
        ' delete_tab is removed again rather than added, so it stays hidden until sp_login adds it
        ' back.
        o_tabs.TabPages.Remove(delete_tab)
        o_tabs.TabPages.Add(setup_tab)
        o_tabs.TabPages.Add(web_site_tab)
        o_tabs.TabPages.Add(login_tab)

        ' Remove Delete Flag

        i_delete_on_removal.Checked = False
    End Sub
    Private Sub load_history()

        ' This will find the Profile Files according to the shortname specified the site url and the list name

        Dim xmlDoc As XmlDocument
        Dim attr_node As XmlNodeList
        Dim node As XmlNode
        Dim n_cnt As Integer
        Dim n_cnt2 As Integer

        Dim s_node_name As String
        Dim sp_site_name As String
        Dim filename As String
        Dim fileReader As String
        Dim s_field_name As String

        Try
            ' Clearing first stops entries of a previously chosen list from mixing with this
            ' one's.
            i_uploaded_file_list.Items.Clear()
            i_uploaded_file_list.Text = ""

            sp_site_name = LCase((i_sp_site_url.Text))
            sp_site_name = sp_site_name.Replace("https://", "")
            sp_site_name = sp_site_name.Replace("http://", "")

            ' Get History Files
            For Each foundFile As String In Directory.GetFiles(i_profile_folder.Text)

                ' Set Node Name
                s_node_name = "MDPSPC_" & i_site_id.Text & "_" & sp_site_name & "_" & l_list_actual_name.Text

                s_node_name = LCase(s_node_name)

                ' List has Profiles
                If InStr(LCase(foundFile), LCase("MDPSPC_" & i_site_id.Text & "_" & sp_site_name & "_" & l_list_actual_name.Text)) > 0 Then

                    ' Check for History File
                    If InStr(LCase(foundFile), "_history.xml") > 0 Then

                        xmlDoc = New XmlDocument()


                        fileReader = foundFile
                        xmlDoc.Load(fileReader)


                        ' GetElementsByTagName finds History elements at any depth in the file.
                        attr_node = xmlDoc.GetElementsByTagName("History")
                        ' For each entry
                        For Each node In attr_node
                            For n_cnt = 0 To node.ChildNodes.Count - 1


                                ' Check for Element Name
                                s_field_name = node.ChildNodes.Item(n_cnt).Name

                                ' Found Element Name
                                If s_field_name = "File" Then

                                    ' Find attribute and value for file entry
                                    For n_cnt2 = 0 To node.ChildNodes.Item(n_cnt).Attributes.Count - 1

                                        ' Attributes are matched by name, not position. Every
                                        ' MDP_Name is added, so the same name in several files or
                                        ' entries shows more than once.
                                        s_field_name = node.ChildNodes.Item(n_cnt).Attributes.Item(n_cnt2).Name
                                        filename = node.ChildNodes.Item(n_cnt).Attributes.Item(n_cnt2).Value

                                        If s_field_name = "MDP_Name" Then
                                            i_uploaded_file_list.Items.Add(filename)
                                        End If
                                    Next
                                End If

                            Next n_cnt
                        Next

                    End If

                End If
            Next

        Catch ex As Exception
            ' A missing folder or unreadable XML ends the scan. It is logged, and the entries
            ' added before the error stay in the list.
            obreren_log(product_id & ", Load History", "Error(12):  " & ex.ToString)

        End Try


    End Sub

    ''' <summary>
    ''' Both the "changed" and the "normal" setup buttons save the setup.
    ''' </summary>
    Private Sub b_setup_update_changed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_setup_update_changed.Click, b_setup_update_normal.Click
        Call save_setup()
    End Sub

    Private Sub b_save_profile_2_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles b_save_profile_2.MouseHover
        ToolTip1.SetToolTip(b_save_profile_2, "Save this profile")
    End Sub

    Private Sub i_uploaded_file_list_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles i_uploaded_file_list.SelectedIndexChanged
        ' Each selection change reloads the detail for the chosen uploaded file.
        Call load_history_detail()
    End Sub

    Private Sub i_uploaded_category_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles i_uploaded_category.SelectedIndexChanged
        Dim s_list_actual_name As String
        Dim s_list_name As String

        ' Load XML information into controls
        get_list_from_category(i_uploaded_category.Text, s_list_name, s_list_actual_name)
        ' l_list_actual_name must be set before load_history runs, because load_history builds its
        ' file-name pattern from it.
        l_list_name.Text = s_list_name
        l_list_actual_name.Text = s_list_actual_name

        ' Load XML information into controls
        read_sp_configuration()

        ' Load Upload History
        Call load_history()
    End Sub

End Class
