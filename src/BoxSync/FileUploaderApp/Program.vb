Imports System.Threading
Imports BoxSync.Core.Primitives
Imports BoxSync.Core.Statuses

Namespace BoxSync.FileUploaderApp
    Class Program
        Private Shared _fileNames() As String

        Public Shared Sub Main(ByVal args() As String, ByVal file_command As String, ByVal file_id As Long)


            'copied verbatim from the getfolder example program - this was to preload the structure properly
            '   can only see doing this again to get a new authentication token for this new session created... not knowe.


            _fileNames = args
            Dim provider = New BoxProvider(frmMainPage.box_api_key)
            frmMainPage.box_authorization_in_progress = -1
            frmMainPage.box_error_sw = 0
            Application.DoEvents()
            provider.StartAuthentication()
            Try


                'authentication process now consists of 4 major calls
                'getticket is the event handler for the first one
                'after the ticket has been granted, a page opens to get authentication from the user. Once done, this ticket is *valid*
                'the event handler for the token is the next one
                'the token callback then calls the user information handler at the end
                'the upload or delete call to the server is the last step

                ''  Wait for dispatching all events.
                While (frmMainPage.box_authorization_in_progress = -1)
                    Thread.Sleep(1000)
                    Application.DoEvents()
                End While
                If frmMainPage.box_error_sw = -1 Then Exit Sub
                frmMainPage.box_finished_authentication_in_progress = -1
                Application.DoEvents()

                'boxproviderfinishauthentication directly calls
                'manager.getauthenticationtoken(ticket, asyncgettoken
                ' these calls here capture the response, then call this after the token is obtained call back to print account info
                provider.FinishAuthentication(AddressOf PrintUserInformation)
                While (frmMainPage.box_finished_authentication_in_progress = -1)
                    Thread.Sleep(1000)
                    Application.DoEvents()
                End While

                Select Case file_command
                    Case "UPLOAD"
                        Dim response As UploadFileResponse
                        If args.Length < 3 Then
                            response = provider.UploadFiles(args)
                        Else
                            frmMainPage.box_delete_in_progress = -1
                            provider.AsyncUploadFiles(args, AddressOf AsyncUploadCompleted)
                            While (frmMainPage.box_delete_in_progress = -1)
                                Thread.Sleep(1000)
                                Application.DoEvents()
                            End While

                        End If
                    Case "DELETE"
                        frmMainPage.box_delete_in_progress = -1
                        provider.DeleteFile(file_id)

                End Select

            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try

        End Sub

        Private Shared Sub PrintUserInformation(ByVal user As User)
            frmMainPage.box_login = user.Login
            frmMainPage.box_email_address = user.Email
            frmMainPage.box_account_disk_available = user.SpaceAmount
            frmMainPage.box_account_disk_used = user.SpaceUsed
            frmMainPage.box_finished_authentication_in_progress = 0
        End Sub

        Private Shared Sub AsyncUploadCompleted(ByVal uploadFileStatuses As Dictionary(Of File, UploadFileError))
            frmMainPage.box_delete_in_progress = 0
        End Sub
    End Class

    Public Class BoxProvider
        Private ReadOnly _manager As Global.BoxSync.Core.BoxManager
        Private _ticket As String

        Public Sub New(ByVal applicationApiKey As String)
            _manager = New Global.BoxSync.Core.BoxManager(applicationApiKey, "http://box.net/api/soap", Nothing)
        End Sub

        Public Sub StartAuthentication()
            If frmMainPage.o_box_authorization_ticket.Text = "" Then
                _manager.GetTicket(AddressOf GetTicketCompleted)
            Else
                _ticket = frmMainPage.o_box_authorization_ticket.Text
                frmMainPage.box_authorization_in_progress = 0
            End If

        End Sub

        Public Sub FinishAuthentication(ByVal printUserInfoCallback As Action(Of User))
            _manager.GetAuthenticationToken(_ticket, AddressOf GetAuthenticationTokenCompleted, printUserInfoCallback)
        End Sub

        Public Function UploadFiles(ByVal filePathes() As String) As UploadFileResponse
            Return _manager.AddFiles(filePathes, frmMainPage.box_mydocpublisher_folder_id)
        End Function

        Public Sub DeleteFile(ByVal file_id As Object)
            _manager.DeleteObject(file_id, ObjectType.File, AddressOf filedeleted)
        End Sub

        Private Sub filedeleted()
            Debug.Print("file deleted")
            frmMainPage.box_delete_in_progress = 0
        End Sub


        Public Sub AsyncUploadFiles(ByVal files() As String, ByVal asyncUploadCompleted As Action(Of Dictionary(Of File, UploadFileError)))
            _manager.AddFiles(files, frmMainPage.box_mydocpublisher_folder_id, False, String.Empty, Nothing, AddressOf AsyncUploadFinished, asyncUploadCompleted)
        End Sub

        Private Sub AsyncUploadFinished(ByVal response As UploadFileResponse)
            Dim callback As Action(Of Dictionary(Of File, UploadFileError)) = response.UserState
            callback(response.UploadedFileStatus)
        End Sub

        Private Sub GetAuthenticationTokenCompleted(ByVal response As GetAuthenticationTokenResponse)
            Dim callback As Action(Of User) = response.UserState
            callback(response.AuthenticatedUser)
        End Sub

        Private Sub GetTicketCompleted(ByVal response As GetTicketResponse)
            Try
                If response.Status = GetTicketStatus.AllOk Then

                    _ticket = response.Ticket
                    frmMainPage.box_authorization_ticket = response.Ticket
                    frmMainPage.box_authentication_url = "https://" & String.Format("www.box.net/api/1.0/auth/{0}", response.Ticket)
                    frmBoxBrowser.ShowDialog()
                    frmBoxBrowser.Dispose()
                Else
                    Throw If(response.Error, New ApplicationException(String.Format("Can't get an authorization ticket. Operation status is {0}", response.Status)))
                End If
            Catch ex As Exception
                frmMainPage.box_authorization_in_progress = 0
                frmMainPage.box_error_sw = -1
            End Try
        End Sub
    End Class

End Namespace
