' Drives an embedded browser through a web sign-in. On load it navigates to
' frmMainPage.box_authentication_url, and every completed document gets the login and password
' inputs filled from frmMainPage's text boxes and the credentials link clicked once. The page text
' then reports the outcome through frmMainPage's shared fields: box_authorization_in_progress is
' set to 0 on either result, box_account_invalid_sw becomes -1 on rejected credentials, and the
' form hides itself.
Imports System.Windows.Forms.HtmlElement
Public Class frmBoxBrowser

    ''' <summary>
    ''' auto_sw starts at 0 and is set to -1 after the first click; nothing shown resets it, so
    ''' later pages never trigger another click.
    ''' </summary>
    Public auto_sw, job_count, email_error As Integer

    ''' <summary>
    ''' Runs for every completed document, including the page that loads after the click. The
    ''' sign-in is clicked once (auto_sw); the text checks below end the sign-in.
    ''' </summary>
    Private Sub WebBrowser1_DocumentCompleted(sender As System.Object, e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted

        Dim s_data As String
        Dim htmlCol As HtmlElementCollection

        s_data = ""

        htmlCol = WebBrowser1.Document.GetElementsByTagName("Input")
        Dim htmlElem As HtmlElement
        Dim id As String

        For Each htmlElem In htmlCol
            ' An input without an id yields an empty string, which matches no id, so unrelated
            ' inputs are left alone.
            id = htmlElem.GetAttribute("id").ToString
            If id = "login_hidden" Then
                htmlElem.SetAttribute("Value", frmMainPage.o_box_login.Text)
            End If
        Next htmlElem

        htmlCol = WebBrowser1.Document.GetElementsByTagName("Input")

        For Each htmlElem In htmlCol
            id = htmlElem.GetAttribute("id").ToString
            If id = "login_form_passwd" Then
                htmlElem.SetAttribute("Value", frmMainPage.o_box_password.Text)
            End If
        Next htmlElem

        htmlCol = WebBrowser1.Document.GetElementsByTagName("a")
        For Each htmlElem In htmlCol
            ' Just like javascript getElementById()
            If htmlElem.GetAttribute("id").Equals("login_button_credentials") And auto_sw = 0 Then
                auto_sw = -1
                htmlElem.InvokeMember("click")
            End If
        Next

        s_data = WebBrowser1.DocumentText
        ' InStr is case-sensitive here, while the failure check lowercases the page first so any
        ' capitalization of the message matches.
        If InStr(s_data, "You are now") > 0 Then
            frmMainPage.box_authorization_in_progress = 0
            Me.Hide()
        End If
        ' This check is independent of the success check above, so a page containing both texts
        ' still marks the account invalid.
        If InStr(LCase(s_data), "invalid username or password") > 0 Then
            frmMainPage.box_authorization_in_progress = 0
            frmMainPage.box_account_invalid_sw = -1
            Me.Hide()
        End If

    End Sub


    Private Sub frmBoxBrowser_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        WebBrowser1.Navigate(New Uri(frmMainPage.box_authentication_url))

    End Sub
End Class
