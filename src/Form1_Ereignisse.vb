' Event handlers of the main window that turn clicks, key presses and field changes into actions
' on the computer chosen in the list, or into queries on the computer database. Most actions first
' ask get_computer for the chosen name and stop when it returns a single space, the value these
' handlers treat as "no usable computer". Remote work is started through WScript.Shell, WMI, the
' FileSystemObject or helpers such as prozess_starten and einlesen, often under On Error Resume
' Next, so a failure stays silent unless Err is checked afterwards. Filter fields run
' db_sql_computer_recordsource only while they hold the focus, so values that code writes into
' them do not start a new query. Many menu and button handlers only forward to routines kept
' elsewhere in the class.
Imports System.Threading
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts the Event Viewer against the chosen computer, e.g. "PC01" gives the command "eventvwr
    ''' \\PC01". Under On Error Resume Next, a failure to create the shell object or to start the
    ''' program is ignored without a message.
    ''' </summary>
    Private Sub Button_eventvwr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_eventvwr.Click
        Dim computer As String
        computer = get_computer()
        ' A single space from get_computer means there is no computer to work on, so the handler
        ' ends before anything is built or started.
        If computer = " " Then Exit Sub
        On Error Resume Next
        Dim shelmsg As Object = "eventvwr \\" & computer
        Dim wshshell As Object
        wshshell = CreateObject("WScript.Shell")
        wshshell.Run(shelmsg)
    End Sub
    ''' <summary>
    ''' Opens the administrative share of the chosen drive. Run passes the UNC path to the shell,
    ''' which opens it. Only the first character of drive.Text is used, so "D:" and "D:\Daten" on
    ''' PC01 both give "\\PC01\D$".
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim computer As String
        computer = get_computer()
        If computer = " " Then Exit Sub

        ' Without this check, Left would return "" and the path would become "\\PC01\$".
        If Len(drive.Text) = 0 Then
            MsgBox("Es wurde kein Drive gewählt.", MsgBoxStyle.Critical, "")
            Exit Sub
        End If
        On Error Resume Next
        Dim shelmsg As Object = "\\" & computer & "\" & Microsoft.VisualBasic.Left(drive.Text, 1) & "$"
        Dim wshshell As Object
        wshshell = CreateObject("WScript.Shell")
        wshshell.Run(shelmsg)
    End Sub
    ''' <summary>
    ''' Reboots or shuts down the chosen computer through WMI. RadioButton4 selects a reboot and
    ''' anything else a shutdown. The question defaults to No (DefaultButton2), so pressing Enter on
    ''' the box does not start it.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim computer As String
        computer = get_computer()
        If computer = " " Then Exit Sub
        On Error Resume Next
        Dim Antwort As Object
        If myform.RadioButton4.Checked Then
            Antwort = MsgBox("PC '" & computer & "' wirklich durchstarten?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question, "")
        Else
            Antwort = MsgBox("PC '" & computer & "' wirklich Herunterfahren?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question, "")
        End If

        ' MsgBox returns a MsgBoxResult; Antwort holds it as an Object, and the late-bound compare
        ' with MsgBoxResult.No still works.
        If Antwort = MsgBoxResult.No Then Exit Sub

        'https://docs.microsoft.com/en-us/windows/desktop/Power/creating-a-clean-shut-down-scriptsamp
        Dim item As Object
        Dim collItems As Object
        ' The {(RemoteShutdown)} part of the moniker asks WMI to enable the privilege that Reboot
        ' and Win32Shutdown need on a remote host. The query limits the result to the primary
        ' operating system instance.
        collItems = GetObject("winmgmts:{(RemoteShutdown)}!//" & computer & "/root/cimv2").ExecQuery("select * from Win32_OperatingSystem where Primary=true")

        ' Under On Error Resume Next, an unreachable host or a refused connection only sets Err
        ' (a COM error has a negative number). collItems then stays unset, so we must stop here.
        If Err.Number <> 0 Then
            Antwort = MsgBox("PC '" & computer & "' nicht erreichbar", MsgBoxStyle.Critical, "")
            Exit Sub
        End If
        ' Err is not cleared inside the loop, so an error raised by any Reboot or Win32Shutdown
        ' call is still visible in the check after the loop. In the WMI Win32Shutdown method, flag
        ' 1 requests a plain shutdown.
        For Each item In collItems
            If myform.RadioButton4.Checked Then
                item.Reboot()
            Else
                item.Win32Shutdown(1)
            End If
        Next
        ' A value of 0 here only means that no call in the loop raised a COM error. It is taken as
        ' success and reported with the wording for the selected mode.
        If Err.Number = 0 Then
            If myform.RadioButton4.Checked Then
                Antwort = MsgBox("PC '" & computer & "' wird neu gestartet", MsgBoxStyle.Information, "")
            Else
                Antwort = MsgBox("PC '" & computer & "' wird heruntergefahren", MsgBoxStyle.Information, "")
            End If
        Else
            Antwort = MsgBox("Fehler beim Durchstarten von PC '" & computer & "'", MsgBoxStyle.Critical, "")
        End If

    End Sub
    ''' <summary>
    ''' Reads the values of the chosen computer, both from the button and from the menu item. When
    ''' this program runs on a 32-bit system and the database records the target as "64-Bit", the
    ''' user is warned that not every value can be read there and can cancel.
    ''' </summary>
    Private Sub Button6_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click, WerteEinlesenToolStripMenuItem.Click
        Dim Antwort As Object
        Dim computer As String = get_computer()
        If computer = " " Then Exit Sub
        If Not Class_h_environment.OSVersion_64bit() Then
            ' Quotes in the name are doubled for the SQL literal, e.g. O'Neil becomes 'O''Neil',
            ' so the WHERE clause stays one string. Only the exact stored text "64-Bit" triggers
            ' the warning.
            If class_h_db.get_string("select OSArchitecture from computer where computer= '" & Replace(computer, "'", "''") & "'") = "64-Bit" Then
                Antwort = MsgBox("Der Computer '" & computer & "' ist vermutlich ein 64-bit System. Von einem 32-bit System aus, lassen sich nicht alle Werte ermitteln (zB Software)." + vbCrLf + vbCrLf + "Trotzdem fortfahren?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Einlesen")
                If Antwort = MsgBoxResult.No Then Exit Sub
            End If
        End If

        einlesen(computer, False)
    End Sub
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        Programm_starten()

    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Prozesse_anzeigen()
    End Sub

    Private Sub programm_starten_text_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles programm_starten_text.TextChanged

    End Sub
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

    End Sub
    ''' <summary>
    ''' Starts the Remote Desktop client full screen against the computer. For PC01 the command line
    ''' is "mstsc -v:PC01 /F -console". Errors from the shell are ignored.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim computer As String = get_computer()
        If computer = " " Then Exit Sub
        On Error Resume Next

        Dim wsh_object As Object = CreateObject("WScript.Shell")
        wsh_object.Run("mstsc -v:" & computer & " /F -console")

    End Sub
    Private Sub Net_Navigate(ByVal sender As System.Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles Net.Navigate

    End Sub
    Private Sub Net_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Net.Click

    End Sub
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub MenuItem3_Select(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        computer_datei_öffnen_01()
    End Sub
    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InfoToolStripMenuItem1.Click
        hilfe_öffnen()
    End Sub
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BeendenToolStripMenuItem.Click
        Programm_beenden()
    End Sub
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComputerVonDomainHinzufügenAbgleichenToolStripMenuItem.Click, ComputerAusDomainToolStripMenuItem.Click
        domain_einlesen_öffnen_01()
    End Sub
    ''' <summary>
    ''' RadioButton4 and RadioButton3 both run the same caption logic, so Button3 matches the chosen
    ''' mode whichever button raises the event. Button3_Click reads the same RadioButton4 state.
    ''' </summary>
    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        If myform.RadioButton4.Checked Then
            Button3.Text = "Reboot"
        Else
            Button3.Text = "Shutdown"
        End If
    End Sub
    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If myform.RadioButton4.Checked Then
            Button3.Text = "Reboot"
        Else
            Button3.Text = "Shutdown"
        End If
    End Sub
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


    End Sub
    ''' <summary>
    ''' Has no Handles clause, so it runs only if it is wired up elsewhere. It sets a fixed catalog
    ''' in v_db_name, connects and opens the database, then shows in message boxes the metadata of
    ''' "Select * from test". GetSchemaTable returns one row per result column, and the columns of
    ''' that table are the metadata fields.
    ''' </summary>
    Private Sub db_speichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        v_db_name = "JALRANO\JALRANO_MSDE;Initial Catalog=Technik"
        h_db.db_connect(2, "", "")
        h_db_open()

        Dim strsql As String
        strsql = "Select * from test"
        Dim command_vb As New OleDb.OleDbCommand(strsql, v_db)
        Dim dr As OleDb.OleDbDataReader = command_vb.ExecuteReader
        Dim a_schema_table As DataTable = dr.GetSchemaTable()
        Dim a_column As DataColumn
        Dim a_row As DataRow
        Dim n As Integer

        MsgBox(a_schema_table.Rows.Count)
        MsgBox(a_schema_table.Columns.Count)

        ' The first loop shows each metadata cell, the second shows the names of the metadata
        ' fields, and the third shows the first field of each row when it is not DBNull.
        For Each a_row In a_schema_table.Rows
            For Each a_column In a_schema_table.Columns
                If Not a_row(a_column) Is Nothing Then
                    MsgBox(a_row(a_column))
                End If
            Next
        Next
        For n = 0 To a_schema_table.Columns.Count - 1
            MsgBox(a_schema_table.Columns(n).ColumnName)
        Next

        For Each a_row In a_schema_table.Rows
            If Not IsDBNull(a_row(0)) Then
                MsgBox(a_row(0).value)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Validating fires when the field is left. The Focused test limits the new query to the case
    ''' where the user was editing this field.
    ''' </summary>
    Private Sub sql_computername_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles sql_computername.Validating
        If sql_computername.Focused Then
            db_sql_computer_recordsource(True, False)
        End If
    End Sub
    Private Sub sql_username_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles sql_username.Validating
        If sql_username.Focused Then db_sql_computer_recordsource(True, False)
    End Sub
    ''' <summary>
    ''' When the dialog is cancelled, neue_datei stays Nothing. Len(Nothing) is 0 and converts to
    ''' False, so nothing is added.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Dim neue_datei
        Dim OpenDialog As OpenFileDialog = New OpenFileDialog()
        If OpenDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then neue_datei = OpenDialog.FileName
        If Len(neue_datei) Then
            Files.Items.Add(neue_datei)
        End If
    End Sub
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        Files.Items.Clear()
    End Sub
    ''' <summary>
    ''' The browser starts at My Computer and offers no "new folder" button. The chosen path becomes
    ''' the target folder used by Button12.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        On Error Resume Next
        Dim fbd As New FolderBrowserDialog()
        fbd.ShowNewFolderButton = False
        fbd.RootFolder = Environment.SpecialFolder.MyComputer
        If fbd.ShowDialog() = Windows.Forms.DialogResult.OK Then copy_folder.Text = fbd.SelectedPath

    End Sub
    ''' <summary>
    ''' Copies each file in the Files list into copy_folder on the chosen computer. Checks run in
    ''' this order: there must be files, then a target folder, then a computer.
    ''' </summary>
    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        On Error Resume Next
        Dim fso As Object
        Dim as_source As String
        Dim as_ziel As String
        Dim dateiname As String
        Dim akt_drive As String
        Dim k As Integer

        If Files.Items.Count = 0 Then
            MsgBox("Es wurden keine Dateien gewählt!", MsgBoxStyle.Critical, "")
            Exit Sub
        End If
        Dim my_tooltip As New ToolTip()
        If copy_folder.Text = "" Then
            MsgBox("Es wurden kein Zielordner gewählt!", MsgBoxStyle.Critical, "")
            Exit Sub
        End If
        Dim computer As String
        computer = get_computer()
        If computer = " " Then Exit Sub

        ' A local-style path is mapped to the target's admin share. Example: "D:\Temp" on PC01
        ' becomes "\\PC01\D$\Temp". A network path such as "\\PC01\D$\Temp" is used as it is.
        If Mid(copy_folder.Text, 2, 1) = ":" Then
            akt_drive = "\\" & computer & "\" & Mid(copy_folder.Text, 1, 1) & "$" & Mid(copy_folder.Text, 3)
        Else
            akt_drive = copy_folder.Text
        End If
        ' CopyFile is called with overwrite True, so a file of the same name in the target is
        ' replaced.
        fso = CreateObject("Scripting.FileSystemObject")
        For k = 0 To Files.Items.Count - 1
            as_source = Files.Items(k)
            ' The file name of the chosen path: "C:\a\b.txt" yields "b.txt" (as in Button18).
            dateiname = IO.Path.GetFileName(as_source)
            as_ziel = akt_drive & "\" & dateiname
            fso.CopyFile(as_source, as_ziel, True)
            ' The copy stops at the first failure and shows its description. Files copied before
            ' it stay in the target, and no count is reported.
            If Err.Number > 0 Then
                MsgBox(Err.Description)
                Exit Sub
            End If
        Next
        ' The count is reported only when every file was copied, with singular or plural wording.
        If Files.Items.Count = 1 Then
            MsgBox(CStr(Files.Items.Count) & " Datei wurde kopiert")
        Else
            MsgBox(CStr(Files.Items.Count) & " Dateien wurden kopiert")
        End If

    End Sub
    ''' <summary>
    ''' Styles the grid Net. A DataGridTableStyle takes effect only when its MappingName equals the
    ''' name of the bound table, and DataTable.ToString returns that table name. Under On Error
    ''' Resume Next, a missing DataSource or fewer than three column styles skips the failing steps
    ''' without a message.
    ''' </summary>
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        On Error Resume Next
        Dim dt As DataTable
        dt = myform.Net.DataSource
        MsgBox(dt.Columns.Count)
        MsgBox(dt.Rows.Count)

        Net.CaptionBackColor = Color.DarkBlue
        Dim ts As New DataGridTableStyle()
        ts.MappingName = dt.ToString()

        myform.Net.TableStyles.Clear()
        myform.Net.TableStyles.Add(ts)

        ' Sets the text that the third column shows for null values.
        myform.Net.TableStyles.Item(0).GridColumnStyles.Item(2).NullText = "jalrano"


        myform.Net.TableStyles(0).GridColumnStyles(0).Width = 200
        myform.Net.TableStyles(0).GridLineColor = Color.LightBlue
        myform.Net.TableStyles(0).AlternatingBackColor = Color.LightGray


    End Sub
    Private Sub sql_username_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles sql_username.KeyPress

    End Sub
    ''' <summary>
    ''' Enter sends a Tab, which moves the focus to the next control. Leaving the field then fires
    ''' its Validating handler, so Enter runs the filter as well.
    ''' </summary>
    Private Sub sql_username_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles sql_username.KeyUp

        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If

    End Sub
    ''' <summary>
    ''' Enter is turned into Tab as in sql_username_KeyUp, so the Validating handler runs the
    ''' filter.
    ''' </summary>
    Private Sub sql_computername_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles sql_computername.KeyUp
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")

        End If

    End Sub
    Private Sub computer_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    End Sub
    Private Sub computer_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub computer_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)

        vcombo_autofill = False

    End Sub
    ''' <summary>
    ''' When the remark box is left, the user is asked whether to save. The text is written to the
    ''' computer table and the same value is copied into the cached dt_computer, so the list and the
    ''' database agree without a reload.
    ''' </summary>
    Private Sub Bemerkung_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Bemerkung.Leave

        Dim antwort
        Dim mysql As String = ""
        Dim strbemerkung As String
        Dim computer As String
        computer = get_computer()
        If computer = " " Then Exit Sub
        ' The control that received the focus is taken before the message box opens, because the
        ' message box itself moves the focus.
        Dim aktiv As Control = ActiveControl
        antwort = MsgBox("Soll die Bemerkung gespeichert werden?", vbYesNo + vbQuestion, "")
        ' Under Mono the message box does not give the focus back to the clicked control (a click into the list
        ' goes to its inner item control), and the list then ignores the choice.
        If aktiv IsNot Nothing Then If TypeOf aktiv.Parent Is ListView Then aktiv.Parent.Focus() Else aktiv.Focus()
        ' No: the comment is then not saved.
        If antwort = vbNo Then Exit Sub

        strbemerkung = Bemerkung.Text

        Try
            ' An empty remark is stored as NULL, not as an empty string.
            If Len(Bemerkung.Text) = 0 Then
                h_db_execute_sql(mysql, "Update computer set Bemerkung = null where computer = '" & Replace(computer, "'", "''") & "'", False)
                strbemerkung = ""
            Else
                'für T-SQL insert " mit ' ersetzen (nicht optimal)
                strbemerkung = Replace(strbemerkung, "'", Chr(34))
                ' Single quotes become double quotes before the text is placed in the SQL literal,
                ' e.g. O'Neil is stored as O"Neil.
                h_db_execute_sql(mysql, "Update computer set Bemerkung = '" & strbemerkung & "' where computer = '" & Replace(computer, "'", "''") & "'", False)
            End If
            ' The box shows the text in the form it was stored.
            Bemerkung.Text = strbemerkung

            ' mysql starts as "" and is passed to h_db_execute_sql. A non-empty value afterwards
            ' is treated as the error text, and the cache is then left unchanged.
            If mysql <> "" Then
                MsgBox("Fehler beim Speichern der Bemerkung! (" & mysql & ")", MsgBoxStyle.Critical, "")
                Exit Sub
            End If

            Dim dataview_computer As New DataView()
            dataview_computer.Table = dt_computer
            dataview_computer.RowFilter = "computer = '" & computer & "'"

            ' The cached row is updated only when exactly one row matches the name.
            If dataview_computer.Count = 1 Then dataview_computer.Item(0).Item("Bemerkung") = strbemerkung
            ' AcceptChanges marks the edited row as unchanged, so the cache does not hold it as a
            ' pending change.
            dt_computer.AcceptChanges()
        Catch ex As Exception
            MsgBox("Fehler beim Speichern der Bemerkung! (" & ex.Message & ")", MsgBoxStyle.Critical, "")
        End Try


    End Sub
    ''' <summary>
    ''' Has no Handles clause. On Return, and only when a database name is set, it shows the stored
    ''' values first and then pings the computer. The result decides whether einlesen_zurücksetzen
    ''' gets True or False.
    ''' </summary>
    Private Sub computer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode <> Keys.Return Then Exit Sub
        vcombo_autofill = False
        If v_db_name <> "" Then

            db_computer_anzeigen(computer.Text)
            ' DoEvents lets the wait cursor appear before the blocking ping.
            Cursor = Cursors.WaitCursor
            Application.DoEvents()

            If Not ping(computer.Text) Then
                Cursor = Cursors.Default
                Application.DoEvents()
                MsgBox("Computer '" & computer.Text & "' ist zur Zeit nicht erreichbar!", MsgBoxStyle.Information, " ")
                einlesen_zurücksetzen(False)
                Exit Sub
            End If
            Cursor = Cursors.Default
            Application.DoEvents()
            einlesen_zurücksetzen(True)
        End If

    End Sub
    Private Sub sql_alle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sql_alle.Click

        filter_löschen(True)

    End Sub
    Private Sub db_suchen_text_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles db_suchen_text.Click

    End Sub
    Private Sub computer_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub computer_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        vcombo_autofill = False
    End Sub
    ''' <summary>
    ''' Shows the stored values of the clicked computer. The database is read only while the list
    ''' has the focus and an item is selected.
    ''' </summary>
    Private Sub computer_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles computer.SelectedIndexChanged
        'Gesuchte Computer anzeigen
        Try
            Dim computername As String
            ' The inner Try ignores errors from the focus and selection checks. The outer Try
            ' ignores errors from reading and showing the data.
            Try
                'direkt clicken in scrollbar löst auch index change aus!!!!
                If Not computer.Focused Then Exit Sub
                If computer.SelectedItems.Count = 0 Then Exit Sub
            Catch ex As Exception
            End Try

            computername = get_computer()

            If computer.Focused Then
                Cursor = Cursors.WaitCursor
                Application.DoEvents()
                db_computer_anzeigen(computername)
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub computer_Leave1(ByVal sender As Object, ByVal e As System.EventArgs) Handles computer.Leave

    End Sub
    Private Sub computer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles computer.Click
    End Sub
    ''' <summary>
    ''' Fades the window in: each tick adds 0.05 to Opacity. Form.Opacity is clamped to 1, so once
    ''' the sum reaches or passes 1 the value is exactly 1 and the timer stops, after about 20 ticks
    ''' from 0.
    ''' </summary>
    Private Sub Timer_laden_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_laden.Tick
        Me.Opacity = Me.Opacity + 0.05
        If Me.Opacity = 1 Then Timer_laden.Enabled = False
    End Sub
    Private Sub Button8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button8.Click
        filter_öffnen()
    End Sub
    Private Sub MenuItem3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComputerHinzufügenToolStripMenuItem.Click
        computer_neu_öffnen()
    End Sub
    Private Sub MenuItem7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ADUserComputerGruppenToolStripMenuItem.Click
        Domain_user_einlesen_öffnen()
    End Sub
    Private Sub Button7_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        registry_schreiben()
    End Sub
    Private Sub Reg_anzeigen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Reg_anzeigen.Click
        registry_anzeigen()
    End Sub
    Private Sub WerteEinelsenselektierteComputerToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WerteEinelsenselektierteComputerToolStripMenuItem.Click
        einlesen_alle_öffnen()
    End Sub
    Private Sub MenuItem15_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
        service_state("status_anzeigen")
    End Sub
    Private Sub MenuItem13_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        service_state("starten")
    End Sub
    Private Sub MenuItem14_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        service_state("stoppen")
    End Sub
    Private Sub UhrzeitToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UhrzeitToolStripMenuItem.Click
        uhrzeit_anzeigen()
    End Sub
    Private Sub AngemeldeteBenutzerToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AngemeldeteBenutzerToolStripMenuItem.Click
        picture_username_Click()
    End Sub
    Private Sub ToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Profile_delete()
    End Sub
    Private Sub MenuItem12_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
        software_deinstallieren()
    End Sub
    Private Sub ErmittelteToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ErmittelteToolStripMenuItem.Click
        Username_rücksetzen()
    End Sub
    ''' <summary>
    ''' Row i of dt_sw_install is taken for list entry i, so the combo items must be in the same
    ''' order as the table rows.
    ''' </summary>
    Private Sub sw_install_cbo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles sw_install_cbo.SelectedIndexChanged
        ' Die Vorgabe (Tabelle sw_install) wird als Befehl übernommen.
        If sw_install_cbo.Focused AndAlso sw_install_cbo.SelectedIndex >= 0 Then
            programm_starten_text.Text = Trim(dt_sw_install.Rows(sw_install_cbo.SelectedIndex)("Command") & "")
        End If
    End Sub
    ''' <summary>
    ''' Builds the msiexec call with the package path in quotes, so paths with spaces survive. E.g.
    ''' package "\\srv\a b.msi" with options "/qn" gives msiexec.exe /i "\\srv\a b.msi" /qn.
    ''' </summary>
    Private Sub msi_btn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles msi_btn.Click
        Dim computer As String = get_computer()
        If computer = " " Then Exit Sub
        If Len(Trim(msi_text.Text)) = 0 Then
            MsgBox("Es wurde keine .msi-Datei eingegeben.", MsgBoxStyle.Critical, "MSI Install")
            Exit Sub
        End If
        prozess_starten(computer, "msiexec.exe /i """ & Trim(msi_text.Text) & """ " & Trim(msi_options_text.Text), True)
    End Sub
    ''' <summary>
    ''' Sets the program path to C:\Windows\Temp plus the file name, which is where Button18 copies
    ''' the file, e.g. "D:\setup\x.exe" gives "C:\Windows\Temp\x.exe".
    ''' </summary>
    Private Sub Button19_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button19.Click
        Dim OpenDialog As New OpenFileDialog()
        If OpenDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            CI_Source.Text = OpenDialog.FileName
            ' Ziel auf dem Computer: C:\Windows\Temp
            CI_programm.Text = "C:\Windows\Temp\" & IO.Path.GetFileName(OpenDialog.FileName)
        End If
    End Sub
    ''' <summary>
    ''' Copies the chosen file to the C$ admin share, into Windows\Temp on the computer, and then
    ''' starts CI_programm there. For "D:\setup\x.exe" on PC01 the target is
    ''' "\\PC01\C$\Windows\Temp\x.exe".
    ''' </summary>
    Private Sub Button18_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button18.Click
        Dim computer As String = get_computer()
        If computer = " " Then Exit Sub
        If Len(Trim(CI_Source.Text)) = 0 Then
            MsgBox("Es wurde keine Datei gewählt!", MsgBoxStyle.Critical, "Copy & Install")
            Exit Sub
        End If
        If Len(Trim(CI_programm.Text)) = 0 Then
            MsgBox("Es wurde kein Programm eingegeben!", MsgBoxStyle.Critical, "Copy & Install")
            Exit Sub
        End If
        ' Errors from the late-bound FileSystemObject call surface as exceptions here. The program
        ' is started only after a successful copy.
        Try
            Dim fso As Object = CreateObject("Scripting.FileSystemObject")
            fso.CopyFile(CI_Source.Text, "\\" & computer & "\C$\Windows\Temp\" & IO.Path.GetFileName(CI_Source.Text), True)
        Catch ex As Exception
            MsgBox("Die Datei konnte nicht kopiert werden (" & ex.Message & ").", MsgBoxStyle.Critical, "Copy & Install")
            Exit Sub
        End Try
        prozess_starten(computer, Trim(CI_programm.Text), CI_hidden.Checked)
    End Sub
    ''' <summary>
    ''' A double click passes any entry, key or value, to registry_eintrag.
    ''' </summary>
    Private Sub reg_Liste_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles reg_Liste.DoubleClick
        registry_eintrag(reg_Liste.Text)
    End Sub
    Private Sub reg_Liste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles reg_Liste.Click
        ' Ein Klick übernimmt einen Wert, ein Schlüssel wird mit Doppelklick geöffnet.
        If Not reg_Liste.Text.StartsWith("\") Then registry_eintrag(reg_Liste.Text)
    End Sub
    Private Sub reg_pfad_back_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles reg_pfad_back.Click
        registry_zurück()
    End Sub
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.Focused Then registry_vorgabe(ComboBox1.Text)
    End Sub
    Private Sub Reg_pfad_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Reg_pfad.KeyUp
        If e.KeyCode = Keys.Enter Then registry_anzeigen()
    End Sub
    ''' <summary>
    ''' List entries have the form "name = value". Typing "Path" matches "Path = C:\x", and Mid from
    ''' Len("Path") + 4 = 8 gives "C:\x". The loop does not stop at a match, so the last matching
    ''' entry wins.
    ''' </summary>
    Private Sub Reg_Key_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Reg_Key.TextChanged
        ' Ein Wert dieses Namens in der Liste wird gewählt und sein Inhalt übernommen.
        If Not Reg_Key.Focused Then Exit Sub
        For Each eintrag As Object In reg_Liste.Items
            If CStr(eintrag).StartsWith(Reg_Key.Text & " = ") Then
                reg_Liste.SelectedItem = eintrag
                Reg_Wert.Text = Mid(CStr(eintrag), Len(Reg_Key.Text) + 4)
            End If
        Next
    End Sub
    Private Sub RadioButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.Click, RadioButton2.Click
        ' Nur die Wahl durch den Benutzer wird für den Computer gespeichert (nicht das Setzen beim Anzeigen).
        db_computer_user_pwd_setzen()
    End Sub
    Private Sub user_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles user.TextChanged, pwd.TextChanged
        ' Typing a user name, or typing in the password field while a user name is set, selects
        ' RadioButton2. The check is limited to user edits by the Focused test.
        If (user.Focused Or pwd.Focused) And Len(user.Text) > 0 Then RadioButton2.Checked = True
    End Sub
    Private Sub user_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles user.Validating, pwd.Validating
        ' The user and password are stored for the computer only when the user leaves one of these
        ' two fields.
        If user.Focused Or pwd.Focused Then db_computer_user_pwd_setzen()
    End Sub
    ''' <summary>
    ''' The domain comes from v_domain, or from the settings table when v_domain is empty. After
    ''' reading it, the computer list is queried again.
    ''' </summary>
    Private Sub DomainEinlesenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DomainEinlesenToolStripMenuItem.Click
        Dim domain As String = v_domain
        If domain = "" Then domain = class_h_db.get_string("select WindowsDomain from einstellungen")
        If domain = "" Then
            MsgBox("Es ist keine Domain definiert.", MsgBoxStyle.Critical, "Domain einlesen")
            Exit Sub
        End If
        einlesen_domain(domain, False)
        db_sql_computer_recordsource(True, True)
        status_ausblenden(True)
    End Sub
    Private Sub Button15_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button15.Click
        ad_info_anzeigen()
    End Sub
    Private Sub admin_add_btn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles admin_add_btn.Click
        ' class_Group receives the local group name and the title for its dialog. The four group
        ' buttons differ only in these arguments and in add or delete.
        Dim x As New class_Group
        x.group_add("administratoren", "Administrator hinzufügen")
    End Sub
    Private Sub Button16_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button16.Click
        Dim x As New class_Group
        x.group_delete("administratoren", "Administrator entfernen")
    End Sub
    Private Sub RD_User_add_btn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RD_User_add_btn.Click
        Dim x As New class_Group
        x.group_add("remotedesktopbenutzer", "Remotedesktopbenutzer hinzufügen")
    End Sub
    Private Sub RD_User_delete_btn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RD_User_delete_btn.Click
        Dim x As New class_Group
        x.group_delete("remotedesktopbenutzer", "Remotedesktopbenutzer entfernen")
    End Sub
    Private Sub EinstellungenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EinstellungenToolStripMenuItem.Click
        einstellungen_öffnen()
    End Sub
    Private Sub SelektierteComputerLöschenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelektierteComputerLöschenToolStripMenuItem.Click
        computer_selektiert_löschen()
    End Sub
    Private Sub MenuItem17_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem17.Click
        computer_löschen("", False)
    End Sub
    Private Sub LastDetectedToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LastDetectedToolStripMenuItem.Click
        detected_öffnen()
    End Sub
    ''' <summary>
    ''' Each list item becomes one line of the form "name&lt;Tab&gt;second column&lt;CRLF&gt;".
    ''' SubItems(1) needs at least two columns per item.
    ''' </summary>
    Private Sub Button14_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button14.Click
        ' Computerliste (Name, Betriebsystem) in die Zwischenablage
        Dim zeile As String = ""
        For Each vitem As ListViewItem In computer.Items
            zeile = zeile & vitem.Text & vbTab & vitem.SubItems(1).Text & vbCrLf
        Next
        Clipboard.SetDataObject(zeile)
    End Sub
    ''' <summary>
    ''' Builds lines of the form "label&lt;Tab&gt;value". The labels of the info fields come from
    ''' h_info_feld(i, 1) and the values from the controls info_1 to info_n. These are followed by
    ''' the four Office fields Office_1 to Office_4 and the remark.
    ''' </summary>
    Private Sub Button17_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button17.Click
        ' Werte des angezeigten Computers in die Zwischenablage
        Dim computername As String = get_computer()
        If computername = " " Then Exit Sub
        Dim zeile As String = "Computer" & vbTab & computername & vbCrLf
        For i As Integer = 1 To v_anz_info_controls
            zeile = zeile & h_info_feld(i, 1) & vbTab & GetControlFromName("info_" & i).Text & vbCrLf
        Next
        Dim office() As String = {"Word", "Excel", "Access", "Outlook"}
        For i As Integer = 1 To 4
            zeile = zeile & office(i - 1) & vbTab & GetControlFromName("Office_" & i).Text & vbCrLf
        Next
        zeile = zeile & "Bemerkung" & vbTab & Bemerkung.Text & vbCrLf
        Clipboard.SetDataObject(zeile)
    End Sub
    Private Sub psexec_cbo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles psexec_cbo.SelectedIndexChanged
        If psexec_cbo.Focused AndAlso psexec_cbo.SelectedIndex >= 0 Then
            psexec_tbx.Text = Trim(dt_psexec.Rows(psexec_cbo.SelectedIndex)("Command") & "")
        End If
    End Sub
    ''' <summary>
    ''' Runs the command built by psexec_befehl through the shell. An empty result means a check
    ''' already failed and its message was shown.
    ''' </summary>
    Private Sub psexec_btn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles psexec_btn.Click
        Dim befehl As String = psexec_befehl()
        If befehl = "" Then Exit Sub
        On Error Resume Next
        Dim wsh_object As Object = CreateObject("WScript.Shell")
        wsh_object.Run(befehl)
    End Sub
    Private Sub psexec_clipboard_btn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles psexec_clipboard_btn.Click
        Dim befehl As String = psexec_befehl()
        If befehl <> "" Then Clipboard.SetDataObject(befehl)
    End Sub
    ''' <summary>
    ''' PsExec-Aufruf für den gewählten Computer; "cmd (System)" öffnet eine Eingabeaufforderung als System.
    ''' </summary>
    Private Function psexec_befehl() As String
        ' Returns "" when no computer is chosen or no command is entered, so the callers can stop.
        ' E.g. "ipconfig" on PC01 gives "psexec \\PC01 cmd /k ipconfig".
        Dim computer As String = get_computer()
        If computer = " " Then Return ""
        If Len(Trim(psexec_tbx.Text)) = 0 Then
            MsgBox("Es wurde kein Befehl eingegeben.", MsgBoxStyle.Critical, "PsExec")
            Return ""
        End If
        ' The special entry gives "psexec \\PC01 -s cmd", which opens a command prompt under the
        ' system account.
        If Trim(psexec_tbx.Text) = "cmd (System)" Then Return "psexec \\" & computer & " -s cmd"
        Return "psexec \\" & computer & " cmd /k " & Trim(psexec_tbx.Text)
    End Function
    Private Sub sql_ipadress_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles sql_ipadress.Validating, sql_text.Validating
        If sql_ipadress.Focused Or sql_text.Focused Then db_sql_computer_recordsource(True, False)
    End Sub
    Private Sub sql_ipadress_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles sql_ipadress.KeyUp, sql_text.KeyUp
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub
    ''' <summary>
    ''' sender is late-bound. AD_AccountEnabled is a check box, so it filters on both checking and
    ''' unchecking, while the radio buttons filter only for the one that became checked.
    ''' </summary>
    Private Sub sql_erreicht_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles sql_erreicht.CheckedChanged, sql_erreicht_nein.CheckedChanged, sql_erreicht_egal.CheckedChanged, AD_AccountEnabled.CheckedChanged
        ' Beim Wechsel der Schaltfläche melden sich beide; gefiltert wird einmal, für die gewählte.
        If sender.Focused And (sender.Checked Or sender Is AD_AccountEnabled) Then db_sql_computer_recordsource(True, False)
    End Sub
    Private Sub sql_erreicht_datum_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles sql_erreicht_datum.ValueChanged
        ' The date matters for the query only when the reachability filter is not set to "egal",
        ' so a change has no effect otherwise.
        If sql_erreicht_datum.Focused And Not sql_erreicht_egal.Checked Then db_sql_computer_recordsource(True, False)
    End Sub
    Private Sub sql_username_text_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles sql_username_text.Click
        db_sql_computer_recordsource(True, False)
    End Sub
    Private Sub AD_Accountdisabled_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AD_Accountdisabled.CheckedChanged
        ' Zeigt den Wert aus dem Active Directory: eine Änderung durch den Benutzer wird zurückgenommen.
        If Not AD_Accountdisabled.Focused Or dv_computer.Count = 0 Then Exit Sub
        ' DBNull is shown as unchecked, and any other stored value sets the box to that value.
        ' E.g. True keeps the box checked whatever the user clicked.
        AD_Accountdisabled.Checked = Not IsDBNull(dv_computer(0)("AD_AccountDisabled")) AndAlso dv_computer(0)("AD_AccountDisabled")
    End Sub
End Class
