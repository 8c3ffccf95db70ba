Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Button_eventvwr = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.programm_starten_text = New System.Windows.Forms.TextBox()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.user = New System.Windows.Forms.TextBox()
        Me.pwd = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.Net = New System.Windows.Forms.DataGrid()
        Me.Context_Allgemein = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.drive = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.sql_username = New System.Windows.Forms.TextBox()
        Me.sql_username_text = New System.Windows.Forms.Label()
        Me.sql_computername_text = New System.Windows.Forms.Label()
        Me.sql_computername = New System.Windows.Forms.TextBox()
        Me.Files = New System.Windows.Forms.ListBox()
        Me.copy_folder = New System.Windows.Forms.TextBox()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.Context_Services = New System.Windows.Forms.ContextMenu()
        Me.MenuItem15 = New System.Windows.Forms.MenuItem()
        Me.MenuItem16 = New System.Windows.Forms.MenuItem()
        Me.MenuItem13 = New System.Windows.Forms.MenuItem()
        Me.MenuItem14 = New System.Windows.Forms.MenuItem()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.sw = New System.Windows.Forms.DataGrid()
        Me.Context_Software = New System.Windows.Forms.ContextMenu()
        Me.MenuItem12 = New System.Windows.Forms.MenuItem()
        Me.TabPage_Patches = New System.Windows.Forms.TabPage()
        Me.Patches = New System.Windows.Forms.DataGrid()
        Me.TabPage_Printer = New System.Windows.Forms.TabPage()
        Me.Drucker = New System.Windows.Forms.DataGrid()
        Me.tabPage_Shares = New System.Windows.Forms.TabPage()
        Me.shares = New System.Windows.Forms.DataGrid()
        Me.TapPage_Laufwerke = New System.Windows.Forms.TabPage()
        Me.Laufwerke = New System.Windows.Forms.DataGrid()
        Me.TabPage_partitions = New System.Windows.Forms.TabPage()
        Me.Partitions = New System.Windows.Forms.DataGrid()
        Me.TabPage_disks = New System.Windows.Forms.TabPage()
        Me.disks = New System.Windows.Forms.DataGrid()
        Me.TapPage_Services = New System.Windows.Forms.TabPage()
        Me.Services = New System.Windows.Forms.DataGrid()
        Me.TabPage_autostart = New System.Windows.Forms.TabPage()
        Me.Autostart = New System.Windows.Forms.DataGrid()
        Me.TabPage_user = New System.Windows.Forms.TabPage()
        Me.User1 = New System.Windows.Forms.DataGrid()
        Me.TabPage_Admins = New System.Windows.Forms.TabPage()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Admins = New System.Windows.Forms.DataGrid()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.admin_add_btn = New System.Windows.Forms.Button()
        Me.Tabpage_RD_Users = New System.Windows.Forms.TabPage()
        Me.RD_User_delete_lbl = New System.Windows.Forms.Label()
        Me.RD_User_add_lbl = New System.Windows.Forms.Label()
        Me.RD_Users = New System.Windows.Forms.DataGrid()
        Me.RD_User_delete_btn = New System.Windows.Forms.Button()
        Me.RD_User_add_btn = New System.Windows.Forms.Button()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.psexec_tbx = New System.Windows.Forms.TextBox()
        Me.psexec_cbo = New System.Windows.Forms.ComboBox()
        Me.psexec_btn = New System.Windows.Forms.Button()
        Me.programm_hidden = New System.Windows.Forms.CheckBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.msi_options_text = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.msi_text = New System.Windows.Forms.TextBox()
        Me.msi_btn = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.sw_install_cbo = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Registry = New System.Windows.Forms.TabPage()
        Me.reg_info = New System.Windows.Forms.TextBox()
        Me.reg_pfad_back = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.reg_typ = New System.Windows.Forms.ComboBox()
        Me.reg_Liste = New System.Windows.Forms.ListBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Reg_anzeigen = New System.Windows.Forms.Button()
        Me.Reg_Wert = New System.Windows.Forms.TextBox()
        Me.Reg_Key = New System.Windows.Forms.TextBox()
        Me.Reg_pfad = New System.Windows.Forms.TextBox()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.Profiles_tab = New System.Windows.Forms.TabPage()
        Me.Profiles = New System.Windows.Forms.DataGrid()
        Me.Context_Profiles = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.PNP = New System.Windows.Forms.DataGrid()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.Outlook = New System.Windows.Forms.DataGrid()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.CI_hidden = New System.Windows.Forms.CheckBox()
        Me.CI_Source = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.CI_programm = New System.Windows.Forms.TextBox()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.Status = New System.Windows.Forms.Label()
        Me.db_suchen_text = New System.Windows.Forms.Label()
        Me.computer = New System.Windows.Forms.ListView()
        Me.Name1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Betriebsystem = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.computer_anzahl = New System.Windows.Forms.Label()
        Me.Timer_laden = New System.Windows.Forms.Timer(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.sql_ipadress = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.sql_erreicht_egal = New System.Windows.Forms.RadioButton()
        Me.sql_erreicht_datum = New System.Windows.Forms.DateTimePicker()
        Me.sql_erreicht_nein = New System.Windows.Forms.RadioButton()
        Me.sql_erreicht = New System.Windows.Forms.RadioButton()
        Me.Context_computer = New System.Windows.Forms.ContextMenu()
        Me.MenuItem17 = New System.Windows.Forms.MenuItem()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.sql_text = New System.Windows.Forms.TextBox()
        Me.AD_Accountdisabled = New System.Windows.Forms.CheckBox()
        Me.Bemerkung = New System.Windows.Forms.TextBox()
        Me.Bemerkung_text = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.AD_AccountEnabled = New System.Windows.Forms.CheckBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.DateiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EinstellungenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.BeendenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComputerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComputerHinzufügenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComputerVonDomainHinzufügenAbgleichenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.SelektierteComputerLöschenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ErmittelteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.AngemeldeteBenutzerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UhrzeitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DomainToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ADUserComputerGruppenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComputerAusDomainToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EinlesenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WerteEinlesenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WerteEinelsenselektierteComputerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.DomainEinlesenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DiversesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LastDetectedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfoToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.sql_alle = New System.Windows.Forms.Button()
        Me.psexec_clipboard_btn = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        CType(Me.Net, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.sw, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_Patches.SuspendLayout()
        CType(Me.Patches, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_Printer.SuspendLayout()
        CType(Me.Drucker, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPage_Shares.SuspendLayout()
        CType(Me.shares, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TapPage_Laufwerke.SuspendLayout()
        CType(Me.Laufwerke, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_partitions.SuspendLayout()
        CType(Me.Partitions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_disks.SuspendLayout()
        CType(Me.disks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TapPage_Services.SuspendLayout()
        CType(Me.Services, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_autostart.SuspendLayout()
        CType(Me.Autostart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_user.SuspendLayout()
        CType(Me.User1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_Admins.SuspendLayout()
        CType(Me.Admins, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tabpage_RD_Users.SuspendLayout()
        CType(Me.RD_Users, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.Registry.SuspendLayout()
        Me.Profiles_tab.SuspendLayout()
        CType(Me.Profiles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Context_Profiles.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        CType(Me.PNP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage5.SuspendLayout()
        CType(Me.Outlook, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage6.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button_eventvwr
        '
        Me.Button_eventvwr.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_eventvwr.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_eventvwr.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_eventvwr.ForeColor = System.Drawing.Color.Navy
        Me.Button_eventvwr.Location = New System.Drawing.Point(888, 225)
        Me.Button_eventvwr.Name = "Button_eventvwr"
        Me.Button_eventvwr.Size = New System.Drawing.Size(120, 32)
        Me.Button_eventvwr.TabIndex = 18
        Me.Button_eventvwr.Text = "Eventviewer"
        '
        'Button2
        '
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.Navy
        Me.Button2.Location = New System.Drawing.Point(888, 265)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(120, 32)
        Me.Button2.TabIndex = 19
        Me.Button2.Text = "Explorer"
        '
        'Button3
        '
        Me.Button3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.ForeColor = System.Drawing.Color.Navy
        Me.Button3.Location = New System.Drawing.Point(888, 305)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(120, 32)
        Me.Button3.TabIndex = 20
        Me.Button3.Text = "Reboot"
        '
        'Button4
        '
        Me.Button4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.ForeColor = System.Drawing.Color.Navy
        Me.Button4.Location = New System.Drawing.Point(845, 81)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(120, 32)
        Me.Button4.TabIndex = 21
        Me.Button4.Text = "Prozess starten"
        '
        'programm_starten_text
        '
        Me.programm_starten_text.BackColor = System.Drawing.Color.White
        Me.programm_starten_text.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.programm_starten_text.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.programm_starten_text.Location = New System.Drawing.Point(395, 92)
        Me.programm_starten_text.Name = "programm_starten_text"
        Me.programm_starten_text.Size = New System.Drawing.Size(370, 21)
        Me.programm_starten_text.TabIndex = 22
        Me.programm_starten_text.Text = "notepad.exe"
        '
        'Button6
        '
        Me.Button6.AccessibleDescription = ""
        Me.Button6.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button6.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.ForeColor = System.Drawing.Color.White
        Me.Button6.Location = New System.Drawing.Point(763, 39)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(248, 32)
        Me.Button6.TabIndex = 2
        Me.Button6.Text = "Werte jetzt einlesen"
        Me.Button6.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label4.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Navy
        Me.Label4.Location = New System.Drawing.Point(14, 36)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(104, 16)
        Me.Label4.TabIndex = 38
        Me.Label4.Text = "Computer wählen"
        '
        'user
        '
        Me.user.BackColor = System.Drawing.Color.White
        Me.user.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.user.Location = New System.Drawing.Point(33, 32)
        Me.user.Name = "user"
        Me.user.Size = New System.Drawing.Size(111, 21)
        Me.user.TabIndex = 39
        '
        'pwd
        '
        Me.pwd.BackColor = System.Drawing.Color.White
        Me.pwd.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pwd.Location = New System.Drawing.Point(150, 31)
        Me.pwd.Name = "pwd"
        Me.pwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.pwd.Size = New System.Drawing.Size(89, 21)
        Me.pwd.TabIndex = 41
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButton2)
        Me.GroupBox1.Controls.Add(Me.user)
        Me.GroupBox1.Controls.Add(Me.pwd)
        Me.GroupBox1.Controls.Add(Me.RadioButton1)
        Me.GroupBox1.Location = New System.Drawing.Point(763, 68)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(248, 72)
        Me.GroupBox1.TabIndex = 42
        Me.GroupBox1.TabStop = False
        '
        'RadioButton2
        '
        Me.RadioButton2.Location = New System.Drawing.Point(16, 31)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(16, 24)
        Me.RadioButton2.TabIndex = 1
        '
        'RadioButton1
        '
        Me.RadioButton1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton1.ForeColor = System.Drawing.Color.Navy
        Me.RadioButton1.Location = New System.Drawing.Point(16, 9)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(128, 24)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.Text = "als aktueller User"
        '
        'Net
        '
        Me.Net.CaptionFont = New System.Drawing.Font("Verdana", 6.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Net.CaptionVisible = False
        Me.Net.ContextMenuStrip = Me.Context_Allgemein
        Me.Net.DataMember = ""
        Me.Net.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Net.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.Net.Location = New System.Drawing.Point(0, 0)
        Me.Net.Name = "Net"
        Me.Net.Size = New System.Drawing.Size(993, 230)
        Me.Net.TabIndex = 49
        '
        'Context_Allgemein
        '
        Me.Context_Allgemein.Name = "Context_Allgemein"
        Me.Context_Allgemein.Size = New System.Drawing.Size(61, 4)
        '
        'Button1
        '
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.Navy
        Me.Button1.Location = New System.Drawing.Point(888, 185)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(120, 32)
        Me.Button1.TabIndex = 50
        Me.Button1.Text = "Prozesse anzeigen"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Navy
        Me.Label2.Location = New System.Drawing.Point(760, 233)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 24)
        Me.Label2.TabIndex = 52
        Me.Label2.Text = "Ereignisanzeige"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Navy
        Me.Label6.Location = New System.Drawing.Point(24, 29)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 11)
        Me.Label6.TabIndex = 54
        Me.Label6.Text = "Shutdown"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Navy
        Me.Label7.Location = New System.Drawing.Point(760, 185)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(128, 32)
        Me.Label7.TabIndex = 55
        Me.Label7.Text = "Prozesse      anzeigen/beenden"
        '
        'Button5
        '
        Me.Button5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.ForeColor = System.Drawing.Color.Navy
        Me.Button5.Location = New System.Drawing.Point(888, 345)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(120, 32)
        Me.Button5.TabIndex = 58
        Me.Button5.Text = "Remote Desktop"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Navy
        Me.Label8.Location = New System.Drawing.Point(760, 353)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(112, 16)
        Me.Label8.TabIndex = 60
        Me.Label8.Text = "Remote Desktop"
        '
        'drive
        '
        Me.drive.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.drive.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.drive.Location = New System.Drawing.Point(760, 273)
        Me.drive.Name = "drive"
        Me.drive.Size = New System.Drawing.Size(120, 21)
        Me.drive.TabIndex = 61
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadioButton3)
        Me.GroupBox2.Controls.Add(Me.RadioButton4)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Location = New System.Drawing.Point(760, 297)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(120, 48)
        Me.GroupBox2.TabIndex = 43
        Me.GroupBox2.TabStop = False
        '
        'RadioButton3
        '
        Me.RadioButton3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RadioButton3.Location = New System.Drawing.Point(9, 29)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(16, 16)
        Me.RadioButton3.TabIndex = 1
        '
        'RadioButton4
        '
        Me.RadioButton4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RadioButton4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton4.ForeColor = System.Drawing.Color.Navy
        Me.RadioButton4.Location = New System.Drawing.Point(9, 6)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(80, 24)
        Me.RadioButton4.TabIndex = 0
        Me.RadioButton4.Text = "Reboot"
        '
        'sql_username
        '
        Me.sql_username.BackColor = System.Drawing.Color.White
        Me.sql_username.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.sql_username.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sql_username.Location = New System.Drawing.Point(14, 425)
        Me.sql_username.Name = "sql_username"
        Me.sql_username.Size = New System.Drawing.Size(176, 23)
        Me.sql_username.TabIndex = 4
        Me.sql_username.Visible = False
        '
        'sql_username_text
        '
        Me.sql_username_text.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sql_username_text.ForeColor = System.Drawing.Color.Navy
        Me.sql_username_text.Location = New System.Drawing.Point(14, 410)
        Me.sql_username_text.Name = "sql_username_text"
        Me.sql_username_text.Size = New System.Drawing.Size(152, 10)
        Me.sql_username_text.TabIndex = 71
        Me.sql_username_text.Text = "Username"
        Me.sql_username_text.Visible = False
        '
        'sql_computername_text
        '
        Me.sql_computername_text.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sql_computername_text.ForeColor = System.Drawing.Color.Navy
        Me.sql_computername_text.Location = New System.Drawing.Point(15, 369)
        Me.sql_computername_text.Name = "sql_computername_text"
        Me.sql_computername_text.Size = New System.Drawing.Size(152, 13)
        Me.sql_computername_text.TabIndex = 73
        Me.sql_computername_text.Text = "Computername"
        Me.sql_computername_text.Visible = False
        '
        'sql_computername
        '
        Me.sql_computername.BackColor = System.Drawing.Color.White
        Me.sql_computername.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.sql_computername.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sql_computername.Location = New System.Drawing.Point(15, 384)
        Me.sql_computername.Name = "sql_computername"
        Me.sql_computername.Size = New System.Drawing.Size(176, 23)
        Me.sql_computername.TabIndex = 3
        Me.sql_computername.Visible = False
        '
        'Files
        '
        Me.Files.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Files.Location = New System.Drawing.Point(64, 23)
        Me.Files.Name = "Files"
        Me.Files.Size = New System.Drawing.Size(267, 41)
        Me.Files.TabIndex = 74
        '
        'copy_folder
        '
        Me.copy_folder.BackColor = System.Drawing.Color.White
        Me.copy_folder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.copy_folder.Location = New System.Drawing.Point(395, 39)
        Me.copy_folder.Name = "copy_folder"
        Me.copy_folder.Size = New System.Drawing.Size(434, 21)
        Me.copy_folder.TabIndex = 77
        '
        'Button12
        '
        Me.Button12.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button12.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button12.ForeColor = System.Drawing.Color.Navy
        Me.Button12.Location = New System.Drawing.Point(845, 31)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(120, 32)
        Me.Button12.TabIndex = 79
        Me.Button12.Text = "Kopieren"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Navy
        Me.Label1.Location = New System.Drawing.Point(400, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(157, 16)
        Me.Label1.TabIndex = 80
        Me.Label1.Text = "Zielordner"
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(600, 107)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(120, 32)
        Me.Button13.TabIndex = 81
        Me.Button13.Text = "Button13"
        Me.Button13.Visible = False
        '
        'TabControl1
        '
        Me.TabControl1.ContextMenu = Me.Context_Services
        Me.TabControl1.ContextMenuStrip = Me.Context_Allgemein
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage_Patches)
        Me.TabControl1.Controls.Add(Me.TabPage_Printer)
        Me.TabControl1.Controls.Add(Me.tabPage_Shares)
        Me.TabControl1.Controls.Add(Me.TapPage_Laufwerke)
        Me.TabControl1.Controls.Add(Me.TabPage_partitions)
        Me.TabControl1.Controls.Add(Me.TabPage_disks)
        Me.TabControl1.Controls.Add(Me.TapPage_Services)
        Me.TabControl1.Controls.Add(Me.TabPage_autostart)
        Me.TabControl1.Controls.Add(Me.TabPage_user)
        Me.TabControl1.Controls.Add(Me.TabPage_Admins)
        Me.TabControl1.Controls.Add(Me.Tabpage_RD_Users)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.Registry)
        Me.TabControl1.Controls.Add(Me.Profiles_tab)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Location = New System.Drawing.Point(7, 540)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1001, 259)
        Me.TabControl1.TabIndex = 84
        '
        'Context_Services
        '
        Me.Context_Services.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem15, Me.MenuItem16, Me.MenuItem13, Me.MenuItem14})
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 0
        Me.MenuItem15.Text = "Status anzeigen"
        '
        'MenuItem16
        '
        Me.MenuItem16.Index = 1
        Me.MenuItem16.Text = "-"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 2
        Me.MenuItem13.Text = "Service starten"
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 3
        Me.MenuItem14.Text = "Service stoppen"
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.Transparent
        Me.TabPage1.Controls.Add(Me.Net)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(993, 233)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Netzwerk"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.sw)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(993, 233)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Software"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'sw
        '
        Me.sw.CaptionVisible = False
        Me.sw.ContextMenu = Me.Context_Software
        Me.sw.DataMember = ""
        Me.sw.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.sw.Location = New System.Drawing.Point(0, 0)
        Me.sw.Name = "sw"
        Me.sw.Size = New System.Drawing.Size(991, 240)
        Me.sw.TabIndex = 0
        '
        'Context_Software
        '
        Me.Context_Software.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem12})
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 0
        Me.MenuItem12.Text = "Deinstallieren"
        '
        'TabPage_Patches
        '
        Me.TabPage_Patches.Controls.Add(Me.Patches)
        Me.TabPage_Patches.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_Patches.Name = "TabPage_Patches"
        Me.TabPage_Patches.Size = New System.Drawing.Size(993, 233)
        Me.TabPage_Patches.TabIndex = 9
        Me.TabPage_Patches.Text = "Patches"
        Me.TabPage_Patches.UseVisualStyleBackColor = True
        '
        'Patches
        '
        Me.Patches.CaptionVisible = False
        Me.Patches.ContextMenuStrip = Me.Context_Allgemein
        Me.Patches.DataMember = ""
        Me.Patches.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.Patches.Location = New System.Drawing.Point(0, 0)
        Me.Patches.Name = "Patches"
        Me.Patches.Size = New System.Drawing.Size(991, 248)
        Me.Patches.TabIndex = 1
        '
        'TabPage_Printer
        '
        Me.TabPage_Printer.Controls.Add(Me.Drucker)
        Me.TabPage_Printer.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_Printer.Name = "TabPage_Printer"
        Me.TabPage_Printer.Size = New System.Drawing.Size(993, 233)
        Me.TabPage_Printer.TabIndex = 3
        Me.TabPage_Printer.Text = "Drucker"
        Me.TabPage_Printer.UseVisualStyleBackColor = True
        '
        'Drucker
        '
        Me.Drucker.CaptionVisible = False
        Me.Drucker.ContextMenuStrip = Me.Context_Allgemein
        Me.Drucker.DataMember = ""
        Me.Drucker.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.Drucker.Location = New System.Drawing.Point(8, 7)
        Me.Drucker.Name = "Drucker"
        Me.Drucker.Size = New System.Drawing.Size(991, 233)
        Me.Drucker.TabIndex = 1
        '
        'tabPage_Shares
        '
        Me.tabPage_Shares.Controls.Add(Me.shares)
        Me.tabPage_Shares.Location = New System.Drawing.Point(4, 22)
        Me.tabPage_Shares.Name = "tabPage_Shares"
        Me.tabPage_Shares.Size = New System.Drawing.Size(993, 233)
        Me.tabPage_Shares.TabIndex = 4
        Me.tabPage_Shares.Text = "Shares"
        Me.tabPage_Shares.UseVisualStyleBackColor = True
        '
        'shares
        '
        Me.shares.CaptionVisible = False
        Me.shares.DataMember = ""
        Me.shares.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.shares.Location = New System.Drawing.Point(8, 7)
        Me.shares.Name = "shares"
        Me.shares.Size = New System.Drawing.Size(991, 233)
        Me.shares.TabIndex = 2
        '
        'TapPage_Laufwerke
        '
        Me.TapPage_Laufwerke.ContextMenuStrip = Me.Context_Allgemein
        Me.TapPage_Laufwerke.Controls.Add(Me.Laufwerke)
        Me.TapPage_Laufwerke.Location = New System.Drawing.Point(4, 22)
        Me.TapPage_Laufwerke.Name = "TapPage_Laufwerke"
        Me.TapPage_Laufwerke.Size = New System.Drawing.Size(993, 233)
        Me.TapPage_Laufwerke.TabIndex = 5
        Me.TapPage_Laufwerke.Text = "Laufwerke"
        Me.TapPage_Laufwerke.UseVisualStyleBackColor = True
        '
        'Laufwerke
        '
        Me.Laufwerke.CaptionVisible = False
        Me.Laufwerke.DataMember = ""
        Me.Laufwerke.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.Laufwerke.Location = New System.Drawing.Point(8, 7)
        Me.Laufwerke.Name = "Laufwerke"
        Me.Laufwerke.Size = New System.Drawing.Size(991, 233)
        Me.Laufwerke.TabIndex = 2
        '
        'TabPage_partitions
        '
        Me.TabPage_partitions.ContextMenuStrip = Me.Context_Allgemein
        Me.TabPage_partitions.Controls.Add(Me.Partitions)
        Me.TabPage_partitions.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_partitions.Name = "TabPage_partitions"
        Me.TabPage_partitions.Size = New System.Drawing.Size(993, 233)
        Me.TabPage_partitions.TabIndex = 13
        Me.TabPage_partitions.Text = "Partitions"
        Me.TabPage_partitions.UseVisualStyleBackColor = True
        '
        'Partitions
        '
        Me.Partitions.CaptionVisible = False
        Me.Partitions.ContextMenuStrip = Me.Context_Allgemein
        Me.Partitions.DataMember = ""
        Me.Partitions.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.Partitions.Location = New System.Drawing.Point(4, 7)
        Me.Partitions.Name = "Partitions"
        Me.Partitions.Size = New System.Drawing.Size(991, 233)
        Me.Partitions.TabIndex = 3
        '
        'TabPage_disks
        '
        Me.TabPage_disks.ContextMenuStrip = Me.Context_Allgemein
        Me.TabPage_disks.Controls.Add(Me.disks)
        Me.TabPage_disks.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_disks.Name = "TabPage_disks"
        Me.TabPage_disks.Size = New System.Drawing.Size(993, 233)
        Me.TabPage_disks.TabIndex = 12
        Me.TabPage_disks.Text = "Disks"
        Me.TabPage_disks.UseVisualStyleBackColor = True
        '
        'disks
        '
        Me.disks.CaptionVisible = False
        Me.disks.DataMember = ""
        Me.disks.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.disks.Location = New System.Drawing.Point(4, 7)
        Me.disks.Name = "disks"
        Me.disks.Size = New System.Drawing.Size(991, 233)
        Me.disks.TabIndex = 3
        '
        'TapPage_Services
        '
        Me.TapPage_Services.Controls.Add(Me.Services)
        Me.TapPage_Services.Location = New System.Drawing.Point(4, 22)
        Me.TapPage_Services.Name = "TapPage_Services"
        Me.TapPage_Services.Size = New System.Drawing.Size(993, 233)
        Me.TapPage_Services.TabIndex = 6
        Me.TapPage_Services.Text = "Services"
        Me.TapPage_Services.UseVisualStyleBackColor = True
        '
        'Services
        '
        Me.Services.CaptionVisible = False
        Me.Services.DataMember = ""
        Me.Services.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.Services.Location = New System.Drawing.Point(8, 7)
        Me.Services.Name = "Services"
        Me.Services.Size = New System.Drawing.Size(991, 233)
        Me.Services.TabIndex = 3
        '
        'TabPage_autostart
        '
        Me.TabPage_autostart.ContextMenuStrip = Me.Context_Allgemein
        Me.TabPage_autostart.Controls.Add(Me.Autostart)
        Me.TabPage_autostart.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_autostart.Name = "TabPage_autostart"
        Me.TabPage_autostart.Size = New System.Drawing.Size(993, 233)
        Me.TabPage_autostart.TabIndex = 10
        Me.TabPage_autostart.Text = "Autostart"
        Me.TabPage_autostart.UseVisualStyleBackColor = True
        '
        'Autostart
        '
        Me.Autostart.CaptionVisible = False
        Me.Autostart.ContextMenuStrip = Me.Context_Allgemein
        Me.Autostart.DataMember = ""
        Me.Autostart.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.Autostart.Location = New System.Drawing.Point(8, 7)
        Me.Autostart.Name = "Autostart"
        Me.Autostart.Size = New System.Drawing.Size(991, 233)
        Me.Autostart.TabIndex = 4
        '
        'TabPage_user
        '
        Me.TabPage_user.ContextMenuStrip = Me.Context_Allgemein
        Me.TabPage_user.Controls.Add(Me.User1)
        Me.TabPage_user.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_user.Name = "TabPage_user"
        Me.TabPage_user.Size = New System.Drawing.Size(993, 233)
        Me.TabPage_user.TabIndex = 7
        Me.TabPage_user.Text = "User"
        Me.TabPage_user.UseVisualStyleBackColor = True
        '
        'User1
        '
        Me.User1.CaptionVisible = False
        Me.User1.DataMember = ""
        Me.User1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.User1.Location = New System.Drawing.Point(8, 0)
        Me.User1.Name = "User1"
        Me.User1.Size = New System.Drawing.Size(991, 240)
        Me.User1.TabIndex = 3
        '
        'TabPage_Admins
        '
        Me.TabPage_Admins.ContextMenuStrip = Me.Context_Allgemein
        Me.TabPage_Admins.Controls.Add(Me.Label19)
        Me.TabPage_Admins.Controls.Add(Me.Label18)
        Me.TabPage_Admins.Controls.Add(Me.Admins)
        Me.TabPage_Admins.Controls.Add(Me.Button16)
        Me.TabPage_Admins.Controls.Add(Me.admin_add_btn)
        Me.TabPage_Admins.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_Admins.Name = "TabPage_Admins"
        Me.TabPage_Admins.Size = New System.Drawing.Size(993, 233)
        Me.TabPage_Admins.TabIndex = 8
        Me.TabPage_Admins.Text = "Admins"
        Me.TabPage_Admins.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.ForeColor = System.Drawing.Color.Navy
        Me.Label19.Location = New System.Drawing.Point(485, 87)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(267, 18)
        Me.Label19.TabIndex = 7
        Me.Label19.Text = "Administrator entfernen"
        '
        'Label18
        '
        Me.Label18.ForeColor = System.Drawing.Color.Navy
        Me.Label18.Location = New System.Drawing.Point(485, 38)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(267, 18)
        Me.Label18.TabIndex = 6
        Me.Label18.Text = "Administrator hinzufügen"
        '
        'Admins
        '
        Me.Admins.CaptionVisible = False
        Me.Admins.DataMember = ""
        Me.Admins.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.Admins.Location = New System.Drawing.Point(8, 0)
        Me.Admins.Name = "Admins"
        Me.Admins.Size = New System.Drawing.Size(412, 230)
        Me.Admins.TabIndex = 3
        '
        'Button16
        '
        Me.Button16.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button16.Image = My.Resources.Resources.businessman_delete
        Me.Button16.Location = New System.Drawing.Point(439, 73)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(31, 32)
        Me.Button16.TabIndex = 5
        Me.Button16.UseVisualStyleBackColor = True
        '
        'admin_add_btn
        '
        Me.admin_add_btn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.admin_add_btn.Image = My.Resources.Resources.businessman_add
        Me.admin_add_btn.Location = New System.Drawing.Point(439, 24)
        Me.admin_add_btn.Name = "admin_add_btn"
        Me.admin_add_btn.Size = New System.Drawing.Size(31, 32)
        Me.admin_add_btn.TabIndex = 4
        Me.admin_add_btn.UseVisualStyleBackColor = True
        '
        'Tabpage_RD_Users
        '
        Me.Tabpage_RD_Users.Controls.Add(Me.RD_User_delete_lbl)
        Me.Tabpage_RD_Users.Controls.Add(Me.RD_User_add_lbl)
        Me.Tabpage_RD_Users.Controls.Add(Me.RD_Users)
        Me.Tabpage_RD_Users.Controls.Add(Me.RD_User_delete_btn)
        Me.Tabpage_RD_Users.Controls.Add(Me.RD_User_add_btn)
        Me.Tabpage_RD_Users.Location = New System.Drawing.Point(4, 22)
        Me.Tabpage_RD_Users.Name = "Tabpage_RD_Users"
        Me.Tabpage_RD_Users.Padding = New System.Windows.Forms.Padding(3)
        Me.Tabpage_RD_Users.Size = New System.Drawing.Size(993, 233)
        Me.Tabpage_RD_Users.TabIndex = 18
        Me.Tabpage_RD_Users.Text = "RD Users"
        Me.Tabpage_RD_Users.UseVisualStyleBackColor = True
        '
        'RD_User_delete_lbl
        '
        Me.RD_User_delete_lbl.ForeColor = System.Drawing.Color.Navy
        Me.RD_User_delete_lbl.Location = New System.Drawing.Point(489, 94)
        Me.RD_User_delete_lbl.Name = "RD_User_delete_lbl"
        Me.RD_User_delete_lbl.Size = New System.Drawing.Size(267, 18)
        Me.RD_User_delete_lbl.TabIndex = 11
        Me.RD_User_delete_lbl.Text = "Remotedesktopbenutzer entfernen"
        '
        'RD_User_add_lbl
        '
        Me.RD_User_add_lbl.ForeColor = System.Drawing.Color.Navy
        Me.RD_User_add_lbl.Location = New System.Drawing.Point(489, 45)
        Me.RD_User_add_lbl.Name = "RD_User_add_lbl"
        Me.RD_User_add_lbl.Size = New System.Drawing.Size(267, 18)
        Me.RD_User_add_lbl.TabIndex = 10
        Me.RD_User_add_lbl.Text = "Remotedesktopbenutzer hinzufügen"
        '
        'RD_Users
        '
        Me.RD_Users.CaptionVisible = False
        Me.RD_Users.ContextMenuStrip = Me.Context_Allgemein
        Me.RD_Users.DataMember = ""
        Me.RD_Users.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.RD_Users.Location = New System.Drawing.Point(4, 3)
        Me.RD_Users.Name = "RD_Users"
        Me.RD_Users.Size = New System.Drawing.Size(412, 230)
        Me.RD_Users.TabIndex = 4
        '
        'RD_User_delete_btn
        '
        Me.RD_User_delete_btn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RD_User_delete_btn.Image = My.Resources.Resources.businessman_delete
        Me.RD_User_delete_btn.Location = New System.Drawing.Point(443, 80)
        Me.RD_User_delete_btn.Name = "RD_User_delete_btn"
        Me.RD_User_delete_btn.Size = New System.Drawing.Size(31, 32)
        Me.RD_User_delete_btn.TabIndex = 9
        Me.RD_User_delete_btn.UseVisualStyleBackColor = True
        '
        'RD_User_add_btn
        '
        Me.RD_User_add_btn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RD_User_add_btn.Image = My.Resources.Resources.businessman_add
        Me.RD_User_add_btn.Location = New System.Drawing.Point(443, 31)
        Me.RD_User_add_btn.Name = "RD_User_add_btn"
        Me.RD_User_add_btn.Size = New System.Drawing.Size(31, 32)
        Me.RD_User_add_btn.TabIndex = 8
        Me.RD_User_add_btn.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.Transparent
        Me.TabPage3.ContextMenuStrip = Me.Context_Allgemein
        Me.TabPage3.Controls.Add(Me.psexec_clipboard_btn)
        Me.TabPage3.Controls.Add(Me.psexec_tbx)
        Me.TabPage3.Controls.Add(Me.psexec_cbo)
        Me.TabPage3.Controls.Add(Me.psexec_btn)
        Me.TabPage3.Controls.Add(Me.programm_hidden)
        Me.TabPage3.Controls.Add(Me.Label17)
        Me.TabPage3.Controls.Add(Me.msi_options_text)
        Me.TabPage3.Controls.Add(Me.Label16)
        Me.TabPage3.Controls.Add(Me.msi_text)
        Me.TabPage3.Controls.Add(Me.msi_btn)
        Me.TabPage3.Controls.Add(Me.Label14)
        Me.TabPage3.Controls.Add(Me.sw_install_cbo)
        Me.TabPage3.Controls.Add(Me.Label5)
        Me.TabPage3.Controls.Add(Me.Files)
        Me.TabPage3.Controls.Add(Me.copy_folder)
        Me.TabPage3.Controls.Add(Me.Label1)
        Me.TabPage3.Controls.Add(Me.programm_starten_text)
        Me.TabPage3.Controls.Add(Me.Button12)
        Me.TabPage3.Controls.Add(Me.Button4)
        Me.TabPage3.Controls.Add(Me.Button9)
        Me.TabPage3.Controls.Add(Me.Button10)
        Me.TabPage3.Controls.Add(Me.Button11)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(993, 233)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Remote"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'psexec_tbx
        '
        Me.psexec_tbx.BackColor = System.Drawing.Color.White
        Me.psexec_tbx.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.psexec_tbx.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.psexec_tbx.Location = New System.Drawing.Point(395, 196)
        Me.psexec_tbx.Name = "psexec_tbx"
        Me.psexec_tbx.Size = New System.Drawing.Size(389, 21)
        Me.psexec_tbx.TabIndex = 93
        Me.psexec_tbx.Text = "ping "
        '
        'psexec_cbo
        '
        Me.psexec_cbo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.psexec_cbo.FormattingEnabled = True
        Me.psexec_cbo.Items.AddRange(New Object() {"ping", "nslookup", "telnet", "dir", "cmd (System)"})
        Me.psexec_cbo.Location = New System.Drawing.Point(8, 196)
        Me.psexec_cbo.Name = "psexec_cbo"
        Me.psexec_cbo.Size = New System.Drawing.Size(381, 21)
        Me.psexec_cbo.TabIndex = 92
        '
        'psexec_btn
        '
        Me.psexec_btn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.psexec_btn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.psexec_btn.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.psexec_btn.ForeColor = System.Drawing.Color.Navy
        Me.psexec_btn.Location = New System.Drawing.Point(845, 185)
        Me.psexec_btn.Name = "psexec_btn"
        Me.psexec_btn.Size = New System.Drawing.Size(120, 32)
        Me.psexec_btn.TabIndex = 91
        Me.psexec_btn.Text = "psexec"
        '
        'programm_hidden
        '
        Me.programm_hidden.AutoSize = True
        Me.programm_hidden.Checked = True
        Me.programm_hidden.CheckState = System.Windows.Forms.CheckState.Checked
        Me.programm_hidden.Cursor = System.Windows.Forms.Cursors.Hand
        Me.programm_hidden.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.programm_hidden.ForeColor = System.Drawing.Color.Navy
        Me.programm_hidden.Location = New System.Drawing.Point(772, 97)
        Me.programm_hidden.Name = "programm_hidden"
        Me.programm_hidden.Size = New System.Drawing.Size(57, 16)
        Me.programm_hidden.TabIndex = 90
        Me.programm_hidden.Text = "hidden"
        Me.programm_hidden.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Navy
        Me.Label17.Location = New System.Drawing.Point(693, 128)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(136, 16)
        Me.Label17.TabIndex = 89
        Me.Label17.Text = "Commandline-Arguments"
        '
        'msi_options_text
        '
        Me.msi_options_text.BackColor = System.Drawing.Color.White
        Me.msi_options_text.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.msi_options_text.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msi_options_text.Location = New System.Drawing.Point(693, 147)
        Me.msi_options_text.Name = "msi_options_text"
        Me.msi_options_text.Size = New System.Drawing.Size(136, 21)
        Me.msi_options_text.TabIndex = 88
        Me.msi_options_text.Text = "/qn"
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Navy
        Me.Label16.Location = New System.Drawing.Point(393, 128)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(261, 16)
        Me.Label16.TabIndex = 87
        Me.Label16.Text = "Dateiname (.msi)"
        '
        'msi_text
        '
        Me.msi_text.BackColor = System.Drawing.Color.White
        Me.msi_text.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.msi_text.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msi_text.Location = New System.Drawing.Point(393, 147)
        Me.msi_text.Name = "msi_text"
        Me.msi_text.Size = New System.Drawing.Size(295, 21)
        Me.msi_text.TabIndex = 86
        '
        'msi_btn
        '
        Me.msi_btn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.msi_btn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.msi_btn.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msi_btn.ForeColor = System.Drawing.Color.Navy
        Me.msi_btn.Location = New System.Drawing.Point(845, 136)
        Me.msi_btn.Name = "msi_btn"
        Me.msi_btn.Size = New System.Drawing.Size(120, 32)
        Me.msi_btn.TabIndex = 85
        Me.msi_btn.Text = "MSI Install"
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Navy
        Me.Label14.Location = New System.Drawing.Point(395, 73)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(225, 16)
        Me.Label14.TabIndex = 84
        Me.Label14.Text = "Datei (inkl. Commandline-Arguments)"
        '
        'sw_install_cbo
        '
        Me.sw_install_cbo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.sw_install_cbo.FormattingEnabled = True
        Me.sw_install_cbo.Location = New System.Drawing.Point(8, 94)
        Me.sw_install_cbo.Name = "sw_install_cbo"
        Me.sw_install_cbo.Size = New System.Drawing.Size(323, 21)
        Me.sw_install_cbo.TabIndex = 83
        '
        'Label5
        '
        Me.Label5.ForeColor = System.Drawing.Color.Navy
        Me.Label5.Location = New System.Drawing.Point(64, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(267, 16)
        Me.Label5.TabIndex = 81
        Me.Label5.Text = "Zu kopierende Dateien"
        '
        'Button9
        '
        Me.Button9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button9.ForeColor = System.Drawing.Color.Navy
        Me.Button9.Image = CType(resources.GetObject("Button9.Image"), System.Drawing.Image)
        Me.Button9.Location = New System.Drawing.Point(8, 7)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(40, 29)
        Me.Button9.TabIndex = 75
        '
        'Button10
        '
        Me.Button10.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button10.ForeColor = System.Drawing.Color.Navy
        Me.Button10.Image = CType(resources.GetObject("Button10.Image"), System.Drawing.Image)
        Me.Button10.Location = New System.Drawing.Point(8, 42)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(40, 21)
        Me.Button10.TabIndex = 76
        '
        'Button11
        '
        Me.Button11.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button11.ForeColor = System.Drawing.Color.Navy
        Me.Button11.Image = CType(resources.GetObject("Button11.Image"), System.Drawing.Image)
        Me.Button11.Location = New System.Drawing.Point(347, 31)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(42, 29)
        Me.Button11.TabIndex = 78
        '
        'Registry
        '
        Me.Registry.BackColor = System.Drawing.Color.Transparent
        Me.Registry.ContextMenuStrip = Me.Context_Allgemein
        Me.Registry.Controls.Add(Me.reg_info)
        Me.Registry.Controls.Add(Me.reg_pfad_back)
        Me.Registry.Controls.Add(Me.Label12)
        Me.Registry.Controls.Add(Me.reg_typ)
        Me.Registry.Controls.Add(Me.reg_Liste)
        Me.Registry.Controls.Add(Me.ComboBox1)
        Me.Registry.Controls.Add(Me.Button7)
        Me.Registry.Controls.Add(Me.Label11)
        Me.Registry.Controls.Add(Me.Label10)
        Me.Registry.Controls.Add(Me.Label9)
        Me.Registry.Controls.Add(Me.Reg_anzeigen)
        Me.Registry.Controls.Add(Me.Reg_Wert)
        Me.Registry.Controls.Add(Me.Reg_Key)
        Me.Registry.Controls.Add(Me.Reg_pfad)
        Me.Registry.Controls.Add(Me.RadioButton5)
        Me.Registry.Location = New System.Drawing.Point(4, 22)
        Me.Registry.Name = "Registry"
        Me.Registry.Size = New System.Drawing.Size(993, 233)
        Me.Registry.TabIndex = 11
        Me.Registry.Text = "Registry"
        Me.Registry.UseVisualStyleBackColor = True
        '
        'reg_info
        '
        Me.reg_info.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.reg_info.Location = New System.Drawing.Point(629, 75)
        Me.reg_info.Multiline = True
        Me.reg_info.Name = "reg_info"
        Me.reg_info.ReadOnly = True
        Me.reg_info.Size = New System.Drawing.Size(326, 122)
        Me.reg_info.TabIndex = 14
        '
        'reg_pfad_back
        '
        Me.reg_pfad_back.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.reg_pfad_back.Location = New System.Drawing.Point(897, 46)
        Me.reg_pfad_back.Name = "reg_pfad_back"
        Me.reg_pfad_back.Size = New System.Drawing.Size(59, 22)
        Me.reg_pfad_back.TabIndex = 13
        Me.reg_pfad_back.Text = "zurück"
        Me.reg_pfad_back.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.ForeColor = System.Drawing.Color.Navy
        Me.Label12.Location = New System.Drawing.Point(439, 102)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(32, 19)
        Me.Label12.TabIndex = 12
        Me.Label12.Text = "Typ"
        '
        'reg_typ
        '
        Me.reg_typ.FormattingEnabled = True
        Me.reg_typ.Items.AddRange(New Object() {"Zeichenfolge", "DWord", "Key"})
        Me.reg_typ.Location = New System.Drawing.Point(488, 101)
        Me.reg_typ.Name = "reg_typ"
        Me.reg_typ.Size = New System.Drawing.Size(135, 21)
        Me.reg_typ.TabIndex = 11
        '
        'reg_Liste
        '
        Me.reg_Liste.FormattingEnabled = True
        Me.reg_Liste.Location = New System.Drawing.Point(11, 73)
        Me.reg_Liste.Name = "reg_Liste"
        Me.reg_Liste.Size = New System.Drawing.Size(421, 121)
        Me.reg_Liste.TabIndex = 10
        '
        'ComboBox1
        '
        Me.ComboBox1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"Updates (HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\WindowsU" & _
            "pdate\Auto Update\AUOptions)", "Updates Reboot required (HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\Curr" & _
            "entVersion\WindowsUpdate\Auto Update\RebootRequired)", "ODBC (HKEY_LOCAL_MACHINE\SOFTWARE\ODBC\ODBC.INI)", "Dr" & _
            "ucker (HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion\Print\pri" & _
            "nters)", "Druckerports (HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion\Print\m" & _
            "onitors)", "Netzwerkkarten (HKEY_LOCAL_MACHINE\SYSTEM\ControlSet001\Control\Class\{4D36E97" & _
            "2-E325-11CE-BFC1-08002bE10318})", "RestoreConnections (HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Con" & _
            "trol\NetworkProvider)", "Uninstall (HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\Un" & _
            "install)", "Windowsfirewall (HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\Shared" & _
            "Access\Parameters\FirewallPolicy\StandardProfile\GloballyOpenPorts\List)", "-", "Adobe Updater (HKEY" & _
            "_LOCAL_MACHINE\SOFTWARE\Adobe\Adobe ARM\1.0\ARM\iCheck)", "Adobe Acrobat Reader DC (HKEY_LOCAL_MACHINE\SOFTWARE\Adobe\Adobe ARM\Legacy\Read" & _
            "er\{AC76BA86-7AD7-1031-7B44-AC0F074E4100}\Mode)", "Adobe Acrobat Reader DC 64bit (HKEY_LO" & _
            "CAL_MACHINE\SOFTWARE\Wow6432Node\Adobe\Adobe ARM\Legacy\Reader\{AC76BA86-7AD7-1031-7B44-" & _
            "AC0F074E4100}\Mode)", "JAVA (HKEY_LOCAL_MACHINE\SOFTWARE\JavaSoft\Java Update\Policy\EnableAutoUpd" & _
            "ateCheck)", "PDF Creator (HKEY_LOCAL_MACHINE\SOFTWARE\PDFCreator\Program\UpdateInterval)", "-", "Spe" & _
            "culative execution AV (HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVers" & _
            "ion\QualityCompat\cadca5fe-87d3-4b96-b7fb-a231484277cc)", "Speculative execution Server (HKEY_LOCA" & _
            "L_MACHINE\SYSTEM\CurrentControlSet\Control\Session Manager\Memory Management)", "Speculative execution HyperV (" & _
            "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion\Virtualization\Mi" & _
            "nVmVersionForCpuBasedMitigations)", "-", "Win10 1703 Security Center disable (HKEY_LOCAL_MACHINE\SYSTEM\Curre" & _
            "ntControlSet\Services\SecurityHealthService\Start)"})
        Me.ComboBox1.Location = New System.Drawing.Point(10, 4)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(946, 24)
        Me.ComboBox1.TabIndex = 9
        '
        'Button7
        '
        Me.Button7.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button7.ForeColor = System.Drawing.Color.Red
        Me.Button7.Location = New System.Drawing.Point(441, 157)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(182, 41)
        Me.Button7.TabIndex = 8
        Me.Button7.Text = "Ändern / Erstellen"
        '
        'Label11
        '
        Me.Label11.ForeColor = System.Drawing.Color.Red
        Me.Label11.Location = New System.Drawing.Point(438, 131)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(35, 18)
        Me.Label11.TabIndex = 7
        Me.Label11.Text = "Wert"
        '
        'Label10
        '
        Me.Label10.ForeColor = System.Drawing.Color.Navy
        Me.Label10.Location = New System.Drawing.Point(438, 77)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(32, 19)
        Me.Label10.TabIndex = 6
        Me.Label10.Text = "Key"
        '
        'Label9
        '
        Me.Label9.ForeColor = System.Drawing.Color.Navy
        Me.Label9.Location = New System.Drawing.Point(8, 31)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(264, 16)
        Me.Label9.TabIndex = 5
        Me.Label9.Text = "Pfad (HKLM)"
        '
        'Reg_anzeigen
        '
        Me.Reg_anzeigen.Location = New System.Drawing.Point(609, 17)
        Me.Reg_anzeigen.Name = "Reg_anzeigen"
        Me.Reg_anzeigen.Size = New System.Drawing.Size(69, 40)
        Me.Reg_anzeigen.TabIndex = 4
        Me.Reg_anzeigen.Text = "Anzeigen"
        Me.Reg_anzeigen.Visible = False
        '
        'Reg_Wert
        '
        Me.Reg_Wert.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Reg_Wert.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Reg_Wert.ForeColor = System.Drawing.Color.Red
        Me.Reg_Wert.Location = New System.Drawing.Point(487, 128)
        Me.Reg_Wert.Name = "Reg_Wert"
        Me.Reg_Wert.Size = New System.Drawing.Size(136, 23)
        Me.Reg_Wert.TabIndex = 3
        '
        'Reg_Key
        '
        Me.Reg_Key.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Reg_Key.Location = New System.Drawing.Point(487, 74)
        Me.Reg_Key.Name = "Reg_Key"
        Me.Reg_Key.Size = New System.Drawing.Size(136, 21)
        Me.Reg_Key.TabIndex = 2
        '
        'Reg_pfad
        '
        Me.Reg_pfad.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Reg_pfad.Location = New System.Drawing.Point(11, 47)
        Me.Reg_pfad.Name = "Reg_pfad"
        Me.Reg_pfad.Size = New System.Drawing.Size(880, 21)
        Me.Reg_pfad.TabIndex = 1
        Me.Reg_pfad.Text = "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion"
        '
        'RadioButton5
        '
        Me.RadioButton5.Location = New System.Drawing.Point(392, 3)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(176, 24)
        Me.RadioButton5.TabIndex = 0
        Me.RadioButton5.Text = "HKEY_LOCAL_MACHINE"
        Me.RadioButton5.Visible = False
        '
        'Profiles_tab
        '
        Me.Profiles_tab.Controls.Add(Me.Profiles)
        Me.Profiles_tab.Location = New System.Drawing.Point(4, 22)
        Me.Profiles_tab.Name = "Profiles_tab"
        Me.Profiles_tab.Padding = New System.Windows.Forms.Padding(3)
        Me.Profiles_tab.Size = New System.Drawing.Size(993, 233)
        Me.Profiles_tab.TabIndex = 17
        Me.Profiles_tab.Text = "Profile"
        Me.Profiles_tab.UseVisualStyleBackColor = True
        '
        'Profiles
        '
        Me.Profiles.CaptionVisible = False
        Me.Profiles.ContextMenuStrip = Me.Context_Profiles
        Me.Profiles.DataMember = ""
        Me.Profiles.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.Profiles.Location = New System.Drawing.Point(1, 0)
        Me.Profiles.Name = "Profiles"
        Me.Profiles.Size = New System.Drawing.Size(991, 233)
        Me.Profiles.TabIndex = 5
        '
        'Context_Profiles
        '
        Me.Context_Profiles.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1})
        Me.Context_Profiles.Name = "Context_Profiles"
        Me.Context_Profiles.Size = New System.Drawing.Size(147, 26)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(146, 22)
        Me.ToolStripMenuItem1.Text = "Profil löschen"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.PNP)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(993, 233)
        Me.TabPage4.TabIndex = 14
        Me.TabPage4.Text = "PNP"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'PNP
        '
        Me.PNP.CaptionVisible = False
        Me.PNP.ContextMenuStrip = Me.Context_Allgemein
        Me.PNP.DataMember = ""
        Me.PNP.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.PNP.Location = New System.Drawing.Point(4, 0)
        Me.PNP.Name = "PNP"
        Me.PNP.Size = New System.Drawing.Size(991, 233)
        Me.PNP.TabIndex = 4
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.Outlook)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(993, 233)
        Me.TabPage5.TabIndex = 15
        Me.TabPage5.Text = "Outlook"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'Outlook
        '
        Me.Outlook.CaptionVisible = False
        Me.Outlook.ContextMenuStrip = Me.Context_Allgemein
        Me.Outlook.DataMember = ""
        Me.Outlook.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.Outlook.Location = New System.Drawing.Point(0, 0)
        Me.Outlook.Name = "Outlook"
        Me.Outlook.Size = New System.Drawing.Size(991, 233)
        Me.Outlook.TabIndex = 2
        '
        'TabPage6
        '
        Me.TabPage6.ContextMenuStrip = Me.Context_Allgemein
        Me.TabPage6.Controls.Add(Me.CI_hidden)
        Me.TabPage6.Controls.Add(Me.CI_Source)
        Me.TabPage6.Controls.Add(Me.Label20)
        Me.TabPage6.Controls.Add(Me.CI_programm)
        Me.TabPage6.Controls.Add(Me.Button18)
        Me.TabPage6.Controls.Add(Me.Button19)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(993, 233)
        Me.TabPage6.TabIndex = 16
        Me.TabPage6.Text = "Copy&Install"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'CI_hidden
        '
        Me.CI_hidden.AutoSize = True
        Me.CI_hidden.Checked = True
        Me.CI_hidden.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CI_hidden.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CI_hidden.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CI_hidden.ForeColor = System.Drawing.Color.Navy
        Me.CI_hidden.Location = New System.Drawing.Point(732, 129)
        Me.CI_hidden.Name = "CI_hidden"
        Me.CI_hidden.Size = New System.Drawing.Size(57, 16)
        Me.CI_hidden.TabIndex = 91
        Me.CI_hidden.Text = "hidden"
        Me.CI_hidden.UseVisualStyleBackColor = True
        '
        'CI_Source
        '
        Me.CI_Source.BackColor = System.Drawing.Color.White
        Me.CI_Source.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CI_Source.Location = New System.Drawing.Point(355, 24)
        Me.CI_Source.Name = "CI_Source"
        Me.CI_Source.Size = New System.Drawing.Size(448, 21)
        Me.CI_Source.TabIndex = 89
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Navy
        Me.Label20.Location = New System.Drawing.Point(307, 63)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(225, 16)
        Me.Label20.TabIndex = 87
        Me.Label20.Text = "Datei (inkl. Commandline-Arguments)"
        '
        'CI_programm
        '
        Me.CI_programm.BackColor = System.Drawing.Color.White
        Me.CI_programm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CI_programm.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CI_programm.Location = New System.Drawing.Point(309, 82)
        Me.CI_programm.Name = "CI_programm"
        Me.CI_programm.Size = New System.Drawing.Size(494, 21)
        Me.CI_programm.TabIndex = 86
        '
        'Button18
        '
        Me.Button18.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button18.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button18.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button18.ForeColor = System.Drawing.Color.Navy
        Me.Button18.Location = New System.Drawing.Point(818, 74)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(120, 32)
        Me.Button18.TabIndex = 85
        Me.Button18.Text = "Prozess Starten"
        '
        'Button19
        '
        Me.Button19.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button19.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button19.ForeColor = System.Drawing.Color.Navy
        Me.Button19.Image = CType(resources.GetObject("Button19.Image"), System.Drawing.Image)
        Me.Button19.Location = New System.Drawing.Point(309, 16)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(40, 29)
        Me.Button19.TabIndex = 88
        '
        'Status
        '
        Me.Status.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Status.ForeColor = System.Drawing.Color.Navy
        Me.Status.Location = New System.Drawing.Point(14, 449)
        Me.Status.Name = "Status"
        Me.Status.Size = New System.Drawing.Size(232, 16)
        Me.Status.TabIndex = 87
        '
        'db_suchen_text
        '
        Me.db_suchen_text.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.db_suchen_text.ForeColor = System.Drawing.Color.Navy
        Me.db_suchen_text.Location = New System.Drawing.Point(14, 350)
        Me.db_suchen_text.Name = "db_suchen_text"
        Me.db_suchen_text.Size = New System.Drawing.Size(200, 16)
        Me.db_suchen_text.TabIndex = 88
        Me.db_suchen_text.Text = "Computer Einträge filtern"
        Me.db_suchen_text.Visible = False
        '
        'computer
        '
        Me.computer.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Name1, Me.Betriebsystem})
        Me.computer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.computer.FullRowSelect = True
        Me.computer.GridLines = True
        Me.computer.Location = New System.Drawing.Point(14, 52)
        Me.computer.MultiSelect = False
        Me.computer.Name = "computer"
        Me.computer.Size = New System.Drawing.Size(328, 285)
        Me.computer.TabIndex = 90
        Me.computer.UseCompatibleStateImageBehavior = False
        Me.computer.View = System.Windows.Forms.View.Details
        '
        'Name1
        '
        Me.Name1.Text = "Name"
        Me.Name1.Width = 117
        '
        'Betriebsystem
        '
        Me.Betriebsystem.Text = "Betriebsystem"
        Me.Betriebsystem.Width = 207
        '
        'computer_anzahl
        '
        Me.computer_anzahl.ForeColor = System.Drawing.Color.Navy
        Me.computer_anzahl.Location = New System.Drawing.Point(286, 36)
        Me.computer_anzahl.Name = "computer_anzahl"
        Me.computer_anzahl.Size = New System.Drawing.Size(56, 16)
        Me.computer_anzahl.TabIndex = 91
        Me.computer_anzahl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Navy
        Me.Label3.Location = New System.Drawing.Point(13, 448)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(152, 10)
        Me.Label3.TabIndex = 93
        Me.Label3.Text = "IP Adresse"
        '
        'sql_ipadress
        '
        Me.sql_ipadress.BackColor = System.Drawing.Color.White
        Me.sql_ipadress.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.sql_ipadress.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sql_ipadress.Location = New System.Drawing.Point(13, 462)
        Me.sql_ipadress.Name = "sql_ipadress"
        Me.sql_ipadress.Size = New System.Drawing.Size(176, 23)
        Me.sql_ipadress.TabIndex = 5
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.sql_erreicht_egal)
        Me.GroupBox3.Controls.Add(Me.sql_erreicht_datum)
        Me.GroupBox3.Controls.Add(Me.sql_erreicht_nein)
        Me.GroupBox3.Controls.Add(Me.sql_erreicht)
        Me.GroupBox3.Location = New System.Drawing.Point(206, 423)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(136, 104)
        Me.GroupBox3.TabIndex = 94
        Me.GroupBox3.TabStop = False
        '
        'sql_erreicht_egal
        '
        Me.sql_erreicht_egal.Checked = True
        Me.sql_erreicht_egal.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sql_erreicht_egal.ForeColor = System.Drawing.Color.Navy
        Me.sql_erreicht_egal.Location = New System.Drawing.Point(8, 61)
        Me.sql_erreicht_egal.Name = "sql_erreicht_egal"
        Me.sql_erreicht_egal.Size = New System.Drawing.Size(112, 16)
        Me.sql_erreicht_egal.TabIndex = 3
        Me.sql_erreicht_egal.TabStop = True
        Me.sql_erreicht_egal.Text = "egal"
        '
        'sql_erreicht_datum
        '
        Me.sql_erreicht_datum.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.sql_erreicht_datum.Location = New System.Drawing.Point(8, 80)
        Me.sql_erreicht_datum.Name = "sql_erreicht_datum"
        Me.sql_erreicht_datum.Size = New System.Drawing.Size(120, 21)
        Me.sql_erreicht_datum.TabIndex = 2
        '
        'sql_erreicht_nein
        '
        Me.sql_erreicht_nein.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sql_erreicht_nein.ForeColor = System.Drawing.Color.Navy
        Me.sql_erreicht_nein.Location = New System.Drawing.Point(8, 40)
        Me.sql_erreicht_nein.Name = "sql_erreicht_nein"
        Me.sql_erreicht_nein.Size = New System.Drawing.Size(112, 16)
        Me.sql_erreicht_nein.TabIndex = 1
        Me.sql_erreicht_nein.Text = "nicht erreicht seit"
        '
        'sql_erreicht
        '
        Me.sql_erreicht.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sql_erreicht.ForeColor = System.Drawing.Color.Navy
        Me.sql_erreicht.Location = New System.Drawing.Point(8, 16)
        Me.sql_erreicht.Name = "sql_erreicht"
        Me.sql_erreicht.Size = New System.Drawing.Size(120, 24)
        Me.sql_erreicht.TabIndex = 0
        Me.sql_erreicht.Text = "erreicht seit"
        '
        'Context_computer
        '
        Me.Context_computer.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem17})
        '
        'MenuItem17
        '
        Me.MenuItem17.Index = 0
        Me.MenuItem17.Text = "Computer löschen"
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Navy
        Me.Label13.Location = New System.Drawing.Point(11, 488)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(180, 13)
        Me.Label13.TabIndex = 96
        Me.Label13.Text = "Description, Bemerkung. OU, SN"
        '
        'sql_text
        '
        Me.sql_text.BackColor = System.Drawing.Color.White
        Me.sql_text.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.sql_text.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sql_text.Location = New System.Drawing.Point(13, 504)
        Me.sql_text.Name = "sql_text"
        Me.sql_text.Size = New System.Drawing.Size(176, 23)
        Me.sql_text.TabIndex = 95
        '
        'AD_Accountdisabled
        '
        Me.AD_Accountdisabled.AutoSize = True
        Me.AD_Accountdisabled.Cursor = System.Windows.Forms.Cursors.Hand
        Me.AD_Accountdisabled.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AD_Accountdisabled.ForeColor = System.Drawing.Color.Navy
        Me.AD_Accountdisabled.Location = New System.Drawing.Point(773, 449)
        Me.AD_Accountdisabled.Name = "AD_Accountdisabled"
        Me.AD_Accountdisabled.Size = New System.Drawing.Size(99, 17)
        Me.AD_Accountdisabled.TabIndex = 98
        Me.AD_Accountdisabled.Text = "Deaktiviert"
        Me.AD_Accountdisabled.UseVisualStyleBackColor = True
        '
        'Bemerkung
        '
        Me.Bemerkung.BackColor = System.Drawing.Color.White
        Me.Bemerkung.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Bemerkung.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bemerkung.ForeColor = System.Drawing.Color.Red
        Me.Bemerkung.Location = New System.Drawing.Point(349, 481)
        Me.Bemerkung.Multiline = True
        Me.Bemerkung.Name = "Bemerkung"
        Me.Bemerkung.Size = New System.Drawing.Size(408, 43)
        Me.Bemerkung.TabIndex = 85
        Me.Bemerkung.Visible = False
        '
        'Bemerkung_text
        '
        Me.Bemerkung_text.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bemerkung_text.ForeColor = System.Drawing.Color.Navy
        Me.Bemerkung_text.Location = New System.Drawing.Point(347, 465)
        Me.Bemerkung_text.Name = "Bemerkung_text"
        Me.Bemerkung_text.Size = New System.Drawing.Size(176, 13)
        Me.Bemerkung_text.TabIndex = 86
        Me.Bemerkung_text.Text = "Bemerkung"
        Me.Bemerkung_text.Visible = False
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Navy
        Me.Label15.Location = New System.Drawing.Point(770, 486)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(112, 16)
        Me.Label15.TabIndex = 101
        Me.Label15.Text = "Active Directory"
        '
        'Button15
        '
        Me.Button15.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button15.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button15.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button15.ForeColor = System.Drawing.Color.Navy
        Me.Button15.Location = New System.Drawing.Point(888, 473)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(120, 32)
        Me.Button15.TabIndex = 100
        Me.Button15.Text = "AD Info"
        '
        'AD_AccountEnabled
        '
        Me.AD_AccountEnabled.AutoSize = True
        Me.AD_AccountEnabled.Checked = True
        Me.AD_AccountEnabled.CheckState = System.Windows.Forms.CheckState.Checked
        Me.AD_AccountEnabled.Cursor = System.Windows.Forms.Cursors.Hand
        Me.AD_AccountEnabled.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AD_AccountEnabled.ForeColor = System.Drawing.Color.Navy
        Me.AD_AccountEnabled.Location = New System.Drawing.Point(214, 390)
        Me.AD_AccountEnabled.Name = "AD_AccountEnabled"
        Me.AD_AccountEnabled.Size = New System.Drawing.Size(108, 16)
        Me.AD_AccountEnabled.TabIndex = 103
        Me.AD_AccountEnabled.Text = "Account enabled"
        Me.AD_AccountEnabled.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DateiToolStripMenuItem, Me.ComputerToolStripMenuItem, Me.DomainToolStripMenuItem, Me.EinlesenToolStripMenuItem, Me.DiversesToolStripMenuItem, Me.InfoToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1023, 24)
        Me.MenuStrip1.TabIndex = 104
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'DateiToolStripMenuItem
        '
        Me.DateiToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EinstellungenToolStripMenuItem, Me.ToolStripMenuItem2, Me.BeendenToolStripMenuItem})
        Me.DateiToolStripMenuItem.Name = "DateiToolStripMenuItem"
        Me.DateiToolStripMenuItem.Size = New System.Drawing.Size(46, 20)
        Me.DateiToolStripMenuItem.Text = "Datei"
        '
        'EinstellungenToolStripMenuItem
        '
        Me.EinstellungenToolStripMenuItem.Name = "EinstellungenToolStripMenuItem"
        Me.EinstellungenToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.EinstellungenToolStripMenuItem.Text = "Einstellungen"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(142, 6)
        '
        'BeendenToolStripMenuItem
        '
        Me.BeendenToolStripMenuItem.Name = "BeendenToolStripMenuItem"
        Me.BeendenToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.BeendenToolStripMenuItem.Text = "Beenden"
        '
        'ComputerToolStripMenuItem
        '
        Me.ComputerToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ComputerHinzufügenToolStripMenuItem, Me.ComputerVonDomainHinzufügenAbgleichenToolStripMenuItem, Me.ToolStripMenuItem3, Me.SelektierteComputerLöschenToolStripMenuItem, Me.ToolStripMenuItem4, Me.ErmittelteToolStripMenuItem, Me.ToolStripMenuItem6, Me.AngemeldeteBenutzerToolStripMenuItem, Me.UhrzeitToolStripMenuItem})
        Me.ComputerToolStripMenuItem.Name = "ComputerToolStripMenuItem"
        Me.ComputerToolStripMenuItem.Size = New System.Drawing.Size(73, 20)
        Me.ComputerToolStripMenuItem.Text = "Computer"
        '
        'ComputerHinzufügenToolStripMenuItem
        '
        Me.ComputerHinzufügenToolStripMenuItem.Name = "ComputerHinzufügenToolStripMenuItem"
        Me.ComputerHinzufügenToolStripMenuItem.Size = New System.Drawing.Size(323, 22)
        Me.ComputerHinzufügenToolStripMenuItem.Text = "Computer hinzufügen"
        '
        'ComputerVonDomainHinzufügenAbgleichenToolStripMenuItem
        '
        Me.ComputerVonDomainHinzufügenAbgleichenToolStripMenuItem.Name = "ComputerVonDomainHinzufügenAbgleichenToolStripMenuItem"
        Me.ComputerVonDomainHinzufügenAbgleichenToolStripMenuItem.Size = New System.Drawing.Size(323, 22)
        Me.ComputerVonDomainHinzufügenAbgleichenToolStripMenuItem.Text = "Computer von Domain hinzufügen, abgleichen"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(320, 6)
        '
        'SelektierteComputerLöschenToolStripMenuItem
        '
        Me.SelektierteComputerLöschenToolStripMenuItem.Name = "SelektierteComputerLöschenToolStripMenuItem"
        Me.SelektierteComputerLöschenToolStripMenuItem.Size = New System.Drawing.Size(323, 22)
        Me.SelektierteComputerLöschenToolStripMenuItem.Text = "Selektierte Computer löschen"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(320, 6)
        '
        'ErmittelteToolStripMenuItem
        '
        Me.ErmittelteToolStripMenuItem.Name = "ErmittelteToolStripMenuItem"
        Me.ErmittelteToolStripMenuItem.Size = New System.Drawing.Size(323, 22)
        Me.ErmittelteToolStripMenuItem.Text = "Ermittelte Benutzer rücksetzen"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(320, 6)
        '
        'AngemeldeteBenutzerToolStripMenuItem
        '
        Me.AngemeldeteBenutzerToolStripMenuItem.Image = My.Resources.Resources.users3
        Me.AngemeldeteBenutzerToolStripMenuItem.Name = "AngemeldeteBenutzerToolStripMenuItem"
        Me.AngemeldeteBenutzerToolStripMenuItem.Size = New System.Drawing.Size(323, 22)
        Me.AngemeldeteBenutzerToolStripMenuItem.Text = "Angemeldete Benutzer"
        '
        'UhrzeitToolStripMenuItem
        '
        Me.UhrzeitToolStripMenuItem.Image = My.Resources.Resources.clock
        Me.UhrzeitToolStripMenuItem.Name = "UhrzeitToolStripMenuItem"
        Me.UhrzeitToolStripMenuItem.Size = New System.Drawing.Size(323, 22)
        Me.UhrzeitToolStripMenuItem.Text = "Uhrzeit"
        '
        'DomainToolStripMenuItem
        '
        Me.DomainToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ADUserComputerGruppenToolStripMenuItem, Me.ComputerAusDomainToolStripMenuItem})
        Me.DomainToolStripMenuItem.Name = "DomainToolStripMenuItem"
        Me.DomainToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.DomainToolStripMenuItem.Text = "Domain"
        '
        'ADUserComputerGruppenToolStripMenuItem
        '
        Me.ADUserComputerGruppenToolStripMenuItem.Name = "ADUserComputerGruppenToolStripMenuItem"
        Me.ADUserComputerGruppenToolStripMenuItem.Size = New System.Drawing.Size(321, 22)
        Me.ADUserComputerGruppenToolStripMenuItem.Text = "AD (User, Computer, Gruppen)"
        '
        'ComputerAusDomainToolStripMenuItem
        '
        Me.ComputerAusDomainToolStripMenuItem.Name = "ComputerAusDomainToolStripMenuItem"
        Me.ComputerAusDomainToolStripMenuItem.Size = New System.Drawing.Size(321, 22)
        Me.ComputerAusDomainToolStripMenuItem.Text = "Computer aus Domain hinzufügen, abgleichen"
        '
        'EinlesenToolStripMenuItem
        '
        Me.EinlesenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.WerteEinlesenToolStripMenuItem, Me.WerteEinelsenselektierteComputerToolStripMenuItem, Me.ToolStripMenuItem5, Me.DomainEinlesenToolStripMenuItem})
        Me.EinlesenToolStripMenuItem.Name = "EinlesenToolStripMenuItem"
        Me.EinlesenToolStripMenuItem.Size = New System.Drawing.Size(62, 20)
        Me.EinlesenToolStripMenuItem.Text = "Einlesen"
        '
        'WerteEinlesenToolStripMenuItem
        '
        Me.WerteEinlesenToolStripMenuItem.Name = "WerteEinlesenToolStripMenuItem"
        Me.WerteEinlesenToolStripMenuItem.Size = New System.Drawing.Size(272, 22)
        Me.WerteEinlesenToolStripMenuItem.Text = "Werte einlesen (aktueller Computer)"
        '
        'WerteEinelsenselektierteComputerToolStripMenuItem
        '
        Me.WerteEinelsenselektierteComputerToolStripMenuItem.Name = "WerteEinelsenselektierteComputerToolStripMenuItem"
        Me.WerteEinelsenselektierteComputerToolStripMenuItem.Size = New System.Drawing.Size(272, 22)
        Me.WerteEinelsenselektierteComputerToolStripMenuItem.Text = "Werte einlesen (selektierte Computer)"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(269, 6)
        '
        'DomainEinlesenToolStripMenuItem
        '
        Me.DomainEinlesenToolStripMenuItem.Name = "DomainEinlesenToolStripMenuItem"
        Me.DomainEinlesenToolStripMenuItem.Size = New System.Drawing.Size(272, 22)
        Me.DomainEinlesenToolStripMenuItem.Text = "Domain einlesen"
        '
        'DiversesToolStripMenuItem
        '
        Me.DiversesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LastDetectedToolStripMenuItem})
        Me.DiversesToolStripMenuItem.Name = "DiversesToolStripMenuItem"
        Me.DiversesToolStripMenuItem.Size = New System.Drawing.Size(62, 20)
        Me.DiversesToolStripMenuItem.Text = "Diverses"
        '
        'LastDetectedToolStripMenuItem
        '
        Me.LastDetectedToolStripMenuItem.Name = "LastDetectedToolStripMenuItem"
        Me.LastDetectedToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.LastDetectedToolStripMenuItem.Text = "Last detected"
        '
        'InfoToolStripMenuItem
        '
        Me.InfoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InfoToolStripMenuItem1})
        Me.InfoToolStripMenuItem.Name = "InfoToolStripMenuItem"
        Me.InfoToolStripMenuItem.Size = New System.Drawing.Size(24, 20)
        Me.InfoToolStripMenuItem.Text = "?"
        '
        'InfoToolStripMenuItem1
        '
        Me.InfoToolStripMenuItem1.Name = "InfoToolStripMenuItem1"
        Me.InfoToolStripMenuItem1.Size = New System.Drawing.Size(95, 22)
        Me.InfoToolStripMenuItem1.Text = "Info"
        '
        'Button17
        '
        Me.Button17.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button17.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button17.ForeColor = System.Drawing.Color.Navy
        Me.Button17.Image = My.Resources.Resources.cut
        Me.Button17.Location = New System.Drawing.Point(966, 513)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(38, 21)
        Me.Button17.TabIndex = 102
        Me.Button17.UseVisualStyleBackColor = True
        '
        'Button14
        '
        Me.Button14.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button14.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button14.ForeColor = System.Drawing.Color.Navy
        Me.Button14.Image = My.Resources.Resources.cut
        Me.Button14.Location = New System.Drawing.Point(124, 31)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(53, 21)
        Me.Button14.TabIndex = 99
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button8.ForeColor = System.Drawing.Color.Navy
        Me.Button8.Image = My.Resources.Resources.funnel
        Me.Button8.Location = New System.Drawing.Point(214, 346)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(53, 21)
        Me.Button8.TabIndex = 97
        Me.Button8.UseVisualStyleBackColor = True
        '
        'sql_alle
        '
        Me.sql_alle.BackColor = System.Drawing.SystemColors.Control
        Me.sql_alle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.sql_alle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.sql_alle.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sql_alle.ForeColor = System.Drawing.Color.Navy
        Me.sql_alle.Image = My.Resources.Resources.funnel_delete
        Me.sql_alle.Location = New System.Drawing.Point(289, 346)
        Me.sql_alle.Name = "sql_alle"
        Me.sql_alle.Size = New System.Drawing.Size(53, 20)
        Me.sql_alle.TabIndex = 6
        Me.sql_alle.UseVisualStyleBackColor = False
        Me.sql_alle.Visible = False
        '
        'psexec_clipboard_btn
        '
        Me.psexec_clipboard_btn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.psexec_clipboard_btn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.psexec_clipboard_btn.ForeColor = System.Drawing.Color.Navy
        Me.psexec_clipboard_btn.Image = My.Resources.Resources.cut
        Me.psexec_clipboard_btn.Location = New System.Drawing.Point(791, 196)
        Me.psexec_clipboard_btn.Name = "psexec_clipboard_btn"
        Me.psexec_clipboard_btn.Size = New System.Drawing.Size(38, 21)
        Me.psexec_clipboard_btn.TabIndex = 103
        Me.psexec_clipboard_btn.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1023, 807)
        Me.ContextMenu = Me.Context_computer
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.AD_AccountEnabled)
        Me.Controls.Add(Me.Button17)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Button15)
        Me.Controls.Add(Me.Button14)
        Me.Controls.Add(Me.AD_Accountdisabled)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Bemerkung_text)
        Me.Controls.Add(Me.sql_text)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.sql_ipadress)
        Me.Controls.Add(Me.computer_anzahl)
        Me.Controls.Add(Me.computer)
        Me.Controls.Add(Me.sql_alle)
        Me.Controls.Add(Me.db_suchen_text)
        Me.Controls.Add(Me.Status)
        Me.Controls.Add(Me.Bemerkung)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Button13)
        Me.Controls.Add(Me.sql_computername_text)
        Me.Controls.Add(Me.sql_computername)
        Me.Controls.Add(Me.sql_username_text)
        Me.Controls.Add(Me.sql_username)
        Me.Controls.Add(Me.drive)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button_eventvwr)
        Me.Controls.Add(Me.GroupBox2)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Remote Info"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.Net, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        CType(Me.sw, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_Patches.ResumeLayout(False)
        CType(Me.Patches, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_Printer.ResumeLayout(False)
        CType(Me.Drucker, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPage_Shares.ResumeLayout(False)
        CType(Me.shares, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TapPage_Laufwerke.ResumeLayout(False)
        CType(Me.Laufwerke, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_partitions.ResumeLayout(False)
        CType(Me.Partitions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_disks.ResumeLayout(False)
        CType(Me.disks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TapPage_Services.ResumeLayout(False)
        CType(Me.Services, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_autostart.ResumeLayout(False)
        CType(Me.Autostart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_user.ResumeLayout(False)
        CType(Me.User1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_Admins.ResumeLayout(False)
        CType(Me.Admins, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tabpage_RD_Users.ResumeLayout(False)
        CType(Me.RD_Users, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.Registry.ResumeLayout(False)
        Me.Registry.PerformLayout()
        Me.Profiles_tab.ResumeLayout(False)
        CType(Me.Profiles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Context_Profiles.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        CType(Me.PNP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage5.ResumeLayout(False)
        CType(Me.Outlook, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
