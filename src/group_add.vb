''' <summary>
''' Dialog that adds one account to the Administrators or Remote Desktop Users group of the current
''' computer. On OK it reads the group from Tag, which class_Group.group_add sets, and takes the
''' user from the combo or the text box. It binds the group through WinNT, trying the German name
''' first and then the English one, rejects accounts that are already members, and adds the account
''' with an optional domain prefix. After a successful add it appends a row to the cached member
''' table, reapplies the shared view, refreshes the main form's grid, and then inserts the same row
''' into the database through h_db_execute_sql.
''' </summary>
Public Class group_add

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' An empty Tag means the form wasn't opened through class_Group.group_add, so the target
        ' group is unknown.
        If Len(Me.Tag) = 0 Then
            MsgBox("Die Gruppe konnte nicht ermitellt werden (interner Fehler)", MsgBoxStyle.Critical, "User entfernen")
            Exit Sub
        End If
        Dim TR_Caption As String
        Dim lGroup As String = Me.Tag
        Select Case LCase(lGroup)
            Case "administratoren"
                TR_Caption = "Administrator hinzufügen"


            Case "remotedesktopbenutzer"
                TR_Caption = "Remotedesktopbenutzer hinzufügen"

            Case Else
                MsgBox("Die Gruppe konnte nicht ermitellt werden (interner Fehler)", MsgBoxStyle.Critical, "User entfernen")
                Try
                    f_group_add.Close()
                Catch ex As Exception
                End Try
                Exit Sub
        End Select
        Dim lDomain As String
        lDomain = ""
        If Len(Me.Domain.Text) <> 0 Then lDomain = Me.Domain.Text & "/"

        Dim lUser As String
        ' A selected combo entry takes priority; the typed name in User is read only when nothing
        ' is selected.
        If Me.user_cbo.SelectedIndex = -1 Then
            If Len(Me.User.Text) = 0 Then
                MsgBox("Es wurde kein Benutzername eingegeben.", MsgBoxStyle.Critical, TR_Caption)
                Exit Sub
            End If
            lUser = Me.User.Text
        Else
            lUser = Me.user_cbo.SelectedValue
        End If
        Dim lComputer As String
        ' The computer is read again at click time, not taken from when the form was opened.
        lComputer = get_computer()
        If lComputer <> " " Then
            Me.Cursor = Cursors.WaitCursor
            ' DoEvents lets the wait cursor appear before the blocking directory calls.
            Application.DoEvents()
            Dim obj_Group As Object
            Select Case LCase(lGroup)
                Case "administratoren"
                    Try
                        ' The German group name is tried first, and the English one only if that
                        ' bind throws; the handler stops only when both fail.
                        obj_Group = GetObject("WinNT://" & lComputer & "/Administratoren,group")
                    Catch ex As Exception
                        Try
                            obj_Group = GetObject("WinNT://" & lComputer & "/Administrators,group")
                        Catch ex1 As Exception
                            Me.Cursor = Cursors.Default
                            MsgBox("Auf die Gruppe '" & lGroup & "' des PCs '" & lComputer & "' kann nicht zugegriffen werden.", MsgBoxStyle.Critical, TR_Caption)
                            Exit Sub
                        End Try
                    End Try


                Case "remotedesktopbenutzer"
                    Try
                        obj_Group = GetObject("WinNT://" & lComputer & "/RemoteDesktopbenutzer,group")
                    Catch ex As Exception
                        Try
                            obj_Group = GetObject("WinNT://" & lComputer & "/Remote Desktop Users,group")
                        Catch ex1 As Exception
                            Me.Cursor = Cursors.Default
                            MsgBox("Auf die Gruppe '" & lGroup & "' des PCs '" & lComputer & "' kann nicht zugegriffen werden.", MsgBoxStyle.Critical, TR_Caption)
                            Exit Sub
                        End Try
                    End Try
            End Select
            Dim fFound As Boolean
            fFound = False
            ' Only the short Name is compared, without case, so an account of the same name from
            ' another domain also counts as already present.
            For Each obj_member In obj_Group.Members
                If LCase(lUser) = LCase(obj_member.Name) Then
                    fFound = True
                End If
            Next
            If fFound = True Then
                Me.Cursor = Cursors.Default
                MsgBox("'" & lUser & "' ist bereits in der Gruppe '" & lGroup & "'.", MsgBoxStyle.Critical, TR_Caption)
                Exit Sub
            End If
            Try
                ' If Add throws, the cached tables and the database stay unchanged.
                obj_Group.Add("WinNT://" & lDomain & lUser)
            Catch ex As Exception
                Me.Cursor = Cursors.Default
                MsgBox("Beim Hinzufügen des Benutzers '" & lUser & "' zur Gruppe '" & lGroup & "' ist ein Fehler aufgetreten (" & Err.Description & ").", MsgBoxStyle.Critical, TR_Caption)
                Exit Sub
            End Try
            Me.Cursor = Cursors.Default

            Dim sInsert_SQL As String
            Select Case LCase(lGroup)
                Case "administratoren"
                    MsgBox("Der Benutzer '" & lUser & "' wurde beim Computer '" & lComputer & "' zu der Gruppe '" & lGroup & "' hinzugefügt.", MsgBoxStyle.Information, TR_Caption)
                    Dim dRow As DataRow
                    ' The cached table is updated locally rather than reloaded from the computer,
                    ' with today's date as Detection.
                    dRow = dt_computer_admins.NewRow
                    dRow.Item("computer") = lComputer
                    dRow.Item("name") = lUser
                    dRow.Item("class") = "User"
                    dRow.Item("Detection") = Date.Today
                    dt_computer_admins.Rows.Add(dRow)
                    With dv_computer_admins
                        .Table = dt_computer_admins
                        ' Reapplying the filter and sort keeps only this computer's rows, ordered
                        ' by name, and includes the new row. group_delete's combo uses the same
                        ' view object.
                        .RowFilter = "Computer = '" & lComputer & "'"
                        .Sort = "name"
                    End With
                    myform.Admins.DataSource = dv_computer_admins
                    ' The table style is applied again after the grid is rebound.
                    frm_start_admins_tablestyle()

                    ' Single quotes are doubled for the SQL literal, so a name like ab'c becomes
                    ' ab''c. Detection isn't written to the database.
                    sInsert_SQL = "Insert INTO computer_admins (computer,name, class) values ('" & Replace(lComputer, "'", "''") & "','" & Replace(lUser, "'", "''") & "','User')"


                Case "remotedesktopbenutzer"
                    MsgBox("Der Benutzer '" & lUser & "' wurde beim Computer '" & lComputer & "' zu der Gruppe '" & lGroup & "' hinzugefügt.", MsgBoxStyle.Information, TR_Caption)
                    Dim dRow As DataRow
                    dRow = dt_computer_RD_Users.NewRow
                    dRow.Item("computer") = lComputer
                    dRow.Item("name") = lUser
                    dRow.Item("class") = "User"
                    dRow.Item("Detection") = Date.Today
                    dt_computer_RD_Users.Rows.Add(dRow)
                    With dv_computer_RD_Users
                        .Table = dt_computer_RD_Users
                        .RowFilter = "Computer = '" & lComputer & "'"
                        .Sort = "name"
                    End With
                    myform.RD_Users.DataSource = dv_computer_RD_Users
                    frm_start_RD_Users_tablestyle()

                    sInsert_SQL = "Insert INTO computer_RD_Users (computer,name, class) values ('" & Replace(lComputer, "'", "''") & "','" & Replace(lUser, "'", "''") & "','User')"

            End Select


            Dim lErrMsg As String
            lErrMsg = ""
            ' The database write happens only after the group change succeeded; if it fails, the
            ' error is shown but the membership and the cached row are kept.
            h_db_execute_sql(lErrMsg, sInsert_SQL, False)
            If lErrMsg <> "" Then
                MsgBox("Beim Aktualisieren der Datenbank ist ein Fehler aufgetreten (" & lErrMsg & ").", MsgBoxStyle.Critical, TR_Caption)

            End If
            ' The dialog closes after a successful add whether or not the database update worked.
            Me.Close()
        End If

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Closing here changes neither the group nor the cache.
        Me.Close()
    End Sub

End Class
