<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Uhrzeit
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Uhrzeit))
        Me.Uhrzeit_lbl = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.uhrzeit_neu = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.datum_neu = New System.Windows.Forms.TextBox()
        Me.Zeitzone = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        CType(Me.Zeitzone, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Uhrzeit_lbl
        '
        Me.Uhrzeit_lbl.BackColor = System.Drawing.Color.LightGray
        Me.Uhrzeit_lbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Uhrzeit_lbl.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Uhrzeit_lbl.Location = New System.Drawing.Point(26, 30)
        Me.Uhrzeit_lbl.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Uhrzeit_lbl.Name = "Uhrzeit_lbl"
        Me.Uhrzeit_lbl.Size = New System.Drawing.Size(316, 27)
        Me.Uhrzeit_lbl.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(23, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "aktuelle Uhrzeit"
        '
        'uhrzeit_neu
        '
        Me.uhrzeit_neu.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uhrzeit_neu.Location = New System.Drawing.Point(26, 97)
        Me.uhrzeit_neu.Name = "uhrzeit_neu"
        Me.uhrzeit_neu.Size = New System.Drawing.Size(93, 23)
        Me.uhrzeit_neu.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(23, 77)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "neue Uhrzeit"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(122, 78)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(83, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "neues Datum"
        '
        'datum_neu
        '
        Me.datum_neu.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.datum_neu.Location = New System.Drawing.Point(125, 97)
        Me.datum_neu.Name = "datum_neu"
        Me.datum_neu.Size = New System.Drawing.Size(105, 23)
        Me.datum_neu.TabIndex = 4
        '
        'Zeitzone
        '
        Me.Zeitzone.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Zeitzone.Location = New System.Drawing.Point(241, 97)
        Me.Zeitzone.Maximum = New Decimal(New Integer() {11, 0, 0, 0})
        Me.Zeitzone.Minimum = New Decimal(New Integer() {11, 0, 0, -2147483648})
        Me.Zeitzone.Name = "Zeitzone"
        Me.Zeitzone.Size = New System.Drawing.Size(46, 23)
        Me.Zeitzone.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(242, 78)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Zeitzone"
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.clock_reset1
        Me.Button1.Location = New System.Drawing.Point(299, 94)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(42, 26)
        Me.Button1.TabIndex = 6
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Uhrzeit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(375, 145)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Zeitzone)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.datum_neu)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.uhrzeit_neu)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Uhrzeit_lbl)
        Me.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Uhrzeit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Uhrzeit"
        CType(Me.Zeitzone, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Uhrzeit_lbl As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents uhrzeit_neu As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents datum_neu As TextBox
    Friend WithEvents Button1 As Button
    Friend WithEvents Zeitzone As NumericUpDown
    Friend WithEvents Label4 As Label
End Class
