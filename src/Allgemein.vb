' Synchronises the users, computers, groups and domain-admin members of a Windows domain, read
' through the WinNT ADSI provider, into the database tables domain_user, domain_computer,
' domain_groups and domain_domainadmins and into their matching in-memory DataTables. Each section
' follows the same pattern: detect a first fill by counting existing rows, walk the domain objects
' and record each name in a temporary table, insert missing names with a creation date, clear the
' deletion date on the matching row and write it back, then stamp rows absent from the temporary
' table as deleted. The DataTables dt_domain_user, dt_domain_computer, dt_domain_groups and
' dt_domain_domainadmins must already hold the database rows, because updates and deletion marking
' work only against them. Progress goes to status_anzeigen and write_log, and message boxes appear
' only when xsilent is False.
Partial Module Allgemein

    ''' <summary>
    ''' Declared without a return type and never assigns a result, so callers learn of problems only
    ''' through the status display, the log and, unless xsilent is True, message boxes. An
    ''' unreachable domain, a domain that yields no users or a failed insert ends the call early,
    ''' and the later sections (computers, groups, admins) are then not synchronised in that call.
    ''' </summary>
    Public Function einlesen_domain(xdomain As String, xsilent As Boolean)

        status_anzeigen(50, "Domain einlesen ...", "", " ", False)
        write_log(vlog_eventlog, vlog_file, vlog_table, False, "einlesen_domain()", "Domain: " & xdomain, Err.Description)


        Dim username As Object
        Dim de As Object
        Try
            ' Binding the domain container is the only reachability test. On failure the run is
            ' reported, the status display is hidden and the method exits before any table is
            ' touched.
            de = GetObject("WinNT://" & xdomain)
        Catch ex As Exception
            status_anzeigen(50, "Domain einlesen ...", "", "Auf die Domain '" & xdomain & "' kann nicht zugegriffen werden.", False)
            If xsilent = False Then MsgBox("Auf die Domain '" & xdomain & "' kann nicht zugegriffen werden.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Domain einlesen")
            write_log(vlog_eventlog, vlog_file, vlog_table, True, "einlesen_domain()", "Auf die Domain '" & xdomain & "' kann nicht zugegriffen werden.", Err.Description)
            status_ausblenden(True)
            Exit Function
        End Try

        Dim datum1 As DateTime
        Dim sql1, where1 As String
        Dim fehler1 As String = ""
        Dim xdatarow1 As DataRow
        Dim username1 As String = ""

        Dim defaultView1 As New DataView
        ' dt_domain_user_tmp collects every user name seen in this run. It is cleared first
        ' because the deleted-user pass treats any name missing from it as gone.
        dt_domain_user_tmp.Clear()

        'User hinzufügen
        Dim xerstbefuellung As Boolean = False
        ' When domain_user is still empty, every user inserted in this run gets the fixed date
        ' 1980-01-01 instead of the current time. This keeps the initial import apart from
        ' accounts that appear on later runs.
        If h_db_anz_datensätze("select count(username) as anz from domain_user") = 0 Then
            xerstbefuellung = True
        End If


        status_anzeigen(50, "Domain einlesen ...", "User ermitteln", " ", False)
        Dim xanz_domain_user As Integer = 0
        ' The same container is enumerated three times, once each for users, computers and groups.
        ' Each pass keeps only objects whose ADSI class property matches.
        For Each username In de
            If username.class = "User" Then
                Try
                    username1 = username.name

                    ' The user is counted, and added to the temporary table below, before any
                    ' database work. A user whose update then fails is therefore still treated as
                    ' present and is not marked deleted.
                    xanz_domain_user += 1


                    ' Single quotes are doubled, so the name ab'c becomes 'ab''c'. The same where1
                    ' string serves both as the SQL WHERE clause and as the DataView RowFilter
                    ' below.
                    where1 = " username = '" & Replace(username1, "'", "''") & "'"

                    xdatarow1 = dt_domain_user_tmp.NewRow

                    xdatarow1.Item("username") = username1
                    dt_domain_user_tmp.Rows.Add(xdatarow1)


                    ' Existence is checked with one count query per user against the database, not
                    ' against dt_domain_user.
                    If h_db_anz_datensätze("select count(username) as anz from domain_user where " & where1) = 0 Then
                        '#########################
                        'Neu User

                        If xerstbefuellung = True Then
                            datum1 = New DateTime(1980, 1, 1)
                        Else
                            datum1 = Now
                        End If
                        sql1 = "Insert into domain_user (" & "username,datum_angelegt) " _
                    & "values ('" & Replace(username1, "'", "''") & "', " _
                    & h_sql_datum(datum1, 2, False) & ")"

                        ' A non-empty fehler1 after the call is treated as a failed insert.
                        h_db_execute_sql(fehler1, sql1, False)
                        If Not fehler1 = "" Then
                            status_anzeigen(50, "*", "*", fehler1, False)
                            If xsilent = False Then MsgBox("Fehler beim Ausführen der SQL-Anweisung (" & sql1 & "): " & fehler1, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "")
                            ' Ends the whole run, so computers, groups and admins are not
                            ' processed in this call.
                            Exit Function
                        End If

                        ''Datarow zur Komplettierung o. Aktualisierungg neuen Sattz
                        xdatarow1 = dt_domain_user.NewRow
                        xdatarow1.Item("username") = username1
                        xdatarow1.Item("datum_angelegt") = datum1
                        dt_domain_user.Rows.Add(xdatarow1)

                        ' '#########################
                    End If

                    ' 'User aktualisieren
                    defaultView1.Table = dt_domain_user
                    ' One DataView is reused for every user by resetting Table and RowFilter. It
                    ' then shows at most the rows whose username equals the current name.
                    defaultView1.RowFilter = where1
                    If defaultView1.Count > 0 Then

                        ' The ADSI properties are read late-bound. If one of these reads throws,
                        ' control goes to the outer Catch, and both the database update and
                        ' AD_user_set are skipped for that user.
                        defaultView1(0)("Full_name") = username.Fullname
                        defaultView1(0)("loginscript") = username.Loginscript
                        defaultView1(0)("passwordexpired") = username.Passwordexpired
                        defaultView1(0)("Beschreibung1") = username.Description
                        defaultView1(0)("accountdisabled") = username.Accountdisabled
                        Try
                            ' ADsPath is read in its own Try, so a failed read only leaves that
                            ' column unchanged while the other fields are still written.
                            defaultView1(0)("ADsPath") = username.ADspath
                        Catch ex As Exception

                        End Try
                        ' Clearing the deletion date revives a user who was marked deleted on an
                        ' earlier run and has reappeared in the domain.
                        defaultView1(0)("datum_gelöscht") = DBNull.Value

                        Try
                            ' AcceptChanges resets the row states of the whole table to Unchanged.
                            ' A failure here is only logged, and the database write still follows.
                            dt_domain_user.AcceptChanges()
                        Catch ex As Exception
                            write_log(vlog_eventlog, vlog_file, vlog_table, True, "einlesen_domain()", "AcceptChanges (" & username1 & ")", Err.Description)
                        End Try

                        ' Writes the row matched by where1 back to domain_user.
                        db_update_datensatz_from_datatable(dt_domain_user, "domain_user", where1)
                    End If

                    'ADUser in dt_remoteinfo_load zur weitere Bearbeitung übergeben
                    Try
                        ' Runs for every user even if no matching row was found in the view. Its
                        ' failures are logged without stopping the loop.
                        AD_user_set(username1, xdomain)
                    Catch ex As Exception
                        write_log(vlog_eventlog, vlog_file, vlog_table, True, "einlesen_domain()", "AD_user_set(" & username1 & ")", Err.Description)
                    End Try

                Catch ex As Exception
                    ' A failure for one user is logged under that user's name, and the loop
                    ' continues with the next entry.
                    write_log(vlog_eventlog, vlog_file, vlog_table, True, "einlesen_domain", "User " & username1, Err.Description)
                End Try
            End If

        Next
        ' Zero users is handled like an unreachable domain. Exiting here also prevents the deleted
        ' pass from stamping every stored user as deleted.
        If xanz_domain_user = 0 Then

            status_anzeigen(50, "Domain einlesen ...", "", "Auf die Domain '" & xdomain & "' kann nicht zugegriffen werden.", False)
            If xsilent = False Then MsgBox("Auf die Domain '" & xdomain & "' kann nicht zugegriffen werden.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Domain einlesen")
            write_log(vlog_eventlog, vlog_file, vlog_table, True, "einlesen_domain()", "Auf die Domain '" & xdomain & "' kann nicht zugegriffen werden.", "xanz_domain_user = 0")
            status_ausblenden(True)

            Exit Function
        End If


        write_log(vlog_eventlog, vlog_file, vlog_table, False, "einlesen_domain", "User in Domain: " & xanz_domain_user & " (" & dt_domain_user_tmp.Rows.Count & " in dt_domain_user_tmp)", Err.Description)


        ' For this one hard-coded domain, a count under 500 skips deletion marking, so an
        ' incomplete listing cannot mark the missing users deleted. For example, 480 users
        ' returned means no user row is stamped, while 520 lets the pass run.
        If xdomain = "edu.intern" And xanz_domain_user < 500 Then
            write_log(vlog_eventlog, vlog_file, vlog_table, False, "einlesen_domain", "Unterdrücken gelöschte User ermitteln", "Domain liefert nur " & xanz_domain_user & " User")
        Else

            ' Gelöschte User 
            write_log(vlog_eventlog, vlog_file, vlog_table, False, "einlesen_domain", "gelöschte User ermitteln", Err.Description)
            Dim defaultView_deleted_User As New DataView
            Dim rowfilter_deleted_User As String
            ' Walks every stored user. A row whose name is not in dt_domain_user_tmp is stamped
            ' only while datum_gelöscht is still DBNull, so the first deletion date is kept on
            ' later runs.
            For i = 0 To dt_domain_user.Rows.Count - 1
                Try
                    ' Appending "" turns a DBNull username into an empty string, so Replace
                    ' receives a string.
                    rowfilter_deleted_User = "username = '" & Replace(dt_domain_user.Rows(i).Item("username") & "", "'", "''") & "'"

                    defaultView_deleted_User.Table = dt_domain_user_tmp
                    defaultView_deleted_User.RowFilter = rowfilter_deleted_User

                    If defaultView_deleted_User.Count = 0 Then
                        If IsDBNull(dt_domain_user.Rows(i).Item("datum_gelöscht")) = True Then
                            dt_domain_user.Rows(i).Item("datum_gelöscht") = Now

                            ' Writes back only the row that was just stamped.
                            db_update_datensatz_from_datatable(dt_domain_user, "domain_user", rowfilter_deleted_User)
                            write_log(vlog_eventlog, vlog_file, vlog_table, False, "einlesen_domain", "User gelöscht: '" & dt_domain_user.Rows(i).Item("username") & "'", Err.Description)
                        End If
                    End If
                Catch ex As Exception
                    write_log(vlog_eventlog, vlog_file, vlog_table, False, "einlesen_domain", "User löschen '" & dt_domain_user.Rows(i).Item("username") & "'", Err.Description)
                End Try

            Next

        End If

        ' COMPUTER

        Dim computername As Object
        Dim computername1 As String


        Dim defaultView2 As New DataView
        ' Cleared for the same reason as the user temporary table: the computer deleted pass
        ' relies on it holding only names seen in this run.
        dt_domain_computer_tmp.Clear()

        Dim datum2 As DateTime

        Dim xerstbefuellung_computer As Boolean = False
        ' Same first-fill rule as for users: an empty domain_computer table gives new computers
        ' the date 1980-01-01.
        If h_db_anz_datensätze("select count(computername) as anz from domain_computer") = 0 Then
            xerstbefuellung_computer = True
        End If


        Dim xdr2 As DataRow
        status_anzeigen(50, "Domain einlesen ...", "Computer ermitteln", " ", False)
        Dim xanz_domain_computer As Integer = 0
        For Each computername In de
            Try
                ' Unlike the user loop, the class test sits inside the Try, so an object whose
                ' class cannot be read is logged and skipped.
                If computername.class = "Computer" Then

                    computername1 = computername.name
                    xanz_domain_computer += 1

                    ' The computer is listed as seen first, so that an error below does not let the
                    ' deleted pass treat it as gone.
                    xdr2 = dt_domain_computer_tmp.NewRow
                    xdr2.Item("computername") = computername1
                    dt_domain_computer_tmp.Rows.Add(xdr2)

                    ' db_computer_hinzufügen and the first AD_computer_set call are not wrapped in
                    ' their own Try. If either throws, the rest of this computer's steps are
                    ' skipped, but its name is already in the temporary table.
                    db_computer_hinzufügen(xsilent, computername1)

                    'AD dt_remoteinfo_load aktualisieren

                    AD_computer_set(computername.name, "computer")


                    ' Aktualisieren Computer

                    where1 = " computername = '" & Replace(computername1, "'", "''") & "'"

                    ' Same insert-if-missing pattern as for users, checked with one count query
                    ' against domain_computer.
                    If h_db_anz_datensätze("select count(computername) as anz from domain_computer where " & where1) = 0 Then
                        '############
                        ' Neu Computer

                        If xerstbefuellung_computer = True Then
                            datum2 = New DateTime(1980, 1, 1)
                        Else
                            datum2 = Now
                        End If

                        ' Reset before each insert, so only this statement's error text is tested
                        ' afterwards.
                        fehler1 = ""
                        sql1 = "Insert into domain_computer (" & "computername,datum_angelegt) " _
                    & "values ('" & Replace(computername1, "'", "''") & "', " _
                    & h_sql_datum(datum2, 2, False) & ")"

                        h_db_execute_sql(fehler1, sql1, False)
                        If Not fehler1 = "" Then
                            status_anzeigen(50, "*", "*", fehler1, False)
                            If xsilent = False Then MsgBox("Fehler beim Ausführen der SQL-Anweisung (" & sql1 & "): " & fehler1, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "")
                            write_log(vlog_eventlog, vlog_file, vlog_table, False, "einlesen_domain", "Computer_anlegen (" & computername1 & ")", Err.Description)
                            ' As with users, this ends the run, and groups and admins are not
                            ' processed in this call.
                            Exit Function
                        End If


                        'Datarow zur Komplettierung des neuen Sattz
                        xdr2 = dt_domain_computer.NewRow
                        xdr2.Item("computername") = computername1
                        xdr2.Item("datum_angelegt") = datum2
                        dt_domain_computer.Rows.Add(xdr2)

                        ' '#########################
                    End If

                    ' 'Computer aktualisieren
                    defaultView2.Table = dt_domain_computer
                    defaultView2.RowFilter = where1
                    ' For computers only the deletion date is cleared. No other attributes are
                    ' copied from the domain object.
                    If defaultView2.Count > 0 Then

                        defaultView2(0)("datum_gelöscht") = DBNull.Value

                        Try
                            dt_domain_computer.AcceptChanges()
                        Catch ex As Exception
                            write_log(vlog_eventlog, vlog_file, vlog_table, True, "einlesen_domain", "AcceptChanges (Computer):" & computername1, Err.Description)
                        End Try

                        db_update_datensatz_from_datatable(dt_domain_computer, "domain_computer", where1)
                    End If

                    Try
                        ' This second call differs from the earlier one only in its second
                        ' argument. Its failure is logged and does not stop the loop.
                        AD_computer_set(computername.name, "domain_computer")
                    Catch ex As Exception
                        write_log(vlog_eventlog, vlog_file, vlog_table, False, "einlesen_domain", "AD_Computer_set(" & computername1 & ")", Err.Description)
                    End Try

                End If
            Catch ex As Exception
                write_log(vlog_eventlog, vlog_file, vlog_table, True, "einlesen_domain", "Computer: " & xanz_domain_computer, Err.Description)
            End Try
        Next
        write_log(vlog_eventlog, vlog_file, vlog_table, False, "einlesen_domain", "Computer in Domain: " & xanz_domain_computer & " (" & dt_domain_computer_tmp.Rows.Count & " in dt_domain_computer_tmp)", Err.Description)

        ' The same one-domain guard as for users, with a threshold of 600 computers. For example,
        ' 550 computers returned means no computer is stamped deleted and
        ' computer_AD_deleted_löschen is not called.
        If xdomain = "edu.intern" And xanz_domain_computer < 600 Then
            write_log(vlog_eventlog, vlog_file, vlog_table, False, "einlesen_domain", "Unterdrücken gelöschte Computer ermitteln", "Domain liefert nur " & xanz_domain_computer & " Computer")
        Else
            'Computer löschen
            write_log(vlog_eventlog, vlog_file, vlog_table, False, "einlesen_domain", "gelöschte Computer ermitteln", Err.Description)
            Dim defaultView_deleted_Computer As New DataView
            Dim rowfilter_deleted_Computer As String
            ' Same deletion rule as for users: a computer missing from dt_domain_computer_tmp is
            ' stamped once, and an existing date is kept.
            For i = 0 To dt_domain_computer.Rows.Count - 1
                Try


                    rowfilter_deleted_Computer = "computername = '" & Replace(dt_domain_computer.Rows(i).Item("computername") & "", "'", "''") & "'"

                    defaultView_deleted_Computer.Table = dt_domain_computer_tmp
                    defaultView_deleted_Computer.RowFilter = rowfilter_deleted_Computer

                    If defaultView_deleted_Computer.Count = 0 Then
                        If IsDBNull(dt_domain_computer.Rows(i).Item("datum_gelöscht")) = True Then
                            dt_domain_computer.Rows(i).Item("datum_gelöscht") = Now

                            db_update_datensatz_from_datatable(dt_domain_computer, "domain_computer", rowfilter_deleted_Computer)
                            write_log(vlog_eventlog, vlog_file, vlog_table, False, "einlesen_domain", "Computer gelöscht: '" & dt_domain_computer.Rows(i).Item("computername") & "'", Err.Description)
                        End If
                    End If
                Catch ex As Exception
                    write_log(vlog_eventlog, vlog_file, vlog_table, True, "einlesen_domain", "Computer löschen '" & dt_domain_computer.Rows(i).Item("computername") & "'", Err.Description)
                End Try

            Next
            ' Runs only when the computer deleted pass has run, and always after it.
            computer_AD_deleted_löschen(True, "Domain einlesen ...")
        End If

        ' Domain Groups

        Dim datum3 As DateTime

        Dim groupname As Object
        Dim groupname1 As String

        Dim defaultView3 As New DataView
        ' Clone copies only the schema, so this local table starts empty on every call and needs
        ' no Clear.
        Dim dt_domain_groups_tmp As New DataTable
        dt_domain_groups_tmp = dt_domain_groups.Clone

        Dim xerstbefuellung_domain_groups As Boolean = False
        ' Same first-fill rule for groups, based on the row count of domain_groups.
        If h_db_anz_datensätze("select count(groupname) as anz from domain_groups") = 0 Then
            xerstbefuellung_domain_groups = True
        End If


        Dim xdr As DataRow

        Dim xanz_domain_groups As Integer = 0
        status_anzeigen(50, "Domain einlesen ...", "Gruppen ermitteln", " ", False)
        For Each groupname In de
            If groupname.class = "Group" Then
                Try
                    groupname1 = groupname.name
                    xanz_domain_groups += 1


                    ' Aktualisieren domain_groups 

                    where1 = " Groupname = '" & Replace(groupname1, "'", "''") & "'"

                    ' The group name is recorded before the database work, so a failure later in
                    ' this entry does not let the deleted pass treat the group as gone.
                    xdr = dt_domain_groups_tmp.NewRow

                    xdr.Item("groupname") = groupname1
                    dt_domain_groups_tmp.Rows.Add(xdr)

                    ' Same insert-if-missing pattern, with one count query per group against
                    ' domain_groups.
                    If h_db_anz_datensätze("select count(groupname) as anz from domain_groups where " & where1) = 0 Then
                        '############
                        ' Neu domain_groups

                        If xerstbefuellung_domain_groups = True Then
                            datum3 = New DateTime(1980, 1, 1)
                        Else

                            datum3 = Now
                        End If

                        fehler1 = ""
                        sql1 = "Insert into domain_groups (" & "groupname,datum_angelegt) " _
                    & "values ('" & Replace(groupname1, "'", "''") & "', " _
                    & h_sql_datum(datum3, 2, False) & ")"

                        h_db_execute_sql(fehler1, sql1, False)
                        If Not fehler1 = "" Then
                            status_anzeigen(50, "*", "*", fehler1, False)
                            If xsilent = False Then MsgBox("Fehler beim Ausführen der SQL-Anweisung (" & sql1 & "): " & fehler1, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "")
                            ' Ends the run, so admins are not processed in this call.
                            Exit Function
                        End If


                        'Datarow zur Komplettierung des neuen Sattz
                        xdr = dt_domain_groups.NewRow
                        xdr.Item("Groupname") = groupname1
                        xdr.Item("datum_angelegt") = datum3
                        dt_domain_groups.Rows.Add(xdr)

                        ' '#########################
                    End If

                    defaultView3.Table = dt_domain_groups
                    defaultView3.RowFilter = where1
                    ' As with computers, only the deletion date is cleared and the row is written
                    ' back.
                    If defaultView3.Count > 0 Then

                        defaultView3(0)("datum_gelöscht") = DBNull.Value


                        Try
                            dt_domain_groups.AcceptChanges()
                        Catch ex As Exception
                            write_log(vlog_eventlog, vlog_file, vlog_table, True, "einlesen_domain", "AcceptChanges (group):" & groupname1, Err.Description)

                        End Try


                        db_update_datensatz_from_datatable(dt_domain_groups, "domain_groups", where1)


                    End If

                Catch ex As Exception
                    write_log(vlog_eventlog, vlog_file, vlog_table, True, "einlesen_domain", "Group: " & xanz_domain_groups, Err.Description)
                End Try
            End If

        Next
        write_log(vlog_eventlog, vlog_file, vlog_table, False, "einlesen_domain", "Groups in Domain: " & xanz_domain_groups & " (" & dt_domain_groups_tmp.Rows.Count & " in dt_domain_groups_tmp)", Err.Description)


        ' Gelöschte Groups 
        write_log(vlog_eventlog, vlog_file, vlog_table, False, "einlesen_domain", "gelöschte Groups ermitteln", Err.Description)
        Dim defaultView_deleted_Group As New DataView
        Dim rowfilter_deleted_Group As String
        ' Unlike the user and computer passes, this pass has no count threshold and no per-row
        ' Try. An exception here ends the method, and stamped groups are not logged.
        For i = 0 To dt_domain_groups.Rows.Count - 1

            rowfilter_deleted_Group = "groupname = '" & Replace(dt_domain_groups.Rows(i).Item("groupname") & "", "'", "''") & "'"


            defaultView_deleted_Group.Table = dt_domain_groups_tmp
            defaultView_deleted_Group.RowFilter = rowfilter_deleted_Group

            If defaultView_deleted_Group.Count = 0 Then
                If IsDBNull(dt_domain_groups.Rows(i).Item("datum_gelöscht")) = True Then
                    dt_domain_groups.Rows(i).Item("datum_gelöscht") = Now

                    db_update_datensatz_from_datatable(dt_domain_groups, "domain_groups", rowfilter_deleted_Group)
                End If
            End If

        Next

        'Domänen Admins einlesen 

        Dim defaultView_domainadmins As New DataView

        Dim dt_domain_domainadimns_tmp As New DataTable
        ' Schema-only copy, so this table holds only the admin names seen in this run.
        dt_domain_domainadimns_tmp = dt_domain_domainadmins.Clone


        Dim xerstbefuellung_domainadmins As Boolean = False
        ' Same first-fill rule for domain_domainadmins, which gives new admin rows 1980-01-01.
        If h_db_anz_datensätze("select count(username) as anz from domain_domainadmins") = 0 Then
            xerstbefuellung_domainadmins = True
        End If


        Dim de_domainadmins

        status_anzeigen(50, "Domain einlesen ...", "Domain Admins ermitteln", " ", False)
        Try
            ' Tries the German group name first and falls back to the English one. If the fallback
            ' also fails, the exception leaves the method without hiding the status display.
            de_domainadmins = GetObject("WinNT://" & xdomain & "/Domänen-Admins")
        Catch ex As Exception
            de_domainadmins = GetObject("WinNT://" & xdomain & "/Domain Admins")
        End Try
        write_log(vlog_eventlog, vlog_file, vlog_table, False, "einlesen_domain", "Admins ermitteln", Err.Description)

        Dim member As Object
        Dim member1 As Object

        ' Only direct members are read, and of those the loop keeps only members of class User, so
        ' nested groups are not expanded.
        member = de_domainadmins.Members

        For Each member1 In member
            If member1.class = "User" Then

                username1 = member1.name
                where1 = " Username = '" & Replace(username1, "'", "''") & "'"

                ' Each admin name is recorded before its database check, for the deleted pass
                ' below.
                xdr = dt_domain_domainadimns_tmp.NewRow
                xdr.Item("username") = username1
                dt_domain_domainadimns_tmp.Rows.Add(xdr)

                ' This loop has no Try. Unlike the other sections, an error on any member ends the
                ' whole method.
                If h_db_anz_datensätze("select count(username) as anz from domain_domainadmins where " & where1) = 0 Then
                    '#########################
                    'Neu User
                    If xerstbefuellung_domainadmins = True Then
                        datum3 = New DateTime(1980, 1, 1)
                    Else
                        datum3 = Now
                    End If

                    fehler1 = ""
                    sql1 = "Insert into domain_domainadmins (" & "username,datum_angelegt) " _
                & "values ('" & Replace(username1, "'", "''") & "', " _
                & h_sql_datum(datum3, 2, False) & ")"

                    h_db_execute_sql(fehler1, sql1, False)
                    If Not fehler1 = "" Then
                        status_anzeigen(50, "*", "*", fehler1, False)
                        If xsilent = False Then MsgBox("Fehler beim Ausführen der SQL-Anweisung (" & sql1 & "): " & fehler1, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "")
                        ' A failed insert ends the run here, so the deleted-admin pass and
                        ' status_ausblenden are skipped.
                        Exit Function
                    End If

                    ''Datarow zur Komplettierung des neuen Sattz
                    xdr = dt_domain_domainadmins.NewRow
                    xdr.Item("username") = username1
                    xdr.Item("datum_angelegt") = datum3
                    dt_domain_domainadmins.Rows.Add(xdr)

                    ' '#########################
                End If

                ' 'User aktualisieren

                defaultView_domainadmins.Table = dt_domain_domainadmins
                defaultView_domainadmins.RowFilter = where1
                ' Clearing the date revives an admin who was previously marked deleted.
                If defaultView_domainadmins.Count > 0 Then
                    defaultView_domainadmins(0)("datum_gelöscht") = DBNull.Value

                    ' Not wrapped in a Try here, unlike the other sections.
                    dt_domain_domainadmins.AcceptChanges()
                    db_update_datensatz_from_datatable(dt_domain_domainadmins, "domain_domainadmins", where1)
                End If

            End If

        Next
        write_log(vlog_eventlog, vlog_file, vlog_table, False, "einlesen_domain", "gelöschte Admins ermitteln", Err.Description)
        Dim defaultView_deleted_Admin As New DataView
        Dim rowfilter_deleted_Admin As String
        ' Runs on every call with no count threshold. A user who is no longer an admin is stamped
        ' once, and later runs keep that first date.
        For i = 0 To dt_domain_domainadmins.Rows.Count - 1
            Try
                rowfilter_deleted_Admin = "username = '" & Replace(dt_domain_domainadmins.Rows(i).Item("username") & "", "'", "''") & "'"


                defaultView_deleted_Admin.Table = dt_domain_domainadimns_tmp
                defaultView_deleted_Admin.RowFilter = rowfilter_deleted_Admin

                If defaultView_deleted_Admin.Count = 0 Then
                    If IsDBNull(dt_domain_domainadmins.Rows(i).Item("datum_gelöscht")) = True Then
                        dt_domain_domainadmins.Rows(i).Item("datum_gelöscht") = Now

                        db_update_datensatz_from_datatable(dt_domain_domainadmins, "domain_domainadmins", rowfilter_deleted_Admin)
                    End If
                End If
            Catch ex As Exception
                ' A failure for one admin row is logged under its username, and the pass
                ' continues.
                write_log(vlog_eventlog, vlog_file, vlog_table, False, "einlesen_domain", "Admin löschen '" & dt_domain_domainadmins.Rows(i).Item("username") & "'", Err.Description)
            End Try

        Next

        ' Reached only when every section completes. The early exits on insert failures skip it.
        status_ausblenden(True)

    End Function

End Module
