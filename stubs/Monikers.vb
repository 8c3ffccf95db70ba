' Stand-in, not part of RemoteInfo: binds the COM monikers the program passes to GetObject. Mono cannot
' bind monikers, and this module-level GetObject in the program's namespace is found before
' Microsoft.VisualBasic's, so the calls stay as they are: winmgmts: goes to the WMI stand-in (Wmi.vb),
' WinNT: and LDAP: go to the directory stand-in (Adsi.vb); anything else to Visual Basic's own GetObject.
Friend Module Monikers

    Public Function GetObject(Optional PathName As String = Nothing, Optional [Class] As String = Nothing) As Object
        Dim p As String = If(PathName, "")
        If p.StartsWith("winmgmts:", StringComparison.OrdinalIgnoreCase) Then Return Wmi.Moniker(p)
        If p.StartsWith("WinNT:", StringComparison.OrdinalIgnoreCase) OrElse p.StartsWith("LDAP:", StringComparison.OrdinalIgnoreCase) Then Return Adsi.Moniker(p)
        Return Interaction.GetObject(PathName, [Class])
    End Function

End Module
