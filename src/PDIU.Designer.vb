<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PDIU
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PDIU))
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.optionOutputLogFile = New System.Windows.Forms.CheckBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.ProgressLabel = New System.Windows.Forms.RichTextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.optionPrimaryBroker = New System.Windows.Forms.CheckBox()
        Me.optionDebug = New System.Windows.Forms.CheckBox()
        Me.optionDoNotBackup = New System.Windows.Forms.CheckBox()
        Me.labelPBVersion = New System.Windows.Forms.Label()
        Me.txtPassword1 = New System.Windows.Forms.TextBox()
        Me.txtPassword2 = New System.Windows.Forms.TextBox()
        Me.btnAbout = New System.Windows.Forms.Button()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.optionMakeStandalone = New System.Windows.Forms.CheckBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Enabled = False
        Me.CheckBox1.Location = New System.Drawing.Point(68, 55)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(18, 17)
        Me.CheckBox1.TabIndex = 0
        Me.CheckBox1.TabStop = False
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(12, 576)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(531, 125)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(5, 12)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(537, 34)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 2
        Me.PictureBox2.TabStop = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(11, 91)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(155, 37)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Select Policy Backup"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "PolicyBackup.db"
        Me.OpenFileDialog1.Title = "Select Policy Database Backup to import"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(172, 91)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(370, 22)
        Me.TextBox1.TabIndex = 4
        Me.TextBox1.TabStop = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(390, 268)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(155, 42)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = "Import Now!"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'optionOutputLogFile
        '
        Me.optionOutputLogFile.AutoSize = True
        Me.optionOutputLogFile.Location = New System.Drawing.Point(6, 21)
        Me.optionOutputLogFile.Name = "optionOutputLogFile"
        Me.optionOutputLogFile.Size = New System.Drawing.Size(158, 21)
        Me.optionOutputLogFile.TabIndex = 1
        Me.optionOutputLogFile.Text = "Output Verbose Log"
        Me.optionOutputLogFile.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 326)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(530, 28)
        Me.ProgressBar1.TabIndex = 5
        '
        'ProgressLabel
        '
        Me.ProgressLabel.Location = New System.Drawing.Point(14, 360)
        Me.ProgressLabel.Name = "ProgressLabel"
        Me.ProgressLabel.ReadOnly = True
        Me.ProgressLabel.Size = New System.Drawing.Size(529, 192)
        Me.ProgressLabel.TabIndex = 6
        Me.ProgressLabel.TabStop = False
        Me.ProgressLabel.Text = ""
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.optionMakeStandalone)
        Me.GroupBox1.Controls.Add(Me.optionPrimaryBroker)
        Me.GroupBox1.Controls.Add(Me.optionDebug)
        Me.GroupBox1.Controls.Add(Me.optionDoNotBackup)
        Me.GroupBox1.Controls.Add(Me.optionOutputLogFile)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 174)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(368, 136)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Options"
        '
        'optionPrimaryBroker
        '
        Me.optionPrimaryBroker.AutoSize = True
        Me.optionPrimaryBroker.Location = New System.Drawing.Point(6, 102)
        Me.optionPrimaryBroker.Name = "optionPrimaryBroker"
        Me.optionPrimaryBroker.Size = New System.Drawing.Size(234, 21)
        Me.optionPrimaryBroker.TabIndex = 4
        Me.optionPrimaryBroker.Text = "Make into Primary Policy Broker "
        Me.optionPrimaryBroker.UseVisualStyleBackColor = True
        '
        'optionDebug
        '
        Me.optionDebug.AutoSize = True
        Me.optionDebug.Location = New System.Drawing.Point(290, 18)
        Me.optionDebug.Name = "optionDebug"
        Me.optionDebug.Size = New System.Drawing.Size(72, 21)
        Me.optionDebug.TabIndex = 3
        Me.optionDebug.Text = "Debug"
        Me.optionDebug.UseVisualStyleBackColor = True
        Me.optionDebug.Visible = False
        '
        'optionDoNotBackup
        '
        Me.optionDoNotBackup.AutoSize = True
        Me.optionDoNotBackup.Location = New System.Drawing.Point(6, 48)
        Me.optionDoNotBackup.Name = "optionDoNotBackup"
        Me.optionDoNotBackup.Size = New System.Drawing.Size(217, 21)
        Me.optionDoNotBackup.TabIndex = 2
        Me.optionDoNotBackup.Text = "Do not back up existing policy"
        Me.optionDoNotBackup.UseVisualStyleBackColor = True
        '
        'labelPBVersion
        '
        Me.labelPBVersion.AutoSize = True
        Me.labelPBVersion.Location = New System.Drawing.Point(9, 145)
        Me.labelPBVersion.Name = "labelPBVersion"
        Me.labelPBVersion.Size = New System.Drawing.Size(0, 17)
        Me.labelPBVersion.TabIndex = 8
        '
        'txtPassword1
        '
        Me.txtPassword1.Location = New System.Drawing.Point(390, 209)
        Me.txtPassword1.Name = "txtPassword1"
        Me.txtPassword1.Size = New System.Drawing.Size(154, 22)
        Me.txtPassword1.TabIndex = 9
        Me.txtPassword1.UseSystemPasswordChar = True
        Me.txtPassword1.Visible = False
        '
        'txtPassword2
        '
        Me.txtPassword2.Location = New System.Drawing.Point(390, 237)
        Me.txtPassword2.Name = "txtPassword2"
        Me.txtPassword2.Size = New System.Drawing.Size(154, 22)
        Me.txtPassword2.TabIndex = 10
        Me.txtPassword2.UseSystemPasswordChar = True
        Me.txtPassword2.Visible = False
        '
        'btnAbout
        '
        Me.btnAbout.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnAbout.Location = New System.Drawing.Point(5, 52)
        Me.btnAbout.Name = "btnAbout"
        Me.btnAbout.Size = New System.Drawing.Size(57, 33)
        Me.btnAbout.TabIndex = 11
        Me.btnAbout.Text = "About"
        Me.btnAbout.UseVisualStyleBackColor = False
        '
        'btnHelp
        '
        Me.btnHelp.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnHelp.Location = New System.Drawing.Point(485, 55)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(57, 30)
        Me.btnHelp.TabIndex = 12
        Me.btnHelp.Text = "Help"
        Me.btnHelp.UseVisualStyleBackColor = False
        Me.btnHelp.Visible = False
        '
        'optionMakeStandalone
        '
        Me.optionMakeStandalone.AutoSize = True
        Me.optionMakeStandalone.Enabled = False
        Me.optionMakeStandalone.Location = New System.Drawing.Point(6, 75)
        Me.optionMakeStandalone.Name = "optionMakeStandalone"
        Me.optionMakeStandalone.Size = New System.Drawing.Size(356, 21)
        Me.optionMakeStandalone.TabIndex = 13
        Me.optionMakeStandalone.Text = "Remove Policy Broker Replication from imported file"
        Me.optionMakeStandalone.UseVisualStyleBackColor = True
        '
        'PDIU
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(555, 713)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnAbout)
        Me.Controls.Add(Me.txtPassword2)
        Me.Controls.Add(Me.txtPassword1)
        Me.Controls.Add(Me.labelPBVersion)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ProgressLabel)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.CheckBox1)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(573, 760)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(573, 760)
        Me.Name = "PDIU"
        Me.Text = "Policy Database Import Utility"
        Me.TopMost = True
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents optionOutputLogFile As System.Windows.Forms.CheckBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents ProgressLabel As System.Windows.Forms.RichTextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents optionDoNotBackup As System.Windows.Forms.CheckBox
    Friend WithEvents optionDebug As System.Windows.Forms.CheckBox
    Friend WithEvents labelPBVersion As System.Windows.Forms.Label
    Friend WithEvents optionPrimaryBroker As System.Windows.Forms.CheckBox
    Friend WithEvents txtPassword1 As System.Windows.Forms.TextBox
    Friend WithEvents txtPassword2 As System.Windows.Forms.TextBox
    Friend WithEvents btnAbout As System.Windows.Forms.Button
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents optionMakeStandalone As System.Windows.Forms.CheckBox

End Class
