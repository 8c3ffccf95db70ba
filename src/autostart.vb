' Opens an external web page through the shell when the form's link label is clicked.
Option Explicit On

Public Class autostart

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Process.Start("http://www.windowsstartup.com")
    End Sub
End Class
