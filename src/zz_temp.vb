Partial Module Allgemein
    Public Sub einlesen(ByVal xpc As String, ByVal xsilent As Boolean)
    End Sub
    Public Sub einlesen_alle_start(ByVal xsilent As Boolean, ByVal xdomain As Boolean)
    End Sub
    Public Sub registry_anzeigen()
    End Sub
    Public Sub Programm_starten()
    End Sub
    Public Function prozess_starten(xpc As String, xbefehl As String, xhidden As Boolean) As Boolean
    End Function
End Module
