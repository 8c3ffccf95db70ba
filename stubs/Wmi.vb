' Stand-in, not part of RemoteInfo: WMI on the PCs of the domain (a server that commands other machines, so
' only a plain stand-in). It serves the winmgmts: monikers and WbemScripting.SWbemLocator.ConnectServer from
' the PC's host file (Hosts.vb): each element is an instance of the WMI class it is named after, its
' attributes are the properties (a missing one reads as Null), child elements of the same name the values of
' an array property; <registry> is served through StdRegProv. Only the WQL forms the program issues are
' answered: SELECT * FROM class [WHERE prop = value / LIKE ... AND ...] and ASSOCIATORS OF {Class.Key=value}.
' Win32_PingStatus and Win32_LocalTime are computed. Methods with effects change the PC's data for the rest
' of the run, return WMI's return codes and write one line to standard output.
Imports System.Dynamic
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports System.Xml.Linq

Friend Module Wmi

    ''' <summary>
    ''' winmgmts:[{...}!][\\host or //host][\namespace][:Class]; no host = this machine; after the security
    ''' settings "!" separates the path.
    ''' </summary>
    Function Moniker(ByVal xpfad As String) As Object
        ' The security part in braces and the namespace part are matched but never used, so every
        ' moniker reaches the same data; real WMI applies the impersonation settings and connects
        ' to the named namespace, root\cimv2 when none is given.
        Dim m As Match = Regex.Match(xpfad, "^winmgmts:(?:(\{[^}]*\})(?:!|$))?(?:[\\/]{2}([^\\/:]+))?([\\/][^:]*)?(?::(\w+))?$", RegexOptions.IgnoreCase)
        If Not m.Success Then Throw New COMException("Ungültige Syntax", &H800401E4)
        Dim dienst As WmiDienst = Verbinden(If(m.Groups(2).Success, m.Groups(2).Value, "."), "", "")
        If m.Groups(4).Success Then Return dienst.Get(m.Groups(4).Value)
        Return dienst
    End Function

    ''' <summary>
    ''' A PC without host file is unreachable; credentials named in the file must be given and match.
    ''' </summary>
    Function Verbinden(ByVal xhost As String, ByVal xuser As String, ByVal xpwd As String) As WmiDienst
        Dim h As XElement = Hosts.Host(xhost)
        If h Is Nothing Then Throw New COMException("Der RPC-Server ist nicht verfügbar.", &H800A01AD)
        ' A connection to this machine skips the check and accepts any user and password, whereas
        ' real WMI refuses user credentials on a local connection with WBEM_E_LOCAL_CREDENTIALS.
        If Not Hosts.IstLokal(xhost) AndAlso h.Attribute("user") IsNot Nothing Then
            Dim ohne_domain As Func(Of String, String) = Function(x) LCase(Mid(x & "", InStr(x & "", "\") + 1))
            If ohne_domain(xuser) <> ohne_domain(h.@user) OrElse xpwd <> h.@password Then
                Throw New UnauthorizedAccessException("Zugriff verweigert")
            End If
        End If
        Return New WmiDienst(xhost, h, xuser)
    End Function

    Function Zeit_wmi(ByVal x As Date) As String
        Dim versatz As Integer = CInt(TimeZoneInfo.Local.GetUtcOffset(x).TotalMinutes)
        Return Format(x, "yyyyMMddHHmmss") & ".000000" & If(versatz < 0, "-", "+") & Format(Math.Abs(versatz), "000")
    End Function

End Module

<ProgId("WbemScripting.SWbemLocator")>
Public Class SWbemLocator
    Public Function ConnectServer(Optional ByVal strServer As String = ".", Optional ByVal strNamespace As String = "", Optional ByVal strUser As String = "", Optional ByVal strPassword As String = "") As Object
        ' strNamespace is ignored here, while the real ConnectServer opens the namespace it is
        ' given.
        Return Wmi.Verbinden(strServer, strUser, strPassword)
    End Function
End Class

''' <summary>
''' The connection to one PC (SWbemServices).
''' </summary>
Public Class WmiDienst

    Friend ReadOnly Name As String
    Friend ReadOnly Daten As XElement
    Friend ReadOnly Benutzer As String

    Friend Sub New(ByVal xname As String, ByVal xdaten As XElement, ByVal xbenutzer As String)
        Name = xname
        Daten = xdaten
        Benutzer = xbenutzer
    End Sub

    Public Function [Get](ByVal strObjectPath As String) As Object
        Return New WmiObjekt(Me, strObjectPath, Nothing)
    End Function

    Public Function InstancesOf(ByVal strClass As String) As WmiMenge
        Return ExecQuery("select * from " & strClass)
    End Function

    Public Function ExecQuery(ByVal strQuery As String) As WmiMenge
        ' ASSOCIATORS OF is recognized only with a WHERE AssocClass clause, and it returns the
        ' association's own elements as Win32_Account objects instead of the instances on the far
        ' side; other forms fall through to the SELECT pattern and are rejected, though real WQL
        ' accepts them.
        Dim a As Match = Regex.Match(strQuery, "^\s*associators\s+of\s+\{\w+\.\w+\s*=\s*""?([^}""]*)""?\}\s+where\s+assocclass\s*=\s*(\w+)", RegexOptions.IgnoreCase)
        If a.Success Then
            ' The association's instances name the key of the object they belong to (LogonId) and the other side.
            Return New WmiMenge(Elemente(a.Groups(2).Value).Where(Function(e) e.@LogonId = a.Groups(1).Value).Select(Function(e) New WmiObjekt(Me, "Win32_Account", e)))
        End If
        ' Only SELECT * is accepted; a property list such as SELECT Name FROM Win32_Process, valid
        ' in real WQL, throws 0x80041017 here.
        Dim m As Match = Regex.Match(strQuery, "^\s*select\s+\*\s+from\s+(\w+)\s*(?:where\s+(.*?))?\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        If Not m.Success Then Throw New COMException("Ungültige Abfrage", &H80041017)
        Dim klasse As String = m.Groups(1).Value
        Dim bedingungen As New List(Of Match)
        If m.Groups(2).Success Then
            For Each teil As String In Regex.Split(m.Groups(2).Value, "\s+and\s+", RegexOptions.IgnoreCase)
                Dim b As Match = Regex.Match(teil, "^\s*(\w+)\s*(=|<>|like)\s*(.*?)\s*$", RegexOptions.IgnoreCase)
                If Not b.Success Then Throw New COMException("Ungültige Abfrage", &H80041017)
                bedingungen.Add(b)
            Next
        End If
        Dim instanzen As IEnumerable(Of XElement)
        Select Case LCase(klasse)
            Case "win32_pingstatus"
                ' One answer per asked address: 0 = reply, 11010 = request timed out.
                instanzen = bedingungen.Where(Function(b) LCase(b.Groups(1).Value) = "address").Select(Function(b) New XElement("Win32_PingStatus",
                    New XAttribute("Address", Literal(b.Groups(3).Value)), New XAttribute("StatusCode", If(Hosts.Host(Literal(b.Groups(3).Value)) Is Nothing, 11010, 0)))).ToList
            Case "win32_localtime"
                Dim t As Date = Now.AddSeconds(Val(Daten.@uhrversatz))
                ' Only these properties are filled; the real Win32_LocalTime also has
                ' Milliseconds, Quarter and WeekInMonth, which read as DBNull from this stub.
                instanzen = {New XElement("Win32_LocalTime", New XAttribute("Year", t.Year), New XAttribute("Month", t.Month), New XAttribute("Day", t.Day),
                    New XAttribute("Hour", t.Hour), New XAttribute("Minute", t.Minute), New XAttribute("Second", t.Second), New XAttribute("DayOfWeek", CInt(t.DayOfWeek)))}
            Case Else
                instanzen = Elemente(klasse)
        End Select
        Return New WmiMenge(instanzen.Where(Function(e) bedingungen.All(Function(b) Erfüllt(e, b))).Select(Function(e) New WmiObjekt(Me, klasse, e)))
    End Function

    Friend Function Elemente(ByVal xklasse As String) As IEnumerable(Of XElement)
        Return Daten.Elements().Where(Function(e) String.Equals(e.Name.LocalName, xklasse, StringComparison.OrdinalIgnoreCase)).ToList
    End Function

    ''' <summary>
    ''' A WQL literal: 'text' or "text" with \\ and \' escapes, a number, true or false.
    ''' </summary>
    Private Shared Function Literal(ByVal x As String) As String
        If x.Length >= 2 AndAlso (x.StartsWith("'") Or x.StartsWith("""")) Then
            Return Regex.Replace(x.Substring(1, x.Length - 2), "\\(.)", "$1")
        End If
        Return x
    End Function

    Private Shared Function Erfüllt(ByVal e As XElement, ByVal b As Match) As Boolean
        Dim a As XAttribute = e.Attributes().FirstOrDefault(Function(x) String.Equals(x.Name.LocalName, b.Groups(1).Value, StringComparison.OrdinalIgnoreCase))
        Dim soll As String = Literal(b.Groups(3).Value)
        Dim ist As String = If(a Is Nothing, Nothing, a.Value)
        Dim gleich As Boolean
        Select Case LCase(b.Groups(2).Value)
            Case "like"
                ' Regex.Escape turns [ into a literal, so the [range] and [^range] patterns that
                ' real WQL LIKE supports only match literal brackets here.
                Dim muster As String = "^" & Regex.Escape(soll).Replace("%", ".*").Replace("_", ".") & "$"
                Return ist IsNot Nothing AndAlso Regex.IsMatch(ist, muster, RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            Case Else
                If ist Is Nothing Then
                    gleich = False
                ElseIf IsNumeric(soll) And IsNumeric(ist) And Not b.Groups(3).Value.StartsWith("'") Then
                    gleich = Val(ist) = Val(soll)
                Else
                    gleich = String.Equals(ist, soll, StringComparison.OrdinalIgnoreCase)
                End If
                Return gleich = (b.Groups(2).Value = "=")
        End Select
    End Function

End Class

''' <summary>
''' A query result (SWbemObjectSet): Count and For Each, as often as wanted.
''' </summary>
Public Class WmiMenge
    Implements IEnumerable

    Private ReadOnly liste As List(Of WmiObjekt)

    Friend Sub New(ByVal x As IEnumerable(Of WmiObjekt))
        liste = x.ToList
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return liste.Count
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return liste.GetEnumerator()
    End Function

End Class

''' <summary>
''' An instance (Element set) or a class object (Element Nothing) of a WMI class, late bound.
''' </summary>
Public Class WmiObjekt
    Inherits DynamicObject

    Private ReadOnly dienst As WmiDienst
    Private ReadOnly klasse As String
    Private ReadOnly element As XElement

    Friend Sub New(ByVal xdienst As WmiDienst, ByVal xklasse As String, ByVal xelement As XElement)
        dienst = xdienst
        klasse = xklasse
        element = xelement
    End Sub

    Private Sub Protokoll(ByVal xtext As String)
        Hosts.Protokoll("WMI " & dienst.Name & ": " & klasse & "." & xtext)
    End Sub

    ''' <summary>
    ''' Property value: the attribute, the child elements' texts as an array, or DBNull.
    ''' </summary>
    Friend Function Wert(ByVal xname As String) As Object
        If element Is Nothing Then Return DBNull.Value
        Dim a As XAttribute = element.Attributes().FirstOrDefault(Function(x) String.Equals(x.Name.LocalName, xname, StringComparison.OrdinalIgnoreCase))
        If a IsNot Nothing Then Return a.Value
        Dim k As String() = element.Elements().Where(Function(x) String.Equals(x.Name.LocalName, xname, StringComparison.OrdinalIgnoreCase)).Select(Function(x) x.Value).ToArray
        If k.Length > 0 Then Return k
        Return DBNull.Value
    End Function

    Public Overrides Function TryGetMember(ByVal binder As GetMemberBinder, ByRef result As Object) As Boolean
        result = Wert(binder.Name)
        Return True
    End Function

    Public Overrides Function TrySetMember(ByVal binder As SetMemberBinder, ByVal value As Object) As Boolean
        If element Is Nothing Then Return False
        Dim a As XAttribute = element.Attributes().FirstOrDefault(Function(x) String.Equals(x.Name.LocalName, binder.Name, StringComparison.OrdinalIgnoreCase))
        element.SetAttributeValue(If(a Is Nothing, binder.Name, a.Name.LocalName), value)
        Return True
    End Function

    Public Overrides Function TryInvokeMember(ByVal binder As InvokeMemberBinder, ByVal args() As Object, ByRef result As Object) As Boolean
        result = 0
        Select Case LCase(klasse) & "." & LCase(binder.Name)
            Case "win32_process.terminate"
                Protokoll("Terminate ProcessId=" & Wert("ProcessId"))
                element.Remove()
            Case "win32_process.getowner"
                Dim owner As Object = Wert("Owner")
                If IsDBNull(owner) Then
                    result = 2
                Else
                    args(0) = Mid(owner, InStr(owner, "\") + 1)
                    If args.Length > 1 Then args(1) = Left(owner, Math.Max(InStr(owner, "\") - 1, 0))
                End If
            Case "win32_process.create"
                result = Prozess_erstellen(args)
            Case "win32_processstartup.spawninstance_"
                result = New WmiObjekt(dienst, klasse, New XElement(klasse))
            Case "win32_service.startservice"
                If Wert("State") = "Running" Then
                    result = 10
                Else
                    element.SetAttributeValue("State", "Running")
                    Protokoll("StartService " & Wert("Name"))
                End If
            Case "win32_service.stopservice"
                If Wert("State") = "Stopped" Then
                    result = 5
                Else
                    element.SetAttributeValue("State", "Stopped")
                    Protokoll("StopService " & Wert("Name"))
                End If
            Case "win32_operatingsystem.reboot"
                element.SetAttributeValue("LastBootUpTime", Zeit_wmi(Now))
                Protokoll("Reboot")
            Case "win32_operatingsystem.win32shutdown"
                ' Win32Shutdown only logs and changes no data, so the PC stays up and
                ' LastBootUpTime is untouched, unlike the real method.
                Protokoll("Win32Shutdown " & args(0))
            Case "win32_operatingsystem.setdatetime"
                Dim s As String = CStr(args(0))
                Dim t As New Date(CInt(Mid(s, 1, 4)), CInt(Mid(s, 5, 2)), CInt(Mid(s, 7, 2)), CInt(Mid(s, 9, 2)), CInt(Mid(s, 11, 2)), CInt(Mid(s, 13, 2)))
                dienst.Daten.SetAttributeValue("uhrversatz", CLng((t - Now).TotalSeconds))
                Protokoll("SetDateTime " & s)
            Case "win32_userprofile.delete", "win32_userprofile.delete_"
                Protokoll("Delete SID=" & Wert("SID"))
                element.Remove()
                result = Nothing
            Case Else
                If LCase(klasse) = "stdregprov" Then Return Registry(binder.Name, args, result)
                If args.Length > 0 Then Return False
                result = Wert(binder.Name)
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Win32_Process.Create(CommandLine, CurrentDirectory, ProcessStartupInformation, ByRef ProcessId).
    ''' </summary>
    Private Function Prozess_erstellen(ByVal args() As Object) As Integer
        Dim befehl As String = Trim(args(0) & "")
        If befehl = "" Then Return 21
        Dim programm As String = If(befehl.StartsWith(""""), befehl.Split(""""c)(1), befehl.Split(" "c)(0))
        Dim pid As Integer = dienst.Elemente("Win32_Process").Select(Function(e) CInt(Val(e.@ProcessId))).DefaultIfEmpty(0).Max + 4
        Dim p As New XElement("Win32_Process", New XAttribute("ProcessId", pid), New XAttribute("ParentProcessId", 4),
                              New XAttribute("Name", Mid(programm, InStrRev(programm, "\") + 1)), New XAttribute("CommandLine", befehl),
                              New XAttribute("CreationDate", Zeit_wmi(Now)))
        If InStr(programm, "\") > 0 Then p.SetAttributeValue("ExecutablePath", programm)
        If dienst.Benutzer <> "" Then p.SetAttributeValue("Owner", dienst.Benutzer)
        dienst.Daten.Add(p)
        Dim startup As WmiObjekt = TryCast(If(args.Length > 2, args(2), Nothing), WmiObjekt)
        Dim versteckt As Boolean = startup IsNot Nothing AndAlso startup.Wert("ShowWindow").ToString = "0"
        If args.Length > 3 Then args(3) = pid
        Protokoll("Create """ & befehl & """" & If(versteckt, " (hidden)", "") & " ProcessId=" & pid)
        Return 0
    End Function

    '------------------------------------------------------------------------------------------------
    ' StdRegProv over <registry><key path="HIVE\path"><value name=".." type="REG_..">data</value></key></registry>

    Private Shared ReadOnly typen As String() = {"", "REG_SZ", "REG_EXPAND_SZ", "REG_BINARY", "REG_DWORD", "", "", "REG_MULTI_SZ", "", "", "", "REG_QWORD"}

    Private Function Schlüsselpfad(ByVal hive As Object, ByVal pfad As Object) As String
        Dim name As String = {"HKEY_CLASSES_ROOT", "HKEY_CURRENT_USER", "HKEY_LOCAL_MACHINE", "HKEY_USERS", "", "HKEY_CURRENT_CONFIG"}(CInt(CLng(hive) And &HF))
        Dim p As String = Trim(pfad & "").Trim("\"c)
        Return If(p = "", name, name & "\" & p)
    End Function

    Private Function Schlüssel(ByVal voll As String, Optional ByVal anlegen As Boolean = False) As XElement
        Dim reg As XElement = dienst.Daten.Element("registry")
        If reg Is Nothing Then
            If Not anlegen Then Return Nothing
            reg = New XElement("registry")
            dienst.Daten.Add(reg)
        End If
        Dim k As XElement = reg.Elements("key").FirstOrDefault(Function(x) String.Equals(x.@path, voll, StringComparison.OrdinalIgnoreCase))
        If k Is Nothing And (anlegen Or Unterschlüssel(voll).Any Or InStr(voll, "\") = 0) Then
            k = New XElement("key", New XAttribute("path", voll))
            reg.Add(k)
        End If
        Return k
    End Function

    Private Function Unterschlüssel(ByVal voll As String) As IEnumerable(Of String)
        Dim reg As XElement = dienst.Daten.Element("registry")
        If reg Is Nothing Then Return New String() {}
        Return reg.Elements("key").Select(Function(x) x.@path).Where(Function(x) x.StartsWith(voll & "\", StringComparison.OrdinalIgnoreCase)).
            Select(Function(x) x.Substring(voll.Length + 1).Split("\"c)(0)).Distinct(StringComparer.OrdinalIgnoreCase).ToList
    End Function

    Private Function Registry(ByVal xmethode As String, ByVal args() As Object, ByRef result As Object) As Boolean
        Dim methode As String = LCase(xmethode)
        Dim voll As String = Schlüsselpfad(args(0), args(1))
        Dim k As XElement = Schlüssel(voll, methode = "createkey")
        result = 0
        If k Is Nothing Then
            result = 2
            Return True
        End If
        Select Case methode
            Case "enumkey"
                args(2) = Unterschlüssel(voll).ToArray
            Case "enumvalues"
                args(2) = k.Elements("value").Select(Function(v) v.@name).ToArray
                args(3) = k.Elements("value").Select(Function(v) Array.IndexOf(typen, v.@type)).ToArray
            Case "createkey"
                Hosts.Protokoll("WMI " & dienst.Name & ": StdRegProv.CreateKey " & voll)
            Case "setstringvalue", "setexpandedstringvalue", "setdwordvalue"
                Dim v As XElement = k.Elements("value").FirstOrDefault(Function(x) String.Equals(x.@name, CStr(args(2)), StringComparison.OrdinalIgnoreCase))
                If v Is Nothing Then
                    v = New XElement("value", New XAttribute("name", args(2)))
                    k.Add(v)
                End If
                v.SetAttributeValue("type", If(methode = "setdwordvalue", "REG_DWORD", If(methode = "setstringvalue", "REG_SZ", "REG_EXPAND_SZ")))
                v.Value = CStr(args(3))
                Hosts.Protokoll("WMI " & dienst.Name & ": StdRegProv." & xmethode & " " & voll & "\" & args(2) & " = " & args(3))
            Case Else
                ' Get...Value(hive, path, name, ByRef value): 1 = no such value
                Dim v As XElement = k.Elements("value").FirstOrDefault(Function(x) String.Equals(x.@name, CStr(args(2)), StringComparison.OrdinalIgnoreCase))
                If v Is Nothing Then
                    result = 1
                    Return True
                End If
                Select Case methode
                    Case "getdwordvalue", "getqwordvalue" : args(3) = CLng(v.Value)
                    Case "getmultistringvalue" : args(3) = v.Elements().Select(Function(x) x.Value).ToArray
                    Case "getbinaryvalue" : args(3) = Enumerable.Range(0, v.Value.Length \ 2).Select(Function(i) Convert.ToByte(v.Value.Substring(i * 2, 2), 16)).ToArray
                    Case "getstringvalue", "getexpandedstringvalue" : args(3) = v.Value
                    Case Else : Return False
                End Select
        End Select
        Return True
    End Function

End Class
