' Stand-in for the BoxSync.Core library: Box.com's service cannot be reached here. The account's
' storage is a local folder (the setting SPCA_BOX_FOLDER, else "box" beside the program): its
' folders and files are the account's, IDs come from their paths, the space used is the files'
' total. Signing in is plain: a ticket is issued and any ticket is accepted.
Imports BoxSync.Core.Primitives
Imports BoxSync.Core.Statuses

Namespace BoxSync.Core

    Public Class BoxManager
        ''' <summary>The account's space, as the service would report it.</summary>
        Public Const SpaceAmount As Long = 5368709120

        Private ReadOnly storage As String

        Public Sub New(ByVal apiKey As String, ByVal serviceUrl As String, ByVal proxy As Object)
            storage = If(Environment.GetEnvironmentVariable("SPCA_BOX_FOLDER"), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "box"))
            Directory.CreateDirectory(Path.Combine(storage, "MyDocPublisher"))
        End Sub

        Public Sub GetTicket(ByVal completed As Action(Of GetTicketResponse))
            completed(New GetTicketResponse With {.Status = GetTicketStatus.AllOk, .Ticket = Guid.NewGuid().ToString("N")})
        End Sub

        Public Sub GetAuthenticationToken(ByVal ticket As String, ByVal completed As Action(Of GetAuthenticationTokenResponse), ByVal userState As Object)
            Dim account As New DirectoryInfo(storage)
            Dim used As Long = account.GetFiles("*", SearchOption.AllDirectories).Sum(Function(f) f.Length)
            completed(New GetAuthenticationTokenResponse With {.UserState = userState,
                .AuthenticatedUser = New User With {.Login = account.Name, .Email = account.Name & "@box.example", .SpaceAmount = SpaceAmount, .SpaceUsed = used}})
        End Sub

        ''' <summary>
        ''' folderID and options are not used, so the whole tree from the storage folder comes back
        ''' with files at every level. Box's account-tree call instead starts at the given folder
        ''' and honours the one-level and no-files options.
        ''' </summary>
        Public Function GetFolderStructure(ByVal folderID As Long, ByVal options As RetrieveFolderStructureOptions, ByRef root As Folder) As GetAccountTreeStatus
            root = ReadFolder(New DirectoryInfo(storage), "")
            Return GetAccountTreeStatus.AllOk
        End Function

        Private Function ReadFolder(ByVal dir As DirectoryInfo, ByVal name As String) As Folder
            Dim folder As New Folder With {.ID = IdOf(dir.FullName), .Name = name}
            For Each sub_dir In dir.GetDirectories().OrderBy(Function(d) d.Name)
                folder.Folders.Add(ReadFolder(sub_dir, sub_dir.Name))
            Next
            For Each f In dir.GetFiles().OrderBy(Function(x) x.Name)
                folder.Files.Add(New File With {.ID = IdOf(f.FullName), .Name = f.Name, .Size = f.Length, .Created = f.CreationTime})
            Next
            Return folder
        End Function

        Private Function IdOf(ByVal full_path As String) As Long
            Dim hash As Long = 17
            For Each c As Char In full_path.Substring(storage.Length)
                hash = (hash * 31 + AscW(c)) Mod 1000000000039L
            Next
            Return hash
        End Function

        Private Function FolderPath(ByVal folderID As Long) As String
            Return If(New DirectoryInfo(storage).GetDirectories("*", SearchOption.AllDirectories).FirstOrDefault(Function(d) IdOf(d.FullName) = folderID)?.FullName, storage)
        End Function

        ''' <summary>Copies the files into the folder.</summary>
        Public Function AddFiles(ByVal filePaths() As String, ByVal folderID As Long) As UploadFileResponse
            Dim target As String = FolderPath(folderID)
            Dim response As New UploadFileResponse
            For Each source In filePaths
                Dim copy = Path.Combine(target, Path.GetFileName(source))
                IO.File.Copy(source, copy, True)
                response.UploadedFileStatus.Add(New File With {.ID = IdOf(copy), .Name = Path.GetFileName(copy), .Size = New FileInfo(copy).Length}, UploadFileError.None)
            Next
            Return response
        End Function

        ''' <summary>
        ''' isShared, message and emails are ignored here, so nothing is shared and no one is told.
        ''' Box's upload can share the new files and mail the message to those addresses.
        ''' </summary>
        Public Sub AddFiles(ByVal filePaths() As String, ByVal folderID As Long, ByVal isShared As Boolean, ByVal message As String, ByVal emails() As String, ByVal completed As Action(Of UploadFileResponse), ByVal userState As Object)
            Dim response = AddFiles(filePaths, folderID)
            response.UserState = userState
            completed(response)
        End Sub

        ''' <summary>Removes the file (or folder) with that ID.</summary>
        Public Sub DeleteObject(ByVal objectID As Long, ByVal type As ObjectType, ByVal completed As Action)
            If type = ObjectType.File Then
                For Each f In New DirectoryInfo(storage).GetFiles("*", SearchOption.AllDirectories).Where(Function(x) IdOf(x.FullName) = objectID)
                    f.Delete()
                Next
            Else
                Directory.Delete(FolderPath(objectID), True)
            End If
            completed()
        End Sub
    End Class
End Namespace

Namespace BoxSync.Core.Statuses
    Public Enum GetTicketStatus
        AllOk
        Failed
    End Enum

    Public Enum GetAccountTreeStatus
        AllOk
        Failed
    End Enum
End Namespace

Namespace BoxSync.Core.Primitives
    Public Enum ObjectType
        File
        Folder
    End Enum

    <Flags>
    Public Enum RetrieveFolderStructureOptions
        None = 0
        OneLevel = 1
        NoFiles = 2
    End Enum

    Public Enum UploadFileError
        None
        Failed
    End Enum

    Public Class User
        Public Property Login As String
        Public Property Email As String
        Public Property SpaceAmount As Long
        Public Property SpaceUsed As Long
    End Class

    Public Class Folder
        Public Property ID As Long
        Public Property Name As String
        Public ReadOnly Property Folders As New List(Of Folder)
        Public ReadOnly Property Files As New List(Of File)
    End Class

    Public Class File
        Public Property ID As Long
        Public Property Name As String
        Public Property Size As Long
        Public Property Created As Date
        Public Property IsShared As Boolean
        Public Property SharedLink As String = ""
    End Class

    Public Class GetTicketResponse
        Public Property Status As Statuses.GetTicketStatus
        Public Property Ticket As String
        Public Property [Error] As Exception
    End Class

    Public Class GetAuthenticationTokenResponse
        Public Property UserState As Object
        Public Property AuthenticatedUser As User
    End Class

    Public Class UploadFileResponse
        Public Property UserState As Object
        Public ReadOnly Property UploadedFileStatus As New Dictionary(Of File, UploadFileError)
    End Class
End Namespace
