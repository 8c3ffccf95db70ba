''' <summary>
''' Angaben zum Rechner, auf dem RemoteInfo läuft.
''' </summary>
Public Class Class_h_environment

    ''' <summary>
    ''' True, wenn das Betriebssystem dieses Rechners 64-bit ist.
    ''' </summary>
    Public Shared Function OSVersion_64bit() As Boolean
        Return Environment.Is64BitOperatingSystem
    End Function

End Class
