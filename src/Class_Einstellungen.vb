Imports System.Data.OleDb

''' <summary>
''' Einstellungen (Tabelle einstellungen, ein Datensatz) anzeigen und speichern.
''' </summary>
Public Class Class_Einstellungen

    ''' <summary>
    ''' Builds a settings dialog from the columns of the table einstellungen and writes the edited
    ''' values back. einstellungen_öffnen loads the table into dt_einstellungen, creates one label
    ''' and one input per shown column, and records each input in felder. Speichern_Click then walks
    ''' felder, turns each control's content into a typed value, and sends all of them in one
    ''' parameterised UPDATE. The Abbrechen button closes the dialog without saving.
    ''' </summary>
    Private WithEvents f_einstellungen As Form
    Private WithEvents Speichern As Button
    ''' <summary>
    ''' Maps each column name to its input control. The same loop over this map builds both the SET
    ''' list and the parameter list, so both follow the map's order.
    ''' </summary>
    Private ReadOnly felder As New Dictionary(Of String, Control)

    ''' <summary>
    ''' Öffnet das Fenster mit allen Spalten der Tabelle einstellungen ausser Version und letztes_Statusmail.
    ''' </summary>
    Public Sub einstellungen_öffnen()
        Dim fehler As String = ""
        dt_einstellungen = h_db_dt(fehler, "select * from einstellungen", False)
        ' An empty fehler means the query worked. A table with no rows also stops here, because
        ' the controls are filled from Rows(0).
        If fehler <> "" OrElse dt_einstellungen.Rows.Count = 0 Then
            MsgBox("Die Einstellungen können nicht gelesen werden (" & fehler & ").", MsgBoxStyle.Critical, "Einstellungen")
            Exit Sub
        End If

        f_einstellungen = New Form
        f_einstellungen.Text = "Einstellungen"
        f_einstellungen.FormBorderStyle = FormBorderStyle.FixedDialog
        f_einstellungen.MaximizeBox = False
        f_einstellungen.MinimizeBox = False
        f_einstellungen.StartPosition = FormStartPosition.CenterScreen

        ' y is the top of the current row, and each shown column moves it down by 26. Example:
        ' three shown columns end with y = 90, so the buttons sit at 96 and the client height is
        ' 132.
        Dim y As Integer = 12
        For Each spalte As DataColumn In dt_einstellungen.Columns
            Select Case LCase(spalte.ColumnName)
                ' These two columns get no control, so Speichern_Click never writes them.
                Case "version", "letztes_statusmail"
                Case Else
                    Dim l As New Label
                    l.Text = spalte.ColumnName
                    l.Location = New Point(12, y + 3)
                    l.Size = New Size(180, 16)
                    f_einstellungen.Controls.Add(l)
                    Dim c As Control
                    Dim wert As Object = dt_einstellungen.Rows(0)(spalte)
                    If spalte.DataType Is GetType(Boolean) Then
                        Dim cb As New CheckBox
                        ' A NULL value shows as an unchecked box.
                        cb.Checked = Not IsDBNull(wert) AndAlso CBool(wert)
                        c = cb
                    Else
                        Dim tb As New TextBox
                        If LCase(spalte.ColumnName) = "mail_pwd" Then tb.UseSystemPasswordChar = True
                        tb.Text = If(IsDBNull(wert), "", Trim(wert.ToString))
                        c = tb
                    End If
                    c.Name = spalte.ColumnName
                    c.Location = New Point(195, y)
                    c.Size = New Size(250, 20)
                    f_einstellungen.Controls.Add(c)
                    felder.Add(spalte.ColumnName, c)
                    y += 26
            End Select
        Next

        Speichern = New Button
        Speichern.Text = "Speichern"
        Speichern.FlatStyle = FlatStyle.Flat
        Speichern.Location = New Point(250, y + 6)
        Speichern.Size = New Size(95, 24)
        f_einstellungen.Controls.Add(Speichern)
        Dim abbrechen As New Button
        abbrechen.Text = "Abbrechen"
        abbrechen.FlatStyle = FlatStyle.Flat
        ' Setting DialogResult lets this button close the modal dialog without any click handler.
        abbrechen.DialogResult = DialogResult.Cancel
        abbrechen.Location = New Point(350, y + 6)
        abbrechen.Size = New Size(95, 24)
        f_einstellungen.Controls.Add(abbrechen)
        f_einstellungen.CancelButton = abbrechen
        f_einstellungen.ClientSize = New Size(460, y + 42)
        f_einstellungen.ShowDialog()
    End Sub

    Private Sub Speichern_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Speichern.Click
        Dim sql As String = ""
        Dim mycmd As New OleDbCommand
        ' A checkbox gives a Boolean, and a blank text gives NULL. A text column gives the trimmed
        ' text, and any other column needs a number, stored as Double. The first non-number stops
        ' the save before the database is touched.
        For Each feld As KeyValuePair(Of String, Control) In felder
            Dim spalte As DataColumn = dt_einstellungen.Columns(feld.Key)
            Dim wert As Object
            If TypeOf feld.Value Is CheckBox Then
                wert = CType(feld.Value, CheckBox).Checked
            ElseIf Trim(feld.Value.Text) = "" Then
                wert = DBNull.Value
            ElseIf spalte.DataType Is GetType(String) Then
                wert = Trim(feld.Value.Text)
            ElseIf IsNumeric(feld.Value.Text) Then
                wert = CDbl(feld.Value.Text)
            Else
                MsgBox("'" & feld.Value.Text & "' ist keine Zahl (" & feld.Key & ").", MsgBoxStyle.Critical, "Einstellungen")
                Exit Sub
            End If
            ' OleDb parameters are positional, so each "?" must be added together with its
            ' parameter. Example: fields a and b give "a = ?, b = ?" with two parameters in the
            ' same order.
            sql &= If(sql = "", "", ", ") & feld.Key & " = ?"
            mycmd.Parameters.AddWithValue("?", wert)
            dt_einstellungen.Rows(0)(feld.Key) = wert
        Next
        dt_einstellungen.AcceptChanges()
        Try
            h_db_open()
            mycmd.Connection = v_db
            mycmd.CommandText = "update einstellungen set " & sql
            mycmd.ExecuteNonQuery()
            h_db_close()
        Catch ex As Exception
            ' The connection is closed on the failure path as well.
            h_db_close()
            MsgBox("Die Einstellungen konnten nicht gespeichert werden (" & ex.Message & ").", MsgBoxStyle.Critical, "Einstellungen")
            Exit Sub
        End Try
        ' The dialog closes only after the update succeeds.
        f_einstellungen.Close()
    End Sub

End Class
