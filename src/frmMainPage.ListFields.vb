' Turns a list's field definitions into query and display data for the main form. FormatToAllXML
' walks the field nodes, drops a fixed set of internal static names and emits a ViewFields block
' of escaped FieldRef elements. RunXPathQuery evaluates XPath on a copy of a node with fixed
' prefixes registered, and GetValuefromSelected reads a named column from a bound selected item.
' populate_column_list parses the column XML held in o_all_columns and fills the two column list
' views and the two filter boxes. It then labels the list type from marker fields and loads the
' selected list's items into the o_list_content grid, reading the list title from i_sp_list
' through GetValuefromSelected.
Imports System.Xml
Imports System.Text

Partial Public Class frmMainPage
    Inherits System.Windows.Forms.Form

#Region "Function"
    ''' <summary>
    ''' FormatToAllXML formates all fields to a string from the SPList_Fields xml node
    ''' </summary>
    ''' <param name="oNode">xmlnode with all the list fields</param>
    ''' <returns>formated string in xml "<FieldRef Name="EmitTO" StaticName="EmitTO" DisplayName="EmitTO" Type="Text"/><FieldRef Name="Subject" StaticName="Subject" DisplayName="Subject" Type="Text"/>"</returns>
    Public Shared Function FormatToAllXML(ByVal oNode As XmlNode) As String
        Debug.Print("Public Shared Function FormatToAllXML")
        ' tmp is a per-field flag: -1 means keep the field, 0 means it matched one of the excluded
        ' static names below.
        Dim tmp As Integer
        Dim sb As New StringBuilder
        ' The wrapper declares the default SharePoint SOAP namespace, so the unprefixed FieldRef
        ' children written inside it inherit that namespace.
        sb.Append("<ViewFields xmlns=""http://schemas.microsoft.com/sharepoint/soap/"">")

        ' Every child must be an element carrying StaticName, Name, DisplayName and Type
        ' attributes; a child without one of them yields Nothing from Attributes and the .Value
        ' access throws.
        For Each xnode As XmlNode In oNode.ChildNodes
            tmp = -1

            ' Both sides are lower-cased, so StaticName "LinkTitle" and "linktitle" are both
            ' dropped. Every test runs even after a match, and their order does not matter since
            ' each one only sets tmp to 0.
            If LCase(xnode.Attributes("StaticName").Value) = "checkoutuser" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "checkedouttitle" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "combine" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "contenttypeid" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "edit" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "encodedabsurl" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "guid" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "html_x0020_file_x0020_type" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "instanceid" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "ischeckedouttolocal" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "fsobjtype" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "linkcheckedouttitle" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "linkfilenamenomenu" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "linkfilename" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "basename" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "order" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "progid" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "metainfo" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "permmask" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "repairdocument" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "scopeid" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "selecttitle" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "selectfilename" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "serverurl" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "parentleafname" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "parentversionstring" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "templateurl" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "uniqueid" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "virusstatus" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "workflowinstanceid" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "workflowversion" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "xd_signature" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "xd_progid" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "_checkincomment" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "_moderationcomments" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "_moderationstatus" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "_copysource" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "_editmenutablesend" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "_editmenutablestart" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "_hascopydestinations" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "_level" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "_sharedfileindex" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "_uiversion" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "_uiversionstring" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "_iscurrentversion" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "_editmenutableend" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "checkedoutuserid" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "_sourceurl" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "linktitlenomenu" Then tmp = 0
            If LCase(xnode.Attributes("StaticName").Value) = "linktitle" Then tmp = 0

            ' Only surviving fields are written, and each value passes through
            ' SecurityElement.Escape so &, <, > and quotes become entities; a DisplayName of A&B
            ' is written as A&amp;B.
            If tmp = -1 Then
                sb.AppendFormat("<FieldRef Name=""{0}"" StaticName=""{1}"" DisplayName=""{2}"" Type=""{3}""/>", _
                                System.Security.SecurityElement.Escape(xnode.Attributes("Name").Value), _
                                System.Security.SecurityElement.Escape(xnode.Attributes("StaticName").Value), _
                                System.Security.SecurityElement.Escape(xnode.Attributes("DisplayName").Value), _
                                System.Security.SecurityElement.Escape(xnode.Attributes("Type").Value))
            End If
        Next
        ' With no children, or with every field excluded, the result is just the empty ViewFields
        ' wrapper.
        sb.Append("</ViewFields>")

        Return sb.ToString
    End Function
    Public Shared Function GetValuefromSelected(ByVal selectItem As Object, ByVal rowcolumn As String) As String
        Debug.Print("Public Shared Function GetValuefromSelected")
        ' selectItem must be a DataRowView, or the cast throws InvalidCastException; an unknown
        ' column name throws from Row. A DBNull cell comes back as an empty string through
        ' ToString.
        GetValuefromSelected = CType(selectItem, DataRowView).Row(rowcolumn).ToString()
    End Function
    Public Shared Function RunXPathQuery(ByVal XmlNodeToQuery As XmlNode, ByVal XPathQuery As String) As XmlNodeList
        Debug.Print("Public Shared Function RunXPathQuery")
        ' The node is re-parsed into a fresh document, so the returned nodes belong to that copy
        ' and edits to them do not reach XmlNodeToQuery. With the resolver set to Nothing, LoadXml
        ' does not fetch external DTDs or entities.
        Dim XmlDoc As New XmlDocument
        XmlDoc.XmlResolver = Nothing
        XmlDoc.LoadXml(XmlNodeToQuery.OuterXml)
        ' XPath has no default namespace, so queries must use these prefixes for namespaced
        ' elements, e.g. //sp:Field or //z:row; an unprefixed name matches only elements without a
        ' namespace.
        Dim nsMan As New XmlNamespaceManager(XmlDoc.NameTable)
        nsMan.AddNamespace("sp", "http://schemas.microsoft.com/sharepoint/soap/")
        nsMan.AddNamespace("z", "#RowsetSchema")
        nsMan.AddNamespace("y", "http://schemas.microsoft.com/sharepoint/soap/ois/")
        nsMan.AddNamespace("w", "http://schemas.microsoft.com/WebPart/v2")
        nsMan.AddNamespace("d", "http://schemas.microsoft.com/sharepoint/soap/directory/")
        RunXPathQuery = XmlDoc.SelectNodes(XPathQuery, nsMan)
    End Function
    Private Sub populate_column_list()
        Debug.Print("Private Sub populate_column_list")
        ' All four controls are emptied first so that repeated calls do not append duplicate
        ' entries.
        i_column_names.Items.Clear()
        i_column_names_2.Items.Clear()
        i_column_filter_name_1_select.Items.Clear()
        i_column_filter_name_2_select.Items.Clear()

        Dim Issues As Integer
        Dim DocumentLibrary As Integer
        Dim tmp As Integer

        Dim doc As New XmlDocument
        doc.XmlResolver = Nothing
        ' The text must be well-formed XML; setting InnerXml on malformed text throws here,
        ' outside the Try block further down.
        doc.InnerXml = o_all_columns.Text

        ' Only top-level nodes that have children are handled, so an XML declaration or comment
        ' before the root is skipped. The list type counters are reset once per such node; tmp
        ' marks each column and is -1 again after the loop only if no column was a marker.
        For Each xnode As XmlNode In doc
            If xnode.HasChildNodes Then
                Issues = 0
                tmp = -1
                For Each xnode1 As XmlNode In xnode.ChildNodes
                    ' marker_seen records whether any earlier column was a marker. tmp is reset so
                    ' the checks below judge only this column, then set back to 0 at the end if a
                    ' marker was already seen. After the loop, tmp is therefore 0 exactly when at
                    ' least one column matched.
                    Dim marker_seen As Integer = tmp
                    tmp = -1
                    ' Each column becomes a row of DisplayName, StaticName and Type. Two separate
                    ' ListViewItem instances are needed because one item cannot belong to two
                    ' ListView controls.
                    Dim strArr() As String = {xnode1.Attributes("DisplayName").Value, xnode1.Attributes("StaticName").Value, xnode1.Attributes("Type").Value, Nothing}
                    Dim li As New ListViewItem(strArr)
                    i_column_names.Items.Add(li)

                    Dim li2 As New ListViewItem(strArr)
                    i_column_names_2.Items.Add(li2)

                    ' Any match sets tmp to 0; the three survey names below also set Issues, and
                    ' the five discussion names set DocumentLibrary.
                    If LCase(xnode1.Attributes("StaticName").Value) = LCase("Attachments") Then tmp = 0
                    If LCase(xnode1.Attributes("StaticName").Value) = LCase("LastNamePhonetic") Then tmp = 0
                    If LCase(xnode1.Attributes("StaticName").Value) = LCase("FirstNamePhonetic") Then tmp = 0
                    If LCase(xnode1.Attributes("StaticName").Value) = LCase("CompanyPhonetic") Then tmp = 0
                    If LCase(xnode1.Attributes("StaticName").Value) = LCase("Report_x0020_Description") Then tmp = 0
                    If LCase(xnode1.Attributes("StaticName").Value) = LCase("Resource_x0020_Id") Then tmp = 0
                    If LCase(xnode1.Attributes("StaticName").Value) = LCase("DisplayResponseNoMenu") Then
                        tmp = 0 : Issues = -1
                    End If
                    If LCase(xnode1.Attributes("StaticName").Value) = LCase("DisplayResponse") Then
                        tmp = 0 : Issues = -1
                    End If
                    If LCase(xnode1.Attributes("StaticName").Value) = LCase("Completed") Then
                        tmp = 0 : Issues = -1
                    End If
                    If LCase(xnode1.Attributes("StaticName").Value) = LCase("PercentComplete") Then tmp = 0
                    If LCase(xnode1.Attributes("StaticName").Value) = LCase("AssignedTo") Then tmp = 0
                    If LCase(xnode1.Attributes("StaticName").Value) = LCase("TaskGroup") Then tmp = 0
                    If LCase(xnode1.Attributes("StaticName").Value) = LCase("TrimmedBody") Then
                        tmp = 0 : DocumentLibrary = -1
                    End If
                    If LCase(xnode1.Attributes("StaticName").Value) = LCase("DiscussionLastUpdated") Then
                        tmp = 0 : DocumentLibrary = -1
                    End If
                    If LCase(xnode1.Attributes("StaticName").Value) = LCase("MessageId") Then
                        tmp = 0 : DocumentLibrary = -1
                    End If
                    If LCase(xnode1.Attributes("StaticName").Value) = LCase("ThreadTopic") Then
                        tmp = 0 : DocumentLibrary = -1
                    End If
                    If LCase(xnode1.Attributes("StaticName").Value) = LCase("ThreadIndex") Then
                        tmp = 0 : DocumentLibrary = -1
                    End If

                    ' A marker field is kept out of both filter boxes.
                    If tmp = -1 Then
                        i_column_filter_name_1_select.Items.Add(xnode1.Attributes("StaticName").Value)
                        i_column_filter_name_2_select.Items.Add(xnode1.Attributes("StaticName").Value)
                    End If
                    If marker_seen = 0 Then tmp = 0

                Next

                ' Example: columns Title, Attachments and Completed. Both Attachments and
                ' Completed are markers, so tmp ends at 0, and Completed set Issues, which gives
                ' "Survey"; only Title reached the filter boxes. With no marker at all the label
                ' is "Document Library". Survey is checked last, so it wins when both flags are
                ' set.
                If tmp = -1 Then
                    i_list_type.Text = "Document Library"
                Else
                    i_list_type.Text = "List"
                    If DocumentLibrary = -1 Then i_list_type.Text = "Discussion Board"
                    If Issues = -1 Then i_list_type.Text = "Survey"
                End If
            End If
        Next

        remove_xml_columns()

        Try
            ' all columns
            Dim query As XmlNode = doc.CreateNode(XmlNodeType.Element, "Query", "")
            ' The list title comes from the row selected in i_sp_list, so a list must be selected
            ' before this runs; an empty Query element is passed and the remaining arguments are
            ' Nothing. A cast or lookup failure here lands in the Catch.
            Dim listItems As XmlNode = WSlists.GetListItems(GetValuefromSelected(i_sp_list.SelectedItem, "Title"), Nothing, query, Nothing, Nothing, Nothing, Nothing)

            Dim _DataSet As New DataSet
            'convert XmlNode to Reader and write out DataSet
            Dim xmlNodeReader As New XmlNodeReader(listItems)
            _DataSet.ReadXml(xmlNodeReader)

            ' With AutoGenerateColumns on, the grid builds one column per DataTable column that
            ' ReadXml inferred, so the visible columns follow whatever attributes the returned
            ' items carry.
            o_list_content.AutoGenerateColumns = True
            o_list_content.ScrollBars = ScrollBars.Both

            ' The table named row is bound only when inference produced exactly two tables; any
            ' other count leaves the grid without a source.
            If _DataSet.Tables.Count = 2 Then             'bind datagrid to dataset
                o_list_content.DataSource = _DataSet.Tables("row").DefaultView()
            Else
                o_list_content.DataSource = Nothing
            End If

        Catch ex As Exception
            ' On any failure the error is logged and the grid is cleared.
            obreren_log(product_id & ", Populate Column List", "Error(20):  " & ex.ToString)
            o_list_content.DataSource = Nothing
        End Try
    End Sub
#End Region

End Class
