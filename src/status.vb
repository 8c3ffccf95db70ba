''' <summary>
''' Fades the form out and hides it. The one-shot Ausblenden_start timer starts Timer1, and each
''' Timer1 tick lowers Opacity until it reaches zero. Clicking the form or Label1 to Label3 stops
''' the fade and hides it at once. Button1 changes Label5's text.
''' </summary>
Public Class status

  Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
    ' Each tick lowers opacity by 0.02. From full opacity that takes about 50 ticks before the
    ' form is hidden.
    Opacity = Opacity - 0.02
    If Opacity = 0 Then
      Timer1.Enabled = False
      Visible = False
    End If
  End Sub

  Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
    ' Stopping Timer1 first keeps a later tick from changing the hidden form's opacity.
    Timer1.Enabled = False
    Opacity = 0
    Visible = False
  End Sub

  Private Sub status_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

  End Sub

  Private Sub status_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
    Timer1.Enabled = False
    Opacity = 0
    Visible = False
  End Sub

  Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
    Timer1.Enabled = False
    Opacity = 0
    Visible = False
  End Sub

  Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click
    Timer1.Enabled = False
    Opacity = 0
    Visible = False
  End Sub

  Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
    ' Only changes the label text; nothing else happens here.
    Label5.Text = "Einlesen wird beendet ..."

  End Sub

  Private Sub Ausblenden_start_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ausblenden_start.Tick
    ' Disabling itself makes this a single delay before the fade starts.
    Ausblenden_start.Enabled = False
    Timer1.Enabled = True
  End Sub

End Class
