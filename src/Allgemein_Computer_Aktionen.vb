' Offers actions on the computer picked in the main form: listing logged-on users, deleting a user
' profile, preparing a software uninstall, and removing a computer's inventory records. Each
' action starts with get_computer and stops when it returns a single space. The WMI actions
' connect through wmi_zugriff to root\cimv2 before they query WMIService, using the form's user
' and pwd fields as credentials. Profile deletion runs in a fixed order: the profile is removed
' over WMI, then from dt_computer_profiles and the grid's shared view, then from the database. The
' uninstall action runs nothing itself; it fills an SW_deinstall form with a command line and
' shows it.
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

Partial Module Allgemein

    ''' <summary>
    ''' Kept between calls, so a form that h_isloaded still reports as loaded is refilled and shown
    ''' again rather than recreated.
    ''' </summary>
    Private f_sw_deinstall As SW_deinstall
    ''' <summary>
    ''' In-memory computer list; computer_löschen removes the deleted computer's row here so the
    ''' list matches the database without a reload.
    ''' </summary>
    Public dt_computer As New DataTable
    ''' <summary>
    ''' Shared view that Profile_delete rebinds to the Profiles grid after a profile is removed.
    ''' </summary>
    Public dv_computer_profiles As New DataView

    ''' <summary>
    ''' Builds one text from Win32_ComputerSystem.UserName followed by one line per logon session,
    ''' then shows it in a message box; On Error Resume Next makes a failing WMI call or property
    ''' skip only that statement, so partial results can still be shown.
    ''' </summary>
    Public Sub picture_username_Click()

        On Error Resume Next

        Dim wuser As String = ""
        Dim wpwd As String = ""

        ' Credentials are only taken when a user name is entered; otherwise both stay empty when
        ' passed to wmi_zugriff.
        If Len(myform.user.Text) > 0 Then
            wuser = myform.user.Text
            If Len(myform.user.Text) > 0 Then
                wpwd = myform.pwd.Text
            End If
        End If

        Dim txt2 As String = ""
        Dim wcomputer As String = get_computer()

        ' A single space is the "nothing selected" result that every action here checks for.
        If wcomputer = " " Then Exit Sub

        Cursor.Current = Cursors.WaitCursor

        ' WMIService is only usable after this connection succeeds, so the queries below depend on
        ' it.
        If wmi_zugriff(wcomputer, wuser, wpwd, "root\cimv2", True) = False Then
            status_anzeigen(50, "", "Angemeldete Benutzer ermitteln", "'" & wcomputer & "' ist via WMI nicht erreichbar!", False)
            Exit Sub
        End If

        Dim wmiobjects As Object
        wmiobjects = WMIService.ExecQuery("select *  from Win32_ComputerSystem")

        Dim wmiobject As Object
        Dim wmiobjects2 As Object
        Dim wmiobject2 As Object

        For Each wmiobject In wmiobjects

            ' Null UserName values are skipped so they do not break the concatenation.
            If IsDBNull(wmiobject.Username) = False Then
                txt2 = txt2 & wmiobject.Username & vbNewLine
            End If
        Next
        ' The blank separator lines are added only when a console user was found, so an empty
        ' result starts directly with the session list.
        If txt2 = "" Then
        Else
            txt2 = txt2 & vbNewLine & vbNewLine
        End If

        Dim x1 As String = ""
        Dim x2 As String = ""

        wmiobjects = WMIService.ExecQuery("select *  from Win32_LogonSession  ")

        For Each wmiobject In wmiobjects
            Dim t As String

            ' Finds the accounts that own this session through the Win32_LoggedOnUser association,
            ' where the session takes the Dependent role.
            wmiobjects2 = WMIService.ExecQuery("Associators of {Win32_LogonSession.LogonId=" & wmiobject.LogonId & "} " &
                                               "Where AssocClass=Win32_LoggedOnUser Role=Dependent")

            t = h_logontype_to_text(wmiobject.LogonType)

            ' The WMI datetime is converted and formatted day.month.year with a 24-hour time.
            Dim win_start As String = Format(h_wmidate_to_date(wmiobject.StartTime), "dd.MM.yyyy HH:mm:ss")

            Dim x As Integer = 0

            For Each wmiobject2 In wmiobjects2

                Dim n As String = ""

                If IsDBNull(wmiobject2.Name) = True Then
                    n = "unknown"
                Else
                    n = wmiobject2.Name
                End If


                ' x1 holds the previous line, so only directly repeated lines are dropped: two
                ' sessions of the same account, type and start second print once, but the same
                ' line after a different one prints again.
                x2 = n & " (" & t & "), Logon: " & win_start & vbNewLine
                If x2 <> x1 Then txt2 = txt2 & x2
                x1 = x2

                x += 1

            Next

            ' A session with no associated account is listed by its LogonId, unless its type text
            ' is "Service".
            If x = 0 Then
                If t <> "Service" Then
                    x2 = "LogonID" & wmiobject.LogonId & " (" & t & "), Logon: " & win_start & vbNewLine
                    If x2 <> x1 Then txt2 = txt2 & x2
                    x1 = x2
                End If
            End If

        Next


        Cursor.Current = Cursors.Default

        MsgBox(txt2, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Angemeldete Benutzer")

    End Sub

    ''' <summary>
    ''' Takes the SID from column 1 and the name from column 2 of the selected Profiles row, then
    ''' deletes the profile only after it finds exactly one matching Win32_UserProfile that is not
    ''' loaded and the user confirms.
    ''' </summary>
    Public Sub Profile_delete()
        Dim title As String = "Profil löschen"

        Dim wcomputer As String = get_computer()

        If wcomputer = " " Then Return

        Dim cell As DataGridCell

        Try
            ' A failure to read the current cell is treated as no selection and ends quietly.
            cell = myform.Profiles.CurrentCell
        Catch ex As Exception
            Exit Sub
        End Try

        Dim row As Integer

        Try
            row = cell.RowNumber

            Dim sid As Object
            sid = myform.Profiles(row, 1)

            Dim name As String = ""

            Try
                ' The name is only used in messages, so a failed read leaves it empty.
                name = myform.Profiles(row, 2)
            Catch ex As Exception

            End Try

            Select Case sid
                ' These are the LocalSystem, LocalService and NetworkService SIDs, whose profiles
                ' are refused.
                Case "S-1-5-20", "S-1-5-19", "S-1-5-18"
                    MsgBox("Profile von BuildIn-Users können nicht gelöscht werden.", MsgBoxStyle.Critical, title)
                    Return
                Case Else
            End Select

            myform.Cursor = Cursors.WaitCursor
            Application.DoEvents()

            Dim wuser As String = ""
            Dim wpwd As String = ""

            If Len(myform.user.Text) > 0 Then
                wuser = myform.user.Text
                If Len(myform.user.Text) > 0 Then
                    wpwd = myform.pwd.Text
                End If
            End If

            status_anzeigen(50, "Profil ermitteln", "", "", False)

            Application.DoEvents()

            If wmi_zugriff(wcomputer, wuser, wpwd, "root\cimv2", True) = False Then
                status_anzeigen(50, "*", "", "'" & wcomputer & "' ist via WMI nicht erreichbar!", False)
                Application.DoEvents()
                status_ausblenden(True)
                myform.Cursor = Cursors.Default
                Application.DoEvents()
                Exit Sub
            End If

            Dim wmiobjects As Object
            wmiobjects = WMIService.ExecQuery("Select * from Win32_UserProfile Where SID = '" & sid & "'")
            Dim wmiobject As Object

            ' Zero or several matches both abort with a status message and leave grid and database
            ' untouched.
            If wmiobjects.count > 1 Then
                status_anzeigen(50, "*", "", "Mehr als ein Profil betroffen.", False)
                Application.DoEvents()
                status_ausblenden(True)
                myform.Cursor = Cursors.Default
                Exit Sub
            ElseIf wmiobjects.count = 0 Then
                status_anzeigen(50, "*", "", "Das Profil '" & name & "' (" & sid & ") wurde nicht gefunden.", False)
                Application.DoEvents()
                status_ausblenden(True)
                myform.Cursor = Cursors.Default
                Exit Sub
            End If

            For Each wmiobject In wmiobjects
                ' A loaded profile is in use on the remote machine and is refused.
                If wmiobject.Loaded = True Then
                    status_anzeigen(50, "*", "", "Das Profil '" & name & "' (" & sid & ") ist geladen und kann nicht gelöscht werden.", False)
                    Application.DoEvents()
                    status_ausblenden(True)
                    myform.Cursor = Cursors.Default
                    Exit Sub
                End If

                ' No is the default button; any answer other than No goes ahead.
                If MsgBox("Soll das Profil '" & name & "' (" & sid & ") gelöscht werden?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, title) <> vbNo Then

                    status_anzeigen(50, "*", "Profil '" & sid & "' löschen ...", "", False)

                    Try

                        ' If the WMI delete throws, the grid and database updates below are
                        ' skipped and the Catch reports the error.
                        wmiobject.delete()

                        '--------------------------------------------------
                        'Grid aktualisieren

                        Dim dv As DataView = New DataView
                        dv.Table = dt_computer_profiles
                        ' Quotes are doubled for the filter literal; the computer column is
                        ' included because the table holds profiles of several computers.
                        dv.RowFilter = "sid='" & Replace(sid & "", "'", "''") & "' AND computer = '" & Replace(wcomputer, "'", "''") & "'"

                        ' A row is removed only when exactly one matches.
                        If dv.Count = 1 Then dv.Item(0).Delete()
                        ' Commits the deletion so the row disappears from the table instead of
                        ' staying marked as deleted.
                        dt_computer_profiles.AcceptChanges()

                        ' The shared view is rebound to show only this computer, sorted by SID.
                        With dv_computer_profiles
                            .Table = dt_computer_profiles
                            .RowFilter = "Computer = '" & wcomputer & "'"
                            .Sort = "sid"
                        End With
                        ' Rebinding resets the grid's source, so the table style has to be applied
                        ' again afterwards.
                        myform.Profiles.DataSource = dv_computer_profiles
                        frm_start_profiles_tablestyle()

                        '-------------------------------------------------------------------
                        'Datenbank aktualisieren

                        Dim stmt As String = "Delete * from computer_profiles where computer='" & Replace(wcomputer, "'", "''") & "' AND SID = '" & Replace(sid & "", "'", "''") & "'"
                        Dim e As String = ""

                        ' h_db_execute_sql reports failure by filling e; an empty e means success.
                        h_db_execute_sql(e, stmt, False)

                        If e <> "" Then
                            MsgBox("Beim Aktualisieren der Datenbank ist ein Fehler aufgetreten (" & e & ").", MsgBoxStyle.Critical, title)
                        End If

                    Catch ex As Exception
                        MsgBox("Beim Löschen des Profiles ist ein Fehler aufgetreten (" & Err.Description & ").", MsgBoxStyle.Critical, title)
                    End Try

                End If

            Next


            status_ausblenden(True)

            myform.Cursor = Cursors.Default
            Application.DoEvents()

        Catch
            status_ausblenden(True)
            myform.Cursor = Cursors.Default
            MsgBox("Beim Löschen des Profiles ist ein Fehler aufgetreten (" & Err.Description & ").", MsgBoxStyle.Critical, title)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the selected sw row (columns 1, 2, 3 for display, column 2 as the software name,
    ''' column 8 as the uninstall command) and fills an SW_deinstall form with a command line for
    ''' that software.
    ''' </summary>
    Public Sub software_deinstallieren()
        Dim wcomputer As String = get_computer()

        If wcomputer = " " Then Exit Sub

        Dim cell As DataGridCell

        Try
            cell = myform.sw.CurrentCell
        Catch ex As Exception
            Exit Sub
        End Try

        Dim row As Integer

        Try

            row = cell.RowNumber

            Dim fld1 As Object
            Dim fld2 As Object
            Dim fld3 As String
            fld1 = myform.sw(row, 1)
            fld2 = myform.sw(row, 2)
            fld3 = myform.sw(row, 3) & ""

            Dim uninstallstring As String = myform.sw(row, 8) & ""

            myform.Cursor = Cursors.WaitCursor
            Application.DoEvents()

            status_anzeigen(50, "Software '" & fld2 & "' ermitteln", "", "", False)

            Application.DoEvents()

            ' Unlike the other actions, the form's user and password are passed to wmi_zugriff as
            ' entered, even when empty.
            If wmi_zugriff(wcomputer, myform.user.Text, myform.pwd.Text, "root\cimv2", True) = False Then
                status_anzeigen(50, "*", "", "'" & wcomputer & "' ist via WMI nicht erreichbar!", False)
                Application.DoEvents()
                status_ausblenden(True)
                myform.Cursor = Cursors.Default
                Application.DoEvents()
                Exit Sub
            End If

            '----------------------------------------------
            'WMI-Zugriff testen
            Dim wmiobjects As Object
            Dim wmi_check As Boolean = False
            Try
                If wmi_check = True Then
                    wmiobjects = WMIService.ExecQuery("Select * from Win32_Product Where Name = '" & fld2 & "'")
                    If wmiobjects.count > 1 Then
                        status_anzeigen(50, "*", "", "Mehr als eine Software betroffen.", False)
                        status_ausblenden(True)
                        myform.Cursor = Cursors.Default
                        Application.DoEvents()
                        Exit Sub
                    ElseIf wmiobjects.count = 0 Then
                        status_anzeigen(50, "*", "", "Software '" & fld2 & "' konnte nicht gefunden werden.", False)
                        Application.DoEvents()
                        status_ausblenden(True)
                        myform.Cursor = Cursors.Default
                        Application.DoEvents()
                        Exit Sub
                    End If
                End If

            Catch
                status_anzeigen(50, "*", "", Err.Description, False)
                Application.DoEvents()
                status_ausblenden(True)
                myform.Cursor = Cursors.Default
                Application.DoEvents()
                Exit Sub
            End Try

            ' The status display is hidden before the form opens, since the form takes over from
            ' here.
            status_ausblenden(True)
            myform.Cursor = Cursors.Default
            Application.DoEvents()

            '--------------------------------------------
            'formular aufrufen
            If h_isloaded("SW_deinstall") = False Then
                ' A new form is created only when none is loaded; otherwise the existing instance
                ' is overwritten and shown again.
                f_sw_deinstall = New SW_deinstall
            End If

            f_sw_deinstall.Label1.Text = fld1
            f_sw_deinstall.Label2.Text = fld2 & " " & fld3

            '--------------------------------------------
            'Systempfad ergänzen
            Dim WSystemdir As String = h_get_db_wert_string("select Windowsverzeichnis from computer where computer ='" & Replace(wcomputer, "'", "''") & "'")
            ' Ensures a trailing backslash, so "C:\Windows" becomes "C:\Windows\system32\".
            If Right(WSystemdir, 1) <> "\" Then WSystemdir &= "\"
            WSystemdir &= "system32\"

            ' MSI removal commands get the remote Windows directory in front and a silent switch
            ' at the end, e.g. "MsiExec.exe /X{…}" becomes "C:\Windows\system32\MsiExec.exe /X{…}
            ' /qn".
            If Left(uninstallstring, Len("MsiExec.exe /X{")) = "MsiExec.exe /X{" Then
                uninstallstring = WSystemdir & uninstallstring & " /qn"
            End If
            ' An /I command is turned into the /X form before the same prefix and suffix are
            ' added; it cannot also match the first check, since that one needs "MsiExec.exe /X{"
            ' at the start.
            If Left(uninstallstring, Len("MsiExec.exe /I{")) = "MsiExec.exe /I{" Then
                uninstallstring = Replace(uninstallstring, " /I{", " /X{")
                uninstallstring = WSystemdir & uninstallstring & " /qn"
            End If

            ' Commands in any other form are shown unchanged.
            f_sw_deinstall.TextBox1.Text = uninstallstring
            '---------------------------------------------------------------------

            f_sw_deinstall.Show()
            f_sw_deinstall.Button1.Focus()


        Catch

        End Try

    End Sub

    '--------------------------------------------------------

    Sub computer_anzeigen(xpc As String)
        ' An empty name is ignored, and errors raised while showing the computer are swallowed.
        If xpc = "" Then Exit Sub
        Try
            db_computer_anzeigen(xpc)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' With an empty xpc it deletes the selected computer after confirmation and then resets the
    ''' display; with a given name it skips the prompt and the display reset.
    ''' </summary>
    Sub computer_löschen(xpc As String, xsilent As Boolean)
        Dim local As Boolean = True
        If xpc = "" Then
            xpc = get_computer()
            If xpc = " " Then Exit Sub
            If MsgBox("Soll der Computer '" & xpc & "' gelöscht werden?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Löschen") = vbNo Then Exit Sub
        Else
            local = False
        End If

        ' The doubled quotes serve both the SQL statements and the DataView filter below.
        xpc = Replace(xpc, "'", "''")

        Dim e As String = ""

        'Tabelle Computer loeschen
        h_db_execute_sql(e, "delete * from computer where Computer = '" & xpc & "'", False)
        ' Only the first delete can stop the method, and only when not silent; the errors of the
        ' later table deletes are not checked.
        If xsilent = False Then
            If e <> "" Then
                MsgBox("Fehler beim Löschen: " & e, MsgBoxStyle.Critical, "Löschen")
                Exit Sub
            End If
        End If

        'Tabelle Computer_Admins loeschen
        h_db_execute_sql(e, "delete * from computer_admins where Computer = '" & xpc & "'", False)

        'Tabelle Computer_autostart loeschen
        h_db_execute_sql(e, "delete * from computer_autostart where Computer = '" & xpc & "'", False)

        'Tabelle Computer_disks loeschen
        h_db_execute_sql(e, "delete * from computer_disks where Computer = '" & xpc & "'", False)

        'Tabelle Computer_drives loeschen
        h_db_execute_sql(e, "delete * from computer_drives where Computer = '" & xpc & "'", False)

        'Tabelle Computer_drucker loeschen
        h_db_execute_sql(e, "delete * from computer_drucker where Computer = '" & xpc & "'", False)

        'Tabelle Computer_laufwerke loeschen
        h_db_execute_sql(e, "delete * from computer_laufwerke where Computer = '" & xpc & "'", False)

        'Tabelle Computer_netz loeschen
        h_db_execute_sql(e, "delete * from computer_netz where Computer = '" & xpc & "'", False)

        'Tabelle Computer_outlook loeschen
        h_db_execute_sql(e, "delete * from computer_outlook where Computer = '" & xpc & "'", False)

        'Tabelle Computer_partitions loeschen
        h_db_execute_sql(e, "delete * from computer_partitions where Computer = '" & xpc & "'", False)

        'Tabelle Computer_patches loeschen
        h_db_execute_sql(e, "delete * from computer_patches where Computer = '" & xpc & "'", False)

        'Tabelle Computer_pnp loeschen
        h_db_execute_sql(e, "delete * from computer_pnp where Computer = '" & xpc & "'", False)

        'Tabelle Computer_services loeschen
        h_db_execute_sql(e, "delete * from computer_services where Computer = '" & xpc & "'", False)

        'Tabelle Computer_shares loeschen
        h_db_execute_sql(e, "delete * from computer_shares where Computer = '" & xpc & "'", False)

        'Tabelle Computer_sw loeschen
        h_db_execute_sql(e, "delete * from computer_sw where Computer = '" & xpc & "'", False)

        'Tabelle Computer_user loeschen
        h_db_execute_sql(e, "delete * from computer_user where Computer = '" & xpc & "'", False)

        'Tabelle Computer_username loeschen
        h_db_execute_sql(e, "delete * from computer_username where Computer = '" & xpc & "'", False)

        'Tabelle Computer_profiles loeschen
        h_db_execute_sql(e, "delete * from computer_profiles where Computer = '" & xpc & "'", False)

        'Tabelle Computer_RD_Users loeschen
        h_db_execute_sql(e, "delete * from computer_RD_Users where Computer = '" & xpc & "'", False)

        Dim dv As DataView = New DataView
        dv.Table = dt_computer
        dv.RowFilter = "computer = '" & xpc & "'"
        ' The in-memory row is removed only when exactly one matches, and AcceptChanges commits
        ' it.
        If dv.Count = 1 Then dv.Item(0).Delete()
        dt_computer.AcceptChanges()

        If local = True Then
            ' Only an interactive delete reloads the computer source and clears the current
            ' display.
            db_sql_computer_recordsource(True, True)
            einlesen_zurücksetzen(False)
            anzeige_leeren()
        End If
    End Sub


End Module
