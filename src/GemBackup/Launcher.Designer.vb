Namespace GemBackup
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Launcher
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Launcher))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.HideF1 = New System.Windows.Forms.Timer(Me.components)
        Me.Button_deviceSelected = New System.Windows.Forms.Button()
        Me.Button_hide = New System.Windows.Forms.Button()
        Me.Button_advanced = New System.Windows.Forms.Button()
        Me.ComboBox_avdevices = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(2, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(317, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Please select the drive on which you want to backup this session:"
        '
        'HideF1
        '
        '
        'Button_deviceSelected
        '
        Me.Button_deviceSelected.Location = New System.Drawing.Point(234, 17)
        Me.Button_deviceSelected.Name = "Button_deviceSelected"
        Me.Button_deviceSelected.Size = New System.Drawing.Size(75, 23)
        Me.Button_deviceSelected.TabIndex = 1
        Me.Button_deviceSelected.Text = "Backup"
        Me.Button_deviceSelected.UseVisualStyleBackColor = True
        '
        'Button_hide
        '
        Me.Button_hide.Location = New System.Drawing.Point(234, 45)
        Me.Button_hide.Name = "Button_hide"
        Me.Button_hide.Size = New System.Drawing.Size(75, 23)
        Me.Button_hide.TabIndex = 2
        Me.Button_hide.Text = "Hide"
        Me.Button_hide.UseVisualStyleBackColor = True
        '
        'Button_advanced
        '
        Me.Button_advanced.Location = New System.Drawing.Point(153, 45)
        Me.Button_advanced.Name = "Button_advanced"
        Me.Button_advanced.Size = New System.Drawing.Size(75, 23)
        Me.Button_advanced.TabIndex = 3
        Me.Button_advanced.Text = "Advanced"
        Me.Button_advanced.UseVisualStyleBackColor = True
        '
        'ComboBox_avdevices
        '
        Me.ComboBox_avdevices.FormattingEnabled = True
        Me.ComboBox_avdevices.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ComboBox_avdevices.Location = New System.Drawing.Point(12, 19)
        Me.ComboBox_avdevices.Name = "ComboBox_avdevices"
        Me.ComboBox_avdevices.Size = New System.Drawing.Size(216, 21)
        Me.ComboBox_avdevices.TabIndex = 4
        Me.ComboBox_avdevices.Text = "Select Drive"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(2, 50)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Status"
        '
        'Launcher
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(320, 74)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ComboBox_avdevices)
        Me.Controls.Add(Me.Button_advanced)
        Me.Controls.Add(Me.Button_hide)
        Me.Controls.Add(Me.Button_deviceSelected)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Launcher"
        Me.Text = "GemScriptor Backup & Restore utility"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents HideF1 As System.Windows.Forms.Timer
    Friend WithEvents Button_deviceSelected As System.Windows.Forms.Button
    Friend WithEvents Button_hide As System.Windows.Forms.Button
    Friend WithEvents Button_advanced As System.Windows.Forms.Button
    Friend WithEvents ComboBox_avdevices As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
End Namespace
