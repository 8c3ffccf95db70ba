''' <summary>
''' Info-Fenster (? > Info); den Titel mit der Version setzt hilfe_öffnen.
''' </summary>
Public Class hilfe

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

End Class
