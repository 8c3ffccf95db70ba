''' <summary>
''' Lists processes through prozesse_anzeigen_01 with a WQL filter taken from the search box, and
''' ends a double-clicked process through WMI. The search button, each text change and a finished
''' termination all rebuild the same filter, with suchtext escaping the typed text. A double-click
''' reads the row, asks for confirmation, connects to root\cimv2 with the user and password from
''' myform, then calls Terminate on the matching Win32_Process.
''' </summary>
Public Class prozesse

  Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
    ' An empty search passes a blank filter. Otherwise the filter matches names containing the
    ' text, so "note" gives WHERE name like '%note%'.
    If suchen.Text = "" Then
      prozesse_anzeigen_01(" ")
    Else
      prozesse_anzeigen_01(" WHERE name like '%" & suchtext() & "%'")
    End If

  End Sub

  ''' <summary>
  ''' The search text as a WQL string literal's content: backslash and quote escaped, as in service_state.
  ''' </summary>
  Private Function suchtext() As String
    ' Backslashes are doubled before quotes are escaped, so the backslash added for a quote is not
    ' doubled again. For example, a'b\ becomes a\'b\\.
    Return Replace(Replace(suchen.Text, "\", "\\"), "'", "\'")
  End Function

  ''' <summary>
  ''' Refilters on every keystroke, with the same rule as Button1.
  ''' </summary>
  Private Sub suchen_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles suchen.TextChanged
    If suchen.Text = "" Then
      prozesse_anzeigen_01(" ")
    Else
      prozesse_anzeigen_01(" WHERE name like '%" & suchtext() & "%'")
    End If

  End Sub

  Private Sub prozessliste_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles prozessliste.DoubleClick
    ' From here on, a failing line (no row to read, a failing WMI query or call) ends with a message.
    On Error GoTo fehler
    Dim xpc As Object, rc As Object, id As Integer, prozessname As String
    rc = prozessliste.CurrentCell
    ' Takes the ID from column 0 and the name from column 2 of the current row. A value that
    ' cannot convert raises an error that jumps to fehler.
    id = prozessliste.Item(rc.RowNumber, 0)
    prozessname = prozessliste.Item(rc.RowNumber, 2)
    xpc = get_computer()
    Dim meld As Object
    'Sicherheitsabfrage
    meld = MsgBox("Prozess '" & prozessname & "' (ID: " & id & ") auf Computer '" & xpc & "' beenden?", vbQuestion Or vbYesNo Or vbDefaultButton2, "Prozess beenden")
    ' vbDefaultButton2 makes No the default, so Enter cancels.
    If meld = vbNo Then Exit Sub
    '/Sicherheitsabfrage

    If Len(myform.computer.Text) = 0 Then
      MsgBox("Es wurde kein Computer gewählt!", vbCritical, "")
      Exit Sub
    End If

    Dim objProcess, colProcess
    Dim errReturn As Integer
    Dim benutzer As String
    Dim passwort As String
    benutzer = ""
    passwort = ""
    ' The password is read only when a user name is set; otherwise both stay empty.
    If Len(myform.user.Text) > 0 Then
      benutzer = myform.user.Text
      If Len(myform.user.Text) > 0 Then
        passwort = myform.pwd.Text
      End If
    End If

    Dim strTitle As String
    Dim strInfo As String
    strTitle = "Task beenden"
    errReturn = 0
    strInfo = ""

    ' The query runs only after wmi_zugriff returns True; on False the handler just exits.
    If wmi_zugriff(xpc, benutzer, passwort, "root\cimv2", False) = False Then Exit Sub

    ' id is an Integer, so it is concatenated unquoted as a number.
    colProcess = WMIService.ExecQuery( _
        "select * from Win32_Process where processid =" & id)

    For Each objProcess In colProcess
      ' The value Terminate returns selects the message. Every nonzero code exits without
      ' refreshing the list.
      errReturn = objProcess.Terminate(errReturn)

      Select Case errReturn
        Case 0
          strInfo = "Process '" & id & "' wurde beendet."
          MsgBox(strInfo, vbInformation, strTitle)

        Case 2
          strInfo = "Process '" & id & "' konnte nicht beendet werden (Access Denied)."
          MsgBox(strInfo, vbCritical, strTitle)
          Exit Sub

        Case 3
          strInfo = "Process '" & id & "' konnte nicht beendet werden (Insufficient Privilege)."
          MsgBox(strInfo, vbCritical, strTitle)
          Exit Sub

        Case 8
          strInfo = "Process '" & id & "' konnte nicht beendet werden (Unknown Failure)."
          MsgBox(strInfo, vbCritical, strTitle)
          Exit Sub

        Case 9
          strInfo = "Process '" & id & "' konnte nicht beendet werden (Path Not Found)."
          MsgBox(strInfo, vbCritical, strTitle)
          Exit Sub

        Case 21
          strInfo = "Process '" & id & "' konnte nicht beendet werden (Invalid Parameter)."
          MsgBox(strInfo, vbCritical, strTitle)
          Exit Sub

        Case Else
          strInfo = "Process '" & id & "' konnte nicht beendet werden (Result: " & errReturn & ")."
          MsgBox(strInfo, vbCritical, strTitle)
          Exit Sub
      End Select

      ' Handles only the first returned process. If none matched, nothing is shown and the list is
      ' simply refreshed.
      Exit For
    Next
    If suchen.Text = "" Then
      prozesse_anzeigen_01(" ")
    Else
      prozesse_anzeigen_01(" WHERE name like '%" & suchtext() & "%'")
    End If
    Exit Sub

' Any runtime error after On Error ends here, with its description in the message.
fehler:
    MsgBox("Der Prozess konnte nicht beendet werden (" & Err.Description & ").", vbCritical, "Prozess beenden")
  End Sub

End Class
