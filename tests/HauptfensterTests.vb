''' <summary>
''' Filter, Einstellungen, Computerliste, Last detected, Info, Programme, PsExec, Dateien kopieren.
''' </summary>
Public Class HauptfensterTests

    ''' <summary>
    ''' Texts of the main list in display order, so array assertions also check the order of the
    ''' computers.
    ''' </summary>
    Private Function Liste() As String()
        Return myform.computer.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray
    End Function

    ''' <summary>
    ''' Reads the whole log file and returns its last line; the WScript.Shell.Run stub writes each
    ''' command there with the label WScript.Shell.Run, and the assertions match that as the line's
    ''' ending. An empty log makes Last throw.
    ''' </summary>
    Private Function Protokoll_letzte_Zeile() As String
        Return IO.File.ReadAllLines(vlog_file_name).Last
    End Function

    <Fact>
    Public Sub Filter_nach_Software_und_Filter_loeschen()
        Im_Programm(Sub()
                        Computer_einlesen("PC01")
                        ' PC02 is added with db_computer_hinzufügen instead of Computer_einlesen,
                        ' and the filter result below expects only PC01 to carry 7-Zip.
                        db_computer_hinzufügen(False, "PC02")
                        Im_Fenster(Of Filter)(Sub(f)
                                                  Assert.Contains("7-Zip 23.01", f.sw_installiert_beschreibung.Items.Cast(Of String))
                                                  ' Only a part of the offered entry 7-Zip 23.01 is
                                                  ' typed, and that is enough for PC01 to pass the
                                                  ' filter.
                                                  f.sw_installiert_beschreibung.Text = "7-Zip"
                                                  f.Button1.PerformClick()
                                              End Sub)
                        myform.Button8.PerformClick()
                        Schritte_abwarten()
                        Assert.Equal({"PC01"}, Liste())
                        myform.sql_alle.PerformClick()
                        Assert.Equal({"PC01", "PC02"}, Liste())
                        ' ein Filter, auf den kein Computer passt
                        myform.sql_computername.Text = "XY"
                        Antworten("OK")
                        ' With XY as the computer name no row matches, and the program reports
                        ' this in one message, answered by the OK above.
                        db_sql_computer_recordsource(True, False)
                        Assert.Equal({"Kein Eintrag entspricht den Kriterien."}, Meldungen)
                    End Sub)
    End Sub

    <Fact>
    Public Sub Einstellungen_werden_gespeichert_und_gelesen()
        Im_Programm(Sub()
                        ' The settings window is found by the name Form and its controls by their
                        ' names; Controls(name) gives Nothing for a missing name, so a renamed
                        ' control fails here with a NullReferenceException.
                        Im_Fenster(Of Form)(Sub(f)
                                                f.Controls("SMTP_Server").Text = "127.0.0.1"
                                                f.Controls("SMTP_Server_Port").Text = "8025"
                                                CType(f.Controls("AD_computer_Deleted"), CheckBox).Checked = False
                                                f.Controls.OfType(Of Button).First(Function(b) b.Text = "Speichern").PerformClick()
                                            End Sub, "Form")
                        myform.EinstellungenToolStripMenuItem.PerformClick()
                        Assert.Equal("127.0.0.1", class_h_db.get_string("select SMTP_Server from einstellungen"))
                        ' The port is typed as text but read back as a Long; SMTP_cc, left
                        ' untouched, stays DBNull.
                        Assert.Equal(8025L, Wert("select SMTP_Server_Port from einstellungen"))
                        Assert.False(get_boolean("select AD_computer_Deleted from einstellungen"))
                        Assert.Equal(DBNull.Value, Wert("select SMTP_cc from einstellungen"))
                    End Sub)
    End Sub

    <Fact>
    Public Sub Computer_loeschen_und_Selektierte_Computer_loeschen()
        Im_Programm(Sub()
                        Computer_einlesen("PC01")
                        ' Yes answers the delete question for the current computer PC01;
                        ' afterwards its software rows are gone and only the two seeded computers
                        ' remain in the list.
                        Antworten("Yes")
                        myform.MenuItem17.PerformClick()
                        Assert.Equal(0L, Wert("select count(*) from computer_sw"))
                        Assert.Equal({"PC02", "PC03"}, Liste())
                        myform.sql_computername.Text = "PC03"
                        db_sql_computer_recordsource(True, True)
                        Antworten("Yes", "OK")
                        myform.SelektierteComputerLöschenToolStripMenuItem.PerformClick()
                        ' Three answers go with three messages: index 2 is the result that follows
                        ' the two Yes questions, and one computer, PC02, is left.
                        Assert.Equal("1 Computer wurden gelöscht.", Meldungen(2))
                        Assert.Equal(1L, Wert("select count(*) from computer"))
                    End Sub,
                    Sub()
                        h_db_execute_sql("", "insert into computer (computer) values ('PC02')")
                        h_db_execute_sql("", "insert into computer (computer) values ('PC03')")
                    End Sub)
    End Sub

    <Fact>
    Public Sub Bemerkung_wird_beim_Verlassen_gespeichert()
        Im_Programm(Sub()
                        Computer_einlesen("PC01")
                        myform.Bemerkung.Text = "neuer Monitor bestellt"
                        Antworten("Yes")
                        ' Control.OnLeave is protected, so reflection raises the Leave event
                        ' directly without moving the focus; the Yes answers the question that
                        ' leaving the field asks.
                        GetType(Control).GetMethod("OnLeave", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(myform.Bemerkung, {EventArgs.Empty})
                        Assert.Equal("neuer Monitor bestellt", Wert("select Bemerkung from computer where computer = 'PC01'"))
                    End Sub)
    End Sub

    <Fact>
    Public Sub Computerliste_und_Werte_des_Computers_in_die_Zwischenablage()
        Im_Programm(Sub()
                        Computer_einlesen("PC01")
                        db_sql_computer_recordsource(True, True)
                        myform.Button14.PerformClick()
                        ' Button14 copies one line per listed computer, with its name and
                        ' operating system separated by a tab and the line ended by CRLF.
                        Assert.Equal("PC01" & vbTab & "Microsoft Windows 10 Pro" & vbCrLf, Clipboard.GetText())
                        ' computer_select makes PC01 the current computer before Button17 copies
                        ' its values as lines of name, tab and value.
                        myform.computer_select("PC01")
                        myform.Button17.PerformClick()
                        Assert.Contains("Modell" & vbTab & "OptiPlex 7060" & vbCrLf, Clipboard.GetText())
                    End Sub)
    End Sub

    <Fact>
    Public Sub Last_detected_zeigt_die_neu_erkannten_Eintraege()
        Dim zeilen As New List(Of String)
        Im_Programm(Sub()
                        Computer_einlesen("PC01")
                        Im_Fenster(Of Detected)(Sub(f)
                                                    For Each r As DataRow In CType(f.DataGridView1.DataSource, DataTable).Rows
                                                        zeilen.Add(r("Typ") & ":" & r("Text"))
                                                    Next
                                                    f.Close()
                                                End Sub)
                        myform.LastDetectedToolStripMenuItem.PerformClick()
                        Schritte_abwarten()
                        ' The rows are sorted before the comparison, so the grid's row order does
                        ' not matter; the five entries are PC01's admin, two services and two
                        ' programs.
                        Assert.Equal({"Admins:Administrator", "Services:Druckwarteschlange", "Services:Windows Update", "Software:7-Zip 23.01", "Software:Java 8 Update 351"}, zeilen.OrderBy(Function(x) x))
                    End Sub)
    End Sub

    <Fact>
    Public Sub Info_zeigt_die_Version_und_Beenden_schliesst_das_Fenster()
        Dim titel As String = ""
        Im_Programm(Sub()
                        Im_Fenster(Of hilfe)(Sub(f)
                                                 titel = f.Text
                                                 f.Button1.PerformClick()
                                             End Sub)
                        myform.InfoToolStripMenuItem1.PerformClick()
                        Assert.Equal("Remote Info Ver 1.85", titel)
                        myform.BeendenToolStripMenuItem.PerformClick()
                        ' Beenden closes the main form, which leaves it disposed.
                        Assert.True(myform.IsDisposed)
                    End Sub)
    End Sub

    <Fact>
    Public Sub Eventviewer_Explorer_und_Remote_Desktop_starten_das_Windows_Programm()
        Im_Programm(Sub()
                        Computer_einlesen("PC01")
                        myform.Button_eventvwr.PerformClick()
                        Assert.EndsWith("WScript.Shell.Run: eventvwr \\PC01", Protokoll_letzte_Zeile())
                        myform.Button2.PerformClick()
                        Assert.EndsWith("WScript.Shell.Run: \\PC01\C$", Protokoll_letzte_Zeile())
                        myform.Button5.PerformClick()
                        Assert.EndsWith("WScript.Shell.Run: mstsc -v:PC01 /F -console", Protokoll_letzte_Zeile())
                        ' ohne Laufwerk
                        myform.drive.DataSource = Nothing
                        myform.drive.Text = ""
                        Antworten("OK")
                        myform.Button2.PerformClick()
                        Assert.Equal({"Es wurde kein Drive gewählt."}, Meldungen)
                    End Sub)
    End Sub

    <Fact>
    Public Sub PsExec_startet_den_Befehl_der_Vorgabe()
        Im_Programm(Sub()
                        Computer_einlesen("PC01")
                        Reiter_zeigen(myform.psexec_cbo)
                        myform.psexec_cbo.Focus()
                        ' Entry 6 of the presets fills the command box with dir c:\; the psexec
                        ' click then runs it on PC01 after cmd /k.
                        myform.psexec_cbo.SelectedIndex = 6
                        Assert.Equal("dir c:\", myform.psexec_tbx.Text)
                        Klicken(myform.psexec_btn)
                        Assert.EndsWith("WScript.Shell.Run: psexec \\PC01 cmd /k dir c:\", Protokoll_letzte_Zeile())
                    End Sub)
    End Sub

    <Fact>
    Public Sub Dateien_auf_den_Computer_kopieren()
        ' Ein Pfad, wie ihn der Dateidialog liefert
        Dim quelle As String = IO.Path.Combine(IO.Path.GetTempPath(), "liesmich_test.txt")
        IO.File.WriteAllText(quelle, "x")
        ' This is where the FileSystemObject stub puts \\PC01\D$\Temp: the share loses its $ and
        ' PC01\D\Temp becomes a folder under the hosts folder, here data beside the test binaries.
        ' A leftover file is deleted first, so the later Exists checks prove this run's copies.
        Dim ziel As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "PC01", "D", "Temp", "liesmich_test.txt")
        If IO.File.Exists(ziel) Then IO.File.Delete(ziel)
        Im_Programm(Sub()
                        Computer_einlesen("PC01")
                        Antworten("OK", "OK", "OK")
                        ' The first click comes before any file is listed and only gives the
                        ' message that no files were chosen.
                        Klicken(myform.Button12)
                        myform.Files.Items.Add(quelle)
                        ' A local path on the target computer; the copy is expected in the same
                        ' place as with the share path used below.
                        myform.copy_folder.Text = "D:\Temp"
                        Klicken(myform.Button12)
                        Assert.True(IO.File.Exists(ziel))
                        ' ein Netzwerkpfad als Zielordner
                        IO.File.Delete(ziel)
                        myform.copy_folder.Text = "\\PC01\D$\Temp"
                        Klicken(myform.Button12)
                        ' Three OKs for the three messages, one per click.
                        Assert.Equal({"Es wurden keine Dateien gewählt!", "1 Datei wurde kopiert", "1 Datei wurde kopiert"}, Meldungen)
                        Assert.True(IO.File.Exists(ziel))
                    End Sub)
    End Sub

End Class
