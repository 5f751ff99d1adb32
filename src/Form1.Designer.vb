<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpdateWindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveCurrentTicketSheetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpdateProfileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.EditGTicketsProfileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DuplicateGTicketsProfileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoadGTicketsProfileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackupGTicketsProfileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteGTicketsProfileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.CreateQRCodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowQRCodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.BackupSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoadSettingsFromFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetDefaultsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProfilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoginToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LogoutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.CreateManageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActivationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HowToSetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DataGridView3 = New System.Windows.Forms.DataGridView()
        Me.CheckBox8 = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TrackBar1 = New System.Windows.Forms.TrackBar()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox7 = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox()
        Me.CheckBox6 = New System.Windows.Forms.CheckBox()
        Me.CheckBox9 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Interval = 60000
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.SettingsToolStripMenuItem, Me.ProfilesToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1264, 24)
        Me.MenuStrip1.TabIndex = 0
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UpdateWindowToolStripMenuItem, Me.SaveCurrentTicketSheetToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Text = "File"
        '
        'UpdateWindowToolStripMenuItem
        '
        Me.UpdateWindowToolStripMenuItem.Name = "UpdateWindowToolStripMenuItem"
        Me.UpdateWindowToolStripMenuItem.Text = "Update Window"
        '
        'SaveCurrentTicketSheetToolStripMenuItem
        '
        Me.SaveCurrentTicketSheetToolStripMenuItem.Name = "SaveCurrentTicketSheetToolStripMenuItem"
        Me.SaveCurrentTicketSheetToolStripMenuItem.Text = "Save Current Ticket Sheet"
        '
        'SettingsToolStripMenuItem
        '
        Me.SettingsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UpdateProfileToolStripMenuItem, Me.ToolStripSeparator2, Me.EditGTicketsProfileToolStripMenuItem, Me.DuplicateGTicketsProfileToolStripMenuItem, Me.LoadGTicketsProfileToolStripMenuItem, Me.BackupGTicketsProfileToolStripMenuItem, Me.DeleteGTicketsProfileToolStripMenuItem, Me.ToolStripSeparator3, Me.CreateQRCodeToolStripMenuItem, Me.ShowQRCodeToolStripMenuItem, Me.ToolStripSeparator4, Me.BackupSettingsToolStripMenuItem, Me.LoadSettingsFromFileToolStripMenuItem, Me.ResetDefaultsToolStripMenuItem})
        Me.SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        Me.SettingsToolStripMenuItem.Text = "Settings"
        '
        'UpdateProfileToolStripMenuItem
        '
        Me.UpdateProfileToolStripMenuItem.Name = "UpdateProfileToolStripMenuItem"
        Me.UpdateProfileToolStripMenuItem.Text = "Update Profile"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        '
        'EditGTicketsProfileToolStripMenuItem
        '
        Me.EditGTicketsProfileToolStripMenuItem.Name = "EditGTicketsProfileToolStripMenuItem"
        Me.EditGTicketsProfileToolStripMenuItem.Text = "Edit G-Tickets Profile"
        '
        'DuplicateGTicketsProfileToolStripMenuItem
        '
        Me.DuplicateGTicketsProfileToolStripMenuItem.Name = "DuplicateGTicketsProfileToolStripMenuItem"
        Me.DuplicateGTicketsProfileToolStripMenuItem.Text = "Duplicate G-Tickets Profile"
        '
        'LoadGTicketsProfileToolStripMenuItem
        '
        Me.LoadGTicketsProfileToolStripMenuItem.Name = "LoadGTicketsProfileToolStripMenuItem"
        Me.LoadGTicketsProfileToolStripMenuItem.Text = "Load G-Tickets Profile"
        '
        'BackupGTicketsProfileToolStripMenuItem
        '
        Me.BackupGTicketsProfileToolStripMenuItem.Name = "BackupGTicketsProfileToolStripMenuItem"
        Me.BackupGTicketsProfileToolStripMenuItem.Text = "Backup G-Tickets Profile"
        '
        'DeleteGTicketsProfileToolStripMenuItem
        '
        Me.DeleteGTicketsProfileToolStripMenuItem.Name = "DeleteGTicketsProfileToolStripMenuItem"
        Me.DeleteGTicketsProfileToolStripMenuItem.Text = "Delete G-Tickets Profile"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        '
        'CreateQRCodeToolStripMenuItem
        '
        Me.CreateQRCodeToolStripMenuItem.Name = "CreateQRCodeToolStripMenuItem"
        Me.CreateQRCodeToolStripMenuItem.Text = "Create QR Code"
        '
        'ShowQRCodeToolStripMenuItem
        '
        Me.ShowQRCodeToolStripMenuItem.Name = "ShowQRCodeToolStripMenuItem"
        Me.ShowQRCodeToolStripMenuItem.Text = "Show QR Code"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        '
        'BackupSettingsToolStripMenuItem
        '
        Me.BackupSettingsToolStripMenuItem.Name = "BackupSettingsToolStripMenuItem"
        Me.BackupSettingsToolStripMenuItem.Text = "Backup Settings"
        '
        'LoadSettingsFromFileToolStripMenuItem
        '
        Me.LoadSettingsFromFileToolStripMenuItem.Name = "LoadSettingsFromFileToolStripMenuItem"
        Me.LoadSettingsFromFileToolStripMenuItem.Text = "Load Settings From File"
        '
        'ResetDefaultsToolStripMenuItem
        '
        Me.ResetDefaultsToolStripMenuItem.Name = "ResetDefaultsToolStripMenuItem"
        Me.ResetDefaultsToolStripMenuItem.Text = "Reset Defaults"
        '
        'ProfilesToolStripMenuItem
        '
        Me.ProfilesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LoginToolStripMenuItem, Me.LogoutToolStripMenuItem, Me.ToolStripSeparator1, Me.CreateManageToolStripMenuItem})
        Me.ProfilesToolStripMenuItem.Name = "ProfilesToolStripMenuItem"
        Me.ProfilesToolStripMenuItem.Text = "Profiles"
        '
        'LoginToolStripMenuItem
        '
        Me.LoginToolStripMenuItem.Name = "LoginToolStripMenuItem"
        Me.LoginToolStripMenuItem.Text = "Login"
        '
        'LogoutToolStripMenuItem
        '
        Me.LogoutToolStripMenuItem.Name = "LogoutToolStripMenuItem"
        Me.LogoutToolStripMenuItem.Text = "Logout"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'CreateManageToolStripMenuItem
        '
        Me.CreateManageToolStripMenuItem.Name = "CreateManageToolStripMenuItem"
        Me.CreateManageToolStripMenuItem.Text = "Create/Manage"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem1, Me.ActivationToolStripMenuItem, Me.HowToSetupToolStripMenuItem})
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Text = "Help"
        '
        'AboutToolStripMenuItem1
        '
        Me.AboutToolStripMenuItem1.Name = "AboutToolStripMenuItem1"
        Me.AboutToolStripMenuItem1.Text = "About"
        '
        'ActivationToolStripMenuItem
        '
        Me.ActivationToolStripMenuItem.Name = "ActivationToolStripMenuItem"
        Me.ActivationToolStripMenuItem.Text = "Activation"
        '
        'HowToSetupToolStripMenuItem
        '
        Me.HowToSetupToolStripMenuItem.Name = "HowToSetupToolStripMenuItem"
        Me.HowToSetupToolStripMenuItem.Text = "How To Setup"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Profiles"
        '
        'DataGridView3
        '
        Me.DataGridView3.AllowUserToAddRows = False
        Me.DataGridView3.AllowUserToDeleteRows = False
        Me.DataGridView3.ReadOnly = True
        Me.DataGridView3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView3.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView3.MultiSelect = False
        Me.DataGridView3.RowHeadersVisible = False
        Me.DataGridView3.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView3.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
        Me.DataGridView3.Location = New System.Drawing.Point(12, 48)
        Me.DataGridView3.Name = "DataGridView3"
        Me.DataGridView3.Size = New System.Drawing.Size(180, 420)
        Me.DataGridView3.TabIndex = 2
        '
        'CheckBox8
        '
        Me.CheckBox8.AutoSize = True
        Me.CheckBox8.UseVisualStyleBackColor = True
        Me.CheckBox8.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
        Me.CheckBox8.Location = New System.Drawing.Point(12, 474)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.Size = New System.Drawing.Size(124, 17)
        Me.CheckBox8.TabIndex = 3
        Me.CheckBox8.Text = "Refresh All Profiles"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
        Me.Label5.Location = New System.Drawing.Point(12, 500)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(75, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Logged In As:"
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
        Me.Label6.Location = New System.Drawing.Point(12, 518)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(180, 26)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Not Logged In"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
        Me.Label1.Location = New System.Drawing.Point(12, 550)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Font Size"
        '
        'TrackBar1
        '
        Me.TrackBar1.Minimum = 6
        Me.TrackBar1.Maximum = 30
        Me.TrackBar1.Value = 11
        Me.TrackBar1.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
        Me.TrackBar1.Location = New System.Drawing.Point(12, 568)
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Size = New System.Drawing.Size(180, 45)
        Me.TrackBar1.TabIndex = 7
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.DataGridView1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.DataGridView2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label3)
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.SplitContainer1.SplitterDistance = 420
        Me.SplitContainer1.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.SplitContainer1.Location = New System.Drawing.Point(200, 30)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Size = New System.Drawing.Size(760, 620)
        Me.SplitContainer1.TabIndex = 8
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.TabIndex = 9
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.ReadOnly = True
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView2.RowHeadersVisible = False
        Me.DataGridView2.DefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.TabIndex = 10
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(760, 60)
        Me.Label3.TabIndex = 11
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.UseVisualStyleBackColor = True
        Me.CheckBox1.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.CheckBox1.Location = New System.Drawing.Point(970, 30)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(106, 17)
        Me.CheckBox1.TabIndex = 12
        Me.CheckBox1.Text = "Show Completed"
        '
        'CheckBox7
        '
        Me.CheckBox7.AutoSize = True
        Me.CheckBox7.UseVisualStyleBackColor = True
        Me.CheckBox7.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.CheckBox7.Location = New System.Drawing.Point(970, 53)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Size = New System.Drawing.Size(135, 17)
        Me.CheckBox7.TabIndex = 13
        Me.CheckBox7.Text = "Chime On New Tickets"
        '
        'Label4
        '
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.Label4.Location = New System.Drawing.Point(970, 80)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(280, 150)
        Me.Label4.TabIndex = 14
        '
        'TextBox1
        '
        Me.TextBox1.Multiline = True
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.TextBox1.Location = New System.Drawing.Point(970, 236)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(280, 110)
        Me.TextBox1.TabIndex = 15
        '
        'Button1
        '
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.Button1.Location = New System.Drawing.Point(970, 352)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(135, 23)
        Me.Button1.TabIndex = 16
        Me.Button1.Text = "Submit Completion"
        '
        'Button2
        '
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.Button2.Location = New System.Drawing.Point(1115, 352)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(135, 23)
        Me.Button2.TabIndex = 17
        Me.Button2.Text = "Add Note"
        '
        'Button3
        '
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.Button3.Location = New System.Drawing.Point(970, 381)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(135, 23)
        Me.Button3.TabIndex = 18
        Me.Button3.Text = "Elevate To Admins"
        '
        'Button4
        '
        Me.Button4.UseVisualStyleBackColor = True
        Me.Button4.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.Button4.Location = New System.Drawing.Point(1115, 381)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(135, 23)
        Me.Button4.TabIndex = 19
        Me.Button4.Text = "Clear Cell"
        '
        'Button5
        '
        Me.Button5.UseVisualStyleBackColor = True
        Me.Button5.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.Button5.Location = New System.Drawing.Point(970, 410)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(135, 23)
        Me.Button5.TabIndex = 20
        Me.Button5.Text = "Set Cell To Note"
        '
        'CheckBox5
        '
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.UseVisualStyleBackColor = True
        Me.CheckBox5.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.CheckBox5.Location = New System.Drawing.Point(970, 444)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(101, 17)
        Me.CheckBox5.TabIndex = 21
        Me.CheckBox5.Text = "Email Submitter"
        '
        'CheckBox6
        '
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.UseVisualStyleBackColor = True
        Me.CheckBox6.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.CheckBox6.Location = New System.Drawing.Point(970, 467)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(118, 17)
        Me.CheckBox6.TabIndex = 22
        Me.CheckBox6.Text = "Add Note To Email"
        '
        'CheckBox9
        '
        Me.CheckBox9.AutoSize = True
        Me.CheckBox9.UseVisualStyleBackColor = True
        Me.CheckBox9.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.CheckBox9.Location = New System.Drawing.Point(970, 490)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.Size = New System.Drawing.Size(90, 17)
        Me.CheckBox9.TabIndex = 23
        Me.CheckBox9.Text = "Email Admins"
        '
        'CheckBox2
        '
        Me.CheckBox2.UseVisualStyleBackColor = True
        Me.CheckBox2.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.CheckBox2.Location = New System.Drawing.Point(990, 513)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(260, 17)
        Me.CheckBox2.TabIndex = 24
        '
        'CheckBox3
        '
        Me.CheckBox3.UseVisualStyleBackColor = True
        Me.CheckBox3.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.CheckBox3.Location = New System.Drawing.Point(990, 536)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(260, 17)
        Me.CheckBox3.TabIndex = 25
        '
        'CheckBox4
        '
        Me.CheckBox4.UseVisualStyleBackColor = True
        Me.CheckBox4.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.CheckBox4.Location = New System.Drawing.Point(990, 559)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(260, 17)
        Me.CheckBox4.TabIndex = 26
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1264, 661)
        Me.Controls.Add(Me.CheckBox4)
        Me.Controls.Add(Me.CheckBox3)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.CheckBox9)
        Me.Controls.Add(Me.CheckBox6)
        Me.Controls.Add(Me.CheckBox5)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.CheckBox7)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.TrackBar1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.CheckBox8)
        Me.Controls.Add(Me.DataGridView3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.Text = "G-Tickets"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Timer1 As Timer
    Friend WithEvents Button1 As Button
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents FileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SettingsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents UpdateProfileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Button2 As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents CheckBox2 As CheckBox
    Friend WithEvents CheckBox3 As CheckBox
    Friend WithEvents CheckBox4 As CheckBox
    Friend WithEvents CheckBox5 As CheckBox
    Friend WithEvents CheckBox6 As CheckBox
    Friend WithEvents UpdateWindowToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ResetDefaultsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents BackupSettingsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LoadSettingsFromFileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CheckBox7 As CheckBox
    Friend WithEvents Button4 As Button
    Friend WithEvents Button5 As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents ProfilesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LoginToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LogoutToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents CreateManageToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents TrackBar1 As TrackBar
    Friend WithEvents DataGridView2 As DataGridView
    Friend WithEvents Label3 As Label
    Friend WithEvents SaveCurrentTicketSheetToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ActivationToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents HowToSetupToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DataGridView3 As DataGridView
    Friend WithEvents EditGTicketsProfileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents CheckBox8 As CheckBox
    Friend WithEvents LoadGTicketsProfileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents BackupGTicketsProfileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents DeleteGTicketsProfileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CreateQRCodeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ShowQRCodeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DuplicateGTicketsProfileToolStripMenuItem As ToolStripMenuItem
End Class
