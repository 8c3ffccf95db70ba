''' <summary>
''' Checks a typed password against the directory and unlocks an account, both for the name in
''' Username; the LDAP path from AD_User_ldap_string_get is used directly for the password bind, and
''' for the unlock only to supply the domain for a WinNT binding.
''' </summary>
Public Class ad_info
    Private Sub user_pwd_verify_Click(sender As Object, e As EventArgs) Handles user_pwd_verify.Click
        Dim ADUser_ldapstring As String = AD_User_ldap_string_get(Username.Text)
        Try
            Dim objLDAP = GetObject("LDAP:")
            Try
                ' Flag 1 requests ADSI secure authentication; a rejected bind throws, so reaching
                ' the next line means the credentials were accepted.
                Dim objConnection = objLDAP.OpenDSObject(ADUser_ldapstring, Username.Text, User_pwd.Text, 1)
                MsgBox("Password ist richtig.")
            Catch ex As Exception
                MsgBox("Password ist falsch (" & Err.Description & ").")
            End Try
        Catch ex As Exception
            MsgBox("Auf LDAP kann nicht zugegriffen werden (" & Err.Description & ").")
        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim objUser
        Dim domain As String = AD_domain_from_ldap_string(AD_User_ldap_string_get(Username.Text))
        Try
            objUser = GetObject("WinNT://" & domain & "/" & Username.Text & ",user")
            Try
                objUser.IsAccountLocked = 0
                ' The unlock stays local until SetInfo writes it back, so the checkbox is cleared
                ' only after that write succeeds.
                objUser.SetInfo()
                IsAccountLocked.Checked = False
                MsgBox("Unlock wurde durchgeführt.")
            Catch ex As Exception
                MsgBox("Fehler bei Unlock (" & Err.Description & ").")
            End Try
        Catch ex As Exception
            MsgBox("Auf LDAP kann nicht zugegriffen werden (" & Err.Description & ").")
        End Try
    End Sub
End Class
