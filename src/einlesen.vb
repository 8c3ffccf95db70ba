Partial Module Allgemein

    Private Const HKEY_LOCAL_MACHINE As Integer = &H80000002
    Private Const HKEY_USERS As Integer = &H80000003

    ''' <summary>
    ''' Liest die Werte des Computers über WMI (Klassen und Registry) in die Tabellen dt_tmp_computer*,
    ''' schreibt sie in die Datenbank (db_computer_erstellen) und in die Tabellen im Speicher
    ''' (dt_computer_erstellen) und zeigt sie an. xsilent: keine Meldungen, keine Anzeige.
    ''' </summary>
    Public Sub einlesen(ByVal xpc As String, ByVal xsilent As Boolean)
        status_anzeigen(50, "Computer '" & xpc & "' einlesen ...", "via ping erreichen ...")
        If ping(xpc) = False Then
            status_anzeigen(50, "*", "*", "PC konnte nicht erreicht werden")
            einlesen_zurücksetzen(False)
            Exit Sub
        End If
        Dim vuser As String = get_user(xpc)
        Dim vpwd As String = get_pwd(xpc)
        If wmi_zugriff(xpc, vuser, vpwd, "root\cimv2", True) = False Then Exit Sub

        myform.Cursor = Cursors.WaitCursor
        Try
            tabellen_tmp_leeren()
            dt_tmp_computer_profiles.Clear()

            status_anzeigen(50, "*", "Computer ...")
            einlesen_computer(xpc)
            status_anzeigen(50, "*", "Software ...")
            einlesen_software(xpc)
            status_anzeigen(50, "*", "Netzwerk ...")
            einlesen_netz(xpc)
            status_anzeigen(50, "*", "Laufwerke, Disks, Partitionen ...")
            einlesen_laufwerke(xpc)
            status_anzeigen(50, "*", "Drucker, Shares ...")
            einlesen_drucker(xpc)
            status_anzeigen(50, "*", "Services, Patches, PNP ...")
            einlesen_dienste(xpc)
            status_anzeigen(50, "*", "Autostart, Benutzer, Profile ...")
            einlesen_benutzer(xpc)
            status_anzeigen(50, "*", "Gruppen ...")
            einlesen_gruppe(xpc, dt_tmp_computer_admins, "Administratoren", "Administrators")
            einlesen_gruppe(xpc, dt_tmp_computer_RD_Users, "RemoteDesktopbenutzer", "Remote Desktop Users")
            status_anzeigen(50, "*", "Outlook ...")
            einlesen_outlook(xpc)
            status_anzeigen(50, "*", "Antivirus ...")
            einlesen_antivirus(xpc, vuser, vpwd)

            db_computer_erstellen(xpc, xsilent)
            ' Die Tabellen werden von der Anzeige gelöst und danach neu gebunden.
            If xsilent = False Then tabellen_lösen(myform)
            dt_computer_erstellen(xpc, xsilent)
            einlesen_zurücksetzen(True)
            If xsilent = False Then db_computer_anzeigen(xpc)
            status_ausblenden(True)
        Catch ex As Exception
            status_anzeigen(50, "*", "*", "Fehler beim Einlesen: " & ex.Message)
            write_log(vlog_eventlog, vlog_file, vlog_table, True, "einlesen()", xpc, ex.Message)
        End Try
        myform.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Liest alle Computer der aktuellen Auswahl neu ein (Abbrechen im Statusfenster beendet die Schleife);
    ''' xdomain: vorher die Domain einlesen. xsilent: ohne Meldungen (Aufruf /einlesen).
    ''' </summary>
    Public Sub einlesen_alle_start(ByVal xsilent As Boolean, ByVal xdomain As Boolean)
        If xdomain Then
            Dim vdomain As String = v_domain
            If vdomain = "" Then vdomain = class_h_db.get_string("select WindowsDomain from einstellungen")
            If vdomain <> "" Then einlesen_domain(vdomain, xsilent)
        End If
        Dim dt As DataTable = h_db_dt("", "select computer from computer " & db_sql_computer_recordsource(False, True) & " order by computer", False)
        Dim vnicht As String = ""
        f_status.Label5.Text = ""
        f_status.Button1.Visible = True
        For i As Integer = 0 To dt.Rows.Count - 1
            If f_status.Label5.Text <> "" Then Exit For
            Dim vpc As String = dt.Rows(i)("computer")
            status_anzeigen(50, "Computer einlesen " & (i + 1) & "/" & dt.Rows.Count, vpc)
            If ping(vpc) Then
                einlesen(vpc, True)
            Else
                vnicht &= vpc & " "
                write_log(vlog_eventlog, vlog_file, vlog_table, False, "einlesen_alle_start()", vpc & " nicht erreichbar", "")
            End If
        Next
        f_status.Button1.Visible = False
        write_log(vlog_eventlog, vlog_file, vlog_table, False, "einlesen_alle_start()", dt.Rows.Count & " Computer, nicht erreicht: " & vnicht, "")
        If xsilent Then
            status_ausblenden(False)
        Else
            status_anzeigen(50, "*", "fertig", If(vnicht = "", "", "Nicht erreicht: " & vnicht))
            db_sql_computer_recordsource(True, True)
        End If
    End Sub

    Public Sub tabellen_lösen(ByVal xcontrol As Control)
        For Each c As Control In xcontrol.Controls
            If TypeOf c Is DataGrid Then
                ' Mono keeps a grid's selected rows across the unbinding (the next click reaches for a row the new table lacks):
                ' they are cleared while the old rows are bound.
                GetType(DataGrid).GetMethod("ResetSelection", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, Nothing)
                CType(c, DataGrid).DataSource = Nothing
            End If
            tabellen_lösen(c)
        Next
    End Sub

    '--------------------------------------------------------------------------------------------------
    ' WMI-Hilfen: fehlende Eigenschaften ergeben DBNull

    Private Function wmi_objekte(ByVal xklasse As String) As Object
        Return WMIService.ExecQuery("select * from " & xklasse)
    End Function

    Private Function wmi_wert(ByVal xobjekt As Object, ByVal xname As String) As Object
        Try
            Dim w As Object = CallByName(xobjekt, xname, CallType.Get)
            If w Is Nothing Then Return DBNull.Value
            If TypeOf w Is Array Then Return String.Join(", ", CType(w, Array).Cast(Of Object).Select(Function(x) CStr(x)))
            Return w
        Catch ex As Exception
            Return DBNull.Value
        End Try
    End Function

    Private Function wmi_text(ByVal xobjekt As Object, ByVal xname As String) As String
        Dim w As Object = wmi_wert(xobjekt, xname)
        If IsDBNull(w) Then Return ""
        Return Trim(CStr(w))
    End Function

    ''' <summary>
    ''' Neue Zeile der Tabelle für den Computer; die Spalten werden aus den WMI-Eigenschaften gesetzt
    ''' (Paare Spalte, Eigenschaft).
    ''' </summary>
    Private Function zeile_neu(ByVal dt As DataTable, ByVal xpc As String, ByVal xobjekt As Object, ByVal ParamArray xfelder() As String) As DataRow
        Dim r As DataRow = dt.NewRow
        r("computer") = xpc
        For i As Integer = 0 To xfelder.Length - 2 Step 2
            feld_setzen(r, xfelder(i), wmi_wert(xobjekt, xfelder(i + 1)))
        Next
        dt.Rows.Add(r)
        Return r
    End Function

    ''' <summary>
    ''' Ein fehlender Wert ist in Textspalten ein Leerzeichen, wie ihn auch db_update_from_datatable schreibt.
    ''' </summary>
    Private Sub feld_setzen(ByVal r As DataRow, ByVal xspalte As String, ByVal xwert As Object)
        If xwert Is Nothing OrElse IsDBNull(xwert) OrElse CStr(xwert) = "" Then
            r(xspalte) = If(r.Table.Columns(xspalte).DataType Is GetType(String), " ", DBNull.Value)
        Else
            r(xspalte) = xwert
        End If
    End Sub

    Private Function reg_text(ByVal xreg As Object, ByVal xhive As Integer, ByVal xpfad As String, ByVal xname As String) As String
        Dim w As Object = Nothing
        If xreg.GetStringValue(xhive, xpfad, xname, w) <> 0 OrElse IsDBNull(w) OrElse w Is Nothing Then Return ""
        Return CStr(w)
    End Function

    Private Function reg_zahl(ByVal xreg As Object, ByVal xhive As Integer, ByVal xpfad As String, ByVal xname As String) As Object
        Dim w As Object = Nothing
        If xreg.GetDWORDValue(xhive, xpfad, xname, w) <> 0 OrElse w Is Nothing Then Return Nothing
        Return w
    End Function

    Private Function reg_schlüssel(ByVal xreg As Object, ByVal xhive As Integer, ByVal xpfad As String) As String()
        Dim w As Object = Nothing
        If xreg.EnumKey(xhive, xpfad, w) <> 0 OrElse w Is Nothing OrElse IsDBNull(w) Then Return New String() {}
        Return CType(w, Object()).Select(Function(x) CStr(x)).ToArray
    End Function

    Private Function wmi_datum(ByVal x As Object) As String
        If IsDBNull(x) OrElse Len(CStr(x)) < 12 Then Return ""
        Return Format(h_wmidate_to_date(x), "dd.MM.yyyy HH:mm")
    End Function

    '--------------------------------------------------------------------------------------------------

    Private Sub einlesen_computer(ByVal xpc As String)
        ' Spalten, die nicht über WMI kommen (Bemerkung, Verbinden als, AD), bleiben erhalten.
        Dim r As DataRow = dt_tmp_computer.NewRow
        Dim dv As New DataView(dt_computer)
        dv.RowFilter = "computer = '" & Replace(xpc, "'", "''") & "'"
        If dv.Count > 0 Then
            For Each spalte As DataColumn In dt_tmp_computer.Columns
                If dt_computer.Columns.Contains(spalte.ColumnName) Then r(spalte.ColumnName) = dv(0)(spalte.ColumnName)
            Next
        End If
        r("computer") = xpc

        For Each o As Object In wmi_objekte("Win32_OperatingSystem")
            feld_setzen(r, "Betriebsystem", wmi_wert(o, "Caption"))
            feld_setzen(r, "Betriebsystem_version", wmi_wert(o, "Version"))
            feld_setzen(r, "Betriebsystem_Servicepack", wmi_wert(o, "CSDVersion"))
            feld_setzen(r, "Windowsverzeichnis", wmi_wert(o, "WindowsDirectory"))
            feld_setzen(r, "OSArchitecture", wmi_wert(o, "OSArchitecture"))
            feld_setzen(r, "Description", wmi_wert(o, "Description"))
            feld_setzen(r, "Systemstart", wmi_datum(wmi_wert(o, "LastBootUpTime")))
        Next
        For Each o As Object In wmi_objekte("Win32_ComputerSystem")
            feld_setzen(r, "computername", wmi_wert(o, "Name"))
            feld_setzen(r, "Hersteller", wmi_wert(o, "Manufacturer"))
            feld_setzen(r, "Modell", New Class_RemoteInfo().model_replace(wmi_text(o, "Model")))
            Dim vspeicher As String = wmi_text(o, "TotalPhysicalMemory")
            If IsNumeric(vspeicher) Then r("Speicher") = Math.Round(CDbl(vspeicher) / 1024 ^ 3) & " GB"
            Dim vuser As String = wmi_text(o, "UserName")
            feld_setzen(r, "username", vuser)
            If vuser <> "" Then
                Dim u As DataRow = dt_tmp_computer_username.NewRow
                u("computer") = xpc
                u("username") = vuser
                dt_tmp_computer_username.Rows.Add(u)
            End If
        Next
        For Each o As Object In wmi_objekte("Win32_BIOS")
            feld_setzen(r, "Seriennummer", wmi_wert(o, "SerialNumber"))
            feld_setzen(r, "bios", Trim(wmi_text(o, "Manufacturer") & " " & wmi_text(o, "SMBIOSBIOSVersion")))
        Next
        For Each o As Object In wmi_objekte("Win32_BaseBoard")
            feld_setzen(r, "systemboard", Trim(wmi_text(o, "Manufacturer") & " " & wmi_text(o, "Product")))
        Next
        For Each o As Object In wmi_objekte("Win32_Processor")
            feld_setzen(r, "Prozessor", wmi_wert(o, "Name"))
            Exit For
        Next
        For Each o As Object In wmi_objekte("Win32_VideoController")
            feld_setzen(r, "Grafikkarte", wmi_wert(o, "Name"))
            If wmi_text(o, "CurrentHorizontalResolution") <> "" Then
                r("Display_Resolution") = wmi_text(o, "CurrentHorizontalResolution") & " x " & wmi_text(o, "CurrentVerticalResolution")
            End If
            Exit For
        Next
        For Each o As Object In wmi_objekte("Win32_DesktopMonitor")
            feld_setzen(r, "Monitor", wmi_wert(o, "Name"))
            Exit For
        Next

        ' --- Werte aus der Registry
        Dim reg As Object = WMIService.Get("StdRegProv")
        Select Case CInt(If(reg_zahl(reg, HKEY_LOCAL_MACHINE, "SOFTWARE\Microsoft\Windows\CurrentVersion\WindowsUpdate\Auto Update", "AUOptions"), -1))
            Case 1 : r("Updates") = "DEAKTIVIERT"
            Case 2 : r("Updates") = "Nur benachrichtigen"
            Case 3 : r("Updates") = "Automatisch herunterladen"
            Case 4 : r("Updates") = "Automatisch installieren"
            Case Else : feld_setzen(r, "Updates", Nothing)
        End Select
        ' Version wie "9.0.8112" (IE 9) oder "9.11.19041.0" (IE 11), so wertet sie die Statusmail aus
        feld_setzen(r, "IE_Version", reg_text(reg, HKEY_LOCAL_MACHINE, "SOFTWARE\Microsoft\Internet Explorer", "Version"))
        Dim vversionen() As String = {"16.0", "2016", "15.0", "2013", "14.0", "2010", "12.0", "2007", "11.0", "2003", "10.0", "XP", "9.0", "2000"}
        For Each vapp As String In New String() {"Word", "Excel", "Access", "Outlook"}
            feld_setzen(r, "Office_" & vapp, Nothing)
            For i As Integer = 0 To vversionen.Length - 2 Step 2
                If reg_text(reg, HKEY_LOCAL_MACHINE, "SOFTWARE\Microsoft\Office\" & vversionen(i) & "\" & vapp & "\InstallRoot", "Path") <> "" Then
                    r("Office_" & vapp) = vversionen(i + 1)
                    Exit For
                End If
            Next
        Next
        Dim vinstanzen As Object = Nothing, vtypen As Object = Nothing
        feld_setzen(r, "SQLServer", Nothing)
        feld_setzen(r, "SQLServer_Version", Nothing)
        If reg.EnumValues(HKEY_LOCAL_MACHINE, "SOFTWARE\Microsoft\Microsoft SQL Server\Instance Names\SQL", vinstanzen, vtypen) = 0 AndAlso vinstanzen IsNot Nothing AndAlso Not IsDBNull(vinstanzen) Then
            Dim vnamen As New List(Of String)
            For Each vinstanz As Object In vinstanzen
                vnamen.Add(CStr(vinstanz))
                If Trim(r("SQLServer_Version")) = "" Then
                    Dim vid As String = reg_text(reg, HKEY_LOCAL_MACHINE, "SOFTWARE\Microsoft\Microsoft SQL Server\Instance Names\SQL", CStr(vinstanz))
                    feld_setzen(r, "SQLServer_Version", reg_text(reg, HKEY_LOCAL_MACHINE, "SOFTWARE\Microsoft\Microsoft SQL Server\" & vid & "\Setup", "Version"))
                End If
            Next
            feld_setzen(r, "SQLServer", String.Join(", ", vnamen))
        End If
        Dim vnet As New List(Of String)
        For Each vkey As String In reg_schlüssel(reg, HKEY_LOCAL_MACHINE, "SOFTWARE\Microsoft\NET Framework Setup\NDP")
            If LCase(vkey).StartsWith("v") Then
                Dim vpfad As String = "SOFTWARE\Microsoft\NET Framework Setup\NDP\" & vkey
                Dim v As String = reg_text(reg, HKEY_LOCAL_MACHINE, vpfad, "Version")
                If v = "" Then v = reg_text(reg, HKEY_LOCAL_MACHINE, vpfad & "\Full", "Version")
                If v <> "" Then vnet.Add(v)
            End If
        Next
        feld_setzen(r, "DotNetFramework", String.Join(" ", vnet))
        Dim vuac As Object = reg_zahl(reg, HKEY_LOCAL_MACHINE, "SOFTWARE\Microsoft\Windows\CurrentVersion\Policies\System", "EnableLUA")
        feld_setzen(r, "UAC", If(vuac Is Nothing, Nothing, If(vuac = 0, "deaktiviert", "aktiviert")))

        r("zuletzt_erreicht") = Now
        r("zuletzt_erreicht_ping") = Now
        dt_tmp_computer.Rows.Add(r)
    End Sub

    Private Sub einlesen_software(ByVal xpc As String)
        Dim reg As Object = WMIService.Get("StdRegProv")
        For Each vbasis As String In New String() {"SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall", "SOFTWARE\WOW6432Node\Microsoft\Windows\CurrentVersion\Uninstall"}
            For Each vkey As String In reg_schlüssel(reg, HKEY_LOCAL_MACHINE, vbasis)
                Dim vpfad As String = vbasis & "\" & vkey
                Dim vname As String = reg_text(reg, HKEY_LOCAL_MACHINE, vpfad, "DisplayName")
                If vname <> "" Then
                    Dim r As DataRow = dt_tmp_computer_sw.NewRow
                    r("computer") = xpc
                    feld_setzen(r, "Hersteller", reg_text(reg, HKEY_LOCAL_MACHINE, vpfad, "Publisher"))
                    r("Beschreibung") = vname
                    feld_setzen(r, "Version", reg_text(reg, HKEY_LOCAL_MACHINE, vpfad, "DisplayVersion"))
                    feld_setzen(r, "Installiert", reg_text(reg, HKEY_LOCAL_MACHINE, vpfad, "InstallDate"))
                    feld_setzen(r, "Pfad", reg_text(reg, HKEY_LOCAL_MACHINE, vpfad, "InstallLocation"))
                    If vkey.StartsWith("{") Then r("IdentifyingNumber") = vkey
                    r("Registry") = vpfad
                    feld_setzen(r, "uninstall_string", reg_text(reg, HKEY_LOCAL_MACHINE, vpfad, "UninstallString"))
                    dt_tmp_computer_sw.Rows.Add(r)
                End If
            Next
        Next
    End Sub

    Private Sub einlesen_netz(ByVal xpc As String)
        Dim reg As Object = WMIService.Get("StdRegProv")
        For Each o As Object In WMIService.ExecQuery("select * from Win32_NetworkAdapterConfiguration where IPEnabled = true")
            Dim vindex As String = wmi_text(o, "Index")
            Dim r As DataRow = zeile_neu(dt_tmp_computer_netz, xpc, o, "Card", "Index", "IP", "IPAddress", "Subnetz", "IPSubnet",
                                         "Gateway", "DefaultIPGateway", "DNS", "DNSServerSearchOrder", "DHCP_Server", "DHCPServer",
                                         "MAC", "MACAddress", "Beschreibung", "Description", "DNS_Domain", "DNSDomain",
                                         "MTU", "MTU", "WINS", "WINSPrimaryServer")
            r("DHCP") = If(LCase(wmi_text(o, "DHCPEnabled")) = "true", "Ja", "Nein")
            For Each a As Object In WMIService.ExecQuery("select * from Win32_NetworkAdapter where Index = " & vindex)
                feld_setzen(r, "Verbindung", wmi_wert(a, "NetConnectionID"))
                Dim vspeed As String = wmi_text(a, "Speed")
                If IsNumeric(vspeed) Then r("Speed") = CDbl(vspeed) / 1000000 & " Mbit/s"
            Next
            Dim vduplex As String = reg_text(reg, HKEY_LOCAL_MACHINE, "SYSTEM\CurrentControlSet\Control\Class\{4D36E972-E325-11CE-BFC1-08002BE10318}\" & Format(CInt(vindex), "0000"), "*SpeedDuplex")
            Select Case vduplex
                Case "" : feld_setzen(r, "Duplex", Nothing)
                Case "0" : r("Duplex") = "Auto"
                Case "1", "3", "5" : r("Duplex") = "Halbduplex"
                Case Else : r("Duplex") = "Vollduplex"
            End Select
        Next
    End Sub

    Private Sub einlesen_laufwerke(ByVal xpc As String)
        For Each o As Object In wmi_objekte("Win32_LogicalDisk")
            Dim r As DataRow = zeile_neu(dt_tmp_computer_laufwerke, xpc, o, "DeviceID", "DeviceID", "Description", "Description")
            Select Case wmi_text(o, "DriveType")
                Case "2" : r("Drivetyp") = "Wechseldatenträger"
                Case "3" : r("Drivetyp") = "Lokale Festplatte"
                Case "4" : r("Drivetyp") = "Netzlaufwerk"
                Case "5" : r("Drivetyp") = "CD-ROM"
                Case Else : r("Drivetyp") = "Unbekannt"
            End Select
            If wmi_text(o, "DriveType") = "3" Then
                Dim d As DataRow = dt_tmp_computer_drives.NewRow
                d("computer") = xpc
                d("LW") = Left(wmi_text(o, "DeviceID"), 1)
                d("Display") = Trim(wmi_text(o, "DeviceID") & " " & wmi_text(o, "VolumeName"))
                dt_tmp_computer_drives.Rows.Add(d)
            End If
        Next
        For Each o As Object In wmi_objekte("Win32_DiskDrive")
            Dim r As DataRow = zeile_neu(dt_tmp_computer_disks, xpc, o, "Disk_index", "Index", "Modell", "Model", "Schnittstelle", "InterfaceType",
                                         "Seriennummer", "SerialNumber", "Partitionen", "Partitions", "Status", "Status")
            If IsNumeric(wmi_text(o, "Size")) Then r("Groesse") = Math.Round(CDbl(wmi_text(o, "Size")) / 1024 ^ 3, 1)
        Next
        For Each o As Object In wmi_objekte("Win32_DiskPartition")
            Dim r As DataRow = zeile_neu(dt_tmp_computer_partitions, xpc, o, "Disk_index", "DiskIndex", "Partition_index", "Index", "Name", "Name",
                                         "Typ", "Type")
            If IsNumeric(wmi_text(o, "Size")) Then r("Groesse") = Math.Round(CDbl(wmi_text(o, "Size")) / 1024 ^ 3, 1)
            r("Boot") = If(LCase(wmi_text(o, "BootPartition")) = "true", "Ja", "Nein")
            r("Primaer") = If(LCase(wmi_text(o, "PrimaryPartition")) = "true", "Ja", "Nein")
        Next
    End Sub

    Private Sub einlesen_drucker(ByVal xpc As String)
        For Each o As Object In wmi_objekte("Win32_Printer")
            Dim r As DataRow = zeile_neu(dt_tmp_computer_drucker, xpc, o, "Name", "Name", "Portname", "PortName", "Sharename", "ShareName",
                                         "DriverName", "DriverName")
            For Each t As Object In WMIService.ExecQuery("select * from Win32_TCPIPPrinterPort where Name = '" & Replace(Replace(wmi_text(o, "PortName"), "\", "\\"), "'", "\'") & "'")
                feld_setzen(r, "IP_Adress", wmi_wert(t, "HostAddress"))
            Next
            For Each t As Object In wmi_objekte("Win32_PrinterDriver")
                If LCase(wmi_text(t, "Name")).StartsWith(LCase(wmi_text(o, "DriverName")) & ",") Then feld_setzen(r, "Driverversion", wmi_wert(t, "Version"))
            Next
        Next
        For Each o As Object In wmi_objekte("Win32_Share")
            zeile_neu(dt_tmp_computer_shares, xpc, o, "Name", "Name", "Pfad", "Path", "Beschreibung", "Description")
        Next
    End Sub

    Private Sub einlesen_dienste(ByVal xpc As String)
        For Each o As Object In wmi_objekte("Win32_Service")
            zeile_neu(dt_tmp_computer_services, xpc, o, "DisplayName", "DisplayName", "State", "State", "StartMode", "StartMode")
        Next
        For Each o As Object In wmi_objekte("Win32_QuickFixEngineering")
            Dim r As DataRow = zeile_neu(dt_tmp_computer_patches, xpc, o, "HotFixID", "HotFixID", "InstallDate", "InstalledOn", "InstalledBy", "InstalledBy")
            r("name") = Trim(wmi_text(o, "HotFixID") & " " & wmi_text(o, "Description"))
        Next
        For Each o As Object In wmi_objekte("Win32_PnPEntity")
            zeile_neu(dt_tmp_computer_pnp, xpc, o, "name", "Name", "description", "Description", "manufacturer", "Manufacturer", "service", "Service")
        Next
    End Sub

    Private Sub einlesen_benutzer(ByVal xpc As String)
        For Each o As Object In wmi_objekte("Win32_StartupCommand")
            Dim r As DataRow = zeile_neu(dt_tmp_computer_autostart, xpc, o, "caption", "Caption", "Befehl", "Command", "Aufruf", "Location", "Username", "User")
            ' Hersteller der Datei wie in der Prozessliste (CIM_Datafile)
            Dim vdatei As String = Trim(Replace(wmi_text(o, "Command"), """", " "))
            Dim vende As Integer = InStr(LCase(vdatei), ".exe")
            If vende > 0 Then
                vdatei = Left(vdatei, vende + 3)
                For Each d As Object In WMIService.ExecQuery("Select * from CIM_Datafile Where name = '" & Replace(vdatei, "\", "\\") & "'")
                    feld_setzen(r, "Hersteller", wmi_wert(d, "Manufacturer"))
                    Exit For
                Next
            End If
        Next
        For Each o As Object In WMIService.ExecQuery("select * from Win32_UserAccount where LocalAccount = true")
            zeile_neu(dt_tmp_computer_user, xpc, o, "name", "Name", "Vollname", "FullName")
        Next
        For Each o As Object In wmi_objekte("Win32_UserProfile")
            Dim r As DataRow = zeile_neu(dt_tmp_computer_profiles, xpc, o, "SID", "SID", "LocalPath", "LocalPath", "Status", "Status",
                                         "Loaded", "Loaded", "RoamingPath", "RoamingPath")
            feld_setzen(r, "LastUseTime", wmi_datum(wmi_wert(o, "LastUseTime")))
        Next
    End Sub

    ''' <summary>
    ''' Mitglieder der lokalen Gruppe (deutscher Name, sonst englischer) über ADSI.
    ''' </summary>
    Private Sub einlesen_gruppe(ByVal xpc As String, ByVal dt As DataTable, ByVal xgruppe As String, ByVal xgroup As String)
        Dim obj_Group As Object
        Try
            obj_Group = GetObject("WinNT://" & xpc & "/" & xgruppe & ",group")
        Catch ex As Exception
            Try
                obj_Group = GetObject("WinNT://" & xpc & "/" & xgroup & ",group")
            Catch ex1 As Exception
                Exit Sub
            End Try
        End Try
        For Each m As Object In obj_Group.Members
            Dim r As DataRow = dt.NewRow
            r("computer") = xpc
            r("name") = m.Name
            r("class") = m.Class
            dt.Rows.Add(r)
        Next
    End Sub

    ''' <summary>
    ''' E-Mail-Konten der Outlook-Profile aller Benutzer (HKEY_USERS\SID\...\Profiles\...\9375CFF0413111d3B88A00104B2A6676).
    ''' </summary>
    Private Sub einlesen_outlook(ByVal xpc As String)
        Dim reg As Object = WMIService.Get("StdRegProv")
        Dim vfelder() As String = {"Account_Name", "Account Name", "eMail", "Email", "Delivery_Store", "Delivery Store EntryID",
                                   "POP3_Server", "POP3 Server", "POP3_User", "POP3 User", "POP3_Port", "POP3 Port", "POP3_SSL", "POP3 Use SSL",
                                   "SMTP_Server", "SMTP Server", "SMTP_User", "SMTP User", "SMTP_Port", "SMTP Port", "SMTP_SSL", "SMTP Use SSL",
                                   "SMTP_Use_Auth", "SMTP Use Auth", "SMTP_Use_SSL", "SMTP Use SSL", "SMTP_SecureConnection", "SMTP Secure Connection",
                                   "MAPI_Provider", "MAPI Provider", "Typ", "Service Name", "Identity_Eid", "Identity Eid", "Display_Name", "Display Name"}
        For Each vsid As String In reg_schlüssel(reg, HKEY_USERS, "")
            For Each vversion As String In reg_schlüssel(reg, HKEY_USERS, vsid & "\Software\Microsoft\Office")
                Dim vprofile As String = vsid & "\Software\Microsoft\Office\" & vversion & "\Outlook\Profiles"
                For Each vprofil As String In reg_schlüssel(reg, HKEY_USERS, vprofile)
                    Dim vkonten As String = vprofile & "\" & vprofil & "\9375CFF0413111d3B88A00104B2A6676"
                    For Each vkonto As String In reg_schlüssel(reg, HKEY_USERS, vkonten)
                        Dim vpfad As String = vkonten & "\" & vkonto
                        If reg_text(reg, HKEY_USERS, vpfad, "Account Name") <> "" Then
                            Dim r As DataRow = dt_tmp_computer_outlook.NewRow
                            r("computer") = xpc
                            For i As Integer = 0 To vfelder.Length - 2 Step 2
                                Dim w As Object = reg_text(reg, HKEY_USERS, vpfad, vfelder(i + 1))
                                If w = "" Then w = reg_zahl(reg, HKEY_USERS, vpfad, vfelder(i + 1))
                                If w IsNot Nothing AndAlso CStr(w) <> "" Then r(vfelder(i)) = w
                            Next
                            dt_tmp_computer_outlook.Rows.Add(r)
                        End If
                    Next
                Next
            Next
        Next
    End Sub

    Private Sub einlesen_antivirus(ByVal xpc As String, ByVal xuser As String, ByVal xpwd As String)
        Dim r As DataRow = dt_tmp_computer.Rows(0)
        feld_setzen(r, "Antivirus", Nothing)
        feld_setzen(r, "antivirus_pattern", Nothing)
        If wmi_zugriff(xpc, xuser, xpwd, "root\SecurityCenter2", True) = False Then Exit Sub
        For Each o As Object In wmi_objekte("AntiVirusProduct")
            feld_setzen(r, "Antivirus", wmi_wert(o, "displayName"))
            feld_setzen(r, "antivirus_pattern", wmi_wert(o, "timestamp"))
            Exit For
        Next
    End Sub

End Module
