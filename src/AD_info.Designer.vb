<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ad_info
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ad_info))
        Me.Computername = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.computer_created = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.computer_changed = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.computer_Description = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.computer_Location = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.computer_distinguishedname = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.computer_OU = New System.Windows.Forms.TextBox()
        Me.computer_Accountdisabled = New System.Windows.Forms.CheckBox()
        Me.user_Accountdisabled = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.user_ou = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.user_distinguishedname = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.user_location = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.user_description = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.user_changed = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.user_created = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Username = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.user_Loginscript = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.user_LastLogon = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.User_PasswordExpirationDate = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.User_PasswordAge = New System.Windows.Forms.TextBox()
        Me.user_BadPasswordAttempts_text = New System.Windows.Forms.Label()
        Me.user_BadPasswordAttempts = New System.Windows.Forms.TextBox()
        Me.user_pwd_verify = New System.Windows.Forms.Button()
        Me.User_pwd = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.IsAccountLocked = New System.Windows.Forms.CheckBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Computername
        '
        Me.Computername.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Computername.Location = New System.Drawing.Point(33, 42)
        Me.Computername.Name = "Computername"
        Me.Computername.Size = New System.Drawing.Size(230, 21)
        Me.Computername.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.Navy
        Me.Label1.Location = New System.Drawing.Point(34, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Computername"
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.Navy
        Me.Label2.Location = New System.Drawing.Point(286, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Created"
        '
        'computer_created
        '
        Me.computer_created.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.computer_created.Location = New System.Drawing.Point(285, 42)
        Me.computer_created.Name = "computer_created"
        Me.computer_created.Size = New System.Drawing.Size(166, 21)
        Me.computer_created.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.Navy
        Me.Label3.Location = New System.Drawing.Point(473, 26)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Changed"
        '
        'computer_changed
        '
        Me.computer_changed.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.computer_changed.Location = New System.Drawing.Point(476, 42)
        Me.computer_changed.Name = "computer_changed"
        Me.computer_changed.Size = New System.Drawing.Size(166, 21)
        Me.computer_changed.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.ForeColor = System.Drawing.Color.Navy
        Me.Label4.Location = New System.Drawing.Point(34, 126)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(91, 20)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Description"
        '
        'computer_Description
        '
        Me.computer_Description.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.computer_Description.Location = New System.Drawing.Point(33, 149)
        Me.computer_Description.Name = "computer_Description"
        Me.computer_Description.Size = New System.Drawing.Size(377, 21)
        Me.computer_Description.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.ForeColor = System.Drawing.Color.Navy
        Me.Label5.Location = New System.Drawing.Point(430, 133)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Location"
        '
        'computer_Location
        '
        Me.computer_Location.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.computer_Location.Location = New System.Drawing.Point(433, 149)
        Me.computer_Location.Name = "computer_Location"
        Me.computer_Location.Size = New System.Drawing.Size(209, 21)
        Me.computer_Location.TabIndex = 8
        '
        'Label6
        '
        Me.Label6.ForeColor = System.Drawing.Color.Navy
        Me.Label6.Location = New System.Drawing.Point(34, 184)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(144, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Distinguishedname"
        '
        'computer_distinguishedname
        '
        Me.computer_distinguishedname.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.computer_distinguishedname.Location = New System.Drawing.Point(33, 200)
        Me.computer_distinguishedname.Name = "computer_distinguishedname"
        Me.computer_distinguishedname.Size = New System.Drawing.Size(377, 21)
        Me.computer_distinguishedname.TabIndex = 10
        '
        'Label7
        '
        Me.Label7.ForeColor = System.Drawing.Color.Navy
        Me.Label7.Location = New System.Drawing.Point(34, 72)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(27, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "OU"
        '
        'computer_OU
        '
        Me.computer_OU.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.computer_OU.Location = New System.Drawing.Point(33, 88)
        Me.computer_OU.Name = "computer_OU"
        Me.computer_OU.Size = New System.Drawing.Size(417, 21)
        Me.computer_OU.TabIndex = 12
        '
        'computer_Accountdisabled
        '
        Me.computer_Accountdisabled.ForeColor = System.Drawing.Color.Navy
        Me.computer_Accountdisabled.Location = New System.Drawing.Point(691, 39)
        Me.computer_Accountdisabled.Name = "computer_Accountdisabled"
        Me.computer_Accountdisabled.Size = New System.Drawing.Size(90, 17)
        Me.computer_Accountdisabled.TabIndex = 14
        Me.computer_Accountdisabled.Text = "Deaktiviert"
        Me.computer_Accountdisabled.UseVisualStyleBackColor = True
        '
        'user_Accountdisabled
        '
        Me.user_Accountdisabled.ForeColor = System.Drawing.Color.Navy
        Me.user_Accountdisabled.Location = New System.Drawing.Point(691, 266)
        Me.user_Accountdisabled.Name = "user_Accountdisabled"
        Me.user_Accountdisabled.Size = New System.Drawing.Size(90, 17)
        Me.user_Accountdisabled.TabIndex = 29
        Me.user_Accountdisabled.Text = "Deaktiviert"
        Me.user_Accountdisabled.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.ForeColor = System.Drawing.Color.Navy
        Me.Label8.Location = New System.Drawing.Point(34, 299)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(27, 13)
        Me.Label8.TabIndex = 28
        Me.Label8.Text = "OU"
        '
        'user_ou
        '
        Me.user_ou.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.user_ou.Location = New System.Drawing.Point(33, 315)
        Me.user_ou.Name = "user_ou"
        Me.user_ou.Size = New System.Drawing.Size(417, 21)
        Me.user_ou.TabIndex = 27
        '
        'Label9
        '
        Me.Label9.ForeColor = System.Drawing.Color.Navy
        Me.Label9.Location = New System.Drawing.Point(34, 411)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(134, 13)
        Me.Label9.TabIndex = 26
        Me.Label9.Text = "Distinguishedname"
        '
        'user_distinguishedname
        '
        Me.user_distinguishedname.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.user_distinguishedname.Location = New System.Drawing.Point(33, 427)
        Me.user_distinguishedname.Name = "user_distinguishedname"
        Me.user_distinguishedname.Size = New System.Drawing.Size(377, 21)
        Me.user_distinguishedname.TabIndex = 25
        '
        'Label10
        '
        Me.Label10.ForeColor = System.Drawing.Color.Navy
        Me.Label10.Location = New System.Drawing.Point(430, 360)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 13)
        Me.Label10.TabIndex = 24
        Me.Label10.Text = "Location"
        '
        'user_location
        '
        Me.user_location.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.user_location.Location = New System.Drawing.Point(433, 376)
        Me.user_location.Name = "user_location"
        Me.user_location.Size = New System.Drawing.Size(209, 21)
        Me.user_location.TabIndex = 23
        '
        'Label11
        '
        Me.Label11.ForeColor = System.Drawing.Color.Navy
        Me.Label11.Location = New System.Drawing.Point(34, 360)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(112, 13)
        Me.Label11.TabIndex = 22
        Me.Label11.Text = "Description"
        '
        'user_description
        '
        Me.user_description.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.user_description.Location = New System.Drawing.Point(33, 376)
        Me.user_description.Name = "user_description"
        Me.user_description.Size = New System.Drawing.Size(377, 21)
        Me.user_description.TabIndex = 21
        '
        'Label12
        '
        Me.Label12.ForeColor = System.Drawing.Color.Navy
        Me.Label12.Location = New System.Drawing.Point(477, 253)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(58, 13)
        Me.Label12.TabIndex = 20
        Me.Label12.Text = "Changed"
        '
        'user_changed
        '
        Me.user_changed.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.user_changed.Location = New System.Drawing.Point(476, 269)
        Me.user_changed.Name = "user_changed"
        Me.user_changed.Size = New System.Drawing.Size(166, 21)
        Me.user_changed.TabIndex = 19
        '
        'Label13
        '
        Me.Label13.ForeColor = System.Drawing.Color.Navy
        Me.Label13.Location = New System.Drawing.Point(286, 253)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(51, 13)
        Me.Label13.TabIndex = 18
        Me.Label13.Text = "Created"
        '
        'user_created
        '
        Me.user_created.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.user_created.Location = New System.Drawing.Point(285, 269)
        Me.user_created.Name = "user_created"
        Me.user_created.Size = New System.Drawing.Size(166, 21)
        Me.user_created.TabIndex = 17
        '
        'Label14
        '
        Me.Label14.ForeColor = System.Drawing.Color.Navy
        Me.Label14.Location = New System.Drawing.Point(34, 253)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(91, 13)
        Me.Label14.TabIndex = 16
        Me.Label14.Text = "Username"
        '
        'Username
        '
        Me.Username.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Username.Location = New System.Drawing.Point(33, 269)
        Me.Username.Name = "Username"
        Me.Username.Size = New System.Drawing.Size(230, 21)
        Me.Username.TabIndex = 15
        '
        'Label15
        '
        Me.Label15.ForeColor = System.Drawing.Color.Navy
        Me.Label15.Location = New System.Drawing.Point(477, 299)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(95, 13)
        Me.Label15.TabIndex = 31
        Me.Label15.Text = "loginscript"
        '
        'user_Loginscript
        '
        Me.user_Loginscript.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.user_Loginscript.Location = New System.Drawing.Point(476, 315)
        Me.user_Loginscript.Name = "user_Loginscript"
        Me.user_Loginscript.Size = New System.Drawing.Size(166, 21)
        Me.user_Loginscript.TabIndex = 30
        '
        'Label16
        '
        Me.Label16.ForeColor = System.Drawing.Color.Navy
        Me.Label16.Location = New System.Drawing.Point(34, 464)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(70, 13)
        Me.Label16.TabIndex = 33
        Me.Label16.Text = "Last Logon"
        '
        'user_LastLogon
        '
        Me.user_LastLogon.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.user_LastLogon.Location = New System.Drawing.Point(33, 480)
        Me.user_LastLogon.Name = "user_LastLogon"
        Me.user_LastLogon.Size = New System.Drawing.Size(202, 21)
        Me.user_LastLogon.TabIndex = 32
        '
        'Label17
        '
        Me.Label17.ForeColor = System.Drawing.Color.Navy
        Me.Label17.Location = New System.Drawing.Point(250, 464)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(168, 13)
        Me.Label17.TabIndex = 35
        Me.Label17.Text = "PasswordExpirationDate"
        '
        'User_PasswordExpirationDate
        '
        Me.User_PasswordExpirationDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.User_PasswordExpirationDate.Location = New System.Drawing.Point(248, 480)
        Me.User_PasswordExpirationDate.Name = "User_PasswordExpirationDate"
        Me.User_PasswordExpirationDate.Size = New System.Drawing.Size(202, 21)
        Me.User_PasswordExpirationDate.TabIndex = 34
        '
        'Label18
        '
        Me.Label18.ForeColor = System.Drawing.Color.Navy
        Me.Label18.Location = New System.Drawing.Point(461, 464)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(84, 13)
        Me.Label18.TabIndex = 37
        Me.Label18.Text = "PasswordAge"
        '
        'User_PasswordAge
        '
        Me.User_PasswordAge.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.User_PasswordAge.Location = New System.Drawing.Point(460, 480)
        Me.User_PasswordAge.Name = "User_PasswordAge"
        Me.User_PasswordAge.Size = New System.Drawing.Size(143, 21)
        Me.User_PasswordAge.TabIndex = 36
        '
        'user_BadPasswordAttempts_text
        '
        Me.user_BadPasswordAttempts_text.ForeColor = System.Drawing.Color.Navy
        Me.user_BadPasswordAttempts_text.Location = New System.Drawing.Point(611, 464)
        Me.user_BadPasswordAttempts_text.Name = "user_BadPasswordAttempts_text"
        Me.user_BadPasswordAttempts_text.Size = New System.Drawing.Size(132, 13)
        Me.user_BadPasswordAttempts_text.TabIndex = 39
        Me.user_BadPasswordAttempts_text.Text = "BadPasswordAttempts"
        '
        'user_BadPasswordAttempts
        '
        Me.user_BadPasswordAttempts.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.user_BadPasswordAttempts.Location = New System.Drawing.Point(610, 480)
        Me.user_BadPasswordAttempts.Name = "user_BadPasswordAttempts"
        Me.user_BadPasswordAttempts.Size = New System.Drawing.Size(143, 21)
        Me.user_BadPasswordAttempts.TabIndex = 38
        '
        'user_pwd_verify
        '
        Me.user_pwd_verify.Location = New System.Drawing.Point(159, 534)
        Me.user_pwd_verify.Name = "user_pwd_verify"
        Me.user_pwd_verify.Size = New System.Drawing.Size(75, 25)
        Me.user_pwd_verify.TabIndex = 40
        Me.user_pwd_verify.Text = "Prüfen"
        Me.user_pwd_verify.UseVisualStyleBackColor = True
        '
        'User_pwd
        '
        Me.User_pwd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.User_pwd.Location = New System.Drawing.Point(36, 534)
        Me.User_pwd.Name = "User_pwd"
        Me.User_pwd.Size = New System.Drawing.Size(109, 21)
        Me.User_pwd.TabIndex = 41
        '
        'Label19
        '
        Me.Label19.ForeColor = System.Drawing.Color.Navy
        Me.Label19.Location = New System.Drawing.Point(34, 518)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(70, 13)
        Me.Label19.TabIndex = 42
        Me.Label19.Text = "Password"
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Red
        Me.Label20.Location = New System.Drawing.Point(245, 536)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(498, 23)
        Me.Label20.TabIndex = 43
        Me.Label20.Text = "BadPasswordAttempt wird bei falschen Password erhöht!"
        '
        'IsAccountLocked
        '
        Me.IsAccountLocked.ForeColor = System.Drawing.Color.Navy
        Me.IsAccountLocked.Location = New System.Drawing.Point(691, 376)
        Me.IsAccountLocked.Name = "IsAccountLocked"
        Me.IsAccountLocked.Size = New System.Drawing.Size(90, 17)
        Me.IsAccountLocked.TabIndex = 44
        Me.IsAccountLocked.Text = "Locked"
        Me.IsAccountLocked.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(691, 399)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 25)
        Me.Button1.TabIndex = 45
        Me.Button1.Text = "Unlock"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ad_info
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(805, 634)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.IsAccountLocked)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.User_pwd)
        Me.Controls.Add(Me.user_pwd_verify)
        Me.Controls.Add(Me.user_BadPasswordAttempts_text)
        Me.Controls.Add(Me.user_BadPasswordAttempts)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.User_PasswordAge)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.User_PasswordExpirationDate)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.user_LastLogon)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.user_Loginscript)
        Me.Controls.Add(Me.user_Accountdisabled)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.user_ou)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.user_distinguishedname)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.user_location)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.user_description)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.user_changed)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.user_created)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Username)
        Me.Controls.Add(Me.computer_Accountdisabled)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.computer_OU)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.computer_distinguishedname)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.computer_Location)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.computer_Description)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.computer_changed)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.computer_created)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Computername)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ad_info"
        Me.Text = "AD Info"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Computername As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents computer_created As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents computer_changed As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents computer_Description As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents computer_Location As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents computer_distinguishedname As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents computer_OU As System.Windows.Forms.TextBox
    Friend WithEvents computer_Accountdisabled As System.Windows.Forms.CheckBox
    Friend WithEvents user_Accountdisabled As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents user_ou As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents user_distinguishedname As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents user_location As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents user_description As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents user_changed As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents user_created As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Username As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents user_Loginscript As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents user_LastLogon As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents User_PasswordExpirationDate As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents User_PasswordAge As System.Windows.Forms.TextBox
    Friend WithEvents user_BadPasswordAttempts_text As System.Windows.Forms.Label
    Friend WithEvents user_BadPasswordAttempts As System.Windows.Forms.TextBox
    Friend WithEvents user_pwd_verify As System.Windows.Forms.Button
    Friend WithEvents User_pwd As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents IsAccountLocked As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
