''' <summary>
''' Start, Aktualisierung der Datenbank, Einlesen eines Computers.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub Aktualisierung_bringt_Datenbank_von_Version_1_auf_45()
        Ausführen(Sub()
                      ' Creates a fresh database at version 1, where the update starts.
                      Datenbank_neu(False)
                      Assert.Equal(1.0, h_get_db_wert_double("select version from einstellungen"))
                      ' A computer row that exists before the update makes the migration fill
                      ' existing rows.
                      h_db_execute_sql("", "insert into computer (computer) values ('PC01')")
                      Update.update_prüfen()
                      ' Ja/Nein-Spalten sind wie in Jet nie Null
                      Assert.Equal(False, Wert("select AD_Accountdisabled from computer"))
                      ' Wert returns the stored integer as a Long, while h_get_db_wert_double
                      ' above gave 1.0.
                      Assert.Equal(45L, Wert("select version from einstellungen"))
                      Assert.Equal(10L, Wert("select count(*) from psexec"))
                      Assert.Equal(0L, Wert("select count(*) from pragma_table_info('domain_user') where name = 'accountlockout'"))
                      Assert.Equal(1L, Wert("select count(*) from pragma_table_info('computer') where name = 'Speculative_execution_HyperV'"))
                      ' eine Datenbank, die es nicht gibt, gilt nicht als verbunden
                      v_db_name = IO.Path.Combine(IO.Path.GetTempPath(), "fehlt", "remoteinfo.mdb")
                      Antworten("OK")
                      ' db_connect returns False, and the message is answered with OK.
                      Assert.False(h_db.db_connect(1, "", ""))
                      Schritte_abwarten()
                      Assert.StartsWith("Auf die Datenbank kann nicht zugegriffen werden (", Meldungen(0))
                  End Sub)
    End Sub

    <Fact>
    Public Sub Start_listet_die_Computer_der_Datenbank()
        Dim liste As New List(Of String)
        Im_Programm(Sub()
                        For Each i As ListViewItem In myform.computer.Items
                            liste.Add(i.Text & "/" & i.SubItems(1).Text)
                        Next
                        Assert.Equal("2", myform.computer_anzahl.Text)
                        ' The database is at version 45 after start.
                        Assert.Equal(45.0, h_get_db_wert_double("select version from einstellungen"))
                    End Sub,
                    Sub()
                        h_db_execute_sql("", "insert into computer (computer, Betriebsystem) values ('PC02', 'Windows 7')")
                        h_db_execute_sql("", "insert into computer (computer, Betriebsystem) values ('PC01', 'Windows 10')")
                        ' -1 is the true value of the yes/no column.
                        h_db_execute_sql("", "insert into computer (computer, Betriebsystem, AD_Accountdisabled) values ('PC03', 'Windows 10', -1)")
                    End Sub)
        ' The list leaves out PC03, whose AD account is disabled, and sorts by name: PC01 comes
        ' first although it was inserted after PC02. Subitem 1 holds the operating system.
        Assert.Equal({"PC01/Windows 10", "PC02/Windows 7"}, liste)
    End Sub

    <Fact>
    Public Sub Einlesen_schreibt_die_Werte_des_Computers_in_die_Datenbank()
        Im_Programm(Sub()
                        ' Computer hinzufügen, wählen und "Werte jetzt einlesen"
                        myform.ComputerHinzufügenToolStripMenuItem.PerformClick()
                        ' The add dialog stays open after the menu click, so it is found among the
                        ' open forms.
                        Dim f As computer1_neu = Application.OpenForms.OfType(Of computer1_neu).First
                        f.computer1.Text = "PC01"
                        f.Button1.PerformClick()
                        ' Adding also selects the new computer.
                        Assert.Equal("PC01", get_computer())
                        ' Button6 is "Werte jetzt einlesen" according to the comment above.
                        myform.Button6.PerformClick()

                        Assert.Equal("Microsoft Windows 10 Pro", Wert("select Betriebsystem from computer where computer = 'PC01'"))
                        Assert.Equal("7XK9P33", Wert("select Seriennummer from computer where computer = 'PC01'"))
                        Assert.Equal("DEAKTIVIERT", Wert("select Updates from computer where computer = 'PC01'"))
                        Assert.Equal("Arbeitsplatz", Wert("select AD_Description from computer where computer = 'PC01'"))
                        Assert.Equal(2L, Wert("select count(*) from computer_sw where computer = 'PC01'"))
                        Assert.Equal("Windows Update", Wert("select DisplayName from computer_services where computer = 'PC01' and State = 'Stopped'"))
                        Assert.Equal("10.0.0.21", Wert("select IP from computer_netz where computer = 'PC01'"))
                        Assert.Equal("Administrator", Wert("select name from computer_admins where computer = 'PC01'"))
                        Assert.Equal("TEST\mmuster", Wert("select username from computer_username where computer = 'PC01'"))
                        Assert.Equal("C:\Users\mmuster", Wert("select LocalPath from computer_profiles where computer = 'PC01'"))
                        ' A successful read stamps zuletzt_erreicht.
                        Assert.NotNull(Wert("select zuletzt_erreicht from computer where computer = 'PC01'"))
                        ' die Anzeige zeigt die eingelesenen Werte
                        Assert.Equal("Windows 10 Pro 64-Bit", GetControlFromName("info_1").Text)
                        ' The view holds the same two software rows as computer_sw.
                        Assert.Equal(2, dv_computer_sw.Count)
                    End Sub)
    End Sub

    <Fact>
    Public Sub Auswahl_zeigt_die_Werte_eines_anderen_Laufs()
        Im_Programm(Sub()
                        Computer_einlesen("PC01")
                        Computer_einlesen("PC02")
                        ' ein zweiter Lauf (/einlesen) hat PC01 später neu eingelesen
                        Wert("update computer set Modell = 'OptiPlex 7090', zuletzt_erreicht = '2099-01-01 00:00:00' where computer = 'PC01'")
                        myform.computer_select("PC01")
                        ' Selecting re-reads the row, so the display shows the changed model.
                        Assert.Equal("OptiPlex 7090", GetControlFromName("info_3").Text)
                        myform.computer_select("PC02")
                        ' The computer view holds the selected computer's row.
                        Assert.Equal("PC02", dv_computer(0)("computer"))
                        ' er hat auch PC05 (eingelesen) und PC03 (nicht erreicht) hinzugefügt, die Liste zeigt sie nach dem Filtern
                        Wert("insert into computer (computer, Modell, zuletzt_erreicht) values ('PC05', 'ThinkCentre M70', '2099-01-01 00:00:00')")
                        Wert("insert into computer_sw (computer, Beschreibung) values ('PC05', 'Firefox')")
                        Wert("insert into computer (computer) values ('PC03')")
                        ' Reloads the list so PC05 and PC03 appear.
                        db_sql_computer_recordsource(True, True)
                        ' ein Fehlerfenster wird geschlossen, damit der Test scheitert statt zu warten
                        Dim wache As New System.Windows.Forms.Timer With {.Interval = 500, .Enabled = True}
                        ' Every 500 ms the timer closes any form whose type name is
                        ' MessageBoxForm, so an unexpected error box ends the test instead of
                        ' blocking it.
                        AddHandler wache.Tick, Sub() Application.OpenForms.OfType(Of Form).Where(Function(f) f.GetType.Name = "MessageBoxForm").ToList.ForEach(Sub(f) f.Close())
                        Reiter_zeigen(myform.sw)
                        myform.computer_select("PC03")
                        ' PC03 has never been reached, so selecting it only shows a status.
                        Assert.Equal("PC konnte nicht erreicht werden", f_status.Label3.Text)
                        myform.computer_select("PC05")
                        Assert.Equal("ThinkCentre M70", GetControlFromName("info_3").Text)
                        ' die Tabelle zeigt nach dem PC ohne Zeilen die Software von PC05
                        Assert.Equal(1, myform.sw.VisibleRowCount)
                        myform.computer_select("PC01")
                        Assert.Equal("OptiPlex 7090", GetControlFromName("info_3").Text)
                        ' eine gewählte Zeile (Klick auf den Zeilenkopf) bleibt weder über "Werte jetzt einlesen", das die Tabellen löst,
                        ' noch für einen PC mit weniger Zeilen stehen
                        Tabelle_klicken(myform.sw, 1, -1)
                        ' Column -1 selects row 1 through its header.
                        Assert.True(myform.sw.IsSelected(1))
                        ' Reading again rebinds the tables, and the earlier selection must not
                        ' carry over.
                        einlesen("PC01", False)
                        Assert.Equal(2, myform.sw.VisibleRowCount)
                        Tabelle_klicken(myform.sw, 1, -1)
                        ' PC05 has one row, so a selection of row 1 must not remain.
                        myform.computer_select("PC05")
                        Tabelle_klicken(myform.sw, 0, 2)
                        ' Cell (0, 2) holds the software name inserted for PC05.
                        Assert.Equal("Firefox", myform.sw(0, 2))
                        wache.Dispose()
                    End Sub)
    End Sub

End Class
