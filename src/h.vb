Imports System.IO

''' <summary>
''' Allgemeine Hilfsfunktionen: Programmordner und remoteinfo.ini.
''' </summary>
Public Module h

    ''' <summary>
    ''' Ordner des Programms, mit abschliessendem Trennzeichen.
    ''' </summary>
    Public Function h_current_dir() As String
        Dim xdir As String = AppDomain.CurrentDomain.BaseDirectory
        If Not xdir.EndsWith(Path.DirectorySeparatorChar) Then xdir &= Path.DirectorySeparatorChar
        Return xdir
    End Function

    ''' <summary>
    ''' Liest den Wert des Schlüssels xkey (Zeile "xkey=wert") aus der ini-Datei; "" wenn er fehlt.
    ''' </summary>
    Public Function h_ini_einlesen(ByVal xfile As String, ByVal xkey As String) As String
        Try
            For Each zeile As String In File.ReadAllLines(xfile)
                Dim i As Integer = InStr(zeile, "=")
                If i > 0 AndAlso LCase(Trim(Left(zeile, i - 1))) = LCase(xkey) Then
                    Return Trim(Mid(zeile, i + 1))
                End If
            Next
        Catch ex As Exception
        End Try
        Return ""
    End Function

End Module
