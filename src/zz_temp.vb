Partial Module Allgemein
    Public Sub AD_computer_set(ByVal xcomputer As String, ByVal xtabelle As String)
    End Sub
    Public Sub AD_user_set(ByVal xuser As String, ByVal xdomain As String)
    End Sub
    Public Function AD_User_ldap_string_get(ByVal xuser As String) As String
    End Function
    Public Function AD_domain_from_ldap_string(ByVal xldap As String) As String
    End Function
    Public Sub registry_anzeigen()
    End Sub
    Public Sub Programm_starten()
    End Sub
    Public Function prozess_starten(xpc As String, xbefehl As String, xhidden As Boolean) As Boolean
    End Function
End Module
