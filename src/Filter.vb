''' <summary>
''' A hidden-on-close filter form whose button applies the filter by hiding the form and calling
''' db.db_sql_computer_recordsource(True, False). Changing either software-description combo refills
''' the version list through h_remoteinfo.filter_combo_version_fill, and opening either combo's list
''' goes through a shared width helper.
''' </summary>
Public Class Filter

#Region "Form events"
    Private Sub Filter_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        'Form schliesst nicht, sondern wird unsichtbar
        e.Cancel = True
        Me.Visible = False
    End Sub
#End Region '------- Form events -----------------------------------------------------------------------------

#Region "Button"
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        'Hide filter form
        Me.Visible = False
        'Call function PC table fill and initiate db creation
        db.db_sql_computer_recordsource(True, False)
    End Sub
#End Region '------- Button ----------------------------------------------------------------------------------

#Region "Combo box"
    Private Sub sw_installiert_beschreibung_SelectedIndexChanged(sender As Object, e As EventArgs) Handles sw_installiert_beschreibung.SelectedIndexChanged
        Try
            ' The focus check limits the refill to user selections, so changes made by code while
            ' the combo lacks focus do not trigger it.
            If sw_installiert_beschreibung.Focused = True Then
                h_remoteinfo.filter_combo_version_fill()
            End If
        Catch ex As Exception
            ' Errors are only reported in a message box and not rethrown, so the form stays
            ' usable.
            MsgBox("Die Versionen konnten nicht ermittelt werden (" & ex.Message & ").", MsgBoxStyle.Critical, "Filter")
        End Try
    End Sub

    Private Sub sw_nicht_installiert_beschreibung_SelectedIndexChanged(sender As Object, e As EventArgs) Handles sw_nicht_installiert_beschreibung.SelectedIndexChanged
        Try
            ' Same focus rule as the installed combo, and both call the same version fill method.
            If sw_nicht_installiert_beschreibung.Focused = True Then
                h_remoteinfo.filter_combo_version_fill()
            End If
        Catch ex As Exception
            MsgBox("Die Versionen konnten nicht ermittelt werden (" & ex.Message & ").", MsgBoxStyle.Critical, "Filter")
        End Try
    End Sub
#End Region '------- Combo box -------------------------------------------------------------------------------

#Region "Drop Down"
    Private Sub sw_installiert_beschreibung_DropDown(ByVal sender As Object, e As EventArgs) Handles sw_installiert_beschreibung.DropDown
        ' Passing the sender lets one helper serve both combos.
        Class_h_form_controls.ComboxWidth(sender, e)
    End Sub

    Private Sub sw_nicht_installiert_beschreibung_DropDown(ByVal sender As Object, e As EventArgs) Handles sw_nicht_installiert_beschreibung.DropDown
        Class_h_form_controls.ComboxWidth(sender, e)
    End Sub
#End Region '------- Drop Down -------------------------------------------------------------------------------

End Class
