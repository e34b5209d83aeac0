' Stand-in for a SharePoint site: answers the SOAP calls of SharePoint's Lists.asmx and Views.asmx
' that the program makes (GetListCollection, GetListAndView, GetListItems, GetViewCollection) and
' serves each document's file, from the data file sharepoint.xml. Not SharePoint.
Imports System.Net
Imports System.Xml.Linq

Module SharePoint
    Private ReadOnly soap As XNamespace = "http://schemas.microsoft.com/sharepoint/soap/"
    Private ReadOnly site As XElement = XElement.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sharepoint.xml"))
    Private ReadOnly site_url As String = site.@Url

    ''' <summary>Answers a request under the site's address; False when the address is not the site's.</summary>
    Function Answer(ByVal ctx As HttpListenerContext) As Boolean
        Dim url_path As String = Uri.UnescapeDataString(ctx.Request.Url.AbsolutePath)
        If Not url_path.StartsWith(site_url & "/", StringComparison.OrdinalIgnoreCase) Then Return False
        Dim local As String = url_path.Substring(site_url.Length + 1)
        If local.StartsWith("_vti_bin/", StringComparison.OrdinalIgnoreCase) Then
            Dim request As XDocument = XDocument.Load(ctx.Request.InputStream)
            Dim method As XElement = request.Root.Elements().Single(Function(e) e.Name.LocalName = "Body").Elements().First()
            Dim result As XElement = Invoke(method.Name.LocalName, method)
            Dim name As String = method.Name.LocalName
            Dim envelope As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
            Send(ctx, "text/xml; charset=utf-8", New XElement(envelope + "Envelope", New XElement(envelope + "Body",
                New XElement(soap + (name & "Response"), New XElement(soap + (name & "Result"), result)))).ToString())
            Return True
        End If
        For Each list As XElement In site.Elements("List")
            For Each item As XElement In list.Elements("Item")
                If String.Equals(list.@Url & "/" & item.@FileLeafRef, local, StringComparison.OrdinalIgnoreCase) Then
                    Send(ctx, "application/octet-stream", item.Value)
                    Return True
                End If
            Next
        Next
        Return False
    End Function

    Private Sub Send(ByVal ctx As HttpListenerContext, ByVal type As String, ByVal text As String)
        Dim bytes() As Byte = Encoding.UTF8.GetBytes(text)
        ctx.Response.ContentType = type
        ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
        ctx.Response.Close()
    End Sub

    Private Function Argument(ByVal method As XElement, ByVal name As String) As XElement
        Return method.Elements().FirstOrDefault(Function(e) e.Name.LocalName = name)
    End Function

    ''' <summary>A list by its ID or its title.</summary>
    Private Function FindList(ByVal name As String) As XElement
        Dim list As XElement = site.Elements("List").FirstOrDefault(Function(l) String.Equals(l.@ID, name, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(l.@Title, name, StringComparison.OrdinalIgnoreCase))
        If list Is Nothing Then Throw New ArgumentException("List does not exist: " & name)
        Return list
    End Function

    Private Function Invoke(ByVal name As String, ByVal method As XElement) As XElement
        Select Case name
            Case "GetListCollection"
                Return New XElement(soap + "Lists", site.Elements("List").Select(Function(l) ListElement(l, False)))
            Case "GetViewCollection"
                Return New XElement(soap + "Views", FindList(Argument(method, "listName").Value).Elements("View").Select(Function(v) ViewElement(v, False)))
            Case "GetListAndView"
                Dim list As XElement = FindList(Argument(method, "listName").Value)
                Dim view_name As String = If(Argument(method, "viewName")?.Value, "")
                Dim view As XElement = If(list.Elements("View").FirstOrDefault(Function(v) String.Equals(v.@Name, view_name, StringComparison.OrdinalIgnoreCase)), list.Elements("View").First(Function(v) v.@DefaultView = "TRUE"))
                Return New XElement(soap + "ListAndView", ListElement(list, True), ViewElement(view, True))
            Case "GetListItems"
                ' Only the query argument is read: viewFields, rowLimit and queryOptions are
                ' ignored, and only the query's first Eq is applied. Every matching item comes
                ' back with all its attributes, whereas SharePoint honours those arguments and the
                ' full CAML query.
                Return ListItems(FindList(Argument(method, "listName").Value), Argument(method, "query"))
        End Select
        ' The exception reaches the data service's handler, which answers with status 500 and
        ' plain text, whereas SharePoint answers with a SOAP Fault envelope.
        Throw New NotSupportedException(name)
    End Function

    Private Function ListElement(ByVal list As XElement, ByVal with_fields As Boolean) As XElement
        Dim result As New XElement(soap + "List", list.Attributes())
        If with_fields Then
            result.Add(New XElement(soap + "Fields", list.Element("Fields").Elements("Field").Select(
                Function(f) New XElement(soap + "Field", New XAttribute("Name", f.@Name), New XAttribute("StaticName", f.@Name), New XAttribute("DisplayName", f.@DisplayName), New XAttribute("Type", f.@Type)))))
        End If
        Return result
    End Function

    Private Function ViewElement(ByVal view As XElement, ByVal with_fields As Boolean) As XElement
        Dim result As New XElement(soap + "View", view.Attributes())
        If with_fields Then result.Add(New XElement(soap + "ViewFields", view.Elements("FieldRef").Select(Function(f) New XElement(soap + "FieldRef", f.Attributes()))))
        Return result
    End Function

    ''' <summary>The list's items, or those whose field equals the value of the query's Where/Eq.</summary>
    Private Function ListItems(ByVal list As XElement, ByVal query As XElement) As XElement
        Dim eq As XElement = query?.Descendants().FirstOrDefault(Function(e) e.Name.LocalName = "Eq")
        Dim field As String = eq?.Descendants().First(Function(e) e.Name.LocalName = "FieldRef").@Name
        Dim value As String = eq?.Descendants().First(Function(e) e.Name.LocalName = "Value").Value
        Dim rs As XNamespace = "urn:schemas-microsoft-com:rowset"
        Dim z As XNamespace = "#RowsetSchema"
        Dim rows As New List(Of XElement)
        For Each item As XElement In list.Elements("Item")
            If eq IsNot Nothing AndAlso item.Attribute(field)?.Value <> value Then Continue For
            Dim row As New XElement(z + "row", item.Attributes().Select(Function(a) New XAttribute("ows_" & a.Name.LocalName, a.Value)))
            Dim file As String = item.@FileLeafRef
            If file IsNot Nothing Then
                row.Add(New XAttribute("ows_LinkFilename", file),
                        New XAttribute("ows_FileRef", item.@ID & ";#" & (site_url & "/" & list.@Url & "/" & file).TrimStart("/"c)),
                        New XAttribute("ows_DocIcon", Path.GetExtension(file).TrimStart("."c)))
            End If
            rows.Add(row)
        Next
        Return New XElement(soap + "listitems", New XAttribute(XNamespace.Xmlns + "rs", rs.NamespaceName), New XAttribute(XNamespace.Xmlns + "z", z.NamespaceName),
                            New XElement(rs + "data", New XAttribute("ItemCount", rows.Count), rows))
    End Function
End Module
