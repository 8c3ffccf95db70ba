' Partial form class that selects and shows a computer by name in the computer list of myform, and
' frees designer components on dispose.
Imports System.ComponentModel
Imports System.Security.Principal
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private vcombo_autofill As Boolean

    ''' <summary>
    ''' Works on the myform instance, not necessarily Me; any exception, such as no matching item,
    ''' is swallowed and the display step is skipped.
    ''' </summary>
    Public Sub computer_select(xpc As String)
        Try
            ' Clearing first leaves only the found item selected.
            myform.computer.SelectedItems.Clear()
            myform.computer.FindItemWithText(xpc).Selected = True
            myform.computer.Select()
            computer_anzeigen(xpc)
        Catch ex As Exception

        End Try
    End Sub
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
