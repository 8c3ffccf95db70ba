''' <summary>
''' Reads a single field from an in-memory DataTable. Each function wraps the table in a new
''' DataView, applies xfilter as the row filter, and takes the named field from the first matching
''' row. No match leaves the default return value (0 or Nothing). A DBNull field gives 0 or an empty
''' string, and a bad filter or field name is shown in a message box instead of being raised.
''' </summary>
Module h_dt

    Public Function h_get_dt_wert_double(ByVal dt As DataTable, ByVal xfeld As String, ByVal xfilter As String) As Double
        '----------------------
        'Holt aus der Datatable den Wert der Selection 'xfilter'
        '----------------------
        Try
            '----------------------
            Dim xdv As New DataView()
            xdv.Table = dt
            xdv.RowFilter = xfilter
            ' Only the first matching row is read, in table order because the view sets no sort;
            ' further matches are ignored.
            If xdv.Count > 0 Then
                If IsDBNull(xdv(0)(xfeld)) Then
                    h_get_dt_wert_double = 0
                Else
                    h_get_dt_wert_double = xdv(0)(xfeld)
                End If
            End If
        Catch ex As Exception
            MsgBox("Beim Einlesen des Feldes '" & xfeld & "' ist ein Fehler aufgetreten! (" & Err.Description & ")", MsgBoxStyle.Critical, "Function: h_get_dt_wert_double")
        End Try
        '----------------------
    End Function

    Public Function h_get_dt_wert_string(ByVal dt As DataTable, ByVal xfeld As String, ByVal xfilter As String) As String
        '----------------------
        'Holt aus der Datatable den Wert der Selection 'xfilter'
        '----------------------
        Try
            '----------------------
            Dim xdv As New DataView()
            xdv.Table = dt
            xdv.RowFilter = xfilter
            If xdv.Count > 0 Then
                If IsDBNull(xdv(0)(xfeld)) Then
                    h_get_dt_wert_string = ""
                Else
                    h_get_dt_wert_string = xdv(0)(xfeld)
                End If
            End If
        Catch ex As Exception
            MsgBox("Beim Einlesen des Feldes '" & xfeld & "' ist ein Fehler aufgetreten! (" & Err.Description & ")", MsgBoxStyle.Critical, "Function: h_get_dt_wert_double")
        End Try
        '----------------------
    End Function


End Module
