<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class domain_user_einlesen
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
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Domain As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents domain_user As System.Windows.Forms.DataGrid
    Friend WithEvents domain_computer As System.Windows.Forms.DataGrid
    Friend WithEvents domain_groups As System.Windows.Forms.DataGrid
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents domain_domainadmins As System.Windows.Forms.DataGrid
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(domain_user_einlesen))
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Domain = New System.Windows.Forms.TextBox()
        Me.domain_user = New System.Windows.Forms.DataGrid()
        Me.domain_computer = New System.Windows.Forms.DataGrid()
        Me.domain_groups = New System.Windows.Forms.DataGrid()
        Me.domain_domainadmins = New System.Windows.Forms.DataGrid()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        CType(Me.domain_user, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.domain_computer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.domain_groups, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.domain_domainadmins, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.Navy
        Me.Button1.Location = New System.Drawing.Point(280, 21)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(160, 32)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "Jetzt einlesen"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Navy
        Me.Label1.Location = New System.Drawing.Point(16, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(208, 16)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Domain eingeben"
        '
        'Domain
        '
        Me.Domain.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Domain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Domain.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Domain.Location = New System.Drawing.Point(16, 29)
        Me.Domain.Name = "Domain"
        Me.Domain.Size = New System.Drawing.Size(240, 23)
        Me.Domain.TabIndex = 0
        '
        'domain_user
        '
        Me.domain_user.BackgroundColor = System.Drawing.Color.White
        Me.domain_user.CaptionVisible = False
        Me.domain_user.DataMember = ""
        Me.domain_user.FlatMode = True
        Me.domain_user.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.domain_user.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.domain_user.Location = New System.Drawing.Point(4, 30)
        Me.domain_user.Name = "domain_user"
        Me.domain_user.ReadOnly = True
        Me.domain_user.Size = New System.Drawing.Size(967, 485)
        Me.domain_user.TabIndex = 8
        '
        'domain_computer
        '
        Me.domain_computer.AllowNavigation = False
        Me.domain_computer.BackgroundColor = System.Drawing.Color.White
        Me.domain_computer.CaptionVisible = False
        Me.domain_computer.DataMember = ""
        Me.domain_computer.FlatMode = True
        Me.domain_computer.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.domain_computer.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.domain_computer.Location = New System.Drawing.Point(4, 30)
        Me.domain_computer.Name = "domain_computer"
        Me.domain_computer.ReadOnly = True
        Me.domain_computer.Size = New System.Drawing.Size(962, 485)
        Me.domain_computer.TabIndex = 10
        '
        'domain_groups
        '
        Me.domain_groups.AllowNavigation = False
        Me.domain_groups.BackgroundColor = System.Drawing.Color.White
        Me.domain_groups.CaptionVisible = False
        Me.domain_groups.DataMember = ""
        Me.domain_groups.FlatMode = True
        Me.domain_groups.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.domain_groups.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.domain_groups.Location = New System.Drawing.Point(4, 30)
        Me.domain_groups.Name = "domain_groups"
        Me.domain_groups.ReadOnly = True
        Me.domain_groups.Size = New System.Drawing.Size(959, 488)
        Me.domain_groups.TabIndex = 11
        '
        'domain_domainadmins
        '
        Me.domain_domainadmins.AllowNavigation = False
        Me.domain_domainadmins.BackgroundColor = System.Drawing.Color.White
        Me.domain_domainadmins.CaptionVisible = False
        Me.domain_domainadmins.DataMember = ""
        Me.domain_domainadmins.FlatMode = True
        Me.domain_domainadmins.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.domain_domainadmins.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.domain_domainadmins.Location = New System.Drawing.Point(4, 30)
        Me.domain_domainadmins.Name = "domain_domainadmins"
        Me.domain_domainadmins.ReadOnly = True
        Me.domain_domainadmins.Size = New System.Drawing.Size(968, 467)
        Me.domain_domainadmins.TabIndex = 12
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Navy
        Me.Label2.Location = New System.Drawing.Point(848, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 13)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Computer"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Navy
        Me.Label3.Location = New System.Drawing.Point(874, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(97, 13)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Domain Admins"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Navy
        Me.Label5.Location = New System.Drawing.Point(884, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(33, 13)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "User"
        '
        'Button3
        '
        Me.Button3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Image = My.Resources.Resources.cut
        Me.Button3.Location = New System.Drawing.Point(918, 6)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(50, 24)
        Me.Button3.TabIndex = 16
        '
        'Button2
        '
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Image = My.Resources.Resources.cut
        Me.Button2.Location = New System.Drawing.Point(923, 6)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(45, 24)
        Me.Button2.TabIndex = 9
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(16, 70)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(982, 547)
        Me.TabControl1.TabIndex = 18
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.domain_user)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.Button2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(974, 518)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "User"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Button3)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.domain_computer)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(974, 518)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Computer"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.domain_groups)
        Me.TabPage3.Location = New System.Drawing.Point(4, 25)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(974, 518)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Groups"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.domain_domainadmins)
        Me.TabPage4.Controls.Add(Me.Label3)
        Me.TabPage4.Location = New System.Drawing.Point(4, 25)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(974, 518)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Domain Admins"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'domain_user_einlesen
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1010, 644)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Domain)
        Me.Controls.Add(Me.Button1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "domain_user_einlesen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Domain"
        CType(Me.domain_user, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.domain_computer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.domain_groups, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.domain_domainadmins, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
