Public Class einlesen_alle
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
        Application.DoEvents()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Visible = False
        ' Lets the hidden dialog vanish from the screen before the reread call blocks the UI
        ' thread.
        Application.DoEvents()
        Dim domain As Boolean = False
        If domain_einlesen.Checked Then domain = True
        ' Under Mono this modal dialog keeps the other windows disabled, so the status window's Abbrechen would not react.
        f_status.Enabled = True
        Allgemein.einlesen_alle_start(False, domain)
        ' Runs only after the reread call has returned.
        If Mail_chb.Checked Then statusmail.create_mail()
        Try
            If exit_chb.Checked Then
                Application.Exit()
            End If
        Catch ex As Exception
        End Try
        ' Hiding the modal dialog does not end ShowDialog under Mono.
        Me.Close()
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub
End Class
