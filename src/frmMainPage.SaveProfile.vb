' Saves the profile page's current settings into a per-site, per-user XML profile file. Any stored
' profile with the same site, list and category is replaced, and all other profiles are kept.
' save_profile checks the required fields and makes sure the profile file exists. It then reads
' every stored Profile element into fixed-size arrays, streams the kept ones and the new one into
' a temporary file, and copies that file over the real one. Custom credentials are encrypted
' through RijndaelSimple before they are written, and the profile folder is then recorded for this
' machine and user through the webdata dialog with a select followed by an insert or an update.
#Region " Imports "

Imports System
Imports System.IO
Imports System.Xml
Imports System.Security.Cryptography

Imports System.Collections.Generic
#End Region

Partial Public Class frmMainPage
    Inherits System.Windows.Forms.Form

#Region " PROFILE PAGE CODE "
    ''' <summary>
    ''' Reads form controls directly and returns nothing; success or failure is reported only
    ''' through message boxes and the log. A validation failure returns before any file is touched.
    ''' A failure before the copy step leaves the stored profile file unchanged.
    ''' </summary>
    Private Sub save_profile()
        Dim o_internal_name As String
        Dim current_node_name As String = ""
        Dim current_attr_name As String = ""
        Dim x As Integer
        Dim parent_index As Integer
        Dim root_site_node_name As String = ""
        Dim root_list_node_name As String = ""
        Dim root_category_node_name As String = ""
        Dim root_source_node_name As String = ""
        Dim root_approval_email_address_node_name As String = ""
        Dim root_view_node_name As String = ""
        Dim root_view_guid_node_name As String = ""
        Dim root_actual_list_name As String = ""
        Dim root_delete_on_removal As String = ""
        Dim browser_credential_user_id As String = ""
        Dim email_address As String = ""
        Dim string_out As String = ""
        ' The arrays run from 0 to max_profile_limit, so they hold 101 stored profiles. A file
        ' with more Profile elements, or a profile with more than 101 Column elements, raises an
        ' index error inside the read loop. That error is logged and rethrown, and the save stops
        ' with the generic error message.
        Dim max_profile_limit As Integer = 100
        ' parent_array slots per profile are 0 Site, 1 List, 2 Category, 3 Source, 4
        ' Approval_Email_Address, 5 View_Name, 6 View_GUID, 7 Actual_List and 8 Document_Removal;
        ' slot 9 is never filled here.
        Dim parent_array(max_profile_limit, 9) As String
        ' credential_array slots 0 to 3 hold the Credentials attributes Type, Domain, User_ID and
        ' User_Password as read from the file, so values that are already encrypted are copied
        ' back unchanged.
        Dim credential_array(max_profile_limit, 4) As String
        ' The second index picks Filter1 (0) or Filter2 (1); the third holds Column, Operator,
        ' Column_Value, Column_Type and Reset_Value in slots 0 to 4.
        Dim filter_array(max_profile_limit, 2, 5) As String
        ' Holds DisplayName, StaticName and Type in slots 0 to 2 for each Column element of each
        ' profile, in file order.
        Dim column_array(max_profile_limit, 100, 3) As String
        ' Used here only as a validation flag: it stays -1 when every required value is present
        ' and is set to 0 when any is missing.
        Dim filter_index As Integer = -1

        Dim list_update As String

        ' An empty profile folder falls back to the application's startup folder before
        ' validation, so the folder line in the message below appears only if that path is empty
        ' too.
        If i_profile_folder.Text = "" Then i_profile_folder.Text = System.Windows.Forms.Application.StartupPath

        If i_document_category.Text = "" Then filter_index = 0
        If i_sp_list.Text = "" Then filter_index = 0
        If i_column_names.SelectedItems.Count = 0 Then filter_index = 0
        If filter_index = 0 Then
            ' The message lists every missing value at once, one indented line each, and the
            ' method then exits without writing anything.
            string_out = "To save this profile, the following data values must not be blank:" + vbCrLf
            If i_profile_folder.Text = "" Then string_out = string_out + "     - Profile Folder" + vbCrLf
            If i_document_category.Text = "" Then string_out = string_out + "     - Document Category" + vbCrLf
            If i_sp_list.Text = "" Then string_out = string_out + "     - List or Library Selection" + vbCrLf
            If i_column_names.SelectedItems.Count = 0 Then string_out = string_out + "     - Selected Columns" + vbCrLf

            MsgBox(string_out, MsgBoxStyle.OkOnly, "Missing Profile Values")
            Exit Sub
        End If

        ' Profiles are kept per site id and per Windows user. For example, folder C:\P, site id 7
        ' and user user1 give C:\P\MDPSPCA_7_user1.xml, and the new content is first written to
        ' C:\P\new_MDPSPCA_7_user1.xml.
        Dim i_fso_file As String = i_profile_folder.Text + "\MDPSPCA_" + i_site_id.Text + "_" + Environment.UserName + ".xml"
        Dim i_fso_file_update As String = i_profile_folder.Text + "\new_MDPSPCA_" + i_site_id.Text + "_" + Environment.UserName + ".xml"

        ' When the profile file doesn't exist yet (Dir returns an empty string), a skeleton
        ' holding a Library element with one empty Profile element is created, which gives the
        ' loader below a valid document to read.
        Try

            If Dir(i_fso_file) = "" Then
                Dim writer As New XmlTextWriter(i_fso_file, Nothing)
                writer.Indentation = 2
                writer.Formatting = Xml.Formatting.Indented

                writer.WriteStartDocument()

                writer.WriteStartElement("Library")
                Dim root_node As String = "Profile"

                writer.WriteStartElement(root_node)

                writer.WriteEndElement()   'rootnode

                writer.WriteEndElement()  'library
                writer.WriteEndDocument()
                writer.Close()
            End If


        Catch ex As Exception
            ' Errors here are logged and swallowed. A missing folder then fails again when the
            ' temporary file is opened below, where the outer handler shows the invalid-folder
            ' message.
            generic_functions.obreren_log(generic_functions.product_id + ", Save Profile", "Error(1):  " + ex.ToString)
        End Try

        ' Declared outside the Try so the outer handler can release the temporary file if any
        ' later step throws.
        Dim update_writer As XmlTextWriter = Nothing
        Try

            ' Every kept profile and the new one are streamed into the temporary file; the real
            ' file is overwritten only after this document has been closed.
            Dim writer As New XmlTextWriter(i_fso_file_update, Nothing)
            update_writer = writer
            writer.Indentation = 2
            writer.Formatting = Xml.Formatting.Indented

            writer.WriteStartDocument()

            writer.WriteStartElement("Library")

            Try

                Dim doc As New XmlDocument()
                ' The stored file is loaded whole, so its Profile elements can be rewritten into
                ' the temporary file one by one.
                doc.Load(i_fso_file)

                Dim contactList As XmlNodeList
                Dim root_node As String = "Profile"

                ' GetElementsByTagName returns Profile elements at any depth in document order,
                ' including the empty one a fresh skeleton holds.
                contactList = doc.GetElementsByTagName(root_node)

                parent_index = -1

                For Each parent_node As XmlNode In contactList

                    ' Counts every Profile element found, whether kept or not, and selects the row
                    ' of each array used for it.
                    parent_index = parent_index + 1

                    Diagnostics.Debug.Print(parent_node.Name + "!!!!!!!!!!!!!!!!")
                    root_site_node_name = ""
                    root_list_node_name = ""
                    root_actual_list_name = ""
                    root_category_node_name = ""

                    If parent_node.NodeType = XmlNodeType.XmlDeclaration Then
                        Continue For
                    End If
                    ' Counts the Column elements of this profile. It stays -1 when there are none,
                    ' so the column write loop below runs zero times.
                    x = -1
                    ' Element names are matched case-sensitively, while attribute names in the
                    ' Select below are compared after LCase, so "user_id" and "User_ID" both
                    ' match. If an element appears twice, its last value is the one kept in the
                    ' array.
                    For index As Integer = 0 To parent_node.ChildNodes.Count - 1
                        If parent_node.ChildNodes.Item(index).Name = "Site" Then
                            root_site_node_name = parent_node.ChildNodes.Item(index).InnerText
                            parent_array(parent_index, 0) = root_site_node_name
                        End If
                        If parent_node.ChildNodes.Item(index).Name = "List" Then
                            root_list_node_name = parent_node.ChildNodes.Item(index).InnerText
                            parent_array(parent_index, 1) = root_list_node_name
                        End If
                        If parent_node.ChildNodes.Item(index).Name = "Category" Then
                            root_category_node_name = parent_node.ChildNodes.Item(index).InnerText
                            parent_array(parent_index, 2) = root_category_node_name
                        End If
                        If parent_node.ChildNodes.Item(index).Name = "Source" Then
                            root_source_node_name = parent_node.ChildNodes.Item(index).InnerText
                            parent_array(parent_index, 3) = root_source_node_name
                        End If
                        If parent_node.ChildNodes.Item(index).Name = "Approval_Email_Address" Then
                            root_approval_email_address_node_name = parent_node.ChildNodes.Item(index).InnerText
                            parent_array(parent_index, 4) = root_approval_email_address_node_name
                        End If
                        If parent_node.ChildNodes.Item(index).Name = "View_Name" Then
                            root_view_node_name = parent_node.ChildNodes.Item(index).InnerText
                            parent_array(parent_index, 5) = root_view_node_name
                        End If
                        If parent_node.ChildNodes.Item(index).Name = "View_GUID" Then
                            root_view_guid_node_name = parent_node.ChildNodes.Item(index).InnerText
                            parent_array(parent_index, 6) = root_view_guid_node_name
                        End If
                        If parent_node.ChildNodes.Item(index).Name = "Actual_List" Then
                            root_actual_list_name = parent_node.ChildNodes.Item(index).InnerText
                            parent_array(parent_index, 7) = root_actual_list_name
                        End If
                        If parent_node.ChildNodes.Item(index).Name = "Document_Removal" Then
                            root_delete_on_removal = parent_node.ChildNodes.Item(index).InnerText
                            parent_array(parent_index, 8) = root_delete_on_removal
                        End If
                        ' Credentials, Filter1, Filter2 and Column carry their data in attributes
                        ' rather than inner text; any other element name is ignored.
                        Select Case parent_node.ChildNodes.Item(index).Name
                            Case "Credentials"
                                For index_1 = 0 To parent_node.ChildNodes.Item(index).Attributes.Count - 1
                                    current_attr_name = parent_node.ChildNodes.Item(index).Attributes.Item(index_1).Name
                                    current_node_name = parent_node.ChildNodes.Item(index).Attributes.Item(index_1).Value
                                    If LCase(current_attr_name) = "type" Then credential_array(parent_index, 0) = current_node_name
                                    If LCase(current_attr_name) = "domain" Then credential_array(parent_index, 1) = current_node_name
                                    If LCase(current_attr_name) = "user_id" Then credential_array(parent_index, 2) = current_node_name
                                    If LCase(current_attr_name) = "user_password" Then credential_array(parent_index, 3) = current_node_name
                                Next

                            Case "Filter1"
                                For index_1 = 0 To parent_node.ChildNodes.Item(index).Attributes.Count - 1
                                    current_attr_name = parent_node.ChildNodes.Item(index).Attributes.Item(index_1).Name
                                    current_node_name = parent_node.ChildNodes.Item(index).Attributes.Item(index_1).Value
                                    If LCase(current_attr_name) = "column" Then filter_array(parent_index, 0, 0) = current_node_name
                                    If LCase(current_attr_name) = "operator" Then filter_array(parent_index, 0, 1) = current_node_name
                                    If LCase(current_attr_name) = "column_value" Then filter_array(parent_index, 0, 2) = current_node_name
                                    If LCase(current_attr_name) = "column_type" Then filter_array(parent_index, 0, 3) = current_node_name
                                    If LCase(current_attr_name) = "reset_value" Then filter_array(parent_index, 0, 4) = current_node_name
                                Next

                            Case "Filter2"
                                For index_1 = 0 To parent_node.ChildNodes.Item(index).Attributes.Count - 1
                                    current_attr_name = parent_node.ChildNodes.Item(index).Attributes.Item(index_1).Name
                                    current_node_name = parent_node.ChildNodes.Item(index).Attributes.Item(index_1).Value
                                    If LCase(current_attr_name) = "column" Then filter_array(parent_index, 1, 0) = current_node_name
                                    If LCase(current_attr_name) = "operator" Then filter_array(parent_index, 1, 1) = current_node_name
                                    If LCase(current_attr_name) = "column_value" Then filter_array(parent_index, 1, 2) = current_node_name
                                    If LCase(current_attr_name) = "column_type" Then filter_array(parent_index, 1, 3) = current_node_name
                                    If LCase(current_attr_name) = "reset_value" Then filter_array(parent_index, 1, 4) = current_node_name
                                Next

                            Case "Column"
                                ' Each Column element takes the next row of column_array for this
                                ' profile, so columns are rewritten in their stored order.
                                x = x + 1
                                For index_1 = 0 To parent_node.ChildNodes.Item(index).Attributes.Count - 1
                                    current_attr_name = parent_node.ChildNodes.Item(index).Attributes.Item(index_1).Name
                                    current_node_name = parent_node.ChildNodes.Item(index).Attributes.Item(index_1).Value
                                    If LCase(current_attr_name) = "displayname" Then column_array(parent_index, x, 0) = current_node_name
                                    If LCase(current_attr_name) = "staticname" Then column_array(parent_index, x, 1) = current_node_name
                                    If LCase(current_attr_name) = "type" Then column_array(parent_index, x, 2) = current_node_name
                                Next

                            Case Else

                        End Select
                    Next

                    email_address = parent_array(parent_index, 0)

                    email_address = email_address + parent_array(parent_index, 1)

                    email_address = email_address + parent_array(parent_index, 2)

                    string_out = i_sp_site_url.Text
                    string_out = string_out + i_sp_list.Text

                    string_out = string_out + i_document_category.Text

                    If string_out <> email_address Then
                        ' Stored profiles missing a site, list or category are also dropped. An
                        ' unset array entry is Nothing, which VB compares equal to "", so the
                        ' empty Profile of a fresh skeleton is dropped this way.
                        If parent_array(parent_index, 0) <> "" And parent_array(parent_index, 1) <> "" And parent_array(parent_index, 2) <> "" Then
                            ' A kept profile is rewritten in a fixed element order whatever its
                            ' order in the file. Credentials, Filter1 and Filter2 are written even
                            ' if the stored profile lacked them.
                            writer.WriteStartElement(parent_node.Name)
                            writer.WriteElementString("Site", parent_array(parent_index, 0))
                            writer.WriteElementString("List", parent_array(parent_index, 1))
                            writer.WriteElementString("Actual_List", parent_array(parent_index, 7))
                            writer.WriteElementString("Category", parent_array(parent_index, 2))
                            writer.WriteElementString("Approval_Email_Address", parent_array(parent_index, 4))
                            writer.WriteElementString("Source", parent_array(parent_index, 3))
                            writer.WriteElementString("View_Name", parent_array(parent_index, 5))
                            writer.WriteElementString("View_GUID", parent_array(parent_index, 6))
                            writer.WriteElementString("Document_Removal", parent_array(parent_index, 8))

                            writer.WriteStartElement("Credentials")
                            writer.WriteAttributeString("Type", credential_array(parent_index, 0))
                            writer.WriteAttributeString("Domain", credential_array(parent_index, 1))
                            writer.WriteAttributeString("User_ID", credential_array(parent_index, 2))
                            writer.WriteAttributeString("User_Password", credential_array(parent_index, 3))
                            writer.WriteEndElement()

                            writer.WriteStartElement("Filter1")
                            writer.WriteAttributeString("Column", filter_array(parent_index, 0, 0))
                            writer.WriteAttributeString("Operator", filter_array(parent_index, 0, 1))
                            writer.WriteAttributeString("Column_Value", filter_array(parent_index, 0, 2))
                            writer.WriteAttributeString("Column_Type", filter_array(parent_index, 0, 3))
                            writer.WriteAttributeString("Reset_Value", filter_array(parent_index, 0, 4))
                            writer.WriteEndElement()
                            writer.WriteStartElement("Filter2")
                            writer.WriteAttributeString("Column", filter_array(parent_index, 1, 0))
                            writer.WriteAttributeString("Operator", filter_array(parent_index, 1, 1))
                            writer.WriteAttributeString("Column_Value", filter_array(parent_index, 1, 2))
                            writer.WriteAttributeString("Column_Type", filter_array(parent_index, 1, 3))
                            writer.WriteAttributeString("Reset_Value", filter_array(parent_index, 1, 4))
                            writer.WriteEndElement()

                            ' Writes exactly the x + 1 columns read for this profile.
                            For inx As Integer = 0 To x
                                writer.WriteStartElement("Column")
                                writer.WriteAttributeString("DisplayName", column_array(parent_index, inx, 0))
                                writer.WriteAttributeString("StaticName", column_array(parent_index, inx, 1))
                                writer.WriteAttributeString("Type", column_array(parent_index, inx, 2))
                                writer.WriteEndElement()
                            Next
                            ' Closes the rewritten Profile element.
                            writer.WriteEndElement()
                        End If
                    End If
                Next parent_node

            Catch ex As Exception
                ' Stored profiles that can't be read whole stop the save: the original file is kept
                ' and the outer handler reports the error.
                generic_functions.obreren_log(generic_functions.product_id + ", Save Profile", "Error(2):  " + ex.ToString)
                Throw
            End Try

            ' The new profile follows all kept ones, so it ends up last in the file. The list and
            ' category were checked above but the site URL was not, so this test keeps a profile
            ' with an empty site from being written.
            If i_sp_site_url.Text <> "" And i_sp_list.Text <> "" And i_document_category.Text <> "" Then
                ' The view argument is the view GUID with the site prefix and every slash removed.
                ' The fourth argument is read back below as the internal list name used for
                ' Actual_List and Source.
                Call get_internal_list_name(i_sp_site_url.Text, i_sp_list.Text, Replace(i_sp_site_url.Text + "/" + i_view_guid.Text, i_sp_site_url.Text, "").Replace("/", ""), o_internal_name)
                writer.WriteStartElement("Profile")
                writer.WriteElementString("Site", i_sp_site_url.Text)
                writer.WriteElementString("List", i_sp_list.Text)
                writer.WriteElementString("Actual_List", o_internal_name)
                writer.WriteElementString("Category", i_document_category.Text)
                writer.WriteElementString("Approval_Email_Address", i_approval_email_address.Text)
                writer.WriteElementString("Source", i_sp_site_url.Text + "/" + o_internal_name)
                Diagnostics.Debug.Print(Replace(i_sp_site_url.Text + "/" + i_view_name.Text, i_sp_site_url.Text, "").Replace("/", ""))
                Diagnostics.Debug.Print(Replace(i_sp_site_url.Text + "/" + i_view_name.Text, i_sp_site_url.Text, "").Replace("/", ""))
                Diagnostics.Debug.Print(Replace(i_sp_site_url.Text + "/" + i_view_name.Text, i_sp_site_url.Text, "").Replace("/", ""))
                writer.WriteElementString("View_Name", Replace(i_sp_site_url.Text + "/" + i_view_name.Text, i_sp_site_url.Text, "").Replace("/", ""))
                writer.WriteElementString("View_GUID", Replace(i_sp_site_url.Text + "/" + i_view_guid.Text, i_sp_site_url.Text, "").Replace("/", ""))
                ' Document_Removal is stored as the single letter Y or N taken from the checkbox.
                If i_delete_on_removal.Checked Then
                    writer.WriteElementString("Document_Removal", "Y")
                Else
                    writer.WriteElementString("Document_Removal", "N")
                End If
                writer.WriteStartElement("Credentials")
                ' With custom credentials, the user id and password are each encrypted with the
                ' RijndaelSimple parameters before being written, and the domain is written as
                ' typed. With current credentials only Type is written, so Domain, User_ID and
                ' User_Password are absent and read back as Nothing on the next save.
                If o_custom_credentials.Checked Then
                    writer.WriteAttributeString("Type", "Custom")
                    writer.WriteAttributeString("Domain", i_sp_domain.Text)
                    browser_credential_user_id = i_sp_login.Text
                    browser_credential_user_id = RijndaelSimple.Encrypt(browser_credential_user_id, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)
                    writer.WriteAttributeString("User_ID", browser_credential_user_id)
                    ' The same variable is reused to hold the password and then its encrypted
                    ' form.
                    browser_credential_user_id = i_sp_password.Text
                    browser_credential_user_id = RijndaelSimple.Encrypt(browser_credential_user_id, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)
                    writer.WriteAttributeString("User_Password", browser_credential_user_id)
                Else
                    writer.WriteAttributeString("Type", "Current")
                End If
                writer.WriteEndElement()
                writer.WriteStartElement("Filter1")
                writer.WriteAttributeString("Column", i_column_filter_name_1_select.Text)
                writer.WriteAttributeString("Operator", i_column_filter_operator_1_select.Text)
                writer.WriteAttributeString("Column_Value", i_column_filter_value_1_select.Text)
                ' Column_Type isn't read from a control; get_column_type derives it from the
                ' chosen filter column's name.
                writer.WriteAttributeString("Column_Type", get_column_type(i_column_filter_name_1_select.Text))
                writer.WriteAttributeString("Reset_Value", i_column_filter_reset_1_select.Text)
                writer.WriteEndElement()
                writer.WriteStartElement("Filter2")
                writer.WriteAttributeString("Column", i_column_filter_name_2_select.Text)
                writer.WriteAttributeString("Operator", i_column_filter_operator_2_select.Text)
                writer.WriteAttributeString("Column_Value", i_column_filter_value_2_select.Text)
                writer.WriteAttributeString("Column_Type", get_column_type(i_column_filter_name_2_select.Text))
                writer.WriteAttributeString("Reset_Value", i_column_filter_reset_2_select.Text)
                writer.WriteEndElement()
            End If

            ' Column elements come from the selected rows of the list view in display order.
            ' Subitems 0, 1 and 2 supply DisplayName, StaticName and Type, so each row must have
            ' at least three subitems.
            For index As Integer = 0 To i_column_names.Items.Count - 1
                If i_column_names.Items(index).Selected Then
                    writer.WriteStartElement("Column")
                    current_node_name = "DisplayName"
                    current_attr_name = i_column_names.Items(index).SubItems(0).Text
                    writer.WriteAttributeString(current_node_name, current_attr_name)
                    current_node_name = "StaticName"
                    current_attr_name = i_column_names.Items(index).SubItems(1).Text
                    writer.WriteAttributeString(current_node_name, current_attr_name)
                    current_node_name = "Type"
                    current_attr_name = i_column_names.Items(index).SubItems(2).Text
                    writer.WriteAttributeString(current_node_name, current_attr_name)
                    writer.WriteEndElement()
                End If
            Next
            writer.WriteEndElement()  'Profile

            writer.WriteEndElement()  'library
            writer.WriteEndDocument()
            ' Closing the writer flushes and releases the temporary file, which must happen before
            ' the file is copied over the profile file.
            writer.Close()

            ' cat_found stays 0 until a matching entry is found and becomes -1 when one is. A
            ' category typed into the combo box that isn't yet in its list is added, so it can be
            ' picked directly next time.
            Dim cat_found As Integer
            cat_found = 0
            For index As Integer = 0 To i_document_category.Items.Count - 1
                If i_document_category.Items(index) = i_document_category.Text Then
                    cat_found = -1
                    Exit For
                End If
            Next
            If cat_found = 0 Then i_document_category.Items.Add(i_document_category.Text)

            ' Copying and then deleting the temporary file, instead of writing the real file
            ' directly, means a failure while building the new document leaves the previous
            ' profile file intact.
            FileCopy(i_fso_file_update, i_fso_file)
            Kill(i_fso_file_update)

            ' The select looks for an existing folder row for this machine, Windows user, PROFILE
            ' type and SPCA application. ROWDATE and ROWEND are literal marker columns added to
            ' each row, and '[SID]' is part of the query text as written. Apostrophes in the
            ' machine and user names are doubled so the values stay inside their SQL string
            ' literals.
            list_update = "SELECT *,'[" + Now + "]' as ROWDATE,'[ROWEND]' as ROWEND "
            list_update = list_update + "from obreren_client_folder "
            list_update = list_update + "where site_id = '[SID]' "
            list_update = list_update + "and computer_id = '" + Replace(Environment.MachineName, "'", "''") + "' "
            list_update = list_update + "and security_id = '" + Replace(Environment.UserName, "'", "''") + "' "
            list_update = list_update + "and folder_type = 'PROFILE' "
            list_update = list_update + "and client_application = 'SPCA' "
            list_update = list_update + "and " & generic_functions.random_and_for_query()
            ' The query text is handed to webdata through webdata_functions.webdata_sql, and
            ' ShowDialog blocks until the dialog closes. webdata_rowcnt is then read to choose
            ' between insert and update.
            webdata_functions.webdata_sql = list_update
            webdata.ShowDialog()
            ' A row count of zero means no profile folder is recorded yet for this machine and
            ' user, so a row is inserted; otherwise the existing row's folder is updated.
            If webdata_functions.webdata_rowcnt = 0 Then
                ' The insert is written as INSERT ... SELECT so that a WHERE clause carrying
                ' random_and_for_query can follow the values. The folder text has its apostrophes
                ' doubled like the other values.
                list_update = "insert into obreren_client_folder (site_id,  computer_id, security_id, folder, folder_type, client_application) "
                list_update = list_update + "select "
                list_update = list_update + "'[SID]',"
                list_update = list_update + "'" + Replace(Environment.MachineName, "'", "''") + "',"
                list_update = list_update + "'" + Replace(Environment.UserName, "'", "''") + "',"
                list_update = list_update + "'" + Replace(i_profile_folder.Text, "'", "''") + "', "
                list_update = list_update + "'PROFILE', "
                list_update = list_update + "'SPCA' "
                list_update = list_update + "where " & generic_functions.random_and_for_query()
                webdata_functions.webdata_sql = list_update
                webdata.ShowDialog()
            Else
                ' Only the folder column changes, and the row is found by the same conditions as
                ' the select above.
                list_update = "update obreren_client_folder set folder = '" + Replace(i_profile_folder.Text, "'", "''") + "' "
                list_update = list_update + "where site_id = '[SID]' "
                list_update = list_update + "and computer_id = '" + Replace(Environment.MachineName, "'", "''") + "' "
                list_update = list_update + "and security_id = '" + Replace(Environment.UserName, "'", "''") + "' "
                list_update = list_update + "and folder_type = 'PROFILE' "
                list_update = list_update + "and client_application = 'SPCA' "
                list_update = list_update + "and " & generic_functions.random_and_for_query()
                webdata_functions.webdata_sql = list_update
                webdata.ShowDialog()
            End If

            ' The list view keeps its selection visible and takes focus, so the saved columns stay
            ' highlighted after the message box closes.
            i_column_names.FullRowSelect = True
            i_column_names.HideSelection = False
            i_column_names.Focus()
            MsgBox("This profile update is complete.", MsgBoxStyle.OkOnly, "Profile Update")

        Catch ex As Exception
            ' The temporary file is released, so the next save can write it again.
            If update_writer IsNot Nothing Then update_writer.BaseStream?.Close()
            generic_functions.obreren_log(generic_functions.product_id + ", Save Profile", "Error(3):  " + ex.ToString)
            ' The invalid-folder message is chosen by searching the exception text for the phrase
            ' reported when a directory in the path doesn't exist; any other failure gets the
            ' generic message.
            If InStr(ex.ToString, "Could not find a part of the path") > 0 Then
                MsgBox("The folder for saving the profile is invalid.  Please verify the location in the 'Setup' tab.", MsgBoxStyle.Critical Or MsgBoxStyle.SystemModal, "ERROR")
            Else
                MsgBox("Save Profile Error", MsgBoxStyle.Critical Or MsgBoxStyle.SystemModal, "ERROR")
            End If
        End Try

    End Sub

#End Region

End Class
