Imports System.Xml
Imports System.IO
Imports System.Security.Cryptography
Imports System.ComponentModel
Imports System.Xml.XPath
Imports System.Windows.Forms.VisualStyles

Partial Public Class frmMainPage


    Inherits System.Windows.Forms.Form

    Private Sub frmMainPage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim xw As XmlTextWriter

        generic_functions.obreren_log("SPCA,  ", "")
        generic_functions.obreren_log("SPCA,  APPLICATION BEGIN", "====================================================================================================")

        generic_functions.obreren_log("SPCA,  APPLICATION VERSION", Application.ProductVersion)


        ' The form is centred on the primary monitor. The divisions give Doubles that Visual Basic
        ' rounds to even when it assigns them to Left. For example, a 1920-pixel-wide screen and
        ' an 801-pixel-wide form give 960 - 400.5 = 559.5, which becomes 560.
        Me.Left = System.Windows.Forms.SystemInformation.PrimaryMonitorSize.Width / 2 - Me.Width / 2
        Me.Top = System.Windows.Forms.SystemInformation.PrimaryMonitorSize.Height / 2 - Me.Height / 2


        Me.Text = My.Application.Info.Title

        'Write configuration file
        Try
            ' Dir returns "" when the file is missing. In that case a skeleton is written that
            ' holds only an empty Configuration root, so later loads succeed but find no Account
            ' elements. The Nothing encoding makes XmlTextWriter write UTF-8.
            If Dir(Application.StartupPath & "\MDPSPCAconfig.xml") = "" Then
                xw = New XmlTextWriter(Application.StartupPath & "\MDPSPCAconfig.xml", Nothing)
                xw.Indentation = 2
                xw.Formatting = Formatting.Indented
                xw.WriteStartDocument()
                xw.WriteStartElement("Configuration")
                xw.WriteEndElement()
                xw.WriteEndDocument()
                xw.Close()
            End If
        Catch ex As Exception
            ' A failure here is only logged. Loading continues, and the same path is still handed
            ' to get_site_id_list below.
            generic_functions.obreren_log(generic_functions.product_id + ", Load", "Error(16):  " & ex.ToString)
        End Try
        ' The wait cursor covers menu creation, the colour walk and the site list load, and is put
        ' back to the arrow after the tab colours are set.
        Me.Cursor = Cursors.WaitCursor

        ' The menu is built first, then the control colours, then the site list is read from the
        ' configuration file that the step above made sure exists.
        create_menu()
        initialize_objects()
        generic_functions.get_site_id_list(Application.StartupPath & "\MDPSPCAconfig.xml")




        ' These come after initialize_objects, so they override the colours that the walk gave
        ' these two controls.
        o_setup_help.BackColor = generic_functions.panel_background_normal
        o_login_help.BackColor = generic_functions.panel_background_normal

        o_profile_changed.Checked = False
        o_setup_has_changed.Checked = False


        ' The login tab is selected before the other four are removed, so it stays the current
        ' page.
        o_tabs.SelectedTab = o_tabs_login


        o_tabs_profiles.BackColor = generic_functions.tab_background_normal
        o_tabs_delete.BackColor = generic_functions.tab_background_normal
        o_tabs_setup.BackColor = generic_functions.tab_background_normal
        o_tabs_web_site.BackColor = generic_functions.tab_background_normal
        o_tabs_login.BackColor = generic_functions.tab_background_normal
        Me.Cursor = Cursors.Arrow

        ' The references are taken by index before any removal, because removing a page shifts the
        ' indices of the pages after it. The code relies on the designer order: profiles, delete,
        ' setup, web site, login.
        profiles_tab = o_tabs.TabPages.Item(0)
        delete_tab = o_tabs.TabPages.Item(1)
        setup_tab = o_tabs.TabPages.Item(2)
        web_site_tab = o_tabs.TabPages.Item(3)
        login_tab = o_tabs.TabPages.Item(4)

        ' Removal is by reference, so the order of these calls does not matter. Afterwards only
        ' the login page is left in the tab control.
        o_tabs.TabPages.Remove(profiles_tab)
        o_tabs.TabPages.Remove(delete_tab)
        o_tabs.TabPages.Remove(setup_tab)
        o_tabs.TabPages.Remove(web_site_tab)


        o_statusbar.BackColor = generic_functions.panel_background_normal

    End Sub
    ''' <summary>
    ''' Both handlers decide what to do by comparing the clicked item's Text, ampersands included,
    ''' with literal strings. Any caption changed here must be changed in their Select Case as well.
    ''' </summary>
    Private Sub create_menu()
        Dim mainMenu1 As New MainMenu()
        Dim miFile As New MenuItem("&File")
        Dim miFileExit As New MenuItem()

        Dim miHelp As New MenuItem("&Help")
        Dim miHelpContents As New MenuItem()
        Dim miAbout As New MenuItem


        mainMenu1.MenuItems.Add(miFile)
        mainMenu1.MenuItems.Add(miHelp)

        miFileExit.Text = "E&xit"
        miFile.MenuItems.Add(miFileExit)
        AddHandler miFileExit.Click, AddressOf menuFile_Click

        miHelpContents.Text = "&Help Contents"
        miHelp.MenuItems.Add(miHelpContents)
        AddHandler miHelpContents.Click, AddressOf menuHelp_Click

        miAbout.Text = "&About"
        miHelp.MenuItems.Add(miAbout)
        ' About is routed to the same handler as Help Contents and is told apart only by its text.
        AddHandler miAbout.Click, AddressOf menuHelp_Click

        Me.Menu = mainMenu1

    End Sub
    Private Sub menuFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim v As String

        ' The Text property is read late-bound on the Object sender.
        v = sender.text.ToString
        Select Case v
            ' End stops the application at once, without the usual form closing events.
            Case "E&xit"
                End
        End Select
    End Sub
    Private Sub menuHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim v As String


        v = sender.text.ToString
        Select Case v
            Case "&Help Contents"
                Try
                    generic_functions.open_in_default_program(Path.Combine(Application.StartupPath, "SPCAHelp.pdf"))
                Catch ex As Exception
                    generic_functions.obreren_log(generic_functions.product_id + ", Menu Help", "Error(56):  " & ex.ToString)
                    ' Any exception from opening the PDF, not only a missing reader, leads to this
                    ' message after being logged.
                    MsgBox("There is a problem loading the PDF help file.  This may be due to the fact that Adobe Acrobat Reader is not installed.  Please select the HTML version.", MsgBoxStyle.OkOnly, "PDF Error")
                End Try
            Case "&About"
                frmAbout.ShowDialog()
        End Select

    End Sub
    ''' <summary>
    ''' Colours the control tree six levels deep by position and name prefix. Each level is walked
    ''' with its own nested loop, so controls deeper than the sixth level keep their designer
    ''' colours.
    ''' </summary>
    Private Sub initialize_objects()

        For Each ctrl As Control In Me.Controls
            Debug.Print(ctrl.Name)
            ' Every top-level control gets Cyan, whatever its name.
            ctrl.BackColor = System.Drawing.Color.Cyan

            For Each ctrl2 As Control In ctrl.Controls
                Debug.Print(ctrl2.Name)
                ' Every second-level control gets the tab body colour, without a name check.
                ctrl2.BackColor = generic_functions.tab_body_background_normal

                For Each ctrl3 As Control In ctrl2.Controls
                    Debug.Print(ctrl3.Name)
                    ' At the third level only names starting with p_ are recoloured.
                    If ctrl3.Name.StartsWith("p_") Then
                        ctrl3.BackColor = generic_functions.panel_background_normal
                    End If
                    For Each ctrl4 As Control In ctrl3.Controls
                        Debug.Print(ctrl4.Name)
                        ' From the fourth level down, names starting with b_ or i_ get the button
                        ' colour.
                        If ctrl4.Name.StartsWith("b_") Then
                            ctrl4.BackColor = generic_functions.button_background_normal
                        End If
                        If ctrl4.Name.StartsWith("i_") Then
                            ctrl4.BackColor = generic_functions.button_background_normal
                        End If

                        For Each ctrl5 As Control In ctrl4.Controls
                            Debug.Print(ctrl5.Name)

                            If ctrl5.Name.StartsWith("b_") Then
                                ctrl5.BackColor = generic_functions.button_background_normal
                            End If
                            If ctrl5.Name.StartsWith("i_") Then
                                ctrl5.BackColor = generic_functions.button_background_normal
                            End If
                            For Each ctrl6 As Control In ctrl5.Controls
                                Debug.Print(ctrl6.Name)
                                If ctrl6.Name.StartsWith("b_") Then
                                    ctrl6.BackColor = generic_functions.button_background_normal
                                End If
                                If ctrl6.Name.StartsWith("i_") Then
                                    ctrl6.BackColor = generic_functions.button_background_normal
                                End If
                            Next

                        Next

                    Next

                Next

            Next
        Next
        ' This runs after the walk, so this control ends up with the panel colour whatever level
        ' it sits at.
        i_use_my_box_account.BackColor = generic_functions.panel_background_normal


    End Sub
    ''' <summary>
    ''' Loads the profile folder for the current site from the local configuration file. For that
    ''' site it then fetches the web account row with account_type BOX and decrypts its four stored
    ''' fields into the box_* variables and text boxes.
    ''' </summary>
    Private Sub read_configuration()
        Dim this_store_number As String
        Dim this_XPath As String
        Dim this_encrypted_password As String
        Dim this_index As Integer = 0

        generic_functions.obreren_log("SPCA, Read Configuration", "Routine Begin")

        Try

            ' These are cleared first so that a site with no match, an inactive row or an
            ' exception shows empty fields instead of the previous values.
            box_password = ""
            box_login = ""
            box_api_key = ""
            box_authorization_ticket = ""
            i_use_my_box_account.Checked = False


            Dim dDoc As XmlDocument
            Dim NL As XmlNodeList
            Dim N As XmlNode

            dDoc = New XmlDocument
            dDoc.Load(Application.StartupPath & "\MDPSPCAconfig.xml")


            ' GetElementsByTagName finds Account elements at any depth in the document.
            NL = dDoc.GetElementsByTagName("Account")


            For Each N In NL
                For this_index2 = 0 To N.ChildNodes.Count - 1
                    ' The Site_ID value persists across later children and across later Account
                    ' elements. A Profile_Folder is therefore judged by the most recent Site_ID,
                    ' which must come before it.
                    If N.ChildNodes.Item(this_index2).Name = "Site_ID" Then
                        this_store_number = N.ChildNodes.Item(this_index2).InnerText
                    End If

                    If N.ChildNodes.Item(this_index2).Name = "Profile_Folder" Then
                        If this_store_number = i_site_id.Text Then
                            If IO.Directory.Exists(N.ChildNodes.Item(this_index2).InnerText) Then
                                i_profile_folder.Text = N.ChildNodes.Item(this_index2).InnerText
                            Else
                                ' When the stored folder no longer exists, the startup folder is
                                ' used and save_setup is called.
                                i_profile_folder.Text = Application.StartupPath
                                save_setup()
                            End If
                            o_previous_profile_folder.Text = i_profile_folder.Text
                        End If
                    End If



                    ' The this_index flag makes the web lookup run only once per call. It runs on
                    ' the first child node met after a matching Site_ID, even if that node is not
                    ' Profile_Folder.
                    If this_store_number = i_site_id.Text And this_index = 0 Then
                        this_index = -1
                        this_XPath = "SELECT *,'[" & Now() & "]' as ROWDATE,'[ROWEND]' as ROWEND "
                        this_XPath = this_XPath & "from obreren_ftp "
                        this_XPath = this_XPath & "where site_id = '[SID]' "
                        this_XPath = this_XPath & "and account_type = 'BOX' "
                        this_XPath = this_XPath & "and " & random_and_for_query()
                        webdata_sql = this_XPath
                        ' The modal webdata form runs webdata_sql. Its results are read back
                        ' through webdata_rowcnt and webdata_fields, and only row 1 is used here.
                        webdata.ShowDialog()

                        If webdata_rowcnt > 0 Then
                            ' Only an active value of exactly "Y" checks the box and loads
                            ' credentials. Any other value leaves the fields as cleared above.
                            If webdata_fields(1, get_column_id("active")) = "Y" Then
                                i_use_my_box_account.Checked = True
                                this_encrypted_password = webdata_fields(1, get_column_id("box_password"))
                                ' All four fields are decrypted with the same RijndaelSimple
                                ' parameters, one after another through the same temporary
                                ' variable.
                                box_password = RijndaelSimple.Decrypt(this_encrypted_password, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)
                                this_encrypted_password = webdata_fields(1, get_column_id("box_login"))
                                box_login = RijndaelSimple.Decrypt(this_encrypted_password, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)
                                this_encrypted_password = webdata_fields(1, get_column_id("box_api_key"))
                                box_api_key = RijndaelSimple.Decrypt(this_encrypted_password, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)
                                this_encrypted_password = webdata_fields(1, get_column_id("box_authorization_ticket"))
                                box_authorization_ticket = RijndaelSimple.Decrypt(this_encrypted_password, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)
                            Else
                                i_use_my_box_account.Checked = False
                            End If
                        End If


                    End If

                Next

            Next
        Catch ex As Exception
            ' After an exception, later Accounts are not read. Any box values decrypted before the
            ' failure are kept.
            generic_functions.obreren_log("SPCA, Read Configuration", "Error(17):  " & ex.ToString)
        End Try


        ' This sits outside the Try, so the text boxes are filled even after an error, with
        ' whatever values were reached.
        o_box_password.Text = box_password
        o_box_login.Text = box_login
        o_box_api_key.Text = box_api_key
        o_box_authorization_ticket.Text = box_authorization_ticket

        ' An empty ticket leaves the status label with whatever text it already had.
        If o_box_authorization_ticket.Text <> "" Then
            l_box_validation_status.Text = "Validation Successful"
        End If


        generic_functions.obreren_log("SPCA, Read Configuration", "Routine End")

    End Sub
    ''' <summary>
    ''' Looks up this machine and Windows user's profile folder through the web query. It then reads
    ''' that folder's configuration file and fills the category approval grid with the Approval
    ''' entries of the current site.
    ''' </summary>
    Private Sub read_sp_configuration()
        Dim this_profile_folder As String
        Dim this_store_number As String
        Dim this_attribute As String
        Dim this_category As String
        Dim this_list_type As String
        Dim this_email As String
        Dim this_pending As String
        Dim this_value As String
        Dim this_sql As String

        generic_functions.obreren_log(generic_functions.product_id + ", Read SP Configuration", "Routine Begin")

        ' The grid is cleared before the Try, so it stays empty if the read fails.
        i_category_approval_list.Rows.Clear()

        Try

            this_sql = "SELECT *,'[" & Now() & "]' as ROWDATE,'[ROWEND]' as ROWEND "
            this_sql = this_sql & "from obreren_client_folder "
            this_sql = this_sql & "where site_id = '[SID]' "
            this_sql = this_sql & "and folder_type = 'PROFILE' "
            ' Single quotes in the machine and user names are doubled so they stay inside the SQL
            ' literals.
            this_sql = this_sql & "and computer_id = '" & Environment.MachineName.Replace("'", "''") & "' "
            this_sql = this_sql & "and security_id = '" & Environment.UserName.Replace("'", "''") & "' "
            this_sql = this_sql & "and client_application = 'SPC' "
            this_sql = this_sql & "and " & random_and_for_query()
            webdata_sql = this_sql
            webdata.ShowDialog()

            If webdata_rowcnt > 0 Then
                this_profile_folder = webdata_fields(1, get_column_id("folder"))
            End If


            Dim dDoc As XmlDocument
            Dim NL As XmlNodeList
            Dim N As XmlNode

            dDoc = New XmlDocument
            ' With no result row the folder stays Nothing and the path becomes just
            ' \MDPSPCconfig.xml. A load failure goes to the catch, which skips the flag reset
            ' below.
            dDoc.Load(this_profile_folder & "\MDPSPCconfig.xml")


            NL = dDoc.GetElementsByTagName("Account")


            For Each N In NL
                For this_index2 = 0 To N.ChildNodes.Count - 1
                    If N.ChildNodes.Item(this_index2).Name = "Site_ID" Then
                        this_store_number = N.ChildNodes.Item(this_index2).InnerText
                    End If
                    ' The site test is applied to each child, so only children that follow a
                    ' matching Site_ID within the same walk are used.
                    If this_store_number = i_site_id.Text Then
                        'Category Approval list
                        If N.ChildNodes.Item(this_index2).Name = "Enable_Category_Approval" Then
                            ' Only "yes", in any letter case, enables the grid; any other text
                            ' disables it.
                            If LCase(N.ChildNodes.Item(this_index2).InnerText) = "yes" Then
                                i_category_approval_list.Enabled = True

                            Else
                                i_category_approval_list.Enabled = False

                            End If
                        End If

                        If N.ChildNodes.Item(this_index2).Name = "Approval" Then
                            this_category = ""
                            this_list_type = ""
                            this_email = ""
                            this_pending = ""
                            ' Attribute names are matched exactly, case included, and a repeated
                            ' attribute keeps its last value.
                            For this_index3 = 0 To N.ChildNodes.Item(this_index2).Attributes.Count - 1
                                this_attribute = N.ChildNodes.Item(this_index2).Attributes.Item(this_index3).Name
                                this_value = N.ChildNodes.Item(this_index2).Attributes.Item(this_index3).Value
                                If this_attribute = "Category" Then
                                    this_category = this_value
                                End If
                                If this_attribute = "Required" Then
                                    this_list_type = this_value
                                End If
                                If this_attribute = "Email_Address" Then
                                    this_email = this_value
                                End If
                                If this_attribute = "Pending_Review" Then
                                    this_pending = this_value
                                End If

                            Next


                            ' An Approval element without a Category attribute, or with an empty
                            ' one, is skipped.
                            If this_category <> "" Then

                                add_category_to_list(this_list_type, this_category, this_email, this_pending)
                            End If
                        End If
                    End If
                Next
            Next
            ' The changed flag is cleared only after a read finishes without an exception.
            o_setup_has_changed.Checked = False
        Catch ex As Exception
            generic_functions.obreren_log(generic_functions.product_id + ", Read SP Configuration", "Error(57):  " & ex.ToString)
        End Try

        generic_functions.obreren_log(generic_functions.product_id + ", Read SP Configuration", "Routine End")

    End Sub

    Public Shared Function CleanUrl(ByVal url As String) As String
        Dim retVal = url

        If (retVal.Chars(retVal.Length - 1) = "/"c) Then
            retVal = retVal.Substring(0, (retVal.Length - 1))
        End If

        Return retVal
    End Function


    ''' <summary>
    ''' Builds the current view's URL, fetches the list and view XML from WSlists, shows the list's
    ''' Fields XML, and fills o_view_column_names from the view's FieldRef attributes.
    ''' </summary>
    Private Sub reload_xml_columns()

        Debug.Print("Private Sub reload_xml_columns")

        Me.Cursor = Cursors.WaitCursor
        Try
            ' DoEvents lets pending window messages, such as the cursor change, be processed
            ' before the web calls.
            Application.DoEvents()
            Debug.Print("TMP VIEW NAME: " & tmp_view_name)
            defaultViewurl = String.Format("{0}{1}", CleanUrl(i_sp_site_url.Text), GetValuefromSelected(i_view_name.SelectedItem, "Url"))


            Dim this_guid_list As String = GetValuefromSelected(i_sp_list.SelectedItem, "ID")
            Dim this_guid_view As String = GetValuefromSelected(i_view_name.SelectedItem, "Name")
            txtbGuidList.Text = this_guid_list
            txtbGuidView.Text = this_guid_view
            Dim listAndView As XmlNode = WSlists.GetListAndView(this_guid_list, this_guid_view)
            ' Only the first node returned by the query is formatted for display.
            o_all_columns.Text = FormatToAllXML(RunXPathQuery(listAndView, "/sp:ListAndView/sp:List/sp:Fields")(0))

            Dim this_xml As String

            ' The view's ViewFields XML is prefixed with an XML declaration before parsing.
            this_xml = "<?xml version='1.0'?>" & RunXPathQuery(listAndView, "/sp:ListAndView/sp:View/sp:ViewFields")(0).OuterXml
            this_xml = this_xml.Replace("<ViewFields xmlns=""http://schemas.microsoft.com/sharepoint/soap/"">", "<ViewFields>")
            o_view_column_names.Items.Clear()

            Using reader As XmlReader = XmlReader.Create(New StringReader(this_xml))
                ' Parse the file and collect the names of the view's columns.
                While reader.Read()

                    Select Case reader.NodeType
                        Case XmlNodeType.Element
                            Try
                                ' Name is the qualified name, so an unprefixed FieldRef matches
                                ' whether or not a namespace declaration is still present.
                                If reader.Name = "FieldRef" Then
                                    If reader.HasAttributes Then
                                        While reader.MoveToNextAttribute()
                                            Debug.Print(reader.Name & " - " & reader.Value)
                                            ' Every attribute of a FieldRef is added as an entry,
                                            ' so a FieldRef with two attributes contributes two
                                            ' list items.
                                            o_view_column_names.Items.Add(reader.Value)
                                        End While
                                    End If
                                End If
                            Catch ex As Exception
                                ' An error on one element is logged and reading goes on with the
                                ' next node.
                                generic_functions.obreren_log(generic_functions.product_id + ", Reload XML Columns", "Error(18):  " & ex.ToString)
                            End Try
                    End Select
                End While
            End Using

        Catch ex As Exception
            generic_functions.obreren_log(generic_functions.product_id + ", Reload XML Columns", "Error(19):  " & ex.ToString)
        End Try
        ' The cursor is restored outside the Try, so it also returns after an error.
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Rebuilds i_column_names as a copy of i_column_names_2. Each source row must have at least
    ''' three subitems, because the first three are read directly.
    ''' </summary>
    Private Sub reload_columns()
        Dim a_row As String()
        Dim this_listview_item As ListViewItem

        Debug.Print("Private Sub reload_columns")
        i_column_names.Items.Clear()


        For column_index = 0 To i_column_names_2.Items.Count - 1
            ' New String(3) makes four slots, of which only the first three are filled.
            a_row = New String(3) {}
            a_row(0) = i_column_names_2.Items(column_index).SubItems(0).Text
            a_row(1) = i_column_names_2.Items(column_index).SubItems(1).Text
            a_row(2) = i_column_names_2.Items(column_index).SubItems(2).Text
            this_listview_item = New ListViewItem(a_row)
            i_column_names.Items.Add(this_listview_item)

            Debug.Print(i_column_names_2.Items(column_index).SubItems(0).Text)

        Next


    End Sub


End Class
