Module Adsi
    Function Moniker(p As String) As Object
        Throw New NotImplementedException
    End Function
End Module
