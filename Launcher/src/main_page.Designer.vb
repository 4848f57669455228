<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class main_page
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(main_page))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.bChat = New System.Windows.Forms.Button()
        Me.bForum = New System.Windows.Forms.Button()
        Me.bFacebook = New System.Windows.Forms.Button()
        Me.bHompage = New System.Windows.Forms.Button()
        Me.bCache = New System.Windows.Forms.Button()
        Me.bStart = New System.Windows.Forms.Button()
        Me.bClose = New System.Windows.Forms.Button()
        Me.bSetting = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lVersion = New System.Windows.Forms.Label()
        Me.bAudio = New System.Windows.Forms.Button()
        Me.bStream = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pbNo = New System.Windows.Forms.PictureBox()
        Me.pbYes = New System.Windows.Forms.PictureBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbYes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.Location = New System.Drawing.Point(193, 5)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(382, 72)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'bChat
        '
        Me.bChat.BackColor = System.Drawing.Color.Transparent
        Me.bChat.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.bChat.Font = New System.Drawing.Font("Britannic Bold", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bChat.ForeColor = System.Drawing.SystemColors.Control
        Me.bChat.Location = New System.Drawing.Point(12, 198)
        Me.bChat.Name = "bChat"
        Me.bChat.Size = New System.Drawing.Size(95, 25)
        Me.bChat.TabIndex = 1
        Me.bChat.Text = "Chat"
        Me.bChat.UseVisualStyleBackColor = False
        '
        'bForum
        '
        Me.bForum.BackColor = System.Drawing.Color.Transparent
        Me.bForum.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.bForum.Font = New System.Drawing.Font("Britannic Bold", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bForum.ForeColor = System.Drawing.SystemColors.Control
        Me.bForum.Location = New System.Drawing.Point(12, 136)
        Me.bForum.Name = "bForum"
        Me.bForum.Size = New System.Drawing.Size(95, 25)
        Me.bForum.TabIndex = 2
        Me.bForum.Text = "Forum"
        Me.bForum.UseVisualStyleBackColor = False
        '
        'bFacebook
        '
        Me.bFacebook.BackColor = System.Drawing.Color.Transparent
        Me.bFacebook.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.bFacebook.Font = New System.Drawing.Font("Britannic Bold", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bFacebook.ForeColor = System.Drawing.SystemColors.Control
        Me.bFacebook.Location = New System.Drawing.Point(12, 167)
        Me.bFacebook.Name = "bFacebook"
        Me.bFacebook.Size = New System.Drawing.Size(95, 25)
        Me.bFacebook.TabIndex = 3
        Me.bFacebook.Text = "Facebook"
        Me.bFacebook.UseVisualStyleBackColor = False
        '
        'bHompage
        '
        Me.bHompage.BackColor = System.Drawing.Color.Transparent
        Me.bHompage.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.bHompage.Font = New System.Drawing.Font("Britannic Bold", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bHompage.ForeColor = System.Drawing.SystemColors.Control
        Me.bHompage.Location = New System.Drawing.Point(12, 105)
        Me.bHompage.Name = "bHompage"
        Me.bHompage.Size = New System.Drawing.Size(95, 25)
        Me.bHompage.TabIndex = 4
        Me.bHompage.Text = "Homepage"
        Me.bHompage.UseVisualStyleBackColor = False
        '
        'bCache
        '
        Me.bCache.BackColor = System.Drawing.Color.Transparent
        Me.bCache.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.bCache.Font = New System.Drawing.Font("Britannic Bold", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bCache.ForeColor = System.Drawing.SystemColors.Control
        Me.bCache.Location = New System.Drawing.Point(12, 43)
        Me.bCache.Name = "bCache"
        Me.bCache.Size = New System.Drawing.Size(95, 25)
        Me.bCache.TabIndex = 5
        Me.bCache.Text = "Cache leeren"
        Me.bCache.UseVisualStyleBackColor = False
        '
        'bStart
        '
        Me.bStart.BackColor = System.Drawing.Color.Transparent
        Me.bStart.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.bStart.Font = New System.Drawing.Font("Britannic Bold", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bStart.ForeColor = System.Drawing.SystemColors.Control
        Me.bStart.Location = New System.Drawing.Point(12, 12)
        Me.bStart.Name = "bStart"
        Me.bStart.Size = New System.Drawing.Size(95, 25)
        Me.bStart.TabIndex = 6
        Me.bStart.Text = "Einrichten"
        Me.bStart.UseVisualStyleBackColor = False
        '
        'bClose
        '
        Me.bClose.BackColor = System.Drawing.Color.Transparent
        Me.bClose.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.bClose.Font = New System.Drawing.Font("Britannic Bold", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bClose.ForeColor = System.Drawing.SystemColors.Control
        Me.bClose.Location = New System.Drawing.Point(12, 229)
        Me.bClose.Name = "bClose"
        Me.bClose.Size = New System.Drawing.Size(95, 25)
        Me.bClose.TabIndex = 7
        Me.bClose.Text = "Beenden"
        Me.bClose.UseVisualStyleBackColor = False
        '
        'bSetting
        '
        Me.bSetting.BackColor = System.Drawing.Color.Transparent
        Me.bSetting.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.bSetting.Font = New System.Drawing.Font("Britannic Bold", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bSetting.ForeColor = System.Drawing.SystemColors.Control
        Me.bSetting.Location = New System.Drawing.Point(12, 74)
        Me.bSetting.Name = "bSetting"
        Me.bSetting.Size = New System.Drawing.Size(95, 25)
        Me.bSetting.TabIndex = 8
        Me.bSetting.Text = "Einstellungen"
        Me.bSetting.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.SystemColors.Control
        Me.Label1.Location = New System.Drawing.Point(859, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Launcher Version:"
        '
        'lVersion
        '
        Me.lVersion.AutoSize = True
        Me.lVersion.BackColor = System.Drawing.Color.Transparent
        Me.lVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lVersion.ForeColor = System.Drawing.SystemColors.Control
        Me.lVersion.Location = New System.Drawing.Point(949, 5)
        Me.lVersion.Name = "lVersion"
        Me.lVersion.Size = New System.Drawing.Size(47, 13)
        Me.lVersion.TabIndex = 10
        Me.lVersion.Text = "1.0.0.0"
        '
        'bAudio
        '
        Me.bAudio.BackColor = System.Drawing.SystemColors.Control
        Me.bAudio.BackgroundImage = My.Resources.Resources.Audio
        Me.bAudio.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.bAudio.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bAudio.Location = New System.Drawing.Point(970, 476)
        Me.bAudio.Name = "bAudio"
        Me.bAudio.Size = New System.Drawing.Size(26, 23)
        Me.bAudio.TabIndex = 11
        Me.bAudio.UseVisualStyleBackColor = False
        '
        'bStream
        '
        Me.bStream.BackColor = System.Drawing.Color.Transparent
        Me.bStream.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.bStream.Font = New System.Drawing.Font("Britannic Bold", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bStream.ForeColor = System.Drawing.SystemColors.Control
        Me.bStream.Location = New System.Drawing.Point(12, 446)
        Me.bStream.Name = "bStream"
        Me.bStream.Size = New System.Drawing.Size(95, 23)
        Me.bStream.TabIndex = 12
        Me.bStream.Text = "Livestream"
        Me.bStream.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Britannic Bold", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.Control
        Me.Label3.Location = New System.Drawing.Point(9, 482)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(102, 17)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Serverstatus:"
        '
        'pbNo
        '
        Me.pbNo.BackColor = System.Drawing.Color.Transparent
        Me.pbNo.BackgroundImage = CType(resources.GetObject("pbNo.BackgroundImage"), System.Drawing.Image)
        Me.pbNo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pbNo.Location = New System.Drawing.Point(123, 467)
        Me.pbNo.Name = "pbNo"
        Me.pbNo.Size = New System.Drawing.Size(40, 40)
        Me.pbNo.TabIndex = 16
        Me.pbNo.TabStop = False
        Me.pbNo.Visible = False
        '
        'pbYes
        '
        Me.pbYes.BackColor = System.Drawing.Color.Transparent
        Me.pbYes.BackgroundImage = CType(resources.GetObject("pbYes.BackgroundImage"), System.Drawing.Image)
        Me.pbYes.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pbYes.Location = New System.Drawing.Point(123, 467)
        Me.pbYes.Name = "pbYes"
        Me.pbYes.Size = New System.Drawing.Size(40, 40)
        Me.pbYes.TabIndex = 17
        Me.pbYes.TabStop = False
        Me.pbYes.Visible = False
        '
        'main_page
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1008, 511)
        Me.Controls.Add(Me.pbYes)
        Me.Controls.Add(Me.pbNo)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.bStream)
        Me.Controls.Add(Me.bAudio)
        Me.Controls.Add(Me.lVersion)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.bSetting)
        Me.Controls.Add(Me.bClose)
        Me.Controls.Add(Me.bStart)
        Me.Controls.Add(Me.bCache)
        Me.Controls.Add(Me.bHompage)
        Me.Controls.Add(Me.bFacebook)
        Me.Controls.Add(Me.bForum)
        Me.Controls.Add(Me.bChat)
        Me.Controls.Add(Me.PictureBox1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "main_page"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Braroto Legion Launcher"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbYes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents bChat As System.Windows.Forms.Button
    Friend WithEvents bForum As System.Windows.Forms.Button
    Friend WithEvents bFacebook As System.Windows.Forms.Button
    Friend WithEvents bHompage As System.Windows.Forms.Button
    Friend WithEvents bCache As System.Windows.Forms.Button
    Friend WithEvents bStart As System.Windows.Forms.Button
    Friend WithEvents bClose As System.Windows.Forms.Button
    Friend WithEvents bSetting As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lVersion As System.Windows.Forms.Label
    Friend WithEvents bAudio As System.Windows.Forms.Button
    Friend WithEvents bStream As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents pbNo As System.Windows.Forms.PictureBox
    Friend WithEvents pbYes As System.Windows.Forms.PictureBox

End Class
