' Stand-in, not part of RemoteInfo: the Windows Script Host objects the program creates with CreateObject.
' WScript.Network gives this machine's name; WScript.Shell.Run starts Windows programs (eventvwr, explorer on an
' admin share, mstsc, psexec), which do not exist here, so it writes the command line to standard output and
' the log and returns 0; Scripting.FileSystemObject does real file work, an admin share \\PC\C$\path being the
' folder PC/C/path in the hosts folder (a PC without a host file is unreachable).
Imports System.IO
Imports System.Runtime.InteropServices

<ProgId("WScript.Network")>
Public Class WshNetwork
    Public ReadOnly Property ComputerName As String
        Get
            Return Environment.MachineName
        End Get
    End Property
End Class

<ProgId("WScript.Shell")>
Public Class WshShell
    Public Function Run(ByVal Command As String, Optional ByVal WindowStyle As Integer = 1, Optional ByVal WaitOnReturn As Boolean = False) As Integer
        Hosts.Protokoll("WScript.Shell.Run " & Command)
        write_log(vlog_eventlog, vlog_file, vlog_table, False, "WScript.Shell.Run", Command, "")
        Return 0
    End Function
End Class

<ProgId("Scripting.FileSystemObject")>
Public Class FileSystemObject

    ''' <summary>
    ''' A local path as it is; \\PC\X$\rest as the folder PC/X/rest of the hosts folder.
    ''' </summary>
    Private Function Pfad(ByVal x As String) As String
        Dim p As String = x.Replace("/", "\")
        If Not p.StartsWith("\\") Then Return x
        Dim teile() As String = p.Substring(2).Split("\"c)
        If Hosts.Host(teile(0)) Is Nothing Then Throw New IOException("Der Netzwerkpfad " & x & " wurde nicht gefunden.")
        teile(1) = teile(1).TrimEnd("$"c)
        Return Path.Combine(Hosts.Ordner(), Path.Combine(teile))
    End Function

    Public Function FileExists(ByVal FileSpec As String) As Boolean
        Return File.Exists(Pfad(FileSpec))
    End Function

    Public Function OpenTextFile(ByVal FileName As String, Optional ByVal IOMode As Integer = 1, Optional ByVal Create As Boolean = False, Optional ByVal Format As Integer = 0) As TextStream
        Return New TextStream(New StreamReader(Pfad(FileName)))
    End Function

    Public Sub CopyFile(ByVal Source As String, ByVal Destination As String, Optional ByVal OverWriteFiles As Boolean = True)
        Dim ziel As String = Pfad(Destination)
        Directory.CreateDirectory(Path.GetDirectoryName(ziel))
        File.Copy(Pfad(Source), ziel, OverWriteFiles)
        Hosts.Protokoll("Scripting.FileSystemObject.CopyFile " & Source & " -> " & Destination)
    End Sub

End Class

Public Class TextStream
    Private ReadOnly leser As StreamReader

    Friend Sub New(ByVal r As StreamReader)
        leser = r
    End Sub

    Public ReadOnly Property AtEndOfStream As Boolean
        Get
            Return leser.Peek() < 0
        End Get
    End Property

    Public Function ReadLine() As String
        Return leser.ReadLine()
    End Function

    Public Sub Close()
        leser.Close()
    End Sub
End Class
