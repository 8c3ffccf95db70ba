''' <summary>
''' Domain einlesen, Computer aus der Domain, AD Info, lokale Gruppen.
''' </summary>
Public Class DomainTests

    <Fact>
    Public Sub Domain_einlesen_uebernimmt_die_Domain_und_markiert_Verschwundene()
        ' The second lambda inserts a user, a domain computer and a computer that the domain read
        ' does not return, so the assertions below about altuser and PC07 test how vanished
        ' entries are handled.
        Im_Programm(Sub()
                        myform.DomainEinlesenToolStripMenuItem.PerformClick()
                        Assert.Equal("2", myform.computer_anzahl.Text)
                        Assert.Equal("Max Muster", Wert("select Full_name from domain_user where username = 'mmuster'"))
                        ' The VB date literal is month/day/year, so this is 1 February 2019 at
                        ' 09:30, the same value that AD Info shows as 01.02.2019 09:30:00 in the
                        ' test below.
                        Assert.Equal(#2/1/2019 9:30:00 AM#, Wert("select created from domain_user where username = 'mmuster'"))
                        Assert.NotEqual(DBNull.Value, Wert("select datum_gelöscht from domain_user where username = 'altuser'"))
                        Assert.Equal(True, Wert("select Accountdisabled from domain_computer where computername = 'PC03'"))
                        ' PC07 is kept in domain_computer with a deletion date but removed from
                        ' the computer table, as the next assertion checks.
                        Assert.NotEqual(DBNull.Value, Wert("select datum_gelöscht from domain_computer where computername = 'PC07'"))
                        Assert.Equal(0L, Wert("select count(*) from computer where computer = 'PC07'"))
                        Assert.Equal("Arbeitsplatz", Wert("select AD_Description from computer where computer = 'PC01'"))
                        Assert.Equal("Domänen-Admins", Wert("select Groupname from domain_groups"))
                        Assert.Equal("mmuster", Wert("select username from domain_domainadmins"))
                    End Sub,
                    Sub()
                        h_db_execute_sql("", "insert into domain_user (username, datum_angelegt) values ('altuser', '2020-01-01 00:00:00')")
                        h_db_execute_sql("", "insert into domain_computer (computername, datum_angelegt) values ('PC07', '2020-01-01 00:00:00')")
                        h_db_execute_sql("", "insert into computer (computer) values ('PC07')")
                    End Sub)
    End Sub

    <Fact>
    Public Sub Domain_einlesen_einer_unerreichbaren_Domain_meldet_es()
        Im_Programm(Sub()
                        ' One OK for the one message the unreachable domain produces; Meldungen
                        ' must then hold exactly that text and nothing else.
                        Antworten("OK")
                        einlesen_domain("andere.local", False)
                        Assert.Equal({"Auf die Domain 'andere.local' kann nicht zugegriffen werden."}, Meldungen)
                    End Sub)
    End Sub

    <Fact>
    Public Sub AD_Dialog_zeigt_die_Tabellen_und_liest_jetzt_ein()
        Dim benutzer As Integer
        Im_Programm(Sub()
                        ' The handler is set up before the menu click that opens the window; it
                        ' clicks Button1, stores the row count of the user table in benutzer and
                        ' closes the form, so benutzer is only checked after PerformClick returns.
                        Im_Fenster(Of domain_user_einlesen)(Sub(f)
                                                                f.Button1.PerformClick()
                                                                benutzer = CType(f.domain_user.DataSource, DataTable).Rows.Count
                                                                f.Close()
                                                            End Sub)
                        myform.ADUserComputerGruppenToolStripMenuItem.PerformClick()
                        Assert.Equal(1, benutzer)
                    End Sub)
    End Sub

    <Fact>
    Public Sub Computer_aus_Domain_hinzufuegen()
        Im_Programm(Sub()
                        ' The domaineinlesen window opened by the menu click is confirmed with
                        ' Button1; the single OK answers the result message checked below.
                        Im_Fenster(Of domaineinlesen)(Sub(f) f.Button1.PerformClick())
                        Antworten("OK")
                        myform.ComputerAusDomainToolStripMenuItem.PerformClick()
                        Assert.Equal("3 neue Computer wurden hinzugefügt.", Meldungen(0))
                        Assert.Equal(True, Wert("select AD_Accountdisabled from computer where computer = 'PC03'"))
                        Assert.Equal(2, myform.computer.Items.Count)
                    End Sub)
    End Sub

    <Fact>
    Public Sub AD_Info_prueft_das_Kennwort_und_entsperrt()
        Dim felder As String = ""
        Im_Programm(Sub()
                        Computer_einlesen("PC01")
                        Im_Fenster(Of ad_info)(Sub(f)
                                                   ' The fields are read as soon as the form opens,
                                                   ' before the password checks; user_created shows the
                                                   ' domain's creation date as day.month.year and time.
                                                   felder = f.Username.Text & "/" & f.computer_Description.Text & "/" & f.user_created.Text
                                                   f.User_pwd.Text = "falsch"
                                                   f.user_pwd_verify.PerformClick()
                                                   f.User_pwd.Text = "Sommer1"
                                                   f.user_pwd_verify.PerformClick()
                                                   f.Button1.PerformClick()
                                                   f.Close()
                                               End Sub)
                        ' Three OKs for three messages: the wrong password, the right password and
                        ' the unlock, checked in that order below.
                        Antworten("OK", "OK", "OK")
                        myform.Button15.PerformClick()
                        Schritte_abwarten()
                        Assert.Equal("mmuster/Arbeitsplatz/01.02.2019 09:30:00", felder)
                        ' StartsWith is used because the wrong-password message carries more text
                        ' after this start.
                        Assert.StartsWith("Password ist falsch", Meldungen(0))
                        Assert.Equal({"Password ist richtig.", "Unlock wurde durchgeführt."}, Meldungen.Skip(1))
                    End Sub)
    End Sub

    <Fact>
    Public Sub Administrator_hinzufuegen_und_entfernen()
        Im_Programm(Sub()
                        Computer_einlesen("PC01")
                        Im_Fenster(Of group_add)(Sub(f)
                                                     f.user_cbo.SelectedValue = "mmuster"
                                                     f.Button1.PerformClick()
                                                 End Sub)
                        Antworten("OK")
                        Klicken(myform.admin_add_btn)
                        Schritte_abwarten()
                        ' Two rows after adding mmuster and one again after removing it, so PC01
                        ' has exactly one other admin row besides mmuster.
                        Assert.Equal(2L, Wert("select count(*) from computer_admins where computer = 'PC01'"))
                        Assert.Contains("mmuster", dv_computer_admins.Cast(Of DataRowView).Select(Function(r) CStr(r("name"))))
                        Im_Fenster(Of group_delete)(Sub(f)
                                                        f.User_cbo.SelectedValue = "mmuster"
                                                        f.Button1.PerformClick()
                                                    End Sub)
                        Antworten("OK")
                        ' Button16 removes the member chosen in the group_delete window, which is
                        ' set up before the click in the same way as group_add above.
                        Klicken(myform.Button16)
                        Schritte_abwarten()
                        Assert.Equal({"Der Benutzer 'mmuster' wurde beim Computer 'PC01' zu der Gruppe 'administratoren' hinzugefügt.",
                                      "Der Benutzer 'mmuster' wurde beim Computer 'PC01' aus der Gruppe 'administratoren' entfernt."}, Meldungen)
                        Assert.Equal(1L, Wert("select count(*) from computer_admins where computer = 'PC01'"))
                    End Sub)
    End Sub

End Class
