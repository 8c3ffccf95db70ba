''' <summary>
''' Maps a model name to its replacement using the first matching row of dt_Model_replace, and
''' returns the input unchanged when nothing matches or the lookup throws.
''' </summary>
Public Class Class_RemoteInfo
    Public Function model_replace(xmodel As String) As String
        Dim v As New DataView
        Try
            v.Table = dt_Model_replace
            v.RowFilter = "Model='" & xmodel & "'"
            If v.Count > 0 Then
                model_replace = v.Item(0).Item("replace")
            Else
                model_replace = xmodel
            End If
        Catch ex As Exception
            model_replace = xmodel
            Exit Function
        End Try

    End Function
End Class
