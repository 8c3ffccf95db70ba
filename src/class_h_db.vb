Imports System.Data.OleDb

''' <summary>
''' Datenbankfunktionen, die ohne Instanz aufgerufen werden.
''' </summary>
Public Class class_h_db

    ''' <summary>
    ''' Liefert den ersten Wert der Abfrage als Text; "" bei NULL oder ohne Datensatz.
    ''' </summary>
    Public Shared Function get_string(ByVal xsql As String) As String
        Dim xwert As Object = Nothing
        Try
            h_db_open()
            Dim xditcom As New OleDbCommand(xsql, v_db)
            xwert = xditcom.ExecuteScalar
        Catch ex As Exception
        End Try
        h_db_close()
        If xwert Is Nothing OrElse IsDBNull(xwert) Then Return ""
        Return xwert.ToString
    End Function

    ''' <summary>
    ''' Liefert ein DataTable (wie h_db_dt); die Fehlerbeschreibung geht an xerrdescription (ByVal, kommt nicht zurück).
    ''' </summary>
    Public Shared Function db_to_dt(ByVal xsql As String, ByVal xopen As Boolean, ByVal xerrdescription As String) As DataTable
        Return h_db_dt(xerrdescription, xsql, xopen)
    End Function

    ''' <summary>
    ''' Übergibt als Rückgabewert keine Nothing-Werte (wie h_db.nz).
    ''' </summary>
    Public Shared Function nz(ByVal dt As DataTable, ByVal xrow As Integer, ByVal xcolumn As String, ByVal xnullvalue As Object) As Object
        Return h_db.nz(dt, xrow, xcolumn, xnullvalue)
    End Function

End Class
