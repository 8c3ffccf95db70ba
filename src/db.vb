Imports System.Data.OleDb

Module db
    ''' <summary>
    ''' Doubles every single quote so the text can sit inside a '...' SQL literal without ending it
    ''' early. For example, O'Neil becomes O''Neil, which the database reads back as O'Neil. Nothing
    ''' else is changed, and an empty string stays empty. Callers use it for values placed in SQL
    ''' sent to the database, but not for values placed in DataView.RowFilter strings.
    ''' </summary>
    Private Function sql_maskieren(ByVal xtext As String) As String
        Return Replace(xtext, "'", "''")
    End Function
    ''' <summary>
    ''' Empties the dt_tmp_ staging tables one by one. tabellen_einlesen calls this first and then
    ''' reassigns each staging variable to a freshly queried table. The Clear calls therefore act on
    ''' the table objects left over from the previous load.
    ''' </summary>
    Sub tabellen_tmp_leeren()
        dt_tmp_computer.Clear()
        dt_tmp_computer_admins.Clear()
        dt_tmp_computer_autostart.Clear()
        dt_tmp_computer_drives.Clear()
        dt_tmp_computer_drucker.Clear()
        dt_tmp_computer_laufwerke.Clear()
        dt_tmp_computer_netz.Clear()
        dt_tmp_computer_patches.Clear()
        dt_tmp_computer_services.Clear()
        dt_tmp_computer_pnp.Clear()
        dt_tmp_computer_outlook.Clear()
        dt_tmp_computer_shares.Clear()
        dt_tmp_computer_sw.Clear()
        dt_tmp_computer_user.Clear()
        dt_tmp_computer_username.Clear()
        dt_tmp_computer_disks.Clear()
        dt_tmp_computer_partitions.Clear()
        dt_tmp_computer_RD_Users.Clear()
    End Sub
    ''' <summary>
    ''' Builds a WHERE clause from the search fields on the main form and, if the filter form is
    ''' open, from its fields too. The clause is always returned. When xset_recordsource is True, it
    ''' also runs the query, refills the computer list and count, and shows the computer when
    ''' exactly one matches. xsilent suppresses the "no match" and error message boxes.
    ''' </summary>
    Public Function db_sql_computer_recordsource(ByVal xset_recordsource As Boolean, ByVal xsilent As Boolean) As String
        Dim mysql As String
        ' Errors do not stop the function. Execution continues, and Err.Number is checked near the
        ' end to decide whether to show an error or to display a single hit.
        On Error Resume Next
        Err.Number = 0
        Dim vanz As Integer = 0
        ' The filter starts as a single space. Each condition appends its text followed by " AND
        ' ". Comparing with " " later shows whether any condition was added. For a computer name
        ' pc1 it becomes " Computer like '%pc1%' AND ", and cutting the last four characters
        ' removes the trailing "AND ".
        Dim vsql_filter As String = " "
        If Len(myform.sql_computername.Text) > 0 Then
            ' Each text field matches as a substring, because of the leading and trailing %
            ' wildcards, and each active field narrows the result further through AND.
            vsql_filter = vsql_filter & " Computer like '%" & sql_maskieren(myform.sql_computername.Text) & "%' AND "
        End If
        If Len(myform.sql_username.Text) > 0 Then
            ' Matches computers through a subquery on computer_username. A computer qualifies if
            ' any stored username contains the text.
            vsql_filter = vsql_filter & " Computer in (Select computer from computer_username where username like '%" & sql_maskieren(myform.sql_username.Text) & "%') AND "
        End If
        If Len(myform.sql_ipadress.Text) > 0 Then
            ' Works the same way as the username filter, against the ip column of computer_netz.
            ' Entering "10.1" therefore matches every computer with any address containing that
            ' text.
            vsql_filter = vsql_filter & " Computer in (Select computer from computer_netz where ip like '%" & sql_maskieren(myform.sql_ipadress.Text) & "%') AND "
        End If
        If Len(myform.sql_text.Text) > 0 Then
            ' The free text is searched in five columns joined by OR. The group is wrapped in
            ' parentheses so that the OR stays inside it and does not break the AND chain of the
            ' other conditions.
            vsql_filter = vsql_filter & " ([Description] like '%" & sql_maskieren(myform.sql_text.Text) & "%' or [AD_Description] like '%" & sql_maskieren(myform.sql_text.Text) & "%' or [AD_OU] like '%" & sql_maskieren(myform.sql_text.Text) & "%' or [Bemerkung] like '%" & sql_maskieren(myform.sql_text.Text) & "%' or [Seriennummer] like '%" & sql_maskieren(myform.sql_text.Text) & "%') AND "
        End If
        If myform.sql_erreicht.Checked Then
            ' "Reached since": a computer matches if either the inventory timestamp or the ping
            ' timestamp is on or after the chosen date. h_sql_datum is called with True here, but
            ' with False when values are inserted.
            vsql_filter = vsql_filter & " ( zuletzt_erreicht >= " & h_sql_datum(myform.sql_erreicht_datum.Value, v_db_typ, True) & "  or zuletzt_erreicht_ping >= " & h_sql_datum(myform.sql_erreicht_datum.Value, v_db_typ, True) & ") AND "
        End If
        If myform.sql_erreicht_nein.Checked Then
            ' "Not reached": both timestamps must be empty or on or before the chosen date. A
            ' computer with only a recent ping therefore does not match.
            vsql_filter = vsql_filter & " ((zuletzt_erreicht Is NUll or zuletzt_erreicht <= " & h_sql_datum(myform.sql_erreicht_datum.Value, v_db_typ, True) & ")  and (zuletzt_erreicht_ping Is NUll or zuletzt_erreicht_ping <= " & h_sql_datum(myform.sql_erreicht_datum.Value, v_db_typ, True) & ")) AND "
        End If

        ' The filter form's criteria only apply while that form is loaded. Otherwise only the main
        ' form's AD_AccountEnabled checkbox adds an account condition, in the Else branch.
        If h_isloaded("Filter") Then
            ' vtest collects the software criteria separately. They form their own WHERE clause
            ' inside a computer_sw subquery, so that the description and version must match on the
            ' same software row.
            Dim vtest As String = ""

            If Len(Trim(myFormf.sw_installiert_beschreibung.Text)) > 0 Then
                vtest = vtest & " [Beschreibung] like '%" & sql_maskieren(myFormf.sw_installiert_beschreibung.Text) & "%' AND "
            End If
            If Len(Trim(myFormf.sw_installiert_version.Text)) > 0 Then
                vtest = vtest & " [Version] like '%" & sql_maskieren(myFormf.sw_installiert_version.Text) & "%' AND "
            End If
            If vtest <> "" Then
                ' Drops the trailing "AND " and prefixes WHERE. With only a description filled in,
                ' this gives " WHERE  [Beschreibung] like '%x%' ".
                vtest = " WHERE " & Left(vtest, Len(vtest) - 4)
                ' Keeps computers that have at least one software row matching all of the entered
                ' installed-software criteria.
                vsql_filter = vsql_filter & " computer in (Select computer from computer_sw " & vtest & ") AND "

            End If
            ' vtest is reset before it is reused, so the installed criteria do not leak into the
            ' not-installed subquery.
            vtest = ""
            If Len(Trim(myFormf.sw_nicht_installiert_beschreibung.Text)) > 0 Then
                vtest = vtest & " [Beschreibung] like '%" & sql_maskieren(myFormf.sw_nicht_installiert_beschreibung.Text) & "%' AND "
            End If
            If Len(Trim(myFormf.sw_nicht_installiert_version.Text)) > 0 Then
                vtest = vtest & " [Version] like '%" & sql_maskieren(myFormf.sw_nicht_installiert_version.Text) & "%' AND "
            End If
            If vtest <> "" Then
                vtest = " WHERE " & Left(vtest, Len(vtest) - 4)
                ' "Not installed" excludes every computer that has any software row matching the
                ' criteria. Computers with no software rows at all therefore pass.
                vsql_filter = vsql_filter & " computer Not in (Select computer from computer_sw " & vtest & ") AND "
            End If
            ' The server and workstation options are decided only by whether the operating system
            ' name contains "server".
            If myFormf.server.Checked Then
                vsql_filter = vsql_filter & " [Betriebsystem] like '%server%' AND "
            End If
            If myFormf.workstation.Checked Then
                vsql_filter = vsql_filter & " [Betriebsystem] not like '%server%' AND "
            End If
            ' The architecture is compared exactly against the strings '32-Bit' and '64-Bit', so
            ' other spellings in the column do not match.
            If myFormf.OSArchitecture_32bit_rb.Checked Then
                vsql_filter = vsql_filter & " [OSArchitecture] = '32-Bit' AND "
            End If
            If myFormf.OSArchitecture_64bit_rb.Checked Then
                vsql_filter = vsql_filter & " [OSArchitecture] = '64-Bit' AND "
            End If
            If Len(Trim(myFormf.betriebsystem.Text)) > 0 Then
                vsql_filter = vsql_filter & " [Betriebsystem] like '%" & sql_maskieren(myFormf.betriebsystem.Text) & "%' AND "
            End If
            If Len(Trim(myFormf.Modell.Text)) > 0 Then
                vsql_filter = vsql_filter & " [Modell] like '%" & sql_maskieren(myFormf.Modell.Text) & "%' AND "
            End If
            ' Framework_1 only requires that some framework value is stored. The other options
            ' look for a version fragment such as 4.5. inside the stored text.
            If myFormf.Framework_1.Checked Then
                vsql_filter = vsql_filter & " [DotNetFramework] Is not Null AND "
            End If
            If myFormf.Framework_2.Checked Then
                vsql_filter = vsql_filter & " [DotNetFramework] like '%2.0.%' AND "
            End If
            If myFormf.Framework_35.Checked Then
                vsql_filter = vsql_filter & " [DotNetFramework] like '%3.5.%' AND "
            End If
            If myFormf.Framework_45.Checked Then
                vsql_filter = vsql_filter & " [DotNetFramework] like '%4.5.%' AND "
            End If
            If myFormf.Framework_46.Checked Then
                vsql_filter = vsql_filter & " [DotNetFramework] like '%4.6.%' AND "
            End If
            ' Matches the organisational unit text anywhere in AD_OU, with the same substring rule
            ' as the other text fields.
            If Len(Trim(myFormf.AD_OU.Text)) > 0 Then
                vsql_filter = vsql_filter & " [AD_OU] like '%" & sql_maskieren(myFormf.AD_OU.Text) & "%' AND "
            End If
            ' Option 1 treats an empty AD_AccountDisabled column the same as an enabled account.
            If myFormf.AD_AccountDisabled_1.Checked Then
                vsql_filter = vsql_filter & " (AD_AccountDisabled Is null or AD_AccountDisabled = false) AND "
            End If
            ' Option 2 selects only disabled accounts. It also unticks the main form's
            ' AD_AccountEnabled box, so that no "= false" condition is added that would contradict
            ' "= true".
            If myFormf.AD_AccountDisabled_2.Checked Then
                vsql_filter = vsql_filter & " (AD_AccountDisabled = true) AND "
                myform.AD_AccountEnabled.Checked = False
            End If
            If myFormf.AD_AccountDisabled_2.Checked Then
                If myform.AD_AccountEnabled.Checked Then
                    vsql_filter = vsql_filter & " (AD_AccountDisabled = false) AND "
                End If
            End If
            ' With option 3 the main form's AD_AccountEnabled checkbox decides. When it is ticked,
            ' only accounts explicitly marked not disabled remain.
            If myFormf.AD_AccountDisabled_3.Checked Then
                If myform.AD_AccountEnabled.Checked Then
                    vsql_filter = vsql_filter & " (AD_AccountDisabled = false) AND "
                End If
            End If
        Else
            ' Without the filter form, the main form's checkbox alone limits the result to
            ' accounts stored as not disabled. Rows where the column is empty are excluded.
            If myform.AD_AccountEnabled.Checked Then
                vsql_filter = vsql_filter & " (AD_AccountDisabled = false) AND "
            End If
        End If

        ' When at least one condition was added, the trailing "AND " is removed and WHERE is
        ' prefixed. With no conditions the clause stays a single space and the query returns every
        ' computer.
        If vsql_filter <> " " Then
            vsql_filter = " WHERE " & Left(vsql_filter, Len(vsql_filter) - 4)
        End If
        ' The list query reads only the name and the operating system, sorted by name. These two
        ' columns feed the list view and its subitem.
        Dim mysql_all As String = " Select computer, betriebsystem from computer " & vsql_filter & " Order by computer"
        ' The returned value is only the WHERE clause, or a single space, not the full SELECT, so
        ' callers can combine it with their own queries.
        mysql = vsql_filter
        ' With xset_recordsource False, the function returns before touching the database or the
        ' form.
        If xset_recordsource = False Then Return mysql
        h_db_open()
        Dim mycmd As New OleDbCommand()
        mycmd.Connection = v_db
        mycmd.CommandText = mysql_all
        Dim mydr As OleDbDataReader = mycmd.ExecuteReader()
        ' When nothing matches and messages are allowed, the user is told and the function returns
        ' early, leaving the list as it was. In silent mode it falls through instead, so the list
        ' is emptied and the count becomes 0.
        If Not mydr.HasRows Then
            If Not xsilent Then
                MsgBox("Kein Eintrag entspricht den Kriterien.", MsgBoxStyle.Critical, "Filter")
                h_db_close()
                Application.DoEvents()
                Return mysql
            End If
        End If
        ' The list, its text and the count are reset before refilling, so that no rows from the
        ' previous filter remain.
        myform.computer.Items.Clear()
        myform.computer.Text = ""
        myform.computer_anzahl.Text = ""
        vanz = 0
        Dim vpc As String
        ' For each row, the first column becomes the list item, and the first row's name is also
        ' placed in the control's text. The second column becomes a subitem, with a single space
        ' when it is null, so every item has the same number of subitems.
        Do While mydr.Read
            vpc = mydr.GetValue(0)
            If vanz = 0 Then
                myform.computer.Text = vpc
            End If
            Dim vitem As ListViewItem = myform.computer.Items.Add(vpc)

            vpc = " "
            If Not IsDBNull(mydr.GetValue(1)) Then
                vpc = mydr.GetValue(1)
            End If
            vitem.SubItems.Add(vpc)
            vitem = Nothing


            vanz += 1
        Loop
        h_db_close()
        ' vanz is an Integer placed directly into Text, so it shows the number of computers
        ' listed.
        myform.computer_anzahl.Text = vanz

        ' With exactly one match that item is preselected. The same selection is set again below,
        ' before the computer is displayed.
        If vanz = 1 Then
            myform.computer.Items(0).Selected = True
        End If
        myform.computer.Focus()
        Application.DoEvents()
        ' Errors are collected by On Error Resume Next and reported only here, and only when not
        ' silent. An error whose description is "Typenkonflikt" is never shown.
        If Err.Number > 0 Then
            If Err.Description <> "Typenkonflikt" Then
                If Not xsilent Then MsgBox(Err.Description, MsgBoxStyle.Critical, "Filter")
            End If
        Else
            ' Only when no error occurred and exactly one computer matched is that computer
            ' displayed right away. A single space from get_computer is treated as "no computer"
            ' and ends the function.
            If vanz = 1 Then
                myform.computer.Items(0).Selected = True
                If myform.computer.SelectedItems.Count > 0 Then
                    Dim vcomputer As String = get_computer()
                    If vcomputer = " " Then Return mysql
                    db_computer_anzeigen(vcomputer)
                End If
            End If
        End If
        Return mysql
    End Function
    ''' <summary>
    ''' Displays one computer on the main form. It checks the cached dt_computer row and reloads the
    ''' computer's rows from the database if the row is missing or the database holds a newer
    ''' zuletzt_erreicht. It then fills the info labels, binds every detail grid to a view filtered
    ''' to the computer, and finally pings it and shows the boot time read through WMI.
    ''' </summary>
    Public Sub db_computer_anzeigen(ByVal xpc As String)
        Try
            ' The wait cursor is reset after the Try block, so it also returns to normal when an
            ' exception is shown.
            myform.Cursor = Cursors.WaitCursor
            Application.DoEvents()
            With dv_computer
                .Table = dt_computer
                ' dv_computer is shared with the rest of this method: every later access reads
                ' dv_computer(0), the first row of this filter.
                .RowFilter = "Computer = '" & xpc & "'"
            End With
            ' If no cached timestamp exists, vzuletzt_erreicht keeps its default Date value, the
            ' earliest possible date. Any stored database date then compares greater and forces a
            ' reload.
            Dim vzuletzt_erreicht As Date
            If dv_computer.Count > 0 AndAlso Not IsDBNull(dv_computer(0)("zuletzt_erreicht")) Then
                vzuletzt_erreicht = dv_computer(0)("zuletzt_erreicht")
            End If
            ' OrElse skips the database query when the computer is not cached.
            ' tabellen_einlesen(xpc) replaces this computer's rows in all dt_computer_ tables, so
            ' dv_computer then sees the fresh row.
            If dv_computer.Count = 0 OrElse h_get_db_wert_date("select zuletzt_erreicht from computer where computer = '" & sql_maskieren(xpc) & "'") > vzuletzt_erreicht Then
                tabellen_einlesen(xpc)
                status_ausblenden(True)
            End If

            ' Prefills the "connect as" fields from the cached row. An empty user selects the
            ' first radio button and clears both boxes; otherwise the stored password is
            ' decrypted. Both can be overwritten further down by get_user and get_pwd.
            If IsDBNull(dv_computer(0)("verbinden_als_user")) Then
                myform.RadioButton1.Checked = True
                myform.pwd.Text = ""
                myform.user.Text = ""
            Else
                myform.RadioButton2.Checked = True
                If Not IsDBNull(dv_computer(0)("verbinden_als_pwd")) Then
                    myform.pwd.Text = kennwort_entschlüsseln(dv_computer(0)("verbinden_als_pwd"))
                End If
                myform.user.Text = dv_computer(0)("verbinden_als_user")
            End If
            ' An account marked disabled in AD turns the info labels, the Office labels and both
            ' timestamps grey. An empty column counts as not disabled and keeps them black.
            Dim vcolor As Color = Color.Black
            Dim vdisabled As Boolean = False
            If IsDBNull(dv_computer(0)("AD_AccountDisabled")) Then
                myform.AD_Accountdisabled.Checked = False
            Else
                vdisabled = dv_computer(0)("AD_AccountDisabled")
            End If
            If vdisabled Then
                vcolor = Color.Gray
            End If

            Dim vcontrol As Control
            ' The info labels are found by name, info_1 to info_N, where N is v_anz_info_controls.
            ' A missing label makes vcontrol Nothing, and setting ForeColor then jumps to the
            ' Catch block.
            For i = 0 To v_anz_info_controls - 1
                vcontrol = GetControlFromName("info_" & i + 1)
                vcontrol.ForeColor = vcolor
            Next
            Dim vcontrol2 As Control
            vcontrol2 = GetControlFromName("Office_1")
            vcontrol2.ForeColor = vcolor
            vcontrol2 = GetControlFromName("Office_2")
            vcontrol2.ForeColor = vcolor
            vcontrol2 = GetControlFromName("Office_3")
            vcontrol2.ForeColor = vcolor
            vcontrol2 = GetControlFromName("Office_4")
            vcontrol2.ForeColor = vcolor
            vcontrol2 = GetControlFromName("zuletzt_erreicht_ping")
            vcontrol2.ForeColor = vcolor
            vcontrol2 = GetControlFromName("zuletzt_erreicht")
            vcontrol2.ForeColor = vcolor

            For i = 0 To v_anz_info_controls - 1
                vcontrol = GetControlFromName("info_" & i + 1)
                ' The column shown in info_n is read from h_info_feld(n, 2). The special cases
                ' below then adjust single labels by their zero-based loop index.
                If Not IsDBNull(dv_computer(0)(h_info_feld(i + 1, 2))) Then
                    vcontrol.Text = dv_computer(0)(h_info_feld(i + 1, 2))
                Else
                    vcontrol.Text = ""
                End If
                ' For the first label, the architecture is appended and a leading "Microsoft " is
                ' removed. Mid starts at position 10, the space, and Trim drops it: "Microsoft
                ' Windows 10 Pro 64-Bit" becomes "Windows 10 Pro 64-Bit".
                If i = 0 Then
                    If Not IsDBNull(dv_computer(0)("OSArchitecture")) Then
                        vcontrol.Text = vcontrol.Text & " " & dv_computer(0)("OSArchitecture")
                    End If
                    If Left(vcontrol.Text, Len("Microsoft ")) = "Microsoft " Then
                        vcontrol.Text = Trim(Mid(vcontrol.Text, Len("Microsoft ")))
                    End If

                End If
                ' The third label falls back to the Systemboard column when its own column is
                ' empty or a single space, the placeholder stored for null strings.
                If i = 2 Then
                    If vcontrol.Text = " " Or vcontrol.Text = "" Then
                        If Not IsDBNull(dv_computer(0)("Systemboard")) Then
                            vcontrol.Text = dv_computer(0)("Systemboard")
                        End If
                    End If
                End If

                ' Label 15 shows Description and AD_Description joined by a space. It keeps the
                ' column value only when both are empty, for example "Reception" plus "Front desk"
                ' becomes "Reception Front desk".
                If i = 14 Then
                    Dim vbemerkung As String = ""
                    If Not IsDBNull(dv_computer(0)("Description")) Then
                        vbemerkung = Trim(dv_computer(0)("Description"))
                    End If
                    If Not IsDBNull(dv_computer(0)("AD_Description")) Then
                        vbemerkung = vbemerkung & " " & Trim(dv_computer(0)("AD_Description"))
                    End If
                    vbemerkung = Trim(vbemerkung)
                    If vbemerkung <> "" Then
                        vcontrol.Text = vbemerkung
                    End If
                End If


                ' Label 20 gets its column value again followed by the display resolution, so an
                ' empty value gives a text that starts with a space.
                If i = 19 Then
                    If Not IsDBNull(dv_computer(0)(h_info_feld(i + 1, 2))) Then
                        vcontrol.Text = dv_computer(0)(h_info_feld(i + 1, 2))
                    Else
                        vcontrol.Text = ""
                    End If
                    If Not IsDBNull(dv_computer(0)("Display_Resolution")) Then
                        vcontrol.Text = vcontrol.Text & " " & dv_computer(0)("Display_Resolution")
                    End If
                End If

            Next
            ' Any conversion error while setting the checkbox is ignored, and the box then keeps
            ' its previous state.
            Try
                If IsDBNull(dv_computer(0)("AD_AccountDisabled")) Then
                    myform.AD_Accountdisabled.Checked = False
                Else
                    myform.AD_Accountdisabled.Checked = dv_computer(0)("AD_AccountDisabled")
                End If

            Catch
            End Try
            ' Runs after the loop so that the antivirus pattern is appended to the text the loop
            ' already wrote into info_19, instead of being overwritten by it.
            If Not IsDBNull(dv_computer(0)("antivirus_pattern")) Then
                vcontrol = GetControlFromName("info_19")
                Dim vantivirus As String = dv_computer(0)("antivirus_pattern")
                If Len(Trim(vantivirus)) > 0 Then
                    vcontrol.Text = vcontrol.Text & " (Pattern: " & vantivirus & ")"
                End If
            End If

            ' info_22 is replaced entirely by the SQL Server value when that value is not blank.
            ' Otherwise the text from the loop stays.
            If Not IsDBNull(dv_computer(0)("sqlserver")) Then
                vcontrol = GetControlFromName("info_22")
                Dim vsqlserver As String = dv_computer(0)("sqlserver")
                If Len(Trim(vsqlserver)) > 0 Then
                    vcontrol.Text = vsqlserver
                End If
            End If
            ' Both timestamps are converted to text implicitly, using the current culture's date
            ' format.
            vcontrol = GetControlFromName("zuletzt_erreicht_ping")
            If Not IsDBNull(dv_computer(0)("zuletzt_erreicht_ping")) Then
                vcontrol.Text = dv_computer(0)("zuletzt_erreicht_ping")
            Else
                vcontrol.Text = ""
            End If
            vcontrol = GetControlFromName("zuletzt_erreicht")
            If Not IsDBNull(dv_computer(0)("zuletzt_erreicht")) Then
                vcontrol.Text = dv_computer(0)("zuletzt_erreicht")
            Else
                vcontrol.Text = ""
            End If


            ' The remark and the four Office labels follow the same pattern: column value, or an
            ' empty string for null.
            Dim vfeld As String = "Bemerkung"

            vcontrol = GetControlFromName("Bemerkung")
            If Not IsDBNull(dv_computer(0)(vfeld)) Then
                vcontrol.Text = dv_computer(0)(vfeld)
            Else
                vcontrol.Text = ""
            End If
            vfeld = "Office_Word"
            vcontrol = GetControlFromName("Office_1")
            If Not IsDBNull(dv_computer(0)(vfeld)) Then
                vcontrol.Text = dv_computer(0)(vfeld)
            Else
                vcontrol.Text = ""
            End If

            vfeld = "Office_Excel"
            vcontrol = GetControlFromName("Office_2")
            If Not IsDBNull(dv_computer(0)(vfeld)) Then
                vcontrol.Text = dv_computer(0)(vfeld)
            Else
                vcontrol.Text = ""
            End If

            vfeld = "Office_Access"
            vcontrol = GetControlFromName("Office_3")
            If Not IsDBNull(dv_computer(0)(vfeld)) Then
                vcontrol.Text = dv_computer(0)(vfeld)
            Else
                vcontrol.Text = ""
            End If
            vfeld = "Office_Outlook"
            vcontrol = GetControlFromName("Office_4")
            If Not IsDBNull(dv_computer(0)(vfeld)) Then
                vcontrol.Text = dv_computer(0)(vfeld)
            Else
                vcontrol.Text = ""
            End If

            ' Takes the username recorded most often for this computer, grouped and sorted by
            ' count, descending. Single-space placeholders are excluded. When a name is found, it
            ' overwrites the info_9 text set in the loop.
            Dim vuser As String = h_get_db_wert_string("Select computer_username.Username FROM computer_username " & "WHERE computer_username.Computer='" & sql_maskieren(xpc) & "' " & "GROUP BY computer_username.Username " & "HAVING Username <> ' ' " & "ORDER BY Count(computer_username.Computer) DESC")
            If Len(vuser) > 0 Then
                vcontrol = GetControlFromName("info_9")
                vcontrol.Text = vuser
            End If
            ' Mono's read-only DataGrid keeps the row count of the old filter (rows missing or blank); unbound first, it counts the new rows.
            tabellen_lösen(myform)
            'drives
            With dv_computer_drives
                ' Every detail grid follows the same steps: point the shared view at the cached
                ' table, filter it to this computer, sort, bind, then apply the grid's table
                ' style. Resetting .Table matters because tabellen_einlesen("*") replaces these
                ' tables with new objects.
                .Table = dt_computer_drives
                .RowFilter = "Computer = '" & xpc & "'"
                .Sort = "LW"
            End With
            ' drive is bound like a list: the Display column is shown and LW, the sort column,
            ' serves as the value.
            myform.drive.DataSource = dv_computer_drives
            myform.drive.DisplayMember = "Display"
            myform.drive.ValueMember = "LW"

            'netz
            With dv_computer_netz
                .Table = dt_computer_netz
                .RowFilter = "Computer = '" & xpc & "'"
                .Sort = "Card"
            End With
            myform.Net.DataSource = dv_computer_netz
            ' The table style is applied after binding, so it works on the view that has just been
            ' bound.
            frm_start_net_tablestyle()

            'Software
            With dv_computer_sw
                .Table = dt_computer_sw
                .RowFilter = "Computer = '" & xpc & "'"
                .Sort = "Hersteller, Beschreibung"
            End With
            myform.sw.DataSource = dv_computer_sw
            frm_start_sw_tablestyle()
            With dv_computer_drucker
                .Table = dt_computer_drucker
                .RowFilter = "Computer = '" & xpc & "'"
                .Sort = "Name"
            End With
            myform.Drucker.DataSource = dv_computer_drucker
            frm_start_drucker_tablestyle()
            With dv_computer_laufwerke
                .Table = dt_computer_laufwerke
                .RowFilter = "Computer = '" & xpc & "'"
                .Sort = "Deviceid"
            End With
            myform.Laufwerke.DataSource = dv_computer_laufwerke
            frm_start_laufwerke_tablestyle()
            With dv_computer_disks
                .Table = dt_computer_disks
                .RowFilter = "Computer = '" & xpc & "'"
                .Sort = "Disk_index"
            End With
            myform.disks.DataSource = dv_computer_disks
            frm_start_disks_tablestyle()
            With dv_computer_partitions
                .Table = dt_computer_partitions
                .RowFilter = "Computer = '" & xpc & "'"
                .Sort = "Disk_index, Partition_index"
            End With
            myform.Partitions.DataSource = dv_computer_partitions
            frm_start_partitions_tablestyle()
            With dv_computer_shares
                .Table = dt_computer_shares
                .RowFilter = "Computer = '" & xpc & "'"
                .Sort = "Name"
            End With
            myform.shares.DataSource = dv_computer_shares
            frm_start_shares_tablestyle()
            With dv_computer_services
                .Table = dt_computer_services
                .RowFilter = "Computer = '" & xpc & "'"
                .Sort = "Displayname"
            End With
            myform.Services.DataSource = dv_computer_services
            frm_start_services_tablestyle()
            With dv_computer_pnp
                .Table = dt_computer_pnp
                .RowFilter = "Computer = '" & xpc & "'"
                .Sort = "Name"
            End With
            myform.PNP.DataSource = dv_computer_pnp
            frm_start_pnp_tablestyle()
            With dv_computer_autostart
                .Table = dt_computer_autostart
                .RowFilter = "Computer = '" & xpc & "'"
                .Sort = "caption"
            End With
            myform.Autostart.DataSource = dv_computer_autostart
            frm_start_autostart_tablestyle()
            With dv_computer_user
                .Table = dt_computer_user
                .RowFilter = "Computer = '" & xpc & "'"
                .Sort = "name"
            End With
            myform.User1.DataSource = dv_computer_user
            frm_start_user_tablestyle()
            With dv_computer_admins
                .Table = dt_computer_admins
                .RowFilter = "Computer = '" & xpc & "'"
                .Sort = "name"
            End With
            myform.Admins.DataSource = dv_computer_admins
            frm_start_admins_tablestyle()
            With dv_computer_patches
                .Table = dt_computer_patches
                .RowFilter = "Computer = '" & xpc & "'"
                .Sort = "name"
            End With
            myform.Patches.DataSource = dv_computer_patches
            frm_start_patches_tablestyle()
            With dv_computer_outlook
                .Table = dt_computer_outlook
                .RowFilter = "Computer = '" & xpc & "'"
                .Sort = "Account_name"
            End With
            myform.Outlook.DataSource = dv_computer_outlook
            frm_start_outlook_tablestyle()
            With dv_computer_profiles
                .Table = dt_computer_profiles
                .RowFilter = "Computer = '" & xpc & "'"
                .Sort = "localpath"
            End With
            myform.Profiles.DataSource = dv_computer_profiles
            frm_start_profiles_tablestyle()

            With dv_computer_RD_Users
                .Table = dt_computer_RD_Users
                .RowFilter = "Computer = '" & xpc & "'"
                .Sort = "name"
            End With
            myform.RD_Users.DataSource = dv_computer_RD_Users
            frm_start_RD_Users_tablestyle()

            ' The credentials from get_user and get_pwd take precedence over the cached ones set
            ' earlier. A blank user only switches the radio button and leaves the user and
            ' password boxes as they are.
            Dim vuser1 As String = get_user(xpc)
            Dim vpwd1 As String = get_pwd(xpc)

            If Trim(vuser1) = "" Then
                myform.RadioButton1.Checked = True
            Else
                myform.RadioButton2.Checked = True
                myform.user.Text = vuser1
                myform.pwd.Text = vpwd1
            End If

            ' info_8 is taken here and receives the boot time only if WMI access succeeds.
            vcontrol = GetControlFromName("info_8")
            ' An unreachable computer gets a status message and einlesen_zurücksetzen(False); a
            ' reachable one gets True, and then the boot time is read.
            If ping(xpc) = False Then
                status_anzeigen(100, "Computer '" & xpc & "' via ping erreichen ...", "", "PC konnte nicht erreicht werden", False)
                status_ausblenden(True)
                einlesen_zurücksetzen(False)
            Else
                einlesen_zurücksetzen(True)

                Dim vinfo As String = ""
                If wmi_zugriff(xpc, vuser1, vpwd1, "root\cimv2", True) Then
                    Dim VBoot
                    Dim Vboot2
                    ' LastBootUpTime is a WMI datetime string that begins with yyyymmddHHMM. The
                    ' Mid calls reorder characters 7–8, 5–6, 1–4, 9–10 and 11–12 into "dd.mm.yyyy
                    ' HH:MM". The seconds and time zone part are dropped.
                    VBoot = WMIService.ExecQuery("select * from Win32_OperatingSystem")
                    For Each Vboot2 In VBoot
                        ' vinfo is reset for each result, so if several operating system objects
                        ' are returned, the last one's boot time is shown.
                        vinfo = ""
                        vinfo = vinfo & Mid(Vboot2.LastBootUpTime, 7, 2) & "."
                        vinfo = vinfo & Mid(Vboot2.LastBootUpTime, 5, 2) & "."
                        vinfo = vinfo & Mid(Vboot2.LastBootUpTime, 1, 4) & " "
                        vinfo = vinfo & Mid(Vboot2.LastBootUpTime, 9, 2) & ":"
                        vinfo = vinfo & Mid(Vboot2.LastBootUpTime, 11, 2)
                    Next
                    vcontrol.ForeColor = Color.Green
                    vcontrol.Text = vinfo
                End If
            End If
        Catch ex As Exception
            ' Err.Description is filled from the caught exception, so the box shows its message.
            MsgBox(Err.Description, MsgBoxStyle.Critical, "Computer anzeigen")
        End Try
        myform.Cursor = Cursors.Default
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Saves the "connect as" credentials for the selected computer. The database update comes
    ''' first and is checked through vnothing. Only then is the cached dt_computer row changed, so
    ''' the in-memory copy follows the database.
    ''' </summary>
    Public Sub db_computer_user_pwd_setzen()
        Dim vpc As String = get_computer()
        If vpc <> " " Then
            Dim vuser As String = ""
            Dim vpwd As String = ""
            ' A user and password are taken only with the second radio button. With the first,
            ' both stay empty and the columns are set to null.
            If myform.RadioButton2.Checked Then
                If Len(myform.user.Text) > 0 Then
                    vuser = Trim(myform.user.Text)
                End If
                If Len(myform.pwd.Text) > 0 Then
                    vpwd = Trim(myform.pwd.Text)
                End If
            End If
            Dim vnothing As String = ""
            ' The password is encrypted before branching, but the result is only used when a user
            ' is entered. An empty user clears both columns even if a password was typed.
            Dim vpwd_verschlüsselt As String = kennwort_verschlüsseln(vpwd)
            Try
                If vuser = "" Then
                    h_db_execute_sql(vnothing, "Update computer set verbinden_als_user = null, verbinden_als_pwd = null where computer = '" & sql_maskieren(vpc) & "'", False)
                Else
                    h_db_execute_sql(vnothing, "Update computer set verbinden_als_user = '" & sql_maskieren(vuser) & "',verbinden_als_pwd = '" & sql_maskieren(vpwd_verschlüsselt) & "'  where computer = '" & sql_maskieren(vpc) & "'", False)
                End If
            Catch ex As Exception

            End Try
            ' h_db_execute_sql reports a failure through vnothing; the table then keeps the stored values.
            If vnothing <> "" Then
                MsgBox("Fehler beim Speichern von 'Verbinden als'! (" & vnothing & ")", MsgBoxStyle.Critical, "")
                Exit Sub
            End If
            ' Updates the cached row so that the next display of this computer shows the new
            ' values without a reload.
            Try
                Dim vdv As New DataView
                vdv.Table = dt_computer
                vdv.RowFilter = "computer = '" & vpc & "'"
                ' The cache is changed only when exactly one row matches the name. Otherwise it is
                ' left as it was.
                If vdv.Count = 1 Then
                    If vuser = "" Then
                        vdv.Item(0)("verbinden_als_user") = ""
                        vdv.Item(0)("verbinden_als_pwd") = ""
                    Else
                        vdv.Item(0)("verbinden_als_user") = vuser
                        vdv.Item(0)("verbinden_als_pwd") = vpwd_verschlüsselt
                    End If
                End If
                ' AcceptChanges commits every pending change in dt_computer, not only this row, so
                ' none of them stay marked as modified.
                dt_computer.AcceptChanges()
            Catch ex As Exception

            End Try
        End If
    End Sub
    ''' <summary>
    ''' Makes sure a computer row exists. It returns True only when a new row was inserted, and then
    ''' also adds the name to the cached table. AD_computer_set runs for new and existing computers
    ''' alike.
    ''' </summary>
    Public Function db_computer_hinzufügen(ByVal xsilent As Boolean, ByVal xpc As String) As Boolean
        ' With On Error Resume Next a failing step does not stop the function. A failed insert can
        ' still return True.
        On Error Resume Next
        If xsilent = False Then
            myform.Status.Text = "in Datenbank schreiben ..."
            Application.DoEvents()
        End If
        Application.DoEvents()
        Err.Number = 0
        Err.Clear()
        Dim vNew_pc As Boolean
        h_db_open()
        Dim vsql As String
        ' The name is passed as a positional OleDb parameter (?), so no quote handling is needed
        ' here.
        vsql = "Select computer from computer where computer = ?"
        Dim mycmd As New OleDbCommand()
        mycmd.Connection = v_db
        mycmd.CommandText = vsql
        mycmd.Parameters.AddWithValue("?", xpc)
        Dim mydr As OleDbDataReader = mycmd.ExecuteReader()
        ' A new computer gets a row holding only its name. The connection is closed and reopened
        ' around the insert.
        If Not mydr.HasRows Then
            h_db_close()
            h_db_open()
            vsql = "insert into computer (computer) values (?)"
            Dim myinsert As New OleDbCommand(vsql, v_db)
            myinsert.Parameters.AddWithValue("?", xpc)
            myinsert.ExecuteNonQuery()
            vNew_pc = True
            ' xselect False adds the name to the cache without selecting it in the list.
            dt_computer_hinzufügen(xpc, False)
        Else
            vNew_pc = False
        End If
        AD_computer_set(xpc, "computer")
        h_db_close()
        ' The function ends with the shared connection open again.
        h_db_open()
        Return vNew_pc
    End Function
    ''' <summary>
    ''' Adds a cache row with only the computer name set; the other columns keep their defaults. Any
    ''' exception, such as a constraint violation, is swallowed. With xselect the matching list item
    ''' is then selected.
    ''' </summary>
    Public Sub dt_computer_hinzufügen(ByVal xpc As String, ByVal xselect As Boolean)
        Try
            Dim Vnew As DataRow = dt_computer.NewRow
            Vnew("computer") = xpc
            dt_computer.Rows.Add(Vnew)
            If xselect Then
                dt_computer_selektieren(xpc)
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Searches the list items in order for the name. If no item matches, the For loop leaves i
    ''' equal to Items.Count, Items(i) throws, and the Catch means nothing is selected. An empty
    ''' list behaves the same way with i = 0.
    ''' </summary>
    Public Sub dt_computer_selektieren(ByVal xpc As String)
        Try
            Dim i As Integer
            For i = 0 To myform.computer.Items.Count - 1
                If myform.computer.Items(i).Text = xpc Then
                    Exit For
                End If
            Next
            myform.computer.Items(i).Selected = True
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Replaces one computer's rows in the cached dt_computer_ tables. All old rows are deleted
    ''' first, then every staged row is appended. This relies on tabellen_einlesen having loaded
    ''' only this computer into the staging tables. xsilent is not used.
    ''' </summary>
    Public Sub dt_computer_erstellen(ByVal xpc As String, ByVal xsilent As Boolean)
        'bisherige Computerdaten löschen
        dt_computer_bisherige_löschen(xpc, dt_computer)
        dt_computer_bisherige_löschen(xpc, dt_computer_admins)
        dt_computer_bisherige_löschen(xpc, dt_computer_autostart)
        dt_computer_bisherige_löschen(xpc, dt_computer_drives)
        dt_computer_bisherige_löschen(xpc, dt_computer_drucker)
        dt_computer_bisherige_löschen(xpc, dt_computer_laufwerke)
        dt_computer_bisherige_löschen(xpc, dt_computer_netz)
        dt_computer_bisherige_löschen(xpc, dt_computer_patches)
        dt_computer_bisherige_löschen(xpc, dt_computer_services)
        dt_computer_bisherige_löschen(xpc, dt_computer_pnp)
        dt_computer_bisherige_löschen(xpc, dt_computer_shares)
        dt_computer_bisherige_löschen(xpc, dt_computer_sw)
        dt_computer_bisherige_löschen(xpc, dt_computer_user)
        dt_computer_bisherige_löschen(xpc, dt_computer_disks)
        dt_computer_bisherige_löschen(xpc, dt_computer_partitions)
        dt_computer_bisherige_löschen(xpc, dt_computer_outlook)
        dt_computer_bisherige_löschen(xpc, dt_computer_profiles)
        dt_computer_bisherige_löschen(xpc, dt_computer_RD_Users)
        'neue Computerdaten hinzufügen
        dt_computer_von_tmp_hinzufügen(xpc, dt_computer, dt_tmp_computer)
        dt_computer_von_tmp_hinzufügen(xpc, dt_computer_admins, dt_tmp_computer_admins)
        dt_computer_von_tmp_hinzufügen(xpc, dt_computer_autostart, dt_tmp_computer_autostart)
        dt_computer_von_tmp_hinzufügen(xpc, dt_computer_drives, dt_tmp_computer_drives)
        dt_computer_von_tmp_hinzufügen(xpc, dt_computer_drucker, dt_tmp_computer_drucker)
        dt_computer_von_tmp_hinzufügen(xpc, dt_computer_laufwerke, dt_tmp_computer_laufwerke)
        dt_computer_von_tmp_hinzufügen(xpc, dt_computer_netz, dt_tmp_computer_netz)
        dt_computer_von_tmp_hinzufügen(xpc, dt_computer_patches, dt_tmp_computer_patches)
        dt_computer_von_tmp_hinzufügen(xpc, dt_computer_services, dt_tmp_computer_services)
        dt_computer_von_tmp_hinzufügen(xpc, dt_computer_pnp, dt_tmp_computer_pnp)
        dt_computer_von_tmp_hinzufügen(xpc, dt_computer_shares, dt_tmp_computer_shares)
        dt_computer_von_tmp_hinzufügen(xpc, dt_computer_sw, dt_tmp_computer_sw)
        dt_computer_von_tmp_hinzufügen(xpc, dt_computer_user, dt_tmp_computer_user)
        dt_computer_von_tmp_hinzufügen(xpc, dt_computer_username, dt_tmp_computer_username)
        dt_computer_von_tmp_hinzufügen(xpc, dt_computer_disks, dt_tmp_computer_disks)
        dt_computer_von_tmp_hinzufügen(xpc, dt_computer_partitions, dt_tmp_computer_partitions)
        dt_computer_von_tmp_hinzufügen(xpc, dt_computer_outlook, dt_tmp_computer_outlook)
        dt_computer_von_tmp_hinzufügen(xpc, dt_computer_profiles, dt_tmp_computer_profiles)
        dt_computer_von_tmp_hinzufügen(xpc, dt_computer_RD_Users, dt_tmp_computer_RD_Users)

    End Sub
    ''' <summary>
    ''' Deletes all of a computer's rows through a filtered view. The For bound is evaluated once,
    ''' and each Delete removes the row from the view, so index 0 always refers to the next
    ''' remaining row. For example, 3 matching rows give 3 passes that each delete Item(0).
    ''' AcceptChanges then removes the deleted rows for good and commits any other pending changes
    ''' in the table.
    ''' </summary>
    Public Sub dt_computer_bisherige_löschen(ByVal xpc As String, ByVal dt As DataTable)
        Dim i As Integer
        Dim dv As New DataView
        With dv
            .Table = dt
            .RowFilter = "Computer = '" & xpc & "'"
            For i = 0 To dv.Count - 1
                dv.Item(0).Delete()
            Next
        End With
        dt.AcceptChanges()
    End Sub
    ''' <summary>
    ''' Copies every row of the staging table into the cache by column position, without checking
    ''' the computer name. Both tables must therefore have the same column order, and the staging
    ''' table needs at least as many columns. The new rows stay in the Added state until a later
    ''' AcceptChanges.
    ''' </summary>
    Public Sub dt_computer_von_tmp_hinzufügen(ByVal xpc As String, ByVal dt As DataTable, ByVal dt_tmp As DataTable)
        Dim vnewrow As DataRow
        For k = 0 To dt_tmp.Rows.Count - 1
            Dim j As Integer
            vnewrow = dt.NewRow
            For j = 0 To dt.Columns.Count - 1
                vnewrow(j) = dt_tmp.Rows(k).Item(j)
            Next
            dt.Rows.Add(vnewrow)
        Next
    End Sub
    ''' <summary>
    ''' Writes one computer's staged data to the database. It records whether the computer is new,
    ''' then replaces each child table: existing rows are deleted and the staged rows inserted. For
    ''' several tables, the Detection date of a matching old row is copied into the staged row
    ''' before the delete, so that date keeps the first time an item was seen.
    ''' </summary>
    Public Sub db_computer_erstellen(ByVal xpc As String, ByVal xsilent As Boolean)
        On Error Resume Next
        ' Nothing is written unless the staged computer row has a computername.
        If IsDBNull(dt_tmp_computer.Rows(0)("computername")) Then
            Exit Sub
        End If
        ' The current label text is passed back in, so the status heading stays the same while the
        ' detail line changes.
        status_anzeigen(50, f_status.Label1.Text, "in Datenbank schreiben", "", False)

        myform.Cursor = Cursors.WaitCursor
        Application.DoEvents()
        Err.Number = 0
        Err.Clear()
        Dim vNew_pc As Boolean
        h_db_open()
        Dim vsql As String
        vsql = "Select computer from computer where computer = ?"
        Dim mycmd As New OleDbCommand()
        mycmd.Connection = v_db
        mycmd.CommandText = vsql
        mycmd.Parameters.AddWithValue("?", xpc)
        Dim mydr As OleDbDataReader = mycmd.ExecuteReader()
        ' vNew_pc is used only at the end, to refresh the list for a new computer when not silent.
        vNew_pc = False
        ' The reader is closed before the insert, which needs the connection.
        Dim vvorhanden As Boolean = mydr.HasRows
        mydr.Close()
        If Not vvorhanden Then
            vsql = "insert into computer (computer) values (?)"
            Dim myinsert As New OleDbCommand(vsql, v_db)
            myinsert.Parameters.AddWithValue("?", xpc)
            myinsert.ExecuteNonQuery()
            vNew_pc = True
        End If
        Dim vnothing As String = ""
        status_anzeigen(50, f_status.Label1.Text, "in Datenbank schreiben (Computer) ...", "", False)
        ' Even a row just inserted is deleted here, and the complete row is then rewritten from
        ' dt_tmp_computer. A failure of this delete stops the method before any table is written.
        vsql = "delete * from computer where computer ='" & sql_maskieren(xpc) & "'"
        h_db_execute_sql(vnothing, vsql, True)
        If vnothing <> "" Then
            status_anzeigen(50, "*", "*", vnothing, False)
            Exit Sub
        End If
        ' The final argument True is passed on to h_db_execute_sql for each generated insert.
        db_update_from_datatable(dt_tmp_computer, "computer", xpc, True)

        Dim tempdt As New DataTable
        Dim dv As New DataView
        Dim vtabelle As String
        Dim tempsql As String
        Dim vfehler As String = ""
        '---------------- Datenbank -------------------------------------------------------------------------
        'computer_drives
        status_anzeigen(50, f_status.Label1.Text, "in Datenbank schreiben (Drives) ...", "", False)
        ' Drives, network, disks, partitions, shares, Outlook and user rows have no Detection
        ' handling. They are simply deleted and reinserted from staging.
        vsql = "delete * from computer_drives where computer ='" & sql_maskieren(xpc) & "'"
        h_db_execute_sql(vnothing, vsql, True)
        db_update_from_datatable(dt_tmp_computer_drives, "computer_drives", xpc, True)
        'computer_netz
        status_anzeigen(50, f_status.Label1.Text, "in Datenbank schreiben (Netz) ...", "", False)
        vsql = "delete * from computer_netz where computer ='" & sql_maskieren(xpc) & "'"
        h_db_execute_sql(vnothing, vsql, True)
        db_update_from_datatable(dt_tmp_computer_netz, "computer_netz", xpc, True)
        'computer_sw
        status_anzeigen(50, f_status.Label1.Text, "in Datenbank schreiben (Software) ...", "", False)
        ' Before the delete, the existing software rows of this computer are loaded. The next loop
        ' matches staged rows against them to keep their Detection dates.
        vtabelle = "Computer_sw"
        tempsql = "SELECT * FROM " & vtabelle & " WHERE Computer = '" & sql_maskieren(xpc) & "'"
        tempdt = h_db_dt(vfehler, tempsql, True)
        For i As Integer = 0 To dt_tmp_computer_sw.Rows.Count - 1
            Dim vfilter As String = ""
            Dim vfield As String = "Beschreibung"
            If Not IsDBNull(dt_tmp_computer_sw.Rows(i)(vfield)) Then
                ' Each non-null key column adds "column = 'value' AND " to a DataView filter. A
                ' null column adds nothing, so it matches any value in that column.
                vfilter = vfilter & vfield & " = '" & dt_tmp_computer_sw.Rows(i)(vfield) & "' AND "
            End If
            vfield = "Version"
            If Not IsDBNull(dt_tmp_computer_sw.Rows(i)(vfield)) Then
                vfilter = vfilter & vfield & " = '" & dt_tmp_computer_sw.Rows(i)(vfield) & "' AND "
            End If
            vfield = "Hersteller"
            If Not IsDBNull(dt_tmp_computer_sw.Rows(i)(vfield)) Then
                vfilter = vfilter & vfield & " = '" & dt_tmp_computer_sw.Rows(i)(vfield) & "' AND "
            End If
            vfield = "IdentifyingNumber"
            If Not IsDBNull(dt_tmp_computer_sw.Rows(i)(vfield)) Then
                vfilter = vfilter & vfield & " = '" & dt_tmp_computer_sw.Rows(i)(vfield) & "' AND "
            End If
            vfield = "uninstall_string"
            If Not IsDBNull(dt_tmp_computer_sw.Rows(i)(vfield)) Then
                vfilter = vfilter & vfield & " = '" & dt_tmp_computer_sw.Rows(i)(vfield) & "' AND "
            End If

            vfield = "Detection"
            ' Detection defaults to today's date without a time. It changes only when exactly one
            ' old row matches all the non-null key columns.
            dt_tmp_computer_sw.Rows(i)(vfield) = Today
            If vfilter <> "" Then
                ' Removes the trailing "AND ". With Beschreibung and Version set, this gives
                ' "Beschreibung = 'x' AND Version = 'y' ".
                vfilter = Left(vfilter, Len(vfilter) - 4)
                With dv
                    .Table = tempdt
                    .RowFilter = vfilter
                End With
                ' If no old row or several old rows match, the item counts as newly detected
                ' today. With one match, its stored Detection, if any, is kept.
                If dv.Count = 1 Then
                    If Not IsDBNull(dv.Item(0)(vfield)) Then
                        dt_tmp_computer_sw.Rows(i)(vfield) = dv.Item(0)(vfield)
                    End If
                End If
            End If
        Next
        ' The delete runs only after the loop, because the Detection lookup needs the old rows.
        ' The staged rows, now carrying their dates, are then inserted.
        vsql = "delete * from computer_sw where computer ='" & sql_maskieren(xpc) & "'"
        h_db_execute_sql(vnothing, vsql, True)
        db_update_from_datatable(dt_tmp_computer_sw, "computer_sw", xpc, True)
        'computer_drucker
        status_anzeigen(50, f_status.Label1.Text, "in Datenbank schreiben (Drucker) ...", "", False)
        vtabelle = "Computer_drucker"
        tempsql = "SELECT * FROM " & vtabelle & " WHERE Computer = '" & sql_maskieren(xpc) & "'"
        tempdt = h_db_dt(vfehler, tempsql, True)
        ' Printers are matched on name, port, share, driver version, IP and driver name. A change
        ' in any of these makes the printer count as newly detected.
        For i As Integer = 0 To dt_tmp_computer_drucker.Rows.Count - 1
            Dim vfilter As String = ""
            Dim vfield As String = "name"
            If Not IsDBNull(dt_tmp_computer_drucker.Rows(i)(vfield)) Then
                vfilter = vfilter & vfield & " = '" & dt_tmp_computer_drucker.Rows(i)(vfield) & "' AND "
            End If
            vfield = "Portname"
            If Not IsDBNull(dt_tmp_computer_drucker.Rows(i)(vfield)) Then
                vfilter = vfilter & vfield & " = '" & dt_tmp_computer_drucker.Rows(i)(vfield) & "' AND "
            End If
            vfield = "Sharename"
            If Not IsDBNull(dt_tmp_computer_drucker.Rows(i)(vfield)) Then
                vfilter = vfilter & vfield & " = '" & dt_tmp_computer_drucker.Rows(i)(vfield) & "' AND "
            End If
            vfield = "Driverversion"
            If Not IsDBNull(dt_tmp_computer_drucker.Rows(i)(vfield)) Then
                vfilter = vfilter & vfield & " = '" & dt_tmp_computer_drucker.Rows(i)(vfield) & "' AND "
            End If
            vfield = "IP_Adress"
            If Not IsDBNull(dt_tmp_computer_drucker.Rows(i)(vfield)) Then
                vfilter = vfilter & vfield & " = '" & dt_tmp_computer_drucker.Rows(i)(vfield) & "' AND "
            End If
            vfield = "DriverName"
            If Not IsDBNull(dt_tmp_computer_drucker.Rows(i)(vfield)) Then
                vfilter = vfilter & vfield & " = '" & dt_tmp_computer_drucker.Rows(i)(vfield) & "' AND "
            End If
            vfield = "Detection"
            dt_tmp_computer_drucker.Rows(i)(vfield) = Today
            If vfilter <> "" Then
                vfilter = Left(vfilter, Len(vfilter) - 4)
                With dv
                    .Table = tempdt
                    .RowFilter = vfilter
                End With
                If dv.Count = 1 Then
                    If Not IsDBNull(dv.Item(0)(vfield)) Then
                        dt_tmp_computer_drucker.Rows(i)(vfield) = dv.Item(0)(vfield)
                    End If
                End If
            End If
        Next
        vsql = "delete * from computer_drucker where computer ='" & sql_maskieren(xpc) & "'"
        h_db_execute_sql(vnothing, vsql, True)
        db_update_from_datatable(dt_tmp_computer_drucker, "computer_drucker", xpc, True)

        'computer_laufwerke
        status_anzeigen(50, f_status.Label1.Text, "in Datenbank schreiben (Laufwerke) ...", "", False)
        vtabelle = "Computer_laufwerke"
        tempsql = "SELECT * FROM " & vtabelle & " WHERE Computer = '" & sql_maskieren(xpc) & "'"
        tempdt = h_db_dt(vfehler, tempsql, True)
        ' Drives are matched on device id, description and drive type.
        For i As Integer = 0 To dt_tmp_computer_laufwerke.Rows.Count - 1
            Dim vfilter As String = ""
            Dim vfield As String = "DeviceID"
            If Not IsDBNull(dt_tmp_computer_laufwerke.Rows(i)(vfield)) Then
                vfilter = vfilter & vfield & " = '" & dt_tmp_computer_laufwerke.Rows(i)(vfield) & "' AND "
            End If
            vfield = "Description"
            If Not IsDBNull(dt_tmp_computer_laufwerke.Rows(i)(vfield)) Then
                vfilter = vfilter & vfield & " = '" & dt_tmp_computer_laufwerke.Rows(i)(vfield) & "' AND "
            End If
            vfield = "Drivetyp"
            If Not IsDBNull(dt_tmp_computer_laufwerke.Rows(i)(vfield)) Then
                vfilter = vfilter & vfield & " = '" & dt_tmp_computer_laufwerke.Rows(i)(vfield) & "' AND "
            End If

            vfield = "Detection"
            dt_tmp_computer_laufwerke.Rows(i)(vfield) = Today
            If vfilter <> "" Then
                vfilter = Left(vfilter, Len(vfilter) - 4)
                With dv
                    .Table = tempdt
                    .RowFilter = vfilter
                End With
                If dv.Count = 1 Then
                    If Not IsDBNull(dv.Item(0)(vfield)) Then
                        dt_tmp_computer_laufwerke.Rows(i)(vfield) = dv.Item(0)(vfield)
                    End If
                End If
            End If
        Next
        vsql = "delete * from computer_laufwerke where computer ='" & sql_maskieren(xpc) & "'"
        h_db_execute_sql(vnothing, vsql, True)
        db_update_from_datatable(dt_tmp_computer_laufwerke, "computer_laufwerke", xpc, True)

        'computer_disks
        status_anzeigen(50, f_status.Label1.Text, "in Datenbank schreiben (Disks) ...", "", False)
        vsql = "delete * from computer_disks where computer ='" & sql_maskieren(xpc) & "'"
        h_db_execute_sql(vnothing, vsql, True)
        db_update_from_datatable(dt_tmp_computer_disks, "computer_disks", xpc, True)

        'computer_partitions
        status_anzeigen(50, f_status.Label1.Text, "in Datenbank schreiben (Partitions) ...", "", False)
        vsql = "delete * from computer_partitions where computer ='" & sql_maskieren(xpc) & "'"
        h_db_execute_sql(vnothing, vsql, True)
        db_update_from_datatable(dt_tmp_computer_partitions, "computer_Partitions", xpc, True)

        'computer_shares
        status_anzeigen(50, f_status.Label1.Text, "in Datenbank schreiben (Shares) ...", "", False)
        vsql = "delete * from computer_shares where computer ='" & sql_maskieren(xpc) & "'"
        h_db_execute_sql(vnothing, vsql, True)
        db_update_from_datatable(dt_tmp_computer_shares, "computer_shares", xpc, True)

        'computer_services
        status_anzeigen(50, f_status.Label1.Text, "in Datenbank schreiben (Services) ...", "", False)
        vtabelle = "Computer_services"
        tempsql = "SELECT * FROM " & vtabelle & " WHERE Computer = '" & sql_maskieren(xpc) & "'"
        tempdt = h_db_dt(vfehler, tempsql, True)
        ' Services are matched on display name and state, so a service whose state changed gets
        ' today's Detection.
        For i As Integer = 0 To dt_tmp_computer_services.Rows.Count - 1
            Dim vfilter As String = ""
            Dim vfield As String = "DisplayName"
            If Not IsDBNull(dt_tmp_computer_services.Rows(i)(vfield)) Then
                vfilter = vfilter & vfield & " = '" & dt_tmp_computer_services.Rows(i)(vfield) & "' AND "
            End If
            vfield = "State"
            If Not IsDBNull(dt_tmp_computer_services.Rows(i)(vfield)) Then
                vfilter = vfilter & vfield & " = '" & dt_tmp_computer_services.Rows(i)(vfield) & "' AND "
            End If

            vfield = "Detection"
            dt_tmp_computer_services.Rows(i)(vfield) = Today
            If vfilter <> "" Then
                vfilter = Left(vfilter, Len(vfilter) - 4)
                With dv
                    .Table = tempdt
                    .RowFilter = vfilter
                End With
                If dv.Count = 1 Then
                    If Not IsDBNull(dv.Item(0)(vfield)) Then
                        dt_tmp_computer_services.Rows(i)(vfield) = dv.Item(0)(vfield)
                    End If
                End If
            End If
        Next
        vsql = "delete * from computer_services where computer ='" & sql_maskieren(xpc) & "'"
        h_db_execute_sql(vnothing, vsql, True)
        db_update_from_datatable(dt_tmp_computer_services, "computer_services", xpc, True)

        'computer_pnp
        status_anzeigen(50, f_status.Label1.Text, "in Datenbank schreiben (PNP) ...", "", False)
        vtabelle = "Computer_pnp"
        tempsql = "SELECT * FROM " & vtabelle & " WHERE Computer = '" & sql_maskieren(xpc) & "'"
        tempdt = h_db_dt(vfehler, tempsql, True)
        ' Plug-and-play devices are matched on name, description, manufacturer and service.
        For i As Integer = 0 To dt_tmp_computer_pnp.Rows.Count - 1
            Dim vfilter As String = ""
            Dim vfield As String = "name"
            If Not IsDBNull(dt_tmp_computer_pnp.Rows(i)(vfield)) Then
                vfilter = vfilter & vfield & " = '" & dt_tmp_computer_pnp.Rows(i)(vfield) & "' AND "
            End If
            vfield = "description"
            If Not IsDBNull(dt_tmp_computer_pnp.Rows(i)(vfield)) Then
                vfilter = vfilter & vfield & " = '" & dt_tmp_computer_pnp.Rows(i)(vfield) & "' AND "
            End If
            vfield = "manufacturer"
            If Not IsDBNull(dt_tmp_computer_pnp.Rows(i)(vfield)) Then
                vfilter = vfilter & vfield & " = '" & dt_tmp_computer_pnp.Rows(i)(vfield) & "' AND "
            End If
            vfield = "service"
            If Not IsDBNull(dt_tmp_computer_pnp.Rows(i)(vfield)) Then
                vfilter = vfilter & vfield & " = '" & dt_tmp_computer_pnp.Rows(i)(vfield) & "' AND "
            End If
            vfield = "Detection"
            dt_tmp_computer_pnp.Rows(i)(vfield) = Today
            If vfilter <> "" Then
                vfilter = Left(vfilter, Len(vfilter) - 4)
                With dv
                    .Table = tempdt
                    .RowFilter = vfilter
                End With
                If dv.Count = 1 Then
                    If Not IsDBNull(dv.Item(0)(vfield)) Then
                        dt_tmp_computer_pnp.Rows(i)(vfield) = dv.Item(0)(vfield)
                    End If
                End If
            End If
        Next
        vsql = "delete * from computer_pnp where computer ='" & sql_maskieren(xpc) & "'"
        h_db_execute_sql(vnothing, vsql, True)
        db_update_from_datatable(dt_tmp_computer_pnp, "computer_pnp", xpc, True)

        'computer_outlook
        status_anzeigen(50, f_status.Label1.Text, "in Datenbank schreiben (Outlook) ...", "", False)
        vsql = "delete * from computer_outlook where computer ='" & sql_maskieren(xpc) & "'"
        h_db_execute_sql(vnothing, vsql, True)
        db_update_from_datatable(dt_tmp_computer_outlook, "computer_outlook", xpc, True)
        'computer_autostart
        status_anzeigen(50, f_status.Label1.Text, "in Datenbank schreiben (Autostart) ...", "", False)
        vtabelle = "Computer_Autostart"
        tempsql = "SELECT * FROM " & vtabelle & " WHERE Computer = '" & sql_maskieren(xpc) & "'"
        tempdt = h_db_dt(vfehler, tempsql, True)
        ' Autostart entries are matched on caption, command, manufacturer, launch location and
        ' username.
        For i As Integer = 0 To dt_tmp_computer_autostart.Rows.Count - 1
            Dim vfilter As String = ""
            Dim vfield As String = "caption"
            If Not IsDBNull(dt_tmp_computer_autostart.Rows(i)(vfield)) Then
                vfilter = vfilter & vfield & " = '" & dt_tmp_computer_autostart.Rows(i)(vfield) & "' AND "
            End If
            vfield = "Befehl"
            If Not IsDBNull(dt_tmp_computer_autostart.Rows(i)(vfield)) Then
                vfilter = vfilter & vfield & " = '" & dt_tmp_computer_autostart.Rows(i)(vfield) & "' AND "
            End If
            vfield = "Hersteller"
            If Not IsDBNull(dt_tmp_computer_autostart.Rows(i)(vfield)) Then
                vfilter = vfilter & vfield & " = '" & dt_tmp_computer_autostart.Rows(i)(vfield) & "' AND "
            End If
            vfield = "Aufruf"
            If Not IsDBNull(dt_tmp_computer_autostart.Rows(i)(vfield)) Then
                vfilter = vfilter & vfield & " = '" & dt_tmp_computer_autostart.Rows(i)(vfield) & "' AND "
            End If
            vfield = "Username"
            If Not IsDBNull(dt_tmp_computer_autostart.Rows(i)(vfield)) Then
                vfilter = vfilter & vfield & " = '" & dt_tmp_computer_autostart.Rows(i)(vfield) & "' AND "
            End If
            vfield = "Detection"
            dt_tmp_computer_autostart.Rows(i)(vfield) = Today
            If vfilter <> "" Then
                vfilter = Left(vfilter, Len(vfilter) - 4)
                With dv
                    .Table = tempdt
                    .RowFilter = vfilter
                End With
                If dv.Count = 1 Then
                    If Not IsDBNull(dv.Item(0)(vfield)) Then
                        dt_tmp_computer_autostart.Rows(i)(vfield) = dv.Item(0)(vfield)
                    End If
                End If
            End If
        Next
        vsql = "delete * from computer_autostart where computer ='" & sql_maskieren(xpc) & "'"
        h_db_execute_sql(vnothing, vsql, True)
        db_update_from_datatable(dt_tmp_computer_autostart, "computer_autostart", xpc, True)
        '  computer_user
        status_anzeigen(50, f_status.Label1.Text, "in Datenbank schreiben (User) ...", "", False)
        vsql = "delete * from computer_user where computer ='" & sql_maskieren(xpc) & "'"
        h_db_execute_sql(vnothing, vsql, True)
        db_update_from_datatable(dt_tmp_computer_user, "computer_user", xpc, True)

        '  computer_admins
        status_anzeigen(50, f_status.Label1.Text, "in Datenbank schreiben (Admins) ...", "", False)

        vtabelle = "Computer_admins"
        tempsql = "SELECT * FROM " & vtabelle & " WHERE Computer = '" & sql_maskieren(xpc) & "'"
        tempdt = h_db_dt(vfehler, tempsql, True)
        ' Admin and remote desktop user entries are matched on name and class.
        For i As Integer = 0 To dt_tmp_computer_admins.Rows.Count - 1
            Dim vfilter As String = ""
            Dim vfield As String = "name"
            If Not IsDBNull(dt_tmp_computer_admins.Rows(i)(vfield)) Then
                vfilter = vfilter & vfield & " = '" & dt_tmp_computer_admins.Rows(i)(vfield) & "' AND "
            End If
            vfield = "class"
            If Not IsDBNull(dt_tmp_computer_admins.Rows(i)(vfield)) Then
                vfilter = vfilter & vfield & " = '" & dt_tmp_computer_admins.Rows(i)(vfield) & "' AND "
            End If
            vfield = "Detection"
            dt_tmp_computer_admins.Rows(i)(vfield) = Today
            If vfilter <> "" Then
                vfilter = Left(vfilter, Len(vfilter) - 4)
                With dv
                    .Table = tempdt
                    .RowFilter = vfilter
                End With
                If dv.Count = 1 Then
                    If Not IsDBNull(dv.Item(0)(vfield)) Then
                        dt_tmp_computer_admins.Rows(i)(vfield) = dv.Item(0)(vfield)
                    End If
                End If
            End If
        Next
        vsql = "delete * from computer_admins where computer ='" & sql_maskieren(xpc) & "'"
        h_db_execute_sql(vnothing, vsql, True)
        db_update_from_datatable(dt_tmp_computer_admins, "computer_admins", xpc, True)
        '  computer_RD_Users
        status_anzeigen(50, f_status.Label1.Text, "in Datenbank schreiben (RD Users) ...", "", False)

        vtabelle = "Computer_RD_Users"
        tempsql = "SELECT * FROM " & vtabelle & " WHERE Computer = '" & sql_maskieren(xpc) & "'"
        tempdt = h_db_dt(vfehler, tempsql, True)
        For i As Integer = 0 To dt_tmp_computer_RD_Users.Rows.Count - 1
            Dim vfilter As String = ""
            Dim vfield As String = "name"
            If Not IsDBNull(dt_tmp_computer_RD_Users.Rows(i)(vfield)) Then
                vfilter = vfilter & vfield & " = '" & dt_tmp_computer_RD_Users.Rows(i)(vfield) & "' AND "
            End If
            vfield = "class"
            If Not IsDBNull(dt_tmp_computer_RD_Users.Rows(i)(vfield)) Then
                vfilter = vfilter & vfield & " = '" & dt_tmp_computer_RD_Users.Rows(i)(vfield) & "' AND "
            End If
            vfield = "Detection"
            dt_tmp_computer_RD_Users.Rows(i)(vfield) = Today
            If vfilter <> "" Then
                vfilter = Left(vfilter, Len(vfilter) - 4)
                With dv
                    .Table = tempdt
                    .RowFilter = vfilter
                End With
                If dv.Count = 1 Then
                    If Not IsDBNull(dv.Item(0)(vfield)) Then
                        dt_tmp_computer_RD_Users.Rows(i)(vfield) = dv.Item(0)(vfield)
                    End If
                End If
            End If
        Next
        vsql = "delete * from computer_RD_Users where computer ='" & sql_maskieren(xpc) & "'"
        h_db_execute_sql(vnothing, vsql, True)
        db_update_from_datatable(dt_tmp_computer_RD_Users, "computer_RD_Users", xpc, True)


        '  computer_patches
        status_anzeigen(50, f_status.Label1.Text, "in Datenbank schreiben (Patches) ...", "", False)

        vtabelle = "Computer_patches"
        tempsql = "SELECT * FROM " & vtabelle & " WHERE Computer = '" & sql_maskieren(xpc) & "'"
        tempdt = h_db_dt(vfehler, tempsql, True)
        ' Patches are matched on name, hotfix id, install date and installer. The install date is
        ' compared as text in the filter.
        For i As Integer = 0 To dt_tmp_computer_patches.Rows.Count - 1
            Dim vfilter As String = ""
            Dim vfield As String = "name"
            If Not IsDBNull(dt_tmp_computer_patches.Rows(i)(vfield)) Then
                vfilter = vfilter & vfield & " = '" & dt_tmp_computer_patches.Rows(i)(vfield) & "' AND "
            End If
            vfield = "HotFixID"
            If Not IsDBNull(dt_tmp_computer_patches.Rows(i)(vfield)) Then
                vfilter = vfilter & vfield & " = '" & dt_tmp_computer_patches.Rows(i)(vfield) & "' AND "
            End If
            vfield = "InstallDate"
            If Not IsDBNull(dt_tmp_computer_patches.Rows(i)(vfield)) Then
                vfilter = vfilter & vfield & " = '" & dt_tmp_computer_patches.Rows(i)(vfield) & "' AND "
            End If
            vfield = "InstalledBy"
            If Not IsDBNull(dt_tmp_computer_patches.Rows(i)(vfield)) Then
                vfilter = vfilter & vfield & " = '" & dt_tmp_computer_patches.Rows(i)(vfield) & "' AND "
            End If
            vfield = "Detection"
            dt_tmp_computer_patches.Rows(i)(vfield) = Today
            If vfilter <> "" Then
                vfilter = Left(vfilter, Len(vfilter) - 4)
                With dv
                    .Table = tempdt
                    .RowFilter = vfilter
                End With
                If dv.Count = 1 Then
                    If Not IsDBNull(dv.Item(0)(vfield)) Then
                        dt_tmp_computer_patches.Rows(i)(vfield) = dv.Item(0)(vfield)
                    End If
                End If
            End If
        Next
        vsql = "delete * from computer_patches where computer ='" & sql_maskieren(xpc) & "'"
        h_db_execute_sql(vnothing, vsql, True)
        db_update_from_datatable(dt_tmp_computer_patches, "computer_patches", xpc, True)
        '  computer_profiles
        status_anzeigen(50, f_status.Label1.Text, "in Datenbank schreiben (Profiles) ...", "", False)
        vtabelle = "Computer_profiles"
        tempsql = "SELECT * FROM " & vtabelle & " WHERE Computer = '" & sql_maskieren(xpc) & "'"
        tempdt = h_db_dt(vfehler, tempsql, True)
        ' Profiles are matched on SID and local path.
        For i As Integer = 0 To dt_tmp_computer_profiles.Rows.Count - 1
            Dim vfilter As String = ""
            Dim vfield As String = "SID"
            If Not IsDBNull(dt_tmp_computer_profiles.Rows(i)(vfield)) Then
                vfilter = vfilter & vfield & " = '" & dt_tmp_computer_profiles.Rows(i)(vfield) & "' AND "
            End If
            vfield = "LocalPath"
            If Not IsDBNull(dt_tmp_computer_profiles.Rows(i)(vfield)) Then
                vfilter = vfilter & vfield & " = '" & dt_tmp_computer_profiles.Rows(i)(vfield) & "' AND "
            End If
            vfield = "Detection"
            dt_tmp_computer_profiles.Rows(i)(vfield) = Today
            If vfilter <> "" Then
                vfilter = Left(vfilter, Len(vfilter) - 4)
                With dv
                    .Table = tempdt
                    .RowFilter = vfilter
                End With
                If dv.Count = 1 Then
                    If Not IsDBNull(dv.Item(0)(vfield)) Then
                        dt_tmp_computer_profiles.Rows(i)(vfield) = dv.Item(0)(vfield)
                    End If
                End If
            End If
        Next
        vsql = "delete * from computer_profiles where computer ='" & sql_maskieren(xpc) & "'"
        h_db_execute_sql(vnothing, vsql, True)
        db_update_from_datatable(dt_tmp_computer_profiles, "computer_profiles", xpc, True)

        'computer_username
        status_anzeigen(50, f_status.Label1.Text, "in Datenbank schreiben (Username) ...", "", False)
        ' No delete comes before this insert, so computer_username keeps its rows from earlier
        ' scans. The following count query then reflects how often each name was recorded.
        db_update_from_datatable(dt_tmp_computer_username, "computer_username", xpc, True)
        ' The most frequent username is written to computer.username. When the query returns
        ' nothing, the column is left unchanged.
        Dim vuser As String = h_get_db_wert_string("Select computer_username.Username FROM computer_username " & "WHERE computer_username.Computer='" & sql_maskieren(xpc) & "' " & "GROUP BY computer_username.Username " & "ORDER BY Count(computer_username.Computer) DESC")
        If Len(vuser) > 0 Then
            vsql = "Update computer set username = '" & sql_maskieren(vuser) & "' where computer ='" & sql_maskieren(xpc) & "'"
            h_db_execute_sql(vnothing, vsql, False)
        End If

        ' Errors skipped by On Error Resume Next anywhere above are reported together in the
        ' status line.
        If Err.Number > 0 Then
            status_anzeigen(50, "*", "*", Err.Description, False)
        End If

        h_db_close()

        ' In silent mode the list is not touched. For a new computer, the filter query is rerun so
        ' that the list includes it, and its name is put in the list control.
        If xsilent = True Then Exit Sub
        If vNew_pc Then
            db_sql_computer_recordsource(True, False)
            Application.DoEvents()
            myform.computer.Text = xpc
        End If
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Loads the four domain tables completely into dt_domain_ tables. Returns True only when all
    ''' four loaded. The first failure shows a message, asks the application to exit and returns
    ''' False.
    ''' </summary>
    Public Function tabellen_domain_einlesen() As Boolean
        tabellen_domain_einlesen = False
        Dim mysql As String
        Dim vfehler As String = ""
        h_db_open()
        Dim xtablename As String = "domain_user"
        status_anzeigen(50, "Tabellen aus Datenbank ermitteln ...", "Tab. " & xtablename, "", False)
        mysql = "SELECT * FROM domain_user ORDER BY username"
        dt_domain_user = h_db_dt(vfehler, mysql, True)
        If vfehler <> "" Then
            h_db_close()
            MsgBox("Fehler beim Laden der Tabelle 'domain_user' (" & mysql & "): " & vfehler, MsgBoxStyle.Critical, "")
            ' Application.Exit only asks the message loops to end, so Exit Function is still
            ' needed to stop loading the remaining tables.
            Application.Exit()
            Application.DoEvents()
            Exit Function
        End If

        xtablename = "domain_computer"
        status_anzeigen(50, "Tabellen aus Datenbank ermitteln ...", "Tab. " & xtablename, "", False)
        mysql = "SELECT * FROM " & xtablename & " ORDER BY computername"
        dt_domain_computer = h_db_dt(vfehler, mysql, True)
        If vfehler <> "" Then
            h_db_close()
            MsgBox("Fehler beim Laden der Tabelle '" & xtablename & " (" & mysql & "): " & vfehler, MsgBoxStyle.Critical, "")
            Application.Exit()
            Application.DoEvents()
            Exit Function
        End If
        xtablename = "domain_domainadmins"
        status_anzeigen(50, "Tabellen aus Datenbank ermitteln ...", "Tab. " & xtablename, "", False)
        mysql = "SELECT * FROM " & xtablename & " ORDER BY username"
        dt_domain_domainadmins = h_db_dt(vfehler, mysql, True)
        If vfehler <> "" Then
            h_db_close()
            MsgBox("Fehler beim Laden der Tabelle '" & xtablename & " (" & mysql & "): " & vfehler, MsgBoxStyle.Critical, "")
            Application.Exit()
            Application.DoEvents()
            Exit Function
        End If
        xtablename = "domain_groups"
        status_anzeigen(50, "Tabellen aus Datenbank ermitteln ...", "Tab. " & xtablename, "", False)
        mysql = "SELECT * FROM " & xtablename & " ORDER BY groupname"
        dt_domain_groups = h_db_dt(vfehler, mysql, True)
        If vfehler <> "" Then
            h_db_close()
            MsgBox("Fehler beim Laden der Tabelle '" & xtablename & " (" & mysql & "): " & vfehler, MsgBoxStyle.Critical, "")
            Application.Exit()
            Application.DoEvents()
            Exit Function
        End If
        tabellen_domain_einlesen = True
        h_db_close()

    End Function
    ''' <summary>
    ''' Loads the computer tables from the database. With "*", all computers are loaded and the
    ''' staging tables are copied over the cache as a whole. With a name, only that computer is
    ''' loaded, and dt_computer_erstellen merges it into the cache. Any load error shows a message,
    ''' closes the connection and exits the application.
    ''' </summary>
    Public Sub tabellen_einlesen(ByVal xpc As String)
        Dim mysql As String
        Dim vfehler As String = ""
        Dim vwhere_pc As String
        ' "*" means no WHERE clause. Any other value is escaped and compared for equality with
        ' Computer.
        Select Case xpc
            Case "*"
                vwhere_pc = ""
            Case Else
                vwhere_pc = " WHERE Computer = '" & sql_maskieren(xpc) & "' "
        End Select

        tabellen_tmp_leeren()

        h_db_open()
        Dim xtablename As String
        xtablename = "Computer"
        ' For "*" the cache is cleared first. It is then replaced by a copy of the freshly loaded
        ' table at the end.
        If xpc = "*" Then dt_computer.Clear()
        status_anzeigen(50, "Tabellen aus Datenbank ermitteln ...", "Tab. " & xtablename, "", False)
        mysql = "SELECT * FROM " & xtablename & vwhere_pc & "  ORDER BY computer"
        ' h_db_dt returns a new table. Assigning it replaces the staging object instead of filling
        ' the one cleared by tabellen_tmp_leeren.
        dt_tmp_computer = h_db_dt(vfehler, mysql, True)
        If vfehler <> "" Then
            h_db_close()
            ' On an error the remaining tables are not loaded and the cache is not changed, since
            ' copying or merging happens only after every table has loaded.
            MsgBox("Fehler beim Laden der Tabelle '" & xtablename & " (" & mysql & "): " & vfehler, MsgBoxStyle.Critical, "")
            Application.Exit()
            Application.DoEvents()
            Exit Sub
        End If

        xtablename = "Computer_SW"
        status_anzeigen(50, "*", "Tab. " & xtablename, "", False)
        mysql = "SELECT * FROM " & xtablename & vwhere_pc & " ORDER BY computer"
        dt_tmp_computer_sw = h_db_dt(vfehler, mysql, True)
        If vfehler <> "" Then
            h_db_close()
            MsgBox("Fehler beim Laden der Tabelle '" & xtablename & " (" & mysql & "): " & vfehler, MsgBoxStyle.Critical, "")
            Application.Exit()
            Application.DoEvents()
            Exit Sub
        End If
        xtablename = "Computer_Admins"
        status_anzeigen(50, "*", "Tab. " & xtablename, "", False)
        mysql = "SELECT * FROM " & xtablename & vwhere_pc & " ORDER BY computer"
        dt_tmp_computer_admins = h_db_dt(vfehler, mysql, True)
        If vfehler <> "" Then
            h_db_close()
            MsgBox("Fehler beim Laden der Tabelle '" & xtablename & " (" & mysql & "): " & vfehler, MsgBoxStyle.Critical, "")
            Application.Exit()
            Application.DoEvents()
            Exit Sub
        End If

        xtablename = "Computer_Autostart"
        status_anzeigen(50, "*", "Tab. " & xtablename, "", False)
        mysql = "SELECT * FROM " & xtablename & vwhere_pc & " ORDER BY computer"
        dt_tmp_computer_autostart = h_db_dt(vfehler, mysql, True)
        If vfehler <> "" Then
            h_db_close()
            MsgBox("Fehler beim Laden der Tabelle '" & xtablename & " (" & mysql & "): " & vfehler, MsgBoxStyle.Critical, "")
            Application.Exit()
            Application.DoEvents()
            Exit Sub
        End If


        xtablename = "Computer_Drives"
        status_anzeigen(50, "*", "Tab. " & xtablename, "", False)
        mysql = "SELECT * FROM " & xtablename & vwhere_pc & " ORDER BY computer"
        dt_tmp_computer_drives = h_db_dt(vfehler, mysql, True)
        If vfehler <> "" Then
            h_db_close()
            MsgBox("Fehler beim Laden der Tabelle '" & xtablename & " (" & mysql & "): " & vfehler, MsgBoxStyle.Critical, "")
            Application.Exit()
            Application.DoEvents()
            Exit Sub
        End If

        xtablename = "Computer_Drucker"
        status_anzeigen(50, "*", "Tab. " & xtablename, "", False)
        mysql = "SELECT * FROM " & xtablename & vwhere_pc & " ORDER BY computer"
        dt_tmp_computer_drucker = h_db_dt(vfehler, mysql, True)
        If vfehler <> "" Then
            h_db_close()
            MsgBox("Fehler beim Laden der Tabelle '" & xtablename & " (" & mysql & "): " & vfehler, MsgBoxStyle.Critical, "")
            Application.Exit()
            Application.DoEvents()
            Exit Sub
        End If

        xtablename = "Computer_Laufwerke"
        status_anzeigen(50, "*", "Tab. " & xtablename, "", False)
        mysql = "SELECT * FROM " & xtablename & vwhere_pc & " ORDER BY computer"
        dt_tmp_computer_laufwerke = h_db_dt(vfehler, mysql, True)
        If vfehler <> "" Then
            h_db_close()
            MsgBox("Fehler beim Laden der Tabelle '" & xtablename & " (" & mysql & "): " & vfehler, MsgBoxStyle.Critical, "")
            Application.Exit()
            Application.DoEvents()
            Exit Sub
        End If

        xtablename = "Computer_disks"
        status_anzeigen(50, "*", "Tab. " & xtablename, "", False)
        ' Disks are ordered by disk index, and partitions by disk and then partition index, within
        ' each computer.
        mysql = "SELECT * FROM " & xtablename & vwhere_pc & " ORDER BY computer, disk_index"
        dt_tmp_computer_disks = h_db_dt(vfehler, mysql, True)
        If vfehler <> "" Then
            h_db_close()
            MsgBox("Fehler beim Laden der Tabelle '" & xtablename & " (" & mysql & "): " & vfehler, MsgBoxStyle.Critical, "")
            Application.Exit()
            Application.DoEvents()
            Exit Sub
        End If

        xtablename = "Computer_partitions"
        status_anzeigen(50, "*", "Tab. " & xtablename, "", False)
        mysql = "SELECT * FROM " & xtablename & vwhere_pc & " ORDER BY computer, disk_index, partition_index"
        dt_tmp_computer_partitions = h_db_dt(vfehler, mysql, True)
        If vfehler <> "" Then
            h_db_close()
            MsgBox("Fehler beim Laden der Tabelle '" & xtablename & " (" & mysql & "): " & vfehler, MsgBoxStyle.Critical, "")
            Application.Exit()
            Application.DoEvents()
            Exit Sub
        End If
        xtablename = "Computer_Netz"
        status_anzeigen(50, "*", "Tab. " & xtablename, "", False)
        mysql = "SELECT * FROM " & xtablename & vwhere_pc & " ORDER BY computer"
        dt_tmp_computer_netz = h_db_dt(vfehler, mysql, True)

        If vfehler <> "" Then
            h_db_close()
            MsgBox("Fehler beim Laden der Tabelle '" & xtablename & " (" & mysql & "): " & vfehler, MsgBoxStyle.Critical, "")
            Application.Exit()
            Application.DoEvents()
            Exit Sub
        End If
        xtablename = "Computer_Patches"
        status_anzeigen(50, "*", "Tab. " & xtablename, "", False)
        mysql = "SELECT * FROM " & xtablename & vwhere_pc & " ORDER BY computer"
        dt_tmp_computer_patches = h_db_dt(vfehler, mysql, True)
        If vfehler <> "" Then
            h_db_close()
            MsgBox("Fehler beim Laden der Tabelle '" & xtablename & " (" & mysql & "): " & vfehler, MsgBoxStyle.Critical, "")
            Application.Exit()
            Application.DoEvents()
            Exit Sub
        End If
        xtablename = "Computer_Services"
        status_anzeigen(50, "*", "Tab. " & xtablename, "", False)
        mysql = "SELECT * FROM " & xtablename & vwhere_pc & " ORDER BY computer"
        dt_tmp_computer_services = h_db_dt(vfehler, mysql, True)
        If vfehler <> "" Then
            h_db_close()
            MsgBox("Fehler beim Laden der Tabelle '" & xtablename & " (" & mysql & "): " & vfehler, MsgBoxStyle.Critical, "")
            Application.Exit()
            Application.DoEvents()
            Exit Sub
        End If

        xtablename = "Computer_pnp"
        status_anzeigen(50, "*", "Tab. " & xtablename, "", False)
        mysql = "SELECT * FROM " & xtablename & vwhere_pc & " ORDER BY computer"
        dt_tmp_computer_pnp = h_db_dt(vfehler, mysql, True)
        If vfehler <> "" Then
            h_db_close()
            MsgBox("Fehler beim Laden der Tabelle '" & xtablename & " (" & mysql & "): " & vfehler, MsgBoxStyle.Critical, "")
            Application.Exit()
            Application.DoEvents()
            Exit Sub
        End If

        xtablename = "Computer_Shares"
        status_anzeigen(50, "*", "Tab. " & xtablename, "", False)
        mysql = "SELECT * FROM " & xtablename & vwhere_pc & " ORDER BY computer"
        dt_tmp_computer_shares = h_db_dt(vfehler, mysql, True)
        If vfehler <> "" Then
            h_db_close()
            MsgBox("Fehler beim Laden der Tabelle '" & xtablename & " (" & mysql & "): " & vfehler, MsgBoxStyle.Critical, "")
            Application.Exit()
            Application.DoEvents()
            Exit Sub
        End If

        xtablename = "Computer_User"
        status_anzeigen(50, "*", "Tab. " & xtablename, "", False)
        mysql = "SELECT * FROM " & xtablename & vwhere_pc & " ORDER BY computer"
        dt_tmp_computer_user = h_db_dt(vfehler, mysql, True)
        If vfehler <> "" Then
            h_db_close()
            MsgBox("Fehler beim Laden der Tabelle '" & xtablename & " (" & mysql & "): " & vfehler, MsgBoxStyle.Critical, "")
            Application.Exit()
            Application.DoEvents()
            Exit Sub
        End If

        xtablename = "Computer_Username"
        status_anzeigen(50, "*", "Tab. " & xtablename, "", False)
        mysql = "SELECT * FROM " & xtablename & vwhere_pc & " ORDER BY computer"
        dt_tmp_computer_username = h_db_dt(vfehler, mysql, True)
        If vfehler <> "" Then
            h_db_close()
            MsgBox("Fehler beim Laden der Tabelle '" & xtablename & " (" & mysql & "): " & vfehler, MsgBoxStyle.Critical, "")
            Application.Exit()
            Application.DoEvents()
            Exit Sub
        End If
        xtablename = "Computer_outlook"
        status_anzeigen(50, "*", "Tab. " & xtablename, "", False)
        mysql = "SELECT * FROM " & xtablename & vwhere_pc & " ORDER BY computer"
        dt_tmp_computer_outlook = h_db_dt(vfehler, mysql, True)
        If vfehler <> "" Then
            h_db_close()
            MsgBox("Fehler beim Laden der Tabelle '" & xtablename & " (" & mysql & "): " & vfehler, MsgBoxStyle.Critical, "")
            Application.Exit()
            Application.DoEvents()
            Exit Sub
        End If

        xtablename = "Computer_profiles"
        status_anzeigen(50, "*", "Tab. " & xtablename, "", False)
        mysql = "SELECT * FROM " & xtablename & vwhere_pc & " ORDER BY computer"
        dt_tmp_computer_profiles = h_db_dt(vfehler, mysql, True)
        If vfehler <> "" Then
            h_db_close()
            MsgBox("Fehler beim Laden der Tabelle '" & xtablename & " (" & mysql & "): " & vfehler, MsgBoxStyle.Critical, "")
            Application.Exit()
            Application.DoEvents()
            Exit Sub
        End If

        xtablename = "Computer_RD_Users"
        status_anzeigen(50, "*", "Tab. " & xtablename, "", False)
        mysql = "SELECT * FROM " & xtablename & vwhere_pc & " ORDER BY computer"
        dt_tmp_computer_RD_Users = h_db_dt(vfehler, mysql, True)
        If vfehler <> "" Then
            h_db_close()
            MsgBox("Fehler beim Laden der Tabelle '" & xtablename & " (" & mysql & "): " & vfehler, MsgBoxStyle.Critical, "")
            Application.Exit()
            Application.DoEvents()
            Exit Sub
        End If

        If xpc = "*" Then
            ' Copy creates independent tables, so later staging loads do not change the cache.
            ' Views used elsewhere must set .Table again to see the new objects, as
            ' db_computer_anzeigen does.
            dt_computer = dt_tmp_computer.Copy
            dt_computer_sw = dt_tmp_computer_sw.Copy
            dt_computer_admins = dt_tmp_computer_admins.Copy
            dt_computer_autostart = dt_tmp_computer_autostart.Copy
            dt_computer_drives = dt_tmp_computer_drives.Copy
            dt_computer_drucker = dt_tmp_computer_drucker.Copy
            dt_computer_laufwerke = dt_tmp_computer_laufwerke.Copy
            dt_computer_netz = dt_tmp_computer_netz.Copy
            dt_computer_patches = dt_tmp_computer_patches.Copy
            dt_computer_services = dt_tmp_computer_services.Copy
            dt_computer_pnp = dt_tmp_computer_pnp.Copy
            dt_computer_outlook = dt_tmp_computer_outlook.Copy
            dt_computer_shares = dt_tmp_computer_shares.Copy
            dt_computer_user = dt_tmp_computer_user.Copy
            dt_computer_username = dt_tmp_computer_username.Copy
            dt_computer_disks = dt_tmp_computer_disks.Copy
            dt_computer_partitions = dt_tmp_computer_partitions.Copy
            dt_computer_profiles = dt_tmp_computer_profiles.Copy
            dt_computer_RD_Users = dt_tmp_computer_RD_Users.Copy
        Else
            ' For a single computer, only its rows in the cache are replaced.
            dt_computer_erstellen(xpc, True)
        End If
        h_db_close()

    End Sub
    ''' <summary>
    ''' Inserts every row of dt into xtabelle. Column names come from the DataTable, and each value
    ''' is formatted by its .NET type. Each row is sent as its own INSERT, and a failing row is
    ''' reported in the status line without stopping the others. xpc is not used.
    ''' </summary>
    Public Sub db_update_from_datatable(ByVal dt As DataTable, ByVal xtabelle As String, ByVal xpc As String, ByVal xopen As Boolean)
        Dim i As Integer
        Dim j As Integer
        Dim vfehler As String = ""
        Dim vinsert_feld As String
        Dim vinsert_wert As String
        Dim vinsertcommand As String
        For i = 0 To dt.Rows.Count - 1
            vinsert_feld = ""
            vinsert_wert = ""
            For j = 0 To dt.Columns.Count - 1
                vinsert_feld = vinsert_feld & dt.Columns.Item(j).ColumnName & ","
                Select Case dt.Columns.Item(j).DataType.Name
                    Case "DateTime"
                        ' Null dates become SQL Null. Other dates are formatted by h_sql_datum
                        ' with False, unlike the True used when building search filters.
                        If IsDBNull(dt.Rows(i).Item(j)) Then
                            vinsert_wert = vinsert_wert & " Null,"
                        Else
                            Dim vsqldatum As Date
                            vsqldatum = dt.Rows(i).Item(j)
                            vinsert_wert = vinsert_wert & h_sql_datum(vsqldatum, v_db_typ, False) & ","
                        End If
                    Case "String"
                        If IsDBNull(dt.Rows(i).Item(j)) Then
                            ' A null string is stored as a single space, not as Null. This is why
                            ' other queries skip Username <> ' ' and why a label showing " " is
                            ' treated as empty.
                            vinsert_wert = vinsert_wert & "' ',"
                        Else
                            Dim vstring As String
                            vstring = dt.Rows(i).Item(j).ToString()
                            ' Double quotes, apostrophes and percent signs are replaced by spaces
                            ' instead of escaped, so the stored text differs from the original.
                            ' For example, O'Neil is stored as O Neil.
                            vstring = Replace(vstring, """", " ")
                            vstring = Replace(vstring, "'", " ")
                            vstring = Replace(vstring, "%", " ")
                            vinsert_wert = vinsert_wert & "'" & vstring & "',"
                        End If
                    Case Else
                        If IsDBNull(dt.Rows(i).Item(j)) Then
                            vinsert_wert = vinsert_wert & " Null,"
                        Else
                            ' Any other type goes through CDbl and h_sql_zahl(…, 2). A Boolean
                            ' column therefore becomes -1 for True and 0 for False, and a value
                            ' CDbl cannot convert throws.
                            vinsert_wert = vinsert_wert & h_sql_zahl(CDbl(dt.Rows(i).Item(j)), 2) & ","
                        End If
                End Select
            Next

            ' Removes the trailing comma from both lists, which stay aligned because each column
            ' adds exactly one name and one value.
            vinsert_feld = Left(vinsert_feld, Len(vinsert_feld) - 1)
            vinsert_wert = Left(vinsert_wert, Len(vinsert_wert) - 1)
            vinsertcommand = "Insert INTO " & xtabelle & " (" & vinsert_feld & ") values (" & vinsert_wert & ")"

            h_db_execute_sql(vfehler, vinsertcommand, xopen)
            If vfehler <> "" Then
                status_anzeigen(60, "*", "*", vfehler & " (" & vinsertcommand & ")", False)
            End If
        Next


    End Sub

    ''' <summary>
    ''' Updates the database with the first row of dt that matches xfilter. Every column of the
    ''' table is written. xfilter serves both as the DataView filter and as the SQL WHERE clause, so
    ''' it must be valid in both syntaxes. At least one row must match, because dv.Item(0) is read
    ''' for each column.
    ''' </summary>
    Public Sub db_update_datensatz_from_datatable(ByVal dt As DataTable, ByVal xtabelle As String, ByVal xfilter As String)
        Dim xfield As String

        Dim i As Integer
        Dim vfehler As String = ""
        Dim vinsert_wert As String
        Dim vupdateCommand As String
        Dim dv As New DataView
        With dv
            .Table = dt
            .RowFilter = xfilter

        End With


        vinsert_wert = ""

        For i = 0 To dt.Columns.Count - 1
            ' Key columns are included in the SET list too, so they are rewritten with their
            ' current values.
            vinsert_wert = vinsert_wert & dt.Columns.Item(i).ColumnName & " = "
            xfield = dt.Columns.Item(i).ColumnName
            Select Case dt.Columns.Item(i).DataType.Name
                Case "DateTime"
                    If IsDBNull(dv.Item(0)(xfield)) Then
                        vinsert_wert = vinsert_wert & " Null,"
                    Else
                        Dim vsqldatum As Date
                        vsqldatum = dv.Item(0)(xfield)
                        vinsert_wert = vinsert_wert & h_sql_datum(vsqldatum, v_db_typ, False) & ","
                    End If
                Case "String"
                    If IsDBNull(dv.Item(0)(xfield)) Then
                        vinsert_wert = vinsert_wert & "' ',"
                    Else
                        ' Unlike the insert path, strings here are escaped with sql_maskieren, so
                        ' apostrophes are kept rather than turned into spaces.
                        vinsert_wert = vinsert_wert & "'" & sql_maskieren(dv.Item(0)(xfield).ToString()) & "',"
                    End If
                Case Else
                    If IsDBNull(dv.Item(0)(xfield)) Then
                        vinsert_wert = vinsert_wert & " Null,"
                    Else
                        vinsert_wert = vinsert_wert & h_sql_zahl(CDbl(dv.Item(0)(xfield)), 2) & ","
                    End If
            End Select
        Next

        ' Removes the trailing comma, for example "a = 'x',b =  Null," becomes "a = 'x',b =
        ' Null".
        vinsert_wert = Left(vinsert_wert, Len(vinsert_wert) - 1)
        vupdateCommand = "Update " & xtabelle & " set " & vinsert_wert & " where " & xfilter

        h_db_execute_sql(vfehler, vupdateCommand, False)
        ' A failed update is shown in the status line and also written to the log together with
        ' the full statement.
        If vfehler <> "" Then
            status_anzeigen(60, "*", "*", vfehler & " (" & vupdateCommand & ")", False)
            Class_h_log.write_log(vlog_eventlog, vlog_file, vlog_table, True, "DB_Update", vupdateCommand, Err.Description)
        End If


    End Sub
End Module
