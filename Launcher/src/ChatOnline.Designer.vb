<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChatOnline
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ChatOnline))
        Me.cmbReceiver = New System.Windows.Forms.ComboBox()
        Me.rtbOutput = New System.Windows.Forms.RichTextBox()
        Me.bClose = New System.Windows.Forms.Button()
        Me.bBack_Launcher = New System.Windows.Forms.Button()
        Me.tbInput = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.bAudio = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'cmbReceiver
        '
        Me.cmbReceiver.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbReceiver.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmbReceiver.FormattingEnabled = True
        Me.cmbReceiver.Location = New System.Drawing.Point(113, 15)
        Me.cmbReceiver.Name = "cmbReceiver"
        Me.cmbReceiver.Size = New System.Drawing.Size(427, 21)
        Me.cmbReceiver.TabIndex = 0
        '
        'rtbOutput
        '
        Me.rtbOutput.Location = New System.Drawing.Point(12, 43)
        Me.rtbOutput.Name = "rtbOutput"
        Me.rtbOutput.ReadOnly = True
        Me.rtbOutput.Size = New System.Drawing.Size(560, 422)
        Me.rtbOutput.TabIndex = 1
        Me.rtbOutput.Text = ""
        '
        'bClose
        '
        Me.bClose.BackColor = System.Drawing.Color.Transparent
        Me.bClose.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.bClose.Font = New System.Drawing.Font("Britannic Bold", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bClose.ForeColor = System.Drawing.SystemColors.Control
        Me.bClose.Location = New System.Drawing.Point(498, 504)
        Me.bClose.Name = "bClose"
        Me.bClose.Size = New System.Drawing.Size(77, 23)
        Me.bClose.TabIndex = 2
        Me.bClose.Text = "Beenden"
        Me.bClose.UseVisualStyleBackColor = False
        '
        'bBack_Launcher
        '
        Me.bBack_Launcher.BackColor = System.Drawing.Color.Transparent
        Me.bBack_Launcher.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.bBack_Launcher.Font = New System.Drawing.Font("Britannic Bold", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bBack_Launcher.ForeColor = System.Drawing.SystemColors.Control
        Me.bBack_Launcher.Location = New System.Drawing.Point(12, 504)
        Me.bBack_Launcher.Name = "bBack_Launcher"
        Me.bBack_Launcher.Size = New System.Drawing.Size(77, 23)
        Me.bBack_Launcher.TabIndex = 3
        Me.bBack_Launcher.Text = "Launcher"
        Me.bBack_Launcher.UseVisualStyleBackColor = False
        '
        'tbInput
        '
        Me.tbInput.Location = New System.Drawing.Point(12, 475)
        Me.tbInput.Name = "tbInput"
        Me.tbInput.Size = New System.Drawing.Size(560, 20)
        Me.tbInput.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Forte", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(9, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(98, 17)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Empfänger:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.SystemColors.Control
        Me.Label2.Location = New System.Drawing.Point(532, 539)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "© 2015 "
        '
        'bAudio
        '
        Me.bAudio.BackColor = System.Drawing.Color.Transparent
        Me.bAudio.BackgroundImage = Global.Launcher.My.Resources.Resources.Audio
        Me.bAudio.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.bAudio.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bAudio.Location = New System.Drawing.Point(546, 14)
        Me.bAudio.Name = "bAudio"
        Me.bAudio.Size = New System.Drawing.Size(26, 23)
        Me.bAudio.TabIndex = 7
        Me.bAudio.UseVisualStyleBackColor = False
        '
        'ChatOnline
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(584, 561)
        Me.ControlBox = False
        Me.Controls.Add(Me.bAudio)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tbInput)
        Me.Controls.Add(Me.bBack_Launcher)
        Me.Controls.Add(Me.bClose)
        Me.Controls.Add(Me.rtbOutput)
        Me.Controls.Add(Me.cmbReceiver)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "ChatOnline"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Braroto Legion"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbReceiver As System.Windows.Forms.ComboBox
    Friend WithEvents rtbOutput As System.Windows.Forms.RichTextBox
    Friend WithEvents bClose As System.Windows.Forms.Button
    Friend WithEvents bBack_Launcher As System.Windows.Forms.Button
    Friend WithEvents tbInput As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents bAudio As Button
End Class
