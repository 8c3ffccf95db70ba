' Builds an HTML status report on the inventoried computers and, when a Windows domain is
' configured, on domain accounts, then mails it using SMTP settings stored in the einstellungen
' table. create_mail reads the time of the last report and queries the domain_* tables, computer,
' computer_sw and dt_Detected. It appends each section to one string and hands that string to
' send_mail. send_mail fills in the sender, recipients and server from einstellungen and returns
' whether client.Send completed. Only after a successful send does create_mail store its start
' time in letztes_Statusmail, which becomes the lower bound for the next run's lists of new and
' deleted entries.
Imports System.Net
Imports System.Net.Mail

Module statusmail
    ''' <summary>
    ''' The report is built top to bottom in v_body: domain changes, then reachability and
    ''' operating-system counts, update and antivirus states, software versions, detected items and
    ''' a footer, before send_mail is called once. The function has no declared return type and
    ''' never assigns its name, so callers get Nothing.
    ''' </summary>
    Public Function create_mail()
        ' A failing query or conversion does not stop the run: execution continues with the next
        ' statement. A section may then be missing or incomplete, and the mail is still sent.
        On Error Resume Next
        ' Paired with the status_ausblenden call at the end of the method. send_mail shows its own
        ' status text in between.
        Allgemein.status_anzeigen(50, "Status Mail erstellen ...")

        Dim v_body, v_value, v_subject As String
        Dim dv1, dv2 As New DataView
        ' Set by any non-empty list of new or deleted domain entries. It selects the subject text
        ' and is passed to send_mail as the importance flag, which chooses High rather than Low
        ' priority.
        Dim v_Änderungen As Boolean = False

        v_body = ""

        ' An empty or all-blank domain name skips the whole domain section below. The computer
        ' inventory part runs either way.
        Dim v_windowsdomain = h_get_db_wert_string("select windowsdomain from einstellungen")

        ' The report is a single HTML string. Later spans refer to the numbered classes defined
        ' here: 2 for section headings, 4 for normal detail lines, 8 (red) for changes and problem
        ' lists, and 9 or 10 (dark gray) for counts of disabled accounts.
        v_body = "<html><head><title>Domain Auswertung</title>"

        v_body += "<style type='text/css'>"

        v_body += "h1 { font-family:Verdana; font-size:12pt; font-weight:bold; color:#000080; } "

        v_body += "span.2 { font-family:Verdana; font-size:8pt; font-weight:bold; color:#000080; } "
        v_body += "span.3 { font-family:Verdana; font-size:8pt; font-weight:normal; color:#000080; } "
        v_body += "span.4 { font-family:Verdana; font-size:7pt; font-weight:normal; color:#000080; } "

        v_body += "span.5 { font-family:Verdana; font-size:8pt; font-weight:bold; color:#000080; } "
        v_body += "span.6 { font-family:Verdana; font-size:8pt; font-weight:normal; color:#000080; } "
        v_body += "span.7 { font-family:Verdana; font-size:7pt; font-weight:normal; color:#000080; } "
        v_body += "span.8 { font-family:Verdana; font-size:7pt; font-weight:normal; color:red; } "
        v_body += "span.9 { font-family:Verdana; font-size:7pt; font-weight:normal; color:darkgray; } "
        v_body += "span.10 { font-family:Verdana; font-size:8pt; font-weight:bold; color:darkgray; } "

        v_body += "</style></head><body style=""font-family:Verdana; font-size:8pt; font-weight:normal; color:black; &"">"

        ' i is reused in turn: as a loop counter in the domain lists, then as the day offset for
        ' the reachability window, then as a loop counter again. Its value never carries from one
        ' use to the next.
        Dim i, i2, i3 As Integer
        Dim xtext, v_anzahl, v_value2, v_value3, xwhere, xListe, xOnline As String


        'lese letzte Statusmail

        Dim y As DateTime = h_get_db_wert_date("select letztes_Statusmail from einstellungen")
        ' The report covers what changed up to now; this time is stored after the send.
        Dim v_beginn As DateTime = Now()

        ' A stored time more than three years in the past does not count as a real last run, and
        ' the report falls back to the last eight days. For example, a run now then reports
        ' changes since eight days ago at the same clock time.
        If y < DateAdd(DateInterval.Year, -3, Now()) Then
            y = DateAdd(DateInterval.Day, -8, Now())
        End If

        'Auswertung Domain-Computer

        If Trim(v_windowsdomain) <> "" Then 'Auswertung Domain


            ' The h1 is left open so that the optional "since" text can be appended before it is
            ' closed.
            v_body &= "<h1>Domain: " & v_windowsdomain


            ' y is read again with the same fallback. Here the fallback also decides whether the
            ' heading shows the "since" text, which appears only for a real last-run time and not
            ' for the eight-day default.
            y = h_get_db_wert_date("select letztes_Statusmail from einstellungen")

            If y < DateAdd(DateInterval.Year, -3, Now()) Then
                y = DateAdd(DateInterval.Day, -8, Now())
            Else
                v_body &= " (Änderungen seit: " & Format(y, "d.M.yyyy HH:mm") & ")"
            End If

            ' Here xwhere is only a comparison fragment that follows a column name. For example,
            ' "datum_angelegt" & xwhere gives "datum_angelegt  >= <date literal>". It is replaced
            ' under 'Auswertung Computer' by a full WHERE clause, so the domain queries must stay above that.
            xwhere = "  >= " & h_sql_datum(y, v_db_typ)


            v_body += "</h1>"

            'Computer

            v_anzahl = h_get_db_wert_double("select count(computername) as anz from domain_computer where datum_gelöscht Is Null AND Accountdisabled=false")   'alle
            ' The totals leave out deleted accounts (datum_gelöscht set) and disabled ones.
            ' Disabled computers are counted on their own line further down.
            v_body = v_body & "<span class =""2"">Computer: " & v_anzahl

            v_body += "</span><br>"


            'neu

            Dim dtDomain_comp_neu As New DataTable


            xtext = ""

            ' New means datum_angelegt is at or after y, whether or not the computer was later
            ' deleted or disabled. The same DataTable variable is reused for the deleted list.
            dtDomain_comp_neu = h_db_dt(xtext, "select Computername from domain_computer where  datum_angelegt " & xwhere & " order by Computername ")

            If dtDomain_comp_neu.Rows.Count > 0 Then

                xListe = ""

                For i = 0 To dtDomain_comp_neu.Rows.Count - 1

                    ' Names are joined in query order, so the list comes out sorted by computer
                    ' name.
                    xListe = xListe & dtDomain_comp_neu.Rows(i)("Computername") & ", "


                Next
                ' Removes the trailing separator. With rows A and B the text is "A, B, " (length
                ' 6), and Left with length 4 gives "A, B". The same pattern is used for every name
                ' list in this method.
                xListe = Left(xListe, Len(xListe) - 2)

                v_body = v_body & "<span class =""8"">Neue Computer: " & xListe & "</span><br>"

                ' Any new or deleted computer, user, group or domain admin marks the report as
                ' containing domain changes, which changes the subject and priority of the mail.
                v_Änderungen = True

            End If

            'gelöscht

            xtext = ""
            ' Deleted means datum_gelöscht is at or after y. Rows with a null datum_gelöscht do
            ' not satisfy the comparison in SQL and are left out.
            dtDomain_comp_neu = h_db_dt(xtext, "select Computername from domain_computer where datum_gelöscht " & xwhere & " order by Computername ")

            If dtDomain_comp_neu.Rows.Count > 0 Then

                xListe = ""

                For i = 0 To dtDomain_comp_neu.Rows.Count - 1

                    xListe = xListe & dtDomain_comp_neu.Rows(i)("Computername") & ", "


                Next
                xListe = Left(xListe, Len(xListe) - 2)

                v_body = v_body & "<span class =""8"">Gelöschte Computer: " & xListe & "</span><br>"

                v_Änderungen = True

            End If

            'deaktiviert

            Dim xOff As String = h_get_db_wert_double("select count(computername) as anz from domain_computer where datum_gelöscht Is Null AND Accountdisabled=true")

            ' xOff holds the count as text, and the line is written only when that count is above
            ' zero. Disabled computers appear in gray and do not set the change flag.
            If xOff > 0 Then v_body = v_body & "<span class =""9"">Deaktivierte Computer: " & xOff & "</span><br>"


            'User
            v_anzahl = h_get_db_wert_double("select count(username) as anz from domain_user where datum_gelöscht Is Null AND Accountdisabled=false")   'alle
            ' Users follow the computer pattern: a count of active accounts, red lists of new and
            ' deleted names, then a gray count of disabled accounts.
            v_body = v_body & "<br><span class =""2"">User: " & v_anzahl
            v_body += " </span><br>"


            'neu
            Dim dtDomain_user_neu As New DataTable

            xtext = ""
            ' Usernames created since y. A user created and deleted within the same window appears
            ' in both the new and the deleted list.
            dtDomain_user_neu = h_db_dt(xtext, "select username from domain_user where  datum_angelegt " & xwhere & " order by username ")

            If dtDomain_user_neu.Rows.Count > 0 Then

                xListe = ""

                For i = 0 To dtDomain_user_neu.Rows.Count - 1

                    xListe = xListe & dtDomain_user_neu.Rows(i)("username") & ", "


                Next
                xListe = Left(xListe, Len(xListe) - 2)

                v_body = v_body & "<span class =""8"">Neu: " & xListe & "</span><br>"

                v_Änderungen = True

            End If

            'gelöscht

            xtext = ""
            dtDomain_user_neu = h_db_dt(xtext, "select username from domain_user where datum_gelöscht " & xwhere & " order by username ")

            If dtDomain_user_neu.Rows.Count > 0 Then

                xListe = ""

                For i = 0 To dtDomain_user_neu.Rows.Count - 1

                    xListe = xListe & dtDomain_user_neu.Rows(i)("username") & ", "


                Next
                xListe = Left(xListe, Len(xListe) - 2)

                v_body = v_body & "<span class =""8"">Gelöscht: " & xListe & "</span><br>"

                v_Änderungen = True

            End If

            'deaktiviert

            xOff = h_get_db_wert_double("select count(username) as anz from domain_user where datum_gelöscht Is Null AND Accountdisabled=true")

            ' Disabled users, like disabled computers, are only counted and never listed by name.
            If xOff > 0 Then v_body = v_body & "<span class =""9"">Deaktivierte User: " & xOff & "</span><br>"


            'Gruppen
            v_anzahl = h_get_db_wert_double("select count(groupname) as anz from domain_groups where datum_gelöscht Is Null")   'alle
            ' The group queries have no disabled condition, so groups show only a total, new names
            ' and deleted names.
            v_body = v_body & "<br><span class =""2"">Gruppen: " & v_anzahl
            v_body += "</span><br>"

            'neu
            Dim dtDomain_groups_neu As New DataTable


            xtext = ""
            dtDomain_groups_neu = h_db_dt(xtext, "select groupname from domain_groups where  datum_angelegt " & xwhere & " order by groupname ")

            If dtDomain_groups_neu.Rows.Count > 0 Then

                xListe = ""

                For i = 0 To dtDomain_groups_neu.Rows.Count - 1

                    xListe = xListe & dtDomain_groups_neu.Rows(i)("groupname") & ", "


                Next
                xListe = Left(xListe, Len(xListe) - 2)

                v_body = v_body & "<span class =""8"">Neu: " & xListe & "</span><br>"

                v_Änderungen = True

            End If

            'gelöscht

            xtext = ""
            dtDomain_groups_neu = h_db_dt(xtext, "select groupname from domain_groups where datum_gelöscht " & xwhere & " order by groupname ")

            If dtDomain_groups_neu.Rows.Count > 0 Then

                xListe = ""

                For i = 0 To dtDomain_groups_neu.Rows.Count - 1

                    xListe = xListe & dtDomain_groups_neu.Rows(i)("groupname") & ", "


                Next
                xListe = Left(xListe, Len(xListe) - 2)

                v_body = v_body & "<span class =""8"">Gelöscht: " & xListe & "</span><br>"

                v_Änderungen = True

            End If

            'Domain Admins
            v_anzahl = h_get_db_wert_double("select count(username) as anz from domain_domainadmins where datum_gelöscht Is Null")   'alle
            ' Domain admin entries follow the same pattern as groups, and new or deleted admins
            ' also raise the change flag.
            v_body = v_body & "<br><span class =""2"">Domain Admins: " & v_anzahl
            v_body += "</span><br>"

            'neu
            Dim dtDomain_Admins_neu As New DataTable


            xtext = ""
            dtDomain_Admins_neu = h_db_dt(xtext, "select Username from domain_domainadmins where  datum_angelegt " & xwhere & " order by Username ")

            If dtDomain_Admins_neu.Rows.Count > 0 Then

                xListe = ""

                For i = 0 To dtDomain_Admins_neu.Rows.Count - 1

                    xListe = xListe & dtDomain_Admins_neu.Rows(i)("Username") & ", "


                Next
                xListe = Left(xListe, Len(xListe) - 2)

                v_body = v_body & "<span class =""8"">Neu: " & xListe & "</span><br>"

                v_Änderungen = True

            End If

            'gelöscht

            xtext = ""
            dtDomain_Admins_neu = h_db_dt(xtext, "select Username from domain_domainadmins where datum_gelöscht " & xwhere & " order by Username ")

            If dtDomain_Admins_neu.Rows.Count > 0 Then

                xListe = ""

                For i = 0 To dtDomain_Admins_neu.Rows.Count - 1

                    xListe = xListe & dtDomain_Admins_neu.Rows(i)("Username") & ", "


                Next
                xListe = Left(xListe, Len(xListe) - 2)

                v_body = v_body & "<span class =""8"">Gelöscht: " & xListe & "</span><br>"

                v_Änderungen = True

            End If

            v_body += "<br><br>"
        End If

        'Auswertung Computer

        i = h_get_db_wert_double("select erreicht_tage from einstellungen")

        ' erreicht_tage sets how many days back a computer still counts as reached, and the value
        ' is negated for DateAdd. A stored 0 gives a 21-day window. A stored 14 gives -14, so
        ' v_date_x falls 14 days before now.
        If i = 0 Then
            i = -21
        Else
            i = i * -1
        End If

        ' v_date_x is the reachability cutoff used by all inventory sections below. v_date_x1 lies
        ' exactly 24 hours before now and serves the "since yesterday" line.
        Dim v_date_x As DateTime = DateAdd(DateInterval.Day, i, Now)
        Dim v_date_x1 As DateTime = DateAdd(DateInterval.Day, -1, Now)

        ' From here on xwhere is a full WHERE clause. It limits most inventory queries to enabled
        ' computers whose zuletzt_erreicht is at or after the cutoff, so computers reached only by
        ' ping are left out of those sections.
        xwhere = " WHERE AD_Accountdisabled = false AND zuletzt_erreicht >= " & h_sql_datum(v_date_x, v_db_typ, True)

        v_anzahl = h_get_db_wert_double("select count(computer) as anz from computer where AD_Accountdisabled = false") 'alle
        ' A computer counts as reached if either timestamp, zuletzt_erreicht or
        ' zuletzt_erreicht_ping, is on or after the cutoff. The ping-only count on the next line
        ' takes just those with a null zuletzt_erreicht.
        v_value = h_get_db_wert_double("select count(computer) as anz from computer where AD_Accountdisabled = false AND ( zuletzt_erreicht >= " & h_sql_datum(v_date_x, v_db_typ, True) & "  or zuletzt_erreicht_ping >= " & h_sql_datum(v_date_x, v_db_typ, True) & ")")
        v_value2 = h_get_db_wert_double("select count(computer) as anz from computer where AD_Accountdisabled = false AND zuletzt_erreicht is NUll and  zuletzt_erreicht_ping >= " & h_sql_datum(v_date_x, v_db_typ, True))
        ' With 120 enabled computers, 100 reached and 5 reached by ping only, the heading reads
        ' "120 Computer, davon 100 erreicht ( 5 nur via ping ) seit" followed by the cutoff day.
        v_body = v_body & "<h1>" & v_anzahl & " Computer, davon " & v_value & " erreicht ( " & v_value2 & " nur via ping ) seit " & Format(v_date_x, "d.M.yyyy") & "</h1>"


        ' Uses a strict > against now minus one day, while the main window uses >=.
        v_value = h_get_db_wert_double("select count(computer) as anz from computer where AD_Accountdisabled = false AND (zuletzt_erreicht > " & h_sql_datum(v_date_x1, v_db_typ, True) & " OR  zuletzt_erreicht_ping > " & h_sql_datum(v_date_x1, v_db_typ, True) & ")")
        v_body = v_body & "<span class =""2"">seit gestern erreicht (" & Format(v_date_x1, "dd.MM.yyyy") & "): " & v_value & "</span><br><br>"

        ' Disabled computers are counted without the reachability filter, so the figure covers the
        ' whole computer table.
        Dim v_deaktiv As Integer = h_get_db_wert_double("select count(computer) as anz from computer where AD_Accountdisabled = true")
        If v_deaktiv > 0 Then v_body = v_body & "<span class =""10"">Deaktivierte Computer: " & v_deaktiv & "</span><br>"

        ' The 10 is replaced at once by mail_list_computer_count. Adding one lets the later "anz <
        ' xOK" tests list names for any count up to the setting. With a setting of 5, xOK is 6:
        ' counts from 1 to 5 get a name list, and 6 or more show only the number.
        Dim xOK As Integer = 10
        xOK = h_get_db_wert_double("select mail_list_computer_count from einstellungen")
        xOK = xOK + 1


        Dim dst As New DataTable

        xtext = ""
        ' Returns one row per distinct non-null operating-system name among reached computers. The
        ' groups are ordered by the First() value of Betriebsystem_version within each group.
        dst = h_db_dt(xtext, "Select computer.Betriebsystem FROM computer " & xwhere & " GROUP BY computer.Betriebsystem HAVING (((computer.Betriebsystem) Is Not Null)) ORDER BY First(computer.Betriebsystem_version)")


        Dim v_os As Object

        For i = 0 To dst.Rows.Count - 1
            ' The OS name goes through sql_quote before it is placed in each query below, so a
            ' name containing a quote still forms a valid literal.
            v_os = dst.Rows(i)("Betriebsystem")

            ' Per-OS count within the same window. The heading for this OS is written only when
            ' the count is above zero, but the detail queries below still run.
            v_value3 = h_get_db_wert_double("select count(computer) as anz from computer " & xwhere & " AND betriebsystem = '" & sql_quote(v_os) & "'")

            If v_value3 > 0 Then
                v_body = v_body & "<br><span class =""2"">" & v_os & ":  " & v_value3 & "</span><br>"
            End If

            v_anzahl = h_get_db_wert_double("select count(computer) as anz from computer " & xwhere & " AND betriebsystem = '" & sql_quote(v_os) & "' and Betriebsystem_Servicepack is null")
            If v_anzahl > 0 Then v_body = v_body & "<span class =""4"">kein Service Pack:  " & v_anzahl & "</span><br>"

            ' Service packs 1 to 9 are counted with a LIKE pattern that has no trailing wildcard,
            ' so the value must end in "Service Pack " plus the digit. A value ending in "Service
            ' Pack 2" counts only for i2 = 2.
            For i2 = 1 To 9
                v_anzahl = h_get_db_wert_double("select count(computer) as anz from computer " & xwhere & " AND betriebsystem = '" & sql_quote(v_os) & "' and Betriebsystem_Servicepack like '%Service Pack " & i2 & "'")
                If v_anzahl > 0 Then v_body = v_body & "<span class =""4"">Service Pack " & i2 & ":  " & v_anzahl & "</span><br>"
            Next

            ' The 64-bit count decides the architecture lines; everything not stored as '64-Bit'
            ' is reported as 32-bit. With 10 computers and 4 at 64-bit, the lines are "32-bit: 6"
            ' and "64-bit: 4". With 0 at 64-bit, only "32-bit: 10" appears.
            v_anzahl = h_get_db_wert_double("select count(computer) as anz from computer " & xwhere & " AND betriebsystem = '" & sql_quote(v_os) & "' and OSArchitecture = '64-Bit'")
            If v_anzahl = 0 Then
                v_body = v_body & "<span class =""4"">32-bit:  " & v_value3 & "</span><br>"
            Else
                ' When all computers of this OS are 64-bit, for example 10 of 10, only "64-bit:
                ' 10" is written and no 32-bit line appears.
                If v_anzahl < v_value3 Then
                    v_body = v_body & "<span class =""4"">32-bit:  " & v_value3 - v_anzahl & "</span><br>"
                    v_body = v_body & "<span class =""4"">64-bit:  " & v_anzahl & "</span><br>"
                Else
                    v_body = v_body & "<span class =""4"">64-bit:  " & v_anzahl & "</span><br>"
                End If
            End If

        Next

        'unbekannte
        Dim dt_offline As New DataTable
        ' "Unbekannt" are enabled computers that answered ping since the cutoff but whose
        ' zuletzt_erreicht is older or null, so they never appear in the xwhere sections. This is
        ' wider than the ping-only count in the heading, which took only a null zuletzt_erreicht.
        xOnline = " WHERE AD_Accountdisabled = false AND zuletzt_erreicht_ping >= " & h_sql_datum(v_date_x, v_db_typ, True) & " and (zuletzt_erreicht <= " & h_sql_datum(v_date_x, v_db_typ, True) & " OR zuletzt_erreicht Is null)"
        xtext = ""
        dt_offline = h_db_dt(xtext, "Select computer FROM computer " & xOnline & " ORDER BY computer")

        If dt_offline.Rows.Count > 0 Then
            xListe = ""
            For i = 0 To dt_offline.Rows.Count - 1
                xListe = xListe & dt_offline.Rows(i)("computer") & ", "
            Next
            xListe = Left(xListe, Len(xListe) - 2)

            ' The count shown is the number of rows listed, so the number and the list always
            ' agree.
            v_value3 = dt_offline.Rows.Count
            v_body = v_body & "<br><span class =""2"">Unbekannt:  " & v_value3 & "</span><br>"
            v_body = v_body & "<span class =""4"">" & xListe & "</span><br>"
        End If

        v_body += "<br><h1>Automatische Updates, AV</h1>"
        'automatische Updates

        v_body += "<span class =""2"">Automatische Updates</a1><br>"

        Dim rs, rs2 As New DataTable

        xtext = ""
        ' Counts per Updates value among reached computers. Betriebsystem_version > '5%' is a
        ' plain text comparison, not LIKE, so a version such as '4.0' sorts below it and is left
        ' out.
        rs = h_db_dt(xtext, "SELECT Count(computer.Computer) AS Anz, computer.Updates FROM computer " & xwhere & " AND (((computer.Betriebsystem_version)>'5%')) GROUP BY computer.Updates")
        For i = 0 To rs.Rows.Count - 1
            ' Three cases: a blank value is shown in red as INAKTIV with computer names,
            ' DEAKTIVIERT is shown in red with names, and any other value gets a normal line with
            ' its count only.
            If Len(Trim(rs.Rows(i)("updates"))) = 0 Then
                xOnline = " WHERE AD_Accountdisabled = false AND  zuletzt_erreicht >= " & h_sql_datum(v_date_x, v_db_typ, True)
                xtext = ""
                ' Blank here means null or a single space. The count in the line comes from the
                ' grouped row in rs, while the names come from this separate query.
                rs2 = h_db_dt(xtext, "SELECT computer FROM computer " & xOnline & " AND Betriebsystem_version>'5%' AND (updates Is null or updates = ' ') order by Computer")

                If rs2.Rows.Count > 0 Then
                    xListe = ""
                    For i2 = 0 To rs2.Rows.Count - 1
                        xListe = xListe & rs2.Rows(i2)("computer") & ", "
                    Next
                    xListe = Left(xListe, Len(xListe) - 2)
                End If
                v_body = v_body & "<span class =""8"">INAKTIV: " & rs.Rows(i)("anz") & " (" & xListe & ")</span><br>"
            ElseIf rs.Rows(i)("updates") = "DEAKTIVIERT" Then
                xOnline = " WHERE AD_Accountdisabled = false AND  zuletzt_erreicht >= " & h_sql_datum(v_date_x, v_db_typ, True)
                xtext = ""
                ' Same filter as the grouped query, narrowed to the DEAKTIVIERT value, so that the
                ' names match the count shown.
                rs2 = h_db_dt(xtext, "SELECT computer FROM computer " & xOnline & " AND Betriebsystem_version>'5%' AND updates = 'DEAKTIVIERT' order by Computer")

                If rs2.Rows.Count > 0 Then
                    xListe = ""
                    For i2 = 0 To rs2.Rows.Count - 1
                        xListe = xListe & rs2.Rows(i2)("computer") & ", "
                    Next
                    xListe = Left(xListe, Len(xListe) - 2)
                End If
                v_body = v_body & "<span class =""8"">" & rs.Rows(i)("updates") & ": " & rs.Rows(i)("anz") & " (" & xListe & ")</span><br>"
            Else
                v_body = v_body & "<span class =""4"">" & rs.Rows(i)("updates") & ": " & rs.Rows(i)("anz") & "</span><br>"
            End If
        Next

        'AV

        v_body = v_body & "<br><span class =""2"">AntiVirus (ohne Server)</a1><br>"

        Dim rsAV As New DataTable
        xtext = ""
        ' Antivirus products of reached computers whose OS name does not contain "server". A null
        ' product is reported as unknown with a count only. A blank product gets the same label
        ' plus the computer names.
        rsAV = h_db_dt(xtext, "SELECT Antivirus, Count(computer.Computer) AS Anz FROM computer " & xwhere & " AND Betriebsystem not like '%server%' GROUP BY Antivirus ORDER BY Antivirus")
        For i = 0 To rsAV.Rows.Count - 1
            If IsDBNull(rsAV.Rows(i)("antivirus")) Then
                v_body = v_body & "<span class =""8"">keines / unbekannt: " & rsAV.Rows(i)("anz") & "</span><br>"
            ElseIf Len(Trim(rsAV.Rows(i)("antivirus"))) = 0 Then

                Dim rsAV2 As New DataTable

                xtext = ""
                rsAV2 = h_db_dt(xtext, "SELECT computer FROM computer " & xwhere & " AND Betriebsystem not like '%server%' AND (antivirus Is null or antivirus = ' ') order by Computer")

                If rsAV2.Rows.Count > 0 Then
                    xListe = ""
                    For i2 = 0 To rsAV2.Rows.Count - 1
                        xListe = xListe & rsAV2.Rows(i2)("computer") & ", "
                    Next
                    xListe = Left(xListe, Len(xListe) - 2)
                End If
                v_body = v_body & "<span class =""8"">keines / unbekannt: " & rsAV.Rows(i)("anz") & " (" & xListe & ")</span><br>"
            Else
                ' Any other product name is printed with its count in the normal detail style.
                v_body = v_body & "<span class =""4"">" & rsAV.Rows(i)("antivirus") & ": " & rsAV.Rows(i)("anz") & "</span><br>"
            End If
        Next


        'Software

        v_body = v_body & "<br><h1>Software</h1>"


        v_body = v_body & "<span class =""2"">Microsoft Office</a1><br>"

        Dim dtOffice As New DataTable
        xtext = ""
        ' Counts per value of the office column among reached computers. The DataView below picks
        ' seven fixed values one after the other, so values outside that list never appear in the
        ' report.
        dtOffice = h_db_dt(xtext, "SELECT Office_Outlook, Count(computer.Computer) AS Anz FROM computer " & xwhere & " GROUP BY computer.Office_Outlook HAVING (((computer.Office_Outlook) Is Not Null))")
        ' One DataView is pointed at each version in turn. Since the query groups by that column,
        ' a filter matches at most one row, and dv2(0) is that row.
        dv2 = New DataView

        With dv2
            .Table = dtOffice
            .RowFilter = "Office_outlook = '2000'"
        End With

        If dv2.Count > 0 Then v_body = v_body & "<span class =""4"">2000: " & dv2(0)("anz") & "</span><br>"

        With dv2
            .Table = dtOffice
            .RowFilter = "Office_outlook = 'XP'"
        End With

        If dv2.Count > 0 Then v_body = v_body & "<span class =""4"">XP: " & dv2(0)("anz") & "</span><br>"

        With dv2
            .Table = dtOffice
            .RowFilter = "Office_outlook = '2003'"
        End With

        If dv2.Count > 0 Then v_body = v_body & "<span class =""4"">2003: " & dv2(0)("anz") & "</span><br>"

        With dv2
            .Table = dtOffice
            .RowFilter = "Office_outlook = '2007'"
        End With

        If dv2.Count > 0 Then v_body = v_body & "<span class =""4"">2007: " & dv2(0)("anz") & "</span><br>"

        With dv2
            .Table = dtOffice
            .RowFilter = "Office_outlook = '2010'"
        End With

        If dv2.Count > 0 Then v_body = v_body & "<span class =""4"">2010: " & dv2(0)("anz") & "</span><br>"

        With dv2
            .Table = dtOffice
            .RowFilter = "Office_outlook = '2013'"
        End With

        If dv2.Count > 0 Then v_body = v_body & "<span class =""4"">2013: " & dv2(0)("anz") & "</span><br>"

        With dv2
            .Table = dtOffice
            .RowFilter = "Office_outlook = '2016'"
        End With

        If dv2.Count > 0 Then v_body = v_body & "<span class =""4"">2016: " & dv2(0)("anz") & "</span><br>"

        Dim rs5 As New DataTable
        v_body = v_body & "<br>"

        '----IE

        v_body = v_body & "<span class =""2"">Internet Explorer</a1><br>"

        Dim dt_IE As New DataTable
        xtext = ""
        ' The first part groups by the first character of the version. The loop prints only the
        ' characters 4 to 8, so versions starting with 9 or 1 are not printed here.
        dt_IE = h_db_dt(xtext, "SELECT left(IE_Version,1) as IE_Ver, Count(computer.Computer) AS Anz FROM computer " & xwhere & " AND IE_Version is not null GROUP by left(IE_Version,1)")

        For i = 4 To 8
            dv2 = New DataView

            With dv2
                .Table = dt_IE
                ' The loop counter becomes text in the filter; for example, i = 7 gives IE_Ver =
                ' '7'.
                .RowFilter = "IE_Ver = '" & i & "'"
            End With

            If dv2.Count > 0 Then
                If dv2(0)("anz") > 0 Then v_body = v_body & "<span class =""4"">" & dv2(0)("IE_Ver") & ": " & dv2(0)("anz") & "</span><br>"
            End If
        Next


        xtext = ""
        ' The second part takes versions starting with "9." and groups them by the two characters
        ' that follow. '9.0.8112' gives '0.', '9.10.9200' gives '10' and '9.11.9600' gives '11'.
        dt_IE = h_db_dt(xtext, "SELECT mid(IE_Version,3,2) as IE_Ver, Count(computer.Computer) AS Anz FROM computer " & xwhere & " AND left(IE_Version,2) = '9.' GROUP by mid(IE_Version,3,2)")
        For i = 0 To dt_IE.Rows.Count - 1

            Select Case dt_IE.Rows(i)("IE_Ver")
                ' The group '0.' is labelled 9, and its names are matched on the first three
                ' characters, '9.0'.
                Case "0."
                    v_body = v_body & "<span class =""4"">9: " & dt_IE.Rows(i)("anz")
                    ' Names are added only for small groups, with a count below xOK, so common
                    ' versions stay a single number.
                    If dt_IE.Rows(i)("anz") < xOK Then
                        xtext = ""
                        rs5 = h_db_dt(xtext, "SELECT Computer FROM computer " & xwhere & " AND left(IE_Version,3) = '9.0' ")
                        If rs5.Rows.Count > 0 Then
                            xListe = ""
                            For i2 = 0 To rs5.Rows.Count - 1
                                xListe = xListe & rs5.Rows(i2)("computer") & ", "
                            Next
                            xListe = Left(xListe, Len(xListe) - 2)
                            v_body = v_body & " (" & xListe & ")"
                        End If
                    End If
                    v_body = v_body & "</span><br>"
                Case Else
                    ' Other groups are labelled with their two characters, for example '10'. Names
                    ' are matched on "9." followed by those characters, which compares the first
                    ' four characters with '9.10'.
                    v_body = v_body & "<span class =""4"">" & dt_IE.Rows(i)("IE_Ver") & ": " & dt_IE.Rows(i)("anz")

                    If dt_IE.Rows(i)("anz") < xOK Then
                        xtext = ""
                        rs5 = h_db_dt(xtext, "SELECT Computer FROM computer " & xwhere & " AND left(IE_Version,4) = '9." & sql_quote(dt_IE.Rows(i)("IE_Ver")) & "'")
                        If rs5.Rows.Count > 0 Then
                            xListe = ""
                            For i2 = 0 To rs5.Rows.Count - 1
                                xListe = xListe & rs5.Rows(i2)("computer") & ", "
                            Next
                            xListe = Left(xListe, Len(xListe) - 2)
                            v_body = v_body & " (" & xListe & ")"
                        End If
                    End If

                    v_body = v_body & "</span><br>"
            End Select
        Next


        v_body = v_body & "<br>"



        ' .net Framework
        v_body = v_body & "<span class =""2"">.Net Framework</a1><br>"
        Dim dt_net As New DataTable
        Dim v_net As String = ""

        ' Five .NET versions are checked from this fixed list. The LIKE pattern '%4.5.%' finds the
        ' text anywhere in DotNetFramework and needs a dot after the version, so '4.5.2' counts
        ' under 4.5. A computer with several versions is counted under each of them.
        For i = 1 To 5
            Select Case i
                Case 1
                    v_net = "2.0"
                Case 2
                    v_net = "3.5"
                Case 3
                    v_net = "4.5"
                Case 4
                    v_net = "4.6"
                Case 5
                    v_net = "4.7"
            End Select

            xtext = ""
            dt_net = h_db_dt(xtext, "SELECT Count(computer.computer) AS Anz FROM computer " & xwhere & " AND DotNetFramework like '%" & v_net & ".%'")

            ' A COUNT query without GROUP BY returns one row even when nothing matches, so Rows(0)
            ' exists, and a zero count writes no line.
            If dt_net.Rows(0)("anz") > 0 Then
                v_body = v_body & "<span class =""4"">" & v_net & ": " & dt_net.Rows(0)("anz")
                If dt_net.Rows(0)("anz") < xOK Then
                    xtext = ""
                    rs5 = h_db_dt(xtext, "SELECT computer FROM computer " & xwhere & " AND DotNetFramework like '%" & v_net & ".%' ORDER BY computer")
                    If rs5.Rows.Count > 0 Then
                        xListe = ""
                        For i2 = 0 To rs5.Rows.Count - 1
                            xListe = xListe & rs5.Rows(i2)("computer") & ", "
                        Next
                        xListe = Left(xListe, Len(xListe) - 2)
                        v_body = v_body & " (" & xListe & ")"
                    End If
                End If
                v_body = v_body & "</span><br>"
            End If
        Next


        ' Adobe Photoshop
        xtext = ""
        ' The software sections join computer_sw to computer so that xwhere, written against
        ' computer columns, applies. Each matching entry is counted per Version. This first
        ' section prints counts only, with no name lists.
        dt_net = h_db_dt(xtext, "SELECT computer_sw.Version, Count(computer_sw.computer) AS Anz FROM computer_sw INNER JOIN computer ON computer_sw.computer = computer.Computer " & xwhere & " AND Beschreibung Like 'Adobe photoshop%' GROUP BY computer_sw.Version ORDER BY computer_sw.Version")
        If dt_net.Rows.Count > 0 Then
            v_body = v_body & "<br><span class =""2"">Adobe Photoshop</a1><br>"
            For i = 0 To dt_net.Rows.Count - 1
                v_body = v_body & "<span class =""4"">" & dt_net.Rows(i)("Version") & ": " & dt_net.Rows(i)("anz") & "</span><br>"
            Next
        End If

        ' v_where2 holds the product filter for each software section below. These sections share
        ' one shape: version and count, plus the computer names when the count is below xOK.
        Dim v_where2 As String
        ' Adobe Flash AX
        v_where2 = " AND Beschreibung Like 'Adobe Flash Player%ActiveX%' "

        xtext = ""
        dt_net = h_db_dt(xtext, "SELECT computer_sw.Version, Count(computer_sw.computer) AS Anz FROM computer_sw INNER JOIN computer ON computer_sw.computer = computer.Computer " & xwhere & v_where2 & " GROUP BY computer_sw.Version ORDER BY computer_sw.Version")
        If dt_net.Rows.Count > 0 Then
            v_body = v_body & "<br><span class =""2"">Adobe Flash Active X</a1><br>"
            For i = 0 To dt_net.Rows.Count - 1
                v_body = v_body & "<span class =""4"">" & dt_net.Rows(i)("Version") & ": " & dt_net.Rows(i)("anz")
                If dt_net.Rows(i)("anz") < xOK Then
                    xtext = ""
                    ' The names query repeats the same filters plus the exact version of this row,
                    ' quoted with sql_quote. Its rows therefore add up to the count just printed.
                    rs5 = h_db_dt(xtext, "SELECT computer_sw.computer FROM computer_sw INNER JOIN computer ON computer_sw.computer = computer.Computer " & xwhere & v_where2 & " AND  computer_sw.version = '" & sql_quote(dt_net.Rows(i)("Version")) & "' ORDER BY computer_sw.computer")
                    If rs5.Rows.Count > 0 Then
                        xListe = ""
                        For i2 = 0 To rs5.Rows.Count - 1
                            xListe = xListe & rs5.Rows(i2)("computer") & ", "
                        Next
                        xListe = Left(xListe, Len(xListe) - 2)
                        v_body = v_body & " (" & xListe & ")"
                    End If
                End If
                v_body = v_body & "</span><br>"
            Next
        End If

        ' Adobe Flash NPAPI
        v_where2 = " AND Beschreibung Like 'Adobe Flash Player%NPAPI%' "

        xtext = ""
        dt_net = h_db_dt(xtext, "SELECT computer_sw.Version, Count(computer_sw.computer) AS Anz FROM computer_sw INNER JOIN computer ON computer_sw.computer = computer.Computer " & xwhere & v_where2 & " GROUP BY computer_sw.Version ORDER BY computer_sw.Version")
        If dt_net.Rows.Count > 0 Then
            v_body = v_body & "<br><span class =""2"">Adobe Flash NPAPI</a1><br>"
            For i = 0 To dt_net.Rows.Count - 1
                v_body = v_body & "<span class =""4"">" & dt_net.Rows(i)("Version") & ": " & dt_net.Rows(i)("anz")
                If dt_net.Rows(i)("anz") < xOK Then
                    xtext = ""
                    rs5 = h_db_dt(xtext, "SELECT computer_sw.computer FROM computer_sw INNER JOIN computer ON computer_sw.computer = computer.Computer " & xwhere & v_where2 & " AND  computer_sw.version = '" & sql_quote(dt_net.Rows(i)("Version")) & "' ORDER BY computer_sw.computer")
                    If rs5.Rows.Count > 0 Then
                        xListe = ""
                        For i2 = 0 To rs5.Rows.Count - 1
                            xListe = xListe & rs5.Rows(i2)("computer") & ", "
                        Next
                        xListe = Left(xListe, Len(xListe) - 2)
                        v_body = v_body & " (" & xListe & ")"
                    End If
                End If
                v_body = v_body & "</span><br>"
            Next
        End If


        ' Reader Acrobat DC
        v_where2 = " AND Beschreibung Like 'Adobe Acrobat Reader DC%' "

        xtext = ""
        ' The version text is taken as stored, so versions that differ only in format show up as
        ' separate lines.
        dt_net = h_db_dt(xtext, "SELECT computer_sw.Version, Count(computer_sw.computer) AS Anz FROM computer_sw INNER JOIN computer ON computer_sw.computer = computer.Computer " & xwhere & v_where2 & " GROUP BY computer_sw.Version ORDER BY computer_sw.Version")
        If dt_net.Rows.Count > 0 Then
            v_body = v_body & "<br><span class =""2"">Adobe Reader DC</a1><br>"
            For i = 0 To dt_net.Rows.Count - 1
                v_body = v_body & "<span class =""4"">" & dt_net.Rows(i)("Version") & ": " & dt_net.Rows(i)("anz")
                If dt_net.Rows(i)("anz") < xOK Then
                    xtext = ""
                    rs5 = h_db_dt(xtext, "SELECT computer_sw.computer FROM computer_sw INNER JOIN computer ON computer_sw.computer = computer.Computer " & xwhere & v_where2 & " AND  computer_sw.version = '" & sql_quote(dt_net.Rows(i)("Version")) & "' ORDER BY computer_sw.computer")
                    If rs5.Rows.Count > 0 Then
                        xListe = ""
                        For i2 = 0 To rs5.Rows.Count - 1
                            xListe = xListe & rs5.Rows(i2)("computer") & ", "
                        Next
                        xListe = Left(xListe, Len(xListe) - 2)
                        v_body = v_body & " (" & xListe & ")"
                    End If
                End If
                v_body = v_body & "</span><br>"
            Next
        End If


        ' Reader
        v_where2 = " AND Beschreibung Like 'Adobe Reader%' and Beschreibung Not Like '%DC%' "
        xtext = ""
        ' The Not Like '%DC%' condition keeps entries already counted in the previous section out
        ' of this one.
        dt_net = h_db_dt(xtext, "SELECT computer_sw.Version, Count(computer_sw.computer) AS Anz FROM computer_sw INNER JOIN computer ON computer_sw.computer = computer.Computer " & xwhere & v_where2 & " GROUP BY computer_sw.Version ORDER BY computer_sw.Version")
        If dt_net.Rows.Count > 0 Then
            v_body = v_body & "<br><span class =""2"">Adobe Reader</a1><br>"
            For i = 0 To dt_net.Rows.Count - 1
                v_body = v_body & "<span class =""4"">" & dt_net.Rows(i)("Version") & ": " & dt_net.Rows(i)("anz")
                If dt_net.Rows(i)("anz") < xOK Then
                    xtext = ""
                    rs5 = h_db_dt(xtext, "SELECT computer_sw.computer FROM computer_sw INNER JOIN computer ON computer_sw.computer = computer.Computer " & xwhere & v_where2 & " AND  computer_sw.version = '" & sql_quote(dt_net.Rows(i)("Version")) & "' ORDER BY computer_sw.computer")
                    If rs5.Rows.Count > 0 Then
                        xListe = ""
                        For i2 = 0 To rs5.Rows.Count - 1
                            xListe = xListe & rs5.Rows(i2)("computer") & ", "
                        Next
                        xListe = Left(xListe, Len(xListe) - 2)
                        v_body = v_body & " (" & xListe & ")"
                    End If
                End If
                v_body = v_body & "</span><br>"
            Next
        End If


        ' Acrobat Professional
        v_where2 = " AND Beschreibung Like 'Adobe Acrobat%' AND Beschreibung Not Like '%DC%' AND Beschreibung Not Like '%CPSID%' "
        xtext = ""
        ' Descriptions containing DC or CPSID are excluded so that they are not counted in this
        ' section.
        dt_net = h_db_dt(xtext, "SELECT computer_sw.Version, Count(computer_sw.computer) AS Anz FROM computer_sw INNER JOIN computer ON computer_sw.computer = computer.Computer " & xwhere & v_where2 & " GROUP BY computer_sw.Version ORDER BY computer_sw.Version")
        If dt_net.Rows.Count > 0 Then
            v_body = v_body & "<br><span class =""2"">Adobe Acrobat Professional</a1><br>"
            For i = 0 To dt_net.Rows.Count - 1
                v_body = v_body & "<span class =""4"">" & dt_net.Rows(i)("Version") & ": " & dt_net.Rows(i)("anz")
                If dt_net.Rows(i)("anz") < xOK Then
                    xtext = ""
                    rs5 = h_db_dt(xtext, "SELECT computer_sw.computer FROM computer_sw INNER JOIN computer ON computer_sw.computer = computer.Computer " & xwhere & v_where2 & " AND  computer_sw.version = '" & sql_quote(dt_net.Rows(i)("Version")) & "' ORDER BY computer_sw.computer")
                    If rs5.Rows.Count > 0 Then
                        xListe = ""
                        For i2 = 0 To rs5.Rows.Count - 1
                            xListe = xListe & rs5.Rows(i2)("computer") & ", "
                        Next
                        xListe = Left(xListe, Len(xListe) - 2)
                        v_body = v_body & " (" & xListe & ")"
                    End If
                End If
                v_body = v_body & "</span><br>"
            Next
        End If


        'Java


        v_where2 = " AND Beschreibung Like 'Java %Update%' AND Beschreibung not Like '%Development Kit%' AND Beschreibung not Like '%Updater%' AND Beschreibung not Like '%JavaFX%' AND computer_sw.Hersteller like 'Oracle%'"

        xtext = ""
        ' The filter requires "Update" in the description and a Hersteller that starts with the
        ' given vendor text. It drops entries with the other excluded words, so each installation
        ' is counted once.
        dt_net = h_db_dt(xtext, "SELECT computer_sw.Version, Count(computer_sw.computer) AS Anz FROM computer_sw INNER JOIN computer ON computer_sw.computer = computer.Computer " & xwhere & v_where2 & " GROUP BY computer_sw.Version ORDER BY computer_sw.Version")
        If dt_net.Rows.Count > 0 Then
            v_body = v_body & "<br><span class =""2"">Java</a1><br>"
            For i = 0 To dt_net.Rows.Count - 1
                v_body = v_body & "<span class =""4"">" & dt_net.Rows(i)("Version") & ": " & dt_net.Rows(i)("anz")
                If dt_net.Rows(i)("anz") < xOK Then
                    xtext = ""
                    rs5 = h_db_dt(xtext, "SELECT computer_sw.computer FROM computer_sw INNER JOIN computer ON computer_sw.computer = computer.Computer " & xwhere & v_where2 & " AND  computer_sw.version = '" & sql_quote(dt_net.Rows(i)("Version")) & "' ORDER BY computer_sw.computer")
                    If rs5.Rows.Count > 0 Then
                        xListe = ""
                        For i2 = 0 To rs5.Rows.Count - 1
                            xListe = xListe & rs5.Rows(i2)("computer") & ", "
                        Next
                        xListe = Left(xListe, Len(xListe) - 2)
                        v_body = v_body & " (" & xListe & ")"
                    End If
                End If

                v_body = v_body & "</span><br>"
            Next
        End If

        'iTunes
        v_where2 = " AND Beschreibung = 'iTunes'"
        xtext = ""
        ' The description must match exactly, unlike the LIKE patterns of the other sections.
        dt_net = h_db_dt(xtext, "SELECT computer_sw.Version, Count(computer_sw.computer) AS Anz FROM computer_sw INNER JOIN computer ON computer_sw.computer = computer.Computer " & xwhere & v_where2 & " GROUP BY computer_sw.Version ORDER BY computer_sw.Version")
        If dt_net.Rows.Count > 0 Then
            v_body = v_body & "<br><span class =""2"">iTunes</a1><br>"
            For i = 0 To dt_net.Rows.Count - 1
                v_body = v_body & "<span class =""4"">" & dt_net.Rows(i)("Version") & ": " & dt_net.Rows(i)("anz")
                If dt_net.Rows(i)("anz") < xOK Then
                    xtext = ""
                    rs5 = h_db_dt(xtext, "SELECT computer_sw.computer FROM computer_sw INNER JOIN computer ON computer_sw.computer = computer.Computer " & xwhere & v_where2 & " AND  computer_sw.version = '" & sql_quote(dt_net.Rows(i)("Version")) & "' ORDER BY computer_sw.computer")
                    If rs5.Rows.Count > 0 Then
                        xListe = ""
                        For i2 = 0 To rs5.Rows.Count - 1
                            xListe = xListe & rs5.Rows(i2)("computer") & ", "
                        Next
                        xListe = Left(xListe, Len(xListe) - 2)
                        v_body = v_body & " (" & xListe & ")"
                    End If
                End If
                v_body = v_body & "</span><br>"
            Next
        End If


        'Firefox
        v_where2 = " AND Beschreibung like 'Mozilla Firefox%'"
        xtext = ""
        dt_net = h_db_dt(xtext, "SELECT computer_sw.Version, Count(computer_sw.computer) AS Anz FROM computer_sw INNER JOIN computer ON computer_sw.computer = computer.Computer " & xwhere & v_where2 & " GROUP BY computer_sw.Version ORDER BY computer_sw.Version")
        If dt_net.Rows.Count > 0 Then
            v_body = v_body & "<br><span class =""2"">Firefox</a1><br>"
            For i = 0 To dt_net.Rows.Count - 1
                v_body = v_body & "<span class =""4"">" & dt_net.Rows(i)("Version") & ": " & dt_net.Rows(i)("anz")
                If dt_net.Rows(i)("anz") < xOK Then
                    xtext = ""
                    rs5 = h_db_dt(xtext, "SELECT computer_sw.computer FROM computer_sw INNER JOIN computer ON computer_sw.computer = computer.Computer " & xwhere & v_where2 & " AND  computer_sw.version = '" & sql_quote(dt_net.Rows(i)("Version")) & "' ORDER BY computer_sw.computer")
                    If rs5.Rows.Count > 0 Then
                        xListe = ""
                        For i2 = 0 To rs5.Rows.Count - 1
                            xListe = xListe & rs5.Rows(i2)("computer") & ", "
                        Next
                        xListe = Left(xListe, Len(xListe) - 2)
                        v_body = v_body & " (" & xListe & ")"
                    End If
                End If
                v_body = v_body & "</span><br>"
            Next
        End If

        'Chrome

        v_where2 = " AND Beschreibung like 'Google Chrome'"


        xtext = ""
        ' The pattern has no wildcard, so LIKE acts as an exact, case-dependent match on the
        ' description.
        dt_net = h_db_dt(xtext, "SELECT computer_sw.Version, Count(computer_sw.computer) AS Anz FROM computer_sw INNER JOIN computer ON computer_sw.computer = computer.Computer " & xwhere & v_where2 & " GROUP BY computer_sw.Version ORDER BY computer_sw.Version")
        If dt_net.Rows.Count > 0 Then
            v_body = v_body & "<br><span class =""2"">Google Chrome</a1><br>"
            For i = 0 To dt_net.Rows.Count - 1
                v_body = v_body & "<span class =""4"">" & dt_net.Rows(i)("Version") & ": " & dt_net.Rows(i)("anz")
                If dt_net.Rows(i)("anz") < xOK Then
                    xtext = ""
                    rs5 = h_db_dt(xtext, "SELECT computer_sw.computer FROM computer_sw INNER JOIN computer ON computer_sw.computer = computer.Computer " & xwhere & v_where2 & " AND  computer_sw.version = '" & sql_quote(dt_net.Rows(i)("Version")) & "' ORDER BY computer_sw.computer")
                    If rs5.Rows.Count > 0 Then
                        xListe = ""
                        For i2 = 0 To rs5.Rows.Count - 1
                            xListe = xListe & rs5.Rows(i2)("computer") & ", "
                        Next
                        xListe = Left(xListe, Len(xListe) - 2)
                        v_body = v_body & " (" & xListe & ")"
                    End If
                End If
                v_body = v_body & "</span><br>"
            Next
        End If


        'Corel
        xtext = ""
        ' Counts only, without name lists, like the first software section.
        dt_net = h_db_dt(xtext, "SELECT computer_sw.Version, Count(computer_sw.computer) AS Anz FROM computer_sw INNER JOIN computer ON computer_sw.computer = computer.Computer " & xwhere & " AND Beschreibung Like 'Corel%Graphics%' GROUP BY computer_sw.Version ORDER BY computer_sw.Version")
        If dt_net.Rows.Count > 0 Then
            v_body = v_body & "<br><span class =""2"">Corel Draw</a1><br>"
            For i = 0 To dt_net.Rows.Count - 1
                v_body = v_body & "<span class =""4"">" & dt_net.Rows(i)("Version") & ": " & dt_net.Rows(i)("anz") & "</span><br>"
            Next
        End If

        'SQL

        Dim dtSQL As New DataTable

        xtext = ""
        ' Groups by both the server text and SQLServer_Version but shows only the server text, so
        ' the same text can appear on more than one line. Rows are ordered by version.
        dtSQL = h_db_dt(xtext, "SELECT SQLServer, Count(computer.Computer) AS Anz FROM computer " & xwhere & " GROUP BY computer.SQLServer , SQLServer_Version HAVING SQLServer Is Not Null ORDER BY SQLServer_Version ")
        If dtSQL.Rows.Count > 0 Then
            v_body = v_body & "<br><span class =""2"">MS SQL-Server</a1><br>"

            For i = 0 To dtSQL.Rows.Count - 1
                ' Blank server values are skipped; null values are already removed by HAVING.
                If Len(Trim(dtSQL.Rows(i)("SQLServer"))) <> 0 Then
                    v_body = v_body & "<span class =""4"">" & dtSQL.Rows(i)("SQLserver") & ": " & dtSQL.Rows(i)("anz") & "</span><br>"
                End If
            Next

        End If

        'Detected

        v_body = v_body & "<br><h1>Detected</h1>"

        ' Detected items use the same "since" time y as the domain section. If no domain is
        ' configured, y still comes from the check of letztes_Statusmail at the start.
        Detected_dt_fill(y)


        'Autostart

        dv1 = New DataView

        ' dt_Detected is split by its Typ column into five fixed groups. Each group writes a
        ' heading only when it has rows, then one line per entry: detection value, computer and
        ' product text.
        With dv1
            .Table = dt_Detected
            .RowFilter = "Typ='Autostart'"
        End With


        If dv1.Count > 0 Then v_body = v_body & "<span class =""2"">Autostart</a1><br>"


        Dim xProd As String

        For i = 0 To dv1.Count - 1
            xProd = ""

            ' Hersteller and Text are joined with a space and trimmed, so an empty Hersteller
            ' leaves just the text: "" & " " & "Tool" becomes "Tool".
            xProd = Trim(nz_dv(dv1, i, "Hersteller", "") & " " & nz_dv(dv1, i, "Text", ""))
            v_body = v_body & "<span class =""4"">" & dv1(i)("Detected") & " " & dv1(i)("Computer") & ": " & xProd & "</span><br>"

        Next

        ' The blank line follows only a non-empty group, so empty groups leave no gap.
        If dv1.Count > 0 Then v_body = v_body & "<br>"


        'Software

        dv1 = New DataView

        With dv1
            .Table = dt_Detected
            .RowFilter = "Typ='Software'"
        End With


        If dv1.Count > 0 Then v_body = v_body & "<span class =""2"">Software</a1><br>"


        For i = 0 To dv1.Count - 1
            xProd = ""
            ' Same layout as the autostart group: Hersteller and Text joined and trimmed.
            xProd = Trim(nz_dv(dv1, i, "Hersteller", "") & " " & nz_dv(dv1, i, "Text", ""))

            v_body = v_body & "<span class =""4"">" & dv1(i)("Detected") & " " & dv1(i)("Computer") & ": " & xProd & "</span><br>"

        Next

        If dv1.Count > 0 Then v_body = v_body & "<br>"

        'Services

        dv1 = New DataView

        With dv1
            .Table = dt_Detected
            .RowFilter = "Typ='Services'"
        End With


        If dv1.Count > 0 Then v_body = v_body & "<span class =""2"">Services</a1><br>"


        For i = 0 To dv1.Count - 1
            xProd = ""
            ' Service entries use the same combined Hersteller and Text as the two groups above.
            xProd = Trim(nz_dv(dv1, i, "Hersteller", "") & " " & nz_dv(dv1, i, "Text", ""))

            v_body = v_body & "<span class =""4"">" & dv1(i)("Detected") & " " & dv1(i)("Computer") & ": " & xProd & "</span><br>"

        Next

        If dv1.Count > 0 Then v_body = v_body & "<br>"


        'RD_Users

        dv1 = New DataView

        With dv1
            .Table = dt_Detected
            .RowFilter = "Typ='RD_Users'"
        End With


        If dv1.Count > 0 Then v_body = v_body & "<span class =""2"">RD Users</a1><br>"


        For i = 0 To dv1.Count - 1
            xProd = ""
            ' RD_Users entries show only the Text column, without Hersteller.
            xProd = nz_dv(dv1, i, "Text", "")
            v_body = v_body & "<span class =""4"">" & dv1(i)("Detected") & " " & dv1(i)("Computer") & ": " & xProd & "</span><br>"

        Next

        If dv1.Count > 0 Then v_body = v_body & "<br>"


        'Admins

        dv1 = New DataView

        With dv1
            .Table = dt_Detected
            .RowFilter = "Typ='Admins'"
        End With


        If dv1.Count > 0 Then v_body = v_body & "<span class =""2"">Admins</a1><br>"


        For i = 0 To dv1.Count - 1
            xProd = ""
            ' Admins entries, like RD_Users, show only the Text column.
            xProd = nz_dv(dv1, i, "Text", "")
            v_body = v_body & "<span class =""4"">" & dv1(i)("Detected") & " " & dv1(i)("Computer") & ": " & xProd & "</span><br>"

        Next

        If dv1.Count > 0 Then v_body = v_body & "<br>"




        ' The footer records the program version, the computer that ran the report and the current
        ' directory, so a mail can be traced to its source.
        v_body &= "<br><br><span class =""4"">Version " & v_version & ", gestartet von " & v_computername & " - " & h_current_dir() & " </span><br>"


        v_body = v_body & "</body></html>"

        ' The subject marks domain changes. The same flag sets the mail priority in send_mail.
        If v_Änderungen = False Then
            v_subject = "Client Auswertung"
        Else
            v_subject = "Client Auswertung - DOMAIN ÄNDERUNGEN"
        End If

        ' All address arguments are empty, so send_mail takes the sender and recipients from
        ' einstellungen. If sending fails or the settings are incomplete, letztes_Statusmail keeps
        ' its old value, and the next run reports the same changes again together with newer ones.
        If send_mail("", "", "", "", v_subject, True, v_body, v_Änderungen) Then
            xtext = ""
            ' The stored value is the time the report started, so a change made while it was built
            ' or sent falls into the next run's "since" window.
            h_db_execute_sql(xtext, "update einstellungen set letztes_Statusmail = " & h_sql_datum(v_beginn, v_db_typ))
        End If


        ' Runs whether or not the mail went out.
        Allgemein.status_ausblenden()
    End Function

    ''' <summary>
    ''' Doubles single quotes so that a value can be placed inside a '...' SQL literal; for example,
    ''' a'b becomes a''b. Concatenating with "" turns Nothing into an empty string.
    ''' </summary>
    Private Function sql_quote(x As Object) As String
        Return Replace(x & "", "'", "''")
    End Function

    ''' <summary>
    ''' Sends one message using the SMTP settings in the first einstellungen row and returns True
    ''' only after client.Send returns without an exception. Empty from, to and cc arguments are
    ''' filled from SMTP_from, SMTP_To and SMTP_cc. A missing server, sender or recipient setting
    ''' leaves early with False and a status message.
    ''' </summary>
    Public Function send_mail(xfrom As String, xto As String, xcc As String, xbcc As String, xsubject As String, xhtml As Boolean, xbody As String, ximportance As Boolean) As Boolean

        Allgemein.status_anzeigen(50, "*", "Mail versenden ...")

        Dim rtn As Boolean = False

        Dim dt As New DataTable
        Dim xtext As String = ""

        ' Only Rows(0) is read below. If the table has no row, the first access inside the Try
        ' throws, and the Catch reports it.
        dt = h_db_dt(xtext, "select * from einstellungen")

        Try

            'Objektvariable deklarieren:

            Dim client As New System.Net.Mail.SmtpClient()
            ' Client and message are created before the checks. Exit Try leaves them unsent, and
            ' rtn stays False.
            Dim message As New System.Net.Mail.MailMessage

            ' The three required settings are checked in order, and the first null one stops the
            ' send with its own message.
            If IsDBNull(dt.Rows(0)("SMTP_Server")) Then
                Allgemein.status_anzeigen(50, "*", "Mail versenden ...", "Kein SMTP-Server definiert.")
                Exit Try
            End If

            If IsDBNull(dt.Rows(0)("SMTP_from")) Then
                Allgemein.status_anzeigen(50, "*", "Mail versenden ...", " SMTP-From nicht definiert.")
                Exit Try
            End If

            If IsDBNull(dt.Rows(0)("SMTP_To")) Then
                Allgemein.status_anzeigen(50, "*", "Mail versenden ...", " SMTP-To nicht definiert.")
                Exit Try
            End If


            'Timeout wird nicht verwendet:
            'Das kann zu Problemen führen, wenn der Mailserver länger für das Senden benötigt

            'Ermitteln, welcher SMTP-Server verwendet werden soll:
            Dim v_SMTP_Server As String = dt.Rows(0)("SMTP_Server")
            Dim v_Port As Integer = 25
            ' The port and the SSL flag come from einstellungen, with 25 and False passed in for
            ' those columns.
            v_Port = class_h_db.nz(dt, 0, "SMTP_Server_Port", 25)

            'E-Mail-Konto ermitteln für den MailServer-Login:
            Dim mail_user = ""
            Dim mail_pwd = ""
            Dim mail_SSL As Boolean = class_h_db.nz(dt, 0, "SMTP_SSL", False)

            'Absender ermitteln, wenn noch nicht vorhanden. Kann aus der Datenbank stammen
            'oder auch per Parameter übergeben werden.
            If xfrom = "" Then xfrom = dt.Rows(0)("SMTP_from")

            ' A non-empty argument takes precedence, so a given xto ignores SMTP_To entirely.
            If xto = "" Then xto = dt.Rows(0)("SMTP_to")

            If xto <> "" Then

                ' A single address without ";" is added directly after trimming.
                If InStr(xto, ";") = 0 Then

                    message.To.Add(Trim(xto))

                Else

                    ' Appending ";" makes Split end with an empty element, which the loop skips by
                    ' stopping at UBound - 1. "a@x; b@x" becomes "a@x; b@x;", splits into "a@x", "
                    ' b@x" and "", and the two trimmed addresses are added. Empty parts, as in
                    ' "a@x;;b@x", fail the Trim test and are skipped.
                    If Right(xto, 1) <> ";" Then xto = xto & ";"

                    Dim t() As String = Split(xto, ";")

                    For i = 0 To UBound(t) - 1

                        If Trim(t(i)) <> "" Then
                            message.To.Add(Trim(t(i)))
                        End If

                    Next
                End If
            End If

            ' SMTP_cc is optional, unlike SMTP_To: a null value just leaves the copy list empty.
            If xcc = "" AndAlso Not IsDBNull(dt.Rows(0)("SMTP_cc")) Then
                xcc = dt.Rows(0)("SMTP_cc")
            End If

            'cc auch unterstützen:
            If xcc <> "" Then

                If InStr(xcc, ";") = 0 Then

                    message.CC.Add(Trim(xcc))

                Else

                    ' CC addresses are split by the same rules as To addresses.
                    If Right(xcc, 1) <> ";" Then xcc = xcc & ";"

                    Dim t() As String = Split(xcc, ";")

                    For i = 0 To UBound(t) - 1

                        If Trim(t(i)) <> "" Then
                            message.CC.Add(Trim(t(i)))
                        End If

                    Next

                End If

            End If

            client.Host = v_SMTP_Server
            client.Port = v_Port

            ' SSL is only ever switched on here; a new client starts with it off.
            If mail_SSL Then client.EnableSsl = True

            If Not IsDBNull(dt.Rows(0)("mail_user")) Then mail_user = dt.Rows(0)("mail_user")
            If Not IsDBNull(dt.Rows(0)("mail_pwd")) Then mail_pwd = dt.Rows(0)("mail_pwd")

            ' Credentials are set only when both user and password are non-empty. Otherwise the
            ' client keeps its default credential settings.
            If mail_user <> "" And mail_pwd <> "" Then
                Dim cred As System.Net.NetworkCredential = New System.Net.NetworkCredential(mail_user, mail_pwd)
                client.UseDefaultCredentials = False
                client.Credentials = cred
            End If

            ' xfrom must be a well-formed address. MailAddress throws on an empty or malformed
            ' one, which ends in the Catch with rtn False.
            message.From = New MailAddress(xfrom)

            'bcc auch unterstützen:
            If xbcc <> "" Then
                ' The bcc argument is added as one string, without the ";" splitting used for To
                ' and CC. create_mail passes it empty.
                message.Bcc.Add(xbcc)
            End If

            ' Low, not Normal, is used when the flag is off, so reports without domain changes go
            ' out with low priority.
            If ximportance Then
                message.Priority = Net.Mail.MailPriority.High
            Else
                message.Priority = Net.Mail.MailPriority.Low
            End If


            message.Subject = xsubject
            message.IsBodyHtml = xhtml
            ' UTF-8 is sent base64-encoded, so the one-line HTML text keeps within the SMTP line length.
            message.BodyEncoding = System.Text.Encoding.UTF8
            message.Body = xbody

            ' Any exception from this call or from the setup above goes to the Catch and leaves
            ' rtn False.
            client.Send(message)

            rtn = True

        Catch ex As Exception

            ' Inside a Catch block, Err.Description holds the message of the caught exception,
            ' which is passed to the status display.
            Allgemein.status_anzeigen(50, "*", "Mail versenden ...", Err.Description)

        End Try

        ' True only when every step up to and including Send completed. create_mail uses this
        ' value to decide whether to store the new report time.
        Return rtn


    End Function


End Module
