' Wraps one shared OLE DB connection for the program. A connect routine builds the connection
' string for a file or server database and test-opens it. The query helpers open the connection,
' run one SQL command and close it again on the success path, so the connection is normally closed
' between calls. The DataTable and non-query helpers take an xopen flag which, when True, leaves
' opening and closing to the caller so that several statements can run on one open connection.
' Other helpers read fields with DBNull mapped to a caller-given default, or format dates and
' numbers as SQL text. Failures are mostly reported by message box or returned as a default value
' rather than raised.
Imports System.Data.OleDb
Module h_db

    ''' <summary>
    ''' Single connection used by every query helper here; db_connect sets its connection string,
    ''' and the helpers open and close it around each command.
    ''' </summary>
    Public v_db As New OleDbConnection()

    ''' <summary>
    ''' Öffnet die Datenbank
    ''' </summary>
    Public Function h_db_open()
        '--------------------
        On Error Resume Next
        '--------------------
        If v_db.State = ConnectionState.Open Then
            ' An already open connection is closed and reopened, so the caller always gets a
            ' freshly opened connection rather than one left over from an earlier call.
            v_db.Close()
            v_db.Open()
        Else
            v_db.Open()
        End If

        ' Under On Error Resume Next a failed Open does not raise; the error number stays set and
        ' is only shown here, so callers can only detect the failure from the connection state.
        If Err.Number > 0 Then
            MsgBox("Auf die Datenbank kann nicht zugegriffen werden (" & Err.Description & ")", MsgBoxStyle.Critical, "")
        End If
    End Function

    ''' <summary>
    ''' Schliesst die Datenbank
    ''' </summary>
    Public Function h_db_close()
        '--------------------
        On Error Resume Next
        '------------------------------------------------------------------
        If v_db.State = ConnectionState.Closed Then Exit Function
        '------------------------------------------------------------------
        v_db.Close()
    End Function


    ''' <summary>
    ''' Übergibt als Rückgabewert keine Nothing-Werte
    ''' </summary>
    ''' <param name="dt">Datentabelle</param>
    ''' <param name="xrow">Datensatz</param>
    ''' <param name="xcolumn">Spaltenname</param>
    ''' <param name="xnullvalue">NULL-Wert</param>
    Public Function nz(ByVal dt As DataTable, ByVal xrow As Integer, ByVal xcolumn As String, ByVal xnullvalue As Object) As Object
        ' The default is assigned before the Try, so a row index out of range or an unknown column
        ' name, which raises and is swallowed, also returns xnullvalue; for example nz(dt, 5,
        ' "Name", "") on a two-row table returns "".
        Dim xretvalue As Object = xnullvalue
        Try
            If IsDBNull(dt.Rows(xrow)(xcolumn)) Then
                xretvalue = xnullvalue
            Else
                xretvalue = dt.Rows(xrow)(xcolumn)
            End If
        Catch ex As Exception
        End Try
        Return xretvalue
    End Function
    ''' <summary>
    ''' Übergibt als Rückgabewert keine Nothing-Werte
    ''' </summary>
    ''' <param name="dv">DataView</param>
    ''' <param name="xrow">Datensatz</param>
    ''' <param name="xcolumn">Spaltenname</param>
    ''' <param name="xnullvalue">NULL-Wert</param>
    Public Function nz_dv(ByVal dv As DataView, ByVal xrow As Integer, ByVal xcolumn As String, ByVal xnullvalue As Object) As Object
        ' Same as nz, but the row number counts rows as the DataView presents them, so it follows
        ' the view's sort and filter rather than the table order.
        Dim xretvalue As Object = xnullvalue
        Try
            If IsDBNull(dv.Item(xrow)(xcolumn)) Then
                xretvalue = xnullvalue
            Else
                xretvalue = dv.Item(xrow)(xcolumn)
            End If
        Catch ex As Exception
        End Try
        Return xretvalue
    End Function


    ''' <summary>
    ''' Liefert ein DataTable
    ''' </summary>
    ''' <param name="xsql">SQL-Anweisung zur Erzeugung des DataTable</param>
    ''' <param name="xopen">Wenn false, wird die Verbindung zur Datenbank geschlossen</param>
    ''' <param name="errdescription">Wenn das Öffnen nicht funktioniert, wird hier die Fehlerbeschreibung gespeichert</param>
    Public Function h_db_dt(ByRef errdescription As String, ByVal xsql As String, Optional ByVal xopen As Boolean = False) As DataTable
        '----------------------
        Try
            '----------------------
            'Datenbank öffnen
            '----------------------
            If xopen = False Then h_db_open()
            '----------------------
            Dim xdaap As New OleDbDataAdapter
            ' The select command runs on the shared connection, which must already be open, either
            ' from the h_db_open call above or from the caller when xopen is True.
            Dim xdbcom As New OleDbCommand
            xdbcom.Connection = v_db
            xdbcom.CommandText = xsql
            xdaap.SelectCommand = xdbcom
            Dim xditset As New DataSet
            xdaap.Fill(xditset)
            ' Only the first result table is returned; a statement that yields no result set
            ' leaves Tables empty, so this index raises and the Catch path is taken.
            Dim dt As DataTable = xditset.Tables(0)
            If xopen = False Then h_db_close()
            '----------------------
            Return dt
        Catch ex As Exception
            ' The Catch has no Return, so the caller receives Nothing and has to read
            ' errdescription to learn why; Err.Description holds the caught exception's message.
            errdescription = Err.Description
            If xopen = False Then h_db_close()
        End Try
        '----------------------
    End Function


    ''' <summary>
    ''' Returns the single value of a scalar query as a date; a DBNull result leaves the return
    ''' value at its default, DateTime.MinValue, and errors are shown in a message box.
    ''' </summary>
    Public Function h_get_db_wert_date(ByVal xsql As String) As DateTime
        '-------------------------
        Try
            '-------------------------
            'Holt einen Feldwert via SQL-Abfrage oder in Ausnahmefällen über ein Recordset
            'Wichtig: In diesem Recordset darf wirklich nur ein Wert stehen, sonst gibt die Funktion diesen Wert zurück
            '-------------------------
            'Datenbank öffnen
            '-------------------------
            h_db_open()
            Dim xditcom As New OleDbCommand
            '-------------------------
            xditcom.CommandText = xsql
            xditcom.Connection = v_db
            ' ExecuteScalar returns the first column of the first row; the query is executed once
            ' for the DBNull test and a second time to fetch the value.
            If Not IsDBNull(xditcom.ExecuteScalar()) Then
                h_get_db_wert_date = xditcom.ExecuteScalar
            End If
            '-------------------------
            'Datenbank wieder schliessen
            '-------------------------
            h_db_close()
        Catch ex As Exception
            MsgBox("Fehler beim Ausführen der SQL-Anweisung '" & xsql & "':  " & Err.Description, MsgBoxStyle.Critical, "Function: h_get_db_wert_date")
            h_db_close()
        End Try
        '-------------------------
    End Function


    ''' <summary>
    ''' Errors return a single space rather than an empty string; since the Try covers only the
    ''' command, the close at the end runs after success and after failure.
    ''' </summary>
    Public Function h_get_db_wert_string(ByVal xsql As String) As String
        '--------------------------
        h_db_open()
        '--------------------------
        Try
            Dim xditcom As New OleDbCommand
            xditcom.CommandText = xsql
            xditcom.Connection = v_db
            If IsDBNull(xditcom.ExecuteScalar.ToString) Then
                h_get_db_wert_string = " "
            Else
                h_get_db_wert_string = xditcom.ExecuteScalar.ToString
            End If
        Catch ex As Exception
            h_get_db_wert_string = " "
        End Try
        h_db_close()
        '--------------------------
    End Function


    Public Function h_get_db_wert_double(ByVal xsql As String) As Double
        '--------------------------
        Try
            '--------------------------
            h_db_open()
            Dim xditcom As New OleDbCommand
            '--------------------------
            xditcom.CommandText = xsql
            xditcom.Connection = v_db
            ' A DBNull result yields 0, and an error also leaves the default 0 as the return value
            ' after the message box.
            If IsDBNull(xditcom.ExecuteScalar) Then
                h_get_db_wert_double = 0
            Else
                h_get_db_wert_double = xditcom.ExecuteScalar
            End If
            '--------------------------
            'Datenbank wieder schliessen
            '--------------------------
            h_db_close()
        Catch ex As Exception
            MsgBox("Fehler beim Ausführen der SQl-Anweisung '" & xsql & "':  " & Err.Description, MsgBoxStyle.Critical, "Function: h_get_db_wert_double")
        End Try
        '--------------------------
    End Function

    ''' <summary>
    ''' Builds a date literal for SQL text from separately formatted parts: xtyp 1 gives #MM/dd/yyyy
    ''' HH:mm:ss# with month first, xtyp 2 gives 'dd-MM-yyyy HH:mm:ss' with day first, and any other
    ''' xtyp returns Nothing; xnull_uhr True replaces the time part with 00:00:00.
    ''' </summary>
    Public Function h_sql_datum(ByVal xdate As DateTime, ByVal xtyp As Byte, Optional ByVal xnull_uhr As Boolean = False) As String
        '--------------------------
        Select Case xtyp
            Case 1 'USA
                If xnull_uhr = False Then
                    h_sql_datum = "#" & Format(xdate, "MM") & "/" & Format(xdate, "dd") & "/" & Format(xdate, "yyyy") & " " & Format(xdate, "HH") & ":" & Format(xdate, "mm") & ":" & Format(xdate, "ss") & "#"
                Else
                    h_sql_datum = "#" & Format(xdate, "MM") & "/" & Format(xdate, "dd") & "/" & Format(xdate, "yyyy") & " 00:00:00#"
                End If
            Case 2 'Deutsch
                If xnull_uhr = False Then
                    h_sql_datum = "'" & Format(xdate, "dd") & "-" & Format(xdate, "MM") & "-" & Format(xdate, "yyyy") & " " & Format(xdate, "HH") & ":" & Format(xdate, "mm") & ":" & Format(xdate, "ss") & "'"
                Else
                    h_sql_datum = "'" & Format(xdate, "dd") & "-" & Format(xdate, "MM") & "-" & Format(xdate, "yyyy") & " 00:00:00'"
                End If
        End Select
        '--------------------------
    End Function

    Public Function h_db_anz_datensätze(ByVal xsql As String) As Integer
        '--------------------------------
        Try
            '----------------------------
            'Datenbank öffnen
            '----------------------------
            h_db_open()
            '--------------------------------
            Dim xditcom As New OleDbCommand()
            xditcom.Connection = v_db
            xditcom.CommandText = xsql
            ' The query must yield a scalar that converts to Integer, such as a COUNT; a DBNull or
            ' non-numeric result raises in the conversion, shows the message box and returns 0.
            h_db_anz_datensätze = xditcom.ExecuteScalar
            '--------------------------------
            'Datenbank wieder schliessen
            '--------------------------------
            h_db_close()
        Catch ex As Exception
            MsgBox("Fehler beim Ausführen der SQL-Anweisung '" & xsql & "':  " & Err.Description, MsgBoxStyle.Critical, "Function: h_get_db_anz_datensätze")
        End Try
        '--------------------------------
    End Function


    Public Function h_db_execute_sql(ByRef errdescription As String, ByVal xsql As String, Optional ByVal xopen As Boolean = False) As Integer
        '---------------------
        'Führt einen SQL-Befehl aus
        'Das Ergebnis wird als integer zurückgegeben
        '---------------------
        Try
            If xopen = False Then h_db_open()
            '----------------------
            Dim xditcom As New OleDbCommand
            '----------------------
            xditcom.Connection = v_db
            '----------------------
            xditcom.CommandText = xsql
            ' ExecuteNonQuery returns the number of rows affected by INSERT, UPDATE or DELETE, so
            ' 0 means the statement ran but matched no rows.
            h_db_execute_sql = xditcom.ExecuteNonQuery '(es gibt auch .ExecuteScalar,wenn ein Wert zurückkommt
            '----------------------
            'Datenbank wieder schliessen
            '----------------------
            If xopen = False Then h_db_close()
        Catch ex As Exception
            ' -1 marks failure, separate from a successful statement that affected 0 rows; the
            ' message also goes back through errdescription and to h_sql_fehler.
            h_db_execute_sql = -1
            errdescription = Err.Description
            h_sql_fehler(xsql, Err.Description)
            If xopen = False Then h_db_close()
        End Try
        '---------------------
    End Function


    Public Function h_sql_zahl(ByVal xzahl As Double, ByVal xkommastellen As Byte) As String
        '--------------------------
        Dim xformat As String
        Select Case xkommastellen
            Case 0
                xformat = "0"
            Case 1
                xformat = "0.0"
            Case 2
                xformat = "0.00"
            Case 3
                xformat = "0.000"
        End Select
        ' Format uses the current culture, and the replacements turn its decimal comma into a
        ' point; example under a comma-decimal culture: 1234.5 with two places formats as 1234,50
        ' and becomes 1234.50 in the SQL text.
        Return Replace(Replace(Format(xzahl, xformat), ".", ""), ",", ".")
        '--------------------------
    End Function


    Public Function db_connect(ByVal xtyp As Byte, ByVal xuser As String, ByVal xpwd As String) As Boolean
        '------------------------
        Dim xstring As String
        ' xtyp 1 targets a Jet database file named by v_db_name, 2 a SQL Server using Windows
        ' authentication, 3 a SQL Server with the given user and password; xuser and xpwd are read
        ' only for 3.
        Select Case xtyp
            Case 1
                'Access
                xstring = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                          "Data source=" & v_db_name
            Case 2
                'Windows-Nt
                xstring = "Provider=SQLOLEDB;" & _
                          "Data Source=" & v_db_name & ";" & _
                          "Integrated Security=SSPI"
            Case 3
                'SQL via oledb
                xstring = "Provider=SQLOLEDB;" & _
                          "Data Source=" & v_db_name & ";" & _
                          "User Id=" & xuser & ";" & _
                          "Password=" & xpwd
        End Select
        v_db.ConnectionString = xstring
        '-------------------------------
        Try
            ' h_db_open reports its own errors without raising them, so the state tells.
            h_db_open()
            ' The result only reports whether the test open succeeded; the Finally block closes
            ' the connection again, and later helpers reopen it for each command.
            db_connect = (v_db.State = ConnectionState.Open)
        Catch ex As Exception
            db_connect = False
        Finally
            '------------------------
            ' The window caption shows the server or file currently connected to.
            myform.Text = "Remote Info (" & v_db.DataSource & ")"
            '------------------------
            h_db_close()
            '------------------------
        End Try
        '-------------------------------
    End Function

End Module
