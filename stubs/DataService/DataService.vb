' Stand-in for the vendor's data service (the page the program's webdata form loads). It answers
' webdata's requests from a SQLite database made from schema.sql: the SQL in cmd is decoded
' (RijndaelSimple, then gzip and base64), run with the s value where it says [SID], and the result
' is sent back encrypted between [DATA BEGIN] and [DATA END].
' The same server answers for the SharePoint site stand-in (SharePoint.vb).
' Start: DataService.exe [url prefix] [database file]
Imports System.IO.Compression
Imports System.Net
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Module DataService
    Private db As SqliteConnection

    Sub Main(ByVal args() As String)
        Dim prefix As String = If(args.Length > 0, args(0), "http://127.0.0.1:8181/")
        Dim file As String = If(args.Length > 1, args(1), "dataservice.db")
        Dim is_new As Boolean = Not IO.File.Exists(file)
        db = New SqliteConnection("Data Source=" & file)
        db.Open()
        If is_new Then Run(IO.File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "schema.sql")))
        ' The program's SQL names some tables as dbo.<table>: the same database under that name.
        Run("ATTACH DATABASE '" & file.Replace("'", "''") & "' AS dbo")

        Dim listener As New HttpListener()
        listener.Prefixes.Add(prefix)
        listener.Start()
        Console.WriteLine("data service on " & prefix & " with " & file)
        Do
            Dim ctx As HttpListenerContext = listener.GetContext()
            Dim reply As String
            Try
                If SharePoint.Answer(ctx) Then Continue Do
                reply = Answer(ctx.Request.RawUrl)
            Catch ex As Exception
                ctx.Response.StatusCode = 500
                reply = "Server Error: " & ex.Message
            End Try
            Dim bytes() As Byte = Encoding.UTF8.GetBytes(reply)
            ctx.Response.ContentType = "text/html; charset=utf-8"
            ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
            ctx.Response.Close()
        Loop
    End Sub

    ''' <summary>Answers one request: ?u=&amp;p=&amp;s=&amp;src=&amp;cmd= (URL-encoded values).</summary>
    Function Answer(ByVal raw_url As String) As String
        Dim values As New Dictionary(Of String, String)
        Dim query_string As String = If(raw_url.Contains("?"), raw_url.Substring(raw_url.IndexOf("?") + 1), "")
        For Each part As String In query_string.Split("&"c)
            Dim eq As Integer = part.IndexOf("="c)
            If eq > 0 Then values(part.Substring(0, eq)) = Uri.UnescapeDataString(part.Substring(eq + 1))
        Next
        If Not values.ContainsKey("cmd") Then Return "No command."
        Dim site As String = If(values.ContainsKey("s"), values("s"), "")
        Dim sql As String = Decode(values("cmd")).Replace("[SID]", site.Replace("'", "''"))
        Console.WriteLine(sql)
        Dim result As String = Query(sql)
        Return "[DATA BEGIN]" & vbCrLf & Encrypt(result) & vbCrLf & "[DATA END]"
    End Function

    Function Decode(ByVal cmd As String) As String
        Dim zipped As String = RijndaelSimple.Decrypt(cmd.Replace("!!!!!", "+"), RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)
        Using gz As New GZipStream(New MemoryStream(Convert.FromBase64String(zipped)), CompressionMode.Decompress)
            Return New StreamReader(gz, Encoding.UTF8).ReadToEnd()
        End Using
    End Function

    Function Encrypt(ByVal text As String) As String
        Return RijndaelSimple.Encrypt(text, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)
    End Function

    ''' <summary>
    ''' Runs the SQL; the result is the header line and one line per row, fields joined by TAB,
    ''' each line ending in CRLF. No rows, or a statement that returns none, gives "".
    ''' </summary>
    Function Query(ByVal sql As String) As String
        ' SQLite's DELETE needs FROM.
        sql = Regex.Replace(sql, "^\s*delete\s+(?!from\b)", "DELETE FROM ", RegexOptions.IgnoreCase)
        Dim text As New StringBuilder()
        Using cmd As New SqliteCommand(sql, db), reader As SqliteDataReader = cmd.ExecuteReader()
            If reader.FieldCount = 0 Then Return ""
            Dim names As New List(Of String)
            For i As Integer = 0 To reader.FieldCount - 1
                names.Add(reader.GetName(i))
            Next
            Dim rows As Integer = 0
            Do While reader.Read()
                Dim fields As New List(Of String)
                For i As Integer = 0 To reader.FieldCount - 1
                    fields.Add(Convert.ToString(reader.GetValue(i)))
                Next
                text.Append(String.Join(vbTab, fields)).Append(vbCrLf)
                rows += 1
            Loop
            If rows = 0 Then Return ""
            Return String.Join(vbTab, names) & vbCrLf & text.ToString()
        End Using
    End Function

    Sub Run(ByVal sql As String)
        Using cmd As New SqliteCommand(sql, db)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
End Module
