Imports System.Net
Imports Mono.Data.Sqlite

''' <summary>
''' Starts the data service stand-in once for the test run, on a fresh database, and points the
''' program at it through its setting (SPCA_WEBDATA_URL).
''' </summary>
Public Module Service
    ''' <summary>
    ''' Nothing until the first EnsureStarted; later calls see it set and return at once.
    ''' </summary>
    Private server As Process
    Public Property Prefix As String
    Public ReadOnly Property BoxFolder As String = Path.Combine(Path.GetTempPath(), "spca-box-" & Process.GetCurrentProcess().Id)
    Public ReadOnly Property DbFile As String = Path.Combine(Path.GetTempPath(), "spca-tests-" & Process.GetCurrentProcess().Id & ".db")

    Public Sub EnsureStarted()
        If server IsNot Nothing Then Return
        ' The port comes from the process id so concurrent runs differ: id 4321 gives 18000 + 321
        ' = 18321.
        Dim port As Integer = 18000 + Process.GetCurrentProcess().Id Mod 1000
        Prefix = "http://127.0.0.1:" & port & "/"
        Environment.SetEnvironmentVariable("SPCA_WEBDATA_URL", Prefix & "dbquery/dbquery_mdp.aspx")
        Environment.SetEnvironmentVariable("SPCA_BOX_FOLDER", BoxFolder)
        File.Delete(DbFile)
        server = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(UI.Folder, "DataService.exe") & """ " & prefix & " """ & DbFile & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' Output arrives on pool threads, hence the synchronized writer; flushing each line keeps
        ' the log whole when the process is killed at exit.
        Dim log As TextWriter = TextWriter.Synchronized(File.CreateText(Path.Combine(UI.Folder, "dataservice.log")))
        AddHandler server.OutputDataReceived, Sub(o, e)
                                                  log.WriteLine(e.Data)
                                                  log.Flush()
                                              End Sub
        server.BeginOutputReadLine()
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() server.Kill()
        For i As Integer = 1 To 100
            Try
                Using c As New WebClient()
                    c.DownloadString(prefix)
                    Return
                End Using
            Catch ex As WebException
                Threading.Thread.Sleep(200)
            End Try
        Next
        Throw New Exception("the data service did not start")
    End Sub

    ''' <summary>Runs SQL on the stand-in's database; returns the first column of each row.</summary>
    Public Function Sql(ByVal text As String) As List(Of String)
        ' Each call opens a fresh connection to the same file; a statement that returns no rows
        ' gives an empty list.
        EnsureStarted()
        Dim rows As New List(Of String)
        Using db As New SqliteConnection("Data Source=" & DbFile)
            db.Open()
            Using cmd As New SqliteCommand(text, db), r = cmd.ExecuteReader()
                Do While r.Read()
                    rows.Add(Convert.ToString(r.GetValue(0)))
                Loop
            End Using
        End Using
        Return rows
    End Function
End Module
