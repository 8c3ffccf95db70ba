''' <summary>
''' Projektspezifische Hilfsfunktionen: Info-Felder, temporäre Tabellen, "Detected", Filter.
''' </summary>
Public Module h_remoteinfo

    ''' <summary>
    ''' Info-Feld xnr (1 bis v_anz_info_controls): xtyp 1 = Bezeichnung, xtyp 2 = Spalte der Tabelle computer.
    ''' </summary>
    Public Function h_info_feld(ByVal xnr As Integer, ByVal xtyp As Integer) As String
        ' Maps a field number to a pair: a display label and the matching column of the computer
        ' table. Numbers outside 1 to 22 fall to Case Else and yield "" for both, so callers get
        ' an empty label or column name rather than an error.
        Dim xbez, xspalte As String
        Select Case xnr
            Case 1 : xbez = "Betriebsystem" : xspalte = "Betriebsystem"
            Case 2 : xbez = "Version" : xspalte = "Betriebsystem_version"
            Case 3 : xbez = "Modell" : xspalte = "Modell"
            Case 4 : xbez = "Seriennummer" : xspalte = "Seriennummer"
            Case 5 : xbez = "Prozessor" : xspalte = "Prozessor"
            Case 6 : xbez = "Speicher" : xspalte = "Speicher"
            Case 7 : xbez = "Grafikkarte" : xspalte = "Grafikkarte"
            Case 8 : xbez = "Systemstart" : xspalte = "Systemstart"
            Case 9 : xbez = "Username" : xspalte = "username"
            Case 10 : xbez = "Computername" : xspalte = "computername"
            Case 11 : xbez = "Servicepack" : xspalte = "Betriebsystem_Servicepack"
            Case 12 : xbez = "Windowsverzeichnis" : xspalte = "Windowsverzeichnis"
            Case 13 : xbez = "BIOS" : xspalte = "bios"
            Case 14 : xbez = "Hersteller" : xspalte = "Hersteller"
            Case 15 : xbez = "Description" : xspalte = "Description"
            Case 16 : xbez = "UAC" : xspalte = "UAC"
            Case 17 : xbez = "Updates" : xspalte = "Updates"
            Case 18 : xbez = "Internet Explorer" : xspalte = "IE_Version"
            Case 19 : xbez = "Antivirus" : xspalte = "Antivirus"
            Case 20 : xbez = "Monitor" : xspalte = "Monitor"
            Case 21 : xbez = ".NET Framework" : xspalte = "DotNetFramework"
            Case 22 : xbez = "SQL Server" : xspalte = "SQLServer"
            Case Else : xbez = "" : xspalte = ""
        End Select
        ' Only xtyp 1 returns the label. Any other value, not just 2, returns the column name.
        If xtyp = 1 Then Return xbez
        Return xspalte
    End Function

    ''' <summary>
    ''' Leere Kopien von dt_domain_user und dt_domain_computer für einen Durchlauf von einlesen_domain.
    ''' </summary>
    Public Sub Domain_tmp_dt_create()
        ' Clone copies only the schema (columns and constraints), so each run starts with empty
        ' tables shaped like the originals.
        dt_domain_user_tmp = dt_domain_user.Clone
        dt_domain_computer_tmp = dt_domain_computer.Clone
    End Sub

    ''' <summary>
    ''' Tabelle der erstmals erkannten Einträge (Software, Services, Autostart, Admins, RD_Users).
    ''' </summary>
    Public Sub Detected_dt_create()
        ' Builds a new instance every call. Detected_dt_fill reuses whatever instance this
        ' created, so this must run before the first fill.
        dt_Detected = New DataTable("Detected")
        dt_Detected.Columns.Add("Typ", GetType(String))
        dt_Detected.Columns.Add("Detected", GetType(Date))
        dt_Detected.Columns.Add("Computer", GetType(String))
        dt_Detected.Columns.Add("Hersteller", GetType(String))
        dt_Detected.Columns.Add("Text", GetType(String))
    End Sub

    ''' <summary>
    ''' Füllt dt_Detected (dieselbe Instanz) mit den Einträgen, die seit xdatum erstmals erkannt wurden.
    ''' </summary>
    Public Sub Detected_dt_fill(ByVal xdatum As Date)
        ' Clears the existing instance instead of replacing it, so a grid already bound to
        ' dt_Detected keeps showing the refreshed rows. Rows are appended one type at a time in
        ' the order of the calls below.
        dt_Detected.Clear()
        Detected_dt_hinzufügen("Autostart", dt_computer_autostart, "Hersteller", "caption", xdatum)
        Detected_dt_hinzufügen("Software", dt_computer_sw, "Hersteller", "Beschreibung", xdatum)
        Detected_dt_hinzufügen("Services", dt_computer_services, "", "DisplayName", xdatum)
        Detected_dt_hinzufügen("RD_Users", dt_computer_RD_Users, "", "name", xdatum)
        Detected_dt_hinzufügen("Admins", dt_computer_admins, "", "name", xdatum)
    End Sub

    Private Sub Detected_dt_hinzufügen(ByVal xtyp As String, ByVal dt As DataTable, ByVal xhersteller As String, ByVal xtext As String, ByVal xdatum As Date)
        Dim dv As New DataView(dt)
        ' DataView filter expressions need date literals between # in month/day/year order. The
        ' escaped slashes stay literal whatever the current culture's date separator is. The
        ' filter keeps every row whose Detection is at or after xdatum.
        dv.RowFilter = "Detection >= #" & Format(xdatum, "MM\/dd\/yyyy HH:mm:ss") & "#"
        ' Within one type, rows come out ordered by detection time, then by computer.
        dv.Sort = "Detection, Computer"
        For i As Integer = 0 To dv.Count - 1
            Dim r As DataRow = dt_Detected.NewRow
            r("Typ") = xtyp
            r("Detected") = dv(i)("Detection")
            r("Computer") = dv(i)("Computer")
            ' Services, RD_Users and Admins pass "" here, so their Hersteller cell stays DBNull.
            If xhersteller <> "" Then r("Hersteller") = dv(i)(xhersteller)
            r("Text") = dv(i)(xtext)
            dt_Detected.Rows.Add(r)
        Next
    End Sub

    ''' <summary>
    ''' Füllt die beiden Versions-Auswahlen des Filters mit den Versionen der gewählten Software.
    ''' </summary>
    Public Sub filter_combo_version_fill()
        ' Each installed and not-installed pair is handled the same way: the description combo
        ' drives its version combo.
        filter_combo_version_setzen(myFormf.sw_installiert_beschreibung, myFormf.sw_installiert_version)
        filter_combo_version_setzen(myFormf.sw_nicht_installiert_beschreibung, myFormf.sw_nicht_installiert_version)
    End Sub

    Private Sub filter_combo_version_setzen(ByVal xbeschreibung As ComboBox, ByVal xversion As ComboBox)
        xversion.Items.Clear()
        xversion.Text = ""
        ' With no software chosen, the version list stays empty.
        If Trim(xbeschreibung.Text) = "" Then Exit Sub
        Dim dv As New DataView(dt_computer_sw)
        ' Doubling single quotes keeps names containing an apostrophe from breaking the filter
        ' expression.
        dv.RowFilter = "Beschreibung = '" & Replace(xbeschreibung.Text, "'", "''") & "' AND Version IS NOT NULL"
        dv.Sort = "Version"
        ' ToTable with True returns the distinct versions and keeps the view's sort order.
        For Each r As DataRow In dv.ToTable(True, "Version").Rows
            xversion.Items.Add(r("Version"))
        Next
    End Sub

    ''' <summary>
    ''' Zeigt den Filter (myFormf); die Auswahllisten kommen aus den eingelesenen Werten.
    ''' </summary>
    Public Sub filter_öffnen()
        ' Both software combos draw from the same Beschreibung column, so they offer identical
        ' choices.
        filter_combo_füllen(myFormf.sw_installiert_beschreibung, dt_computer_sw, "Beschreibung")
        filter_combo_füllen(myFormf.sw_nicht_installiert_beschreibung, dt_computer_sw, "Beschreibung")
        filter_combo_füllen(myFormf.betriebsystem, dt_computer, "Betriebsystem")
        filter_combo_füllen(myFormf.Modell, dt_computer, "Modell")
        filter_combo_füllen(myFormf.AD_OU, dt_computer, "AD_OU")
        myFormf.Show()
        myFormf.BringToFront()
    End Sub

    Private Sub filter_combo_füllen(ByVal xcombo As ComboBox, ByVal dt As DataTable, ByVal xspalte As String)
        ' Keeps the current text so clearing and refilling the item list does not wipe the user's
        ' selection.
        Dim xtext As String = xcombo.Text
        xcombo.Items.Clear()
        ' Only current rows that are non-null in the column, sorted by it. Deleted rows are left
        ' out.
        Dim dv As New DataView(dt, xspalte & " IS NOT NULL", xspalte, DataViewRowState.CurrentRows)
        For Each r As DataRow In dv.ToTable(True, xspalte).Rows
            ' Skips values that are blank after trimming.
            If Trim(r(0)) <> "" Then xcombo.Items.Add(r(0))
        Next
        xcombo.Text = xtext
    End Sub

    ''' <summary>
    ''' Last detected: zeigt die seit dem gewählten Datum erstmals erkannten Einträge (f_d).
    ''' </summary>
    Public Sub detected_öffnen()
        ' Recreates the form only if it was never made or has been closed and disposed. Otherwise
        ' the open window is reused.
        If f_d Is Nothing OrElse f_d.IsDisposed Then f_d = New Detected
        ' Binding comes before filling, so the grid shows the rows as Detected_dt_fill adds them
        ' to the same table.
        f_d.DataGridView1.DataSource = dt_Detected
        ' .Date drops the time of day, so the list covers everything from midnight of the chosen
        ' day onward.
        Detected_dt_fill(f_d.DateTimePicker1.Value.Date)
        f_d.Show()
        f_d.BringToFront()
    End Sub

End Module
