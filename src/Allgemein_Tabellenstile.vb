' Holds module-wide form references and per-computer DataTables, and formats the classic DataGrid
' controls on the main form that show those tables. Each tablestyle sub reads one table and, in
' all but the RD_Users one, stops early when that table has no columns yet. It then replaces the
' grid's table style with a fresh one mapped to the table's name and sets widths, headers or null
' text by column position, so it has to run after the table is filled and bound. filter_löschen
' resets the search fields on the main form and, when it is loaded, on the filter form. The
' remaining subs read the time and time zone of the selected computer over WMI for the time
' dialog, and delete and reload the stored user names of one computer.
Imports RemoteInfo.h

Partial Module Allgemein

    'Datatables damit sie in allen Modulen anwendbar sind...
    ''' <summary>
    ''' These must hold the running form instances before any sub here uses them. filter_löschen has
    ''' no error trap, so a missing form raises there.
    ''' </summary>
    Public myform As Form1
    ''' <summary>
    ''' Used by uhrzeit_anzeigen_01 to fill in and show the time dialog.
    ''' </summary>
    Public myformU As Uhrzeit
    ''' <summary>
    ''' filter_löschen writes to this form only after h_isloaded("Filter") returns True.
    ''' </summary>
    Public myFormf As Filter

    ''' <summary>
    ''' The As New DataTable at the end types every name in this list and gives each its own empty table.
    ''' </summary>
    Public dt_computer_admins,
           dt_computer_autostart,
           dt_computer_drucker,
           dt_computer_laufwerke,
           dt_computer_netz,
           dt_computer_patches,
           dt_computer_services,
           dt_computer_shares,
           dt_computer_sw,
           dt_computer_user,
           dt_computer_username,
           dt_computer_disks,
           dt_computer_partitions,
           dt_computer_pnp,
           dt_computer_outlook,
           dt_computer_profiles,
           dt_computer_RD_Users,
           dt_tmp_computer_username As New DataTable

    '===========================================================================================

    Public Sub frm_start_sw_tablestyle()
        ' Any failing line is skipped and the sub goes on with the next one, for example a column
        ' index past the end or myform being Nothing.
        On Error Resume Next
        Dim ds_table1 As DataTable = dt_computer_sw
        ' Set before the column check, so the grid is read-only even while the table is still
        ' empty.
        myform.sw.ReadOnly = True
        Dim ts_dg_grid1 As New DataGridTableStyle
        ' A table with no columns has not been filled yet, so styling is skipped. This sub wraps
        ' the work in an If, where the others exit early.
        If ds_table1.Columns.Count <> 0 Then
            ' The grid applies a table style only to the list whose name equals MappingName, so
            ' the style carries the bound table's name.
            ts_dg_grid1.MappingName = ds_table1.ToString
            ' Clearing first leaves exactly one style, so index 0 below always refers to the new
            ' one.
            myform.sw.TableStyles.Clear()
            myform.sw.TableStyles.Add(ts_dg_grid1)
            myform.sw.ReadOnly = True
            ' The indexed column styles exist only once the grid has generated one per table
            ' column, and the indices follow the table's column order. Width 0 hides the first
            ' column.
            myform.sw.TableStyles(0).GridColumnStyles(0).Width = 0
            myform.sw.TableStyles(0).GridColumnStyles(1).Width = 150
            myform.sw.TableStyles(0).GridColumnStyles(2).Width = 350
            myform.sw.TableStyles(0).GridColumnStyles(3).Width = 60
            myform.sw.TableStyles(0).GridColumnStyles(4).Width = 70
            myform.sw.TableStyles(0).GridColumnStyles(5).Width = 150
            ' Columns 6 and 7 are hidden the same way as column 0.
            myform.sw.TableStyles(0).GridColumnStyles(6).Width = 0
            myform.sw.TableStyles(0).GridColumnStyles(7).Width = 0
            myform.sw.TableStyles(0).GridColumnStyles(8).Width = 300

            ' An empty NullText shows DBNull cells as blank instead of the grid's default null
            ' marker.
            myform.sw.TableStyles(0).GridColumnStyles(0).NullText = ""
            myform.sw.TableStyles(0).GridColumnStyles(1).NullText = ""
            myform.sw.TableStyles(0).GridColumnStyles(2).NullText = ""
            myform.sw.TableStyles(0).GridColumnStyles(3).NullText = ""
            myform.sw.TableStyles(0).GridColumnStyles(4).NullText = ""
            myform.sw.TableStyles(0).GridColumnStyles(5).NullText = ""
            myform.sw.TableStyles(0).GridColumnStyles(6).NullText = ""
            myform.sw.TableStyles(0).GridColumnStyles(7).NullText = ""
            myform.sw.TableStyles(0).GridColumnStyles(8).NullText = ""
            myform.sw.TableStyles(0).GridLineColor = Color.LightBlue
        End If
    End Sub

    '===========================================================================================

    Public Sub frm_start_autostart_tablestyle()
        On Error Resume Next
        Dim ds_table1 As DataTable = dt_computer_autostart
        myform.Autostart.ReadOnly = True
        ' Exiting before the style is built leaves the grid's previous table style in place when
        ' the table is empty.
        If ds_table1.Columns.Count = 0 Then Exit Sub
        Dim ts_dg_grid6 As New DataGridTableStyle
        ts_dg_grid6.MappingName = ds_table1.ToString
        myform.Autostart.TableStyles.Clear()
        myform.Autostart.TableStyles.Add(ts_dg_grid6)
        myform.Autostart.TableStyles(0).GridColumnStyles(0).Width = 0
        myform.Autostart.TableStyles(0).GridColumnStyles(1).Width = 150
        myform.Autostart.TableStyles(0).GridColumnStyles(2).Width = 350
        myform.Autostart.TableStyles(0).GridColumnStyles(3).Width = 110
        myform.Autostart.TableStyles(0).GridColumnStyles(4).Width = 110
        myform.Autostart.TableStyles(0).GridLineColor = System.Drawing.Color.LightBlue
    End Sub

    '===========================================================================================

    Public Sub frm_start_drucker_tablestyle()
        On Error Resume Next
        Dim ds_table1 As DataTable = dt_computer_drucker
        myform.Drucker.ReadOnly = True
        ' Same early exit as in the other subs; ReadOnly was already set one line above.
        If ds_table1.Columns.Count = 0 Then Exit Sub
        Dim ts_dg_grid7 As New DataGridTableStyle
        ts_dg_grid7.MappingName = ds_table1.ToString
        myform.Drucker.TableStyles.Clear()
        myform.Drucker.TableStyles.Add(ts_dg_grid7)
        myform.Drucker.TableStyles(0).GridColumnStyles(0).Width = 0
        myform.Drucker.TableStyles(0).GridColumnStyles(1).Width = 250
        myform.Drucker.TableStyles(0).GridColumnStyles(2).Width = 150
        myform.Drucker.TableStyles(0).GridColumnStyles(3).Width = 110
        myform.Drucker.TableStyles(0).GridColumnStyles(4).Width = 110
        myform.Drucker.TableStyles(0).GridColumnStyles(5).Width = 110
        ' Only column 5 gets an empty NullText here, so DBNull in the other columns still shows
        ' the grid's default marker.
        myform.Drucker.TableStyles(0).GridColumnStyles(5).NullText = ""
        myform.Drucker.TableStyles(0).GridColumnStyles(6).Width = 185
        myform.Drucker.TableStyles(0).GridLineColor = System.Drawing.Color.LightBlue
    End Sub

    '===========================================================================================

    Public Sub frm_start_laufwerke_tablestyle()
        On Error Resume Next
        Dim ds_table1 As DataTable = dt_computer_laufwerke
        myform.Laufwerke.ReadOnly = True
        If ds_table1.Columns.Count = 0 Then Exit Sub
        Dim ts_dg_grid8 As New DataGridTableStyle
        ts_dg_grid8.MappingName = ds_table1.ToString
        myform.Laufwerke.TableStyles.Clear()
        myform.Laufwerke.TableStyles.Add(ts_dg_grid8)
        myform.Laufwerke.TableStyles(0).GridColumnStyles(0).Width = 0
        myform.Laufwerke.TableStyles(0).GridColumnStyles(1).Width = 50
        myform.Laufwerke.TableStyles(0).GridColumnStyles(2).Width = 200
        myform.Laufwerke.TableStyles(0).GridColumnStyles(3).Width = 110
        myform.Laufwerke.TableStyles(0).GridLineColor = System.Drawing.Color.LightBlue
    End Sub

    '===========================================================================================

    Public Sub frm_start_services_tablestyle()
        On Error Resume Next
        Dim ds_table1 As DataTable = dt_computer_services
        ' ReadOnly is set only after this check, so an empty table leaves the grid's ReadOnly
        ' state as it was.
        If ds_table1.Columns.Count = 0 Then Exit Sub

        myform.Services.ReadOnly = True
        Dim ts_dg_grid9 As New DataGridTableStyle
        ts_dg_grid9.MappingName = ds_table1.ToString
        myform.Services.TableStyles.Clear()
        myform.Services.TableStyles.Add(ts_dg_grid9)
        myform.Services.TableStyles(0).GridColumnStyles(0).Width = 0
        myform.Services.TableStyles(0).GridColumnStyles(1).Width = 300
        myform.Services.TableStyles(0).GridColumnStyles(2).Width = 200
        myform.Services.TableStyles(0).GridLineColor = System.Drawing.Color.LightBlue
    End Sub

    '===========================================================================================
    Public Sub frm_start_pnp_tablestyle()
        On Error Resume Next
        Dim ds_table1 As DataTable = dt_computer_pnp
        If ds_table1.Columns.Count = 0 Then Exit Sub

        myform.PNP.ReadOnly = True
        Dim ts_dg_grid6 As New DataGridTableStyle
        ts_dg_grid6.MappingName = ds_table1.ToString
        myform.PNP.TableStyles.Clear()
        myform.PNP.TableStyles.Add(ts_dg_grid6)
        myform.PNP.TableStyles(0).GridColumnStyles(0).Width = 0
        myform.PNP.TableStyles(0).GridColumnStyles(1).Width = 300
        myform.PNP.TableStyles(0).GridColumnStyles(2).Width = 200
        myform.PNP.TableStyles(0).GridLineColor = System.Drawing.Color.LightBlue
    End Sub
    '===========================================================================================
    Sub frm_start_disks_tablestyle()
        On Error Resume Next

        Dim ds_table1 As DataTable = dt_computer_disks
        If ds_table1.Columns.Count = 0 Then Exit Sub

        myform.disks.ReadOnly = True

        Dim ts_dg_grid1 As New DataGridTableStyle
        ts_dg_grid1.MappingName = ds_table1.ToString
        myform.disks.TableStyles.Clear()
        myform.disks.TableStyles.Add(ts_dg_grid1)
        ' The grid line color is set before the column settings, so it still applies if a later
        ' column index fails.
        myform.disks.TableStyles.Item(0).GridLineColor = System.Drawing.Color.LightBlue

        myform.disks.TableStyles.Item(0).GridColumnStyles(0).Width = 0
        With myform.disks.TableStyles.Item(0).GridColumnStyles(1)
            .Width = 50
            ' Header texts override the column names taken from the table. Column 4 keeps its
            ' generated width and header.
            .HeaderText = "Nr"
        End With
        With myform.disks.TableStyles.Item(0).GridColumnStyles(2)
            .Width = 150
            .HeaderText = "Modell"
        End With
        ' Only the header changes here; the width stays at the generated default.
        With myform.disks.TableStyles.Item(0).GridColumnStyles(3)
            .HeaderText = "Größe (GB)"
        End With
        With myform.disks.TableStyles.Item(0).GridColumnStyles(5)
            .Width = 150
        End With
        With myform.disks.TableStyles.Item(0).GridColumnStyles(6)
            .Width = 80
        End With
        With myform.disks.TableStyles.Item(0).GridColumnStyles(7)
            .Width = 50
        End With
    End Sub
    '===========================================================================================
    Sub frm_start_partitions_tablestyle()
        On Error Resume Next

        Dim ds_table1 As DataTable = dt_computer_partitions
        If ds_table1.Columns.Count = 0 Then Exit Sub

        myform.Partitions.ReadOnly = True

        Dim ts_dg_grid1 As New DataGridTableStyle
        ts_dg_grid1.MappingName = ds_table1.ToString
        myform.Partitions.TableStyles.Clear()
        myform.Partitions.TableStyles.Add(ts_dg_grid1)
        myform.Partitions.TableStyles.Item(0).GridLineColor = System.Drawing.Color.LightBlue

        ' Columns 5 and 6 keep their generated width and header.
        myform.Partitions.TableStyles.Item(0).GridColumnStyles(0).Width = 0
        With myform.Partitions.TableStyles.Item(0).GridColumnStyles(1)
            .HeaderText = "Disk"
            .Width = 35
        End With
        With myform.Partitions.TableStyles.Item(0).GridColumnStyles(2)
            .HeaderText = "Partition"
            .Width = 60
        End With
        With myform.Partitions.TableStyles.Item(0).GridColumnStyles(3)
            .Width = 200
        End With
        With myform.Partitions.TableStyles.Item(0).GridColumnStyles(4)
            .HeaderText = "Größe (GB)"
        End With
        With myform.Partitions.TableStyles.Item(0).GridColumnStyles(7)
            .Width = 200
        End With
    End Sub
    '===========================================================================================
    Sub frm_start_shares_tablestyle()
        On Error Resume Next
        myform.shares.ReadOnly = True
        Dim ds_table1 As DataTable = dt_computer_shares
        ' An unfilled table ends the sub after ReadOnly is set, keeping the grid's existing style.
        If ds_table1.Columns.Count = 0 Then Exit Sub
        Dim ts_dg_grid13 As New DataGridTableStyle
        ts_dg_grid13.MappingName = ds_table1.ToString
        myform.shares.TableStyles.Clear()
        myform.shares.TableStyles.Add(ts_dg_grid13)
        myform.shares.TableStyles(0).GridColumnStyles(0).Width = 0
        myform.shares.TableStyles(0).GridColumnStyles(1).Width = 100
        myform.shares.TableStyles(0).GridColumnStyles(2).Width = 250
        myform.shares.TableStyles(0).GridColumnStyles(3).Width = 200
        myform.shares.TableStyles(0).GridLineColor = System.Drawing.Color.LightBlue
    End Sub
    '===========================================================================================
    Sub frm_start_patches_tablestyle()
        On Error Resume Next
        myform.Patches.ReadOnly = True
        Dim ds_table1 As DataTable = dt_computer_patches
        If ds_table1.Columns.Count = 0 Then Exit Sub
        Dim ts_dg_grid12 As New DataGridTableStyle
        ts_dg_grid12.MappingName = ds_table1.ToString
        myform.Patches.TableStyles.Clear()
        myform.Patches.TableStyles.Add(ts_dg_grid12)
        myform.Patches.TableStyles(0).GridColumnStyles(0).Width = 0
        myform.Patches.TableStyles(0).GridColumnStyles(1).Width = 350
        myform.Patches.TableStyles(0).GridLineColor = System.Drawing.Color.LightBlue
    End Sub
    '===========================================================================================
    Sub frm_start_profiles_tablestyle()
        On Error Resume Next
        myform.Profiles.ReadOnly = True
        Dim ds_table1 As DataTable = dt_computer_profiles
        If ds_table1.Columns.Count = 0 Then Exit Sub
        Dim ts_dg_grid12 As New DataGridTableStyle
        ts_dg_grid12.MappingName = ds_table1.ToString
        myform.Profiles.TableStyles.Clear()
        myform.Profiles.TableStyles.Add(ts_dg_grid12)
        myform.Profiles.TableStyles(0).GridColumnStyles(0).Width = 0
        myform.Profiles.TableStyles(0).GridColumnStyles(1).Width = 350
        myform.Profiles.TableStyles(0).GridColumnStyles(2).Width = 200
        myform.Profiles.TableStyles(0).GridLineColor = System.Drawing.Color.LightBlue
    End Sub
    '===========================================================================================
    Sub frm_start_outlook_tablestyle()
        On Error Resume Next

        myform.Outlook.ReadOnly = True

        Dim ds_table1 As DataTable = dt_computer_outlook
        If ds_table1.Columns.Count = 0 Then Exit Sub
        Dim ts_dg_grid19 As New DataGridTableStyle
        ts_dg_grid19.MappingName = ds_table1.ToString
        With myform.Outlook
            .TableStyles.Clear()
            .TableStyles.Add(ts_dg_grid19)
            .TableStyles(0).GridColumnStyles(0).Width = 0
            .TableStyles(0).GridColumnStyles(1).Width = 200
            .TableStyles(0).GridColumnStyles(2).Width = 180
            .TableStyles(0).GridColumnStyles(3).Width = 200
            .TableStyles(0).GridLineColor = System.Drawing.Color.LightBlue
            ' The loop bound comes from the table's column count, so every generated column gets
            ' an empty NullText. Any index the grid lacks fails and is skipped under On Error
            ' Resume Next.
            For i As Integer = 0 To ds_table1.Columns.Count - 1
                .TableStyles(0).GridColumnStyles(i).NullText = ""
            Next
        End With
    End Sub
    '===========================================================================================

    Sub frm_start_user_tablestyle()
        On Error Resume Next
        Dim ds_table1 As DataTable = dt_computer_user
        myform.User1.ReadOnly = True
        If ds_table1.Columns.Count = 0 Then Exit Sub
        Dim ts_dg_grid9 As New DataGridTableStyle
        ts_dg_grid9.MappingName = ds_table1.ToString
        myform.User1.TableStyles.Clear()
        myform.User1.TableStyles.Add(ts_dg_grid9)
        myform.User1.TableStyles(0).GridColumnStyles(0).Width = 0
        myform.User1.TableStyles(0).GridColumnStyles(1).Width = 200
        myform.User1.TableStyles(0).GridColumnStyles(2).Width = 150
        myform.User1.TableStyles(0).GridLineColor = System.Drawing.Color.LightBlue
    End Sub
    '===========================================================================================
    Public Sub filter_löschen(ByVal xSetRecordsource As Boolean)
        ' There is no error trap here, so if myform is Nothing the first assignment raises to the
        ' caller.
        myform.sql_username.Text = ""
        myform.sql_computername.Text = ""
        myform.sql_ipadress.Text = ""
        myform.sql_erreicht_egal.Checked = True
        myform.sql_text.Text = ""

        ' The filter form's controls are touched only while it is loaded, so clearing works
        ' whether or not that window is open.
        If h_isloaded("Filter") Then
            myFormf.sw_installiert_beschreibung.Text = ""
            myFormf.sw_installiert_version.Text = ""
            myFormf.sw_nicht_installiert_beschreibung.Text = ""
            myFormf.sw_nicht_installiert_version.Text = ""
            myFormf.AD_OU.Text = ""
            myFormf.AD_AccountDisabled_1.Checked = False
            myFormf.AD_AccountDisabled_2.Checked = False
            myFormf.AD_AccountDisabled_3.Checked = True
            myFormf.server.Checked = False
            myFormf.workstation.Checked = False
            myFormf.RadioButton1.Checked = True
            myFormf.Framework_0.Checked = True
            myFormf.OSArchitecture_all_rb.Checked = True
            myFormf.betriebsystem.Text = ""
            myFormf.Modell.Text = ""
        End If
        ' Callers pass False only to clear the fields. True also calls
        ' db_sql_computer_recordsource with True and False afterwards.
        If xSetRecordsource Then
            db_sql_computer_recordsource(True, False)
        End If
    End Sub

    '===========================================================================================

    Sub frm_start_admins_tablestyle()
        On Error Resume Next
        myform.Admins.ReadOnly = True
        Dim ds_table1 As DataTable = dt_computer_admins
        If ds_table1.Columns.Count = 0 Then Exit Sub
        Dim ts_dg_grid9 As New DataGridTableStyle
        ts_dg_grid9.MappingName = ds_table1.ToString
        myform.Admins.TableStyles.Clear()
        myform.Admins.TableStyles.Add(ts_dg_grid9)
        myform.Admins.TableStyles(0).GridColumnStyles(0).Width = 0
        myform.Admins.TableStyles(0).GridColumnStyles(1).Width = 200
        myform.Admins.TableStyles(0).GridLineColor = System.Drawing.Color.LightBlue
    End Sub

    '===========================================================================================

    Sub frm_start_RD_Users_tablestyle()
        On Error Resume Next
        myform.RD_Users.ReadOnly = True
        Dim ds_table1 As DataTable = dt_computer_RD_Users
        ' There is no column count check here, so with an empty table the style is still added and
        ' the indexed lines below fail silently.
        Dim ts_dg_grid9 As New DataGridTableStyle
        ts_dg_grid9.MappingName = ds_table1.ToString
        With myform.RD_Users
            .TableStyles.Clear()
            .TableStyles.Add(ts_dg_grid9)
            .TableStyles(0).GridColumnStyles(0).Width = 0
            .TableStyles(0).GridColumnStyles(1).Width = 200
            .TableStyles(0).GridLineColor = System.Drawing.Color.LightBlue
        End With
    End Sub

    '===========================================================================================

    Sub frm_start_net_tablestyle()
        On Error Resume Next
        myform.Net.ReadOnly = True
        Dim ds_table1 As DataTable = dt_computer_netz
        If ds_table1.Columns.Count = 0 Then Exit Sub
        Dim ts_dg_grid4 As New DataGridTableStyle
        ts_dg_grid4.MappingName = ds_table1.ToString
        myform.Net.TableStyles.Clear()
        myform.Net.TableStyles.Add(ts_dg_grid4)
        myform.Net.TableStyles(0).GridColumnStyles(0).Width = 0
        myform.Net.TableStyles(0).GridColumnStyles(1).Width = 50
        myform.Net.TableStyles(0).GridColumnStyles(2).Width = 130
        myform.Net.TableStyles(0).GridColumnStyles(3).Width = 40
        myform.Net.TableStyles(0).GridColumnStyles(4).Width = 100
        myform.Net.TableStyles(0).GridColumnStyles(5).Width = 100
        myform.Net.TableStyles(0).GridColumnStyles(6).Width = 100
        myform.Net.TableStyles(0).GridColumnStyles(7).Width = 100
        ' Columns 8 and 9 keep their generated default width.
        myform.Net.TableStyles(0).GridColumnStyles(10).Width = 100
        myform.Net.TableStyles(0).GridColumnStyles(11).Width = 45
        myform.Net.TableStyles(0).GridColumnStyles(12).Width = 100
        myform.Net.TableStyles(0).GridColumnStyles(13).Width = 120
        myform.Net.TableStyles(0).GridColumnStyles(14).Width = 120
        myform.Net.TableStyles(0).GridColumnStyles(15).Width = 100
        myform.Net.TableStyles(0).GridLineColor = System.Drawing.Color.LightBlue
    End Sub

    Sub Prozesse_anzeigen()
        On Error Resume Next
        ' get_computer is called only for this check. A result of a single space ends the sub
        ' before prozesse_anzeigen_01 runs.
        Dim computer As String = get_computer()
        If computer = " " Then Exit Sub
        Call prozesse_anzeigen_01(" ")

    End Sub

    Sub uhrzeit_anzeigen()
        On Error Resume Next
        ' Same single-space check as in Prozesse_anzeigen. uhrzeit_anzeigen_01 calls get_computer
        ' again on its own.
        Dim computer As String = get_computer()
        If computer = " " Then Exit Sub
        Call uhrzeit_anzeigen_01()

    End Sub

    Sub uhrzeit_anzeigen_01()
        On Error Resume Next
        ' The wait cursor plus DoEvents lets the form repaint before the WMI calls, which can
        ' block. The exits after wmi_zugriff and after the empty-result check set the cursor back
        ' to Default.
        myform.Cursor = Cursors.WaitCursor
        Application.DoEvents()
        Dim ProgName As String = "Uhrzeit"
        ' Declared As Object, so the comparison with a single space and the concatenation into the
        ' dialog title are late-bound.
        Dim computer As Object = get_computer()
        If computer = " " Then Exit Sub

        myformU.Text = "Uhrzeit auf Computer '" & computer & "'"

        Dim WMIObject
        Dim objitem
        Dim uname As String = ""
        Dim pwd As String = ""
        ' Credentials are passed only when a user name is typed; otherwise both stay empty.
        If Len(myform.user.Text) > 0 Then
            uname = myform.user.Text
            If Len(myform.user.Text) > 0 Then pwd = myform.pwd.Text
        End If
        ' wmi_zugriff receives the root\cimv2 namespace. When it returns False, the cursor is
        ' restored and no dialog is shown.
        If Not wmi_zugriff(computer, uname, pwd, "root\cimv2", False) Then
            myform.Cursor = Cursors.Default
            Application.DoEvents()
            Exit Sub
        End If

        Dim uhrzeit As String = ""
        Dim datum As String = ""
        Dim zeitzone As String = ""
        ' Win32_TimeZone.Bias is the offset of local time from UTC in minutes. If several
        ' instances come back, the last one wins.
        WMIObject = WMIService.ExecQuery("Select * from Win32_TimeZone")
        For Each objitem In WMIObject
            zeitzone = CStr(CInt(objitem.Bias))
        Next

        WMIObject = WMIService.ExecQuery("Select * from Win32_LocalTime")
        For Each objitem In WMIObject
            ' Each part is padded to two digits. Hour 9, Minute 5, Second 7 gives "09:05:07", and
            ' Day 3, Month 4 gives "03.04." followed by the year without padding.
            uhrzeit = CInt(objitem.Hour).ToString.PadLeft(2, "0"c) & ":" & CInt(objitem.Minute).ToString.PadLeft(2, "0"c) & ":" & CInt(objitem.Second).ToString.PadLeft(2, "0"c)
            datum = CInt(objitem.Day).ToString.PadLeft(2, "0"c) & "." & CInt(objitem.Month).ToString.PadLeft(2, "0"c) & "." & objitem.Year
        Next

        ' Both strings stay empty when the query returned nothing or every conversion failed.
        ' Err.Description then shows the last error trapped by On Error Resume Next.
        If Len(Trim(uhrzeit & datum)) = 0 Then
            MsgBox("Die Uhrzeit konnte nicht ermittelt werden (" & Err.Description & ").", MsgBoxStyle.Critical, ProgName)
            myform.Cursor = Cursors.Default
            Application.DoEvents()
            Exit Sub
        End If

        ' The label shows time and date together, while the two text boxes get them separately,
        ' for editing in the dialog.
        myformU.Uhrzeit_lbl.Text = uhrzeit & " " & datum
        myformU.uhrzeit_neu.Text = uhrzeit
        myformU.datum_neu.Text = datum

        ' The bias in minutes is turned into hours: 60 gives 1, 90 gives 1.5, -300 gives -5. If
        ' zeitzone is still empty, CInt raises and the line is skipped, leaving the control's
        ' value unchanged.
        myformU.Zeitzone.Value = CInt(zeitzone) / 60

        myform.Cursor = Cursors.Default
        Application.DoEvents()
        ' Tooltips are attached just before ShowDialog. The dialog is modal, so this sub returns
        ' only after it is closed.
        Dim ToolTip1 As New ToolTip()
        ToolTip1.InitialDelay = 100
        ToolTip1.SetToolTip(myformU.Zeitzone, "Zeitzone (0=London / 1=Berlin,Wien)")
        ToolTip1.SetToolTip(myformU.Button1, "Uhrzeit ändern")
        myformU.ShowDialog()
        Application.DoEvents()
    End Sub
    Sub Username_rücksetzen()
        On Error Resume Next
        Dim computer As String = get_computer()
        If computer = " " Then Exit Sub

        ' DefaultButton2 makes No the default, so pressing Enter cancels the reset.
        Dim antwort As Integer = MsgBox("Soll die bisher ermittelten Benutzer des Computers '" & computer & "' rückgesetzt werden?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Benutzer rücksetzen")
        If antwort = MsgBoxResult.No Then Exit Sub

        Dim err_txt As String = ""
        ' Single quotes in the name are doubled for the SQL literal, so O'Neil becomes 'O''Neil'.
        Dim sql As String = "delete * from computer_username where computer ='" & Replace(computer, "'", "''") & "'"
        h_db_execute_sql(err_txt, sql, False)
        ' The error text filled in by h_db_execute_sql decides the outcome. On error, the message
        ' is shown and the reload below is skipped.
        If err_txt <> "" Then
            MsgBox(err_txt)
            Exit Sub
        End If

        sql = "SELECT * FROM computer_username ORDER BY computer"
        ' Rereads the whole table ordered by computer, not just the rows of this computer.
        dt_tmp_computer_username = h_db_dt(err_txt, sql, False)

        ' dt_computer_username gets its own copy, so later changes to dt_tmp_computer_username do
        ' not reach it.
        dt_computer_username = dt_tmp_computer_username.Copy
        ' The control named info_9 is looked up by name and its text cleared after the reset.
        GetControlFromName("info_9").Text = ""

    End Sub

End Module
