''' <summary>
''' Computer hinzufügen: schreibt den Namen in die Tabelle computer und wählt ihn in der Liste.
''' </summary>
Public Class computer1_neu

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim xpc As String = Trim(computer1.Text)
        If xpc = "" Then
            MsgBox("Es wurde kein Computername eingegeben.", MsgBoxStyle.Critical, Me.Text)
            Exit Sub
        End If
        If db_computer_hinzufügen(False, xpc) = False Then
            MsgBox("Der Computer '" & xpc & "' ist bereits vorhanden.", MsgBoxStyle.Information, Me.Text)
        End If
        db_sql_computer_recordsource(True, True)
        myform.computer_select(xpc)
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

End Class
