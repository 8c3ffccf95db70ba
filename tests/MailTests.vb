Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Statusmail an einen SMTP-Server des Tests.
''' </summary>
Public Class MailTests

    ''' <summary>
    ''' Ein SMTP-Empfänger auf 127.0.0.1: nimmt Mails an und hält ihren Betreff und Text fest.
    ''' </summary>
    Private Class Smtp_Server
        ''' <summary>
        ''' Port 0 lets the operating system pick a free loopback port, and Port reads back the one
        ''' it chose.
        ''' </summary>
        Private ReadOnly lauscher As New TcpListener(IPAddress.Loopback, 0)
        ''' <summary>
        ''' Holds one entry per received mail in arrival order: the Subject header line, a CRLF,
        ''' then the decoded body. The listener thread appends to it under SyncLock on this same
        ''' list.
        ''' </summary>
        Public ReadOnly Mails As New List(Of String)

        ''' <summary>
        ''' The listener is started before the thread, so Port and incoming connections work as soon
        ''' as New returns. Because the thread is a background thread, it does not keep the test
        ''' process alive.
        ''' </summary>
        Public Sub New()
            lauscher.Start()
            Dim t As New Threading.Thread(AddressOf Annehmen) With {.IsBackground = True}
            t.Start()
        End Sub

        Public ReadOnly Property Port As Integer
            Get
                Return CType(lauscher.LocalEndpoint, IPEndPoint).Port
            End Get
        End Property

        ''' <summary>
        ''' Serves one connection at a time in an endless loop. It greets with 220 and answers every
        ''' command with 250, except that DATA first gets 354. It ends the session at QUIT with 221.
        ''' </summary>
        Private Sub Annehmen()
            While True
                Using c As TcpClient = lauscher.AcceptTcpClient(), s As NetworkStream = c.GetStream()
                    Dim r As New IO.StreamReader(s), w As New IO.StreamWriter(s) With {.AutoFlush = True, .NewLine = vbCrLf}
                    w.WriteLine("220 test")
                    Dim zeile As String = r.ReadLine()
                    While zeile IsNot Nothing AndAlso Not zeile.StartsWith("QUIT")
                        ' After 354, every line up to the lone "." is collected as the message
                        ' body. The client gets the 250 below only after the mail is stored.
                        If zeile.StartsWith("DATA") Then
                            w.WriteLine("354 weiter")
                            Dim mail As New List(Of String)
                            zeile = r.ReadLine()
                            While zeile <> "."
                                mail.Add(zeile)
                                zeile = r.ReadLine()
                            End While
                            ' The mail is stored before "250 ok" is written, so a sender that
                            ' waits for that reply finds the mail in Mails once its send returns.
                            SyncLock Mails
                                Mails.Add(Entschlüsseln(mail))
                            End SyncLock
                        End If
                        w.WriteLine("250 ok")
                        zeile = r.ReadLine()
                    End While
                    w.WriteLine("221 tschüss")
                End Using
            End While
        End Sub

        ''' <summary>
        ''' Betreff und HTML-Text (base64-kodiert, wenn er Umlaute enthält).
        ''' </summary>
        Private Function Entschlüsseln(ByVal xzeilen As List(Of String)) As String
            ' The first blank line separates headers from body. For example, "Subject: A", "",
            ' "<p>", "x</p>" gives header {"Subject: A"} and body "<p>x</p>", returned as
            ' "Subject: A" CRLF "<p>x</p>". With no blank line, IndexOf gives -1, the header list
            ' is empty and First throws.
            Dim leer As Integer = xzeilen.IndexOf("")
            Dim kopf As List(Of String) = xzeilen.Take(leer).ToList
            ' Body lines are joined without separators, which puts base64 text wrapped over
            ' several lines back together before it is decoded.
            Dim inhalt As String = String.Concat(xzeilen.Skip(leer + 1))
            ' The header test is an exact whole-line match, so the encoding header counts only in
            ' exactly this spelling.
            If kopf.Contains("Content-Transfer-Encoding: base64") Then inhalt = Text.Encoding.UTF8.GetString(Convert.FromBase64String(inhalt))
            Return kopf.First(Function(z) z.StartsWith("Subject:")) & vbCrLf & inhalt
        End Function
    End Class

    ''' <summary>
    ''' Returns the settings update as an action, so it can be passed to Im_Programm or run
    ''' directly. The server's port is read when the action runs. Both recipients go into SMTP_To,
    ''' separated by "; ".
    ''' </summary>
    Private Function Einstellungen(ByVal xsmtp As Smtp_Server) As Action
        Return Sub() h_db_execute_sql("", "update einstellungen set WindowsDomain = 'test.local', SMTP_Server = '127.0.0.1', SMTP_Server_Port = " & xsmtp.Port &
                                          ", SMTP_from = 'remoteinfo@test.local', SMTP_To = 'admin@test.local; it@test.local'")
    End Function

    <Fact>
    Public Sub Statusmail_nach_Domain_und_Computer_und_der_zweite_Lauf_nur_mit_Neuem()
        ' The server exists before the program starts, so its port is known when the settings
        ' action builds the SQL.
        Dim smtp As New Smtp_Server
        Im_Programm(Sub()
                        einlesen_domain("test.local", True)
                        Computer_einlesen("PC01")
                        statusmail.create_mail()
                        ' The time stored by the first send is the cut-off that the second mail
                        ' names as "changes since".
                        Dim letzte As Date = Wert("select letztes_Statusmail from einstellungen")
                        statusmail.create_mail()
                        Assert.Equal(2, smtp.Mails.Count)
                        Dim erste As String = smtp.Mails(0)
                        Assert.StartsWith("Subject: Client Auswertung", erste)
                        Assert.Contains("<h1>Domain: test.local", erste)
                        Assert.Contains("Computer: 2", erste)
                        Assert.Contains("PC01: Igor Pavlov 7-Zip 23.01", erste)
                        Assert.Contains("Windows Defender: 1", erste)
                        Assert.Contains("Version 1.85, gestartet von ", erste)
                        ' The cut-off is formatted as d.M.yyyy HH:mm, the same form the mail text
                        ' is expected to contain.
                        Assert.Contains("(Änderungen seit: " & Format(letzte, "d.M.yyyy HH:mm") & ")", smtp.Mails(1))
                        ' Nothing was read between the two sends, so the second mail leaves out
                        ' the software the first one listed.
                        Assert.DoesNotContain("7-Zip", smtp.Mails(1))
                    End Sub, Einstellungen(smtp))
    End Sub

    <Fact>
    Public Sub Ohne_SMTP_Server_wird_nichts_gesendet()
        Im_Programm(Sub()
                        statusmail.create_mail()
                        ' With no SMTP settings, the status label reports this.
                        Assert.Equal("Kein SMTP-Server definiert.", f_status.Label3.Text)
                        ' letztes_Statusmail stays null, so a mail that was not sent does not move
                        ' the cut-off.
                        Assert.Equal(DBNull.Value, Wert("select letztes_Statusmail from einstellungen"))
                    End Sub)
    End Sub

    <Fact>
    Public Sub Werte_einlesen_selektierte_Computer_sendet_danach_die_Mail()
        Dim smtp As New Smtp_Server
        Im_Programm(Sub()
                        ' This is set up before the menu click that opens the einlesen_alle
                        ' window; inside it, Button2 confirms the dialog.
                        Im_Fenster(Of einlesen_alle)(Sub(f) f.Button2.PerformClick())
                        myform.WerteEinelsenselektierteComputerToolStripMenuItem.PerformClick()
                        Schritte_abwarten()
                        Assert.Equal(1, smtp.Mails.Count)
                        Assert.Contains("PC01: Igor Pavlov 7-Zip 23.01", smtp.Mails(0))
                    End Sub,
                    Sub()
                        ' The returned action is invoked at once here, together with the computer
                        ' insert, inside the second action given to Im_Programm.
                        Einstellungen(smtp)()
                        h_db_execute_sql("", "insert into computer (computer) values ('PC01')")
                    End Sub)
    End Sub

End Class
