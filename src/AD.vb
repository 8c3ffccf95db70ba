Imports System.Data.OleDb

Partial Module Allgemein

    ' AD-Attribute (LDAP-Objekt) und die Spalten, in die sie geschrieben werden
    Private ReadOnly AD_user_attribute() As String = {"whenCreated", "whenChanged", "LastLogin", "location", "OU", "PasswordExpirationDate", "PasswordAge", "BadLoginCount", "distinguishedName", "IsAccountLocked", "PasswordLastChanged", "EmailAddress"}
    Private ReadOnly AD_user_spalten() As String = {"created", "changed", "Lastlogon", "Location", "OU", "PasswordExpirationDate", "PasswordAge", "BadPasswordAttempts", "distinguishedname", "IsAccountLocked", "PasswordLastchanged", "EmailAddress"}
    Private ReadOnly AD_computer_attribute() As String = {"Description", "OU", "AccountDisabled", "whenCreated", "whenChanged", "location", "PasswordLastChanged", "ADsPath", "distinguishedName"}
    Private ReadOnly AD_computer_spalten() As String = {"Description", "OU", "Accountdisabled", "created", "changed", "Location", "PasswordLastchanged", "ADsPath", "distinguishedname"}

    ''' <summary>
    ''' LDAP-Pfad ("LDAP://CN=...,DC=...") des Domain-Users xuser (Domain v_domain).
    ''' </summary>
    Public Function AD_User_ldap_string_get(ByVal xuser As String) As String
        Return "LDAP://" & AD_dn_get(xuser, v_domain)
    End Function

    ''' <summary>
    ''' DNS-Name der Domain aus den DC-Teilen eines LDAP-Pfads: "LDAP://CN=x,OU=y,DC=firma,DC=local" gibt "firma.local".
    ''' </summary>
    Public Function AD_domain_from_ldap_string(ByVal xldap As String) As String
        Dim xdomain As String = ""
        For Each xteil As String In Split(Mid(xldap, InStr(xldap, "//") + 2), ",")
            If UCase(Left(Trim(xteil), 3)) = "DC=" Then xdomain = xdomain & "." & Mid(Trim(xteil), 4)
        Next
        Return Mid(xdomain, 2)
    End Function

    ''' <summary>
    ''' Schreibt die AD-Werte des Users in dt_domain_user und die Tabelle domain_user. Fehler werden an den Aufrufer weitergegeben.
    ''' </summary>
    Public Sub AD_user_set(ByVal xuser As String, ByVal xdomain As String)
        Dim xobj As Object = GetObject("LDAP://" & AD_dn_get(xuser, xdomain))
        AD_speichern("domain_user", "username", xuser, dt_domain_user, AD_user_spalten, AD_user_attribute, xobj)
    End Sub

    ''' <summary>
    ''' Schreibt die AD-Werte des Computers in die Tabelle xtabelle ("computer": Spalten AD_...; "domain_computer")
    ''' und deren DataTable. Ein Name, der kein Computer der Domain ist, ändert nichts.
    ''' </summary>
    Public Sub AD_computer_set(ByVal xcomputer As String, ByVal xtabelle As String)
        Dim xdn As String
        Try
            xdn = AD_dn_get(xcomputer & "$", v_domain)
        Catch ex As Exception
            Exit Sub ' kein Computer der Domain
        End Try
        Dim xobj As Object = GetObject("LDAP://" & xdn)
        If LCase(xtabelle) = "computer" Then
            AD_speichern("computer", "computer", xcomputer, dt_computer, AD_computer_spalten.Select(Function(x) "AD_" & x).ToArray, AD_computer_attribute, xobj)
        ElseIf LCase(xtabelle) = "domain_computer" Then
            AD_speichern("domain_computer", "computername", xcomputer, dt_domain_computer, AD_computer_spalten, AD_computer_attribute, xobj)
        End If
    End Sub

    ''' <summary>
    ''' Button "AD Info": zeigt die AD-Werte des gewählten Computers und seines Hauptbenutzers (Spalte username).
    ''' </summary>
    Public Sub ad_info_anzeigen()
        Dim xpc As String = get_computer()
        If xpc = " " Then Exit Sub
        Dim f As New ad_info
        f.Computername.Text = xpc
        Try
            Dim xcomputer As Object = GetObject("LDAP://" & AD_dn_get(xpc & "$", v_domain))
            f.computer_created.Text = AD_text(AD_wert(xcomputer, "whenCreated"))
            f.computer_changed.Text = AD_text(AD_wert(xcomputer, "whenChanged"))
            f.computer_Description.Text = AD_text(AD_wert(xcomputer, "Description"))
            f.computer_Location.Text = AD_text(AD_wert(xcomputer, "location"))
            f.computer_distinguishedname.Text = AD_text(AD_wert(xcomputer, "distinguishedName"))
            f.computer_OU.Text = AD_text(AD_wert(xcomputer, "OU"))
            f.computer_Accountdisabled.Checked = Equals(AD_wert(xcomputer, "AccountDisabled"), True)
        Catch ex As Exception
        End Try
        Dim xuser As String = ""
        For Each xrow As DataRow In dt_computer.Select("computer = '" & Replace(xpc, "'", "''") & "'")
            xuser = Trim(xrow("username") & "")
        Next
        ' "DOMAIN\user" -> "user"
        xuser = Mid(xuser, InStr(xuser, "\") + 1)
        f.Username.Text = xuser
        Try
            Dim xobj As Object = GetObject(AD_User_ldap_string_get(xuser))
            f.user_created.Text = AD_text(AD_wert(xobj, "whenCreated"))
            f.user_changed.Text = AD_text(AD_wert(xobj, "whenChanged"))
            f.user_description.Text = AD_text(AD_wert(xobj, "Description"))
            f.user_location.Text = AD_text(AD_wert(xobj, "location"))
            f.user_distinguishedname.Text = AD_text(AD_wert(xobj, "distinguishedName"))
            f.user_ou.Text = AD_text(AD_wert(xobj, "OU"))
            f.user_Loginscript.Text = AD_text(AD_wert(xobj, "LoginScript"))
            f.user_LastLogon.Text = AD_text(AD_wert(xobj, "LastLogin"))
            f.User_PasswordExpirationDate.Text = AD_text(AD_wert(xobj, "PasswordExpirationDate"))
            f.User_PasswordAge.Text = AD_text(AD_wert(xobj, "PasswordAge"))
            f.user_BadPasswordAttempts.Text = AD_text(AD_wert(xobj, "BadLoginCount"))
            f.user_Accountdisabled.Checked = Equals(AD_wert(xobj, "AccountDisabled"), True)
            f.IsAccountLocked.Checked = Equals(AD_wert(xobj, "IsAccountLocked"), True)
        Catch ex As Exception
        End Try
        f.Show()
    End Sub

    ''' <summary>
    ''' Distinguished Name des Kontos xname (Computer mit "$") über NameTranslate; unbekannter Name wirft einen Fehler.
    ''' </summary>
    Private Function AD_dn_get(ByVal xname As String, ByVal xdomain As String) As String
        Dim xnetbios As String = GetObject("WinNT://" & xdomain).Name
        Dim xtranslate As Object = CreateObject("NameTranslate")
        xtranslate.Init(1, xdomain) ' ADS_NAME_INITTYPE_DOMAIN
        xtranslate.Set(3, xnetbios & "\" & xname) ' ADS_NAME_TYPE_NT4
        Return xtranslate.Get(1) ' ADS_NAME_TYPE_1779
    End Function

    ''' <summary>
    ''' Wert eines AD-Attributs, DBNull wenn nicht gesetzt. "OU" = Container des Objekts, PasswordAge in Tagen.
    ''' </summary>
    Private Function AD_wert(ByVal xobj As Object, ByVal xattribut As String) As Object
        Try
            Select Case xattribut
                Case "OU" : Return Mid(xobj.Parent, Len("LDAP://") + 1)
                Case "PasswordAge" : Return Math.Round(xobj.PasswordAge / 86400, 1)
                Case Else : Return CallByName(xobj, xattribut, CallType.Get)
            End Select
        Catch ex As Exception
            Return DBNull.Value
        End Try
    End Function

    Private Function AD_text(ByVal x As Object) As String
        If IsDBNull(x) Then Return ""
        If TypeOf x Is Date Then Return Format(x, "dd.MM.yyyy HH:mm:ss")
        Return CStr(x)
    End Function

    ''' <summary>
    ''' Schreibt die Attribute von xobj in die Spalten xspalten der Zeile xschlüssel = xname von dt und der Tabelle xtabelle.
    ''' </summary>
    Private Sub AD_speichern(ByVal xtabelle As String, ByVal xschlüssel As String, ByVal xname As String, ByVal dt As DataTable, ByVal xspalten() As String, ByVal xattribute() As String, ByVal xobj As Object)
        Dim xwerte(xspalten.Length - 1) As Object
        For i = 0 To xspalten.Length - 1
            xwerte(i) = AD_wert(xobj, xattribute(i))
        Next
        If dt IsNot Nothing Then
            For Each xrow As DataRow In dt.Select(xschlüssel & " = '" & Replace(xname, "'", "''") & "'")
                For i = 0 To xspalten.Length - 1
                    xrow(xspalten(i)) = xwerte(i)
                Next
                xrow.AcceptChanges()
            Next
        End If
        Try
            h_db_open()
            Dim xcmd As New OleDbCommand("update " & xtabelle & " set " & Join(xspalten, " = ?, ") & " = ? where " & xschlüssel & " = ?", v_db)
            For i = 0 To xspalten.Length - 1
                xcmd.Parameters.AddWithValue("?", xwerte(i))
            Next
            xcmd.Parameters.AddWithValue("?", xname)
            xcmd.ExecuteNonQuery()
        Finally
            h_db_close()
        End Try
    End Sub

End Module
