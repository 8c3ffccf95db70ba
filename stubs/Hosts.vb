' Stand-in, not part of RemoteInfo: the hosts folder that the WMI, ADSI and Scripting stand-ins serve.
' Each PC of the domain is one XML file <name>.xml in the folder named by REMOTEINFO_HOSTS (default
' stubs/data beside RemoteInfo.exe); "." and this machine's own name are served from local.xml, the
' domain from domain.xml. A PC without a file is unreachable. Changes made through the stand-ins stay
' in memory for the rest of the run; every change is written as one line to standard output.
Imports System.IO
Imports System.Xml.Linq

Friend Module Hosts

    Private ReadOnly geladen As New Dictionary(Of String, XElement)(StringComparer.OrdinalIgnoreCase)

    ''' <summary>
    ''' The hosts folder.
    ''' </summary>
    Function Ordner() As String
        Dim x As String = Environment.GetEnvironmentVariable("REMOTEINFO_HOSTS")
        If String.IsNullOrEmpty(x) Then x = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "stubs", "data")
        Return x
    End Function

    ''' <summary>
    ''' True for ".", "localhost" and this machine's name.
    ''' </summary>
    Function IstLokal(xname As String) As Boolean
        Dim n As String = Trim(xname).TrimStart("\"c, "/"c)
        Return n = "." OrElse n = "" OrElse String.Equals(n, "localhost", StringComparison.OrdinalIgnoreCase) OrElse
               String.Equals(n, Environment.MachineName, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' The root element of the PC's file, or Nothing when the PC has none (unreachable).
    ''' </summary>
    Function Host(xname As String) As XElement
        Dim n As String = Trim(xname).TrimStart("\"c, "/"c)
        If IstLokal(n) Then n = "local"
        Return Datei(n)
    End Function

    ''' <summary>
    ''' The root element of domain.xml, or Nothing.
    ''' </summary>
    Function Domain() As XElement
        Return Datei("domain")
    End Function

    Private Function Datei(xname As String) As XElement
        SyncLock geladen
            If geladen.ContainsKey(xname) Then Return geladen(xname)
            Dim gefunden As XElement = Nothing
            If Directory.Exists(Ordner()) And xname.IndexOfAny(Path.GetInvalidFileNameChars()) < 0 Then
                For Each f As String In Directory.GetFiles(Ordner(), "*.xml")
                    If String.Equals(Path.GetFileNameWithoutExtension(f), xname, StringComparison.OrdinalIgnoreCase) Then
                        gefunden = XDocument.Load(f).Root
                        Exit For
                    End If
                Next
            End If
            If gefunden IsNot Nothing Then geladen(xname) = gefunden
            Return gefunden
        End SyncLock
    End Function

    ''' <summary>
    ''' Writes what a stand-in did to standard output.
    ''' </summary>
    Sub Protokoll(xtext As String)
        Console.WriteLine(xtext)
        Console.Out.Flush()
    End Sub

End Module
