' Centers the about box on the primary monitor when it loads, then titles it "About" plus the
' assembly title, falling back to the assembly name without extension when the title is empty.
' Labels are filled from the application's assembly info. The description box is first given the
' assembly description and then overwritten with a fixed feature summary, so only that summary
' shows. OK closes the form, and clicking Label1 opens a web page through
' generic_functions.open_in_default_program. Centering example: a 1920-pixel-wide monitor and a
' 400-pixel-wide form give Left = 960 - 200 = 760, with the Double result converted back to
' Integer on assignment.
Partial Public NotInheritable Class frmAbout

    Private Sub frmAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Left = SystemInformation.PrimaryMonitorSize.Width / 2 - Me.Width / 2
        Me.Top = SystemInformation.PrimaryMonitorSize.Height / 2 - Me.Height / 2

        ' Set the title of the form.
        Dim ApplicationTitle As String
        If My.Application.Info.Title <> "" Then
            ApplicationTitle = My.Application.Info.Title
        Else
            ApplicationTitle = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        Me.Text = String.Format("About {0}", ApplicationTitle)
        ' Initialize all of the text displayed on the About Box.
        Me.l_product_name.Text = "Product:  " & My.Application.Info.ProductName
        Me.l_version.Text = String.Format("Version {0}", My.Application.Info.Version.ToString)
        Me.l_copyright.Text = My.Application.Info.Copyright
        Me.l_company_name.Text = "Company Name:  " & My.Application.Info.CompanyName
        Me.TextBoxDescription.Text = My.Application.Info.Description
        Dim s1 As String
        s1 = "MyDocumentPublisher software suite provides a framework for delivering documents on the web.  Documents can be sourced from an Organization's internal network, personal computers/laptops, or other document locations." & _
            vbNewLine & vbNewLine
        s1 = s1 & "Key Feature Overview:" & _
        vbNewLine
        s1 = s1 & "1.  Extract and expose internal documents on the Internet" & _
        vbNewLine
        s1 = s1 & "2.  Expose SharePoint 2007/2010 documents on the Internet" & _
        vbNewLine
        s1 = s1 & "3.  Embed 'Portable Document Views' on any web site" & _
        vbNewLine
        s1 = s1 & "4.  Web pages and document views are 'Mobile Friendly'" & _
        vbNewLine
        Me.TextBoxDescription.Text = s1

    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        generic_functions.open_in_default_program("http://www.ixsavik.com")
    End Sub

    Private Sub TextBoxDescription_TextChanged(sender As Object, e As EventArgs) Handles TextBoxDescription.TextChanged

    End Sub
End Class
