<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Filter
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

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Filter))
        Me.AD_OU = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.sw_installiert_beschreibung = New System.Windows.Forms.ComboBox()
        Me.sw_installiert_version = New System.Windows.Forms.ComboBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.AD_AccountDisabled_3 = New System.Windows.Forms.RadioButton()
        Me.AD_AccountDisabled_2 = New System.Windows.Forms.RadioButton()
        Me.AD_AccountDisabled_1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.workstation = New System.Windows.Forms.RadioButton()
        Me.server = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.betriebsystem = New System.Windows.Forms.ComboBox()
        Me.Modell = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.OSArchitecture_all_rb = New System.Windows.Forms.RadioButton()
        Me.OSArchitecture_64bit_rb = New System.Windows.Forms.RadioButton()
        Me.OSArchitecture_32bit_rb = New System.Windows.Forms.RadioButton()
        Me.sw_nicht_installiert_beschreibung = New System.Windows.Forms.ComboBox()
        Me.sw_nicht_installiert_version = New System.Windows.Forms.ComboBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Framework_2 = New System.Windows.Forms.RadioButton()
        Me.Framework_35 = New System.Windows.Forms.RadioButton()
        Me.Framework_45 = New System.Windows.Forms.RadioButton()
        Me.Framework_46 = New System.Windows.Forms.RadioButton()
        Me.Framework_1 = New System.Windows.Forms.RadioButton()
        Me.Framework_0 = New System.Windows.Forms.RadioButton()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'AD_OU
        '
        Me.AD_OU.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.AD_OU.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.AD_OU.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AD_OU.FormattingEnabled = True
        Me.AD_OU.Location = New System.Drawing.Point(38, 436)
        Me.AD_OU.Name = "AD_OU"
        Me.AD_OU.Size = New System.Drawing.Size(325, 24)
        Me.AD_OU.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(35, 420)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "AD OU"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(33, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(114, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Software installiert"
        '
        'sw_installiert_beschreibung
        '
        Me.sw_installiert_beschreibung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.sw_installiert_beschreibung.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.sw_installiert_beschreibung.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sw_installiert_beschreibung.FormattingEnabled = True
        Me.sw_installiert_beschreibung.Location = New System.Drawing.Point(36, 47)
        Me.sw_installiert_beschreibung.Name = "sw_installiert_beschreibung"
        Me.sw_installiert_beschreibung.Size = New System.Drawing.Size(335, 24)
        Me.sw_installiert_beschreibung.TabIndex = 2
        '
        'sw_installiert_version
        '
        Me.sw_installiert_version.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.sw_installiert_version.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.sw_installiert_version.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sw_installiert_version.FormattingEnabled = True
        Me.sw_installiert_version.Location = New System.Drawing.Point(397, 47)
        Me.sw_installiert_version.Name = "sw_installiert_version"
        Me.sw_installiert_version.Size = New System.Drawing.Size(168, 24)
        Me.sw_installiert_version.TabIndex = 4
        '
        'Button1
        '
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(209, 591)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(141, 37)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(33, 85)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(145, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Software nicht installiert"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.AD_AccountDisabled_3)
        Me.GroupBox1.Controls.Add(Me.AD_AccountDisabled_2)
        Me.GroupBox1.Controls.Add(Me.AD_AccountDisabled_1)
        Me.GroupBox1.Location = New System.Drawing.Point(38, 474)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(200, 100)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        '
        'AD_AccountDisabled_3
        '
        Me.AD_AccountDisabled_3.AutoSize = True
        Me.AD_AccountDisabled_3.Checked = True
        Me.AD_AccountDisabled_3.Location = New System.Drawing.Point(7, 69)
        Me.AD_AccountDisabled_3.Name = "AD_AccountDisabled_3"
        Me.AD_AccountDisabled_3.Size = New System.Drawing.Size(49, 17)
        Me.AD_AccountDisabled_3.TabIndex = 2
        Me.AD_AccountDisabled_3.TabStop = True
        Me.AD_AccountDisabled_3.Text = "egal"
        Me.AD_AccountDisabled_3.UseVisualStyleBackColor = True
        '
        'AD_AccountDisabled_2
        '
        Me.AD_AccountDisabled_2.AutoSize = True
        Me.AD_AccountDisabled_2.Location = New System.Drawing.Point(7, 45)
        Me.AD_AccountDisabled_2.Name = "AD_AccountDisabled_2"
        Me.AD_AccountDisabled_2.Size = New System.Drawing.Size(152, 17)
        Me.AD_AccountDisabled_2.TabIndex = 1
        Me.AD_AccountDisabled_2.Text = "Account disabled (AD)"
        Me.AD_AccountDisabled_2.UseVisualStyleBackColor = True
        '
        'AD_AccountDisabled_1
        '
        Me.AD_AccountDisabled_1.AutoSize = True
        Me.AD_AccountDisabled_1.Location = New System.Drawing.Point(7, 21)
        Me.AD_AccountDisabled_1.Name = "AD_AccountDisabled_1"
        Me.AD_AccountDisabled_1.Size = New System.Drawing.Size(150, 17)
        Me.AD_AccountDisabled_1.TabIndex = 0
        Me.AD_AccountDisabled_1.Text = "Account enabled (AD)"
        Me.AD_AccountDisabled_1.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadioButton1)
        Me.GroupBox2.Controls.Add(Me.workstation)
        Me.GroupBox2.Controls.Add(Me.server)
        Me.GroupBox2.Location = New System.Drawing.Point(36, 131)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(111, 100)
        Me.GroupBox2.TabIndex = 10
        Me.GroupBox2.TabStop = False
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(7, 69)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(49, 17)
        Me.RadioButton1.TabIndex = 2
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "egal"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'workstation
        '
        Me.workstation.AutoSize = True
        Me.workstation.Location = New System.Drawing.Point(7, 45)
        Me.workstation.Name = "workstation"
        Me.workstation.Size = New System.Drawing.Size(93, 17)
        Me.workstation.TabIndex = 1
        Me.workstation.Text = "Workstation"
        Me.workstation.UseVisualStyleBackColor = True
        '
        'server
        '
        Me.server.AutoSize = True
        Me.server.Location = New System.Drawing.Point(7, 21)
        Me.server.Name = "server"
        Me.server.Size = New System.Drawing.Size(64, 17)
        Me.server.TabIndex = 0
        Me.server.Text = "Server"
        Me.server.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(282, 142)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(89, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Betriebsystem"
        '
        'betriebsystem
        '
        Me.betriebsystem.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.betriebsystem.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.betriebsystem.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.betriebsystem.FormattingEnabled = True
        Me.betriebsystem.Location = New System.Drawing.Point(285, 158)
        Me.betriebsystem.Name = "betriebsystem"
        Me.betriebsystem.Size = New System.Drawing.Size(280, 24)
        Me.betriebsystem.TabIndex = 11
        '
        'Modell
        '
        Me.Modell.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.Modell.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.Modell.FormattingEnabled = True
        Me.Modell.Location = New System.Drawing.Point(285, 210)
        Me.Modell.Name = "Modell"
        Me.Modell.Size = New System.Drawing.Size(280, 21)
        Me.Modell.TabIndex = 13
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(282, 194)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(43, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Modell"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.OSArchitecture_all_rb)
        Me.GroupBox3.Controls.Add(Me.OSArchitecture_64bit_rb)
        Me.GroupBox3.Controls.Add(Me.OSArchitecture_32bit_rb)
        Me.GroupBox3.Location = New System.Drawing.Point(165, 131)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(111, 100)
        Me.GroupBox3.TabIndex = 15
        Me.GroupBox3.TabStop = False
        '
        'OSArchitecture_all_rb
        '
        Me.OSArchitecture_all_rb.AutoSize = True
        Me.OSArchitecture_all_rb.Checked = True
        Me.OSArchitecture_all_rb.Location = New System.Drawing.Point(7, 69)
        Me.OSArchitecture_all_rb.Name = "OSArchitecture_all_rb"
        Me.OSArchitecture_all_rb.Size = New System.Drawing.Size(49, 17)
        Me.OSArchitecture_all_rb.TabIndex = 2
        Me.OSArchitecture_all_rb.TabStop = True
        Me.OSArchitecture_all_rb.Text = "egal"
        Me.OSArchitecture_all_rb.UseVisualStyleBackColor = True
        '
        'OSArchitecture_64bit_rb
        '
        Me.OSArchitecture_64bit_rb.AutoSize = True
        Me.OSArchitecture_64bit_rb.Location = New System.Drawing.Point(7, 45)
        Me.OSArchitecture_64bit_rb.Name = "OSArchitecture_64bit_rb"
        Me.OSArchitecture_64bit_rb.Size = New System.Drawing.Size(57, 17)
        Me.OSArchitecture_64bit_rb.TabIndex = 1
        Me.OSArchitecture_64bit_rb.Text = "64 bit"
        Me.OSArchitecture_64bit_rb.UseVisualStyleBackColor = True
        '
        'OSArchitecture_32bit_rb
        '
        Me.OSArchitecture_32bit_rb.AutoSize = True
        Me.OSArchitecture_32bit_rb.Location = New System.Drawing.Point(7, 21)
        Me.OSArchitecture_32bit_rb.Name = "OSArchitecture_32bit_rb"
        Me.OSArchitecture_32bit_rb.Size = New System.Drawing.Size(57, 17)
        Me.OSArchitecture_32bit_rb.TabIndex = 0
        Me.OSArchitecture_32bit_rb.Text = "32 bit"
        Me.OSArchitecture_32bit_rb.UseVisualStyleBackColor = True
        '
        'sw_nicht_installiert_beschreibung
        '
        Me.sw_nicht_installiert_beschreibung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.sw_nicht_installiert_beschreibung.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.sw_nicht_installiert_beschreibung.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sw_nicht_installiert_beschreibung.FormattingEnabled = True
        Me.sw_nicht_installiert_beschreibung.Location = New System.Drawing.Point(35, 104)
        Me.sw_nicht_installiert_beschreibung.Name = "sw_nicht_installiert_beschreibung"
        Me.sw_nicht_installiert_beschreibung.Size = New System.Drawing.Size(335, 24)
        Me.sw_nicht_installiert_beschreibung.TabIndex = 16
        '
        'sw_nicht_installiert_version
        '
        Me.sw_nicht_installiert_version.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.sw_nicht_installiert_version.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.sw_nicht_installiert_version.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sw_nicht_installiert_version.FormattingEnabled = True
        Me.sw_nicht_installiert_version.Location = New System.Drawing.Point(398, 104)
        Me.sw_nicht_installiert_version.Name = "sw_nicht_installiert_version"
        Me.sw_nicht_installiert_version.Size = New System.Drawing.Size(167, 24)
        Me.sw_nicht_installiert_version.TabIndex = 17
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Framework_0)
        Me.GroupBox4.Controls.Add(Me.Framework_1)
        Me.GroupBox4.Controls.Add(Me.Framework_46)
        Me.GroupBox4.Controls.Add(Me.Framework_45)
        Me.GroupBox4.Controls.Add(Me.Framework_35)
        Me.GroupBox4.Controls.Add(Me.Framework_2)
        Me.GroupBox4.Location = New System.Drawing.Point(38, 244)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(238, 159)
        Me.GroupBox4.TabIndex = 18
        Me.GroupBox4.TabStop = False
        '
        'Framework_2
        '
        Me.Framework_2.AutoSize = True
        Me.Framework_2.Location = New System.Drawing.Point(16, 17)
        Me.Framework_2.Name = "Framework_2"
        Me.Framework_2.Size = New System.Drawing.Size(111, 17)
        Me.Framework_2.TabIndex = 0
        Me.Framework_2.TabStop = True
        Me.Framework_2.Text = "Framework 2.0"
        Me.Framework_2.UseVisualStyleBackColor = True
        '
        'Framework_35
        '
        Me.Framework_35.AutoSize = True
        Me.Framework_35.Location = New System.Drawing.Point(16, 40)
        Me.Framework_35.Name = "Framework_35"
        Me.Framework_35.Size = New System.Drawing.Size(111, 17)
        Me.Framework_35.TabIndex = 1
        Me.Framework_35.TabStop = True
        Me.Framework_35.Text = "Framework 3.5"
        Me.Framework_35.UseVisualStyleBackColor = True
        '
        'Framework_45
        '
        Me.Framework_45.AutoSize = True
        Me.Framework_45.Location = New System.Drawing.Point(16, 63)
        Me.Framework_45.Name = "Framework_45"
        Me.Framework_45.Size = New System.Drawing.Size(111, 17)
        Me.Framework_45.TabIndex = 2
        Me.Framework_45.TabStop = True
        Me.Framework_45.Text = "Framework 4.5"
        Me.Framework_45.UseVisualStyleBackColor = True
        '
        'Framework_46
        '
        Me.Framework_46.AutoSize = True
        Me.Framework_46.Location = New System.Drawing.Point(16, 85)
        Me.Framework_46.Name = "Framework_46"
        Me.Framework_46.Size = New System.Drawing.Size(111, 17)
        Me.Framework_46.TabIndex = 3
        Me.Framework_46.TabStop = True
        Me.Framework_46.Text = "Framework 4.6"
        Me.Framework_46.UseVisualStyleBackColor = True
        '
        'Framework_1
        '
        Me.Framework_1.AutoSize = True
        Me.Framework_1.Location = New System.Drawing.Point(17, 107)
        Me.Framework_1.Name = "Framework_1"
        Me.Framework_1.Size = New System.Drawing.Size(142, 17)
        Me.Framework_1.TabIndex = 4
        Me.Framework_1.TabStop = True
        Me.Framework_1.Text = "Framework 2.0 - 4.6"
        Me.Framework_1.UseVisualStyleBackColor = True
        '
        'Framework_0
        '
        Me.Framework_0.AutoSize = True
        Me.Framework_0.Location = New System.Drawing.Point(17, 130)
        Me.Framework_0.Name = "Framework_0"
        Me.Framework_0.Size = New System.Drawing.Size(49, 17)
        Me.Framework_0.TabIndex = 5
        Me.Framework_0.TabStop = True
        Me.Framework_0.Text = "egal"
        Me.Framework_0.UseVisualStyleBackColor = True
        '
        'Filter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(588, 637)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.sw_nicht_installiert_version)
        Me.Controls.Add(Me.sw_nicht_installiert_beschreibung)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Modell)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.betriebsystem)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.sw_installiert_version)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.sw_installiert_beschreibung)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.AD_OU)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Navy
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Filter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Filter"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents AD_OU As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents sw_installiert_beschreibung As ComboBox
    Friend WithEvents sw_installiert_version As ComboBox
    Friend WithEvents Button1 As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents AD_AccountDisabled_3 As RadioButton
    Friend WithEvents AD_AccountDisabled_2 As RadioButton
    Friend WithEvents AD_AccountDisabled_1 As RadioButton
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents RadioButton1 As RadioButton
    Friend WithEvents workstation As RadioButton
    Friend WithEvents server As RadioButton
    Friend WithEvents Label4 As Label
    Friend WithEvents betriebsystem As ComboBox
    Friend WithEvents Modell As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents OSArchitecture_all_rb As RadioButton
    Friend WithEvents OSArchitecture_64bit_rb As RadioButton
    Friend WithEvents OSArchitecture_32bit_rb As RadioButton
    Friend WithEvents sw_nicht_installiert_beschreibung As ComboBox
    Friend WithEvents sw_nicht_installiert_version As ComboBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents Framework_46 As RadioButton
    Friend WithEvents Framework_45 As RadioButton
    Friend WithEvents Framework_35 As RadioButton
    Friend WithEvents Framework_2 As RadioButton
    Friend WithEvents Framework_0 As RadioButton
    Friend WithEvents Framework_1 As RadioButton
End Class
