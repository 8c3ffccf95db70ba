' Drives the per-computer display and remote access of the main form myform. anzeige_leeren clears
' the heading labels and rebinds each grid to its shared DataView, filtered on a marker computer
' name, then reapplies that grid's table style. service_state reads the selected Services row and
' opens a WMI connection through wmi_zugriff, which leaves it in the shared WMIService. Only after
' that connection succeeds does it query the service and start or stop it. status_anzeigen and
' status_ausblenden show and hide the f_status window through which these routines report progress
' and errors, and ping asks WMI's Win32_PingStatus whether an address answers.
Partial Module Allgemein


    ''' <summary>
    ''' Table behind dv_computer_drives; its rows need the Computer, Display and LW columns that the
    ''' filter and the drive list binding below use.
    ''' </summary>
    Public dt_computer_drives As DataTable

    ''' <summary>
    ''' One shared view per grid: anzeige_leeren only changes each view's Table, RowFilter and Sort,
    ''' so the same view instance is rebound every time rather than a new one being created.
    ''' </summary>
    Public dv_computer_admins As New DataView
    Public dv_computer_autostart As New DataView
    Public dv_computer_drives As New DataView
    Public dv_computer_drucker As New DataView
    Public dv_computer_laufwerke As New DataView
    Public dv_computer_netz As New DataView
    Public dv_computer_patches As New DataView
    Public dv_computer_services As New DataView
    Public dv_computer_pnp As New DataView
    Public dv_computer_outlook As New DataView
    Public dv_computer_shares As New DataView
    Public dv_computer_sw As New DataView
    Public dv_computer_user As New DataView
    Public dv_computer_disks As New DataView
    Public dv_computer_partitions As New DataView
    Public dv_computer_RD_Users As New DataView


    ''' <summary>
    ''' Resets the labels info_1 to info_N, where N is v_anz_info_controls, then the four Office
    ''' labels and both last-reached labels, and then rebinds every grid to its view filtered on the
    ''' marker name.
    ''' </summary>
    Public Sub anzeige_leeren()
        ' Überschrift der ComputerInfo löschen
        For i = 0 To v_anz_info_controls - 1
            ' Because & binds more loosely than +, this builds "info_" & (i + 1): with
            ' v_anz_info_controls = 3 the loop clears info_1, info_2 and info_3.
            GetControlFromName("info_" & i + 1).Text = ""
        Next i
        GetControlFromName("Office_1").Text = ""
        GetControlFromName("Office_2").Text = ""
        GetControlFromName("Office_3").Text = ""
        GetControlFromName("Office_4").Text = ""
        GetControlFromName("zuletzt_erreicht_ping").Text = ""
        GetControlFromName("zuletzt_erreicht").Text = ""

        ' Every RowFilter below compares Computer with this marker, so each grid shows only rows
        ' carrying that value while staying bound to its table.
        Dim verzichten As String = "xgelöscht"

        With dv_computer_drives
            .Table = dt_computer_drives
            .RowFilter = "Computer = '" & verzichten & "'"
        End With
        ' The drive list shows the Display column and yields LW as its selected value.
        myform.drive.DataSource = dv_computer_drives
        myform.drive.DisplayMember = "Display"
        myform.drive.ValueMember = "LW"

        With dv_computer_netz
            .Table = dt_computer_netz
            .RowFilter = "Computer = '" & verzichten & "'"
            .Sort = "Card"
        End With
        myform.Net.DataSource = dv_computer_netz
        Call frm_start_net_tablestyle()


        With dv_computer_sw
            .Table = dt_computer_sw
            .RowFilter = "Computer = '" & verzichten & "'"
            .Sort = "Hersteller, Beschreibung"
        End With
        myform.sw.DataSource = dv_computer_sw
        Call frm_start_sw_tablestyle()


        With dv_computer_drucker
            .Table = dt_computer_drucker
            .RowFilter = "Computer = '" & verzichten & "'"
            .Sort = "Name"
        End With
        myform.Drucker.DataSource = dv_computer_drucker
        Call frm_start_drucker_tablestyle()

        With dv_computer_laufwerke
            .Table = dt_computer_laufwerke
            .RowFilter = "Computer = '" & verzichten & "'"
            .Sort = "Deviceid"
        End With
        myform.Laufwerke.DataSource = dv_computer_laufwerke
        Call frm_start_laufwerke_tablestyle()


        With dv_computer_disks
            .Table = dt_computer_disks
            .RowFilter = "Computer = '" & verzichten & "'"
            .Sort = "Disk_index"
        End With
        myform.disks.DataSource = dv_computer_disks
        Call frm_start_disks_tablestyle()

        With dv_computer_partitions
            .Table = dt_computer_partitions
            .RowFilter = "Computer = '" & verzichten & "'"
            .Sort = "Disk_index, Partition_index"
        End With
        myform.Partitions.DataSource = dv_computer_partitions
        Call frm_start_partitions_tablestyle()

        With dv_computer_shares
            .Table = dt_computer_shares
            .RowFilter = "Computer = '" & verzichten & "'"
            .Sort = "Name"

        End With
        myform.shares.DataSource = dv_computer_shares
        Call frm_start_shares_tablestyle()

        With dv_computer_services
            .Table = dt_computer_services
            .RowFilter = "Computer = '" & verzichten & "'"
            .Sort = "Displayname"
        End With
        myform.Services.DataSource = dv_computer_services
        Call frm_start_services_tablestyle()

        With dv_computer_pnp
            .Table = dt_computer_pnp
            .RowFilter = "Computer = '" & verzichten & "'"
            .Sort = "Name"
        End With
        myform.PNP.DataSource = dv_computer_pnp
        Call frm_start_pnp_tablestyle()


        With dv_computer_autostart
            .Table = dt_computer_autostart
            .RowFilter = "Computer = '" & verzichten & "'"
            .Sort = "caption"
        End With
        myform.Autostart.DataSource = dv_computer_autostart
        Call frm_start_autostart_tablestyle()

        With dv_computer_user
            .Table = dt_computer_user
            .RowFilter = "Computer = '" & verzichten & "'"
            .Sort = "name"
        End With
        myform.User1.DataSource = dv_computer_user
        Call frm_start_user_tablestyle()

        With dv_computer_admins
            .Table = dt_computer_admins
            .RowFilter = "Computer = '" & verzichten & "'"
            .Sort = "name"
        End With
        myform.Admins.DataSource = dv_computer_admins
        Call frm_start_admins_tablestyle()

        With dv_computer_patches
            .Table = dt_computer_patches
            .RowFilter = "Computer = '" & verzichten & "'"
            .Sort = "name"
        End With
        myform.Patches.DataSource = dv_computer_patches
        Call frm_start_patches_tablestyle()

        With dv_computer_outlook
            .Table = dt_computer_outlook
            .RowFilter = "Computer = '" & verzichten & "'"
            .Sort = "Account_name"
        End With
        myform.Outlook.DataSource = dv_computer_outlook
        Call frm_start_outlook_tablestyle()

        With dv_computer_profiles
            .Table = dt_computer_profiles
            .RowFilter = "Computer = '" & verzichten & "'"
            .Sort = "localpath"
        End With
        myform.Profiles.DataSource = dv_computer_profiles
        Call frm_start_profiles_tablestyle()

        With dv_computer_RD_Users
            .Table = dt_computer_RD_Users
            .RowFilter = "Computer = '" & verzichten & "'"
            .Sort = "name"
        End With
        myform.RD_Users.DataSource = dv_computer_RD_Users
        Call frm_start_RD_Users_tablestyle()
    End Sub
    ''' <summary>
    ''' Runs xaktion ("status_anzeigen", "starten" or "stoppen") against the service named in column
    ''' 1 of the selected Services row; any other xaktion still connects and looks the service up,
    ''' but matches no Case.
    ''' </summary>
    Public Sub service_state(xaktion As String)
        Dim xpc As String = get_computer()
        ' A single-space result from get_computer ends the method before any WMI access.
        If xpc = " " Then Exit Sub

        Dim currentcell As DataGridCell

        Try
            currentcell = myform.Services.CurrentCell
        Catch ex As Exception
            Exit Sub       'Wenn es eine Tablestyle ist, gibts keine currentcell
        End Try

        Try
            Dim row As Integer = currentcell.RowNumber
            ' Column 1 of the selected row supplies the display name used in the WQL filter and in
            ' every message.
            Dim anzeige As Object = myform.Services.Item(row, 1)
            myform.Cursor = Cursors.WaitCursor
            Application.DoEvents()
            Dim xuser As String = ""
            Dim xpwd As String = ""
            ' Credentials are only passed when the user field is filled; otherwise both stay empty
            ' and wmi_zugriff connects with the caller's own identity.
            If Len(myform.user.Text) > 0 Then
                xuser = myform.user.Text
                If Len(myform.user.Text) > 0 Then
                    xpwd = myform.pwd.Text
                End If
            End If


            Call status_anzeigen(50, "Service Status ermitteln", "", "")
            Application.DoEvents()
            ' xstatus True sends connection errors to the status window; a successful call also
            ' sets WMIService, which the query below relies on.
            If wmi_zugriff(xpc, xuser, xpwd, "root\cimv2", True) = False Then
                Call status_anzeigen(50, "*", "", "'" & xpc & "' ist via WMI nicht erreichbar!")
                Application.DoEvents()
                Call status_ausblenden(True)
                myform.Cursor = Cursors.Default
                Application.DoEvents()
                Exit Sub
            End If

            Dim xservices As Object

            ' Backslashes are doubled before quotes are escaped, so the name A'B\C becomes
            ' A\'B\\C; in the reverse order the backslash inserted before the quote would be
            ' doubled as well.
            Dim xfilter As String = Replace(Replace(Convert.ToString(anzeige), "\", "\\"), "'", "\'")
            xservices = WMIService.ExecQuery("Select * from Win32_Service Where DisplayName = '" & xfilter & "'")

            ' Exactly one matching service is required; more than one or none ends with a message
            ' in the status window and a normal cursor.
            If xservices.count > 1 Then
                Call status_anzeigen(50, "*", "", "Mehr als ein Service betroffen")
                Application.DoEvents()
                Call status_ausblenden(True)
                myform.Cursor = Cursors.Default
                Exit Sub
            End If
            If xservices.count = 0 Then
                Call status_anzeigen(50, "*", "", "Das Service '" & anzeige & "' wurde nicht gefunden.")
                Application.DoEvents()
                Call status_ausblenden(True)
                myform.Cursor = Cursors.Default
                Exit Sub
            End If

            Dim xservice As Object
            ' With the count checked above, this loop runs exactly once.
            For Each xservice In xservices
                Select xaktion
                    ' Shows the State text as WMI reports it, for example Running or Stopped.
                    Case "status_anzeigen" : MsgBox("Status des Service '" & anzeige & "': " & xservice.state, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Service Status")
                    Case "starten"
                        If xservice.state = "Running" Then
                            MsgBox("Das Service '" & anzeige & "' ist bereits gestartet!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Service starten")
                        Else
                            ' DefaultButton2 makes No the default, so pressing Enter leaves the
                            ' service alone; the action itself sits in the Else branch.
                            If vbNo = MsgBox("Soll das Service '" & anzeige & "' gestartet werden?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Service starten") Then
                            Else
                                Call status_anzeigen(50, "*", "Service '" & anzeige & "' starten ...")
                                xservice.startservice()
                            End If
                        End If
                    Case "stoppen"
                        If xservice.state = "Stopped" Then
                            MsgBox("Das Service '" & anzeige & "' ist bereits gestoppt!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Service stoppen")
                        Else
                            If vbNo = MsgBox("Soll das Service '" & anzeige & "' gestoppt werden?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Service stoppen") Then
                            Else
                                Call status_anzeigen(50, "*", "Service '" & anzeige & "' stoppen ...")
                                xservice.stopservice()
                            End If
                        End If
                End Select
            Next
            ' Reached after every action, including declined prompts; passing True starts the fade
            ' timer instead of hiding at once.
            Call status_ausblenden(True)
            myform.Cursor = Cursors.Default
            Application.DoEvents()
        Catch
            Call status_ausblenden(True)
            myform.Cursor = Cursors.Default
            MsgBox("Beim Service ist ein Fehler aufgetreten (" & Err.Description & ").", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Service")
        End Try
    End Sub
    ''' <summary>
    ''' Shows f_status with up to three lines: "*" in xtext1 or xtext2 keeps that label's current
    ''' text, while xfehler always replaces Label3, and a non-empty xfehler also starts the gradual
    ''' hide.
    ''' </summary>
    Public Sub status_anzeigen(xopacity As Integer, xtext1 As String, Optional xtext2 As String = "", Optional xfehler As String = "", Optional xabbrechen As Boolean = False)
        ' Showing the status window takes the focus (under Mono); the main window's control gets it back below.
        Dim aktiv As Control = If(myform.ContainsFocus, myform.ActiveControl, Nothing)
        ' If setting Visible throws, the form is shown explicitly before Visible is set again.
        Try
            f_status.Visible = True
        Catch ex As Exception
            f_status.Show()
            f_status.Visible = True
        End Try
        Try
            f_status.Opacity = 0.8
        Catch ex As Exception
            f_status.Opacity = 0.8
        End Try
        Application.DoEvents()
        f_status.Timer1.Enabled = False
        If xtext1 <> "*" Then f_status.Label1.Text = xtext1
        If xtext2 <> "*" Then f_status.Label2.Text = xtext2
        f_status.Label3.Text = xfehler
        ' Every error text is therefore followed by the timer-driven hide rather than staying up
        ' until the next call.
        If xfehler <> "" Then Call status_ausblenden(True)

        Application.DoEvents()
        If aktiv IsNot Nothing Then aktiv.Focus()
    End Sub
    ''' <summary>
    ''' With xlangsam True, only the Ausblenden_start timer of f_status is enabled and hiding is
    ''' left to it; False hides the form immediately with opacity 0. Exceptions are swallowed.
    ''' </summary>
    Public Sub status_ausblenden(Optional xlangsam As Boolean = True)
        Try
            If xlangsam = True Then
                f_status.Ausblenden_start.Enabled = True
            Else
                f_status.Visible = False
                f_status.Opacity = 0
                Application.DoEvents()
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Opens a new netdetail_anzeige window on each call and writes column 1 of the selected Net
    ''' row into its Label1, after the window is already shown.
    ''' </summary>
    Public Sub net_detail_anzeigen()

        Dim currentcell = myform.Net.CurrentCell
        Dim f As New netdetail_anzeige
        f.Show()
        Application.DoEvents()
        f.Label1.Text = myform.Net.Item(currentcell.RowNumber, 1)
    End Sub


    '///////////////////////////////////// Funktions-Teil /////////////////////////////////////////////////////////////////////
    Public Function ping(xpc As String) As Boolean
        ' Because errors are skipped, the result stays at its initial False unless a
        ' Win32_PingStatus row reports StatusCode 0; each later row overwrites the result of
        ' earlier ones.
        On Error Resume Next

        Dim objping As Object
        ping = False

        ' Abfangen für WIN98
        If v_betriebssystem_version < 5.1 Then
            ' When v_betriebssystem_version is below 5.1 (for example 5.0), the address counts as
            ' reachable without any query.
            ping = True
            Exit Function
        End If

        myform.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        objping = GetObject("winmgmts:{impersonationLevel=impersonate}").ExecQuery("select * from Win32_PingStatus where address = '" & xpc & "'")
        For Each objstatus In objping
            ' An empty StatusCode stops the loop with False, so no further rows are checked.
            If Len(objstatus.statuscode) = 0 Then
                ping = False
                Exit For
            ElseIf objstatus.StatusCode = 0 Then   'Erledigt
                ping = True
            Else
                ping = False
            End If

        Next
        myform.Cursor = Cursors.Default
        Application.DoEvents()
    End Function
    ''' <summary>
    ''' Connects to strNamespace on xpc and keeps the connection in the shared WMIService for later
    ''' ExecQuery calls; the result is True only when Err.Number is still 0 after connecting.
    ''' </summary>
    Public Function wmi_zugriff(ByVal xpc As String, ByVal xuser As String, ByVal xpwd As String, Optional strNamespace As String = "root\cimv2", Optional xstatus As Boolean = False) As Boolean
        ' WMI Verbindung zum anderen PC herstellen
        On Error Resume Next


        ' Cleared first so that the Select below sees only an error raised by the connect call.
        Err.Number = 0
        ' A user name that is blank after Trim uses the moniker with the caller's identity (xpc
        ' "pc1" gives winmgmts:\\pc1\root\cimv2); otherwise SWbemLocator.ConnectServer passes the
        ' given credentials.
        If Trim(xuser) = "" Then
            WMIService = GetObject("winmgmts:\\" & xpc & "\" & strNamespace)
        Else
            Dim locator = CreateObject("WbemScripting.SWbemLocator")
            WMIService = locator.ConnectServer(xpc, strNamespace, xuser, xpwd)
        End If

        ' Errors 5 and 429 get their own texts, and xstatus chooses between the status window and
        ' a modal box; only the box for other errors includes Err.Number.
        Select Case Err.Number
            Case 0 : wmi_zugriff = True
            Case 5 : wmi_zugriff = False
                If xstatus Then
                    Call status_anzeigen(50, "*", "*", "WMI Zugriff: Ungültiger Benutzername od. Passwort (" & Err.Description & ").")
                Else
                    MsgBox("Ungültiger Benutzername od. Passwort (" & Err.Description & ").", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "WMI Zugriff")
                End If

            Case 429 : wmi_zugriff = False
                If xstatus Then
                    Call status_anzeigen(50, "*", "*", "WMI Zugriff: Auf den Computer '" & xpc & "' kann nicht zugegriffen werden (" & Err.Description & ").")
                Else
                    MsgBox("Auf den Computer '" & xpc & "' kann nicht zugegriffen werden.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "WMI Zugriff")
                End If
            Case Else : wmi_zugriff = False
                If xstatus Then
                    Call status_anzeigen(50, "*", "*", "WMI Zugriff: Auf den Computer '" & xpc & "' kann nicht zugegriffen werden (" & Err.Description & ").")
                Else
                    MsgBox("Auf den Computer '" & xpc & "' kann nicht zugegriffen werden (" & Err.Number & " " & Err.Description & ").", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "WMI Zugriff")
                End If
        End Select
    End Function


End Module
