<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class group_add
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(group_add))
        Me.User = New System.Windows.Forms.TextBox()
        Me.Username_lbl = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Domain = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.user_cbo = New System.Windows.Forms.ComboBox()
        Me.user_cbo_text = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'User
        '
        Me.User.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.User.ForeColor = System.Drawing.Color.Black
        Me.User.Location = New System.Drawing.Point(12, 130)
        Me.User.Name = "User"
        Me.User.Size = New System.Drawing.Size(264, 23)
        Me.User.TabIndex = 0
        '
        'Username_lbl
        '
        Me.Username_lbl.Location = New System.Drawing.Point(9, 114)
        Me.Username_lbl.Name = "Username_lbl"
        Me.Username_lbl.Size = New System.Drawing.Size(163, 13)
        Me.Username_lbl.TabIndex = 1
        Me.Username_lbl.Text = "Benutzername (lokal)"
        '
        'Button1
        '
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(12, 180)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(112, 32)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(9, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(163, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Domain"
        '
        'Domain
        '
        Me.Domain.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Domain.ForeColor = System.Drawing.Color.Black
        Me.Domain.Location = New System.Drawing.Point(12, 27)
        Me.Domain.Name = "Domain"
        Me.Domain.Size = New System.Drawing.Size(264, 23)
        Me.Domain.TabIndex = 3
        '
        'Button2
        '
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(164, 180)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(112, 32)
        Me.Button2.TabIndex = 5
        Me.Button2.Text = "Abbrechen"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'user_cbo
        '
        Me.user_cbo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.user_cbo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.user_cbo.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.user_cbo.FormattingEnabled = True
        Me.user_cbo.Location = New System.Drawing.Point(12, 73)
        Me.user_cbo.Name = "user_cbo"
        Me.user_cbo.Size = New System.Drawing.Size(264, 24)
        Me.user_cbo.TabIndex = 6
        '
        'user_cbo_text
        '
        Me.user_cbo_text.Location = New System.Drawing.Point(9, 57)
        Me.user_cbo_text.Name = "user_cbo_text"
        Me.user_cbo_text.Size = New System.Drawing.Size(163, 13)
        Me.user_cbo_text.TabIndex = 8
        Me.user_cbo_text.Text = "Benutzername (Domain)"
        '
        'admin_add
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(289, 221)
        Me.Controls.Add(Me.user_cbo_text)
        Me.Controls.Add(Me.user_cbo)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Domain)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Username_lbl)
        Me.Controls.Add(Me.User)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Navy
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "admin_add"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "admin_add"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents User As TextBox
    Friend WithEvents Username_lbl As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents Domain As TextBox
    Friend WithEvents Button2 As Button
    Friend WithEvents user_cbo As ComboBox
    Friend WithEvents user_cbo_text As Label
End Class
