<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class einlesen_alle
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents domain_einlesen As System.Windows.Forms.CheckBox
    Friend WithEvents Mail_chb As System.Windows.Forms.CheckBox
    Friend WithEvents exit_chb As System.Windows.Forms.CheckBox
    ' Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    ' Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    ' Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(einlesen_alle))
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.domain_einlesen = New System.Windows.Forms.CheckBox()
        Me.Mail_chb = New System.Windows.Forms.CheckBox()
        Me.exit_chb = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.Navy
        Me.Button1.Location = New System.Drawing.Point(160, 172)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(112, 32)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Abbrechen"
        '
        'Button2
        '
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.Navy
        Me.Button2.Location = New System.Drawing.Point(24, 172)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(120, 32)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "OK"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Navy
        Me.Label1.Location = New System.Drawing.Point(24, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(248, 40)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Alle Computer der Datenbank neu einlesen"
        '
        'domain_einlesen
        '
        Me.domain_einlesen.AutoSize = True
        Me.domain_einlesen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.domain_einlesen.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.domain_einlesen.ForeColor = System.Drawing.Color.Navy
        Me.domain_einlesen.Location = New System.Drawing.Point(29, 61)
        Me.domain_einlesen.Name = "domain_einlesen"
        Me.domain_einlesen.Size = New System.Drawing.Size(121, 17)
        Me.domain_einlesen.TabIndex = 3
        Me.domain_einlesen.Text = "Domain einlesen"
        Me.domain_einlesen.UseVisualStyleBackColor = True
        '
        'Mail_chb
        '
        Me.Mail_chb.AutoSize = True
        Me.Mail_chb.Checked = True
        Me.Mail_chb.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Mail_chb.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Mail_chb.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Mail_chb.ForeColor = System.Drawing.Color.Navy
        Me.Mail_chb.Location = New System.Drawing.Point(29, 94)
        Me.Mail_chb.Name = "Mail_chb"
        Me.Mail_chb.Size = New System.Drawing.Size(142, 17)
        Me.Mail_chb.TabIndex = 4
        Me.Mail_chb.Text = "Status-Mail erstellen"
        Me.Mail_chb.UseVisualStyleBackColor = True
        '
        'exit_chb
        '
        Me.exit_chb.AutoSize = True
        Me.exit_chb.Cursor = System.Windows.Forms.Cursors.Hand
        Me.exit_chb.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.exit_chb.ForeColor = System.Drawing.Color.Navy
        Me.exit_chb.Location = New System.Drawing.Point(29, 129)
        Me.exit_chb.Name = "exit_chb"
        Me.exit_chb.Size = New System.Drawing.Size(217, 17)
        Me.exit_chb.TabIndex = 5
        Me.exit_chb.Text = "Programm anschließend beenden"
        Me.exit_chb.UseVisualStyleBackColor = True
        '
        'einlesen_alle
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 14)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(292, 227)
        Me.Controls.Add(Me.exit_chb)
        Me.Controls.Add(Me.Mail_chb)
        Me.Controls.Add(Me.domain_einlesen)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "einlesen_alle"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Werte einlesen"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
