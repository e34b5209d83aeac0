' Deletes a document profile after confirmation, and handles login with service messages shown
' before it. The delete handler first asks the server for this computer's and user's upload
' folder. If a file in that folder still appears in the uploaded-file list, it refuses. Otherwise
' it marks the category's documents for removal, deletes the local history XML and rebuilds the
' per-user profile XML without the deleted profile. Every server call sets webdata_sql, opens the
' webdata dialog and then reads webdata_rowcnt and webdata_fields, so a query must be assigned
' before each ShowDialog. The login handler calls login only when user_message and
' software_message both return True, and user_message returns False when a system message asks for
' lockout.
Imports System.IO
Imports System.Data.OleDb

Imports System.Collections.Generic
Imports System.Xml

Imports System.Web.Services

Imports System.Web.Services.Protocols
Imports System.ComponentModel

Imports System.Runtime.Serialization.Formatters.Binary

Partial Public Class frmMainPage
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs in three stages, each gated on the one before: confirmation, a pending-upload check,
    ''' then the profile-file rewrite and form reset. document_is_removed becomes -1 only when the
    ''' pending check finds a match; in every other case the third stage runs.
    ''' </summary>
    Private Sub b_delete_profile_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_delete_profile_2.Click
        Dim d As Integer
        Dim seq As Integer
        Dim c As Integer
        Dim x As Integer

        Dim target_list_title As String = ""

        Dim list_name As String
        Dim list_actual_name As String

        Dim t As String = ""
        Dim ar As String = ""

        Dim tempstr As String
        Dim tempstr2 As String

        Dim temp_fn As String

        Dim b_list As String
        Dim c_list As String
        Dim e_mail As String
        Dim i_list As String
        Dim l_list As String
        Dim x_list As String

        Dim new_i_list As String

        Dim credentials_array(,) As String

        Dim source_max As Integer

        Dim site_array(,) As String

        Dim column_array(,,) As String
        Dim filter_array(,,) As String

        Dim row_delimiter As String
        Dim column_delimiter As String

        row_delimiter = vbCrLf
        column_delimiter = vbTab

        ' source_max starts as the upper bound, so each array holds rows 0 to 100 (101 profiles)
        ' and column_array holds up to 101 columns per profile. The same variable is reused later
        ' as the index of the current profile row.
        source_max = 100

        ReDim site_array(source_max, 8)
        ReDim filter_array(source_max, 2, 5)
        ReDim column_array(source_max, 100, 3)
        ReDim credentials_array(source_max, 4)

        Dim document_is_removed As Integer

        Dim document_is_removed_cnt As Integer

        Dim document_uploads_folder As String

        ' The button shows the updated colour for the whole handler and returns to normal at the
        ' end, on every path including the blank-profile one.
        b_delete_profile.BackColor = button_background_updated

        If i_document_category.Text <> "" Then
            ' Only a Yes reply goes on; any other reply leaves the server and the files unchanged.
            d = MsgBox("Are you sure you want to delete the '" & i_document_category.Text & " profile?" & vbCrLf & vbCrLf & "ALL documents associated with this profile will be physically removed from the web site.", MsgBoxStyle.YesNo, "Delete Profile")
            If d = vbYes Then

                ' C. Delete any history files.
                webdata_sql = "SELECT *,'[" & Now() & "]' as ROWDATE,'[ROWEND]' as ROWEND "
                ' Finds the DOCUMENT upload folder registered for this machine and Windows user
                ' under the SPC client application. Machine and user names have single quotes
                ' doubled so they stay inside the SQL string literals.
                webdata_sql &= "from obreren_client_folder "
                webdata_sql &= "where site_id = '[SID]' "
                webdata_sql &= "and folder_type = 'DOCUMENT' "
                webdata_sql &= "and computer_id = '" & Replace(System.Environment.MachineName, "'", "''") & "' "
                webdata_sql &= "and security_id = '" & Replace(System.Environment.UserName, "'", "''") & "' "
                webdata_sql &= "and client_application = 'SPC' "
                webdata_sql &= "and " & random_and_for_query()
                My.Forms.webdata.ShowDialog()

                document_is_removed_cnt = 0

                If webdata_rowcnt > 0 Then

                    ' After the dialog the folder is read from row 1 of webdata_fields; when
                    ' several rows match, only that folder is checked for pending files.
                    document_uploads_folder = webdata_fields(1, get_column_id("folder"))

                    i_uploaded_category.Text = i_document_category.Text

                    ' The list names it yields are shown in the two labels; l_list_actual_name is
                    ' read again below to build the history file name, so it must be set first.
                    get_list_from_category(i_document_category.Text, list_name, list_actual_name)
                    l_list_name.Text = list_name
                    l_list_actual_name.Text = list_actual_name

                    'Load category list and leave the original chosen entry populated as the first row.
                    tempstr = i_document_category.Text
                    load_category_list()
                    ' The restored text is what the server update, the history file name and the
                    ' profile match below all read.
                    i_document_category.Text = tempstr

                    ' A pending upload is any file in the folder whose name without extension
                    ' occurs anywhere in an entry of i_uploaded_file_list. For example, a file
                    ' report.pdf gives report, and an entry ending in report_v2.pdf contains it,
                    ' so the delete is refused. document_is_removed_cnt is set to -1 to mark a
                    ' match.
                    For Each foundFile As String In Directory.GetFiles(document_uploads_folder)
                        temp_fn = Path.GetFileNameWithoutExtension(foundFile)

                        For seq = i_uploaded_file_list.Items.Count - 1 To 0 Step -1
                            If InStr(i_uploaded_file_list.Items(seq), temp_fn) > 0 Then
                                document_is_removed_cnt = -1
                                Exit For
                            End If
                        Next

                        ' The inner Exit For leaves only the item loop, so this second test is
                        ' what stops the scan of the folder's files.
                        If document_is_removed_cnt = -1 Then
                            Exit For
                        End If
                    Next

                    ' With nothing pending, the category's documents are hidden, made inactive and
                    ' flagged ready_to_delete on the server; the category name has its quotes
                    ' doubled for the SQL literal.
                    If document_is_removed_cnt = 0 Then
                        System.Threading.Thread.Sleep(500)
                        webdata_sql = "update obreren_document set display='N', active='N', ready_to_delete = 'Y' where site_id='[SID]' and category_name = '" & Replace(i_document_category.Text, "'", "''") & "'"
                        My.Forms.webdata.ShowDialog()

                        ' The history file name joins the profile folder, the site id, the site
                        ' URL (lowercased, with its http or https scheme removed) and the actual
                        ' list name. Dir is checked first so that Kill runs only when the file
                        ' exists.
                        tempstr = LCase(i_sp_site_url.Text)
                        tempstr = tempstr.Replace("https://", "")
                        tempstr = tempstr.Replace("http://", "")

                        tempstr2 = i_profile_folder.Text & "\MDPSPC_" & i_site_id.Text & "_" & tempstr & "_" & l_list_actual_name.Text & "_history.xml"
                        If Dir(tempstr2) <> "" Then
                            Kill(tempstr2)
                        End If

                        document_is_removed = 0
                    Else
                        ' Setting -1 skips the profile rewrite and the form reset, so the profile
                        ' stays in the list.
                        document_is_removed = -1
                        MsgBox("This profile cannot be deleted at the current time.  There are pending transactions that have to be processed first.", MsgBoxStyle.Critical Or MsgBoxStyle.SystemModal, "Pending File Transaction")
                    End If
                Else
                    ' No uploads folder on this computer, so nothing is pending here: the
                    ' category's documents are marked for removal all the same.
                    webdata_sql = "update obreren_document set display='N', active='N', ready_to_delete = 'Y' where site_id='[SID]' and category_name = '" & Replace(i_document_category.Text, "'", "''") & "'"
                    My.Forms.webdata.ShowDialog()
                End If

                ' document_is_removed starts at 0, so when the folder query returns no rows the
                ' profile file is still rewritten and the form reset here. Only the pending-upload
                ' case (-1) stops this block.
                If document_is_removed = 0 Then

                    ' t is the per-user profile file and ar a temporary file in the same folder.
                    ' Kept profiles are written to ar, copied over t, and ar is then deleted.
                    t = i_profile_folder.Text & "\MDPSPCA_" & i_site_id.Text & "_" & System.Environment.UserName & ".xml"
                    ar = i_profile_folder.Text & "\new_MDPSPCA_" & i_site_id.Text & "_" & System.Environment.UserName & ".xml"
                    ' Starts True so that a missing profile file counts as success; each Catch
                    ' below sets it False.
                    Dim profile_rewritten As Boolean = True

                    Try
                        ' When no profile file exists nothing is written, and the form is still
                        ' reset below.
                        If Dir(t) <> "" Then
                            Try
                                'Open a temporary file for new/changed profiles.
                                Dim history_xmlwriter As New Xml.XmlTextWriter(ar, Nothing)
                                history_xmlwriter.Indentation = 2
                                history_xmlwriter.Formatting = Formatting.Indented
                                history_xmlwriter.WriteStartDocument()
                                history_xmlwriter.WriteStartElement("Library")
                                ' Errors while loading or reading profiles are caught here rather
                                ' than by the outer handlers. The root element and document are
                                ' therefore still ended and the writer closed, and the False flag
                                ' then blocks the copy over the real file.
                                Try

                                    Dim document As New XmlDocument
                                    Dim node As XmlNode
                                    Dim nodelist As XmlNodeList

                                    document.Load(t)

                                    ' Each Profile element, wherever it sits in the file, becomes
                                    ' one row of site_array, credentials_array, filter_array and
                                    ' column_array.
                                    nodelist = document.GetElementsByTagName("Profile")

                                    ' source_max now counts rows from 0, one per profile. Because
                                    ' each profile gets its own row, a value from an earlier
                                    ' profile cannot appear in a later one that lacks that
                                    ' element. A 102nd profile goes past the arrays' bound of 100
                                    ' and raises an exception, which the inner Catch logs, so the
                                    ' file is not replaced.
                                    source_max = -1

                                    For Each node In nodelist

                                        source_max += 1

                                        'Reset the column count on each pass.
                                        seq = 0

                                        b_list = ""
                                        c_list = ""
                                        l_list = ""

                                        document_is_removed_cnt = 0

                                        If node.NodeType <> XmlNodeType.XmlDeclaration Then

                                            ' c is the index of the last Column read for this
                                            ' profile. It stays -1 when there are none, so the
                                            ' write loop below then emits no Column elements.
                                            c = -1

                                            For x = 0 To node.ChildNodes.Count - 1 Step 1

                                                ' Child element names are matched exactly, including
                                                ' case. The site_array slots are 0 Site, 1 List, 2
                                                ' Category, 3 Source, 4 Approval_Email_Address, 5
                                                ' View_Name, 6 View_GUID, 7 Actual_List and 8
                                                ' Document_Removal. When an element repeats, its
                                                ' last value is kept.
                                                If node.ChildNodes.Item(x).Name = "Site" Then
                                                    b_list = node.ChildNodes.Item(x).InnerText

                                                    site_array(source_max, 0) = b_list
                                                End If

                                                If node.ChildNodes.Item(x).Name = "List" Then
                                                    c_list = node.ChildNodes.Item(x).InnerText
                                                    site_array(source_max, 1) = c_list
                                                End If

                                                If node.ChildNodes.Item(x).Name = "Category" Then
                                                    l_list = node.ChildNodes.Item(x).InnerText
                                                    site_array(source_max, 2) = l_list
                                                End If

                                                If node.ChildNodes.Item(x).Name = "Source" Then
                                                    x_list = node.ChildNodes.Item(x).InnerText
                                                    site_array(source_max, 3) = x_list
                                                End If

                                                If node.ChildNodes.Item(x).Name = "Approval_Email_Address" Then
                                                    e_mail = node.ChildNodes.Item(x).InnerText
                                                    site_array(source_max, 4) = e_mail
                                                End If

                                                If node.ChildNodes.Item(x).Name = "View_Name" Then
                                                    new_i_list = node.ChildNodes.Item(x).InnerText
                                                    site_array(source_max, 5) = new_i_list
                                                End If

                                                If node.ChildNodes.Item(x).Name = "View_GUID" Then
                                                    i_list = node.ChildNodes.Item(x).InnerText
                                                    site_array(source_max, 6) = i_list
                                                End If

                                                If node.ChildNodes.Item(x).Name = "Actual_List" Then
                                                    site_array(source_max, 7) = node.ChildNodes.Item(x).InnerText
                                                End If

                                                If node.ChildNodes.Item(x).Name = "Document_Removal" Then
                                                    site_array(source_max, 8) = node.ChildNodes.Item(x).InnerText
                                                End If

                                                ' Children that carry attributes are handled here.
                                                ' Attribute names are compared in lower case, so
                                                ' Type, TYPE and type all match, and unknown names
                                                ' are ignored.
                                                Select Case node.ChildNodes.Item(x).Name

                                                    Case "Credentials"
                                                        'Get the specified attribute.
                                                        Dim y As Integer
                                                        For y = 0 To node.ChildNodes.Item(x).Attributes.Count - 1 Step 1
                                                            tempstr2 = node.ChildNodes.Item(x).Attributes.Item(y).Name
                                                            tempstr = node.ChildNodes.Item(x).Attributes.Item(y).Value

                                                            If LCase(tempstr2) = "type" Then
                                                                credentials_array(source_max, 0) = tempstr
                                                            End If

                                                            If LCase(tempstr2) = "domain" Then
                                                                credentials_array(source_max, 1) = tempstr
                                                            End If

                                                            If LCase(tempstr2) = "user_id" Then
                                                                credentials_array(source_max, 2) = tempstr
                                                            End If

                                                            If LCase(tempstr2) = "user_password" Then
                                                                credentials_array(source_max, 3) = tempstr
                                                            End If

                                                        Next

                                                    ' Filter1 fills plane 0 and Filter2 plane 1 of
                                                    ' filter_array. The slots are 0 column, 1 operator,
                                                    ' 2 column value, 3 column type and 4 reset value.
                                                    Case "Filter1"
                                                        'Get the specified attribute.
                                                        Dim y As Integer
                                                        For y = 0 To node.ChildNodes.Item(x).Attributes.Count - 1 Step 1
                                                            tempstr2 = node.ChildNodes.Item(x).Attributes.Item(y).Name
                                                            tempstr = node.ChildNodes.Item(x).Attributes.Item(y).Value

                                                            If LCase(tempstr2) = "column" Then
                                                                filter_array(source_max, 0, 0) = tempstr
                                                            End If

                                                            If LCase(tempstr2) = "operator" Then
                                                                filter_array(source_max, 0, 1) = tempstr
                                                            End If

                                                            If LCase(tempstr2) = "column_value" Then
                                                                filter_array(source_max, 0, 2) = tempstr
                                                            End If

                                                            If LCase(tempstr2) = "column_type" Then
                                                                filter_array(source_max, 0, 3) = tempstr
                                                            End If

                                                            If LCase(tempstr2) = "reset_value" Then
                                                                filter_array(source_max, 0, 4) = tempstr
                                                            End If
                                                        Next

                                                    Case "Filter2"
                                                        'Get the specified attribute.
                                                        Dim y As Integer
                                                        For y = 0 To node.ChildNodes.Item(x).Attributes.Count - 1 Step 1
                                                            tempstr2 = node.ChildNodes.Item(x).Attributes.Item(y).Name
                                                            tempstr = node.ChildNodes.Item(x).Attributes.Item(y).Value

                                                            If LCase(tempstr2) = "column" Then
                                                                filter_array(source_max, 1, 0) = tempstr
                                                            End If

                                                            If LCase(tempstr2) = "operator" Then
                                                                filter_array(source_max, 1, 1) = tempstr
                                                            End If

                                                            If LCase(tempstr2) = "column_value" Then
                                                                filter_array(source_max, 1, 2) = tempstr
                                                            End If

                                                            If LCase(tempstr2) = "column_type" Then
                                                                filter_array(source_max, 1, 3) = tempstr
                                                            End If

                                                            If LCase(tempstr2) = "reset_value" Then
                                                                filter_array(source_max, 1, 4) = tempstr
                                                            End If
                                                        Next

                                                    Case "Column"
                                                        'Get the specified attribute.
                                                        Dim y As Integer

                                                        ' Each Column element takes the next slot, starting
                                                        ' at 0, and the slots hold its display name, static
                                                        ' name and type.
                                                        c = c + 1

                                                        For y = 0 To node.ChildNodes.Item(x).Attributes.Count - 1 Step 1
                                                            tempstr2 = node.ChildNodes.Item(x).Attributes.Item(y).Name
                                                            tempstr = node.ChildNodes.Item(x).Attributes.Item(y).Value

                                                            If LCase(tempstr2) = "displayname" Then
                                                                column_array(source_max, c, 0) = tempstr
                                                            End If

                                                            If LCase(tempstr2) = "staticname" Then
                                                                column_array(source_max, c, 1) = tempstr
                                                            End If

                                                            If LCase(tempstr2) = "type" Then
                                                                column_array(source_max, c, 2) = tempstr
                                                            End If

                                                        Next

                                                    Case Else

                                                End Select

                                            Next x

                                            ' A profile is identified by Site, List and Category
                                            ' joined with no separator. It is the one being
                                            ' deleted when this string equals the form's site URL,
                                            ' list and category text joined the same way.
                                            target_list_title = site_array(source_max, 0)
                                            target_list_title = target_list_title & site_array(source_max, 1)
                                            target_list_title = target_list_title & site_array(source_max, 2)

                                            tempstr = i_sp_site_url.Text
                                            tempstr = tempstr & i_sp_list.Text
                                            tempstr = tempstr & i_document_category.Text
                                            If tempstr <> target_list_title Then

                                                ' A profile that does not match is still dropped
                                                ' when any of its Site, List or Category is empty.
                                                If site_array(source_max, 0) <> "" And site_array(source_max, 1) <> "" And site_array(source_max, 2) <> "" Then

                                                    'Write the subnode element (not needed for the current (deleted) record).
                                                    history_xmlwriter.WriteStartElement(node.Name)

                                                    'Write the accepted elements in the order that they are specified in the "standard" profile structure.
                                                    history_xmlwriter.WriteElementString("Site", site_array(source_max, 0))
                                                    history_xmlwriter.WriteElementString("List", site_array(source_max, 1))
                                                    history_xmlwriter.WriteElementString("Actual_List", site_array(source_max, 7))

                                                    history_xmlwriter.WriteElementString("Category", site_array(source_max, 2))

                                                    history_xmlwriter.WriteElementString("Approval_Email_Address", site_array(source_max, 4))
                                                    history_xmlwriter.WriteElementString("Source", site_array(source_max, 3))
                                                    history_xmlwriter.WriteElementString("View_Name", site_array(source_max, 5))
                                                    history_xmlwriter.WriteElementString("View_GUID", site_array(source_max, 6))
                                                    history_xmlwriter.WriteElementString("Document_Removal", site_array(source_max, 8))

                                                    'Write the Credential attributes.
                                                    history_xmlwriter.WriteStartElement("Credentials")

                                                    ' Attributes are written with fixed capitalisation
                                                    ' whatever case was read, so a rewrite turns a name
                                                    ' such as type into Type.
                                                    history_xmlwriter.WriteAttributeString("Type", credentials_array(source_max, 0))
                                                    history_xmlwriter.WriteAttributeString("Domain", credentials_array(source_max, 1))
                                                    history_xmlwriter.WriteAttributeString("User_ID", credentials_array(source_max, 2))
                                                    history_xmlwriter.WriteAttributeString("User_Password", credentials_array(source_max, 3))

                                                    history_xmlwriter.WriteEndElement()

                                                    'Write the Filter rules.
                                                    history_xmlwriter.WriteStartElement("Filter1")

                                                    ' Filter1 and Filter2 are written for every kept
                                                    ' profile, whether or not the source profile had
                                                    ' them.
                                                    history_xmlwriter.WriteAttributeString("Column", filter_array(source_max, 0, 0))
                                                    history_xmlwriter.WriteAttributeString("Operator", filter_array(source_max, 0, 1))
                                                    history_xmlwriter.WriteAttributeString("Column_Value", filter_array(source_max, 0, 2))
                                                    history_xmlwriter.WriteAttributeString("Column_Type", filter_array(source_max, 0, 3))
                                                    history_xmlwriter.WriteAttributeString("Reset_Value", filter_array(source_max, 0, 4))

                                                    history_xmlwriter.WriteEndElement()

                                                    history_xmlwriter.WriteStartElement("Filter2")

                                                    history_xmlwriter.WriteAttributeString("Column", filter_array(source_max, 1, 0))
                                                    history_xmlwriter.WriteAttributeString("Operator", filter_array(source_max, 1, 1))
                                                    history_xmlwriter.WriteAttributeString("Column_Value", filter_array(source_max, 1, 2))
                                                    history_xmlwriter.WriteAttributeString("Column_Type", filter_array(source_max, 1, 3))
                                                    history_xmlwriter.WriteAttributeString("Reset_Value", filter_array(source_max, 1, 4))

                                                    history_xmlwriter.WriteEndElement()

                                                    ' x is reused here as the column index once the
                                                    ' child loop has finished with it.
                                                    For x = 0 To c Step 1
                                                        history_xmlwriter.WriteStartElement("Column")

                                                        history_xmlwriter.WriteAttributeString("DisplayName", column_array(source_max, x, 0))
                                                        history_xmlwriter.WriteAttributeString("StaticName", column_array(source_max, x, 1))
                                                        history_xmlwriter.WriteAttributeString("Type", column_array(source_max, x, 2))

                                                        history_xmlwriter.WriteEndElement()
                                                    Next x

                                                    'Close the parent node only because it is "Profile".
                                                    history_xmlwriter.WriteEndElement()
                                                Else
                                                    'Do not write the record.
                                                End If
                                            End If
                                        End If

                                    Next node
                                Catch ex As Exception
                                    ' The tags Error(9), Error(10) and Error(11) tell the three
                                    ' catch points apart in the log.
                                    obreren_log(product_id & ", Delete Profile", "Error(9):  " & ex.ToString)
                                    profile_rewritten = False
                                End Try

                                'Close the parent node only because it is "Library".
                                history_xmlwriter.WriteEndElement()

                                'Write the XML to file and close the writer.
                                history_xmlwriter.WriteEndDocument()
                                ' Close flushes the temporary file, which must be complete before
                                ' the copy below.
                                history_xmlwriter.Close()

                                'Remove the deleted doc type from the list on the front end...
                                For seq = 0 To i_document_category.Items.Count - 1 Step 1
                                    If i_document_category.Items(seq) = i_document_category.Text Then
                                        i_document_category.Items.RemoveAt(seq)
                                        Exit For
                                    End If
                                Next

                                ' The profile file is replaced only when every stored profile was
                                ' read; if the copy fails, the catch below logs it and the
                                ' temporary file is left in place because Kill is not reached.
                                If profile_rewritten Then FileCopy(ar, t)
                                ' Also runs when the copy was skipped, so the partial file from a
                                ' failed read does not stay behind.
                                Kill(ar)
                            Catch ex As Exception
                                ' Failures in creating the writer, in the copy or in the delete
                                ' end up here.
                                profile_rewritten = False
                                obreren_log(product_id & ", Delete Profile", "Error(10):  " & ex.ToString)
                                Debug.Print(ex.ToString)
                            End Try
                        End If
                    Catch ex As Exception
                        ' Errors outside the inner block, such as from Dir, are logged here.
                        profile_rewritten = False
                        obreren_log(product_id & ", Delete Profile", "Error(11):  " & ex.ToString)
                    End Try

                    ' Runs on both the success and the failure paths of the rewrite, clearing the
                    ' selected profile and both filter rows before the category list is reloaded.
                    i_document_category.Text = ""
                    i_column_filter_name_1_select.Text = ""
                    i_column_filter_operator_1_select.Text = ""
                    i_column_filter_value_1_select.Text = ""
                    i_column_filter_reset_1_select.Text = ""
                    i_column_filter_name_2_select.Text = ""
                    i_column_filter_operator_2_select.Text = ""
                    i_column_filter_value_2_select.Text = ""
                    i_column_filter_reset_2_select.Text = ""
                    i_delete_on_removal.Checked = False
                    load_category_list()
                    ' Shown whether or not a profile file existed to rewrite; a rewrite that failed
                    ' is reported instead.
                    If profile_rewritten Then
                        MsgBox("This profile has been deleted.", MsgBoxStyle.Critical Or MsgBoxStyle.SystemModal, "Profile Deleted")
                    Else
                        MsgBox("Delete Profile Error", MsgBoxStyle.Critical Or MsgBoxStyle.SystemModal, "ERROR")
                    End If

                End If
            End If
        Else
            ' Reached when no profile is selected; nothing is queried or changed.
            MsgBox("The profile is blank.  Please select a profile to delete.", MsgBoxStyle.Critical Or MsgBoxStyle.SystemModal, "No Profile Selected")
        End If

        b_delete_profile.BackColor = button_background_normal

    End Sub


    ''' <summary>
    ''' Handles both login buttons. o_login_sw is checked for the whole attempt and cleared at the
    ''' end, together with the status bar text. Because VB And does not short-circuit, user_message
    ''' and software_message both run, and both can show their messages, even when the first returns
    ''' False.
    ''' </summary>
    Private Sub b_login_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_login_2.Click, b_login.Click
        o_statusbar.Items.Add("Login in progress...")
        o_login_sw.Checked = True

        b_login.BackColor = button_background_updated

        If user_message() = True And software_message() = True Then
            login()
            ' The changed-credentials flag is cleared only on the path where login is called.
            o_login_credentials_changed.Checked = False
        End If

        b_login.BackColor = button_background_normal

        o_login_sw.Checked = False
        o_statusbar.Items.Clear()
    End Sub

    ''' <summary>
    ''' Returns False only when the last SYSTEM row read asks for lockout; any other outcome,
    ''' including no rows, returns True. The function has no declared type, so it returns an Object
    ''' that the caller compares with True.
    ''' </summary>
    Private Function user_message()
        ' Gets a general message to send to the user community.
        Dim i As Integer

        Dim tempstr As String
        Dim tempstr2 As String
        Dim my_response As String
        Dim user_lockout As Integer

        Dim lckmsg As String

        Dim messageid As String

        Dim repeating As String

        Dim user_id As String

        ' Fetches active messages for the system and for this site that have an empty product_id,
        ' ordered by site_id descending.
        webdata_sql = "SELECT *,'[" & Now() & "]' as ROWDATE,'[ROWEND]' as ROWEND from obreren_user_message where site_id in ('SYSTEM','[SID]') and active = 'Y' and product_id = '' and "
        webdata_sql &= random_and_for_query()
        webdata_sql &= " order by site_id desc"
        My.Forms.webdata.ShowDialog()

        user_lockout = 0
        my_response = ""
        tempstr2 = ""

        ' Reads rows 1 to webdata_rowcnt - 1. When webdata_rowcnt is 1 or less the loop does not
        ' run, no message is shown and the function returns True.
        For i = 1 To webdata_rowcnt - 1 Step 1
            tempstr = webdata_fields(i, get_column_id("message"))
            lckmsg = webdata_fields(i, get_column_id("user_lockout"))
            messageid = webdata_fields(i, get_column_id("site_id"))
            user_id = webdata_fields(i, get_column_id("user_id"))
            repeating = webdata_fields(i, get_column_id("repeating"))
            ' Each SYSTEM row overwrites user_lockout from its user_lockout column, so the last
            ' one read decides. For example, rows with Y then N leave lockout off.
            If messageid = "SYSTEM" Then
                If lckmsg = "Y" Then
                    user_lockout = -1
                Else
                    user_lockout = 0
                End If
                my_response = my_response & "SERVICE MESSAGE" & vbCrLf & tempstr & vbCrLf & vbCrLf
                ' tempstr2 collects every message on one line, each prefixed with a dash, for the
                ' log entry.
                tempstr2 = tempstr2 & " - " & tempstr
            Else
                ' A site message that follows earlier text is preceded by an underline separator.
                If my_response <> "" Then
                    my_response = my_response & "_____________" & vbCrLf & vbCrLf
                End If
                my_response = my_response & tempstr & vbCrLf
                tempstr2 = tempstr2 & " - " & tempstr
            End If
        Next i

        If my_response <> "" Then
            ' Command() is empty when the program was started without command-line arguments; only
            ' then is the message logged and shown.
            If Command() = "" Then
                obreren_log(product_id & ",  User Message", tempstr2)
                MsgBox(my_response, MsgBoxStyle.Exclamation, "Service Alert")
            End If
            ' messageid and repeating hold the last row's values here. When that row is a site
            ' message not marked repeating, an update filtered by site and random_and_for_query,
            ' not by message, sets active to N.
            If messageid <> "SYSTEM" Then
                If repeating = "Y" Then

                Else
                    tempstr = "update obreren_user_message set active = 'N' "
                    tempstr = tempstr & "where site_id = '[SID]' "
                    tempstr = tempstr & "and " & random_and_for_query()
                    webdata_sql = tempstr
                    My.Forms.webdata.ShowDialog()
                End If
            End If
        End If

        If user_lockout = -1 Then
            user_message = False
        Else
            user_message = True
        End If
    End Function
End Class
