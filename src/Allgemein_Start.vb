' Runs once at program start. It shows the status form and looks for the Access database, first
' next to the executable and then through an AccessDB entry in remoteinfo.ini; any failure to find
' or open it shows a message and ends start-up. It then queries WMI on the local machine for the
' OS version, the domain and a user SID under HKEY_USERS. Next it builds the info, Office and
' "last reached" controls on myform and loads lookup tables into the module-wide DataTables.
' Command-line switches decide the last step: a batch read, a status mail, or showing myform.
' Because On Error Resume Next is active, failures only surface where Err.Number or a return value
' is checked explicitly.
Option Strict Off
Option Explicit On
Partial Module Allgemein


  '----- systemrelevante globale projektvariablem einlesen
  Public v_version As String
  ''' <summary>
  ''' Set from Win32_ComputerSystem.Domain for DomainRole 1, 3, 4 and 5, and to empty for the other
  ''' roles. If it is still empty after WMI, it is read from the windowsdomain column of the
  ''' einstellungen table.
  ''' </summary>
  Public v_domain As String
  '----- Anzahl der Controls welche solch einen projektspezifik. Inhalt beinhalten
  Public v_anz_info_controls As Integer


  Public vcaption As String

  ' ---- logging in datei definieren
  Public vlog_eventlog As Boolean
  Public vlog_file As Boolean
  Public vlog_table As Boolean
  ''' <summary>
  ''' Points to remoteinfo.log in the executable's folder and is assigned before the first log entry
  ''' is written.
  ''' </summary>
  Public vlog_file_name As String

  ''' <summary>
  ''' Full path of the Access database. An empty string means no usable database was found, and
  ''' start_01 treats that as fatal.
  ''' </summary>
  Public v_db_name As String

  Public v_db_typ As Integer

  ''' <summary>
  ''' Numeric value of the first three characters of Win32_OperatingSystem.Version. For example,
  ''' "6.1.7601" gives Left "6.1" and Val 6.1, while "10.0.19045" gives "10." and Val 10.
  ''' </summary>
  Public v_betriebssystem_version As Double

  Public v_computername As String
  ''' <summary>
  ''' Stays empty when the local WMI connection fails or no HKEY_USERS subkey passes the filter in
  ''' start_01.
  ''' </summary>
  Public v_lokal_hkcu_sid As String

  ''' <summary>
  ''' start_01 never assigns this object itself. It queries it only after wmi_zugriff has returned
  ''' True.
  ''' </summary>
  Public WMIService As Object


  Public dt_sw_install As DataTable ' speichert tabelle sw_install
  Public dt_psexec As DataTable ' speichert tabelle psexec
  Public dt_Model_replace As DataTable ' speichert tabelle Model_replace

  ''' <summary>
  ''' start_01 hides it, calls Show before the first status_anzeigen call, and hides the status
  ''' again through status_ausblenden before the final dispatch.
  ''' </summary>
  Public f_status As status

  Sub start_01() ' programmstart ( wird im startup object definiert )
    '-------- hauptstart


    On Error Resume Next ' fehler abfangen durch On Error

    ' Clears the error state so that the Err.Description logged below reflects only the steps
    ' between this reset and the log call.
    Err.Number = 0

    ' --- projektgeld. variable
    v_version = "1.85"
    ' An empty value marks "no database found yet"; the check after the lookup block relies on
    ' this.
    v_db_name = ""

    f_status.Visible = False
    f_status.Show()
    status_anzeigen(100, "Datenbankzugriff prüfen ...", "", "", False)


    ' --- check ob datenbank existiert

    '-------- datenverzeichnis ermitteln (ordner \ also ohne programmname.ini bzw. programmname.mdb)

    Dim fso As Object
    Dim var_path As String
    Dim var_file_db_access As String
    Dim var_file_db_ini As String


    ' File names are appended to this value with no separator, so the returned folder is expected
    ' to end in a backslash.
    var_path = h.h_current_dir()


    var_file_db_access = var_path & "remoteinfo.mdb"  ' Datenbank im Ordner des Exe Programms
    ' This late-bound FileSystemObject is used only for FileExists checks.
    fso = CreateObject("Scripting.FileSystemObject")  ' Startup-funktion


    '-- Logging initial. writing
    vlog_file = True
    vlog_file_name = var_path & "remoteinfo.log"
    ' Only file logging is switched on at this point. The event log and table flags keep their
    ' current values, which default to False.
    Class_h_log.write_log(vlog_eventlog, vlog_file, vlog_table, False, "RemoteInfo " & v_version, "Start", Err.Description)


    ' Lookup order is fixed: a remoteinfo.mdb beside the executable wins, and remoteinfo.ini is
    ' only read when that file is absent.
    If fso.FileExists(var_file_db_access) Then ' datenbankdatei vorhanden

      ' --- Datenbankpfad für anwendung global zuweisen
      v_db_name = var_path & "remoteinfo.mdb"  '

      ' No path is passed to db_connect, so v_db_name has to be assigned before this call.
      If h_db.db_connect(1, "", "") = False Then  ' Verbindung zur Datenbank herstellen / öffnen

        ' --- Datenbank kann nicht geöffnet werden
        MsgBox("Auf die Datenbank '" & v_db_name & "' kann nicht zugegriffen werden!", MsgBoxStyle.Critical)

        ' After Application.Exit, the Exit Sub below is what stops the rest of start_01 from
        ' running.
        Application.Exit()
        Application.DoEvents()

        Exit Sub

      End If


    Else ' datenbankdatei nicht vorhanden


      var_file_db_ini = var_path & "remoteinfo.ini"

      If fso.FileExists(var_file_db_ini) Then ' wenn ini vorhanden

        ' --- remoteinfo.ini auslesen und pruefen ob db vorhanden
        If h.h_ini_einlesen(var_file_db_ini, "AccessDB") <> "" Then  ' pruefen ob im odner des exe programms eine ini vorhanden ist
          ' The AccessDB key is read twice: once above to test that it is non-empty, and here to
          ' store it.
          v_db_name = h.h_ini_einlesen(var_file_db_ini, "AccessDB")  ' datenbankdatei im ini vorhanden

          '----------- existiert die datenbank?
          If fso.FileExists(v_db_name) = False Then  ' datenbankdatei existiert nicht (gelöscht / verschoben)

            ' --- Datenbank kann nicht geöffnet werden
            MsgBox("Auf die Datenbank '" & v_db_name & "' kann nicht zugegriffen werden!", MsgBoxStyle.Critical)

            ' v_db_name is reset so that no stale path remains when start-up is abandoned.
            v_db_name = ""

            Application.Exit()
            Application.DoEvents()

            Exit Sub

          Else

            ' This is the same connection attempt as in the local-file branch, now using the path
            ' taken from the ini.
            If h_db.db_connect(1, "", "") = False Then

              ' --- Datenbank kann nicht geöffnet werden
              MsgBox("Auf die Datenbank '" & v_db_name & "' kann nicht zugegriffen werden!", MsgBoxStyle.Critical)

              v_db_name = ""
              Application.Exit()
              Application.DoEvents()

              Exit Sub

            End If

          End If

        Else

          ' --- Datenbank kann nicht geöffnet werden
          MsgBox("In der Datei '" & var_path & "remoteinfo.ini' ist kein SQL-Server definiert od. die .Net Zonensicherheit für das lokale Intranet ist nicht auf 'voll vertrauen' eingestellt !", MsgBoxStyle.Critical)

          Application.Exit()
          Application.DoEvents()

          Exit Sub

        End If

      End If

    End If

    ' Reached with an empty path only when neither remoteinfo.mdb nor remoteinfo.ini exists. Every
    ' other branch either sets the path or has already left the sub.
    If v_db_name = "" Then
      ' --- Datenbank kann nicht geöffnet werden
      MsgBox("Auf die Datenbank '" & var_path & "remoteinfo.mdb' kann nicht zugegriffen werden! Mit der Datei 'remoteinfo.ini' kann ein anderer Pfad definiert werden.", MsgBoxStyle.Critical)

      Application.Exit()
      Application.DoEvents()

      Exit Sub

    End If


    v_db_typ = 1


    '-------- update prüfen


    Err.Number = 0
    ' Errors raised inside update_prüfen are swallowed and Err is not inspected afterwards, so
    ' start-up always continues.
    Update.update_prüfen()


    Dim var_windows_version As String

    Dim verbindung_wmi As Boolean

    Dim WshNetwork As Object
    Dim ServerName As String

    Dim WMIServices_object, WMIObjectSet, wmiobject As Object


    status_anzeigen(100, "Computerkonfiguration ermitteln ...", "", "", False)


    WshNetwork = CreateObject("WScript.Network")

    ' The local computer name is kept globally and also preselected in the computer field.
    v_computername = WshNetwork.Computername

    myform.computer.Text = WshNetwork.Computername

    ' Sets the defaults: connect as the current user (RadioButton1) and restart rather than shut
    ' down (RadioButton4).
    myform.RadioButton1.Checked = True

    myform.RadioButton4.Checked = True


    ' ----- wmi zugriff typ ermitteln

    ServerName = "." ' eigenen computer

    '------ verbinnungsart prüfen

    verbindung_wmi = wmi_zugriff(ServerName, "", "", "root\cimv2", False)


    ' When the local connection fails, the OS version, domain and SID are all left at their
    ' previous values.
    If verbindung_wmi = True Then


      '-------- computertyp ermitteln (workstation, server, domainmmitglied, ....)


      ' ---------- sich mit wmi verbinden


      WMIServices_object = WMIService.ExecQuery("select * from Win32_OperatingSystem")

      ' With more than one result object, the last one enumerated determines both version values.
      For Each wmiobject In WMIServices_object


        var_windows_version = wmiobject.Version

        v_betriebssystem_version = Val(Left(wmiobject.Version, 3)) ' windows version

      Next wmiobject




      WMIObjectSet = WMIService.ExecQuery("select *  from Win32_ComputerSystem")


      For Each wmiobject In WMIObjectSet

        ' Roles 0 and 2 and any unknown value clear the domain. All other listed roles copy
        ' wmiobject.domain, which the fallback to the database further down relies on.
        Select Case wmiobject.DomainRole

          Case 0 ' Standalone-Arbeitstation
            v_domain = ""
          Case 1 ' Mitgliederserver der Arbeitsgruppe
            v_domain = wmiobject.domain

          Case 2 ' Standalone-Server
            v_domain = ""
          Case 3 ' Mitgliederserver einer Domäne

            v_domain = wmiobject.domain
          Case 4 ' Reserve-Domäne-Controller
            v_domain = wmiobject.domain
          Case 5 ' Primärer Domänen-Controller
            v_domain = wmiobject.domain
          Case Else
            v_domain = ""
        End Select
      Next wmiobject


      ' --- lokale user sid ermitteln
      Const HKEY_USERS As Integer = &H80000003
      Dim wmiRegistry As Object
      Dim my_subkey As Object
      Dim Aufzählung As Object

      ' A separate StdRegProv object on the local machine is used for registry enumeration,
      ' independent of WMIService.
      wmiRegistry = GetObject("winmgmts:{impersonationLevel=impersonate}!\\.\root\default:StdRegProv")

      ' EnumKey on the root of HKEY_USERS returns the subkey names in Aufzählung.
      Call wmiRegistry.EnumKey(HKEY_USERS, "", Aufzählung)

      For Each my_subkey In Aufzählung

        ' Short built-in SIDs such as "S-1-5-18" (8 characters) fail the length test, and the
        ' matching "..._Classes" key is excluded by its suffix. The first subkey that passes is
        ' kept, so with several loaded user hives the earliest one enumerated wins.
        If Len(my_subkey) > 35 And Right(CStr(my_subkey), 7) <> "Classes" Then  ' sid ermitteln (alle anderen sids sind länger als 35 und lang zu löschen)
          v_lokal_hkcu_sid = my_subkey  ' HKEY_CURRENT_USER sid ermitteln
          Exit For
        End If

      Next

    End If


    '-------- anzahl der einzulesenden controls für db secundary übergabe
    Dim l, w, l1, l2, abstand, max As Integer
    Dim tbx_field As String

    ' Each row is 15 pixels below the previous one: info row 1 sits at y = 55 + 15 = 70 and row 22
    ' at y = 55 + 330 = 385. Labels start at x 350, icons at 455 and the 280-wide textboxes at
    ' 475.
    l = 55 ' y_abstand label info
    v_anz_info_controls = 22  ' anzahl der controls

    w = 350  ' breite label

    l2 = 455
    abstand = 475

    max = 280

    For l1 = 1 To v_anz_info_controls  ' --- feldbezeichnungen (label) aufbauen, xml file lesen

      ' The field name returned for the row decides bold font, the icon shown and whether a click
      ' handler is attached.
      tbx_field = h_remoteinfo.h_info_feld(l1, 1)

      ' Because of As New inside the loop body, a fresh control is created on every iteration
      ' instead of the same one being reused.
      Dim textbox_vx1 As New TextBox

      textbox_vx1.Location = New Point(abstand, l + (l1 * 15))
      textbox_vx1.Name = "info_" & l1
      textbox_vx1.Size = New System.Drawing.Size(max, 14)
      textbox_vx1.BackColor = Color.FromArgb(255, 255, 255)
      textbox_vx1.ReadOnly = True
      textbox_vx1.BorderStyle = BorderStyle.None


      Select Case LCase(tbx_field)
        Case "username", "betriebsystem", "modell", "computername", "description"

          textbox_vx1.Font = New Font("Verdana", 8, FontStyle.Bold)
      End Select

      myform.Controls.Add(textbox_vx1)


      '--- label für die eingabefelder erzeugen

      Dim label_vx1 As New PictureBox


      label_vx1.Location = New Point(l2, l + (l1 * 15))
      ' The Label built below for the same row gets this name too, and so do the first four Office
      ' labels. As a result, the names label_1 to label_4 each occur three times on myform.
      label_vx1.Name = "label_" & l1
      label_vx1.Size = New System.Drawing.Size(16, 16)

      tbx_field = h_remoteinfo.h_info_feld(l1, 1)


      Select Case LCase(tbx_field)


        Case "username"
          label_vx1.Image = My.Resources.users3
          label_vx1.Cursor = Cursors.Hand

        Case "speicher"
          label_vx1.Image = My.Resources.cpu

        Case "modell"
          label_vx1.Image = My.Resources.workstation1

        Case "betriebsystem"
          label_vx1.Image = My.Resources.Windows_Logo2

      End Select


      myform.Controls.Add(label_vx1)


      Select Case LCase(tbx_field)

        Case "username"
          ' Only the username icon reacts to clicks, matching the hand cursor set above.
          AddHandler label_vx1.Click, AddressOf picture_username_Click

      End Select



      ' --- label für die eingabefelder erzeugen

      Dim label_vx As New Label


      label_vx.Location = New Point(w, l + (l1 * 15))
      label_vx.Name = "label_" & l1
      label_vx.Size = New System.Drawing.Size(170, 14)
      label_vx.ForeColor = Color.FromArgb(255, 255, 255)
      label_vx.Font = New Font("Verdana", 8, FontStyle.Regular)
      label_vx.Text = h_remoteinfo.h_info_feld(l1, 1)

      label_vx.ForeColor = Color.Navy

      Select Case LCase(tbx_field)

        Case "username", "betriebsystem", "modell", "computername", "description"

          label_vx.Font = New Font("Verdana", 8, FontStyle.Bold)
      End Select


      myform.Controls.Add(label_vx)
    Next


    ' --- Office Controls erzeugen

    For l1 = 1 To 4  ' --- feldbezeichnungen (label) aufbauen, xml file lesen

      Dim textbox_vx1 As New TextBox


      ' Office rows continue directly after the info rows. Word sits at y = 55 + (1 + 22) × 15 =
      ' 400 and Outlook at 55 + 26 × 15 = 445.
      textbox_vx1.Location = New Point(abstand, l + ((l1 + v_anz_info_controls) * 15))
      textbox_vx1.Name = "Office_" & l1
      textbox_vx1.Size = New System.Drawing.Size(max, 14)
      textbox_vx1.BackColor = Color.FromArgb(255, 255, 255)
      textbox_vx1.ReadOnly = True
      textbox_vx1.BorderStyle = BorderStyle.None

      myform.Controls.Add(textbox_vx1)

      ' --- label für die eingabefelder erzeugen

      Dim label_vx1 As New Label


      label_vx1.Location = New Point(w, l + ((l1 + v_anz_info_controls) * 15))
      label_vx1.Name = "label_" & l1


      label_vx1.ForeColor = Color.FromArgb(0, 0, 0)

      label_vx1.ForeColor = Color.FromArgb(255, 255, 255)

      label_vx1.ForeColor = Color.Navy

      label_vx1.Font = New Font("Verdana", 8, FontStyle.Regular)

      label_vx1.Size = New System.Drawing.Size(100, 14)

      Select Case l1
        Case 1
          label_vx1.Text = "Word"
        Case 2
          label_vx1.Text = "Excel"
        Case 3
          label_vx1.Text = "Access"
        Case 4
          label_vx1.Text = "Outlook"
      End Select

      myform.Controls.Add(label_vx1)

    Next

    ' ----- zuletzt erreicht zugriff (ping)
    Dim textbox_zuletzt_erreicht_ping As New TextBox

    ' The ping row sits at y = 40, one row above the "zuletzt eingelesen" row at y = 55, which is
    ' itself one row above info row 1.
    textbox_zuletzt_erreicht_ping.Location = New Point(abstand, l - 15)
    textbox_zuletzt_erreicht_ping.Name = "zuletzt_erreicht_ping"
    textbox_zuletzt_erreicht_ping.Size = New Size(max, 14)
    textbox_zuletzt_erreicht_ping.BackColor = Color.FromArgb(255, 255, 255)
    textbox_zuletzt_erreicht_ping.ReadOnly = True
    textbox_zuletzt_erreicht_ping.BorderStyle = BorderStyle.None

    myform.Controls.Add(textbox_zuletzt_erreicht_ping)

    Dim label_zuletzt_erreicht_ping As New Label

    label_zuletzt_erreicht_ping.Location = New Point(w, l - 15)
    label_zuletzt_erreicht_ping.Name = "zuletzt_erreicht_ping_text"
    label_zuletzt_erreicht_ping.Size = New Size(170, 14)
    label_zuletzt_erreicht_ping.ForeColor = Color.Navy
    label_zuletzt_erreicht_ping.Font = New Font("Verdana", 8, FontStyle.Regular)
    label_zuletzt_erreicht_ping.Text = "erreicht (ping)"

    myform.Controls.Add(label_zuletzt_erreicht_ping)

    myform.Bemerkung.Visible = True
    myform.Bemerkung_text.Visible = True

    ' ----- zuletzt erreicht zugriff (remoteinfo)
    Dim textbox_zuletzt_erreicht As New TextBox

    textbox_zuletzt_erreicht.Location = New Point(abstand, l)
    textbox_zuletzt_erreicht.Name = "zuletzt_erreicht"
    textbox_zuletzt_erreicht.Size = New Size(max, 14)
    textbox_zuletzt_erreicht.BackColor = Color.FromArgb(255, 255, 255)
    textbox_zuletzt_erreicht.ReadOnly = True
    textbox_zuletzt_erreicht.BorderStyle = BorderStyle.None

    myform.Controls.Add(textbox_zuletzt_erreicht)

    Dim label_zuletzt_erreicht As New Label

    label_zuletzt_erreicht.Location = New Point(w, l)
    label_zuletzt_erreicht.Name = "zuletzt_erreicht_text"
    label_zuletzt_erreicht.Size = New Size(170, 14)
    label_zuletzt_erreicht.ForeColor = Color.Navy
    label_zuletzt_erreicht.Text = "zuletzt eingelesen"

    myform.Controls.Add(label_zuletzt_erreicht)


    myform.sql_computername.Visible = True ' filter
    myform.sql_computername_text.Visible = True

    myform.sql_username.Visible = True ' filter
    myform.sql_username_text.Visible = True

    myform.sql_alle.Visible = True
    myform.db_suchen_text.Visible = True


    ' --- tooltip eines controls erstellen (tooltip defunition)
    Dim tip_sp As New ToolTip
    ' A single ToolTip instance with a 100 ms delay serves every control listed below.
    tip_sp.InitialDelay = 100

    tip_sp.SetToolTip(myform.Button17, "in die Zwischenablage kopieren")
    tip_sp.SetToolTip(myform.Button6, "Werte des gewählten Computers einlesen")
    tip_sp.SetToolTip(myform.sql_computername, "Computername (Filter)")
    tip_sp.SetToolTip(myform.sql_username, "Username (Filter)")

    tip_sp.SetToolTip(myform.Bemerkung, "Bemerkung in Datenbank")

    tip_sp.SetToolTip(myform.sql_alle, "Alle Computer anzeigen (Filter löschen)")

    tip_sp.SetToolTip(myform.Button8, "Einträge filtern")
    tip_sp.SetToolTip(myform.computer, "Computername aus Liste wählen")

    tip_sp.SetToolTip(myform.Button14, "in die Zwischenablage kopieren")

    tip_sp.SetToolTip(myform.RadioButton1, "Verbinden als aktueller Benutzer (WMI)")
    tip_sp.SetToolTip(myform.RadioButton2, "Verbinden als anderer Benutzer (WMI)")
    tip_sp.SetToolTip(myform.user, "Benutzername, Verbinden als anderer Benutzer (WMI)")
    tip_sp.SetToolTip(myform.pwd, "Kennwort, Verbinden als anderer Benutzer (WMI)")

    tip_sp.SetToolTip(myform.Button1, "Prozesse anzeigen, beenden")

    tip_sp.SetToolTip(myform.Button_eventvwr, "Eventviewer")

    tip_sp.SetToolTip(myform.Button2, "Explorer")
    tip_sp.SetToolTip(myform.drive, "Laufwerk (Explorer)")

    tip_sp.SetToolTip(myform.RadioButton4, "Neu starten")
    tip_sp.SetToolTip(myform.RadioButton3, "Herunterfahren")

    tip_sp.SetToolTip(myform.Button3, "Herunterfahren / Neu Starten")

    tip_sp.SetToolTip(myform.Button5, "Remote Desktop")

    tip_sp.SetToolTip(myform.AD_Accountdisabled, "Deaktiviert (Account disabled)")

    tip_sp.SetToolTip(myform.Button15, "Active Directory Info")

    ' psexec

    tip_sp.SetToolTip(myform.psexec_btn, "PsExec (Sysinternals), DOS-programme remote starten")
    tip_sp.SetToolTip(myform.psexec_cbo, "PsExec (Sysinternals), DOS-programme remote starten")
    tip_sp.SetToolTip(myform.psexec_tbx, "PsExec (Sysinternals), DOS-programme remote starten")
    tip_sp.SetToolTip(myform.psexec_clipboard_btn, "PsExec (Sysinternals), Befehl in Zwischenablage kopieren")


    status_anzeigen(100, "Datenbank einlesen ...", "", "", False)

    Dim var_msg As String
    Dim tmp_sql_string As String


    ' Clears any earlier error so that the Err.Number checks below only see failures from loading
    ' and binding these tables.
    Err.Clear()

    var_msg = ""

    tmp_sql_string = "select * from sw_install"

    ' The combo binding that follows needs a column named Bez in the result; a failure there is
    ' caught only by the Err check below.
    dt_sw_install = h_db.h_db_dt(var_msg, tmp_sql_string, False)

    With myform.sw_install_cbo
      .DataSource = dt_sw_install
      .ValueMember = "Bez"
      .DisplayMember = "Bez"

    End With


    ' On an error, a message is shown and start-up continues with whatever the combo box has
    ' bound.
    If Err.Number > 0 Then
      MsgBox("Beim Laden der Tabelle 'sw_install' ist ein Fehler aufgetreten.", MsgBoxStyle.Critical, vcaption)
      Err.Clear()
    End If


    var_msg = ""
    tmp_sql_string = "select * from psexec"

    dt_psexec = h_db.h_db_dt(var_msg, tmp_sql_string, False)

    With myform.psexec_cbo

      .DataSource = dt_psexec
      .ValueMember = "Bez"
      .DisplayMember = "Bez"

    End With


    If Err.Number > 0 Then
      MsgBox("Beim Laden der Tabelle 'psexec' ist ein Fehler aufgetreten.", MsgBoxStyle.Critical, vcaption)
      ' Clearing here keeps the psexec check below from reporting an error that belongs to
      ' sw_install.
      Err.Clear()

    End If

    ' The database value is used only when WMI did not supply a domain or the machine's role
    ' cleared it.
    If v_domain = "" Then
      v_domain = class_h_db.get_string("select windowsdomain from einstellungen")
    End If


    ' After the database is connected, failing to fill the domain table is the only condition that
    ' aborts start-up, and it exits without a message here.
    If db.tabellen_domain_einlesen() = False Then  ' --- domainen datatable füllen

      Application.Exit()

      Exit Sub

    End If

    ' The temporary domain table and the detected-computer table are created only after the domain
    ' table has loaded successfully.
    h_remoteinfo.Domain_tmp_dt_create()  ' temporäre domain datatable erzeugen (dt_domain_tmp)

    h_remoteinfo.Detected_dt_create()  ' detected computer datatable erstellen

    ' --- recordsource sql update erstellen (select *)

    db.db_sql_computer_recordsource(True, True)


    ' The tables are loaded before the status display is hidden, so the progress window stays up
    ' during this step.
    db.tabellen_einlesen("*")


    status_ausblenden(False)


    ' Loaded through class_h_db rather than h_db, after the status display has already been
    ' hidden.
    dt_Model_replace = class_h_db.db_to_dt("select * from Model_replace", False, "")

    '-------- einlesen aller rechnerauto.
    If InStr(Environment.CommandLine, "/einlesen") > 0 Then

      ' InStr scans the whole command line, so the switch is found anywhere in it. /einlesen is
      ' tested first, so if both switches are given only the batch read runs.
      einlesen_alle_start(True, True)
    ElseIf InStr(Environment.CommandLine, "/mail_erstellen") > 0 Then
      statusmail.create_mail() ' tabellen remoteinfo_error und remoteinfo_domain_error an supportmitarbeiter per email
    Else

      ' Reached only when neither switch is present. The call blocks until myform closes, and
      ' start_01 returns after that.
      Application.Run(myform)

    End If

  End Sub


End Module
