' Gathers the main window's menu actions around shared global forms. The process list reads
' Win32_Process through WMI into a DataTable, adds file maker and version from CIM_DataFile and
' the owner, and shows it in a read-only DataGrid on myformP. Main creates every shared form
' before start_01 runs. The other routines open dialogs for help, settings, computer lists and
' domain reads, or delete computers from the database. The domain tables must be filled before
' Domain_user_einlesen_öffnen binds them.
Imports System.Net.Sockets
Imports System.IO
Imports System.Windows.Forms
Imports System.Security.Permissions

Partial Module Allgemein

	''' <summary>
	''' Created once in Main. Each call of prozesse_anzeigen_01 refills it and shows it again as a
	''' modal dialog.
	''' </summary>
	Public myformP As prozesse
	''' <summary>
	''' Domain_user_einlesen_öffnen binds these tables as they are and reads their Columns and
	''' ToString, so they must be set before it is called.
	''' </summary>
	Public dt_domain_user, dt_domain_computer, dt_domain_domainadmins, dt_domain_groups As DataTable

	''' <summary>
	''' xsqlwhere is appended verbatim after "select * from Win32_Process ", so it must be empty or
	''' a complete WQL clause. Because of On Error Resume Next, a failing property read or query
	''' skips the statement and does not abort the list.
	''' </summary>
	Public Sub prozesse_anzeigen_01(xsqlwhere As String)

		On Error Resume Next
		myform.Cursor = Cursors.WaitCursor
		Application.DoEvents()

		Dim xpc = get_computer()
		' A single space from get_computer ends the sub before any WMI access, with the cursor
		' restored.
		If xpc = " " Then myform.Cursor = Cursors.Default : Exit Sub
		myformP.Text = "Prozesse auf Computer '" & xpc & "'"

		Dim winmgmt_username = "", winmgmt_password = ""
		' Credentials are passed only when a user name is entered; otherwise both stay empty.
		If Len(myform.user.Text) > 0 Then
			winmgmt_username = myform.user.Text
			If Len(myform.user.Text) > 0 Then winmgmt_password = myform.pwd.Text
		End If
		' The queries below run on WMIService, so they start only after wmi_zugriff has reported
		' success for root\cimv2.
		If wmi_zugriff(xpc, winmgmt_username, winmgmt_password, "root\cimv2", False) = False Then
			myform.Cursor = Cursors.Default
			Application.DoEvents()
			Exit Sub
		End If

		Dim objProzesse As Object, objProzess As Object, objDatei As Object
		objProzesse = WMIService.ExecQuery("select * from Win32_Process " & xsqlwhere)

		Dim anzahl As Object
		' The total of the whole result set, used only for the count label.
		anzahl = objProzesse.count

		Dim DT As DataTable = New DataTable
		DT.Columns.Add(New DataColumn("ID", GetType(String)))
		DT.Columns.Add(New DataColumn("Parent ID", GetType(String)))
		DT.Columns.Add(New DataColumn("Name", GetType(String)))
		DT.Columns.Add(New DataColumn("Pfad", GetType(String)))
		DT.Columns.Add(New DataColumn("Hersteller / Version", GetType(String)))
		DT.Columns.Add(New DataColumn("Läuft seit", GetType(String)))
		DT.Columns.Add(New DataColumn("User", GetType(String)))
		DT.Columns.Add(New DataColumn("Pagefileusage", GetType(String)))

		Dim dr As DataRow
		Dim i As Object, TMP As Object, x As Object, z As Object

		' Each process becomes one row. z walks the column index 0 to 7 in the order the columns
		' were added.
		For Each objProzess In objProzesse
			dr = DT.NewRow

			z = 0
			If IsDBNull(objProzess.ProcessId) Then
				dr.Item(z) = " "
			Else
				dr.Item(z) = objProzess.ProcessId
			End If
			z = z + 1

			If IsDBNull(objProzess.ParentProcessId) Then
				dr.Item(z) = " "
			Else
				dr.Item(z) = objProzess.ParentProcessId
			End If
			z = z + 1

			If IsDBNull(objProzess.name) Then
				dr.Item(z) = " "
			Else
				dr.Item(z) = objProzess.name
			End If
			z = z + 1

			' When the path is null, z is advanced inside this branch so path and maker both get a
			' blank. The shared increment after the branch then lands on the start time in either branch.
			Dim xergebnis As String, t As Object
			Dim xbesitzer As String
			If IsDBNull(objProzess.ExecutablePath) Then
				dr.Item(z) = " "
				z = z + 1
				dr.Item(z) = " "
			Else
				Dim version As String
				version = " "
				TMP = objProzess.ExecutablePath
				dr.Item(z) = TMP
				x = ""
				' WQL treats a backslash in a string literal as an escape, so every backslash is
				' doubled. For example, C:\Windows\a.exe becomes C:\\Windows\\a.exe.
				x = Replace(TMP, "\", "\\", , -1)
				t = WMIService.ExecQuery("Select * from CIM_Datafile Where name = '" & x & "'")
				' Only the first matching data file is used. If none matches, the column keeps the
				' single space.
				For Each objDatei In t
					version = objDatei.Manufacturer & " " & objDatei.Version
					Exit For
				Next
				z = z + 1
				dr.Item(z) = version
			End If
			z = z + 1
			' CreationDate is a CIM datetime string. Characters 7-8 (day), 5-6 (month), 1-4
			' (year), 9-10 (hour) and 11-12 (minute) are rearranged into dd.mm.yyyy HH:MM, and the
			' seconds and time zone are dropped.
			If IsDBNull(objProzess.Creationdate) Then
				dr.Item(z) = " "
			Else
				i = ""
				i = i & Mid(objProzess.Creationdate, 7, 2) & "."
				i = i & Mid(objProzess.Creationdate, 5, 2) & "."
				i = i & Mid(objProzess.Creationdate, 1, 4) & " "
				i = i & Mid(objProzess.Creationdate, 9, 2) & ":"
				i = i & Mid(objProzess.Creationdate, 11, 2)
				dr.Item(z) = i
			End If
			z = z + 1
			xbesitzer = ""
			' GetOwner returns 0 on success and fills xbesitzer with the user name only, since no
			' domain argument is passed. Any other result leaves the column blank.
			xergebnis = objProzess.GetOwner(xbesitzer)
			If xergebnis <> 0 Then
				dr.Item(z) = " "
			Else
				dr.Item(z) = xbesitzer
			End If
			z = z + 1
			If IsDBNull(objProzess.PageFileUsage) Then
				dr.Item(z) = " "
			Else
				dr.Item(z) = objProzess.PageFileUsage
			End If
			DT.Rows.Add(dr)

			' The label is rewritten on every row with the same total; a single process reads "1
			' Prozesse".
			Select Case anzahl
				Case 1
					myformP.anz.Text = "1 Prozesse"
				Case Else
					myformP.anz.Text = anzahl & " Prozesse"
			End Select
		Next

		' Mono's DataGrid keeps the selected rows of the old table; in a shorter one the next click then fails.
		tabellen_lösen(myformP)
		' Mono's DataGrid edits the current cell when it gets the focus, also in an empty list that allows new
		' rows, and fails there (a click into the list after a search without match); the list adds no rows.
		DT.DefaultView.AllowNew = False
		myformP.prozessliste.DataSource = DT

		myformP.prozessliste.ReadOnly = True
		Dim tablestyle As New DataGridTableStyle
		' The style is matched to the bound table through its string form. Only columns 0, 1, 3, 4
		' and 5 (IDs, path, maker/version, start time) get fixed widths; the others keep the
		' default.
		tablestyle.MappingName = DT.ToString
		myformP.prozessliste.TableStyles.Clear()
		myformP.prozessliste.TableStyles.Add(tablestyle)
		myformP.prozessliste.TableStyles(0).GridColumnStyles(0).Width = 50
		myformP.prozessliste.TableStyles(0).GridColumnStyles(1).Width = 50
		myformP.prozessliste.TableStyles(0).GridColumnStyles(3).Width = 300
		myformP.prozessliste.TableStyles(0).GridColumnStyles(4).Width = 130
		myformP.prozessliste.TableStyles(0).GridColumnStyles(5).Width = 130

		myform.Cursor = Cursors.Default
		Application.DoEvents()
		' Shown modally, so the sub returns only after the list is closed.
		myformP.ShowDialog()
		Application.DoEvents()
	End Sub

	''' <summary>
	''' All shared forms must exist before start_01, since the module routines use them through the
	''' globals.
	''' </summary>
	Public Sub Main()
		Application.EnableVisualStyles()
		Application.DoEvents()
		myform = New Form1
		f_status = New status
		myformP = New prozesse
		myformU = New Uhrzeit
		myFormf = New Filter
		start_01()
	End Sub

	Public Sub hilfe_öffnen()
		Dim xh As New hilfe
		xh.Text = "Remote Info Ver " & v_version
		xh.ShowDialog()
	End Sub

	Public Sub einstellungen_öffnen()
		Dim x As New Class_Einstellungen
		x.einstellungen_öffnen()
	End Sub

	''' <summary>
	''' Replaces the computer list with one entry per line of the chosen text file, empty lines
	''' included. OpenTextFile mode 1 opens for reading and format 0 reads ASCII.
	''' </summary>
	Public Sub computer_datei_öffnen_01()

		Dim datei
		Dim [OF] = New OpenFileDialog
		[OF].InitialDirectory = Directory.GetCurrentDirectory
		[OF].Filter = "Textdateien | *.txt"
		[OF].FilterIndex = 1
		If [OF].ShowDialog() = DialogResult.OK Then
			datei = [OF].FileName
			' The list is cleared only after a file is confirmed, so cancelling leaves it
			' unchanged.
			myform.computer.Items.Clear()
			Application.DoEvents()

			Dim FSO As Object = CreateObject("Scripting.FileSystemObject")
			If FSO.FileExists(datei) Then
				Dim objFile As Object = FSO.OpenTextFile(datei, 1, 0)
				Do Until objFile.AtEndOfStream = True
					myform.computer.Items.Add(objFile.ReadLine)
				Loop
				objFile.Close()
			End If
		End If

	End Sub

	''' <summary>
	''' Opened without a modal loop and prefilled with v_computername.
	''' </summary>
	Public Sub computer_neu_öffnen()

		On Error Resume Next
		Dim x As New computer1_neu
		x.computer1.Text = v_computername
		x.Show()

	End Sub

	''' <summary>
	''' db_sql_computer_recordsource(False, False) yields the current filter. An empty result means
	''' no filter, so every computer counts and the question asks about all of them. After deleting,
	''' the recordsource is rebuilt with (True, True) and the view is reset.
	''' </summary>
	Public Sub computer_selektiert_löschen()

		Dim SQL_sel As String = db_sql_computer_recordsource(False, False)
		Dim DT_c As DataTable = New DataTable
		Dim DTanz_c As Integer

		'alle selektiert
		Dim titel As String = "Computer löschen"
		DT_c = h_db_dt("", "select computer from computer " & SQL_sel, False)
		DTanz_c = DT_c.Rows.Count
		' Only a filter with zero hits stops early. Without a filter, an empty table still asks
		' and then reports 0 deleted.
		If SQL_sel <> "" Then
			If DTanz_c = 0 Then
				MsgBox("Es wurden keine Computer selektiert.", vbOKOnly + vbCritical, titel)
				Exit Sub
			End If
			If DTanz_c = 1 Then
				If MsgBox("Soll 1 Computer gelöscht werden?", vbYesNo + vbQuestion + vbDefaultButton2, titel) = vbNo Then Exit Sub
			Else
				If MsgBox("Soll " & DTanz_c & " Computer gelöscht werden?", vbYesNo + vbQuestion + vbDefaultButton2, titel) = vbNo Then Exit Sub
			End If
		Else
			If MsgBox("Soll alle Computer gelöscht werden?", vbYesNo + vbQuestion + vbDefaultButton2, titel) = vbNo Then Exit Sub
		End If

		Dim gelöscht As Integer = DT_c.Rows.Count
		myform.Cursor = Cursors.WaitCursor
		Application.DoEvents()
		status_anzeigen(100, gelöscht & " Computer löschen ...", "", "", False)
		For i As Integer = 0 To DT_c.Rows.Count - 1
			' Progress shows i + 1 of the total, e.g. 3/10 on the third computer.
			status_anzeigen(100, gelöscht & " Computer löschen ...", (i + 1) & "/" & gelöscht, "", False)
			computer_löschen(DT_c.Rows(i).Item("computer"), True)
		Next
		db_sql_computer_recordsource(True, True)
		einlesen_zurücksetzen(False)
		anzeige_leeren()
		status_ausblenden(True)
		myform.Cursor = Cursors.Default
		MsgBox(gelöscht & " Computer wurden gelöscht.", vbOKOnly + vbInformation, titel)

	End Sub

	''' <summary>
	''' Returns how many computers were removed. When the AD_computer_Deleted setting is off, Exit
	''' Function returns the Integer default of 0.
	''' </summary>
	Public Function computer_AD_deleted_löschen(xstatus_anzeigen As Boolean, xstatus_text1 As String) As Integer

		On Error Resume Next
		If get_boolean("select AD_computer_Deleted from einstellungen") = False Then Exit Function

		Dim xt, xt2 As String
		Dim DT As DataTable = New DataTable
		Dim DT_deleted As DataTable = New DataTable
		Dim xgefunden, xobj As Integer

		xt2 = ""
		If xstatus_anzeigen = True Then
			If xstatus_text1 = "" Then
				xt = "Nicht mehr vorhandene Computer ermitteln ... "
			Else
				xt = xstatus_text1
				xt2 = "Nicht mehr vorhandene Computer ermitteln ... "
			End If
			status_anzeigen(50, xt, xt2, " ", False)
		End If

		xgefunden = 0
		DT = h_db_dt("", "select computername from domain_computer WHERE datum_gelöscht Is not Null", False)
		xobj = DT.Rows.Count
		If DT.Rows.Count > 0 Then
			For i As Integer = 0 To DT.Rows.Count - 1
				' Doubling single quotes keeps a name containing an apostrophe inside the SQL
				' literal.
				DT_deleted = h_db_dt("", "select computer from computer where computer='" & Replace(DT.Rows(i).Item("computername").ToString, "'", "''") & "'", False)
				If xstatus_anzeigen And xstatus_text1 = "" Then
					' Per-item progress appears only when no caller text was given. It counts from
					' zero, so the first step shows "0 / n".
					xt2 = i & " / " & xobj
					status_anzeigen(50, xt, xt2, " ", False)
				End If
				' Only domain computers still present in the computer table are deleted and
				' counted.
				If DT_deleted.Rows.Count > 0 Then
					computer_löschen(DT.Rows(i).Item("computername"), True)
					xgefunden = xgefunden + 1
				End If
			Next
		End If

		Return xgefunden

	End Function

	Public Sub einlesen_alle_öffnen()

		On Error Resume Next
		Dim xeinlesen_alle As New einlesen_alle
		' The label wording depends on whether a filter selects part of the database.
		Dim SQL_sel As String = db_sql_computer_recordsource(False, False)
		Dim DT_c As DataTable = New DataTable
		Dim DTanz_c As Integer
		Dim xdomain As String

		DT_c = h_db_dt("", "select computer from computer " & SQL_sel, False)
		DTanz_c = DT_c.Rows.Count
		If SQL_sel <> "" Then
			If DTanz_c = 1 Then
				xeinlesen_alle.Label1.Text = DTanz_c & " selektierten Computer der Datenbank neu einlesen"
			Else
				xeinlesen_alle.Label1.Text = DTanz_c & " selektierte Computer der Datenbank neu einlesen"
			End If
			xeinlesen_alle.domain_einlesen.Checked = False
		Else
			xeinlesen_alle.Label1.Text = "Alle " & DTanz_c & " Computer der Datenbank neu einlesen"
		End If

		xdomain = h_get_db_wert_string("select WindowsDomain from einstellungen")
		' This runs after the selection branch, so a set WindowsDomain checks the box even when
		' only a selection is read.
		If xdomain <> "" Then
			xeinlesen_alle.domain_einlesen.Checked = True
			xeinlesen_alle.domain_einlesen.Text = "Domain '" & xdomain & "' einlesen."
		Else
			xeinlesen_alle.domain_einlesen.Checked = False
			xeinlesen_alle.domain_einlesen.Enabled = True
		End If

		xeinlesen_alle.ShowDialog()
		' "Programm anschließend beenden" (Application.Exit im Dialog) beendet unter Mono nur die Schleife des Dialogs.
		If myform.IsDisposed Then End

	End Sub

	Public Sub Domain_user_einlesen_öffnen()

		On Error Resume Next
		Dim x As New domain_user_einlesen
		' An empty v_domain is replaced by a prompt text in the field.
		If v_domain = "" Then
			x.Domain.Text = "Domain eingeben"
		Else
			x.Domain.Text = v_domain
		End If

		Dim Tooltip1 As New ToolTip()
		Tooltip1.InitialDelay = 100
		Tooltip1.SetToolTip(x.Button2, "in die Zwischenablage kopieren")
		Tooltip1.SetToolTip(x.Button3, "in die Zwischenablage kopieren")

		'Code um dem Datagrid eine DataTable voller Daten in die richtigen Spalten zu laden.
		x.domain_user.DataSource = dt_domain_user
		x.domain_computer.DataSource = dt_domain_computer
		x.domain_groups.DataSource = dt_domain_groups
		x.domain_domainadmins.DataSource = dt_domain_domainadmins

		' Each grid gets a fresh style. Setting NullText to "" shows DBNull cells blank instead of
		' the grid's default null text.
		Dim mTableStyle As DataGridTableStyle = New DataGridTableStyle
		mTableStyle.MappingName = dt_domain_user.ToString
		With x.domain_user
			.TableStyles.Clear()
			.TableStyles.Add(mTableStyle)
			For spalte As Integer = 0 To dt_domain_user.Columns.Count - 1
				.TableStyles(0).GridColumnStyles(spalte).NullText = ""
			Next
		End With

		Dim mTableStyle1 As DataGridTableStyle = New DataGridTableStyle
		mTableStyle1.MappingName = dt_domain_computer.ToString
		With x.domain_computer
			.TableStyles.Clear()
			.TableStyles.Add(mTableStyle1)
			For spalte As Integer = 0 To dt_domain_computer.Columns.Count - 1
				.TableStyles(0).GridColumnStyles(spalte).NullText = ""
			Next

		End With

		Dim mTableStyle2 As DataGridTableStyle = New DataGridTableStyle
		mTableStyle2.MappingName = dt_domain_groups.ToString
		With x.domain_groups
			.TableStyles.Clear()
			.TableStyles.Add(mTableStyle2)
			For spalte As Integer = 0 To dt_domain_groups.Columns.Count - 1
				.TableStyles(0).GridColumnStyles(spalte).NullText = ""
			Next
		End With

		Dim mTableStyle3 As DataGridTableStyle = New DataGridTableStyle
		mTableStyle3.MappingName = dt_domain_domainadmins.ToString
		With x.domain_domainadmins
			.TableStyles.Clear()
			.TableStyles.Add(mTableStyle3)
			For spalte As Integer = 0 To dt_domain_domainadmins.Columns.Count - 1
				.TableStyles(0).GridColumnStyles(spalte).NullText = ""
			Next
		End With

		x.ShowDialog()

	End Sub

	Public Sub domain_einlesen_öffnen_01()

		Dim x As New domaineinlesen
		' Same domain prefill as in Domain_user_einlesen_öffnen.
		If v_domain = "" Then
			x.Domain.Text = "Domain eingeben"
		Else
			x.Domain.Text = v_domain
		End If
		x.ShowDialog()

	End Sub

	''' <summary>
	''' Closes the main window. einlesen_alle_öffnen checks myform.IsDisposed afterwards to decide
	''' whether to end the program.
	''' </summary>
	Public Sub Programm_beenden()
		myform.Close()
	End Sub
	End Module
