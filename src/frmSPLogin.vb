' Lets the user pick a saved site connection and its credentials, then hands them to frmMainPage.
' On load the form colours its controls and fills the site list from a per-user XML profile file.
' The file path is built from frmMainPage's profile folder and site id plus the Windows user name.
' Choosing a site rereads that file to fill the credential fields, decrypting the stored user ID
' and password with RijndaelSimple. The login buttons copy the fields onto frmMainPage, tick its
' o_sp_login_sw box and close this form, while the delete button looks for profiles naming the
' site and shows one of two message boxes.
Imports System.Windows.Forms


Imports System
Imports System.Runtime.InteropServices
Imports System.Net.Mail
Imports System.DateTime
Imports System.Xml
Imports System.Diagnostics
Imports System.Xml.Serialization
Imports System.Environment
Imports Microsoft.Win32

Public Class frmSPLogin

    
    ''' <summary>
    ''' initialize_objects runs before load_site_list, and load_site_list clears the URL, domain,
    ''' login and password fields, so any text the designer placed in them is discarded at startup.
    ''' </summary>
    Private Sub frmSPLogin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Centres the form on the primary monitor; the result is rounded when assigned to Left.
        ' Example: a 1920-wide screen and a 703-wide form give 960 - 351.5 = 608.5, which becomes
        ' 608.
        Me.Left = (SystemInformation.PrimaryMonitorSize.Width / 2) - (Me.Width / 2)
        Me.Top = (SystemInformation.PrimaryMonitorSize.Height / 2) - (Me.Height / 2)
        initialize_objects()
        load_site_list()
    End Sub

    ''' <summary>
    ''' Rebuilds the drop-down from every Site child of every Profile element, keeping the first
    ''' occurrence of each value and skipping blank or whitespace-only ones. Example: Site values A,
    ''' A and a blank give a single item A. The comparison is exact, so URLs differing only in case
    ''' or a trailing slash both appear. Any load or parse error is swallowed, leaving the list and
    ''' the four fields empty.
    ''' </summary>
    Private Sub load_site_list()
        Dim l_profile_source As String
        l_profile_source = ""
        Dim m As Integer

        Try
            i_sp_site_url.Items.Clear()
            i_sp_site_url.Text = ""
            i_sp_domain.Text = ""
            i_sp_login.Text = ""
            i_sp_password.Text = ""

            Dim xmldoc As New XmlDocument()
            Dim xmlnode As XmlNodeList
            Try
                ' The name pattern is folder\MDPSPCA_<site id>_<user name>.xml; get_site_values
                ' and b_delete_connection_Click build the same path, so a change here has to be
                ' made in all three places.
                xmldoc.Load(frmMainPage.i_profile_folder.Text & "\MDPSPCA_" & frmMainPage.i_site_id.Text & "_" & System.Environment.UserName & ".xml")
                System.Diagnostics.Debug.Print(frmMainPage.i_profile_folder.Text & "\MDPSPCA_" & frmMainPage.i_site_id.Text & "_" & System.Environment.UserName & ".xml")
                Dim j As Integer
                Dim k As Integer
                xmlnode = xmldoc.GetElementsByTagName("Profile")
                For Each profile_element As XmlNode In xmlnode
                    For m = 0 To profile_element.ChildNodes.Count - 1
                        l_profile_source = profile_element.ChildNodes.Item(m).Name
                        If l_profile_source = "Site" Then
                            ' j is a found flag: 0 means the text is not yet in the list, -1 means
                            ' an existing item matched.
                            j = 0
                            For k = 0 To i_sp_site_url.Items.Count - 1
                                If i_sp_site_url.Items(k) = profile_element.ChildNodes.Item(m).InnerText Then
                                    j = -1
                                    Exit For
                                End If
                            Next
                            System.Diagnostics.Debug.Print(profile_element.ChildNodes.Item(m).InnerText & "xxx")
                            If j = 0 Then
                                If Not Trim(profile_element.ChildNodes.Item(m).InnerText) = "" Then
                                    i_sp_site_url.Items.Add(profile_element.ChildNodes.Item(m).InnerText)
                                    System.Diagnostics.Debug.Print(profile_element.ChildNodes.Item(m).InnerText & " - " & i_sp_site_url.Items.Count)
                                End If

                            End If
                        Else
                        End If
                    Next
                Next
            Catch ex As Exception

            End Try
        Catch ex As Exception
        End Try

    End Sub


    ''' <summary>
    ''' Fills the credential controls for the site shown in i_sp_site_url. l_site holds the latest
    ''' Site value read, and i becomes -1 once any Site has been seen. Credentials children are
    ''' applied only while l_site matches the shown URL, and List children are passed over. Later
    ''' matching profiles overwrite earlier ones, so the last Credentials for a site wins. cmd is
    ''' only compared with "CREDENTIALS"; any other value reads the file but changes nothing. Errors
    ''' are swallowed, leaving the fields as they were.
    ''' </summary>
    Private Sub get_site_values(ByVal cmd As Object)
        Debug.Print("Private Sub get_site_values")
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim l_profile_node_text As String
        Dim l_site As String = ""
        Try
            Dim xmldoc As New XmlDocument()
            Dim xmlnode As XmlNodeList
            Dim l_attribute As String = ""
            Dim l_value As String = ""

            xmldoc.Load(frmMainPage.i_profile_folder.Text & "\MDPSPCA_" & frmMainPage.i_site_id.Text & "_" & System.Environment.UserName & ".xml")
            xmlnode = xmldoc.GetElementsByTagName("Profile")
            i = 0
            l_site = ""
            For Each profile_element As XmlNode In xmlnode
                For j = 0 To profile_element.ChildNodes.Count - 1
                    l_profile_node_text = profile_element.ChildNodes.Item(j).Name
                    If l_profile_node_text = "Site" Then
                        i = -1
                        l_site = profile_element.ChildNodes.Item(j).InnerText
                    Else
                        If l_profile_node_text <> "List" Then
                            If l_profile_node_text = "Credentials" Then
                                If cmd = "CREDENTIALS" And i_sp_site_url.Text = l_site Then

                                    ' Attributes are taken in document order. Setting the radio
                                    ' buttons here also enables or disables p_custom_credentials
                                    ' through their CheckedChanged handlers.
                                    For k = 0 To profile_element.ChildNodes.Item(j).Attributes.Count - 1
                                        l_attribute = profile_element.ChildNodes.Item(j).Attributes.Item(k).Name
                                        l_value = profile_element.ChildNodes.Item(j).Attributes.Item(k).Value
                                        If l_attribute = "Type" Then
                                            ' Any Type value other than "Custom", including an
                                            ' empty one, selects current credentials.
                                            If l_value = "Custom" Then
                                                o_custom_credentials.Checked = True
                                                o_current_credentials.Checked = False
                                            Else
                                                o_custom_credentials.Checked = False
                                                o_current_credentials.Checked = True
                                            End If


                                        End If
                                        If l_attribute = "Domain" Then
                                            i_sp_domain.Text = l_value
                                        End If
                                        If l_attribute = "User_ID" Then

                                            ' User_ID and User_Password are stored encrypted and
                                            ' are decrypted with the shared RijndaelSimple
                                            ' parameter set before display; Domain is stored and
                                            ' shown as plain text.
                                            l_value = RijndaelSimple.Decrypt(l_value, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, _
                                                RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)

                                            i_sp_login.Text = l_value
                                        End If
                                        If l_attribute = "User_Password" Then
                                            l_value = RijndaelSimple.Decrypt(l_value, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, _
                                               RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)

                                            i_sp_password.Text = l_value
                                        End If
                                    Next

                                End If

                            Else
                            End If

                        End If

                    End If

                    ' Once a Site has been seen, a mismatch with the shown URL ends this Profile's
                    ' children early. Example: children Site=A then Credentials with B shown:
                    ' after the Site child l_site is A, B <> A, so the loop exits before
                    ' Credentials. l_site and i carry into the next Profile, so a Credentials
                    ' child placed before that Profile's Site is judged against the previous
                    ' Profile's site.
                    If i = -1 Then
                        If i_sp_site_url.Text <> l_site Then Exit For
                    End If
                Next
            Next
        Catch ex As Exception

        End Try
    End Sub
    
    ''' <summary>
    ''' Rereads the profile file on every selection rather than caching it from load_site_list.
    ''' </summary>
    Private Sub i_sp_site_url_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles i_sp_site_url.SelectedIndexChanged

        get_site_values("CREDENTIALS")

    End Sub

    
    ''' <summary>
    ''' Together with the handler below, keeps p_custom_credentials enabled only while custom
    ''' credentials are chosen; each reacts to its own button, so the panel state follows whichever
    ''' button changes.
    ''' </summary>
    Private Sub o_custom_credentials_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles o_custom_credentials.CheckedChanged
        If o_custom_credentials.Checked = True Then
            p_custom_credentials.Enabled = True
        Else
            p_custom_credentials.Enabled = False
        End If
    End Sub

    Private Sub o_current_credentials_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles o_current_credentials.CheckedChanged
        If o_current_credentials.Checked = True Then
            p_custom_credentials.Enabled = False
        Else
            p_custom_credentials.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Colours controls by name prefix. p_ is only checked on controls one level below the form,
    ''' and b_ and i_ only two and three levels below. Controls placed directly on the form are
    ''' never recoloured.
    ''' </summary>
    Private Sub initialize_objects()
        ' Colours used: the form and p_ panels get panel_background_normal, b_ controls plain
        ' gray, and i_ controls button_background_normal.
        Me.BackColor = generic_functions.panel_background_normal
        For Each ctl0 As Control In Me.Controls
            Debug.Print(ctl0.Name)
            For Each ctl As Control In ctl0.Controls
                Debug.Print(ctl.Name)
                If ctl.Name.StartsWith("p_") Then
                    ctl.BackColor = generic_functions.panel_background_normal
                End If
                For Each ctl1 As Control In ctl.Controls
                    Debug.Print(ctl1.Name)

                    If ctl1.Name.StartsWith("b_") Then
                        ctl1.BackColor = Color.Gray
                    End If
                    If ctl1.Name.StartsWith("i_") Then
                        ctl1.BackColor = generic_functions.button_background_normal
                    End If
                    For Each ctl2 As Control In ctl1.Controls
                        Debug.Print(ctl2.Name)

                        If ctl2.Name.StartsWith("b_") Then
                            ctl2.BackColor = Color.Gray
                        End If
                        If ctl2.Name.StartsWith("i_") Then
                            ctl2.BackColor = generic_functions.button_background_normal
                        End If
                        For Each ctl3 As Control In ctl2.Controls
                            Debug.Print(ctl3.Name)
                            If ctl3.Name.StartsWith("b_") Then
                                ctl3.BackColor = Color.Gray
                            End If
                            If ctl3.Name.StartsWith("i_") Then
                                ctl3.BackColor = generic_functions.button_background_normal
                            End If
                        Next
                    Next
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Login and password are trimmed but the domain is copied as typed. With current credentials
    ''' chosen, only the URL and radio button are copied, so frmMainPage's existing domain, login
    ''' and password text stays as it was.
    ''' </summary>
    Private Sub b_sharepoint_login_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_sharepoint_login_2.Click
        ' Processes pending window messages before the button colour is changed.
        Application.DoEvents()
        b_sharepoint_login_2.BackColor = generic_functions.button_background_updated

        frmMainPage.i_sp_site_url.Text = i_sp_site_url.Text
        If o_custom_credentials.Checked = True Then
            frmMainPage.o_custom_credentials.Checked = True
            frmMainPage.i_sp_domain.Text = i_sp_domain.Text
            frmMainPage.i_sp_login.Text = i_sp_login.Text.Trim
            frmMainPage.i_sp_password.Text = i_sp_password.Text.Trim
        Else
            frmMainPage.o_current_credentials.Checked = True
        End If
        b_sharepoint_login_2.BackColor = generic_functions.button_background_normal

        ' o_sp_login_sw is ticked only after every field has been copied, so anything reacting to
        ' it on frmMainPage already sees the new values.
        frmMainPage.o_sp_login_sw.Checked = True
        Me.Close()

    End Sub
    ''' <summary>
    ''' Looks for a Profile whose Site child equals the shown URL, stopping at the first match with
    ''' j = -1. If the file fails to load, j stays 0 and the confirmation path is taken. The list is
    ''' built from these same Site values, so a URL picked from it normally finds a match and gets
    ''' the "has profiles" message; only a URL absent from the file reaches the confirmation.
    ''' </summary>
    Private Sub b_delete_connection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_delete_connection.Click
        Dim i As Integer
        Dim j As Integer
        Dim l_profile_node_text As String
        Try
            Dim xmldoc As New XmlDocument()
            Dim xmlnode As XmlNodeList

            xmldoc.Load(frmMainPage.i_profile_folder.Text & "\MDPSPCA_" & frmMainPage.i_site_id.Text & "_" & System.Environment.UserName & ".xml")
            xmlnode = xmldoc.GetElementsByTagName("Profile")
            j = 0
            For Each profile_element As XmlNode In xmlnode
                For i = 0 To profile_element.ChildNodes.Count - 1
                    l_profile_node_text = profile_element.ChildNodes.Item(i).Name
                    If l_profile_node_text = "Site" Then
                        If i_sp_site_url.Text = profile_element.ChildNodes.Item(i).InnerText Then
                            j = -1
                            Exit For
                        End If
                    End If
                Next
                If j = -1 Then Exit For
            Next
            
            
        Catch ex As Exception

        End Try

        If j = 0 Then

            Dim dummy As Integer = MsgBox("Are you sure you want to delete this connection?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.SystemModal, "Delete Connection")
            If dummy = vbYes Then
            End If
        Else
            MsgBox("This connection cannot be deleted at this time." & vbNewLine & vbNewLine _
                        & "There is one or more profiles associated to " & vbNewLine & i_sp_site_url.Text, MsgBoxStyle.SystemModal, "Connection Has Profiles")
        End If


    End Sub

    ''' <summary>
    ''' A second login button with the same behaviour; sender and e are passed through unchanged.
    ''' </summary>
    Private Sub b_sharepoint_login_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_sharepoint_login.Click
        b_sharepoint_login_2_Click(sender, e)
    End Sub
End Class
