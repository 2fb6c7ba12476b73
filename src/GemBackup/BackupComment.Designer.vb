Namespace GemBackup
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BackupComment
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox_BackupComment = New System.Windows.Forms.TextBox()
        Me.Btn_BackupComment = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(382, 26)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "If you wish to add a comment to the backup set, please do so in the field below." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "You comment " & _
            "will be formated and appended to the backup folder name."
        '
        'TextBox_BackupComment
        '
        Me.TextBox_BackupComment.Location = New System.Drawing.Point(10, 38)
        Me.TextBox_BackupComment.MaxLength = 128
        Me.TextBox_BackupComment.Name = "TextBox_BackupComment"
        Me.TextBox_BackupComment.Size = New System.Drawing.Size(379, 20)
        Me.TextBox_BackupComment.TabIndex = 1
        '
        'Btn_BackupComment
        '
        Me.Btn_BackupComment.Location = New System.Drawing.Point(307, 64)
        Me.Btn_BackupComment.Name = "Btn_BackupComment"
        Me.Btn_BackupComment.Size = New System.Drawing.Size(82, 23)
        Me.Btn_BackupComment.TabIndex = 2
        Me.Btn_BackupComment.Text = "Add comment"
        Me.Btn_BackupComment.UseVisualStyleBackColor = True
        '
        'BackupComment
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(397, 89)
        Me.Controls.Add(Me.Btn_BackupComment)
        Me.Controls.Add(Me.TextBox_BackupComment)
        Me.Controls.Add(Me.Label1)
        Me.Name = "BackupComment"
        Me.Text = "Form2"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox_BackupComment As System.Windows.Forms.TextBox
    Friend WithEvents Btn_BackupComment As System.Windows.Forms.Button
End Class
End Namespace
