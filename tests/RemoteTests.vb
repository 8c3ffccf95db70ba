''' <summary>
''' Aktionen auf dem gewählten Computer über WMI.
''' </summary>
Public Class RemoteTests

    ''' <summary>
    ''' Eine Abfrage auf dem Test-Host, so wie das Programm WMI anspricht.
    ''' </summary>
    Private Function Wmi_werte(ByVal xpc As String, ByVal xwql As String, ByVal xeigenschaft As String) As List(Of String)
        ' Reads WMI directly, bypassing the program, so a test can check the real effect of an
        ' action on the host.
        Dim liste As New List(Of String)
        For Each o As Object In GetObject("winmgmts:\\" & xpc).ExecQuery(xwql)
            ' CallByName reads the property late-bound, and the & "" turns a Nothing value into an
            ' empty string.
            liste.Add(CallByName(o, xeigenschaft, CallType.Get) & "")
        Next
        Return liste
    End Function

    <Fact>
    Public Sub Menue_Werte_einlesen_liest_den_gewaehlten_Computer()
        Im_Programm(Sub()
                        db_computer_hinzufügen(False, "PC01")
                        ' Reloads the computer list so the just-added PC01 can be selected.
                        db_sql_computer_recordsource(True, True)
                        myform.computer_select("PC01")
                        myform.WerteEinlesenToolStripMenuItem.PerformClick()
                        ' The model comes from WMI on PC01, which proves the menu read the
                        ' selected computer and stored the result.
                        Assert.Equal("OptiPlex 7060", Wert("select Modell from computer where computer = 'PC01'"))
                    End Sub)
    End Sub

    <Fact>
    Public Sub Einlesen_aller_Computer_uebergeht_unerreichbare_und_endet_mit_Abbrechen()
        Im_Programm(Sub()
                        myform.AD_AccountEnabled.Checked = False
                        ' The first pass reads every computer. The reachable PC01 gets a
                        ' zuletzt_erreicht time, while the unreachable PC09 stays null and does
                        ' not stop the run.
                        einlesen_alle_start(True, False)
                        Assert.NotEqual(DBNull.Value, Wert("select zuletzt_erreicht from computer where computer = 'PC01'"))
                        Assert.Equal(DBNull.Value, Wert("select zuletzt_erreicht from computer where computer = 'PC09'"))
                        ' Abbrechen im Statusfenster: nach dem ersten Computer (localhost) wird keiner mehr gelesen
                        h_db_execute_sql("", "update computer set zuletzt_erreicht = null")
                        ' Per the comment above, localhost is the first computer this run reads,
                        ' so cancelling during computer 1 leaves PC01 unread.
                        h_db_execute_sql("", "insert into computer (computer) values ('localhost')")
                        AddHandler f_status.Label1.TextChanged, Sub()
                                                                    ' Clicks Button1 on the status window as soon as the
                                                                    ' label reports the first computer, which cancels
                                                                    ' the run while it is in progress.
                                                                    If f_status.Label1.Text.StartsWith("Computer einlesen 1/") Then f_status.Button1.PerformClick()
                                                                End Sub
                        ' aus dem Dialog "Werte einlesen (selektierte Computer)"
                        Im_Fenster(Of einlesen_alle)(Sub(f)
                                                         ' Unchecking the mail box stops the run from sending
                                                         ' a status mail; this test sets up no SMTP server.
                                                         f.Mail_chb.Checked = False
                                                         f.Button2.PerformClick()
                                                     End Sub)
                        myform.WerteEinelsenselektierteComputerToolStripMenuItem.PerformClick()
                        Schritte_abwarten()
                        ' localhost was reached before the cancel took effect, and PC01 was never
                        ' tried.
                        Assert.NotEqual(DBNull.Value, Wert("select zuletzt_erreicht from computer where computer = 'localhost'"))
                        Assert.Equal(DBNull.Value, Wert("select zuletzt_erreicht from computer where computer = 'PC01'"))
                    End Sub,
                    Sub()
                        h_db_execute_sql("", "insert into computer (computer) values ('PC01')")
                        h_db_execute_sql("", "insert into computer (computer) values ('PC09')")
                    End Sub)
    End Sub

    <Fact>
    Public Sub Prozess_beenden_beendet_den_Prozess_des_gewaehlten_Computers()
        Dim zeilen As Integer
        Im_Programm(Sub()
                        Computer_einlesen("PC01")
                        Im_Fenster(Of prozesse)(Sub(f)
                                                    Dim dt As DataTable = f.prozessliste.DataSource
                                                    ' The row count before the kill is kept so the
                                                    ' shrink after the double-click can be checked.
                                                    zeilen = dt.Rows.Count
                                                    ' die letzte Zeile, gewählt mit einem Klick auf ihren Kopf
                                                    Tabelle_klicken(f.prozessliste, dt.Rows.IndexOf(dt.Select("Name = 'notepad.exe'")(0)), -1)
                                                    ' OnDoubleClick is protected and a grid has no
                                                    ' PerformDoubleClick, so reflection raises the
                                                    ' double-click that asks to end the selected
                                                    ' process.
                                                    GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.prozessliste, {EventArgs.Empty})
                                                    ' The list is rebuilt after the kill, so it has
                                                    ' exactly one row fewer.
                                                    Assert.Equal(zeilen - 1, CType(f.prozessliste.DataSource, DataTable).Rows.Count)
                                                    ' ein Klick in die kürzere Liste
                                                    Try
                                                        ' A click into the shorter list must still work
                                                        ' after its rows changed.
                                                        Tabelle_klicken(f.prozessliste, 0, 0)
                                                        ' ein Klick in die Liste ohne Treffer (sie bekommt den Fokus), ein Doppelklick fragt nach keinem Prozess, er meldet den Fehler
                                                        f.suchen.Text = "gibtesnicht"
                                                        ' OnEnter is invoked on DataGrid by reflection to
                                                        ' give the filtered, empty list focus the way a real
                                                        ' click would.
                                                        GetType(DataGrid).GetMethod("OnEnter", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.prozessliste, {EventArgs.Empty})
                                                        GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.prozessliste, {EventArgs.Empty})
                                                    Finally
                                                        ' Closing in Finally lets the window close even if a
                                                        ' step above throws.
                                                        f.Close()
                                                    End Try
                                                End Sub)
                        ' die Meldung zum Doppelklick in die leere Liste wird geschlossen, welche Schaltflächen sie auch hat
                        Antworten("Yes", "OK", "")
                        ' Opens the process window, where the action registered above runs.
                        myform.Button1.PerformClick()
                        Schritte_abwarten()
                        ' The process list on PC01 had two rows before the kill.
                        Assert.Equal(2, zeilen)
                        ' The first message names the process, its ID and the computer in the kill
                        ' question.
                        Assert.Contains("'notepad.exe' (ID: 6020) auf Computer 'PC01' beenden?", Meldungen(0))
                        ' The third message is the error from the double-click into the empty
                        ' list.
                        Assert.StartsWith("Der Prozess konnte nicht beendet werden (", Meldungen(2))
                        Assert.DoesNotContain("notepad.exe", Wmi_werte("PC01", "select * from Win32_Process", "Name"))
                    End Sub)
    End Sub

    <Fact>
    Public Sub Service_stoppen_und_Status_anzeigen()
        Im_Programm(Sub()
                        Computer_einlesen("PC01")
                        ' Selects the row whose column 1 holds the service's display name.
                        Zeile_wählen(myform.Services, 1, "Druckwarteschlange")
                        Antworten("Yes", "OK", "OK")
                        ' First stop: it asks for confirmation (Yes) and stops the service.
                        myform.MenuItem14.PerformClick()
                        ' Shows the status, which is now Stopped (OK).
                        myform.MenuItem15.PerformClick()
                        ' Second stop: the service is already stopped, so there is only a notice
                        ' and no question. That is why exactly three messages are expected.
                        myform.MenuItem14.PerformClick()
                        Assert.Equal({"Soll das Service 'Druckwarteschlange' gestoppt werden?", "Status des Service 'Druckwarteschlange': Stopped",
                                      "Das Service 'Druckwarteschlange' ist bereits gestoppt!"}, Meldungen)
                    End Sub)
    End Sub

    <Fact>
    Public Sub Neustart_des_gewaehlten_Computers()
        Im_Programm(Sub()
                        Computer_einlesen("PC01")
                        Antworten("Yes", "OK")
                        myform.Button3.PerformClick()
                        ' The second message confirms the restart, after the Yes to the question.
                        Assert.Equal("PC 'PC01' wird neu gestartet", Meldungen(1))
                        ' After the restart, the reported boot time no longer equals the fixed
                        ' value given here.
                        Assert.NotEqual("20241202073412.500000+060", Wmi_werte("PC01", "select * from Win32_OperatingSystem", "LastBootUpTime")(0))
                    End Sub)
    End Sub

    <Fact>
    Public Sub Uhrzeit_anzeigen_und_setzen()
        Dim angezeigt As String = ""
        Im_Programm(Sub()
                        Computer_einlesen("PC01")
                        Im_Fenster(Of Uhrzeit)(Sub(f)
                                                   ' The label shows the remote clock, and its last ten
                                                   ' characters are the date in dd.MM.yyyy.
                                                   angezeigt = f.Uhrzeit_lbl.Text
                                                   f.uhrzeit_neu.Text = "10:20:30"
                                                   f.datum_neu.Text = "01.02.2025"
                                                   f.Button1.PerformClick()
                                               End Sub)
                        Antworten("Yes", "OK")
                        myform.UhrzeitToolStripMenuItem.PerformClick()
                        Assert.Equal(Format(Now, "dd.MM.yyyy"), Right(angezeigt, 10))
                        Assert.Equal("Die Uhrzeit wurde gesetzt.", Meldungen(1))
                        ' WMI on PC01 reports the year that was just set.
                        Assert.Equal({"2025"}, Wmi_werte("PC01", "select * from Win32_LocalTime", "Year"))
                        ' PC01 ist nicht mehr erreichbar, während das Fenster offen ist: das Setzen meldet den Fehler
                        Dim hosts As String = Environment.GetEnvironmentVariable("REMOTEINFO_HOSTS")
                        Im_Fenster(Of Uhrzeit)(Sub(f)
                                                   ' Points REMOTEINFO_HOSTS at a subfolder that does
                                                   ' not exist while the window is already open, so
                                                   ' setting the time fails.
                                                   Environment.SetEnvironmentVariable("REMOTEINFO_HOSTS", IO.Path.Combine(hosts, "fehlt"))
                                                   Hosts_vergessen()
                                                   Try
                                                       f.Button1.PerformClick()
                                                   Finally
                                                       ' Restoring the variable in Finally keeps PC01
                                                       ' reachable for later tests, even if the click
                                                       ' throws.
                                                       Environment.SetEnvironmentVariable("REMOTEINFO_HOSTS", hosts)
                                                       f.Close()
                                                   End Try
                                               End Sub)
                        Antworten("Yes", "OK")
                        myform.UhrzeitToolStripMenuItem.PerformClick()
                        Schritte_abwarten()
                        ' The first pass produced messages 0 and 1, and the confirmation here is
                        ' 2, so the error is message 3.
                        Assert.StartsWith("Die Uhrzeit konnte nicht gesetzt werden (Der RPC-Server", Meldungen(3))
                    End Sub)
    End Sub

    <Fact>
    Public Sub Angemeldete_Benutzer_mit_Anmeldeart()
        Im_Programm(Sub()
                        Computer_einlesen("PC01")
                        Antworten("OK")
                        myform.AngemeldeteBenutzerToolStripMenuItem.PerformClick()
                        ' Interactive logons are listed with their logon time.
                        Assert.Contains("mmuster (Interactive), Logon: 02.12.2024 08:01:10", Meldungen(0))
                        ' Service logons are left out of the list.
                        Assert.DoesNotContain("Service", Meldungen(0))
                    End Sub)
    End Sub

    <Fact>
    Public Sub Profil_loeschen_auf_dem_Computer_und_in_der_Datenbank()
        Im_Programm(Sub()
                        Computer_einlesen("PC01")
                        ' Selects the profile row by its SID in column 1.
                        Zeile_wählen(myform.Profiles, 1, "S-1-5-21-1-2-3-1105")
                        Antworten("Yes")
                        myform.ToolStripMenuItem1.PerformClick()
                        ' count(*) comes back as a Long, hence 0L.
                        Assert.Equal(0L, Wert("select count(*) from computer_profiles"))
                        ' The profile is gone both on the computer (through WMI) and in the table.
                        Assert.Empty(Wmi_werte("PC01", "select * from Win32_UserProfile", "SID"))
                        ' The on-screen view is emptied as well.
                        Assert.Equal(0, dv_computer_profiles.Count)
                    End Sub)
    End Sub

    <Fact>
    Public Sub Deinstallieren_fuehrt_den_Befehl_auf_dem_Computer_aus()
        Dim befehl As String = ""
        Im_Programm(Sub()
                        Computer_einlesen("PC01")
                        ' The uninstall command is built from the stored Windows directory, so the
                        ' test fixes that directory first.
                        h_db_execute_sql("", "update computer set Windowsverzeichnis = 'C:\Windows'")
                        Zeile_wählen(myform.sw, 2, "Java 8 Update 351")
                        Im_Fenster(Of SW_deinstall)(Sub(f)
                                                        ' Captures the command the dialog proposes before
                                                        ' Button1 runs it.
                                                        befehl = f.TextBox1.Text
                                                        f.Button1.PerformClick()
                                                    End Sub)
                        Antworten("Yes", "OK")
                        myform.MenuItem12.PerformClick()
                        Schritte_abwarten()
                        ' The expected command is MsiExec from system32 under the stored Windows
                        ' directory, with /X for the package and /qn for a silent run.
                        Assert.Equal("C:\Windows\system32\MsiExec.exe /X{26A24AE4-039D-4CA4-87B4-2F64180351F0} /qn", befehl)
                        ' The command shows up as a process command line on PC01, which proves it
                        ' was started there.
                        Assert.Contains(befehl, Wmi_werte("PC01", "select * from Win32_Process", "CommandLine"))
                    End Sub)
    End Sub

    <Fact>
    Public Sub Prozess_starten_unsichtbar()
        Im_Programm(Sub()
                        Computer_einlesen("PC01")
                        myform.programm_starten_text.Text = "c:\install\setup.exe /s"
                        myform.programm_hidden.Checked = True
                        Antworten("OK")
                        Klicken(myform.Button4)
                        Assert.StartsWith("'c:\install\setup.exe /s' wurde auf dem Computer 'PC01' gestartet", Meldungen(0))
                        ' WQL string literals escape backslashes, so the path is written with
                        ' doubled backslashes.
                        Assert.Contains("setup.exe", Wmi_werte("PC01", "select * from Win32_Process where ExecutablePath = 'c:\\install\\setup.exe'", "Name"))
                    End Sub)
    End Sub

    <Fact>
    Public Sub Copy_und_Install_kopiert_die_Datei_auf_den_Computer_und_startet_sie()
        Dim quelle As String = IO.Path.Combine(IO.Path.GetTempPath(), "setup_test.exe")
        IO.File.WriteAllText(quelle, "x")
        ' The copy target mirrors C:\Windows\Temp of PC01 under data\PC01 next to the test
        ' binaries.
        Dim ziel As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "PC01", "C", "Windows", "Temp", "setup_test.exe")
        ' Deleting the target first ensures the later Exists check proves this run copied the
        ' file.
        If IO.File.Exists(ziel) Then IO.File.Delete(ziel)
        Im_Programm(Sub()
                        Computer_einlesen("PC01")
                        myform.CI_Source.Text = quelle
                        myform.CI_programm.Text = "C:\Windows\Temp\setup_test.exe /S"
                        Antworten("OK")
                        Klicken(myform.Button18)
                        Assert.True(IO.File.Exists(ziel))
                        Assert.Contains("C:\Windows\Temp\setup_test.exe /S", Wmi_werte("PC01", "select * from Win32_Process", "CommandLine"))
                    End Sub)
    End Sub

    <Fact>
    Public Sub Registry_anzeigen_wechseln_und_Wert_schreiben()
        Im_Programm(Sub()
                        Computer_einlesen("PC01")
                        ' The preset text carries a label and, in brackets, the full path whose
                        ' last part is the value name; the fields below show that it was split
                        ' this way.
                        registry_vorgabe("Updates (HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\WindowsUpdate\Auto Update\AUOptions)")
                        Assert.Equal("AUOptions", myform.Reg_Key.Text)
                        Assert.Equal("1", myform.Reg_Wert.Text)
                        myform.Reg_Wert.Text = "4"
                        Antworten("Yes")
                        Klicken(myform.Button7)
                        ' After the confirmed write, the list shows the value as "name = value".
                        Assert.Contains("AUOptions = 4", myform.reg_Liste.Items.Cast(Of String))
                        ' Going back leaves the path one level up.
                        Klicken(myform.reg_pfad_back)
                        Assert.Equal("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\WindowsUpdate", myform.Reg_pfad.Text)
                        ' The parent's list holds only the subkey, written with a leading
                        ' backslash.
                        Assert.Equal({"\Auto Update"}, myform.reg_Liste.Items.Cast(Of String))
                        ' Choosing that entry appends it to the path again.
                        registry_eintrag("\Auto Update")
                        Assert.Equal("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\WindowsUpdate\Auto Update", myform.Reg_pfad.Text)
                    End Sub)
    End Sub

    <Fact>
    Public Sub Verbinden_als_wird_je_Computer_gespeichert_und_verwendet()
        Im_Programm(Sub()
                        Computer_einlesen("PC02")
                        ' PC02 rejects the current login, so the first read stops with an
                        ' access-denied status.
                        Assert.Equal("WMI Zugriff: Ungültiger Benutzername od. Passwort (Zugriff verweigert).", f_status.Label3.Text)
                        myform.RadioButton2.Checked = True
                        myform.user.Text = "TEST\verwalter"
                        myform.pwd.Text = "Geheim1"
                        ' Stores the user and password entered above for the selected computer.
                        db_computer_user_pwd_setzen()
                        Computer_einlesen("PC02")
                        ' With the stored credentials, the second read succeeds.
                        Assert.Equal("Microsoft Windows 7 Professional", Wert("select Betriebsystem from computer where computer = 'PC02'"))
                        Assert.Equal("TEST\verwalter", Wert("select verbinden_als_user from computer where computer = 'PC02'"))
                        ' das Kennwort steht verschlüsselt in der Datenbank (länger als die Spalte der Version 1); die Zeile lässt sich
                        ' laden, wie beim nächsten Start, und die Auswahl zeigt das Kennwort
                        Assert.NotEqual("Geheim1", Wert("select verbinden_als_pwd from computer where computer = 'PC02'"))
                        ' Loading the row through h_db_dt must still work with the longer value.
                        Assert.Equal(1, h_db_dt("", "select * from computer where computer = 'PC02'").Rows.Count)
                        myform.pwd.Text = ""
                        ' Selecting the computer fills the password box again from the stored
                        ' value.
                        myform.computer_select("PC02")
                        Assert.Equal("Geheim1", myform.pwd.Text)
                    End Sub)
    End Sub

    <Fact>
    Public Sub Ermittelte_Benutzer_ruecksetzen()
        Im_Programm(Sub()
                        Computer_einlesen("PC01")
                        Antworten("Yes")
                        myform.ErmittelteToolStripMenuItem.PerformClick()
                        ' Resetting empties computer_username.
                        Assert.Equal(0L, Wert("select count(*) from computer_username"))
                        ' The display field for the found users is emptied as well.
                        Assert.Equal("", GetControlFromName("info_9").Text)
                    End Sub)
    End Sub

End Class
