Namespace GemBackup
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Btn_Restore = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.CheckBox_Bckp_GsReg = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Bckp_McReg = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Bckp_Logos = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Bckp_SelectAllTasks = New System.Windows.Forms.CheckBox()
        Me.GroupBox_Backup = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RadioButton_Backup_ChooseLocation = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Bckp_Default = New System.Windows.Forms.RadioButton()
        Me.GroupBox_Restore = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.CheckBox_Restore_GsReg = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Restore_SelectAllTasks = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Restore_McReg = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Restore_Logos = New System.Windows.Forms.CheckBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Timer_WatchCheckBoxes = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox_Backup.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox_Restore.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(154, 74)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(93, 24)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Backup"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Btn_Restore
        '
        Me.Btn_Restore.Location = New System.Drawing.Point(154, 74)
        Me.Btn_Restore.Name = "Btn_Restore"
        Me.Btn_Restore.Size = New System.Drawing.Size(93, 24)
        Me.Btn_Restore.TabIndex = 1
        Me.Btn_Restore.Text = "Restore"
        Me.Btn_Restore.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(241, 312)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(54, 23)
        Me.Button3.TabIndex = 2
        Me.Button3.Text = "Exit"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'CheckBox_Bckp_GsReg
        '
        Me.CheckBox_Bckp_GsReg.AutoSize = True
        Me.CheckBox_Bckp_GsReg.Location = New System.Drawing.Point(6, 19)
        Me.CheckBox_Bckp_GsReg.Name = "CheckBox_Bckp_GsReg"
        Me.CheckBox_Bckp_GsReg.Size = New System.Drawing.Size(163, 17)
        Me.CheckBox_Bckp_GsReg.TabIndex = 4
        Me.CheckBox_Bckp_GsReg.Text = "Backup GemScriptor settings"
        Me.CheckBox_Bckp_GsReg.UseVisualStyleBackColor = True
        '
        'CheckBox_Bckp_McReg
        '
        Me.CheckBox_Bckp_McReg.AutoSize = True
        Me.CheckBox_Bckp_McReg.Location = New System.Drawing.Point(6, 39)
        Me.CheckBox_Bckp_McReg.Name = "CheckBox_Bckp_McReg"
        Me.CheckBox_Bckp_McReg.Size = New System.Drawing.Size(184, 17)
        Me.CheckBox_Bckp_McReg.TabIndex = 5
        Me.CheckBox_Bckp_McReg.Text = "Backup Motion Controller settings"
        Me.CheckBox_Bckp_McReg.UseVisualStyleBackColor = True
        '
        'CheckBox_Bckp_Logos
        '
        Me.CheckBox_Bckp_Logos.AutoSize = True
        Me.CheckBox_Bckp_Logos.Location = New System.Drawing.Point(6, 59)
        Me.CheckBox_Bckp_Logos.Name = "CheckBox_Bckp_Logos"
        Me.CheckBox_Bckp_Logos.Size = New System.Drawing.Size(124, 17)
        Me.CheckBox_Bckp_Logos.TabIndex = 6
        Me.CheckBox_Bckp_Logos.Text = "Backup Logos folder"
        Me.CheckBox_Bckp_Logos.UseVisualStyleBackColor = True
        '
        'CheckBox_Bckp_SelectAllTasks
        '
        Me.CheckBox_Bckp_SelectAllTasks.AutoSize = True
        Me.CheckBox_Bckp_SelectAllTasks.Location = New System.Drawing.Point(6, 79)
        Me.CheckBox_Bckp_SelectAllTasks.Name = "CheckBox_Bckp_SelectAllTasks"
        Me.CheckBox_Bckp_SelectAllTasks.Size = New System.Drawing.Size(136, 17)
        Me.CheckBox_Bckp_SelectAllTasks.TabIndex = 7
        Me.CheckBox_Bckp_SelectAllTasks.Text = "Select all backup tasks"
        Me.CheckBox_Bckp_SelectAllTasks.UseVisualStyleBackColor = True
        '
        'GroupBox_Backup
        '
        Me.GroupBox_Backup.Controls.Add(Me.GroupBox3)
        Me.GroupBox_Backup.Controls.Add(Me.GroupBox2)
        Me.GroupBox_Backup.Location = New System.Drawing.Point(131, 3)
        Me.GroupBox_Backup.Name = "GroupBox_Backup"
        Me.GroupBox_Backup.Size = New System.Drawing.Size(265, 176)
        Me.GroupBox_Backup.TabIndex = 8
        Me.GroupBox_Backup.TabStop = False
        Me.GroupBox_Backup.Text = "BACKUP"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.CheckBox_Bckp_GsReg)
        Me.GroupBox3.Controls.Add(Me.CheckBox_Bckp_SelectAllTasks)
        Me.GroupBox3.Controls.Add(Me.Button1)
        Me.GroupBox3.Controls.Add(Me.CheckBox_Bckp_McReg)
        Me.GroupBox3.Controls.Add(Me.CheckBox_Bckp_Logos)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 69)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(253, 100)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Backup tasks"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadioButton_Backup_ChooseLocation)
        Me.GroupBox2.Controls.Add(Me.RadioButton_Bckp_Default)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 16)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(253, 51)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Destination"
        '
        'RadioButton_Backup_ChooseLocation
        '
        Me.RadioButton_Backup_ChooseLocation.AutoSize = True
        Me.RadioButton_Backup_ChooseLocation.Location = New System.Drawing.Point(6, 30)
        Me.RadioButton_Backup_ChooseLocation.Name = "RadioButton_Backup_ChooseLocation"
        Me.RadioButton_Backup_ChooseLocation.Size = New System.Drawing.Size(91, 17)
        Me.RadioButton_Backup_ChooseLocation.TabIndex = 1
        Me.RadioButton_Backup_ChooseLocation.TabStop = True
        Me.RadioButton_Backup_ChooseLocation.Text = "Other location"
        Me.RadioButton_Backup_ChooseLocation.UseVisualStyleBackColor = True
        '
        'RadioButton_Bckp_Default
        '
        Me.RadioButton_Bckp_Default.AutoSize = True
        Me.RadioButton_Bckp_Default.Location = New System.Drawing.Point(6, 15)
        Me.RadioButton_Bckp_Default.Name = "RadioButton_Bckp_Default"
        Me.RadioButton_Bckp_Default.Size = New System.Drawing.Size(99, 17)
        Me.RadioButton_Bckp_Default.TabIndex = 0
        Me.RadioButton_Bckp_Default.TabStop = True
        Me.RadioButton_Bckp_Default.Text = "Default location"
        Me.RadioButton_Bckp_Default.UseVisualStyleBackColor = True
        '
        'GroupBox_Restore
        '
        Me.GroupBox_Restore.Controls.Add(Me.GroupBox5)
        Me.GroupBox_Restore.Location = New System.Drawing.Point(131, 180)
        Me.GroupBox_Restore.Name = "GroupBox_Restore"
        Me.GroupBox_Restore.Size = New System.Drawing.Size(265, 126)
        Me.GroupBox_Restore.TabIndex = 9
        Me.GroupBox_Restore.TabStop = False
        Me.GroupBox_Restore.Text = "RESTORE"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.CheckBox_Restore_GsReg)
        Me.GroupBox5.Controls.Add(Me.Btn_Restore)
        Me.GroupBox5.Controls.Add(Me.CheckBox_Restore_SelectAllTasks)
        Me.GroupBox5.Controls.Add(Me.CheckBox_Restore_McReg)
        Me.GroupBox5.Controls.Add(Me.CheckBox_Restore_Logos)
        Me.GroupBox5.Location = New System.Drawing.Point(6, 19)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(253, 102)
        Me.GroupBox5.TabIndex = 1
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Restore tasks"
        '
        'CheckBox_Restore_GsReg
        '
        Me.CheckBox_Restore_GsReg.AutoSize = True
        Me.CheckBox_Restore_GsReg.Location = New System.Drawing.Point(6, 19)
        Me.CheckBox_Restore_GsReg.Name = "CheckBox_Restore_GsReg"
        Me.CheckBox_Restore_GsReg.Size = New System.Drawing.Size(163, 17)
        Me.CheckBox_Restore_GsReg.TabIndex = 4
        Me.CheckBox_Restore_GsReg.Text = "Restore GemScriptor settings"
        Me.CheckBox_Restore_GsReg.UseVisualStyleBackColor = True
        '
        'CheckBox_Restore_SelectAllTasks
        '
        Me.CheckBox_Restore_SelectAllTasks.AutoSize = True
        Me.CheckBox_Restore_SelectAllTasks.Location = New System.Drawing.Point(6, 79)
        Me.CheckBox_Restore_SelectAllTasks.Name = "CheckBox_Restore_SelectAllTasks"
        Me.CheckBox_Restore_SelectAllTasks.Size = New System.Drawing.Size(132, 17)
        Me.CheckBox_Restore_SelectAllTasks.TabIndex = 7
        Me.CheckBox_Restore_SelectAllTasks.Text = "Select all restore tasks"
        Me.CheckBox_Restore_SelectAllTasks.UseVisualStyleBackColor = True
        '
        'CheckBox_Restore_McReg
        '
        Me.CheckBox_Restore_McReg.AutoSize = True
        Me.CheckBox_Restore_McReg.Location = New System.Drawing.Point(6, 39)
        Me.CheckBox_Restore_McReg.Name = "CheckBox_Restore_McReg"
        Me.CheckBox_Restore_McReg.Size = New System.Drawing.Size(184, 17)
        Me.CheckBox_Restore_McReg.TabIndex = 5
        Me.CheckBox_Restore_McReg.Text = "Restore Motion Controller settings"
        Me.CheckBox_Restore_McReg.UseVisualStyleBackColor = True
        '
        'CheckBox_Restore_Logos
        '
        Me.CheckBox_Restore_Logos.AutoSize = True
        Me.CheckBox_Restore_Logos.Location = New System.Drawing.Point(6, 59)
        Me.CheckBox_Restore_Logos.Name = "CheckBox_Restore_Logos"
        Me.CheckBox_Restore_Logos.Size = New System.Drawing.Size(124, 17)
        Me.CheckBox_Restore_Logos.TabIndex = 6
        Me.CheckBox_Restore_Logos.Text = "Restore Logos folder"
        Me.CheckBox_Restore_Logos.UseVisualStyleBackColor = True
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel2})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 337)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.ToolStrip1.Size = New System.Drawing.Size(400, 25)
        Me.ToolStrip1.TabIndex = 10
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(80, 22)
        Me.ToolStripLabel2.Text = "ToolStripLabel2"
        '
        'Timer1
        '
        Me.Timer1.Interval = 5000
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = Global.My.Resources.Resources.GemBackup
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(128, 338)
        Me.PictureBox1.TabIndex = 11
        Me.PictureBox1.TabStop = False
        '
        'Timer_WatchCheckBoxes
        '
        Me.Timer_WatchCheckBoxes.Enabled = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 362)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.GroupBox_Restore)
        Me.Controls.Add(Me.GroupBox_Backup)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.Text = "GemScriptor Backup & Restore utility"
        Me.GroupBox_Backup.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox_Restore.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Btn_Restore As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents CheckBox_Bckp_GsReg As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Bckp_McReg As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Bckp_Logos As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Bckp_SelectAllTasks As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox_Backup As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton_Backup_ChooseLocation As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_Bckp_Default As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox_Restore As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox_Restore_GsReg As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Restore_SelectAllTasks As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Restore_McReg As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Restore_Logos As System.Windows.Forms.CheckBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Timer_WatchCheckBoxes As System.Windows.Forms.Timer
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel

End Class
End Namespace
