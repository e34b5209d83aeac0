Imports System.IO
Imports System.IO.Compression
Imports System.Text

''' <summary>
''' Form that runs one remote query: Load packs webdata_functions.webdata_sql into a URL and
''' navigates, then DocumentCompleted parses the returned page into the shared webdata_functions
''' table and closes the form, after which the results are read from those shared fields.
''' </summary>
Public Class webdata

    Private Sub webdata_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim bb As Point = New Point
        Dim query_url As String = ""

        bb.x = frmMainPage.Location.X
        bb.y = frmMainPage.Location.Y
        Me.Location = bb

        Me.ShowInTaskbar = True

        ' With no account id the form closes without a request and process_sqldata does not run,
        ' so the shared row and column counts keep whatever the previous query left.
        If frmMainPage.i_account_id.Text <> "" Then
            Dim tmp_mdp As String = webdata_functions.webdata_sql
            ' The query is gzipped and base64-encoded by compress, then encrypted; if compress
            ' fails it returns an empty string, which is still encrypted and sent.
            tmp_mdp = compress(tmp_mdp)
            tmp_mdp = RijndaelSimple.Encrypt(tmp_mdp, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)
            ' The cmd value skips EscapeDataString, and a raw '+' in a query string is commonly
            ' read as a space, so each '+' becomes '!!!!!', which must be turned back before
            ' decryption.
            tmp_mdp = Replace(tmp_mdp, "+", "!!!!!")

            query_url = webdata_functions.webdata_url & "?u=" & Uri.EscapeDataString(frmMainPage.i_account_id.Text) & "&p=" & Uri.EscapeDataString(frmMainPage.i_account_password.Text) & "&s=" & Uri.EscapeDataString(frmMainPage.i_site_id.Text) & "&src=MDP&cmd=" & tmp_mdp
            ' One header line, 'HTTP_REFERER: ' then MAC address, '|' and account id, ended by
            ' CRLF as Navigate's additional-headers string expects.
            Dim headerdata As String = "HTTP_REFERER: " & webdata_functions.MAC_Address & "|" & frmMainPage.i_account_id.Text & vbCrLf

            Me.WebBrowser1.Navigate(query_url, Nothing, Nothing, headerdata)
        Else
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' UTF-8 bytes, gzip, then base64. Any exception is swallowed and Finally returns tmpstring, so
    ''' failure gives an empty string rather than an error.
    ''' </summary>
    Function compress(src_string) As String
        Dim tmpstring As String = String.Empty
        Dim bytes As Byte()
        Dim enc As Encoding = Encoding.UTF8

        Try
            Dim objDf As GZipStream
            Dim objMS As MemoryStream

            bytes = enc.GetBytes(src_string)

            objMS = New MemoryStream()
            objDf = New GZipStream(objMS, CompressionMode.Compress)

            objDf.Write(bytes, 0, bytes.Length)

            ' Closing the GZipStream flushes the last block and gzip trailer into objMS; ToArray
            ' before this would return truncated data.
            objDf.Close()

            Dim ret_bytes As Byte() = objMS.ToArray()

            tmpstring = Convert.ToBase64String(ret_bytes)

            objMS.Close()
            objDf.Dispose()
            objMS.Dispose()
        Catch ex As Exception
        Finally
            compress = tmpstring
        End Try
    End Function
    Function decompress(src_string)

        Dim tmpstring As String = String.Empty
        Dim enc As Encoding = Encoding.UTF8

        Try
            Dim lenData As Int32
            Dim objDf2 As GZipStream
            Dim objMS2 As MemoryStream
            Dim read_bytes As Byte() = Convert.FromBase64String(src_string)

            objMS2 = New MemoryStream(read_bytes)
            objDf2 = New GZipStream(objMS2, CompressionMode.Decompress)

            Dim len_Bytes(3) As Byte
            ' A gzip stream ends with a 4-byte little-endian count of the uncompressed bytes,
            ' modulo 2^32; for example trailer bytes 05 00 00 00 give lenData 5. BitConverter
            ' reads them in the machine's byte order.
            objMS2.Position = objMS2.Length - 4
            objMS2.Read(len_Bytes, 0, 4)
            lenData = BitConverter.ToInt32(len_Bytes, 0)

            objMS2.Position = 0

            ' lenData 0 gives the empty range 0 To -1, so the loop below is skipped and the result
            ' is an empty string.
            Dim restored_bytes(0 To lenData - 1) As Byte
            ' One Read may return fewer bytes than asked: read until all are in.
            Dim read_total As Integer = 0
            Do While read_total < lenData
                Dim read_count As Integer = objDf2.Read(restored_bytes, read_total, lenData - read_total)
                If read_count = 0 Then Exit Do
                read_total += read_count
            Loop

            objDf2.Dispose()
            objMS2.Dispose()

            tmpstring = enc.GetString(restored_bytes)
        Catch ex As Exception
        Finally
            decompress = tmpstring
        End Try
    End Function

    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        webdata_functions.webdata_output = WebBrowser1.DocumentText
        process_sqldata()

        Me.Close()
    End Sub
    Sub process_sqldata()
        '***************************************************************
        '    ~CENTRAL DATA SECTION~
        '***************************************************************
        webdata_functions.webdata_rowcnt = 0

        Dim colid As Integer
        Dim dpos As Integer
        Dim lineoftext As String
        Dim aFields() As String 'Holds the separated fields of each record
        Dim tmppos As Integer
        Dim fieldtext As String

        tmppos = InStr(webdata_functions.webdata_output, "[DATA BEGIN]")
        If tmppos > 0 Then
            ' InStr is 1-based and the marker is 12 characters, so Substring(tmppos + 13) skips
            ' the marker and the two characters after it (its CRLF); with the marker at position
            ' 1, text starts at index 14.
            webdata_functions.webdata_output = webdata_functions.webdata_output.Substring(tmppos + 13, Len(webdata_functions.webdata_output) - tmppos - 13)
            tmppos = InStr(webdata_functions.webdata_output, vbCrLf & "[DATA END]")
            If tmppos > 0 Then
                ' tmppos - 1 is the 0-based index of the CR before '[DATA END]', so the substring
                ' keeps everything up to that CR.
                webdata_functions.webdata_output = Trim(webdata_functions.webdata_output.Substring(0, tmppos - 1))

                'Remove encryption on output data
                webdata_functions.webdata_output = RijndaelSimple.Decrypt(webdata_functions.webdata_output, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)

                If Not (webdata_functions.webdata_output = "") Then
                    webdata_functions.webdata_output = webdata_functions.webdata_output & "[DATA END]"

                    'Section to replace database CRLF data with TAB data
                    With webdata_functions.webdata_output
                        dpos = InStr(webdata_functions.webdata_output, vbCrLf)
                        ' Only the first CRLF, the end of the header row, becomes -FCRLF-; '.'
                        ' refers to the string as it was on entering With, which still matches
                        ' here because nothing has changed it yet.
                        If dpos > 0 Then webdata_functions.webdata_output = .Substring(0, dpos - 1) & "-FCRLF-" & .Substring(dpos + 1, Len(webdata_functions.webdata_output) - (dpos + 1))
                        webdata_functions.webdata_output = Replace(webdata_functions.webdata_output, vbCrLf, "-CRLF-")
                        webdata_functions.webdata_output = Replace(webdata_functions.webdata_output, vbTab, "-TAB-")
                        webdata_functions.webdata_output = Replace(webdata_functions.webdata_output, vbCr, "-CR-")


                        ' A tab followed by CRLF marks a row end. Example: 'a<tab>b<tab>CRLF c'
                        ' becomes 'a-TAB-b-TAB--CRLF-c' and then 'a<tab>b<tab>CRLF c'; a CRLF with
                        ' no tab or [ROWEND] before it stays as -CRLF- and is restored per field
                        ' in the loop.
                        webdata_functions.webdata_output = Replace(webdata_functions.webdata_output, "-TAB--CRLF-", vbTab & vbCrLf)
                        webdata_functions.webdata_output = Replace(webdata_functions.webdata_output, "-FCRLF-", vbCrLf)
                        webdata_functions.webdata_output = Replace(webdata_functions.webdata_output, "-TAB-", vbTab)
                        webdata_functions.webdata_output = Replace(webdata_functions.webdata_output, "[ROWEND]-CRLF-", "[ROWEND]" & vbCrLf)
                        ' Lower-case row markers are rewritten in upper case; the marker text
                        ' itself stays at the end of the row's last field.
                        webdata_functions.webdata_output = Replace(webdata_functions.webdata_output, "[rowend]-CRLF-", "[ROWEND]" & vbCrLf)
                        webdata_functions.webdata_output = Replace(webdata_functions.webdata_output, "-CRLF-[DATA END]", vbCrLf & "[DATA END]")


                        ' The fields array is made larger when the result has more rows or columns than it holds.
                        Dim result_lines() As String = Split(webdata_functions.webdata_output, vbCrLf)
                        Dim result_columns As Integer = UBound(Split(result_lines(0), vbTab))
                        ' Bounds come from the line count and the header row's tab count. Example:
                        ' 1500 lines and 12 columns give ReDim(1499, 1000). ReDim without Preserve
                        ' discards every value held from an earlier query.
                        If UBound(result_lines) > UBound(webdata_functions.webdata_fields, 1) Or result_columns > UBound(webdata_functions.webdata_fields, 2) Then ReDim webdata_functions.webdata_fields(Math.Max(UBound(result_lines), 1000), Math.Max(result_columns, 1000))
                        Dim sr As System.IO.StringReader = New System.IO.StringReader(webdata_functions.webdata_output)
                        If Not (webdata_functions.webdata_output = "") Then
                            webdata_functions.webdata_rowcnt = 0
                            Do While True
                                Try
                                    lineoftext = sr.ReadLine()

                                    If Not (Trim(lineoftext) = "") Then
                                        Debug.Print(lineoftext)
                                        If (InStr(lineoftext, "[DATA END]")) = 0 Then
                                            aFields = lineoftext.Split(vbTab)

                                            ' Set per line, so after parsing colcnt holds the
                                            ' width of the last row read.
                                            webdata_functions.webdata_colcnt = aFields.Length

                                            For colid = 0 To webdata_functions.webdata_colcnt - 1
                                                fieldtext = aFields(colid)
                                                fieldtext = Replace(fieldtext, "-CRLF-", vbCrLf)
                                                fieldtext = Replace(fieldtext, "-CR-", vbCr)

                                                ' Row 0 is the header row, which get_column_id
                                                ' searches; data rows start at 1.
                                                webdata_functions.webdata_fields(webdata_functions.webdata_rowcnt, colid) = fieldtext

                                            Next

                                            webdata_functions.webdata_rowcnt += 1
                                        Else
                                            sr.Close()
                                            Exit Sub
                                        End If
                                    End If
                                Catch
                                    ' An exception on one line shows a message box and the loop
                                    ' goes on with the next line; rowcnt is not advanced if the
                                    ' failure came before the increment.
                                    MsgBox("CATCH")
                                End Try
                            Loop
                        End If
                    End With '**     ~CENTRAL DATA SECTION~

                Else
                    webdata_functions.webdata_rowcnt = 0
                    webdata_functions.webdata_colcnt = 0
                End If


            Else
                ' When '[DATA BEGIN]' is missing altogether, only rowcnt is reset at the top, and
                ' colcnt keeps its last value.
                webdata_functions.webdata_rowcnt = 0
                webdata_functions.webdata_colcnt = 0
            End If
        End If

    End Sub

End Class

''' <summary>
''' Shared query state: the webdata form reads webdata_sql and MAC_Address and fills webdata_output,
''' webdata_fields, webdata_rowcnt and webdata_colcnt, which get_column_id then reads.
''' </summary>
Public Class webdata_functions
    Public Shared webdata_output As String
    Public Const webdata_url_builtin As String = "http://www.dataservice.example/dbquery/dbquery_mdp.aspx"
    ''' <summary>
    ''' If() takes the environment variable when it is set, even to an empty string, and the
    ''' built-in URL only when it is unset.
    ''' </summary>
    Public Shared webdata_url = If(Environment.GetEnvironmentVariable("SPCA_WEBDATA_URL"), webdata_url_builtin)
    Public Shared webdata_zone As String
    Public Shared webdata_sql As String
    Public Shared webdata_input As String
    ''' <summary>
    ''' VB array bounds are inclusive, so this is 1001 by 1001 until process_sqldata enlarges it.
    ''' </summary>
    Public Shared webdata_fields(1000, 1000) As String
    Public Shared webdata_rowcnt As Integer
    Public Shared webdata_colcnt As Integer
    Public Shared webdata_colid As Integer
    Public Shared MAC_Address As String

    ''' <summary>
    ''' Returns the index of the first header cell (row 0) equal to column_name ignoring case, or -1
    ''' when none matches; it scans only webdata_colcnt cells, the width of the last parsed row.
    ''' </summary>
    Public Shared Function get_column_id(ByVal column_name) As Integer
        Dim colid As Integer
        Dim searchfound As Integer


        searchfound = -1
        For colid = 0 To webdata_functions.webdata_colcnt - 1
            If LCase(webdata_functions.webdata_fields(0, colid)) = LCase(column_name) Then
                searchfound = colid
                Exit For
            End If
        Next
        get_column_id = searchfound
    End Function
End Class
