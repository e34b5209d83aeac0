' Handlers and helpers for the main form's SharePoint profile controls. Choosing a list calls the
' SharePoint Views web service to bind the view boxes, then reloads the columns and walks the
' per-user profile XML file. Choosing a view reruns the list handler first, with column_filter_sw
' set to -1 so that handler keeps its view binding. get_site_values and get_filter_values read the
' same profile file, named from i_profile_folder, i_site_id and the Windows user name, and copy a
' matching Profile's credentials, columns or filters into the form. The download button fetches
' each selected document through the Lists web service and HTTP into one local folder, and
' check_max_view_count asks the webdata form whether the account's view limit is reached.
Imports System.IO
Imports System.Xml
Imports System.Net
Imports System.Security.Cryptography

Partial Public Class frmMainPage
    Inherits System.Windows.Forms.Form

#Region "Control Methods"

    ''' <summary>
    ''' Every step after the field reset sits in one Try. A failure in the Views call, the binding
    ''' or any of the three reload calls is logged as Error(25), and the remaining steps are
    ''' skipped.
    ''' </summary>
    Private Sub i_sp_list_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles i_sp_list.SelectedIndexChanged
        Debug.Print("Private Sub i_sp_list_SelectedIndexChanged")

        Debug.Print("--------------list change ----------------------")


        ' Every filter field is cleared on each list change. The views are bound again unless the
        ' view handler called this one (column_filter_sw -1), so a chosen view stays chosen.
        i_document_category.Text = ""
        i_column_filter_name_1_select.Text = ""
        i_column_filter_operator_1_select.Text = ""
        i_column_filter_value_1_select.Text = ""
        i_column_filter_reset_1_select.Text = ""
        i_column_filter_name_2_select.Text = ""
        i_column_filter_operator_2_select.Text = ""
        i_column_filter_value_2_select.Text = ""
        i_column_filter_reset_2_select.Text = ""
        o_column_filter_all.Checked = True

        Try
            WSViews = New SPWSViews.Views
            ' The Views web service lives under the site's _vti_bin folder, so the URL is the
            ' cleaned site URL plus that path. A new proxy is made on every call and dropped at
            ' the end.
            WSViews.Url = String.Format("{0}/_vti_bin/Views.asmx", CleanUrl(i_sp_site_url.Text))

            ' Are we using Custom Authentication?
            If o_custom_credentials.Checked = True Then
                ' The trimmed login, password and domain boxes build the custom credential;
                ' otherwise the Windows identity of the running process is sent.
                WSViews.Credentials = New NetworkCredential(i_sp_login.Text.Trim, i_sp_password.Text.Trim, i_sp_domain.Text.Trim)
            Else
                WSViews.Credentials = CredentialCache.DefaultCredentials
            End If

            ' The service is queried by the Title taken from the selected list item, not by the
            ' text shown in the box.
            Dim StrListName As String = GetValuefromSelected(i_sp_list.SelectedItem, "Title")
            Dim ViewCol As XmlNode = WSViews.GetViewCollection(StrListName)
            Dim _Reader As XmlNodeReader
            Dim _Table As DataTable

            DsViews = New DataSet
            _Reader = New XmlNodeReader(ViewCol)

            ' ReadXml infers tables from the returned view collection: the View elements become
            ' the View table, one row per view, with the DisplayName, Name and BaseViewId columns
            ' used below.
            DsViews.ReadXml(_Reader)
            _Table = DsViews.Tables("View")

            i_view_name.DisplayMember = "DisplayName"

            If column_filter_sw = 0 Then

                ' Both combo boxes are bound to this one DataView, so they share a position in the
                ' form's BindingContext. Picking a display name in i_view_name moves i_view_guid
                ' to the same view's Name.
                Dim DvSearchesSort As DataView = New DataView(_Table)
                DvSearchesSort.Sort = "DisplayName"
                ' Rows with BaseViewId 0 and the three named views are hidden. The sort and filter
                ' apply only to this DataView, not to _Table itself.
                DvSearchesSort.RowFilter = "BaseViewId<>0 and DisplayName <> 'Explorer View' and DisplayName <> 'Merge Documents' and DisplayName <> 'Relink Documents'"

                i_view_name.DataSource = DvSearchesSort
                i_view_guid.DisplayMember = "Name"
                i_view_guid.DataSource = DvSearchesSort
                DvSearchesSort = Nothing

            End If
            ' Reset after each pass, so the next list change made by the user rebinds the views
            ' again.
            column_filter_sw = 0

            _Table = Nothing
            DsViews = Nothing
            WSViews = Nothing

            ' The column list is refilled first. The profile file is then walked with an empty
            ' command, which matches neither the LIST nor the CREDENTIALS branch there, and the
            ' XML columns are reloaded last.
            Call populate_column_list()

            Call get_site_values("")
            Call reload_xml_columns()

        Catch ex As Exception
            obreren_log(product_id + ", SP List Changed", "Error(25):  " + ex.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' A new list type means another list was chosen, which changes the profile.
    ''' </summary>
    Private Sub i_list_type_TextChanged(sender As System.Object, e As System.EventArgs) Handles i_list_type.TextChanged
        o_profile_changed.Checked = True
    End Sub

    Private Sub i_view_name_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles i_view_name.SelectedIndexChanged
        ' The list handler runs first to clear the filters, keeping the chosen view. The column
        ' reload and highlight then apply on top of that fresh state.
        column_filter_sw = -1
        i_sp_list_SelectedIndexChanged(sender, e)
        Debug.Print("i_view_name_SelectedIndexChanged")
        Call reload_xml_columns()

        Call reload_column_check()

    End Sub

    ''' <summary>
    ''' Marks the profile changed and decides whether the category can be deleted. Delete is enabled
    ''' when the typed text equals one of the drop-down items, for example 'Invoices' among the
    ''' items, and disabled for partial or new text such as 'Inv'. Empty text enables it too and
    ''' also resets the save button colour.
    ''' </summary>
    Private Sub i_document_category_TextChanged(sender As System.Object, e As System.EventArgs) Handles i_document_category.TextChanged

        Debug.Print("Private Sub i_document_category_TextChanged")

        Dim doc_category_found As Integer = 0

        o_profile_changed.Checked = True

        ' only allow deletions for custom categories
        For doc_cat As Integer = 0 To i_document_category.Items.Count - 1
            If i_document_category.Text = i_document_category.Items.Item(doc_cat) Then
                doc_category_found = -1
                Exit For
            End If
        Next

        If doc_category_found = -1 Then
            b_delete_profile_2.Enabled = True
        Else
            b_delete_profile_2.Enabled = False
        End If

        If i_document_category.Text = "" Then
            b_delete_profile_2.Enabled = True
            b_save_profile_2.BackColor = button_background_normal
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' For each selected grid row, finds the ows_LinkFilename column, looks the file up in the list
    ''' by FileLeafRef through the Lists web service, builds its absolute URL and downloads it into
    ''' sp_file_path. The Lists proxy reuses the credentials of WSlists, which must already be set.
    ''' </summary>
    Private Sub b_download_file_Click(sender As System.Object, e As System.EventArgs) Handles b_download_file.Click

        Dim site_url As String = i_sp_site_url.Text ' --- site SharePoint Url
        Dim sp_list_name As String = i_sp_list.Text
        Dim sp_field_name As String = ""

        Dim sp_file_name As String = ""
        Dim sp_file_url As String
        Dim sp_file_path As String = "c:\"

        For item_cnt As Integer = 0 To Me.o_list_content.SelectedRows.Count - 1

            For sp_column_cnt As Integer = 0 To Me.o_list_content.Columns.Count - 1
                ' The file name column is found by header text, so the grid must show the ows_
                ' field names as its headers.
                If Me.o_list_content.Columns(sp_column_cnt).HeaderText = "ows_LinkFilename" Then
                    sp_file_name = CType(Me.o_list_content.Rows(Me.o_list_content.SelectedRows(item_cnt).Index).Cells(sp_column_cnt).Value, String)

                    ' get the url of the file
                    Dim one_sp_site As SPWSLists.Lists = New SPWSLists.Lists
                    one_sp_site.PreAuthenticate = True
                    one_sp_site.Credentials = WSlists.Credentials
                    one_sp_site.Url = site_url + "/_vti_bin/lists.asmx"

                    Dim one_list_xml As System.Xml.XmlTextReader = Nothing
                    Dim one_sp_listitems_ds As DataSet = Nothing

                    Try

                        Dim oDocument As XmlDocument = New XmlDocument

                        Dim oElement As XmlNode = oDocument.CreateNode(XmlNodeType.Element, "Query", "")
                        ' The file name is XML-escaped before it goes into the CAML Where clause,
                        ' so characters such as & or < in a name don't break the query.
                        oElement.InnerXml = "   <Where><Eq><FieldRef Name='FileLeafRef' /><Value Type='Text'>" + System.Security.SecurityElement.Escape(sp_file_name) + "</Value></Eq></Where>"

                        Dim oViewFields As XmlElement = oDocument.CreateElement("QueryOptions")
                        ' IncludeMandatoryColumns asks for the required fields along with the
                        ' view's own fields; ows_FileRef, ows_LinkFilename and ows_ID are read
                        ' from each returned row below.
                        oViewFields.InnerXml = "<IncludeMandatoryColumns>True</IncludeMandatoryColumns>"

                        Dim oNode As XmlNode

                        ' Nothing for the view name, view fields and row limit, and an empty web
                        ' ID, leave those to the service's defaults.
                        oNode = one_sp_site.GetListItems(sp_list_name, Nothing, oElement, Nothing, Nothing, oViewFields, String.Empty)

                        one_list_xml = New System.Xml.XmlTextReader(oNode.OuterXml, XmlNodeType.Element, Nothing)
                    Catch ex As Exception
                        obreren_log(product_id + ", Download File", "Error(26):  " + ex.ToString)
                    End Try

                    one_sp_listitems_ds = New DataSet
                    one_sp_listitems_ds.ReadXml(one_list_xml)

                    ' ReadXml creates a row table only when the response holds matching items, so
                    ' a file with no match is passed over.
                    If Not one_sp_listitems_ds.Tables("row") Is Nothing Then

                        For Each one_sp_listitem_dr As DataRow In one_sp_listitems_ds.Tables("row").Rows

                            sp_field_name = one_sp_listitem_dr("ows_LinkFilename").ToString

                            ' we need to retrieve the path and the id of the file    ows_FileRef
                            sp_file_url = one_sp_listitem_dr("ows_FileRef").ToString()

                            Dim split As Char() = New Char() {"#"c}
                            ' ows_FileRef comes as 'ID;#path'. For example,
                            ' '12;#sites/a/Docs/f.docx' splits on # into '12;' and
                            ' 'sites/a/Docs/f.docx', and index 1 keeps the server-relative path.
                            sp_file_url = sp_file_url.Split(split)(1).ToString()

                            split = New Char() {"/"c}
                            sp_file_url = site_url.Split(split)(0).ToString() & "//" & site_url.Split(split)(2).ToString() & "/" & sp_file_url

                            Dim doc_icon As String = String.Empty
                            Dim item_id As String = String.Empty

                            ' A row without an ows_DocIcon column raises here. It is logged as
                            ' Error(27) and treated as having no icon.
                            Try
                                doc_icon = one_sp_listitem_dr("ows_DocIcon").ToString()
                            Catch Xex As Exception
                                obreren_log(product_id + ", Download File", "Error(27):  " + Xex.ToString)
                                doc_icon = String.Empty
                            End Try


                            Console.WriteLine(sp_file_url)

                            ' Only rows with a document icon are downloaded; a row with an empty
                            ' ows_DocIcon is skipped.
                            If doc_icon.Length > 0 Then

                                item_id = one_sp_listitem_dr("ows_ID").ToString()
                                Dim obj_id As String = one_sp_listitem_dr("ows_ID").ToString()

                                ' A file that can't be fetched or written is logged and left out;
                                ' the response and the files are closed either way.
                                Dim myresponse As HttpWebResponse = Nothing
                                Dim mystream As Stream = Nothing
                                Dim myfile As FileStream = Nothing
                                Try
                                    Dim myrequest As HttpWebRequest
                                    myrequest = HttpWebRequest.Create(sp_file_url)
                                    myrequest.Credentials = WSlists.Credentials

                                    myresponse = myrequest.GetResponse()
                                    mystream = myresponse.GetResponseStream()
                                    ' VB array bounds are inclusive, so this buffer starts at 100001
                                    ' bytes; it doubles whenever it is full, so the whole file is read.
                                    Dim bytebuffer(100000) As Byte
                                    Dim maxbuffer As Integer = bytebuffer.Length
                                    Dim currentpos As Integer = 0
                                    Dim readblocks As Integer

                                    ' Each read fills from currentpos up to the buffer's end. For
                                    ' example, after 100001 bytes maxbuffer hits 0, the buffer
                                    ' grows to 200002 bytes and maxbuffer becomes 100001. A read
                                    ' of 0 means the stream has ended, and currentpos is then the
                                    ' file length.
                                    Do While maxbuffer > 0
                                        readblocks = mystream.Read(bytebuffer, currentpos, maxbuffer)
                                        If readblocks = 0 Then
                                            Exit Do
                                        End If
                                        currentpos = currentpos + readblocks
                                        maxbuffer = maxbuffer - readblocks
                                        If maxbuffer = 0 Then
                                            ReDim Preserve bytebuffer(bytebuffer.Length * 2 - 1)
                                            maxbuffer = bytebuffer.Length - currentpos
                                        End If
                                    Loop

                                    ' The base folder is normalised and given a trailing
                                    ' separator, so 'c:\' stays 'c:\' and the prefix check below
                                    ' compares whole folder names.
                                    Dim base_full_path As String = Path.GetFullPath(Path.Combine(sp_file_path, "."))
                                    If Not base_full_path.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
                                        base_full_path = base_full_path & Path.DirectorySeparatorChar
                                    End If
                                    ' GetFileName drops any folder part of the SharePoint name
                                    ' before it is joined to the base folder.
                                    Dim local_file_path As String = Path.GetFullPath(Path.Combine(base_full_path, Path.GetFileName(sp_file_name)))

                                    ' The file is written only when the full path is longer than
                                    ' the base, starts with it ignoring case, and has no separator
                                    ' after it, so that it names a file directly in the base
                                    ' folder. Otherwise the name is logged and nothing is written.
                                    If local_file_path.Length > base_full_path.Length AndAlso _
                                       local_file_path.StartsWith(base_full_path, StringComparison.OrdinalIgnoreCase) AndAlso _
                                       local_file_path.IndexOf(Path.DirectorySeparatorChar, base_full_path.Length) < 0 Then
                                        ' FileMode.Create replaces a same-named file already in
                                        ' the folder, and only the first currentpos bytes of the
                                        ' buffer are written.
                                        myfile = New FileStream(local_file_path, FileMode.Create, FileAccess.Write)

                                        myfile.Write(bytebuffer, 0, currentpos)
                                        mystream.Close()
                                        myfile.Close()
                                    Else
                                        mystream.Close()
                                        obreren_log(product_id + ", Download File", "Error(26):  Invalid file name " + sp_file_name)
                                    End If
                                Catch ex As Exception
                                    obreren_log(product_id + ", Download File", "Error(26):  " + ex.ToString)
                                Finally
                                    If myfile IsNot Nothing Then myfile.Close()
                                    If mystream IsNot Nothing Then mystream.Close()
                                    If myresponse IsNot Nothing Then myresponse.Close()
                                End Try

                            End If

                        Next
                    End If

                    ' Only the first ows_LinkFilename column is used for each row; the outer loop
                    ' then moves on to the next selected row.
                    Exit For
                End If
            Next
        Next


    End Sub

    ' populate the screen fields to match the saved fields 
    Private Sub get_site_values(ByVal cmd As Object)
        ' Walks each Profile's children in document order, so Site and List must come before the
        ' Category, Credentials and Column children that are compared with them. cmd picks the
        ' work: 'LIST' reselects the saved columns of the Profile matching the chosen list and
        ' category, and 'CREDENTIALS' loads the saved credentials for the current site URL. Any
        ' other value only walks the file. A missing or unreadable file is logged as Error(58).
        Debug.Print("Private Sub get_site_values")
        Dim field_name_cnt As Integer
        Dim attribute_cnt As Integer
        Dim columnsfound As Integer
        Dim column_name As String
        Dim attribute_name As String = ""
        Dim column_value As String = ""

        Dim site_name As String = ""
        Dim site_url As String = ""
        Dim doc_category As String = ""

        Try

            Dim oXML As New XmlDocument

            ' The file name is built from the profile folder, the site id and the Windows user
            ' name, so each user has a separate profile file for each site.
            oXML.Load(i_profile_folder.Text & "\MDPSPCA_" & i_site_id.Text & "_" & Environment.UserName & ".xml")

            ' Loop through the profile to find the correct site
            Dim nl2 As XmlNodeList = oXML.GetElementsByTagName("Profile")
            columnsfound = 0
            ' site_url, site_name, doc_category and columnsfound are set only once, outside the
            ' Profile loop, so a value carries over from one Profile to the next when a later
            ' Profile lacks that child.
            site_url = ""

            For Each oNode As XmlNode In nl2
                For field_name_cnt = 0 To oNode.ChildNodes.Count - 1
                    column_name = oNode.ChildNodes.Item(field_name_cnt).Name

                    If column_name = "Site" Then
                        columnsfound = -1
                        site_url = oNode.ChildNodes.Item(field_name_cnt).InnerText
                    Else
                        If column_name = "List" Then
                            site_name = oNode.ChildNodes.Item(field_name_cnt).InnerText
                        Else

                            If column_name = "Category" Then
                                doc_category = oNode.ChildNodes.Item(field_name_cnt).InnerText

                                ' A matching Category first clears the Selected flag of every
                                ' column, so only the Column children that follow it end up
                                ' selected.
                                If cmd = "LIST" And _
                                   i_sp_list.Text = site_name And _
                                       doc_category = i_document_category.Text Then
                                    ' clear the list
                                    For columns = 0 To i_column_names.Items.Count - 1
                                        i_column_names.Items.Item(columns).Selected = False
                                    Next
                                End If

                            Else
                                If column_name = "Credentials" Then
                                    If cmd = "CREDENTIALS" And _
                                       i_sp_site_url.Text = site_url Then
                                        ' Credentials are kept as attributes. Type 'Custom' picks
                                        ' custom credentials, and any other Type value picks the
                                        ' current ones.
                                        For attribute_cnt = 0 To oNode.ChildNodes.Item(field_name_cnt).Attributes.Count - 1

                                            attribute_name = oNode.ChildNodes.Item(field_name_cnt).Attributes.Item(attribute_cnt).Name
                                            column_value = oNode.ChildNodes.Item(field_name_cnt).Attributes.Item(attribute_cnt).Value

                                            If attribute_name = "Type" Then
                                                If column_value = "Custom" Then
                                                    o_custom_credentials.Checked = True
                                                    o_current_credentials.Checked = False
                                                Else
                                                    o_custom_credentials.Checked = False
                                                    o_current_credentials.Checked = True
                                                End If

                                            End If
                                            If attribute_name = "Domain" Then
                                                i_sp_domain.Text = column_value
                                            End If
                                            If attribute_name = "User_ID" Then
                                                ' User_ID and User_Password are stored encrypted and
                                                ' are decrypted with the RijndaelSimple shared
                                                ' settings before they fill the boxes.
                                                column_value = RijndaelSimple.Decrypt(column_value, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)
                                                i_sp_login.Text = column_value
                                            End If
                                            If attribute_name = "User_Password" Then
                                                column_value = RijndaelSimple.Decrypt(column_value, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)
                                                i_sp_password.Text = column_value
                                            End If

                                        Next
                                    End If
                                Else
                                    If column_name = "Column" Then
                                        If cmd = "LIST" And _
                                           i_sp_list.Text = site_name And _
                                           doc_category = i_document_category.Text Then

                                            For attribute_cnt = 0 To oNode.ChildNodes.Item(field_name_cnt).Attributes.Count - 1

                                                attribute_name = oNode.ChildNodes.Item(field_name_cnt).Attributes.Item(attribute_cnt).Name
                                                column_value = oNode.ChildNodes.Item(field_name_cnt).Attributes.Item(attribute_cnt).Value

                                                If attribute_name = "StaticName" Then
                                                    For columns = 0 To i_column_names.Items.Count - 1
                                                        ' A Column's StaticName is matched against
                                                        ' SubItems(1) of each list item. A match is selected
                                                        ' and painted in the same colours the column list
                                                        ' handler uses for selected items.
                                                        If column_value = i_column_names.Items.Item(columns).SubItems(1).Text Then
                                                            i_column_names.Items.Item(columns).Selected = True
                                                            i_column_names.Items.Item(columns).BackColor = Drawing.Color.DodgerBlue
                                                            i_column_names.Items.Item(columns).ForeColor = Drawing.Color.White
                                                        End If
                                                    Next
                                                End If
                                            Next
                                        End If
                                    Else

                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Once a Site has been seen, a Site that differs from the current site URL
                    ' ends this Profile's walk after the current child; the next Profile is still
                    ' read.
                    If columnsfound = -1 Then
                        If Not i_sp_site_url.Text = site_url Then
                            Exit For
                        End If
                    End If
                Next
            Next

        Catch ex As Exception
            obreren_log(product_id + ", Get Site Values", "Error(58):  " + ex.ToString)

        End Try
    End Sub


    Private Sub get_filter_values()
        ' Walks the same profile file. For the first Profile whose Site, List title and Category
        ' match the form, it copies that Profile's view name and both filter rows into the filter
        ' boxes and returns. Read failures are logged as Error(28).
        Debug.Print("get_filter_values")
        Dim field_name_cnt As Integer
        Dim attribute_cnt As Integer
        Dim column_name As String
        Dim attribute_name As String = ""
        Dim column_value As String = ""

        Dim text_label As String = ""

        Dim site_name As String = ""
        Dim view_name As String = ""

        Dim x_column1_name As String = ""
        Dim x_column1_operator As String = ""
        Dim x_column1_value As String = ""
        Dim x_column1_reset_value As String = ""

        Dim x_column2_name As String = ""
        Dim x_column2_operator As String = ""
        Dim x_column2_value As String = ""
        Dim x_column2_reset_value As String = ""

        ' Setting an earlier Profile's list or view below clears the category box, so the
        ' category chosen when this began is the one compared.
        Dim chosen_category As String = i_document_category.Text

        Try

            Dim oXML As New XmlDocument

            oXML.Load(i_profile_folder.Text & "\MDPSPCA_" & i_site_id.Text & "_" & Environment.UserName & ".xml")

            ' Loop through the profile to find the correct site
            Dim nl2 As XmlNodeList = oXML.GetElementsByTagName("Profile")
            ' Like the other collected values, doc_category and the filter values are not reset
            ' for each Profile, so a Profile without a Filter1 or Filter2 child keeps the previous
            ' Profile's values.
            Dim doc_category As String = ""

            For Each oNode As XmlNode In nl2
                For field_name_cnt = 0 To oNode.ChildNodes.Count - 1

                    column_name = oNode.ChildNodes.Item(field_name_cnt).Name

                    If column_name = "Site" Then
                        site_name = oNode.ChildNodes.Item(field_name_cnt).InnerText
                    Else
                        If column_name = "List" Then
                            text_label = oNode.ChildNodes.Item(field_name_cnt).InnerText
                        Else
                            If column_name = "View_Name" Then
                                view_name = oNode.ChildNodes.Item(field_name_cnt).InnerText
                            Else
                                If column_name = "Filter1" Then
                                    For attribute_cnt = 0 To oNode.ChildNodes.Item(field_name_cnt).Attributes.Count - 1
                                        attribute_name = oNode.ChildNodes.Item(field_name_cnt).Attributes.Item(attribute_cnt).Name
                                        column_value = oNode.ChildNodes.Item(field_name_cnt).Attributes.Item(attribute_cnt).Value

                                        If attribute_name = "Column" Then
                                            x_column1_name = column_value
                                        End If
                                        If attribute_name = "Operator" Then
                                            x_column1_operator = column_value
                                        End If

                                        If attribute_name = "Column_Value" Then
                                            x_column1_value = column_value
                                        End If
                                        If attribute_name = "Reset_Value" Then
                                            x_column1_reset_value = column_value
                                        End If
                                    Next
                                Else
                                    If column_name = "Filter2" Then
                                        For attribute_cnt = 0 To oNode.ChildNodes.Item(field_name_cnt).Attributes.Count - 1
                                            attribute_name = oNode.ChildNodes.Item(field_name_cnt).Attributes.Item(attribute_cnt).Name
                                            column_value = oNode.ChildNodes.Item(field_name_cnt).Attributes.Item(attribute_cnt).Value

                                            If attribute_name = "Column" Then
                                                x_column2_name = column_value
                                            End If
                                            If attribute_name = "Operator" Then
                                                x_column2_operator = column_value
                                            End If

                                            If attribute_name = "Column_Value" Then
                                                x_column2_value = column_value
                                            End If
                                            If attribute_name = "Reset_Value" Then
                                                x_column2_reset_value = column_value
                                            End If
                                        Next
                                    Else
                                        If column_name = "Category" Then
                                            doc_category = oNode.ChildNodes.Item(field_name_cnt).InnerText
                                        Else

                                        End If
                                    End If
                                End If
                            End If
                        End If

                    End If
                Next
                ' need to verify that we are upating the correct sitrrre
                If text_label <> "" Then
                    ' The list and view are set from every Profile that is read, matching or not,
                    ' so the list box selection moves as the walk goes.
                    i_sp_list.Text = text_label
                End If
                If view_name <> "" Then
                    i_view_name.Text = view_name
                End If

                ' check to see where were populating the right webpart

                If site_name = i_sp_site_url.Text Then

                    ' The List value must equal the Title that GetValuefromSelected returns for
                    ' the item now selected. This holds only when setting the text above selected
                    ' an item with that title.
                    If text_label = GetValuefromSelected(i_sp_list.SelectedItem, "Title") Then
                        ' verify the doc category so we pick up the correct profile when there are multiple / profiles exist for a web part
                        If doc_category = chosen_category Then
                            i_column_filter_name_1_select.Text = x_column1_name
                            i_column_filter_operator_1_select.Text = x_column1_operator
                            i_column_filter_value_1_select.Text = x_column1_value
                            i_column_filter_reset_1_select.Text = x_column1_reset_value
                            i_column_filter_name_2_select.Text = x_column2_name
                            i_column_filter_operator_2_select.Text = x_column2_operator
                            i_column_filter_value_2_select.Text = x_column2_value
                            i_column_filter_reset_2_select.Text = x_column2_reset_value
                            i_view_name.Text = view_name
                            Exit Sub
                        End If
                    End If
                End If
            Next

        Catch ex As Exception
            obreren_log(product_id + ", Get Filter Values", "Error(28):  " + ex.ToString)

        End Try
    End Sub

    Private Sub i_document_category_LostFocus(sender As Object, e As System.EventArgs) Handles i_document_category.LostFocus
    End Sub

    ''' <summary>
    ''' Runs the view count query through the webdata form. Returns False when the account's Live
    ''' view count has reached its limit and a category is named, and True otherwise.
    ''' </summary>
    Private Function check_max_view_count()

        Dim max_view_count As Integer
        Dim current_view_count As Integer

        ' The query counts the Live views of every site in the account that owns site '[SID]' and
        ' returns that account's max_view_count beside the count. random_and_for_query supplies
        ' the last HAVING condition.
        Dim max_view_count_sql As String = "SELECT COUNT(dbo.mdp_view.view_name) AS cnt, " & _
                                          "(SELECT max_view_count FROM dbo.mdp_account WHERE account_id = (select account_id from mdp_site where site_id = '[SID]')) AS max_view_count " & _
                                          "FROM dbo.mdp_account INNER JOIN "

        max_view_count_sql = max_view_count_sql & "dbo.mdp_site ON dbo.mdp_account.account_id = dbo.mdp_site.account_id INNER JOIN "
        max_view_count_sql = max_view_count_sql & "dbo.mdp_view ON dbo.mdp_site.site_id = dbo.mdp_view.site_id "
        max_view_count_sql = max_view_count_sql & "where state='Live' "
        max_view_count_sql = max_view_count_sql & "GROUP BY dbo.mdp_account.account_id "

        max_view_count_sql = max_view_count_sql & "HAVING      (dbo.mdp_account.account_id = (select account_id from mdp_site where site_id = '[SID]'))  and " & random_and_for_query()

        webdata_functions.webdata_sql = max_view_count_sql

        ' The SQL is handed over through webdata_functions.webdata_sql and the webdata form is
        ' shown modally. Its results are then read from webdata_rowcnt and webdata_fields.
        My.Forms.webdata.ShowDialog()

        max_view_count = 0
        current_view_count = 0
        ' Row 1 holds the result. max_view_count takes the cnt column and current_view_count takes
        ' the account limit. With no row, both stay 0 and the check below returns True.
        If webdata_functions.webdata_rowcnt > 0 Then
            max_view_count = webdata_functions.webdata_fields(1, webdata_functions.get_column_id("cnt"))
            current_view_count = webdata_functions.webdata_fields(1, webdata_functions.get_column_id("max_view_count"))
        End If

        ' If the max_view count is reached do not allow the creation of a new view but allow an over write
        If (max_view_count >= current_view_count And max_view_count <> 0) And Not i_document_category.Text = "" Then
            Return False
        End If

        Return True
    End Function


    ''' <summary>
    ''' Repaints every item, not only the changed one: selected items get DodgerBlue with white
    ''' text, and the rest get white with black text, matching the highlight set in get_site_values.
    ''' </summary>
    Private Sub i_column_names_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles i_column_names.SelectedIndexChanged
        For columns = 0 To i_column_names.Items.Count - 1

            If i_column_names.Items.Item(columns).Selected = True Then
                i_column_names.Items.Item(columns).BackColor = Drawing.Color.DodgerBlue
                i_column_names.Items.Item(columns).ForeColor = Drawing.Color.White
            Else
                i_column_names.Items.Item(columns).BackColor = Drawing.Color.White
                i_column_names.Items.Item(columns).ForeColor = Drawing.Color.Black
            End If

        Next
    End Sub
#End Region



End Class
