''' <summary>
''' Opens the dialogs for adding users to, or removing them from, a local group on the computer
''' returned by get_computer. Both methods close any earlier instance held in a shared form variable
''' and create a new one. They store the group name in the form's Tag for its own handlers and pick
''' the title from that name. group_add fills the user list with the domain's accounts, read through
''' the WinNT provider. group_delete binds to the shared member views dv_computer_admins or
''' dv_computer_RD_Users. When get_computer returns a single space, neither method does anything.
''' </summary>
Public Class class_Group
    Function group_add(xgroup As String, xcaption As String)
        If get_computer() <> " " Then

            Try
                ' Closing the old dialog keeps only one add window open; any exception, such as
                ' when f_group_add is still Nothing, is ignored.
                f_group_add.Close()
            Catch ex As Exception

            End Try

            f_group_add = New group_add
            With f_group_add
                ' group_add's Button1_Click reads the group from Tag to rebuild its caption and to
                ' choose the target group.
                .Tag = xgroup

                ' LCase makes the match case-insensitive, so "Administratoren" and
                ' "ADMINISTRATOREN" both hit the first case.
                Select Case LCase(xgroup)
                    Case "administratoren"
                        .Text = "Administrator hinzufügen"


                    Case "remotedesktopbenutzer"
                        .Text = "RemotedesktopBenutzer hinzufügen"

                    Case Else
                        ' For an unknown group the new form is closed before it is ever shown, so
                        ' no dialog appears.
                        MsgBox("Die Gruppe konnte nicht ermittelt werden (" & xgroup & ").", MsgBoxStyle.Critical, "User hinzufügen")
                        Try
                            f_group_add.Close()
                        Catch ex As Exception
                        End Try
                        Exit Function
                End Select
            End With
            With f_group_add
                ' With no domain the combo stays empty and disabled, so SelectedIndex is -1 and
                ' the click handler takes the name typed into the User text box.
                If v_domain = "" Then
                    .user_cbo.Enabled = False
                Else
                    f_group_add.Domain.Text = v_domain

                    Try
                        Dim obj_User As Object
                        Dim dsDomain As Object

                        ' This one-column table serves as both ValueMember and DisplayMember, so
                        ' the combo's selected value is the plain account name.
                        Dim dtEntry As DataTable = New DataTable("User")
                        Dim dccName As DataColumn = New DataColumn("name")
                        dccName.DataType = System.Type.GetType("System.String")
                        dtEntry.Columns.Add(dccName)

                        Try
                            ' If the domain container can't be bound, the method reports it and
                            ' closes the form without showing it.
                            dsDomain = GetObject("WinNT://" & v_domain)
                        Catch ex As Exception
                            MsgBox("Auf die Domain '" & v_domain & "# kann nicht zugegriffen werden.", MsgBoxStyle.Critical, xcaption)
                            f_group_add.Close()
                            Exit Function
                        End Try

                        ' Enumerating the domain returns objects of several classes; only those
                        ' whose class is "User" become rows, so groups and computers are skipped.
                        For Each obj_User In dsDomain
                            If obj_User.class = "User" Then

                                Dim dr As DataRow
                                dr = dtEntry.NewRow
                                dr("name") = obj_User.name
                                dtEntry.Rows.Add(dr)

                            End If
                        Next

                        With .user_cbo
                            .DataSource = dtEntry
                            .ValueMember = "name"
                            .DisplayMember = "name"
                            Try
                                .Focus()
                            Catch ex As Exception
                            End Try
                        End With
                    Catch ex As Exception
                        MsgBox("Auf die Domain '" & v_domain & "# kann nicht zugegriffen werden.", MsgBoxStyle.Critical, xcaption)
                        f_group_add.Close()
                        Exit Function
                    End Try
                End If

                ' Show is reached only on the success path, because every error branch exits
                ' first.
                .Show()
            End With
        End If
    End Function

    Sub group_delete(xgroup As String, xcaption As String)
        If get_computer() <> " " Then

            Try
                f_group_delete.Close()
            Catch ex As Exception

            End Try


            ' Unlike adding, removal needs no domain lookup: the combo lists the members already
            ' cached in the shared views.
            f_group_delete = New group_delete
            With f_group_delete
                .Tag = xgroup
                Select Case LCase(xgroup)
                    Case "administratoren"
                        .Text = "Administrator entfernen"
                        With .User_cbo
                            ' group_add's click handler also binds this view object to the main
                            ' form's Admins grid, so the combo and the grid show the same filtered
                            ' rows.
                            .DataSource = dv_computer_admins
                            .ValueMember = "name"
                            .DisplayMember = "name"
                        End With
                        .Show()
                    Case "remotedesktopbenutzer"
                        .Text = "Remotedesktopbenutzer entfernen"
                        With .User_cbo
                            .DataSource = dv_computer_RD_Users
                            .ValueMember = "name"
                            .DisplayMember = "name"
                        End With
                        .Show()
                    Case Else
                        ' The form is closed before Show here, so an unknown group opens no
                        ' dialog.
                        MsgBox("Die Gruppe konnte nicht ermittelt werden (" & xgroup & ").", MsgBoxStyle.Critical, "User entfernen")
                        Try
                            f_group_delete.Close()
                        Catch ex As Exception

                        End Try
                End Select

            End With
        End If

    End Sub

End Class
