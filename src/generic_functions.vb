Imports System.IO

''' <summary>
''' Holds shared helpers for a Windows Forms program. They filter text before it is placed in SQL,
''' read site accounts from XML, and check the license through a chain of queries run by the webdata
''' dialog. They also validate chosen folders, colour the main form's controls, write and prune a
''' CSV log, and open files in the default program. get_license_info calls get_product_info first,
''' which fills the shared product_id and current_version, and it ends every query with
''' random_and_for_query. initialize_objects reads the shared colour fields, and trim_log_file
''' prunes the lines that obreren_log appends.
''' </summary>
Public Class generic_functions

    ''' <summary>
    ''' product_id and current_version are filled by get_product_info on each pass of
    ''' get_license_info. That routine then uses both in its query filters and in its insert.
    ''' </summary>
    Public Shared product_id As String
    Public Shared current_version As String
    ''' <summary>
    ''' These three license fields share their names with the ByRef parameters of get_license_info,
    ''' which hide them inside that routine. So they change there only when a caller passes them in
    ''' as the arguments.
    ''' </summary>
    Public Shared license_type As String
    Public Shared license_expiration_date As Date
    Public Shared license_sw As String
    Public Shared button_background_updated As Color = Color.Red
    ''' <summary>
    ''' initialize_objects gives this colour to fourth-level controls whose names start with b_ or
    ''' i_.
    ''' </summary>
    Public Shared button_background_normal As Color = Color.White
    ''' <summary>
    ''' initialize_objects gives this colour to third-level controls whose names start with p_.
    ''' </summary>
    Public Shared panel_background_normal As Color = Color.AliceBlue
    Public Shared tab_body_background_normal As Color = Color.AliceBlue
    Public Shared tab_background_normal As Color = Color.AliceBlue
    Public Shared statusbar_background_normal As Color = Color.WhiteSmoke
    Public Shared dropdown_list_background_normal As Color = Color.Chocolate

    '*************************************************************************************************
    '* sanitize_data routine (level indicates type of sanitation to perform)
    '*************************************************************************************************
    Public Shared Sub sanitize_data(ByRef value, level)

        ' level 0 - sanitize only very specific SQL Injection characters (apostrophes, equal signs, etc.)
        ' level 1 - sanitize additional SQL Injection characters (for application generated values like password, emailaddress, etc.)
        ' level 2 - sanitize additional SQL Injection characters and special html characters (for description, etc.)
        ' level 3 - sanitize only very dangerous sql characters and upon all values (for WebDATA screen only... allows all sql to be entered)
        ' level 4 - sanitize html formating characters (for any text draw on screen)

        Dim sqlinjection_ind As Integer = 0
        Dim lcase_value As String

        '*****************************************************************************************************************
        'collapse repeated apostrophes and dashes, and drop apostrophes directly in front of "or" and "="
        '*****************************************************************************************************************
        If InStr(LCase(value), "''") > 0 Then value = Replace(value, "''", "'")
        ' Each of these checks runs on the output of the earlier Replace calls, so the "''"
        ' collapse has already happened before it.
        If InStr(LCase(value), "'''") > 0 Then value = Replace(value, "'''", "'")
        If InStr(LCase(value), "''''") > 0 Then value = Replace(value, "''''", "'")
        ' A run of dashes is shortened, e.g. "a--b" becomes "a-b".
        If InStr(LCase(value), "--") > 0 Then value = Replace(value, "--", "-")
        ' An apostrophe followed by one to five spaces and then "or" loses the apostrophe and
        ' keeps a single space before "or".
        If InStr(LCase(value), "' or") > 0 Then value = Replace(value, "' or", " or")
        If InStr(LCase(value), "'  or") > 0 Then value = Replace(value, "'  or", " or")
        If InStr(LCase(value), "'   or") > 0 Then value = Replace(value, "'   or", " or")
        If InStr(LCase(value), "'    or") > 0 Then value = Replace(value, "'    or", " or")
        If InStr(LCase(value), "'     or") > 0 Then value = Replace(value, "'     or", " or")
        ' This is the same reduction as for "or", applied to an apostrophe before "=" with zero to
        ' five spaces between.
        If InStr(LCase(value), "'=") > 0 Then value = Replace(value, "'=", "=")
        If InStr(LCase(value), "' =") > 0 Then value = Replace(value, "' =", " =")
        If InStr(LCase(value), "'  =") > 0 Then value = Replace(value, "'  =", " =")
        If InStr(LCase(value), "'   =") > 0 Then value = Replace(value, "'   =", " =")
        If InStr(LCase(value), "'    =") > 0 Then value = Replace(value, "'    =", " =")
        If InStr(LCase(value), "'     =") > 0 Then value = Replace(value, "'     =", " =")

        'detect sqlinjection
        lcase_value = LCase(Replace(value, " ", ""))

        ' The patterns are tested against the lowercased copy with every space removed, so "UNION
        ' SELECT" is found as "unionselect". Example: "a OR 1 = 1" becomes "aor1=1", which matches
        ' "1=1" and gives 102. A later match overwrites an earlier code, but below only zero
        ' versus nonzero matters.
        If InStr(LCase(lcase_value), "'or") > 0 Then sqlinjection_ind = 101
        If InStr(LCase(lcase_value), "1=1") > 0 Then sqlinjection_ind = 102
        If InStr(LCase(lcase_value), "'='") > 0 Then sqlinjection_ind = 103
        If InStr(LCase(lcase_value), "<script") > 0 Then sqlinjection_ind = 104
        If InStr(LCase(lcase_value), "select*") > 0 Then sqlinjection_ind = 105
        If InStr(LCase(lcase_value), "selecttop") > 0 Then sqlinjection_ind = 106
        If InStr(LCase(lcase_value), "unionselect") > 0 Then sqlinjection_ind = 107
        If InStr(LCase(lcase_value), "sp_makewebtask") > 0 Then sqlinjection_ind = 108
        If InStr(LCase(lcase_value), "xp_cmdshell") > 0 Then sqlinjection_ind = 109
        If InStr(LCase(lcase_value), "xp_startmail") > 0 Then sqlinjection_ind = 110
        If InStr(LCase(lcase_value), "xp_sendmail") > 0 Then sqlinjection_ind = 111
        If InStr(LCase(lcase_value), "selectcount(*)") > 0 Then sqlinjection_ind = 112
        If InStr(LCase(lcase_value), "sysobj") > 0 Then sqlinjection_ind = 113
        If InStr(LCase(lcase_value), "</script") > 0 Then sqlinjection_ind = 114
        If InStr(LCase(lcase_value), "insertinto") > 0 Then sqlinjection_ind = 115
        If InStr(LCase(lcase_value), "droptable") > 0 Then sqlinjection_ind = 116
        If InStr(LCase(lcase_value), "dbo.") > 0 Then sqlinjection_ind = 117

        ' With no pattern found, the chosen level strips its characters. A level with no Case
        ' here, such as 0, strips nothing before the apostrophe doubling.
        If sqlinjection_ind = 0 Then
            Select Case level
                Case 1
                    ' Level 1 removes pipes, ampersands, semicolons, dollar, percent and at signs,
                    ' quotes, angle brackets, parentheses, plus signs, CR, LF, commas and
                    ' backslashes. For example, "a(b)@c" becomes "abc".
                    value = Replace(value, "|", "")
                    value = Replace(value, "&", "")
                    value = Replace(value, ";", "")
                    value = Replace(value, "$", "")
                    value = Replace(value, "%", "")
                    value = Replace(value, "@", "")
                    value = Replace(value, "'", "")
                    value = Replace(value, """", "")
                    value = Replace(value, "\'", "")
                    value = Replace(value, "\""", "")
                    value = Replace(value, "<", "")
                    value = Replace(value, ">", "")
                    value = Replace(value, "(", "")
                    value = Replace(value, ")", "")
                    value = Replace(value, "+", "")
                    value = Replace(value, vbCr, "")
                    value = Replace(value, vbLf, "")
                    value = Replace(value, ",", "")
                    value = Replace(value, "\", "")
                Case 2
                    ' Level 2 keeps apostrophes, parentheses and equals signs. The "\'" pair is
                    ' removed whole before lone backslashes go, so a backslash-apostrophe vanishes
                    ' while a lone apostrophe survives to be doubled below.
                    value = Replace(value, "|", "")
                    value = Replace(value, "&", "")
                    value = Replace(value, ";", "")
                    value = Replace(value, "$", "")
                    value = Replace(value, "%", "")
                    value = Replace(value, "@", "")
                    value = Replace(value, """", "")
                    value = Replace(value, "\'", "")
                    value = Replace(value, "\""", "")
                    value = Replace(value, "<", "")
                    value = Replace(value, ">", "")
                    value = Replace(value, "+", "")
                    value = Replace(value, vbCr, "")
                    value = Replace(value, vbLf, "")
                    value = Replace(value, ",", "")
                    value = Replace(value, "\", "")
                Case 3
                    ' Level 3 keeps ampersands, percent and at signs, commas and equals signs, so
                    ' typed query text with those stays. Apostrophes, parentheses and semicolons
                    ' are removed.
                    value = Replace(value, "|", "")
                    value = Replace(value, ";", "")
                    value = Replace(value, "$", "")
                    value = Replace(value, "'", "")
                    value = Replace(value, """", "")
                    value = Replace(value, "\'", "")
                    value = Replace(value, "\""", "")
                    value = Replace(value, "<", "")
                    value = Replace(value, ">", "")
                    value = Replace(value, "(", "")
                    value = Replace(value, ")", "")
                    value = Replace(value, "+", "")
                    value = Replace(value, vbCr, "")
                    value = Replace(value, vbLf, "")
                    value = Replace(value, "\", "")
                Case 4
                    ' Level 4 removes only the two escape pairs, line feeds and backslashes.
                    ' Carriage returns and all other punctuation stay.
                    value = Replace(value, "\'", "")
                    value = Replace(value, "\""", "")
                    value = Replace(value, vbLf, "")
                    value = Replace(value, "\", "")
            End Select
            ' This runs for every level after its stripping, so any apostrophe still present is
            ' doubled, e.g. "O'Neil" becomes "O''Neil". That happens for levels 0, 2 and 4 and any
            ' level without a Case.
            value = Replace(value, "'", "''")
        Else
            ' Any detected pattern replaces the whole value whatever the level, and the caller's
            ' variable receives this marker through ByRef.
            value = "{invalid input}"
        End If

    End Sub

    '**************************************************************************************************
    'list routine to fill Site drop down box
    '**************************************************************************************************
    Public Shared Sub get_site_id_list(ByVal xmlfile)

        ' A load or parse failure jumps to the Catch before Clear runs, so the drop-down keeps its
        ' earlier items and no error is shown.
        Try
            Dim xmldoc As New Xml.XmlDocument
            Dim xmlnode As Xml.XmlNode
            Dim xmlnodelist As Xml.XmlNodeList
            ' xmlfile goes straight to XmlDocument.Load, so it may be a path or a URI.
            xmldoc.Load(xmlfile)
            Dim i As Integer
            xmlnodelist = xmldoc.GetElementsByTagName("Account")
            frmMainPage.i_site_id.Items.Clear()
            For Each xmlnode In xmlnodelist
                For i = 0 To xmlnode.ChildNodes.Count - 1
                    ' Each Site_ID child of every Account element adds one item, in file order.
                    ' Duplicate IDs give duplicate items, and an Account without Site_ID adds
                    ' nothing.
                    If xmlnode.ChildNodes.Item(i).Name = "Site_ID" Then frmMainPage.i_site_id.Items.Add(xmlnode.ChildNodes.Item(i).InnerText)
                Next
            Next
        Catch ex As Exception
            ' no site
        End Try

    End Sub

    '**************************************************************************************************
    'routine to get the site name, user id and password of a site
    '**************************************************************************************************
    Public Shared Sub get_user_id_and_password(ByVal sid, ByRef site_name, ByRef uid, ByRef upwd)

        Try
            Dim xmldoc As New Xml.XmlDocument
            Dim xmlnode As Xml.XmlNode
            Dim xmlnodelist As Xml.XmlNodeList
            ' The account file is read from the application's startup folder, not from the path
            ' that get_site_id_list receives.
            xmldoc.Load(System.Windows.Forms.Application.StartupPath & "\MDPSPCAconfig.xml")
            Dim i As Integer
            xmlnodelist = xmldoc.GetElementsByTagName("Account")

            For Each xmlnode In xmlnodelist
                ' Each Account's values start empty, so one without credentials takes none.
                Dim m_SiteID As String = ""
                Dim m_SiteName As String = ""
                Dim m_WebdataUserID As String = ""
                Dim m_WebdataPassword As String = ""
                For i = 0 To xmlnode.ChildNodes.Count - 1
                    If xmlnode.ChildNodes.Item(i).Name = "Site_ID" Then m_SiteID = xmlnode.ChildNodes.Item(i).InnerText
                    If xmlnode.ChildNodes.Item(i).Name = "Site_Name" Then m_SiteName = xmlnode.ChildNodes.Item(i).InnerText
                    If xmlnode.ChildNodes.Item(i).Name = "User_ID" Then m_WebdataUserID = xmlnode.ChildNodes.Item(i).InnerText
                    If xmlnode.ChildNodes.Item(i).Name = "User_Password" Then m_WebdataPassword = xmlnode.ChildNodes.Item(i).InnerText
                Next
                ' The first Account whose Site_ID equals sid wins, and Exit Sub ignores later
                ' duplicates. If none matches or the file can't be read, the ByRef outputs keep
                ' whatever the caller passed.
                If m_SiteID = sid Then
                    site_name = m_SiteName
                    ' uid first takes the stored text and then the result of
                    ' RijndaelSimple.Decrypt. If that call throws, the Catch ends the routine with
                    ' site_name set and uid still holding the stored text.
                    uid = m_WebdataUserID
                    'decrypt the uid
                    uid = RijndaelSimple.Decrypt(uid, RijndaelSimple.passPhrase, _
                                                      RijndaelSimple.saltValue, _
                                                      RijndaelSimple.hashAlgorithm, _
                                                      RijndaelSimple.passwordIterations, _
                                                      RijndaelSimple.initVector, _
                                                      RijndaelSimple.keySize)

                    ' If this second Decrypt throws, uid is already decoded but upwd keeps the
                    ' stored text and the routine still returns quietly.
                    upwd = m_WebdataPassword
                    'decrypt the upwd
                    upwd = RijndaelSimple.Decrypt(upwd, RijndaelSimple.passPhrase, _
                                                       RijndaelSimple.saltValue, _
                                                       RijndaelSimple.hashAlgorithm, _
                                                       RijndaelSimple.passwordIterations, _
                                                       RijndaelSimple.initVector, _
                                                       RijndaelSimple.keySize)

                    Exit Sub
                End If
            Next
        Catch ex As Exception
            ' no site
        End Try

    End Sub

    ''' <summary>
    ''' Builds an always-true condition around a random number. Callers append it after "and" or
    ''' "where", so the selected rows don't change but the query text differs from call to call.
    ''' </summary>
    Public Shared Function random_and_for_query()
        Dim m_query_timed_string As String
        Dim m_temp As String

        Randomize()
        ' Rnd returns a value in [0, 1), so the number lies from 1 to 89999. For example, Rnd 0.5
        ' gives Int(45000.5) = 45000.
        m_temp = Int((89999 * Rnd()) + 1)

        ' With 45000 the result is " (45000 = 45000)", with a leading space and parentheses so it
        ' joins cleanly after "and ".
        m_query_timed_string = " (" & m_temp & " = " & m_temp & ")"
        Return m_query_timed_string

    End Function

    '**************************************************************************************************
    'initialize all objects
    '**************************************************************************************************
    Public Shared Sub initialize_objects()
        '***************************************************************************************************************
        ' - ALL PANELS:         MUST be named starting with "p_"
        '                       MUST have BackColor set to "generic_functions.panel_background_normal"
        '                       NEED TO BE TRANSPARENT CONTROLS
        ' - ALL BUTTONS:        MUST be named starting with "b_"
        '                       MUST have Cursor set to "Hand"
        '                       MUST have FlatStyle set to Flat
        '				        MUST have FlatAppearance set to 0 Border Size
        '                       MUST have BackColor set to "generic_functions.button_background_normal"
        '						NEED TO BE TRANSPARENT CONTROLS
        '***************************************************************************************************************

        For Each x As Control In frmMainPage.Controls
            ' Debug.Print writes each visited control's name to debug output, which helps with
            ' matching names to the prefix rules.
            Debug.Print(x.Name)
            ' Top-level controls get Cyan and second-level controls get CadetBlue whatever their
            ' names. Only the third and fourth levels follow the p_, b_ and i_ prefixes, and
            ' controls nested deeper are not visited.
            x.BackColor = Color.Cyan
            For Each y As Control In x.Controls
                Debug.Print(y.Name)
                y.BackColor = Color.CadetBlue
                For Each z As Control In y.Controls
                    Debug.Print(z.Name)
                    ' Third-level controls without the p_ prefix keep their own BackColor.
                    If z.Name.StartsWith("p_") Then
                        z.BackColor = panel_background_normal
                    End If
                    For Each u As Control In z.Controls
                        Debug.Print(u.Name)
                        If u.Name.StartsWith("b_") Then
                            u.BackColor = button_background_normal
                        End If
                        ' Input controls named i_ share the button colour.
                        If u.Name.StartsWith("i_") Then
                            u.BackColor = button_background_normal
                        End If
                    Next
                Next

            Next
        Next


    End Sub

    ''' <summary>
    ''' The return type is untyped but the result is True or False. valid_flag starts at 0, and any
    ''' rule that matches sets it to -1.
    ''' </summary>
    Public Shared Function validate_folder_selection(ByVal folder)
        Dim valid_flag As Integer
        Dim m_txt As String

        ' Any three-character path, such as "C:\", is treated as a drive root.
        If Len(folder) = 3 Then
            valid_flag = -1
        End If
        ' A special folder the system doesn't have (an empty path) names no folder.
        If Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) <> "" AndAlso InStr(LCase(folder), LCase(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles))) > 0 Then
            valid_flag = -1
        End If
        ' The application-data paths are matched anywhere in the folder text and without regard to
        ' case, so their subfolders are rejected too.
        If InStr(LCase(folder), LCase(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData))) > 0 Then
            valid_flag = -1
        End If
        If InStr(LCase(folder), LCase(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData))) > 0 Then
            valid_flag = -1
        End If
        If InStr(LCase(folder), LCase("\users")) > 0 Then
            valid_flag = -1
        End If

        ' The part of My.User.Name after the last backslash is used, or the whole name if there is
        ' no backslash. It is a substring test, so for user "DOMAIN\ann" a folder such as
        ' "D:\Planning" is rejected.
        If InStr(LCase(folder), LCase(My.User.Name.Substring(My.User.Name.LastIndexOf("\") + 1))) > 0 Then
            valid_flag = -1
        End If

        ' The message lists every category whichever rule matched. MsgBox blocks until the user
        ' closes it, and only then does False return.
        If valid_flag = -1 Then
            m_txt = "The folder you have selected is invalid.  The folder cannot be any of the following:" & vbCrLf & vbCrLf
            m_txt = m_txt & "- Root folder of any drive (ie. C:\)" & vbCrLf
            m_txt = m_txt & "- Program Files Folder ('" & Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & "')" & vbCrLf
            m_txt = m_txt & "- Application Startup Folder ('" & System.Windows.Forms.Application.StartupPath & "')" & vbCrLf
            m_txt = m_txt & "- Application Data Folder ('" & Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "')" & vbCrLf
            m_txt = m_txt & "- User Folders ('*\Users')" & vbCrLf
            m_txt = m_txt & "- Current Logged In User Folders ('*\" & My.User.Name.Substring(My.User.Name.LastIndexOf("\") + 1) & "')" & vbCrLf
            MsgBox(m_txt, MsgBoxStyle.OkOnly, "Invalid Folder Selection")
            Return False
        Else
            Return True
        End If
    End Function

    '**********************************************************************************************
    'Get License Info (the account, product, and license level information)
    '**********************************************************************************************
    Public Shared Sub get_license_info(ByRef license_type, ByRef license_expiration_date, ByRef license_sw)
        Dim number_of_licenses_purchased As Integer
        Dim number_of_licenses_used As Integer
        ' Stays 0 while no pass has settled the license, and is set to -1 once a pass grants or
        ' finds one.
        Dim license_info_try_cnt As Integer = 0
        Dim m_start As Integer = 1
        Dim account_id As String
        Dim m_sql As String
        Dim i As Integer

        ' There are at most two passes. The second repeats everything only when the first left the
        ' counter at 0, for example when the site query returned no rows or the license was
        ' refused.
        For m_start = 1 To 2
            If license_info_try_cnt = 0 Then
                ' The shared product_id and current_version are refreshed on each pass, before
                ' they are used in the filters.
                Call get_product_info(product_id, current_version)

                m_sql = "SELECT account_id,'[" & Now() & "]' as ROWDATE,'[ROWEND]' as ROWEND "
                m_sql &= "from obreren_site "
                m_sql &= "where site_id = '[SID]' "
                m_sql &= "and " & random_and_for_query()

                '************************
                'log the sql when in debug
                '************************
                If frmMainPage.log_sql_statements = True Then obreren_log(product_id & ", Get License Info", ">>>>>QUERY(1):  " & Replace(m_sql, "obreren_", "table_name_"))
                ' Each query is handed over through webdata_sql, run by showing the webdata
                ' dialog, and read back from webdata_rowcnt and webdata_fields after ShowDialog
                ' returns. The logged copy has the table prefix swapped for "table_name_".
                webdata_functions.webdata_sql = m_sql
                webdata.ShowDialog()
                If webdata_functions.webdata_rowcnt > 0 Then
                    ' The account id comes from row 1 of the site query, and every later filter
                    ' doubles any apostrophes in it.
                    account_id = webdata_functions.webdata_fields(1, webdata_functions.get_column_id("account_id"))

                    m_sql = "SELECT *,'[" & Now() & "]' as ROWDATE,'[ROWEND]' as ROWEND "
                    m_sql &= "from v_obreren_license "
                    m_sql &= "where account_id = '" & Replace(account_id, "'", "''") & "' "
                    m_sql &= "and site_id  = '[SID]' "
                    m_sql &= "and " & random_and_for_query()

                    '************************
                    'log the sql when in debug
                    '************************
                    If frmMainPage.log_sql_statements = True Then obreren_log(product_id & ", Get License Info", ">>>>>QUERY(1):  " & Replace(m_sql, "obreren_", "table_name_"))
                    webdata_functions.webdata_sql = m_sql
                    webdata.ShowDialog()
                    If webdata_functions.webdata_rowcnt > 0 Then
                        ' product_id picks which purchase-count column to read. An id not listed
                        ' here leaves the count at its initial 0, which ends in NOTLICENSED.
                        Select Case product_id
                            Case "FSB"
                                number_of_licenses_purchased = webdata_functions.webdata_fields(1, webdata_functions.get_column_id("max_fsb_count"))
                            Case "FSCA"
                                number_of_licenses_purchased = webdata_functions.webdata_fields(1, webdata_functions.get_column_id("max_fsca_count"))
                            Case "FSC"
                                number_of_licenses_purchased = webdata_functions.webdata_fields(1, webdata_functions.get_column_id("max_fsc_count"))
                            Case "SPCA"
                                number_of_licenses_purchased = webdata_functions.webdata_fields(1, webdata_functions.get_column_id("max_spca_count"))
                            Case "SPC"
                                number_of_licenses_purchased = webdata_functions.webdata_fields(1, webdata_functions.get_column_id("max_spc_count"))
                            Case "DSHUTTLE"
                                number_of_licenses_purchased = webdata_functions.webdata_fields(1, webdata_functions.get_column_id("max_ds_count"))
                        End Select
                    Else
                        ' When the account has no license row for this site, zero licenses are
                        ' purchased.
                        number_of_licenses_purchased = "0"
                    End If

                    m_sql = "SELECT count(*) as cnt,'[" & Now() & "]' as ROWDATE,'[ROWEND]' as ROWEND "
                    m_sql &= "from v_obreren_license_type "
                    m_sql &= "where account_id = '" & Replace(account_id, "'", "''") & "' "
                    m_sql &= "and product_id  = '" & Replace(product_id, "'", "''") & "' "
                    m_sql &= "and " & random_and_for_query()

                    '************************
                    'log the sql when in debug
                    '************************
                    If frmMainPage.log_sql_statements = True Then obreren_log(product_id & ", Get License Info", ">>>>>QUERY(1):  " & Replace(m_sql, "obreren_", "table_name_"))
                    webdata_functions.webdata_sql = m_sql
                    webdata.ShowDialog()
                    If webdata_functions.webdata_rowcnt > 0 Then
                        ' "used" counts every license_type row for the account and product, across
                        ' all users and machines.
                        number_of_licenses_used = webdata_functions.webdata_fields(1, webdata_functions.get_column_id("cnt"))
                    Else
                        number_of_licenses_used = "0"
                    End If

                    m_sql = "SELECT *,'[" & Now() & "]' as ROWDATE,'[ROWEND]' as ROWEND "
                    m_sql &= "from v_obreren_license_type "
                    m_sql &= "where account_id = '" & Replace(account_id, "'", "''") & "' "
                    ' This filter looks for a row for this machine name and this Windows user,
                    ' which is stored as license_id.
                    m_sql &= "and computer_id  = '" & Environment.MachineName.ToString & "' "
                    m_sql &= "and product_id  = '" & Replace(product_id, "'", "''") & "' "
                    m_sql &= "and license_id = '" & Replace(Environment.UserName, "'", "''") & "' "
                    m_sql &= "and " & random_and_for_query()

                    '************************
                    'log the sql when in debug
                    '************************
                    If frmMainPage.log_sql_statements = True Then obreren_log(product_id & ", Get License Info", ">>>>>QUERY(1):  " & Replace(m_sql, "obreren_", "table_name_"))
                    webdata_functions.webdata_sql = m_sql
                    webdata.ShowDialog()

                    ' When no row exists for this user and machine, a trial starts if seats
                    ' remain. For example, with 5 purchased and 3 used a trial starts; with 5 used
                    ' the result is TOMANY; with 0 purchased it is NOTLICENSED.
                    If webdata_functions.webdata_rowcnt = 0 Then
                        If Int(number_of_licenses_used) < Int(number_of_licenses_purchased) Then
                            license_info_try_cnt = -1
                            license_sw = "OK"
                            license_type = "TRIAL"
                            'if the sqlserver site (38) then give it an long trial
                            If account_id = "844899929" Or account_id = "549226043" Then
                                license_expiration_date = DateAdd(DateInterval.Year, 50, Now())
                            Else
                                ' Other accounts get a 30-day trial counted from now.
                                license_expiration_date = DateAdd(DateInterval.Day, 30, Now())
                            End If

                            ' The insert takes the form of a SELECT guarded by the always-true
                            ' condition, so one row is added. On the next run that row is found
                            ' and the existing-license branch is taken.
                            m_sql = "insert into obreren_license (account_id,  product_id, license_id, computer_id, product_version) "
                            m_sql &= "select "
                            m_sql &= "'" & Replace(account_id, "'", "''") & "',"
                            m_sql &= "'" & Replace(product_id, "'", "''") & "',"
                            m_sql &= "'" & Replace(Environment.UserName, "'", "''") & "',"
                            m_sql &= "'" & Environment.MachineName.ToString & "',"
                            m_sql &= "'" & Replace(current_version, "'", "''") & "' "
                            m_sql &= "where " & random_and_for_query()

                            '************************
                            'log the sql when in debug
                            '************************
                            If frmMainPage.log_sql_statements = True Then obreren_log(product_id & ", Get License Info", ">>>>>QUERY(1):  " & Replace(m_sql, "obreren_", "table_name_"))
                            webdata_functions.webdata_sql = m_sql
                            webdata.ShowDialog()
                        Else
                            ' These outcomes leave the counter at 0, so the second pass runs every
                            ' query again and reaches the same verdict unless the data changed.
                            If number_of_licenses_purchased = 0 Then
                                license_sw = "NOTLICENSED"
                            Else
                                license_sw = "TOMANY"
                            End If
                        End If
                    Else
                        ' For an existing row, the type and expiration date are read from row 1
                        ' and logged.
                        license_info_try_cnt = -1
                        license_sw = "OK"
                        license_type = webdata_functions.webdata_fields(1, webdata_functions.get_column_id("license_type"))
                        Call obreren_log(product_id & ", Get License Info", "License Expiration Type = " & license_type)
                        license_expiration_date = webdata_functions.webdata_fields(1, webdata_functions.get_column_id("expiration_date"))
                        Call obreren_log(product_id & ", Get License Info", "License Expiration Date = " & license_expiration_date)
                        If license_type = "TRIAL" Then
                            ' DateDiff counts calendar-day boundaries from now to the expiration.
                            ' The singular "day" is used only when i is 1, so 0 or a negative
                            ' count reads "days".
                            i = DateDiff(DateInterval.Day, Now(), CDate(license_expiration_date))
                            If i <> 1 Then
                                frmMainPage.Text = My.Application.Info.Title & " - " & license_type & " (" & i & " days remaining)"
                            Else
                                frmMainPage.Text = My.Application.Info.Title & " - " & license_type & " (" & i & " day remaining)"
                            End If
                        End If
                    End If
                End If
            End If

            ' The one-second pause follows every pass that didn't settle, including the second, so
            ' a refusal costs about two seconds.
            If license_info_try_cnt = 0 Then System.Threading.Thread.Sleep(1000)
        Next

    End Sub

    '**********************************************************************************************
    'Get Product Info (current product code and version)
    '**********************************************************************************************
    Public Shared Sub get_product_info(ByRef product_id, ByRef current_version)
        Dim m_sql As String

        m_sql = "SELECT *,'[" & Now() & "]' as ROWDATE,'[ROWEND]' as ROWEND "
        m_sql &= "from obreren_product "
        m_sql &= "where product_name = '" & My.Application.Info.ProductName & "' "
        ' Rows are ordered by major and then minor version, ascending, and row 1 of that result is
        ' read below.
        m_sql &= "order by version_major, version_minor"

        webdata_functions.webdata_sql = m_sql
        webdata.ShowDialog()
        If webdata_functions.webdata_rowcnt > 0 Then
            product_id = webdata_functions.webdata_fields(1, webdata_functions.get_column_id("product_id"))
            ' The version is built as "major.minor", e.g. 3 and 12 give "3.12".
            current_version = webdata_functions.webdata_fields(1, webdata_functions.get_column_id("version_major")) & "." & webdata_functions.webdata_fields(1, webdata_functions.get_column_id("version_minor"))
        Else
            ' When no product row matches, both values are cleared, so later filters compare
            ' against empty strings.
            product_id = ""
            current_version = ""
        End If

    End Sub

    '**********************************************************************************************
    'function to trim the obreren_log.
    '**********************************************************************************************
    Public Shared Sub trim_log_file()
        Dim m_line As String
        Dim m_dtstamp As String
        Dim m_keep_days As Integer
        Dim m_logfile As String
        Dim m_newfile As String
        Dim oStreamWriter As StreamWriter

        ' The log sits in the application base directory under the same name that obreren_log
        ' appends to.
        m_logfile = System.AppDomain.CurrentDomain.BaseDirectory & "\OBREREN_Log.csv"
        m_newfile = System.AppDomain.CurrentDomain.BaseDirectory & "\OBREREN_Log.new"
        ' A line is kept when its stamp is no more than two calendar days before today.
        m_keep_days = 2

        Try
            ' If no log exists, nothing is written or renamed.
            If Dir(m_logfile) <> "" Then

                'open input file
                Using oStreamReader As New StreamReader(m_logfile)
                    ' The surviving lines go to a side file, which replaces the original only
                    ' after reading finishes.
                    oStreamWriter = System.IO.File.CreateText(m_newfile)
                    Do
                        m_line = oStreamReader.ReadLine
                        If m_line IsNot Nothing Then
                            Try
                                ' The stamp is the text up to and including the first space,
                                ' because InStr is 1-based. A line with no space gives "", CDate
                                ' throws, and the inner Catch drops the line, as it does for any
                                ' stamp that won't parse.
                                m_dtstamp = m_line.Substring(0, InStr(m_line, " "))
                                ' A line stamped two days before today gives -2 and is kept. One
                                ' stamped three days before gives -3 and is dropped, and a future
                                ' stamp gives a positive value and is kept.
                                If DateDiff(DateInterval.Day, System.DateTime.Now, CDate(m_dtstamp)) >= (m_keep_days * -1) Then
                                    oStreamWriter.WriteLine(m_line)
                                End If
                            Catch ex As Exception

                            End Try
                        End If
                    Loop Until m_line Is Nothing
                End Using
                oStreamWriter.Close()
                ' The original is deleted before the rename. If the move then fails, the outer
                ' Catch swallows the error and only the .new file remains.
                FileSystem.Kill(m_logfile)
                System.IO.File.Move(m_newfile, m_logfile)
                ' The routine waits half a second after the swap before returning.
                System.Threading.Thread.Sleep(500)
            End If

        Catch ex As Exception

        End Try

    End Sub

    '**************************************************************************************************
    'obreren_log routine
    '**************************************************************************************************
    Public Shared Sub obreren_log(ByVal routine, ByVal msg)
        Dim m_txt As String
        Dim m_logfile As String
        Dim oStreamWriter As StreamWriter

        Try

            ' Only the text before the first CRLF is logged. For example, "a" & vbCrLf & "b" gives
            ' InStr 2 and keeps "a".
            If InStr(msg, vbCrLf) > 0 Then
                m_txt = msg
                msg = m_txt.Substring(0, InStr(m_txt, vbCrLf) - 1)
            End If

            m_logfile = System.AppDomain.CurrentDomain.BaseDirectory & "\OBREREN_Log.csv"
            ' An existing log is appended to and a missing one is created. Any I/O error is
            ' swallowed, so logging never stops the caller.
            If Dir(m_logfile) <> "" Then
                oStreamWriter = System.IO.File.AppendText(m_logfile)
            Else
                oStreamWriter = System.IO.File.CreateText(m_logfile)
            End If
            ' Each line starts with Now() and then ", ". trim_log_file reads the text before the
            ' first space of that stamp as the date.
            oStreamWriter.WriteLine(Now() & ", " & routine & ", " & msg)
            oStreamWriter.Close()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Opens a document or an address in the user's default program. Mono's shell execute can't
    ''' open one itself, so on Unix xdg-open is handed it.
    ''' </summary>
    Public Shared Sub open_in_default_program(ByVal target As String)
        ' The target is wrapped in double quotes so that a path or address containing spaces
        ' reaches xdg-open as one argument.
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            System.Diagnostics.Process.Start("xdg-open", Chr(34) & target & Chr(34))
        Else
            ' On other platforms the target goes straight to Process.Start, which opens it by file
            ' association or URL handler.
            System.Diagnostics.Process.Start(target)
        End If
    End Sub
End Class
