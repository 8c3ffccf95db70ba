Imports System.IO

''' <summary>
''' Protokollierung in die Windows-Ereignisanzeige und in die Datei vlog_file_name.
''' </summary>
Public Module Class_h_log

    ''' <summary>
    ''' Schreibt einen Protokolleintrag; Fehler beim Schreiben werden übergangen.
    ''' </summary>
    ''' <param name="xeventlog">in die Ereignisanzeige</param>
    ''' <param name="xfile">in die Datei vlog_file_name</param>
    ''' <param name="xtable">in eine Tabelle (die Datenbank hat keine Protokolltabelle)</param>
    ''' <param name="xfehler">Eintrag ist ein Fehler</param>
    Public Sub write_log(ByVal xeventlog As Boolean, ByVal xfile As Boolean, ByVal xtable As Boolean, ByVal xfehler As Boolean, ByVal xfunktion As String, ByVal xtext As String, ByVal xerr As String)
        Dim xzeile As String = xfunktion & ": " & xtext
        If Len(xerr) > 0 Then xzeile &= " (" & xerr & ")"
        Try
            If xeventlog Then
                EventLog.WriteEntry("RemoteInfo", xzeile, If(xfehler, EventLogEntryType.Error, EventLogEntryType.Information))
            End If
        Catch ex As Exception
        End Try
        Try
            If xfile And Len(vlog_file_name) > 0 Then
                File.AppendAllText(vlog_file_name, Format(Now, "dd.MM.yyyy HH:mm:ss") & If(xfehler, " Fehler ", " ") & xzeile & vbCrLf)
            End If
        Catch ex As Exception
        End Try
    End Sub

End Module
