Partial Module Allgemein

    ''' <summary>
    ''' Startet das Programm aus programm_starten_text auf dem gewählten Computer (programm_hidden: unsichtbar).
    ''' </summary>
    Public Sub Programm_starten()
        Dim xpc As String = get_computer()
        If xpc = " " Then Exit Sub
        If Trim(myform.programm_starten_text.Text) = "" Then
            MsgBox("Es wurde kein Programm eingegeben.", MsgBoxStyle.Critical, "Prozess starten")
            Exit Sub
        End If
        prozess_starten(xpc, Trim(myform.programm_starten_text.Text), myform.programm_hidden.Checked)
    End Sub

    ''' <summary>
    ''' Startet xbefehl über WMI (Win32_Process.Create) auf dem Computer; True, wenn der Prozess läuft.
    ''' </summary>
    Public Function prozess_starten(ByVal xpc As String, ByVal xbefehl As String, ByVal xhidden As Boolean) As Boolean
        If wmi_verbinden(xpc) = False Then Return False
        Try
            Dim startup As Object = WMIService.Get("Win32_ProcessStartup").SpawnInstance_()
            ' ShowWindow 0 = SW_HIDE, 1 = SW_SHOWNORMAL
            startup.ShowWindow = If(xhidden, 0, 1)
            Dim pid As Object = Nothing
            Dim ergebnis As Integer = WMIService.Get("Win32_Process").Create(xbefehl, Nothing, startup, pid)
            If ergebnis = 0 Then
                MsgBox("'" & xbefehl & "' wurde auf dem Computer '" & xpc & "' gestartet (Prozess-ID " & pid & ").", MsgBoxStyle.Information, "Prozess starten")
                Return True
            End If
            MsgBox("'" & xbefehl & "' konnte auf dem Computer '" & xpc & "' nicht gestartet werden (Result: " & ergebnis & ").", MsgBoxStyle.Critical, "Prozess starten")
        Catch ex As Exception
            MsgBox("Beim Starten von '" & xbefehl & "' ist ein Fehler aufgetreten (" & ex.Message & ").", MsgBoxStyle.Critical, "Prozess starten")
        End Try
        Return False
    End Function

    '--------------------------------------------------------------------------------------------------
    ' Registry (HKEY_LOCAL_MACHINE) des gewählten Computers über WMI StdRegProv

    ''' <summary>
    ''' WMI-Verbindung zum Computer, als der Benutzer aus "Verbinden als" (user/pwd), wenn einer eingetragen ist.
    ''' </summary>
    Private Function wmi_verbinden(ByVal xpc As String) As Boolean
        Dim wuser As String = ""
        Dim wpwd As String = ""
        If Len(myform.user.Text) > 0 Then
            wuser = myform.user.Text
            wpwd = myform.pwd.Text
        End If
        Return wmi_zugriff(xpc, wuser, wpwd, "root\cimv2", False)
    End Function

    Private Function registry_verbinden(ByVal xpc As String) As Object
        If wmi_verbinden(xpc) = False Then Return Nothing
        Return WMIService.Get("StdRegProv")
    End Function

    ''' <summary>
    ''' Reg_pfad ohne "HKEY_LOCAL_MACHINE\".
    ''' </summary>
    Private Function registry_pfad() As String
        Dim p As String = Trim(myform.Reg_pfad.Text).Trim("\"c)
        If UCase(p).StartsWith("HKEY_LOCAL_MACHINE") Then p = Mid(p, Len("HKEY_LOCAL_MACHINE") + 1).Trim("\"c)
        Return p
    End Function

    ''' <summary>
    ''' Zeigt die Schlüssel (mit "\" davor) und die Werte ("Name = Wert") unter Reg_pfad in reg_Liste.
    ''' </summary>
    Public Sub registry_anzeigen()
        Dim xpc As String = get_computer()
        If xpc = " " Then Exit Sub
        myform.Cursor = Cursors.WaitCursor
        myform.reg_Liste.Items.Clear()
        Try
            Dim reg As Object = registry_verbinden(xpc)
            If reg Is Nothing Then Exit Sub
            Dim vpfad As String = registry_pfad()
            myform.Reg_pfad.Text = "HKEY_LOCAL_MACHINE" & If(vpfad = "", "", "\" & vpfad)
            Dim vkeys As Object = Nothing
            If reg.EnumKey(HKEY_LOCAL_MACHINE, vpfad, vkeys) <> 0 Then
                myform.reg_info.Text = "Der Schlüssel '" & myform.Reg_pfad.Text & "' wurde auf dem Computer '" & xpc & "' nicht gefunden."
                Exit Sub
            End If
            Dim vanz_keys As Integer = 0
            If vkeys IsNot Nothing AndAlso Not IsDBNull(vkeys) Then
                For Each k As Object In vkeys
                    myform.reg_Liste.Items.Add("\" & k)
                    vanz_keys += 1
                Next
            End If
            Dim vnamen As Object = Nothing, vtypen As Object = Nothing
            Dim vanz_werte As Integer = 0
            If reg.EnumValues(HKEY_LOCAL_MACHINE, vpfad, vnamen, vtypen) = 0 AndAlso vnamen IsNot Nothing AndAlso Not IsDBNull(vnamen) Then
                For i As Integer = 0 To UBound(vnamen)
                    myform.reg_Liste.Items.Add(vnamen(i) & " = " & registry_wert(reg, vpfad, vnamen(i), vtypen(i)))
                    vanz_werte += 1
                Next
            End If
            myform.reg_info.Text = myform.Reg_pfad.Text & " (" & vanz_keys & " Schlüssel, " & vanz_werte & " Werte)"
        Catch ex As Exception
            myform.reg_info.Text = "Fehler beim Lesen der Registry (" & ex.Message & ")."
        Finally
            myform.Cursor = Cursors.Default
        End Try
    End Sub

    Private Function registry_wert(ByVal reg As Object, ByVal xpfad As String, ByVal xname As String, ByVal xtyp As Integer) As String
        Dim w As Object = Nothing
        Select Case xtyp
            Case 1 : reg.GetStringValue(HKEY_LOCAL_MACHINE, xpfad, xname, w)
            Case 2 : reg.GetExpandedStringValue(HKEY_LOCAL_MACHINE, xpfad, xname, w)
            Case 4 : reg.GetDWORDValue(HKEY_LOCAL_MACHINE, xpfad, xname, w)
            Case 7 : reg.GetMultiStringValue(HKEY_LOCAL_MACHINE, xpfad, xname, w)
                If w IsNot Nothing AndAlso Not IsDBNull(w) Then w = String.Join("; ", CType(w, Object()).Select(Function(x) CStr(x)))
            Case 11 : reg.GetQWORDValue(HKEY_LOCAL_MACHINE, xpfad, xname, w)
            Case Else : w = "(binär)"
        End Select
        If w Is Nothing OrElse IsDBNull(w) Then Return ""
        Return CStr(w)
    End Function

    ''' <summary>
    ''' Eintrag aus reg_Liste: ein Schlüssel wird geöffnet, ein Wert in Reg_Key, Reg_Wert und reg_typ übernommen.
    ''' </summary>
    Public Sub registry_eintrag(ByVal xeintrag As String)
        If xeintrag = "" Then Exit Sub
        If xeintrag.StartsWith("\") Then
            myform.Reg_pfad.Text = myform.Reg_pfad.Text.TrimEnd("\"c) & xeintrag
            registry_anzeigen()
        Else
            Dim i As Integer = InStr(xeintrag, " = ")
            myform.Reg_Key.Text = Left(xeintrag, i - 1)
            myform.Reg_Wert.Text = Mid(xeintrag, i + 3)
            myform.reg_typ.Text = If(IsNumeric(myform.Reg_Wert.Text), "DWord", "Zeichenfolge")
        End If
    End Sub

    ''' <summary>
    ''' Eine Ebene zurück.
    ''' </summary>
    Public Sub registry_zurück()
        Dim p As String = myform.Reg_pfad.Text.TrimEnd("\"c)
        If InStr(p, "\") = 0 Then Exit Sub
        myform.Reg_pfad.Text = Left(p, InStrRev(p, "\") - 1)
        registry_anzeigen()
    End Sub

    ''' <summary>
    ''' Vorgabe aus ComboBox1 ("Bezeichnung (HKEY_LOCAL_MACHINE\Pfad[\Wert])"): der Pfad wird angezeigt;
    ''' endet er auf einen Wert, steht dessen Name in Reg_Key.
    ''' </summary>
    Public Sub registry_vorgabe(ByVal xvorgabe As String)
        Dim i As Integer = InStr(xvorgabe, "(HKEY_")
        If i = 0 Then Exit Sub
        Dim p As String = Mid(xvorgabe, i + 1).TrimEnd(")"c)
        Dim xpc As String = get_computer()
        If xpc = " " Then Exit Sub
        Dim reg As Object = registry_verbinden(xpc)
        If reg Is Nothing Then Exit Sub
        myform.Reg_pfad.Text = p
        Dim vkeys As Object = Nothing
        If reg.EnumKey(HKEY_LOCAL_MACHINE, registry_pfad(), vkeys) <> 0 Then
            myform.Reg_pfad.Text = Left(p, InStrRev(p, "\") - 1)
            myform.Reg_Key.Text = Mid(p, InStrRev(p, "\") + 1)
        Else
            myform.Reg_Key.Text = ""
        End If
        myform.Reg_Wert.Text = ""
        registry_anzeigen()
        For Each e As Object In myform.reg_Liste.Items
            If myform.Reg_Key.Text <> "" AndAlso CStr(e).StartsWith(myform.Reg_Key.Text & " = ") Then
                myform.reg_Liste.SelectedItem = e
                registry_eintrag(CStr(e))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Ändern / Erstellen: schreibt Reg_Wert in den Wert Reg_Key (Typ Zeichenfolge oder DWord) unter Reg_pfad,
    ''' oder erstellt den Schlüssel Reg_Key (Typ Key).
    ''' </summary>
    Public Sub registry_schreiben()
        Dim xpc As String = get_computer()
        If xpc = " " Then Exit Sub
        Dim vkey As String = Trim(myform.Reg_Key.Text)
        If vkey = "" Then
            MsgBox("Es wurde kein Key eingegeben.", MsgBoxStyle.Critical, "Registry")
            Exit Sub
        End If
        Dim vtyp As String = myform.reg_typ.Text
        If vtyp = "DWord" And Not IsNumeric(myform.Reg_Wert.Text) Then
            MsgBox("Der Wert muss für DWord eine Zahl sein.", MsgBoxStyle.Critical, "Registry")
            Exit Sub
        End If
        If vtyp <> "Zeichenfolge" And vtyp <> "DWord" And vtyp <> "Key" Then
            MsgBox("Es wurde kein Typ gewählt.", MsgBoxStyle.Critical, "Registry")
            Exit Sub
        End If
        If MsgBox("Soll '" & myform.Reg_pfad.Text & "\" & vkey & "' (" & vtyp & ") auf dem Computer '" & xpc & "' geschrieben werden?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Registry") = MsgBoxResult.No Then Exit Sub
        Dim reg As Object = registry_verbinden(xpc)
        If reg Is Nothing Then Exit Sub
        Dim vpfad As String = registry_pfad()
        Dim ergebnis As Integer
        Select Case vtyp
            Case "Zeichenfolge" : ergebnis = reg.SetStringValue(HKEY_LOCAL_MACHINE, vpfad, vkey, myform.Reg_Wert.Text)
            Case "DWord" : ergebnis = reg.SetDWORDValue(HKEY_LOCAL_MACHINE, vpfad, vkey, CInt(myform.Reg_Wert.Text))
            Case Else : ergebnis = reg.CreateKey(HKEY_LOCAL_MACHINE, vpfad & "\" & vkey)
        End Select
        If ergebnis <> 0 Then
            MsgBox("Die Registry konnte nicht geschrieben werden (Result: " & ergebnis & ").", MsgBoxStyle.Critical, "Registry")
        End If
        registry_anzeigen()
    End Sub

End Module
