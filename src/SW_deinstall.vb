''' <summary>
''' Zeigt den Befehl zum Deinstallieren (software_deinstallieren) und führt ihn auf dem Computer aus.
''' </summary>
Public Class SW_deinstall

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim xpc As String = get_computer()
        If xpc = " " Then Exit Sub
        If MsgBox("Soll '" & Label2.Text & "' auf dem Computer '" & xpc & "' deinstalliert werden?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, Me.Text) = MsgBoxResult.No Then Exit Sub
        If prozess_starten(xpc, TextBox1.Text, True) Then Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

End Class
