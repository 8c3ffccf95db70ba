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
    Private ReadOnly antworten As New Queue(Of String)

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
    ''' Startet das Programm (Sub Main) mit einer neuen Datenbank beside the tests; xvorher läuft vor dem Start
    ''' auf der Datenbank, xaktion im laufenden Fenster, danach wird das Fenster geschlossen.
    ''' </summary>
    Sub Im_Programm(ByVal xaktion As Action, Optional ByVal xvorher As Action = Nothing)
        Ausführen(Sub()
                      Datenbank_neu(True, h_current_dir() & "remoteinfo.mdb")
                      If xvorher IsNot Nothing Then xvorher()
                      h_db_close()
                      Dim fehler As ExceptionDispatchInfo = Nothing
                      Dim handler As EventHandler = Nothing
                      handler = Sub(s, e)
                                    RemoveHandler Application.Idle, handler
                                    Try
                                        xaktion()
                                    Catch ex As Exception
                                        fehler = ExceptionDispatchInfo.Capture(ex)
                                    End Try
                                    myform.Close()
                                End Sub
                      AddHandler Application.Idle, handler
                      Allgemein.Main()
                      If fehler IsNot Nothing Then fehler.Throw()
                  End Sub)
    End Sub

    ''' <summary>
    ''' Beantwortet die nächsten Meldungsfenster der Reihe nach mit den Schaltflächen xknöpfe ("Ja", "Nein", "OK");
    ''' der Text jeder Meldung kommt in Meldungen.
    ''' </summary>
    Sub MsgBox_antworten(ByVal ParamArray xknöpfe() As String)
        For Each k As String In xknöpfe
            antworten.Enqueue(k)
        Next
        Static uhr As System.Windows.Forms.Timer
        If uhr IsNot Nothing Then Exit Sub
        uhr = New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler uhr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                     If f.GetType.Name.Contains("MessageBox") AndAlso f.Visible AndAlso antworten.Count > 0 Then
                                         Dim knopf As String = antworten.Dequeue()
                                         Meldungen.Add(String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)))
                                         For Each c As Control In f.Controls
                                             If TypeOf c Is Button AndAlso (c.Text = knopf OrElse c.Text = "&" & knopf) Then CType(c, Button).PerformClick()
                                         Next
                                     End If
                                 Next
                             End Sub
        uhr.Start()
    End Sub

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

End Module
