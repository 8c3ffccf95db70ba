''' <summary>
''' Hilfsroutinen für Steuerelemente.
''' </summary>
Public Class Class_h_form_controls

    ''' <summary>
    ''' DropDown einer ComboBox: die Liste wird so breit wie ihr längster Eintrag.
    ''' </summary>
    Public Shared Sub ComboxWidth(ByVal sender As Object, ByVal e As EventArgs)
        Dim cbo As ComboBox = sender
        Dim breite As Integer = cbo.Width
        For Each eintrag As Object In cbo.Items
            Dim w As Integer = TextRenderer.MeasureText(cbo.GetItemText(eintrag), cbo.Font).Width + SystemInformation.VerticalScrollBarWidth
            If w > breite Then breite = w
        Next
        cbo.DropDownWidth = breite
    End Sub

End Class
