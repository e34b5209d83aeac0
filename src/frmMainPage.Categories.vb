' Drives the category features of the main form from a per-user profile XML file named
' MDPSPCA_<site id>_<user name>.xml in the profile folder. Each Profile element in that file links
' a site URL, list, view, category, removal flag and saved columns. The routines use it to fill
' the two category combos, copy list and view settings onto the form when a category is picked,
' and highlight the saved columns. Column rows are first trimmed against the grid's ows_ headers
' or the view's field names, and reload_column_check runs reload, trim and highlight in that
' order. remove_non_library_lists asks the lists web service for each list's fields and drops
' lists that have certain field names.
Imports System.ComponentModel

Imports System.Math
Imports System.Convert
Imports System.Xml
Imports System.Security.Cryptography.X509Certificates
Imports System.Collections.Generic
Imports System.Security.AccessControl
Imports System.Linq
Partial Public Class frmMainPage
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Walks the list combo from the last item to the first, so RemoveAt(r) never shifts an item
    ''' that has not been visited yet. Each list is selected in turn and its fields are fetched
    ''' through WSlists.GetListAndView. The list is removed when any field's StaticName matches one
    ''' of the names tested below, compared case-insensitively through LCase.
    ''' </summary>
    Private Sub remove_non_library_lists()
        Debug.Print("Private Sub remove_non_library_lists")
        Dim xmlns As String
        Dim listName As String
        Dim viewName As String
        For r As Integer = i_sp_list.Items.Count - 1 To 0 Step -1
            Try
                Application.DoEvents()
                ' Selecting the item makes it the current list. The view Url and Name read next
                ' come from whatever i_view_name has selected at that moment.
                i_sp_list.SelectedIndex = r
                ' defaultViewurl is a form-level field, so when the loop ends it holds the value
                ' built for the most recently processed list.
                defaultViewurl = String.Format("{0}{1}", CleanUrl(i_sp_site_url.Text), GetValuefromSelected(i_view_name.SelectedItem, "Url"))
                Debug.Print(defaultViewurl)
                'Get WebService List Columns
                listName = GetValuefromSelected(i_sp_list.Items(r), "ID")
                viewName = GetValuefromSelected(i_view_name.SelectedItem, "Name")
                txtbGuidList.Text = listName
                txtbGuidView.Text = viewName
                ' The list's ID value and the view name go to the service. The Fields element is
                ' pulled out with the sp-prefixed XPath, and only the first match is used.
                Dim listNode As XmlNode = WSlists.GetListAndView(listName, viewName)
                xmlns = FormatToAllXML((RunXPathQuery(listNode, "/sp:ListAndView/sp:List/sp:Fields"))(0))
                Dim doc As XmlDocument = New XmlDocument()
                doc.InnerXml = xmlns
                ' Because this declaration has an initializer, it runs again on every pass of the
                ' outer loop, so the flag starts at 0 for each list; -1 means remove the list.
                Dim i As Integer = 0
                ' Enumerating the document yields its top-level node, so the field elements
                ' checked below are that root's children.
                For Each node As XmlNode In doc
                    If node.HasChildNodes Then
                        For Each item As XmlNode In node.ChildNodes
                            ' A field without a StaticName attribute throws here. The outer Catch
                            ' then skips this list and leaves it in the combo.
                            Debug.Print(defaultViewurl & " - " & item.Attributes.Item("StaticName").Value)
                            ' Any single match sets the flag and leaves the field loop at once.
                            ' For example, a list with an AssignedTo field is removed, while one
                            ' whose fields include none of these names stays.
                            If LCase(item.Attributes.Item("StaticName").Value) = LCase("Attachments") Then
                                i = -1
                                Exit For
                            End If
                            If LCase(item.Attributes.Item("StaticName").Value) = LCase("LastNamePhonetic") Then
                                i = -1
                                Exit For
                            End If
                            If LCase(item.Attributes.Item("StaticName").Value) = LCase("FirstNamePhonetic") Then
                                i = -1
                                Exit For
                            End If
                            If LCase(item.Attributes.Item("StaticName").Value) = LCase("CompanyPhonetic") Then
                                i = -1
                                Exit For
                            End If
                            If LCase(item.Attributes.Item("StaticName").Value) = LCase("Report_x0020_Description") Then
                                i = -1
                                Exit For
                            End If
                            If LCase(item.Attributes.Item("StaticName").Value) = LCase("Resource_x0020_Id") Then
                                i = -1
                                Exit For
                            End If

                            If LCase(item.Attributes.Item("StaticName").Value) = LCase("DisplayResponseNoMenu") Then
                                i = -1
                                Exit For
                            End If

                            If LCase(item.Attributes.Item("StaticName").Value) = LCase("DisplayResponse") Then
                                i = -1
                                Exit For
                            End If

                            If LCase(item.Attributes.Item("StaticName").Value) = LCase("Completed") Then
                                i = -1
                                Exit For
                            End If

                            If LCase(item.Attributes.Item("StaticName").Value) = LCase("PercentComplete") Then
                                i = -1
                                Exit For
                            End If

                            If LCase(item.Attributes.Item("StaticName").Value) = LCase("AssignedTo") Then
                                i = -1
                                Exit For
                            End If

                            If LCase(item.Attributes.Item("StaticName").Value) = LCase("TaskGroup") Then
                                i = -1
                                Exit For
                            End If

                            If LCase(item.Attributes.Item("StaticName").Value) = LCase("TrimmedBody") Then
                                i = -1
                                Exit For
                            End If

                            If LCase(item.Attributes.Item("StaticName").Value) = LCase("DiscussionLastUpdated") Then
                                i = -1
                                Exit For
                            End If

                            If LCase(item.Attributes.Item("StaticName").Value) = LCase("MessageId") Then
                                i = -1
                                Exit For
                            End If

                            If LCase(item.Attributes.Item("StaticName").Value) = LCase("ThreadTopic") Then
                                i = -1
                                Exit For
                            End If

                            If LCase(item.Attributes.Item("StaticName").Value) = LCase("ThreadIndex") Then
                                i = -1
                                Exit For
                            End If
                        Next
                        ' Removal has its own Try, so a failed RemoveAt or Refresh only leaves
                        ' this one list in place.
                        Try
                            If i = -1 Then
                                i_sp_list.Items.RemoveAt(r)
                            End If
                            i_sp_list.Refresh()
                        Catch ex As Exception
                        End Try
                    End If
                Next
            Catch ex As Exception
            End Try
        Next
        i_sp_list.Refresh()
    End Sub

    ''' <summary>
    ''' Selects and paints rows of i_column_names whose static name (SubItems(1)) appears as a
    ''' StaticName attribute on a saved Column element for the current site URL, list text and
    ''' document category.
    ''' </summary>
    Private Sub highlight_columns()
        Debug.Print("Private Sub highlight_columns")
        Dim i As Integer
        Dim attrib_name As String = ""
        Dim l_site As String = ""
        Dim l_cat_name As String = ""
        Dim l_list_name As String = ""
        Dim attrib_value As String = ""
        Try
            Dim sp_xml_profile As XmlDocument = New XmlDocument()
            sp_xml_profile.Load(i_profile_folder.Text & "\MDPSPCA_" & i_site_id.Text & "_" & System.Environment.UserName & ".xml")  'Get content
            Dim xmlLevel1 As XmlNodeList = sp_xml_profile.GetElementsByTagName("Profile")
            For Each xmlLevel2 As XmlNode In xmlLevel1
                ' Site, List and Category are captured as the children are met, so a Column is
                ' judged by the values that come before it in document order. They are not reset
                ' between Profile elements, so a Profile lacking Site uses the previous one's
                ' value.
                For i = 0 To xmlLevel2.ChildNodes.Count - 1
                    If xmlLevel2.ChildNodes.Item(i).Name = "Site" Then
                        l_site = xmlLevel2.ChildNodes.Item(i).InnerText
                    ElseIf xmlLevel2.ChildNodes.Item(i).Name = "List" Then
                        l_list_name = xmlLevel2.ChildNodes.Item(i).InnerText
                    ElseIf xmlLevel2.ChildNodes.Item(i).Name = "Category" Then
                        l_cat_name = xmlLevel2.ChildNodes.Item(i).InnerText
                    ElseIf xmlLevel2.ChildNodes.Item(i).Name = "Column" Then
                        ' All three must exactly equal the form's current text; the comparison is
                        ' case-sensitive.
                        If i_sp_site_url.Text = l_site And i_sp_list.Text = l_list_name And i_document_category.Text = l_cat_name Then
                            For i2 = 0 To xmlLevel2.ChildNodes.Item(i).Attributes.Count - 1
                                attrib_name = xmlLevel2.ChildNodes.Item(i).Attributes.Item(i2).Name
                                attrib_value = xmlLevel2.ChildNodes.Item(i).Attributes.Item(i2).Value
                                If attrib_name = "StaticName" Then
                                    For i3 = 0 To i_column_names.Items.Count - 1
                                        ' For example, a Column with StaticName="Title" selects
                                        ' and colours every row whose second cell reads Title.
                                        If attrib_value = i_column_names.Items.Item(i3).SubItems(1).Text Then
                                            i_column_names.Items.Item(i3).Selected = True
                                            i_column_names.Items.Item(i3).BackColor = Color.DodgerBlue
                                            i_column_names.Items.Item(i3).ForeColor = Color.White
                                        End If
                                    Next
                                End If
                            Next
                        Else
                        End If
                    Else
                    End If
                Next
            Next
        Catch ex As Exception
            obreren_log(product_id & ", Highlight Columns", "Error(21):  " & ex.ToString)
        End Try
        ' These lines run even after a logged error. Setting HideSelection to False keeps the
        ' highlighted rows visible when focus leaves the control.
        i_column_names.FullRowSelect = True
        i_column_names.HideSelection = False
        i_column_names.Focus()
    End Sub

    ''' <summary>
    ''' Rebuilds both category combos from the profile. A Category element is added, once, to both
    ''' combos only if it is non-empty, comes after non-empty Site and List values, and its Site
    ''' equals the current site URL.
    ''' </summary>
    Private Sub load_category_list()
        Debug.Print("Private Sub load_category_list")
        Dim i As Integer
        Dim i2 As Integer
        Dim l_site As String = ""
        Dim l_list_name As String = ""
        Dim doc_cat_exist As Integer
        Dim strg As String
        ' Clearing first means that a missing or unreadable profile leaves both combos empty, with
        ' the error logged.
        i_document_category.Items.Clear()
        i_document_category.Text = ""
        i_uploaded_category.Items.Clear()
        i_uploaded_category.Text = ""
        Try
            Dim sp_xml_profile As XmlDocument = New XmlDocument()
            sp_xml_profile.Load(i_profile_folder.Text & "\MDPSPCA_" & i_site_id.Text & "_" & System.Environment.UserName & ".xml")  'Get content
            Dim xmlLevel1 As XmlNodeList = sp_xml_profile.GetElementsByTagName("Profile")
            For Each xmlLevel2 As XmlNode In xmlLevel1
                For i = 0 To xmlLevel2.ChildNodes.Count - 1
                    If xmlLevel2.ChildNodes.Item(i).Name = "Site" Then
                        l_site = xmlLevel2.ChildNodes.Item(i).InnerText
                    ElseIf xmlLevel2.ChildNodes.Item(i).Name = "List" Then
                        l_list_name = xmlLevel2.ChildNodes.Item(i).InnerText
                    ElseIf xmlLevel2.ChildNodes.Item(i).Name = "Category" Then
                        strg = GetValuefromSelected(i_sp_list.SelectedItem, "Title")
                        If l_site <> "" And l_list_name <> "" And xmlLevel2.ChildNodes.Item(i).InnerText <> "" Then
                            doc_cat_exist = 0
                            ' Duplicates are checked only against i_document_category. Both combos
                            ' always receive the same adds, so this also keeps i_uploaded_category
                            ' free of repeats and in the same order.
                            For i2 = 0 To i_document_category.Items.Count - 1
                                If i_document_category.Items.Item(i2) = xmlLevel2.ChildNodes.Item(i).InnerText Then
                                    doc_cat_exist = -1
                                    Exit For
                                End If
                            Next
                            If doc_cat_exist = 0 Then
                                If i_sp_site_url.Text = l_site Then
                                    i_document_category.Items.Add(xmlLevel2.ChildNodes.Item(i).InnerText)
                                    i_uploaded_category.Items.Add(xmlLevel2.ChildNodes.Item(i).InnerText)
                                End If
                            End If
                        End If
                    Else
                    End If
                Next
            Next
        Catch ex As Exception
            obreren_log(product_id & ", Load Category List", "Error(22):  " & ex.ToString)
        End Try
        Debug.Print("-- END Private Sub load_category_list --")
    End Sub


    ''' <summary>
    ''' Finds the first Profile whose Site equals the current site URL and whose Category equals
    ''' i_uploaded_category.Text. It passes back that Profile's List and Actual_List texts through
    ''' the ByRef arguments.
    ''' </summary>
    Private Function get_list_from_category(ByRef category, ByRef display_name, ByRef actual_name)
        Dim i As Integer
        Dim l_site As String = ""
        Dim l_cat_name As String = ""
        Dim u_list_name As String = ""
        Dim l_actual_name As String = ""
        Try
            Dim sp_xml_profile As XmlDocument = New XmlDocument()
            sp_xml_profile.Load(i_profile_folder.Text & "\MDPSPCA_" & i_site_id.Text & "_" & System.Environment.UserName & ".xml")  'Get content
            Dim xmlLevel1 As XmlNodeList = sp_xml_profile.GetElementsByTagName("Profile")
            For Each xmlLevel2 As XmlNode In xmlLevel1
                ' Values are reset for each Profile and all children are read before any
                ' comparison, so the order of children inside a Profile does not matter here,
                ' unlike in highlight_columns.
                l_site = "" : u_list_name = "" : l_actual_name = "" : l_cat_name = ""
                For i = 0 To xmlLevel2.ChildNodes.Count - 1
                    If xmlLevel2.ChildNodes.Item(i).Name = "Site" Then
                        l_site = xmlLevel2.ChildNodes.Item(i).InnerText
                    ElseIf xmlLevel2.ChildNodes.Item(i).Name = "List" Then
                        u_list_name = xmlLevel2.ChildNodes.Item(i).InnerText
                    ElseIf xmlLevel2.ChildNodes.Item(i).Name = "Actual_List" Then
                        l_actual_name = xmlLevel2.ChildNodes.Item(i).InnerText
                    ElseIf xmlLevel2.ChildNodes.Item(i).Name = "Category" Then
                        l_cat_name = xmlLevel2.ChildNodes.Item(i).InnerText
                    Else
                    End If
                Next
                If i_sp_site_url.Text = l_site Then
                    If i_uploaded_category.Text = l_cat_name Then
                        ' A matching Profile with an empty List is skipped and the search goes on.
                        ' Actual_List is returned as found, even if it is empty.
                        If u_list_name <> "" Then
                            display_name = u_list_name
                            actual_name = l_actual_name
                            Return True
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            obreren_log(product_id & ", Get List From Category", "Error(23):  " & ex.ToString)
        End Try
        ' When nothing matches, or after a logged error, both outputs are cleared and an empty
        ' string is returned instead of True.
        display_name = ""
        actual_name = ""
        Return ""
    End Function

    ''' <summary>
    ''' When a category is picked, copies the matching Profile's site, list, view and removal flag
    ''' onto the form. It then reloads the filter values, the list's site values and the column
    ''' highlight.
    ''' </summary>
    Private Sub i_document_category_SelectedIndexChanged(sender As Object, e As EventArgs) Handles i_document_category.SelectedIndexChanged
        Debug.Print("================================================================================================================================")
        Debug.Print("================================================================================================================================")
        Debug.Print("Starting========================================================================================================================")
        Debug.Print("Private Sub i_document_category_SelectedIndexChanged")
        Dim i As Integer
        Dim l_site As String = ""
        Dim l_cat_name As String = ""
        Dim l_list_name As String = ""
        Dim u_view_name As String = ""
        Dim u_delete_on_removal As String = ""

        Dim keeper As String = i_document_category.Text
        Debug.Print("---------------------------------------Private Sub i_document_category_SelectedIndexChanged---------------------------------------")
        ' An empty category skips the profile lookup, but the reload calls at the end still run.
        If keeper <> "" Then
            Try

                Dim sp_xml_profile As XmlDocument = New XmlDocument()
                sp_xml_profile.Load(i_profile_folder.Text & "\MDPSPCA_" & i_site_id.Text & "_" & System.Environment.UserName & ".xml")  'Get content
                Dim xmlLevel1 As XmlNodeList = sp_xml_profile.GetElementsByTagName("Profile")
                i = 0
                l_site = ""
                l_list_name = ""
                l_cat_name = ""
                ' Values are not reset between Profile elements, so a Profile missing View_Name or
                ' Document_Removal takes the value from an earlier one. If several Profiles match,
                ' the last one's settings win.
                For Each xmlLevel2 As XmlNode In xmlLevel1
                    For i = 0 To xmlLevel2.ChildNodes.Count - 1
                        If xmlLevel2.ChildNodes.Item(i).Name = "Site" Then
                            l_site = xmlLevel2.ChildNodes.Item(i).InnerText
                        ElseIf xmlLevel2.ChildNodes.Item(i).Name = "List" Then
                            l_list_name = xmlLevel2.ChildNodes.Item(i).InnerText
                        ElseIf xmlLevel2.ChildNodes.Item(i).Name = "View_Name" Then
                            u_view_name = xmlLevel2.ChildNodes.Item(i).InnerText
                        ElseIf xmlLevel2.ChildNodes.Item(i).Name = "Category" Then
                            l_cat_name = xmlLevel2.ChildNodes.Item(i).InnerText
                        ElseIf xmlLevel2.ChildNodes.Item(i).Name = "Document_Removal" Then
                            u_delete_on_removal = xmlLevel2.ChildNodes.Item(i).InnerText
                        Else
                        End If
                    Next
                    If i_sp_site_url.Text = l_site Then
                        If l_cat_name = i_document_category.Text Then
                            i_sp_site_url.Text = l_site
                            i_sp_list.Text = l_list_name
                            i_view_name.Text = u_view_name
                            ' Only the exact text "Y" checks the box; any other value, including
                            ' one never set, unchecks it.
                            If u_delete_on_removal = "Y" Then
                                i_delete_on_removal.Checked = True
                            Else
                                i_delete_on_removal.Checked = False
                            End If
                        End If
                    End If
                Next
            Catch ex As Exception
                obreren_log(product_id & ", Document Category Changed", "Error(24):  " & ex.ToString)
            End Try
        End If
        ' The saved text is written back before and after get_filter_values, so get_site_values
        ' and highlight_columns (which reads i_document_category.Text) work with the category that
        ' was picked.
        i_document_category.Text = keeper
        Call get_filter_values()
        i_document_category.Text = keeper
        Call get_site_values("LIST")
        Call highlight_columns()
    End Sub

    ''' <summary>
    ''' Keeps only the rows of i_column_names that have a column in the o_list_content grid, whose
    ''' headers carry an ows_ prefix. For example, a row with static name Modified stays only if a
    ''' grid column is headed ows_Modified. Iterating backwards keeps removals from skipping rows.
    ''' </summary>
    Private Sub remove_display_columns()
        Dim i As Integer

        Dim i2 As Integer
        Dim found As Integer
        For i = i_column_names.Items.Count - 1 To 0 Step -1
            found = 0
            For i2 = 0 To o_list_content.Columns.Count - 1
                If "ows_" & i_column_names.Items.Item(i).SubItems(1).Text = o_list_content.Columns.Item(i2).HeaderText Then
                    found = -1
                    Exit For
                End If
            Next
            If found = 0 Then
                i_column_names.Items.RemoveAt(i)
            End If
        Next
    End Sub

    ''' <summary>
    ''' In view-filter mode, drops rows of i_column_names whose static name is not among the view's
    ''' field names in o_view_column_names. The Debug.Print loops only dump both lists.
    ''' </summary>
    Private Sub remove_xml_columns()
        Debug.Print("Private Sub remove_xml_columns")
        Debug.Print("xxxxxxxxxxxxxxxxxxxxxxxxxxxxxx")
        Dim i As Integer
        Dim col_name As String
        Dim i2 As Integer
        Dim i3 As Integer
        Dim i4 As Integer
        Dim found As Integer
        For i3 = i_column_names.Items.Count - 1 To 0 Step -1
            Debug.Print(i_column_names.Items(i3).SubItems(1).Text)
        Next
        Debug.Print("xxxxxxxxxxxxxxxxxxxxxxxxxxxxxx")
        For i4 = 0 To o_view_column_names.Items.Count - 1
            Debug.Print(o_view_column_names.Items(i4))
        Next
        Debug.Print("xxxxxxxxxxxxxxxxxxxxxxxxxxxxxx")

        ' When the view filter option is not checked, no rows are removed.
        If o_column_filter_view.Checked = True Then
            For i = i_column_names.Items.Count - 1 To 0 Step -1
                found = 0
                Debug.Print(i_column_names.Items(i).SubItems(1).Text)
                For i2 = 0 To o_view_column_names.Items.Count - 1
                    Debug.Print(i_column_names.Items(i).SubItems(1).Text & " - " & o_view_column_names.Items(i2))
                    col_name = o_view_column_names.Items(i2)
                    ' The view lists the file-name field as LinkFilename, while rows carry
                    ' FileLeafRef. So a view containing LinkFilename keeps the FileLeafRef row.
                    If col_name = "LinkFilename" Then
                        col_name = "FileLeafRef"
                    End If
                    If col_name = i_column_names.Items(i).SubItems(1).Text Then
                        found = -1
                        Exit For
                    End If
                Next
                If found = 0 Then
                    i_column_names.Items.RemoveAt(i)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the column list according to the filter radio buttons, but only when site ID,
    ''' account ID and password are all filled in. If neither option is checked, nothing runs.
    ''' </summary>
    Private Sub reload_column_check()
        Debug.Print("Private Sub reload_column_check()")
        If o_column_filter_view.Checked = True Then
            If i_site_id.Text <> "" And i_account_id.Text <> "" And i_account_password.Text <> "" Then
                ' Trimming runs before highlight_columns, so only the rows still present are
                ' marked.
                Call reload_columns()
                Call remove_xml_columns()
                Call highlight_columns()
            End If
        ElseIf o_column_filter_all.Checked = True Then
            If i_site_id.Text <> "" And i_account_id.Text <> "" And i_account_password.Text <> "" Then
                ' In all-columns mode nothing is trimmed; every reloaded row stays, and the saved
                ' ones are highlighted.
                Call reload_columns()
                Call highlight_columns()
            End If
        End If
    End Sub

End Class
