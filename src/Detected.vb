' Rebuilds the selected detection date from f_d.DateTimePicker1 without its time of day and passes
' it to Detected_dt_fill.
Imports Microsoft.VisualBasic.ControlChars


Public Class Detected


    Private Sub DateTimePicker1_ValueChanged(sender As System.Object, e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        ' Only user edits trigger a reload, because the picker must have focus.
        If DateTimePicker1.Focused = True Then
            Dim Erkennungsdatum As Date
            Erkennungsdatum = New Date(Year(f_d.DateTimePicker1.Value), Month(f_d.DateTimePicker1.Value), Microsoft.VisualBasic.DateAndTime.Day(f_d.DateTimePicker1.Value))
            Detected_dt_fill(Erkennungsdatum)
        End If
    End Sub

    
End Class
