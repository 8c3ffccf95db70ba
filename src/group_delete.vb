''' <summary>
''' Removes a chosen user from a local Windows group on another computer, then mirrors that removal
''' in the cached tables, the start form's grid and the database. The caller picks the group by
''' setting the form's Tag to "administratoren" or "remotedesktopbenutzer", in any case. Button1
''' checks the group and the user, binds the group through the WinNT ADSI provider and finds the
''' member by account name. It then removes the member, deletes the matching cached row, rebinds the
''' grid and runs a SQL delete. Button2 only closes the form.
''' </summary>
Public Class group_delete
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim wsh_group As Object
        Dim sql As String
        Dim strCaption As String = ""
        ' Tag has to be set before the form is shown, because an empty Tag stops here before
        ' anything is touched.
        If Len(Me.Tag) = 0 Then
            MsgBox("Die Gruppe konnte nicht ermitellt werden (interner Fehler)", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "User entfernen")
            Exit Sub
        End If
        Dim strGroup As String = Me.Tag
        ' The match ignores case, and it also chooses the caption that every later message box
        ' uses.
        Select Case LCase(strGroup)
            Case "administratoren"
                strCaption = "Administrator hinzufügen"
            Case "remotedesktopbenutzer"
                strCaption = "Remotedesktopbenutzer hinzufügen"
            Case Else
                MsgBox("Die Gruppe konnte nicht ermitellt werden (interner Fehler)", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "User entfernen")
                ' For an unknown group the handler closes f_group_delete and ignores any error
                ' from that call.
                Try
                    f_group_delete.Close()
                Catch ex As Exception

                End Try
                Exit Sub
        End Select
        If Me.User_cbo.SelectedIndex = -1 Then
            MsgBox("Es wurde kein Benutzername gewählt.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, strCaption)
            Exit Sub
        End If
        Dim strUsername As String = Me.User_cbo.SelectedValue
        If LCase(strGroup) = "administratoren" Then
            ' The check compares the full selected value exactly and with case, so it only blocks
            ' the plain value "Administrator".
            If strUsername = "Administrator" Then
                MsgBox("Der Benutzer 'Administrator' kann nicht entfernt werden.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, strCaption)
                Exit Sub
            End If
        End If

        Dim strComputer As String
        strComputer = Allgemein.get_computer()
        ' get_computer returns a single space when no computer is available, so the handler
        ' returns quietly before the cursor changes.
        If strComputer = " " Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        ' DoEvents lets the wait cursor appear before the ADSI call blocks.
        System.Windows.Forms.Application.DoEvents()
        Select Case LCase(strGroup)
            Case "administratoren"
                Try
                    ' The German group name is tried first and then the English one. Only if both
                    ' binds fail does the handler reset the cursor and stop.
                    wsh_group = GetObject("WinNT://" & strComputer & "/Administratoren,group")
                Catch ex As Exception
                    Try
                        wsh_group = GetObject("WinNT://" & strComputer & "/Administrators,group")
                    Catch ex2 As Exception
                        Me.Cursor = Cursors.Default
                        MsgBox("Auf die Gruppe '" & strGroup & "' des PCs '" & strComputer & "' kann nicht zugegriffen werden.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, strCaption)
                        Exit Sub
                    End Try
                End Try
            Case "remotedesktopbenutzer"
                Try
                    ' The same two-step lookup applies here, first "RemoteDesktopbenutzer" and
                    ' then "Remote Desktop Users".
                    wsh_group = GetObject("WinNT://" & strComputer & "/RemoteDesktopbenutzer,group")
                Catch ex As Exception
                    Try
                        wsh_group = GetObject("WinNT://" & strComputer & "/Remote Desktop Users,group")
                    Catch ex2 As Exception
                        Me.Cursor = Cursors.Default
                        MsgBox("Auf die Gruppe '" & strGroup & "' des PCs '" & strComputer & "' kann nicht zugegriffen werden.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, strCaption)
                        Exit Sub
                    End Try
                End Try
        End Select
        Dim strUser_ex As Boolean = False
        Dim server As String = class_h_db.nz(Allgemein.dt_einstellungen, 0, "WindowsDomain", "")
        Dim netbios As String = class_h_db.nz(Allgemein.dt_einstellungen, 0, "WindowsDomain_Netbios", "")
        If InStr(server, ".") > 0 Then server = Strings.Left(server, InStr(server, "."))
        Dim strUsername_pure = strUsername
        ' Only the account name is matched against members, case-insensitively. For example,
        ' "DOM\jdoe" becomes "jdoe", so a member "jdoe" from any domain counts. The member's
        ' ADsPath (WinNT://domain or computer/name) names it for the removal.
        Dim strUser_pfad As String = ""
        If InStr(strUsername, "\") > 0 Then strUsername_pure = Mid(strUsername, InStr(strUsername, "\") + 1)
        ' The loop never breaks early, so if several members share the account name, the ADsPath
        ' of the last one found is the one removed.
        For Each wsh_member In wsh_group.Members()
            If LCase(strUsername_pure) = LCase(wsh_member.Name) Then
                strUser_ex = True
                strUser_pfad = wsh_member.ADsPath
            End If
        Next
        If strUser_ex = False Then
            Me.Cursor = Cursors.Default
            MsgBox("'" & strUsername_pure & "' ist kein Mitglied der Gruppe '" & strGroup & "'.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, strCaption)
            Exit Sub
        Else
            Try
                ' Remove takes the member's ADsPath. The error text shown below comes from the VB
                ' Err object.
                wsh_group.Remove(strUser_pfad)
            Catch ex As Exception
                Me.Cursor = Cursors.Default
                MsgBox("Beim Entfernen des Benutzers '" & strUsername & "' ist ein Fehler aufgetreten (" & Err.Description & ").", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, strCaption)
                Exit Sub
            End Try
        End If
        Me.Cursor = Cursors.Default
        MsgBox("Der Benutzer '" & strUsername & "' wurde beim Computer '" & strComputer & "' aus der Gruppe '" & strGroup & "' entfernt.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, strCaption)
        ' Single quotes are doubled so the name is safe in both the RowFilter and the SQL literal.
        ' For example, O'Neil becomes O''Neil.
        Dim sqlUser As String = Replace(strUsername, "'", "''")
        Dim sqlComputer As String = Replace(strComputer, "'", "''")
        Dim dv_DelGrp As New DataView
        Select Case LCase(strGroup)
            Case "administratoren"
                dv_DelGrp.Table = dt_computer_admins
                dv_DelGrp.RowFilter = "name='" & sqlUser & "' AND computer = '" & sqlComputer & "'"
                ' A cached row is deleted only when exactly one row matches. With zero or
                ' duplicate matches the table is left as it is.
                If dv_DelGrp.Count = 1 Then
                    dv_DelGrp.Item(0).Delete()
                End If

                ' AcceptChanges commits the delete, so the row leaves the table instead of staying
                ' behind in the Deleted state.
                dt_computer_admins.AcceptChanges()

                ' The shared view is filtered again to this computer and sorted by name before it
                ' is bound to the start form's grid.
                With dv_computer_admins
                    .Table = dt_computer_admins
                    .RowFilter = "Computer = '" & sqlComputer & "'"
                    .Sort = "name"
                End With

                myform.Admins.DataSource = dv_computer_admins
                frm_start_admins_tablestyle()
                ' The statement is only built here and runs after the Select, once for whichever
                ' group applied.
                sql = "Delete * from computer_admins where computer='" & sqlComputer & "' AND name = '" & sqlUser & "'"
            Case "remotedesktopbenutzer"
                dv_DelGrp.Table = dt_computer_RD_Users
                dv_DelGrp.RowFilter = "name='" & sqlUser & "' AND computer = '" & sqlComputer & "'"
                If dv_DelGrp.Count = 1 Then
                    dv_DelGrp.Item(0).Delete()
                End If

                dt_computer_RD_Users.AcceptChanges()

                With dv_computer_RD_Users
                    .Table = dt_computer_RD_Users
                    .RowFilter = "Computer = '" & sqlComputer & "'"
                    .Sort = "name"
                End With

                myform.RD_Users.DataSource = dv_computer_RD_Users
                frm_start_RD_Users_tablestyle()
                sql = "Delete * from computer_RD_Users where computer='" & sqlComputer & "' AND name = '" & sqlUser & "'"
        End Select
        Dim errS As String = ""
        ' errS is filled in when the database call fails. The message is shown, but the group
        ' removal and the cache update stay in place and the form still closes.
        h_db.h_db_execute_sql(errS, sql, False)
        If errS <> "" Then MsgBox("Beim Aktualisieren der Datenbank ist ein Fehler aufgetreten (" & errS & ").", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, strCaption)
        Me.Close()

    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Button2 cancels the dialog without changing anything.
        Me.Close()
    End Sub
End Class
