<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Initial_Setup
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Initial_Setup))
        Me.bSave = New System.Windows.Forms.Button()
        Me.bBack_Launcher = New System.Windows.Forms.Button()
        Me.tbFilePath = New System.Windows.Forms.TextBox()
        Me.open_file = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.cbLauncherMusic = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbChatStatus = New System.Windows.Forms.CheckBox()
        Me.CheckBox6 = New System.Windows.Forms.CheckBox()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cbSmileStatus = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbAutoUpdate = New System.Windows.Forms.CheckBox()
        Me.bUpdate = New System.Windows.Forms.Button()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bSave
        '
        Me.bSave.BackColor = System.Drawing.Color.Transparent
        Me.bSave.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.bSave.Font = New System.Drawing.Font("Britannic Bold", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bSave.ForeColor = System.Drawing.SystemColors.Control
        Me.bSave.Location = New System.Drawing.Point(790, 464)
        Me.bSave.Name = "bSave"
        Me.bSave.Size = New System.Drawing.Size(95, 25)
        Me.bSave.TabIndex = 0
        Me.bSave.Text = "Speichern"
        Me.bSave.UseVisualStyleBackColor = False
        '
        'bBack_Launcher
        '
        Me.bBack_Launcher.BackColor = System.Drawing.Color.Transparent
        Me.bBack_Launcher.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.bBack_Launcher.Font = New System.Drawing.Font("Britannic Bold", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bBack_Launcher.ForeColor = System.Drawing.SystemColors.Control
        Me.bBack_Launcher.Location = New System.Drawing.Point(891, 464)
        Me.bBack_Launcher.Name = "bBack_Launcher"
        Me.bBack_Launcher.Size = New System.Drawing.Size(95, 25)
        Me.bBack_Launcher.TabIndex = 1
        Me.bBack_Launcher.Text = "Neustart"
        Me.bBack_Launcher.UseVisualStyleBackColor = False
        '
        'tbFilePath
        '
        Me.tbFilePath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbFilePath.ForeColor = System.Drawing.Color.Gray
        Me.tbFilePath.Location = New System.Drawing.Point(552, 53)
        Me.tbFilePath.Name = "tbFilePath"
        Me.tbFilePath.Size = New System.Drawing.Size(403, 20)
        Me.tbFilePath.TabIndex = 2
        Me.tbFilePath.WordWrap = False
        '
        'open_file
        '
        Me.open_file.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.open_file.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.open_file.Location = New System.Drawing.Point(961, 53)
        Me.open_file.Name = "open_file"
        Me.open_file.Size = New System.Drawing.Size(25, 20)
        Me.open_file.TabIndex = 4
        Me.open_file.Text = "..."
        Me.open_file.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Forte", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.Control
        Me.Label1.Location = New System.Drawing.Point(549, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(150, 17)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Ordnerpfad angeben:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.Control
        Me.Label2.Location = New System.Drawing.Point(549, 37)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(220, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Wo befindet sich die World of Warcraft .exe?"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.Location = New System.Drawing.Point(12, 9)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(352, 50)
        Me.PictureBox1.TabIndex = 11
        Me.PictureBox1.TabStop = False
        '
        'cbLauncherMusic
        '
        Me.cbLauncherMusic.AutoSize = True
        Me.cbLauncherMusic.BackColor = System.Drawing.Color.Transparent
        Me.cbLauncherMusic.Checked = True
        Me.cbLauncherMusic.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbLauncherMusic.ForeColor = System.Drawing.SystemColors.Control
        Me.cbLauncherMusic.Location = New System.Drawing.Point(12, 118)
        Me.cbLauncherMusic.Name = "cbLauncherMusic"
        Me.cbLauncherMusic.Size = New System.Drawing.Size(148, 17)
        Me.cbLauncherMusic.TabIndex = 15
        Me.cbLauncherMusic.Text = "Hintergrundmusik aktiviert"
        Me.cbLauncherMusic.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.Control
        Me.Label5.Location = New System.Drawing.Point(9, 76)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(226, 13)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "Braroto Legion Launcher Einstellungen:"
        '
        'cbChatStatus
        '
        Me.cbChatStatus.AutoSize = True
        Me.cbChatStatus.BackColor = System.Drawing.Color.Transparent
        Me.cbChatStatus.Enabled = False
        Me.cbChatStatus.ForeColor = System.Drawing.SystemColors.Control
        Me.cbChatStatus.Location = New System.Drawing.Point(12, 240)
        Me.cbChatStatus.Name = "cbChatStatus"
        Me.cbChatStatus.Size = New System.Drawing.Size(100, 17)
        Me.cbChatStatus.TabIndex = 19
        Me.cbChatStatus.Text = "Chat deaktiviert"
        Me.cbChatStatus.UseVisualStyleBackColor = False
        '
        'CheckBox6
        '
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox6.Checked = True
        Me.CheckBox6.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox6.Enabled = False
        Me.CheckBox6.ForeColor = System.Drawing.SystemColors.Control
        Me.CheckBox6.Location = New System.Drawing.Point(12, 194)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(192, 17)
        Me.CheckBox6.TabIndex = 17
        Me.CheckBox6.Text = "Datum / Uhrzeit im Chat ist aktiviert"
        Me.CheckBox6.UseVisualStyleBackColor = False
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Location = New System.Drawing.Point(552, 290)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ReadOnly = True
        Me.RichTextBox1.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.RichTextBox1.Size = New System.Drawing.Size(434, 168)
        Me.RichTextBox1.TabIndex = 20
        Me.RichTextBox1.Text = resources.GetString("RichTextBox1.Text")
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.Control
        Me.Label6.Location = New System.Drawing.Point(549, 274)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(128, 13)
        Me.Label6.TabIndex = 21
        Me.Label6.Text = "Launcher Changelog:"
        '
        'cbSmileStatus
        '
        Me.cbSmileStatus.AutoSize = True
        Me.cbSmileStatus.BackColor = System.Drawing.Color.Transparent
        Me.cbSmileStatus.Enabled = False
        Me.cbSmileStatus.ForeColor = System.Drawing.SystemColors.Control
        Me.cbSmileStatus.Location = New System.Drawing.Point(12, 217)
        Me.cbSmileStatus.Name = "cbSmileStatus"
        Me.cbSmileStatus.Size = New System.Drawing.Size(130, 17)
        Me.cbSmileStatus.TabIndex = 22
        Me.cbSmileStatus.Text = "Smileys ausgeschaltet"
        Me.cbSmileStatus.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.Control
        Me.Label3.Location = New System.Drawing.Point(9, 173)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(199, 13)
        Me.Label3.TabIndex = 23
        Me.Label3.Text = "Braroto Legion Chat Einstellungen:"
        '
        'cbAutoUpdate
        '
        Me.cbAutoUpdate.AutoSize = True
        Me.cbAutoUpdate.BackColor = System.Drawing.Color.Transparent
        Me.cbAutoUpdate.Checked = True
        Me.cbAutoUpdate.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbAutoUpdate.Enabled = False
        Me.cbAutoUpdate.ForeColor = System.Drawing.SystemColors.Control
        Me.cbAutoUpdate.Location = New System.Drawing.Point(12, 96)
        Me.cbAutoUpdate.Name = "cbAutoUpdate"
        Me.cbAutoUpdate.Size = New System.Drawing.Size(126, 17)
        Me.cbAutoUpdate.TabIndex = 24
        Me.cbAutoUpdate.Text = "Autoupdates aktiviert"
        Me.cbAutoUpdate.UseVisualStyleBackColor = False
        '
        'bUpdate
        '
        Me.bUpdate.BackColor = System.Drawing.Color.Transparent
        Me.bUpdate.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.bUpdate.Font = New System.Drawing.Font("Britannic Bold", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bUpdate.ForeColor = System.Drawing.SystemColors.Control
        Me.bUpdate.Location = New System.Drawing.Point(12, 464)
        Me.bUpdate.Name = "bUpdate"
        Me.bUpdate.Size = New System.Drawing.Size(95, 25)
        Me.bUpdate.TabIndex = 26
        Me.bUpdate.Text = "Updatesuche"
        Me.bUpdate.UseVisualStyleBackColor = False
        Me.bUpdate.Visible = False
        '
        'Initial_Setup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(998, 501)
        Me.ControlBox = False
        Me.Controls.Add(Me.bUpdate)
        Me.Controls.Add(Me.cbAutoUpdate)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cbSmileStatus)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.cbChatStatus)
        Me.Controls.Add(Me.CheckBox6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cbLauncherMusic)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.open_file)
        Me.Controls.Add(Me.tbFilePath)
        Me.Controls.Add(Me.bBack_Launcher)
        Me.Controls.Add(Me.bSave)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Initial_Setup"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Einrichtung des Launchers"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents bSave As System.Windows.Forms.Button
    Friend WithEvents bBack_Launcher As System.Windows.Forms.Button
    Friend WithEvents open_file As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cbChatStatus As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents tbFilePath As System.Windows.Forms.TextBox
    Public WithEvents cbLauncherMusic As System.Windows.Forms.CheckBox
    Friend WithEvents cbSmileStatus As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbAutoUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents bUpdate As System.Windows.Forms.Button
End Class
