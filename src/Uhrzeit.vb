''' <summary>
''' Sets a computer's date and time through WMI once the user confirms. The click handler reads a
''' date in day.month.year form and a time in hour:minute:second form from myformU, and checks each
''' part. It assembles them into the CIM datetime string yyyymmddHHMMSS.000000, followed by a signed
''' offset in minutes taken from Zeitzone. It then connects to the root\cimv2 namespace of the
''' computer returned by get_computer and calls SetDateTime on each operating system instance. A
''' failed connection or call is shown in a message box, and myformU closes only on success.
''' </summary>
Public Class Uhrzeit

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Const cstrTitle As String = "Uhrzeit ändern"
        Dim strDate As String, a_datestring() As String
        Dim strComputer As Object
        Dim a_timestring() As String
        Dim j As Integer
        ' vbDefaultButton2 preselects No, so pressing Enter cancels the change.
        If MsgBox("Soll die Uhrzeit wirklich geändert werden?", vbYesNo + vbQuestion + vbDefaultButton2, cstrTitle) = vbNo Then
            Exit Sub
        End If
        strComputer = get_computer()
        ' A single space from get_computer ends the handler without any message.
        If strComputer = " " Then
            Exit Sub
        End If
        If Len(myform.user.Text) > 0 Then
            Dim strUser As String = myform.user.Text
            If Len(myform.user.Text) > 0 Then
                Dim strPwd As String = myform.pwd.Text
            End If
        End If
        ' Both fields must hold more than whitespace, and the cursor is reset before leaving.
        If Len(Trim(myformU.uhrzeit_neu.Text)) = 0 Then
            MsgBox("Es wurde keine Uhrzeit eingegeben.", MsgBoxStyle.Critical, cstrTitle)
            myform.Cursor = Cursors.Default
            Application.DoEvents()
            Exit Sub
        End If
        If Len(Trim(myformU.datum_neu.Text)) = 0 Then
            MsgBox("Es wurde kein Datum eingegeben.", MsgBoxStyle.Critical, cstrTitle)
            myform.Cursor = Cursors.Default
            Application.DoEvents()
            Exit Sub
        End If
        ' Date string assembly
        strDate = ""
        ' The date must split into exactly three dot-separated numeric parts in day, month, year
        ' order, so 5.3.2024 is handled as year 2024, month 3, day 5.
        a_datestring = Split(myformU.datum_neu.Text, ".")
        If a_datestring.Count <> 3 Then
            MsgBox("Das neue Datum konnte nicht ermittelt werden.", MsgBoxStyle.Critical, cstrTitle)
            Exit Sub
        Else
            For j = 0 To 2
                If Not IsNumeric(a_datestring(j)) Then
                    MsgBox("Das neue Datum konnte nicht ermittelt werden (nicht numerisch).", MsgBoxStyle.Critical, cstrTitle)
                    Exit Sub
                End If
            Next
            ' Jahr
            If CInt(a_datestring(2)) < 2020 Then
                MsgBox("Das neue Datum konnte nicht ermittelt werden (Jahr < 2020).", MsgBoxStyle.Critical, cstrTitle)
                Exit Sub
            End If
            ' Years run from 2020 up to the current year, and the year is appended first, padded
            ' to four digits.
            If CInt(a_datestring(2)) > Year(Now) Then
                MsgBox("Das neue Datum konnte nicht ermittelt werden (Jahr > " & Year(Now) & ").", MsgBoxStyle.Critical, cstrTitle)
                Exit Sub
            Else
                strDate &= CInt(a_datestring(2)).ToString.PadLeft(4, "0"c)
            End If
            If CInt(a_datestring(1)) > 12 Then
                MsgBox("Das neue Datum konnte nicht ermittelt werden (Monat > 12).", MsgBoxStyle.Critical, cstrTitle)
                Exit Sub
            End If
            If CInt(a_datestring(1)) < 1 Then
                MsgBox("Das neue Datum konnte nicht ermittelt werden (Monat < 1).", MsgBoxStyle.Critical, cstrTitle)
                Exit Sub
            Else
                ' The month follows the year as two digits, so 3 becomes 03.
                strDate &= CInt(a_datestring(1)).ToString.PadLeft(2, "0"c)
            End If
            ' The day limit depends on both month and year, so 29.2.2024 passes while 29.2.2023
            ' fails with Tag > 28.
            Dim xtage As Integer = Date.DaysInMonth(CInt(a_datestring(2)), CInt(a_datestring(1)))
            If CInt(a_datestring(0)) > xtage Then
                MsgBox("Das neue Datum konnte nicht ermittelt werden (Tag > " & xtage & ").", MsgBoxStyle.Critical, cstrTitle)
                Exit Sub
            End If
            If CInt(a_datestring(0)) < 1 Then
                MsgBox("Das neue Datum konnte nicht ermittelt werden (Tag < 1).", MsgBoxStyle.Critical, cstrTitle)
                Exit Sub
            Else
                ' The day is appended last, completing yyyymmdd, e.g. 20240305.
                strDate &= CInt(a_datestring(0)).ToString.PadLeft(2, "0"c)
            End If
        End If
        ' Time assembly
        a_timestring = Split(myformU.uhrzeit_neu.Text, ":")
        ' The time likewise needs three colon-separated parts, appended as two-digit hours,
        ' minutes and seconds, so 7:5:0 adds 070500.
        If a_timestring.Count <> 3 Then
            MsgBox("Die neue Uhrzeit konnte nicht ermittelt werden.", MsgBoxStyle.Critical, cstrTitle)
            Exit Sub
        Else
            For j = 0 To 2
                If Not IsNumeric(a_timestring(j)) Then
                    MsgBox("Die neue Uhrzeit konnte nicht ermittelt werden (nicht numerisch).", MsgBoxStyle.Critical, cstrTitle)
                    Exit Sub
                End If
            Next
            ' Stunden
            If CInt(a_timestring(0)) > 23 Or CInt(a_timestring(0)) < 0 Then
                MsgBox("Die neue Uhrzeit konnte nicht ermittelt werden (Stunde nicht 0 bis 23).", MsgBoxStyle.Critical, cstrTitle)
                Exit Sub
            Else
                strDate &= CInt(a_timestring(0)).ToString.PadLeft(2, "0"c)
            End If
            If CInt(a_timestring(1)) > 59 Or CInt(a_timestring(1)) < 0 Then
                MsgBox("Die neue Uhrzeit konnte nicht ermittelt werden (Minuten nicht 0 bis 59).", MsgBoxStyle.Critical, cstrTitle)
                Exit Sub
            Else
                strDate &= CInt(a_timestring(1)).ToString.PadLeft(2, "0"c)
            End If
            If CInt(a_timestring(2)) > 59 Or CInt(a_timestring(2)) < 0 Then
                MsgBox("Die neue Uhrzeit konnte nicht ermittelt werden (Sekunden nicht 0 bis 59).", MsgBoxStyle.Critical, cstrTitle)
                Exit Sub
            Else
                strDate &= CInt(a_timestring(2)).ToString.PadLeft(2, "0"c)
            End If
        End If
        ' Zeitzone
        strDate &= ".000000"
        ' Zeitzone.Value is treated as hours and converted to minutes with an explicit sign: 1
        ' gives +060 and -2 gives -120, yielding e.g. 20240305070500.000000+060.
        If Zeitzone.Value < 0 Then
            strDate &= "-"
        Else
            strDate &= "+"
        End If
        strDate &= Math.Abs(Zeitzone.Value * 60).ToString.PadLeft(3, "0"c)

        Dim wmiService As Object
        ' An unreachable computer or a refused access only sets Err, which is reported below.
        On Error Resume Next
        ' The {(Systemtime)} privilege in the moniker enables the system time privilege that
        ' SetDateTime requires.
        wmiService = GetObject("winmgmts:{(Systemtime)}!\\" & strComputer & "\root\cimv2")
        ' SetDateTime is called on every Win32_OperatingSystem instance returned; a return code
        ' other than 0 is the computer's refusal. Without a connection Err keeps its cause.
        If Err.Number = 0 Then
            For Each objItem In wmiService.ExecQuery("Select * From Win32_OperatingSystem")
                Dim xergebnis As Object = objItem.SetDateTime(strDate)
                If xergebnis <> 0 Then Err.Raise(vbObjectError + 1, , "Rückgabewert " & xergebnis)
            Next
        End If

        ' Err now holds either the connection error or the raised nonzero return code, and the
        ' form stays open so the input can be corrected.
        If Err.Number <> 0 Then
            MsgBox("Die Uhrzeit konnte nicht gesetzt werden (" & Err.Description & ").", MsgBoxStyle.Critical, cstrTitle)
            Exit Sub
        End If
        MsgBox("Die Uhrzeit wurde gesetzt.", MsgBoxStyle.Information, cstrTitle)
        ' myformU is closed only after every SetDateTime call has returned 0.
        myformU.Close()
    End Sub
End Class
