Imports System.Collections.Concurrent
Imports System.IO
Imports System.Runtime.ExceptionServices
Imports System.Threading
Imports Mono.Data.Sqlite

''' <summary>
''' Test-Umgebung: alle Tests laufen nacheinander auf einem Thread (Windows Forms), mit eigener Datenbank
''' und den Test-Hosts in data/.
''' </summary>
Module Umgebung

    Private ReadOnly aufträge As New BlockingCollection(Of Action)
    Private faden As Thread
    Public ReadOnly Meldungen As New List(Of String)

    ''' <summary>
    ''' Führt xaktion auf dem Thread der Oberfläche aus; ein Fehler darin wird hier geworfen.
    ''' </summary>
    Sub Ausführen(ByVal xaktion As Action)
        If faden Is Nothing Then
            Environment.SetEnvironmentVariable("REMOTEINFO_HOSTS", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data"))
            faden = New Thread(Sub()
                                   For Each a As Action In aufträge.GetConsumingEnumerable()
                                       a()
                                   Next
                               End Sub)
            faden.IsBackground = True
            faden.SetApartmentState(ApartmentState.STA)
            faden.Start()
        End If
        Dim fehler As ExceptionDispatchInfo = Nothing
        Dim fertig As New ManualResetEventSlim
        aufträge.Add(Sub()
                         Try
                             xaktion()
                         Catch ex As Exception
                             fehler = ExceptionDispatchInfo.Capture(ex)
                         End Try
                         fertig.Set()
                     End Sub)
        fertig.Wait()
        If fehler IsNot Nothing Then fehler.Throw()
    End Sub

    ''' <summary>
    ''' Neue Datenbank aus remoteinfo.sql (Version 1) in xdatei; mit xaktualisieren auf die aktuelle Version gebracht.
    ''' Die Formulare werden wie in Sub Main erzeugt und die Datenbank verbunden.
    ''' </summary>
    Function Datenbank_neu(Optional ByVal xaktualisieren As Boolean = True, Optional ByVal xdatei As String = Nothing) As String
        If xdatei Is Nothing Then xdatei = Path.Combine(Path.GetTempPath(), "remoteinfo_test_" & Guid.NewGuid.ToString("N") & ".mdb")
        If File.Exists(xdatei) Then File.Delete(xdatei)
        Using c As New SqliteConnection("Data Source=" & xdatei & ";Version=3")
            c.Open()
            Using cmd As SqliteCommand = c.CreateCommand()
                cmd.CommandText = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "remoteinfo.sql"))
                cmd.ExecuteNonQuery()
            End Using
        End Using
        ' Die Test-Hosts werden neu gelesen, Änderungen eines früheren Tests gelten nicht mehr.
        Hosts_vergessen()
        Meldungen.Clear()
        Formulare_schließen()
        ' Die DataViews des Moduls sind wie beim Start neu: die Tabellen geschlossener Fenster hören nicht mehr mit.
        For Each f As Reflection.FieldInfo In GetType(Allgemein).GetFields().Where(Function(x) x.FieldType Is GetType(DataView))
            f.SetValue(Nothing, New DataView)
        Next
        myform = New Form1
        f_status = New status
        myformP = New prozesse
        myformU = New Uhrzeit
        myFormf = New Filter
        v_db_name = xdatei
        v_db_typ = 1
        h_db.db_connect(1, "", "")
        If xaktualisieren Then Update.update_prüfen()
        Return xdatei
    End Function

    ''' <summary>
    ''' Startet das Programm (Sub Main) mit einer neuen Datenbank neben den Tests; xvorher läuft vor dem Start
    ''' auf der Datenbank, xaktion im laufenden Fenster, danach wird das Fenster geschlossen.
    ''' </summary>
    Sub Im_Programm(ByVal xaktion As Action, Optional ByVal xvorher As Action = Nothing)
        Ausführen(Sub()
                      Datenbank_neu(True, h_current_dir() & "remoteinfo.mdb")
                      If xvorher IsNot Nothing Then xvorher()
                      h_db_close()
                      Dim fehler As ExceptionDispatchInfo = Nothing
                      Dim handler As EventHandler = Nothing
                      ' Die Aktion läuft als Nachricht des Fensters, nicht im Idle-Ereignis (dort laufen unter Mono keine Timer).
                      handler = Sub(s, e)
                                    RemoveHandler Application.Idle, handler
                                    myform.BeginInvoke(Sub()
                                                           Try
                                                               xaktion()
                                                               Schritte_abwarten()
                                                           Catch ex As Exception
                                                               fehler = ExceptionDispatchInfo.Capture(ex)
                                                           End Try
                                                           If Not myform.IsDisposed Then myform.Close()
                                                       End Sub)
                                End Sub
                      AddHandler Application.Idle, handler
                      Formulare_schließen()
                      Allgemein.Main()
                      Formulare_schließen()
                      If fehler IsNot Nothing Then fehler.Throw()
                  End Sub)
    End Sub

    ''' <summary>
    ''' Beantwortet die nächsten Meldungsfenster der Reihe nach mit den Schaltflächen xknöpfe ("Yes", "No", "OK"; "" schließt es);
    ''' der Text jeder Meldung kommt in Meldungen.
    ''' </summary>
    Sub Antworten(ByVal ParamArray xknöpfe() As String)
        For Each k As String In xknöpfe
            Dim knopf As String = k
            Im_Fenster(Of Form)(Sub(f)
                                    Meldungen.Add(CStr(f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                                    If knopf = "" Then f.Close() Else f.Controls.OfType(Of Button).First(Function(b) b.Text = knopf).PerformClick()
                                End Sub, "MessageBoxForm")
        Next
    End Sub

    ''' <summary>
    ''' Die Stand-ins lesen die Host-Dateien beim nächsten Zugriff neu (aus dem Ordner in REMOTEINFO_HOSTS).
    ''' </summary>
    Sub Hosts_vergessen()
        CType(GetType(Form1).Assembly.GetType("RemoteInfo.Hosts").GetField("geladen", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing), IDictionary).Clear()
    End Sub

    ''' <summary>
    ''' Sobald ein Fenster vom Typ T (und mit dem Typnamen xtyp) sichtbar ist, wird xaktion damit ausgeführt;
    ''' die Schritte laufen der Reihe nach, auch während modaler Fenster.
    ''' </summary>
    Sub Im_Fenster(Of T As Form)(ByVal xaktion As Action(Of T), Optional ByVal xtyp As String = Nothing)
        schritte.Enqueue(Function()
                             Dim f As T = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(x) x.Visible AndAlso (xtyp Is Nothing OrElse x.GetType.Name = xtyp))
                             If f Is Nothing Then Return Nothing
                             gesehen.Add(f)
                             ' Als Nachricht des Fensters: der Timer muss weiterlaufen, wenn die Aktion ein modales Fenster öffnet.
                             Return Sub()
                                        offen += 1
                                        f.BeginInvoke(Sub()
                                                          Try
                                                              xaktion(f)
                                                          Catch ex As Exception
                                                              schritt_fehler = ExceptionDispatchInfo.Capture(ex)
                                                          End Try
                                                          offen -= 1
                                                      End Sub)
                                    End Sub
                         End Function)
        If uhr Is Nothing Then
            uhr = New System.Windows.Forms.Timer With {.Interval = 100}
            AddHandler uhr.Tick, Sub()
                                     If schritte.Count = 0 Then Exit Sub
                                     Dim aktion As Action = schritte.Peek()()
                                     If aktion Is Nothing Then Exit Sub
                                     schritte.Dequeue()
                                     aktion()
                                 End Sub
            uhr.Start()
        End If
    End Sub

    ''' <summary>
    ''' Wartet, bis alle erwarteten Fenster erschienen und behandelt sind.
    ''' </summary>
    Sub Schritte_abwarten()
        Dim t As Date = Now
        While (schritte.Count > 0 Or offen > 0) And (Now - t).TotalSeconds < 20
            Application.DoEvents()
            Thread.Sleep(20)
        End While
        If schritt_fehler IsNot Nothing Then
            Dim f As ExceptionDispatchInfo = schritt_fehler
            schritt_fehler = Nothing
            schritte.Clear()
            f.Throw()
        End If
        If schritte.Count > 0 Then
            schritte.Clear()
            Throw New Exception("Ein erwartetes Fenster ist nicht erschienen.")
        End If
    End Sub

    Private schritt_fehler As ExceptionDispatchInfo
    Private offen As Integer
    Private ReadOnly gesehen As New List(Of Form)

    Private ReadOnly schritte As New Queue(Of Func(Of Action))
    Private uhr As System.Windows.Forms.Timer

    ''' <summary>
    ''' Erster Wert einer Abfrage auf der Datenbank des Programms.
    ''' </summary>
    Function Wert(ByVal xsql As String) As Object
        Using c As New SqliteConnection("Data Source=" & v_db_name & ";Version=3")
            c.Open()
            Using cmd As SqliteCommand = c.CreateCommand()
                cmd.CommandText = xsql
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Computer hinzufügen, in der Liste wählen und einlesen (wie "Werte jetzt einlesen").
    ''' </summary>
    Sub Computer_einlesen(ByVal xpc As String)
        db_computer_hinzufügen(False, xpc)
        db_sql_computer_recordsource(True, True)
        myform.computer_select(xpc)
        einlesen(xpc, False)
    End Sub

    ''' <summary>
    ''' Wählt in der Tabelle die Zeile, deren Spalte xspalte den Wert xwert hat.
    ''' </summary>
    Sub Zeile_wählen(ByVal xgrid As DataGrid, ByVal xspalte As Integer, ByVal xwert As String)
        Reiter_zeigen(xgrid)
        Dim dv As DataView = xgrid.DataSource
        For i As Integer = 0 To dv.Count - 1
            If CStr(dv(i)(xspalte)) = xwert Then
                xgrid.CurrentCell = New DataGridCell(i, xspalte)
                Exit Sub
            End If
        Next
        Throw New Exception(xwert & " fehlt in der Tabelle.")
    End Sub

    ''' <summary>
    ''' Ein Mausklick in der Tabelle auf die Zeile xzeile, in die Spalte xspalte oder (-1) auf den Zeilenkopf.
    ''' </summary>
    Sub Tabelle_klicken(ByVal xgrid As DataGrid, ByVal xzeile As Integer, ByVal xspalte As Integer)
        Dim r = xgrid.GetCellBounds(xzeile, Math.Max(xspalte, 0))
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, If(xspalte < 0, r.X - 3, r.X + 3), r.Y + 3, 0)
        For Each m As String In {"OnMouseDown", "OnMouseUp"}
            GetType(DataGrid).GetMethod(m, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(xgrid, {e})
        Next
    End Sub

    ''' <summary>
    ''' Zeigt den Reiter, auf dem das Steuerelement liegt (nur sichtbare Schaltflächen lassen sich klicken).
    ''' </summary>
    Sub Reiter_zeigen(ByVal xcontrol As Control)
        Dim c As Control = xcontrol
        While c IsNot Nothing
            If TypeOf c Is TabPage Then CType(c.Parent, TabControl).SelectedTab = c
            c = c.Parent
        End While
        Application.DoEvents()
    End Sub

    Sub Klicken(ByVal xknopf As Button)
        Reiter_zeigen(xknopf)
        xknopf.PerformClick()
    End Sub

    ''' <summary>
    ''' Gibt die Formulare frei, auch geschlossene Dialoge (unter Mono scheitert sonst ihr Finalizer am Ende des Testlaufs).
    ''' </summary>
    Sub Formulare_schließen()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            f.Dispose()
        Next
        For Each f As Form In gesehen.Concat({myform, f_status, myformP, myformU, myFormf, f_d}).ToList
            If f IsNot Nothing Then f.Dispose()
        Next
        gesehen.Clear()
    End Sub

End Module
