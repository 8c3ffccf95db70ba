' Reads computer accounts from a Windows domain through the WinNT directory provider, adds new
' ones to the database, deletes computers flagged as deleted and reports the counts. Button1
' checks the domain name, binds to the domain, walks its children while updating the shared status
' display, then closes the form and refreshes and resets the computer list. Button2 only closes
' the form.
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.ControlChars


Public Class domaineinlesen

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub domaineinlesen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Const Topic = "Computer aus Domain"


        ' Cleared so the check after the loop reflects only errors raised during this click.
        Err.Number = 0
        If Len(Domain.Text) = 0 Then
            MsgBox("Es wurde keine Domain eingegeben.", vbCritical, Topic)
            Exit Sub
        End If
        status_anzeigen(100, "Zugriff auf Domain", "", "", False)

        Dim v_domaine As Object
        v_domaine = Domain.Text
        Me.Cursor = Cursors.WaitCursor
        ' Lets the wait cursor and status text paint before the blocking directory bind.
        Application.DoEvents()
        Dim obDomain As Object

        Try
            ' A bind failure restores the cursor, hides the status and leaves without changing
            ' anything.
            obDomain = GetObject("WinNT://" & v_domaine)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            status_ausblenden(False)
            MsgBox("Auf die Domain '" & v_domaine & "' kann nicht zugegriffen werden.", vbCritical, Topic)
            Exit Sub
        End Try
        status_anzeigen(100, "Computer ermitteln ...", "", "", False)

        Dim obComputer As Object
        Dim v_new As Object
        v_new = 0
        Dim z As Integer
        z = 0
        ' z counts matching objects; v_new counts those that db_computer_hinzufügen reports as
        ' added.
        For Each obComputer In obDomain
            Dim v_classe As Object
            v_classe = obComputer.[class]
            If v_classe = "Computer" OrElse v_classe = "nTDSDSA" Then
                z = z + 1
                If db_computer_hinzufügen(True, obComputer.name) = True Then
                    v_new = v_new + 1
                End If
                ' With z=5 and v_new=2 the line reads "5 (2 Computer hinzugefügt)".
                status_anzeigen(100, "Computer ermitteln ...", z & " (" & v_new & " Computer hinzugefügt)", "", False)
            End If
            ' These two calls sit outside the class filter, so they run for every enumerated
            ' child.
            Call AD_computer_set(obComputer.name, "domain_computer")
            Call AD_computer_set(obComputer.name, "computer")
        Next

        Me.Cursor = Cursors.Default
        status_ausblenden(True)
        If Err.Number > 0 Then 'Error-Handling
            MsgBox("Auf die Domain '" & v_domaine & "' kann nicht zugegriffen werden.", vbCritical, Topic)
            Exit Sub
        Else

            Dim pv_deleted As Integer

            pv_deleted = computer_AD_deleted_löschen(True, "")
            Dim v_loschen As String
            If pv_deleted = 0 Then
                v_loschen = "."
            Else
                ' With 3 deletions the suffix becomes ", 3 Computer wurden gelöscht."; with none
                ' it is just a period.
                v_loschen = ", " & pv_deleted & " Computer wurden gelöscht."
            End If


            ' Picks the wording for zero, one or several new computers.
            If v_new = 0 Then
                MsgBox("Es wurde kein neuer Computer gefunden" & v_loschen, vbInformation, Topic)
            Else
                If v_new = 1 Then
                    MsgBox("1 neuer Computer wurde hinzugefügt" & v_loschen, vbInformation, Topic)
                Else
                    MsgBox(v_new & " neue Computer wurden hinzugefügt" & v_loschen, vbInformation, Topic)
                End If
            End If

        End If

        ' The form is closed before the list is reloaded and the display is cleared.
        Close()
        Application.DoEvents()
        db_sql_computer_recordsource(True, False)
        einlesen_zurücksetzen(False)
        anzeige_leeren()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Close()
        Application.DoEvents()
    End Sub

    Private Sub Domain_TextChanged(sender As System.Object, e As System.EventArgs) Handles Domain.TextChanged

    End Sub
End Class
