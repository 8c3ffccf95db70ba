Imports System.Data.OleDb

Partial Module Allgemein

    ' --- temporäre Tabellen für das Einlesen eines Computers (Aufbau wie die Tabellen der Datenbank)
    Public dt_tmp_computer As New DataTable
    Public dt_tmp_computer_admins As New DataTable
    Public dt_tmp_computer_autostart As New DataTable
    Public dt_tmp_computer_drives As New DataTable
    Public dt_tmp_computer_drucker As New DataTable
    Public dt_tmp_computer_laufwerke As New DataTable
    Public dt_tmp_computer_netz As New DataTable
    Public dt_tmp_computer_patches As New DataTable
    Public dt_tmp_computer_services As New DataTable
    Public dt_tmp_computer_pnp As New DataTable
    Public dt_tmp_computer_outlook As New DataTable
    Public dt_tmp_computer_shares As New DataTable
    Public dt_tmp_computer_sw As New DataTable
    Public dt_tmp_computer_user As New DataTable
    Public dt_tmp_computer_disks As New DataTable
    Public dt_tmp_computer_partitions As New DataTable
    Public dt_tmp_computer_profiles As New DataTable
    Public dt_tmp_computer_RD_Users As New DataTable

    Public dv_computer As New DataView

    Public dt_domain_user_tmp, dt_domain_computer_tmp As DataTable
    Public dt_Detected As DataTable
    Public dt_einstellungen As DataTable

    Public f_d As Detected
    Public f_group_add As group_add
    Public f_group_delete As group_delete

    ''' <summary>
    ''' Name des in der Liste gewählten Computers; ein Leerzeichen, wenn keiner gewählt ist.
    ''' </summary>
    Public Function get_computer() As String
        If myform.computer.SelectedItems.Count = 0 Then Return " "
        Return myform.computer.SelectedItems(0).Text
    End Function

    ''' <summary>
    ''' Steuerelement des Hauptfensters mit dem Namen xname.
    ''' </summary>
    Public Function GetControlFromName(ByVal xname As String) As System.Windows.Forms.Control
        Return myform.Controls(xname)
    End Function

    ''' <summary>
    ''' True, solange ein Formular mit dem Namen xformname geöffnet ist (auch unsichtbar).
    ''' </summary>
    Public Function h_isloaded(ByVal xformname As String) As Boolean
        For Each f As Form In Application.OpenForms
            If LCase(f.Name) = LCase(xformname) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Einlesen ist möglich (Computer erreichbar) oder nicht.
    ''' </summary>
    Public Sub einlesen_zurücksetzen(ByVal x As Boolean)
        myform.Button6.Enabled = x
        myform.WerteEinlesenToolStripMenuItem.Enabled = x
    End Sub

    ''' <summary>
    ''' Gespeicherter Benutzer für "Verbinden als" des Computers; "" wenn keiner.
    ''' </summary>
    Public Function get_user(ByVal xpc As String) As String
        Return verbinden_als(xpc, "verbinden_als_user")
    End Function

    ''' <summary>
    ''' Gespeichertes Kennwort für "Verbinden als" des Computers; "" wenn keines.
    ''' </summary>
    Public Function get_pwd(ByVal xpc As String) As String
        Return kennwort_entschlüsseln(verbinden_als(xpc, "verbinden_als_pwd"))
    End Function

    ''' <summary>
    ''' Kennwort für die Datenbank: für den angemeldeten Benutzer verschlüsselt (DPAPI), als Base64.
    ''' </summary>
    Public Function kennwort_verschlüsseln(ByVal xpwd As String) As String
        Return Convert.ToBase64String(System.Security.Cryptography.ProtectedData.Protect(System.Text.Encoding.UTF8.GetBytes(xpwd), Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser))
    End Function

    ''' <summary>
    ''' Gespeichertes Kennwort im Klartext; ein Wert, der nicht verschlüsselt gespeichert wurde, bleibt wie er ist.
    ''' </summary>
    Public Function kennwort_entschlüsseln(ByVal xwert As String) As String
        Try
            Return System.Text.Encoding.UTF8.GetString(System.Security.Cryptography.ProtectedData.Unprotect(Convert.FromBase64String(xwert), Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser))
        Catch ex As Exception
            Return xwert
        End Try
    End Function

    Private Function verbinden_als(ByVal xpc As String, ByVal xspalte As String) As String
        Dim xwert As Object = Nothing
        Try
            h_db_open()
            Dim mycmd As New OleDbCommand("select " & xspalte & " from computer where computer = ?", v_db)
            mycmd.Parameters.AddWithValue("?", xpc)
            xwert = mycmd.ExecuteScalar
        Catch ex As Exception
        End Try
        h_db_close()
        If xwert Is Nothing OrElse IsDBNull(xwert) Then Return ""
        Return Trim(xwert.ToString)
    End Function

    ''' <summary>
    ''' Erster Wert der Abfrage als Boolean; NULL oder kein Datensatz gibt False.
    ''' </summary>
    Public Function get_boolean(ByVal xsql As String) As Boolean
        Dim xwert As String = class_h_db.get_string(xsql)
        Return xwert <> "" AndAlso CBool(xwert)
    End Function

    ''' <summary>
    ''' WMI-Datum (yyyymmddHHMMSS.ffffff+UUU) als Date.
    ''' </summary>
    Public Function h_wmidate_to_date(ByVal x As Object) As Date
        Dim s As String = CStr(x)
        Return New Date(CInt(Mid(s, 1, 4)), CInt(Mid(s, 5, 2)), CInt(Mid(s, 7, 2)), CInt(Mid(s, 9, 2)), CInt(Mid(s, 11, 2)), CInt(Mid(s, 13, 2)))
    End Function

    ''' <summary>
    ''' Win32_LogonSession.LogonType als Text.
    ''' </summary>
    Public Function h_logontype_to_text(ByVal x As Object) As String
        Select Case CInt(x)
            Case 0 : Return "System"
            Case 2 : Return "Interactive"
            Case 3 : Return "Network"
            Case 4 : Return "Batch"
            Case 5 : Return "Service"
            Case 6 : Return "Proxy"
            Case 7 : Return "Unlock"
            Case 8 : Return "NetworkCleartext"
            Case 9 : Return "NewCredentials"
            Case 10 : Return "RemoteInteractive"
            Case 11 : Return "CachedInteractive"
            Case 12 : Return "CachedRemoteInteractive"
            Case 13 : Return "CachedUnlock"
            Case Else : Return CStr(x)
        End Select
    End Function

    ''' <summary>
    ''' Protokolliert eine fehlgeschlagene SQL-Anweisung.
    ''' </summary>
    Public Sub h_sql_fehler(ByVal xsql As String, ByVal xfehler As String)
        write_log(vlog_eventlog, vlog_file, vlog_table, True, "h_db_execute_sql", xsql, xfehler)
    End Sub

End Module
