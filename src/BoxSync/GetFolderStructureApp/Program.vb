Imports System.Threading
Imports BoxSync.Core.Primitives
Imports BoxSync.Core.Statuses

Namespace BoxSync.GetFolderStructureApp

    Public Class BoxProvider
        ''' <summary>
        ''' Wraps the Box SOAP client, and every authentication and folder call below goes through
        ''' this instance.
        ''' </summary>
        Private ReadOnly _manager As Global.BoxSync.Core.BoxManager
        ''' <summary>
        ''' Holds the ticket that FinishAuthentication uses. It is set either from the ticket cached
        ''' on frmMainPage or by GetTicketCompleted.
        ''' </summary>
        Private _ticket As String

        Public Sub New(ByVal applicationApiKey As String)
            _manager = New Global.BoxSync.Core.BoxManager(applicationApiKey, "http://box.net/api/soap", Nothing)
            Debug.Print(SPCollectorAdmin.frmMainPage.o_box_api_key.Text)
        End Sub

        ''' <summary>
        ''' Either requests a new ticket asynchronously or reuses the ticket stored on frmMainPage.
        ''' When it reuses the stored ticket, it clears box_authorization_in_progress at once, so
        ''' Main's first wait loop ends without the browser step.
        ''' </summary>
        Public Sub StartAuthentication()
            If frmMainPage.box_authorization_ticket = "" Then
                _manager.GetTicket(AddressOf GetTicketCompleted)
            Else
                _ticket = frmMainPage.box_authorization_ticket
                frmMainPage.box_authorization_in_progress = 0
            End If

        End Sub

        Public Sub FinishAuthentication(ByVal printUserInfoCallback As Action(Of User))
            ' The callback is sent as user state and comes back in the token response, where
            ' GetAuthenticationTokenCompleted invokes it.
            _manager.GetAuthenticationToken(_ticket, AddressOf GetAuthenticationTokenCompleted, printUserInfoCallback)
        End Sub

        Public Function GetFolderStructure(ByVal folderID As Long, ByVal options As RetrieveFolderStructureOptions) As Folder
            Dim root As Folder
            ' The call fills root through its by-reference argument. root is returned only on
            ' AllOk; any other status raises an exception that names the folder ID and the status.
            Dim status = _manager.GetFolderStructure(folderID, options, root)
            If status <> GetAccountTreeStatus.AllOk Then
                Throw New ApplicationException(String.Format("Failed to retrieve folder tree. FolderID=[{0}], OperationStatus={1}", folderID, status))
            End If

            Return root
        End Function

        Private Sub GetAuthenticationTokenCompleted(ByVal response As GetAuthenticationTokenResponse)
            ' The callback runs only while Main still shows the second phase as in progress (-1).
            ' After that flag is cleared, the user details are ignored.
            If frmMainPage.box_finished_authentication_in_progress = -1 Then
                Dim callback As Action(Of User) = response.UserState
                callback(response.AuthenticatedUser)
            End If
        End Sub

        ''' <summary>
        ''' On success, stores the ticket in both the provider and the form, then shows the browser
        ''' dialog modally so the user can approve the ticket.
        ''' </summary>
        Private Sub GetTicketCompleted(ByVal response As GetTicketResponse)
            Try
                If response.Status = GetTicketStatus.AllOk Then
                    _ticket = response.Ticket
                    frmMainPage.box_authorization_ticket = response.Ticket
                    frmMainPage.box_authentication_url = String.Format("https://www.box.net/api/1.0/auth/{0}", response.Ticket)
                    frmBoxBrowser.ShowDialog()
                    frmBoxBrowser.Dispose()
                Else
                    ' Throws the response's own error when there is one, otherwise a new
                    ' exception. Either way, the Catch below handles it.
                    Throw If(response.Error, New ApplicationException(String.Format("Can't get an authorization ticket. Operation status is {0}", response.Status)))
                End If

            Catch ex As Exception
                ' On any failure, clears the in-progress flag so Main's wait loop can end, and
                ' sets box_error_sw to -1.
                frmMainPage.box_authorization_in_progress = 0
                frmMainPage.box_error_sw = -1

            End Try

        End Sub


    End Class


    Class Program


        ''' <summary>
        ''' Built when Program is first used, from the API key held on frmMainPage, so that key has
        ''' to be set before then.
        ''' </summary>
        Private Shared ReadOnly _boxProvider As BoxProvider = New BoxProvider(frmMainPage.box_api_key)

        ''' <summary>
        ''' Flags use -1 for "in progress" and 0 for "done". Authentication runs in two phases,
        ''' ticket first and then token and folder tree. Each phase is polled with one-second sleeps
        ''' while UI messages are pumped.
        ''' </summary>
        Public Shared Sub Main()
            frmMainPage.box_authorization_in_progress = -1
            _boxProvider.StartAuthentication()
            frmMainPage.box_error_sw = 0
            'authentication process now consists of 4 major calls
            'getticket is the event handler for the first one
            'after the ticket has been granted, a page opens to get authentication from the user. Once done, this ticket is *valid*
            'the event handler for the token is the next one
            'the token callback then calls the account information handler at the end
            '' Wait for dispatching all events.
            While (frmMainPage.box_authorization_in_progress = -1)
                Thread.Sleep(1000)
                Application.DoEvents()
            End While

            If frmMainPage.box_error_sw = 0 Then
                ' Set before FinishAuthentication, so the token callback sees -1 and runs
                ' PrintAccountInformation.
                frmMainPage.box_finished_authentication_in_progress = -1
                'handles the 4th option - returns the tree structure and sets up the myDocPublisher vars for mainpage
                _boxProvider.FinishAuthentication(AddressOf PrintAccountInformation)

                ' Caps the second wait at 15 passes, about 15 seconds. If no callback clears the
                ' flag in that time, the loop exits with the flag still at -1.
                Dim pauses As Integer = 0
                While (frmMainPage.box_finished_authentication_in_progress = -1)
                    Thread.Sleep(1000)
                    Application.DoEvents()
                    pauses = pauses + 1
                    If pauses = 15 Then
                        Exit While
                    End If
                End While

            End If

        End Sub

        ''' <summary>
        ''' Walks the tree depth-first, and indent grows by one per level. Any folder named
        ''' mydocpublisher, in any letter case, has its ID recorded, and a later match overwrites an
        ''' earlier one.
        ''' </summary>
        Public Shared Sub PrintFolderStructure(ByVal folder As Folder, ByVal indent As Integer)

            If folder.Name <> "" Then
                If LCase(folder.Name) = "mydocpublisher" Then
                    frmMainPage.box_mydocpublisher_folder_id = folder.ID
                End If
            Else
                Debug.Print(frmMainPage.o_box_account_files.Items.Count)


                For Each fileItem In folder.Files
                    Debug.Print(frmMainPage.o_box_account_files.Items.Count)
                Next
            End If

            ' The only Add happens in the loop over each subfolder, so root-level files are only
            ' printed. Files of a subfolder named mydocpublisher are added as pipe-separated
            ' fields.
            For Each subFolder In folder.Folders
                PrintFolderStructure(subFolder, indent + 1)
                For Each fileItem In subFolder.Files
                    If LCase(subFolder.Name) = "mydocpublisher" Then
                        frmMainPage.o_box_account_files.Items.Add(subFolder.Name & " | " & fileItem.Name & " | " & fileItem.ID & " | " & fileItem.Size & " | " & fileItem.Created & " | " & fileItem.IsShared & " | " & fileItem.SharedLink)
                    End If
                    Debug.Print(frmMainPage.o_box_account_files.Items.Count)

                Next
            Next
        End Sub

        ''' <summary>
        ''' Runs as the token callback. It copies the user's details to the form, then loads and
        ''' walks the tree starting at folder 0.
        ''' </summary>
        Public Shared Sub PrintAccountInformation(ByVal user As User)
            Try
                frmMainPage.box_login = user.Login
                frmMainPage.box_email_address = user.Email
                frmMainPage.box_account_disk_available = user.SpaceAmount
                frmMainPage.box_account_disk_used = user.SpaceUsed

                Dim options = CType(2, RetrieveFolderStructureOptions)
                Dim root = _boxProvider.GetFolderStructure(0, options)
                PrintFolderStructure(root, 0)

                ' Clearing the flag ends Main's wait early. The Catch clears it too and sets the
                ' error flag, so a failed tree fetch also ends the wait.
                frmMainPage.box_finished_authentication_in_progress = 0

            Catch
                frmMainPage.box_error_sw = -1
                frmMainPage.box_finished_authentication_in_progress = 0
            End Try


        End Sub

    End Class

End Namespace
