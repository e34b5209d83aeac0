Imports SPCollectorAdmin
Imports Rijndael = SPCollectorAdmin.Encryption.RijndaelSimple

''' <summary>The rules the data service jobs rest on.</summary>
Public Class RulesTests

    ''' <summary>
    ''' Returns the same local it hands to sanitize_data, so the checks below see a change only
    ''' because sanitize_data rewrites its argument in place.
    ''' </summary>
    Private Shared Function Sanitized(ByVal value As String, ByVal level As Integer) As String
        generic_functions.sanitize_data(value, level)
        Return value
    End Function

    <Fact>
    Public Sub Sanitize_data_strips_by_level_and_refuses_injection_markers()
        ' The level decides what is stripped: level 1 drops the '@', while level 3 keeps it.
        Assert.Equal("adminexample.com", Sanitized("admin@example.com", 1))
        Assert.Equal("admin@example.com", Sanitized("admin@example.com", 3))
        ' Level 2 doubles a single quote rather than dropping it.
        Assert.Equal("O''Brien", Sanitized("O'Brien", 2))
        ' Level 4 drops the backslash, and on the next line it turns the doubled hyphen into one.
        Assert.Equal("ab", Sanitized("a\b", 4))
        Assert.Equal("Smith-Jones", Sanitized("Smith--Jones", 4))
        ' Injection markers replace the whole value with "{invalid input}" at every level tried
        ' here: 0, 3 and 4.
        Assert.Equal("{invalid input}", Sanitized("x' or 1=1", 3))
        Assert.Equal("{invalid input}", Sanitized("1; DROP TABLE site", 0))
        Assert.Equal("{invalid input}", Sanitized("<script>", 4))
    End Sub

    ''' <summary>
    ''' Builds a page in the shape process_sqldata reads: the result, encrypted with the program's
    ''' own Rijndael settings, on its own line between [DATA BEGIN] and [DATA END].
    ''' </summary>
    Private Shared Function Reply(ByVal result As String) As String
        Return "[DATA BEGIN]" & vbCrLf & Rijndael.Encrypt(result, Rijndael.passPhrase, Rijndael.saltValue, Rijndael.hashAlgorithm, Rijndael.passwordIterations, Rijndael.initVector, Rijndael.keySize) & vbCrLf & "[DATA END]"
    End Function

    ''' <summary>
    ''' Passes the page in through the shared webdata_output field and parses it on the UI thread;
    ''' the parsed fields stay in webdata_functions' shared state for the checks that follow.
    ''' </summary>
    Private Shared Function Parse(ByVal page As String) As Integer
        Return UI.Run(Function()
                          Using w As New webdata()
                              webdata_functions.webdata_output = page
                              w.process_sqldata()
                          End Using
                          Return webdata_functions.webdata_rowcnt
                      End Function)
    End Function

    <Fact>
    Public Sub Process_sqldata_reads_rows_keeps_line_breaks_in_values_and_finds_columns()
        ' Column names end with ROWEND and each row ends with a tab and [ROWEND], so a value may
        ' hold CR LF or a lone CR; the header plus two rows counts 3.
        Dim rows = Parse(Reply("id" & vbTab & "Note" & vbTab & "ROWEND" & vbCrLf &
                               "1" & vbTab & "first" & vbCrLf & "second" & vbTab & "[ROWEND]" & vbCrLf &
                               "2" & vbTab & "a" & vbCr & "b" & vbTab & "[ROWEND]" & vbCrLf))
        Assert.Equal(3, rows)
        ' Column lookup ignores case ("note" finds "Note" at index 1) and gives -1 for an unknown
        ' name.
        Assert.Equal(1, webdata_functions.get_column_id("note"))
        Assert.Equal(-1, webdata_functions.get_column_id("missing"))
        Assert.Equal("first" & vbCrLf & "second", webdata_functions.webdata_fields(1, 1))
        Assert.Equal("a" & vbCr & "b", webdata_functions.webdata_fields(2, 1))
        Assert.Equal("2", webdata_functions.webdata_fields(2, 0))

        ' A result larger than the fields array holds comes back whole.
        Dim many As New Text.StringBuilder("id" & vbTab & "ROWEND" & vbCrLf)
        For i As Integer = 1 To 1200
            many.Append(i & vbTab & "[ROWEND]" & vbCrLf)
        Next
        ' 1200 rows plus the header count 1201, and index 1200 still holds the last row.
        Assert.Equal(1201, Parse(Reply(many.ToString())))
        Assert.Equal("1200", webdata_functions.webdata_fields(1200, 0))
    End Sub

    <Fact>
    Public Sub Process_sqldata_gives_no_rows_for_an_empty_result_or_a_page_without_data()
        Assert.Equal(0, Parse(Reply("")))
        ' A header with no rows counts 0, not 1, and a page without the data markers also counts
        ' 0.
        Assert.Equal(0, Parse(Reply("id" & vbTab & "ROWEND")))
        Assert.Equal(0, Parse("Server Error: no such table"))
    End Sub

    <Fact>
    Public Sub Compress_and_decompress_give_back_the_sql()
        Dim sql = "SELECT *,'[x]' as ROWDATE from obreren_site where site_id = '[SID]' and name = 'Zoë'"
        ' The round trip must keep brackets, quotes and the non-ASCII 'ë' unchanged.
        Assert.Equal(sql, UI.Run(Function()
                                     Using w As New webdata()
                                         Return CStr(w.decompress(w.compress(sql)))
                                     End Using
                                 End Function))
    End Sub

    <Fact>
    Public Sub The_licence_check_refuses_whatever_licence_rows_there_are()
        UI.LoginBehindLicenceCheck()
        ' A licence row for this very machine and user, expiring far ahead, still gets
        ' NOTLICENSED; the Finally empties the table so later tests start with no licence rows.
        Service.Sql("INSERT INTO obreren_license (account_id, product_id, computer_id, license_id, license_type, expiration_date) VALUES ('500600700', 'SPCA', '" & Environment.MachineName & "', '" & Environment.UserName & "', 'FULL', '2099-01-01')")
        Try
            Dim result = UI.Run(Function()
                                    Dim sw As String = "", kind As String = "", expires As Date
                                    generic_functions.get_license_info(kind, expires, sw)
                                    Return sw
                                End Function)
            Assert.Equal("NOTLICENSED", result)
        Finally
            Service.Sql("DELETE FROM obreren_license")
        End Try
    End Sub
End Class
