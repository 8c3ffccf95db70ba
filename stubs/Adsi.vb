' Stand-in, not part of RemoteInfo: the Active Directory of the sample domain (domain.xml in the hosts folder)
' and the PCs' local groups (the <group> elements of their host files), reached as through ADSI: WinNT://
' monikers (the domain, its users, computers and groups, a PC's local group), the LDAP: namespace
' (OpenDSObject as a password check), LDAP://<distinguished name> and the NameTranslate object.
' Changes (group members, unlock, bad password count) stay in the cached XElements for the run and are
' written to standard output.
Imports System.Dynamic
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports System.Xml.Linq

Friend Module Adsi

    ''' <summary>
    ''' The object behind a WinNT: or LDAP: moniker; throws like ADSI when there is none.
    ''' </summary>
    Function Moniker(ByVal xpfad As String) As Object
        If xpfad.StartsWith("LDAP:", StringComparison.OrdinalIgnoreCase) Then
            If xpfad.Length <= 7 Then Return New AdsiObjekt(Nothing, True, "")
            Dim xdn As String = Mid(xpfad, 8)
            For Each e As XElement In Objekte()
                If String.Equals(DN(e), xdn, StringComparison.OrdinalIgnoreCase) Then Return New AdsiObjekt(e, True, "")
            Next
            Throw Fehler("Es ist kein solches Objekt auf dem Server vorhanden (" & xdn & ").", &H80072030)
        End If
        ' WinNT://ort[/name][,klasse]
        Dim xrest As String = Mid(xpfad, 9)
        Dim xklasse As String = ""
        If InStr(xrest, ",") > 0 Then
            xklasse = Trim(Mid(xrest, InStr(xrest, ",") + 1))
            xrest = Left(xrest, InStr(xrest, ",") - 1)
        End If
        Dim xteile() As String = xrest.Split("/"c)
        If IstDomain(xteile(0)) Then
            If xteile.Length = 1 Then Return New AdsiObjekt(Hosts.Domain(), False, "")
            Dim e As XElement = Suchen(xteile(1), xklasse)
            If e IsNot Nothing Then Return New AdsiObjekt(e, False, "")
            Throw Fehler("Das Objekt '" & xteile(1) & "' wurde nicht gefunden.", &H800708AC)
        End If
        If xteile.Length = 1 Then Throw Fehler("Die angegebene Domäne ist nicht vorhanden (" & xteile(0) & ").", &H8007054B)
        Dim xhost As XElement = Hosts.Host(xteile(0))
        If xhost Is Nothing Then Throw Fehler("Der Netzwerkpfad wurde nicht gefunden (" & xteile(0) & ").", &H80070035)
        If xklasse = "" Or LCase(xklasse) = "group" Then
            For Each g As XElement In xhost.Elements("group")
                If String.Equals(g.@name, xteile(1), StringComparison.OrdinalIgnoreCase) Then Return New AdsiObjekt(g, False, xteile(0))
            Next
        End If
        Throw Fehler("Der Gruppenname wurde nicht gefunden (" & xteile(1) & ").", &H800708AC)
    End Function

    Function Fehler(ByVal xtext As String, ByVal xhresult As Integer) As Exception
        Return New COMException(xtext, xhresult)
    End Function

    Function IstDomain(ByVal xname As String) As Boolean
        Dim d As XElement = Hosts.Domain()
        Return d IsNot Nothing AndAlso (String.Equals(xname, d.@name, StringComparison.OrdinalIgnoreCase) OrElse
                                        String.Equals(xname, d.@netbios, StringComparison.OrdinalIgnoreCase))
    End Function

    ''' <summary>
    ''' Users, computers and groups of the domain.
    ''' </summary>
    Function Objekte() As List(Of XElement)
        Dim d As XElement = Hosts.Domain()
        If d Is Nothing Then Return New List(Of XElement)
        Return d.Elements().Where(Function(e) e.Name = "user" Or e.Name = "computer" Or e.Name = "group").ToList()
    End Function

    ''' <summary>
    ''' The domain object of that account name and (if given) class, or Nothing.
    ''' </summary>
    Function Suchen(ByVal xname As String, ByVal xklasse As String) As XElement
        Return Objekte().FirstOrDefault(Function(e) String.Equals(e.@name, xname, StringComparison.OrdinalIgnoreCase) AndAlso
                                            (xklasse = "" OrElse String.Equals(e.Name.LocalName, xklasse, StringComparison.OrdinalIgnoreCase)))
    End Function

    Function DN(ByVal e As XElement) As String
        Return "CN=" & If(e.@FullName <> "", e.@FullName, e.@name) & "," & e.@ou & ",DC=" & Replace(Hosts.Domain().@name, ".", ",DC=")
    End Function

    ''' <summary>
    ''' sAMAccountName: computers end in "$".
    ''' </summary>
    Function Konto(ByVal e As XElement) As String
        Return e.@name & If(e.Name = "computer", "$", "")
    End Function

End Module

''' <summary>
''' A directory object, late-bound like its ADSI counterpart (member names case-insensitive): the domain
''' container, a user, computer or group of the domain (WinNT or LDAP view), a PC's local group, one of its
''' members, or the LDAP: namespace (E = Nothing).
''' </summary>
Public Class AdsiObjekt
    Inherits DynamicObject
    Implements IEnumerable

    Private ReadOnly E As XElement
    Private ReadOnly Ldap As Boolean
    Private ReadOnly PC As String
    Private ReadOnly geaendert As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

    Sub New(ByVal xelement As XElement, ByVal xldap As Boolean, ByVal xpc As String)
        E = xelement : Ldap = xldap : PC = xpc
    End Sub

    Private ReadOnly Property Art As String
        Get
            Return If(E Is Nothing, "", E.Name.LocalName)
        End Get
    End Property

    Private ReadOnly Property Netbios As String
        Get
            Return Hosts.Domain().@netbios
        End Get
    End Property

    ' For Each over the domain container: its users, computers and groups, anew each time.
    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        If Art <> "domain" Then Throw Adsi.Fehler("Das Objekt ist kein Container.", &H80004002)
        Return Adsi.Objekte().Select(Function(x) New AdsiObjekt(x, False, "")).GetEnumerator()
    End Function

    Public Overrides Function TryGetMember(binder As GetMemberBinder, ByRef result As Object) As Boolean
        result = Aufruf(binder.Name, New Object() {})
        Return True
    End Function

    Public Overrides Function TryInvokeMember(binder As InvokeMemberBinder, args() As Object, ByRef result As Object) As Boolean
        result = Aufruf(binder.Name, args)
        Return True
    End Function

    ' Only IsAccountLocked can be set; SetInfo writes it.
    Public Overrides Function TrySetMember(binder As SetMemberBinder, value As Object) As Boolean
        If Art <> "user" Or LCase(binder.Name) <> "isaccountlocked" Then Return False
        geaendert(binder.Name) = value
        Return True
    End Function

    Private Function Aufruf(ByVal xname As String, ByVal args() As Object) As Object
        Select Case LCase(xname)
            Case "members"
                If Art <> "group" Then Exit Select
                Dim xliste As New List(Of Object)
                For Each m As XElement In E.Elements("member")
                    ' a local group's member as it stands, a domain group's member as the domain object
                    Dim x As XElement = If(PC <> "", m, Adsi.Suchen(m.@name, ""))
                    If x IsNot Nothing Then xliste.Add(New AdsiObjekt(x, False, PC))
                Next
                Return xliste
            Case "add"
                If PC = "" Or Art <> "group" Then Exit Select
                Hinzufuegen(CStr(args(0)))
                Return Nothing
            Case "remove"
                If PC = "" Or Art <> "group" Then Exit Select
                Entfernen(CStr(args(0)))
                Return Nothing
            Case "setinfo"
                If geaendert.Count > 0 AndAlso Not CBool(geaendert.Values.First()) Then
                    E.SetAttributeValue("IsAccountLocked", "False")
                    E.SetAttributeValue("BadPasswordAttempts", "0")
                    Hosts.Protokoll("ADSI " & Netbios & ": " & E.@name & ".SetInfo IsAccountLocked=False")
                End If
                geaendert.Clear()
                Return Nothing
            Case "opendsobject"
                If E IsNot Nothing Then Exit Select
                ' OpenDSObject's fourth argument, ADSI's authentication flags, is ignored in this
                ' stub.
                Return Anmelden(CStr(args(0)), CStr(args(1)), CStr(args(2)))
        End Select
        If args.Length = 0 Then Return Lesen(xname)
        Throw New MissingMemberException("AdsiObjekt", xname)
    End Function

    Private Function Lesen(ByVal xname As String) As Object
        Dim xn As String = LCase(xname)
        Dim xteil As String = If(E IsNot Nothing AndAlso Art = "member", Mid(E.@name, InStr(E.@name, "\") + 1), "")
        Select Case xn
            Case "class"
                If Art = "domain" Then Return "Domain"
                If Art = "member" Then Return E.@class
                If E IsNot Nothing Then Return If(Ldap, Art, StrConv(Art, VbStrConv.ProperCase))
            Case "name"
                If Art = "domain" Then Return Netbios
                If Art = "member" Then Return xteil
                If E IsNot Nothing Then Return If(Ldap, Split(Adsi.DN(E), ",")(0), E.@name)
            Case "adspath"
                If Art = "domain" Then Return "WinNT://" & Netbios
                If Art = "member" Then Return "WinNT://" & If(InStr(E.@name, "\") > 0, Left(E.@name, InStr(E.@name, "\") - 1), PC) & "/" & xteil
                If PC <> "" Then Return "WinNT://" & PC & "/" & E.@name
                If E IsNot Nothing Then Return If(Ldap, "LDAP://" & Adsi.DN(E), "WinNT://" & Netbios & "/" & E.@name)
            Case "parent"
                If Ldap And E IsNot Nothing Then Return "LDAP://" & Mid(Adsi.DN(E), InStr(Adsi.DN(E), ",") + 1)
                If Art <> "domain" And E IsNot Nothing Then Return "WinNT://" & If(PC <> "", PC, Netbios)
            Case "distinguishedname"
                If Ldap And E IsNot Nothing Then Return Adsi.DN(E)
            Case "samaccountname"
                If Ldap And E IsNot Nothing Then Return Adsi.Konto(E)
            Case "passwordage", "passwordexpirationdate", "passwordexpired"
                If Art = "user" Then
                    Dim xgeaendert As Date = CDate(Lesen("PasswordLastChanged"))
                    Dim xablauf As Date = xgeaendert.AddDays(CInt(Hosts.Domain().@maxPwdAge))
                    If xn = "passwordage" Then Return CLng((Now - xgeaendert).TotalSeconds)
                    If xn = "passwordexpirationdate" Then Return xablauf
                    Return If(Now > xablauf, 1, 0)
                End If
            Case "badlogincount"
                Return Lesen("BadPasswordAttempts")
        End Select
        If E IsNot Nothing AndAlso Art <> "domain" AndAlso Art <> "member" AndAlso xn <> "password" Then
            For Each a As XAttribute In E.Attributes()
                If String.Equals(a.Name.LocalName, xname, StringComparison.OrdinalIgnoreCase) Then Return Typisiert(a.Value)
            Next
            Select Case xn
                Case "fullname", "description", "loginscript" : Return ""
                Case "accountdisabled", "isaccountlocked" : Return False
                Case "badpasswordattempts" : Return 0
            End Select
        End If
        Throw Adsi.Fehler("Die Eigenschaft '" & xname & "' wurde im Cache nicht gefunden.", &H8000500D)
    End Function

    Private Shared Function Typisiert(ByVal x As String) As Object
        Dim b As Boolean, i As Integer
        If Boolean.TryParse(x, b) Then Return b
        If Integer.TryParse(x, i) Then Return i
        If x Like "####-##-##T##:##:##" Then Return Date.ParseExact(x, "s", CultureInfo.InvariantCulture)
        Return x
    End Function

    ' Add("WinNT://domain/name") adds the domain account as DOMAIN\name, Add("WinNT://name") a local account.
    Private Sub Hinzufuegen(ByVal xpfad As String)
        Dim xteile() As String = Mid(xpfad, 9).Split("/"c)
        Dim xname As String = xteile(xteile.Length - 1)
        Dim xklasse As String = "User"
        If xteile.Length > 1 Then
            ' A path of a PC and its local account throws in this stub, where ADSI adds that local
            ' account.
            Dim d As XElement = If(Adsi.IstDomain(xteile(0)), Adsi.Suchen(xname, ""), Nothing)
            If d Is Nothing Then Throw Adsi.Fehler("Es besteht keine Zuordnung zwischen Kontennamen und Sicherheitskennungen (" & xpfad & ").", &H80070534)
            xname = Netbios & "\" & d.@name
            xklasse = StrConv(d.Name.LocalName, VbStrConv.ProperCase)
        End If
        For Each m As XElement In E.Elements("member")
            If String.Equals(m.@name, xname, StringComparison.OrdinalIgnoreCase) Then Throw Adsi.Fehler("Das angegebene Konto ist bereits ein Mitglied der Gruppe.", &H80070562)
        Next
        E.Add(New XElement("member", New XAttribute("name", xname), New XAttribute("class", xklasse)))
        Hosts.Protokoll("ADSI " & PC & ": " & E.@name & ".Add " & xname)
    End Sub

    ' Remove("WinNT://domain/name" or "WinNT://PC/name") removes the member of that ADsPath, DOMAIN\name or a local account.
    Private Sub Entfernen(ByVal xpfad As String)
        Dim xteile() As String = Mid(xpfad, 9).Split("/"c)
        If xteile.Length <> 2 Then Throw Adsi.Fehler("Der Netzwerkpfad wurde nicht gefunden (" & xpfad & ").", &H80070035)
        Dim xname As String = If(Adsi.IstDomain(xteile(0)), Netbios & "\" & xteile(1), If(String.Equals(xteile(0), PC, StringComparison.OrdinalIgnoreCase), xteile(1), ""))
        For Each m As XElement In E.Elements("member")
            If String.Equals(m.@name, xname, StringComparison.OrdinalIgnoreCase) Then
                m.Remove()
                Hosts.Protokoll("ADSI " & PC & ": " & E.@name & ".Remove " & m.@name)
                Return
            End If
        Next
        Throw Adsi.Fehler("Das angegebene Konto ist kein Mitglied der Gruppe.", &H80070561)
    End Sub

    ' OpenDSObject: binds as the user (name, DOMAIN\name or name@domain) only with the right password.
    Private Function Anmelden(ByVal xpfad As String, ByVal xuser As String, ByVal xpwd As String) As Object
        ' The domain part of DOMAIN\name or name@domain is dropped unchecked, so a wrong domain
        ' still binds if name and password match, where ADSI fails.
        Dim xname As String = Mid(xuser, InStr(xuser, "\") + 1)
        If InStr(xname, "@") > 0 Then xname = Left(xname, InStr(xname, "@") - 1)
        Dim u As XElement = Adsi.Suchen(xname, "user")
        If u Is Nothing Then Throw Adsi.Fehler("Der Benutzername oder das Kennwort ist falsch.", &H8007052E)
        If u.@password <> xpwd Then
            u.SetAttributeValue("BadPasswordAttempts", CInt(Val(u.@BadPasswordAttempts)) + 1)
            Hosts.Protokoll("ADSI " & Netbios & ": " & u.@name & " falsches Kennwort, BadPasswordAttempts=" & u.@BadPasswordAttempts)
            Throw Adsi.Fehler("Der Benutzername oder das Kennwort ist falsch.", &H8007052E)
        End If
        If u.@AccountDisabled = "True" Or u.@IsAccountLocked = "True" Then Throw Adsi.Fehler("Das Konto ist deaktiviert oder gesperrt.", &H80070775)
        Return Adsi.Moniker(xpfad)
    End Function

End Class

''' <summary>
''' NameTranslate: Init(1 = domain, name), Set(3 = "DOMAIN\account"), Get(1) = distinguished name.
''' </summary>
<ProgId("NameTranslate")>
Public Class NameTranslate

    Private gefunden As XElement

    Public Sub Init(ByVal lnSetType As Integer, ByVal bstrADsPath As String)
        ' This stub takes only init type 1 (ADS_NAME_INITTYPE_DOMAIN). ADSI also accepts 2 (a
        ' server) and 3 (the global catalog).
        If lnSetType <> 1 Or Not Adsi.IstDomain(bstrADsPath) Then Throw Adsi.Fehler("Die angegebene Domäne ist nicht vorhanden (" & bstrADsPath & ").", &H8007054B)
    End Sub

    Public Sub [Set](ByVal lnSetType As Integer, ByVal bstrADsPath As String)
        gefunden = Nothing
        Dim i As Integer = InStr(bstrADsPath, "\")
        ' This stub reads only input format 3 (ADS_NAME_TYPE_NT4, DOMAIN\account). ADSI's Set also
        ' takes other ADS_NAME_TYPE formats, such as 1 (a distinguished name).
        If lnSetType = 3 And i > 0 AndAlso Adsi.IstDomain(Left(bstrADsPath, i - 1)) Then
            gefunden = Adsi.Objekte().FirstOrDefault(Function(e) String.Equals(Adsi.Konto(e), Mid(bstrADsPath, i + 1), StringComparison.OrdinalIgnoreCase))
        End If
        If gefunden Is Nothing Then Throw Adsi.Fehler("Der Name wurde nicht gefunden (" & bstrADsPath & ").", &H80072116)
    End Sub

    Public Function [Get](ByVal lnFormatType As Integer) As String
        ' This stub gives only output format 1 (ADS_NAME_TYPE_1779, the distinguished name). The
        ' other formats that ADSI's Get supports throw here.
        If lnFormatType <> 1 Or gefunden Is Nothing Then Throw Adsi.Fehler("Der Name kann nicht übersetzt werden.", &H80072116)
        Return Adsi.DN(gefunden)
    End Function

End Class
