''' <summary>
''' Reads the domain typed into the Domain box, shows its users, computers, groups and domain admins
''' in four grids, and copies the user or computer grid to the clipboard as text. The read button
''' calls einlesen_domain and then binds each grid to one of the shared dt_domain_* tables. The copy
''' buttons therefore find rows only after a read has filled those tables. Both copy handlers turn
''' their grid's bound DataTable into tab-separated rows.
''' </summary>
Public Class domain_user_einlesen

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        '*******************************************************
        'Button zum Einlesen
        '*******************************************************
        Err.Number = 0
        ' An empty box stops here, so einlesen_domain is never called with an empty name.
        If Len(Domain.Text) = 0 Then
            MsgBox("Es wurde keine Domain eingegeben!", MsgBoxStyle.Critical, "")
            Exit Sub
        End If
        Cursor = Cursors.WaitCursor
        ' DoEvents lets the wait cursor be drawn before einlesen_domain runs on this thread.
        System.Windows.Forms.Application.DoEvents()
        einlesen_domain(Domain.Text, False)
        domain_user.DataSource = dt_domain_user
        domain_computer.DataSource = dt_domain_computer
        domain_groups.DataSource = dt_domain_groups
        domain_domainadmins.DataSource = dt_domain_domainadmins
        Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        '******************************************************************************
        'User in die Zwischenablage kopieren
        '******************************************************************************
        Dim dt As DataTable = CType(domain_user.DataSource, DataTable)
        If dt Is Nothing OrElse dt.Rows.Count = 0 Then
            Exit Sub
        End If
        Dim drRow As DataRow
        Dim intRow As Integer, intColumn As Integer
        Dim zeile As String
        For intRow = 0 To dt.Rows.Count - 1       ' Zeilen ansprechen
            drRow = dt.Rows(intRow)
            For intColumn = 0 To dt.Columns.Count - 1
                ' Every cell, the last one included, gets a trailing tab, so a row a,b becomes
                ' a<Tab>b<Tab> followed by CR. zeile starts as Nothing, which &= treats as an
                ' empty string.
                zeile &= drRow.Item(intColumn).ToString & vbTab
            Next
            zeile &= vbCr
        Next
        Clipboard.SetDataObject(zeile)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        '******************************************************************************
        'Computer in die Zwischenablage kopieren
        '******************************************************************************
        Dim dt As DataTable = CType(domain_computer.DataSource, DataTable)
        If dt Is Nothing OrElse dt.Rows.Count = 0 Then
            Exit Sub
        End If
        Dim drRow As DataRow
        Dim intRow As Integer, intColumn As Integer
        Dim zeile As String
        ' Uses the same row format as the user copy.
        For intRow = 0 To dt.Rows.Count - 1       ' Zeilen ansprechen
            drRow = dt.Rows(intRow)
            For intColumn = 0 To dt.Columns.Count - 1
                zeile &= drRow.Item(intColumn).ToString & vbTab
            Next
            zeile &= vbCr
        Next
        Clipboard.SetDataObject(zeile)
    End Sub
End Class
