Imports Microsoft.Win32

' The rules and error paths that the jobs rest on.
Public Class RuleTests

    <Fact>
    Public Sub BackupCommentRefusesCharactersInvalidInAFileName()
        Ui.Run(Sub()
                   ' This is the default instance of the comment dialog, shown here without any
                   ' backup job.
                   Dim comment As GemBackup.BackupComment = My.MyProject.Forms.BackupComment
                   comment.Show()
                   Using answers As New Answerer
                       ' A slash cannot be part of a file name, so the comment is refused with one
                       ' message. Form1's BackupCommentString stays empty and the dialog stays
                       ' open.
                       comment.TextBox_BackupComment.Text = "bad/name"
                       comment.Btn_BackupComment.PerformClick()
                       Assert.StartsWith(" The string seems to contain at least one invalid character", answers.Messages.Single())
                       Assert.Equal("", My.MyProject.Forms.Form1.BackupCommentString)
                       Assert.True(comment.Visible)
                       ' A valid comment is stored in Form1's default instance and closes the
                       ' dialog.
                       comment.TextBox_BackupComment.Text = "good name"
                       comment.Btn_BackupComment.PerformClick()
                   End Using
                   Assert.Equal("good name", My.MyProject.Forms.Form1.BackupCommentString)
                   Assert.False(comment.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub Form1StopsWhenNoTaskOrNoBackupSetIsChosen()
        Ui.Run(Sub()
                   Dim form1 = Ui.OpenForm1()
                   ' The folder browser already points at the working folder, but the Answerer,
                   ' having no FolderPath, closes it without a choice.
                   form1.FolderBrowserDialog1.SelectedPath = Path.GetFullPath(".")
                   Using answers As New Answerer
                       form1.Button1.PerformClick()
                       form1.Btn_Restore.PerformClick()
                       ' The backup with no task gives one message. The restore gives two: one
                       ' before its folder browser opens and one after the browser was closed
                       ' without a choice.
                       Assert.Equal({"You did not select any backup task to be performed", " Please select the Backup set you would like to restore", "You did not choose any backup set to restore"}, answers.Messages)
                   End Using
                   ' The working folder holds no set for the GsReg task, so the restore refuses
                   ' it.
                   Using answers As New Answerer With {.FolderPath = Path.GetFullPath(".")}
                       form1.CheckBox_Restore_GsReg.Checked = True
                       form1.Btn_Restore.PerformClick()
                       Assert.Equal("The folder you chose is not a backup set of the selected tasks", answers.Messages.Last())
                   End Using
                   Assert.Equal("Please select task(s) to be performed", form1.ToolStripLabel2.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub ExportDBStopsOnErrorOutputLongerThanTheWarningLength()
        Ui.Run(Sub()
                   Dim folder As String = Path.GetFullPath("dump")
                   Directory.CreateDirectory(folder)
                   ' Without warningmsglength, ExportDB writes the default 74 back. It then treats
                   ' error output longer than 74 as a failure, giving one message and no dump
                   ' file.
                   Registry.CurrentUser.OpenSubKey("GEMScriptor\LoggingDatabase", True).DeleteValue("warningmsglength", False)
                   Ui.SetValue(Registry.CurrentUser, "GEMScriptor\LoggingDatabase", "password", "wrong")
                   Using answers As New Answerer
                       Dim export As New GemBackup.DataDump
                       export.ExportDB(folder)
                       Assert.Equal("74", Registry.GetValue("HKEY_CURRENT_USER\GEMScriptor\LoggingDatabase", "warningmsglength", Nothing))
                       Assert.Contains("Access denied", answers.Messages.Single())
                       Assert.Empty(Directory.GetFiles(folder, "*.go"))
                       ' With a limit of 1000, the same error output no longer stops the export:
                       ' there is no new message and one .go file is written.
                       Ui.SetValue(Registry.CurrentUser, "GEMScriptor\LoggingDatabase", "warningmsglength", "1000")
                       export.ExportDB(folder)
                       Assert.Single(answers.Messages)
                       Assert.Single(Directory.GetFiles(folder, "*.go"))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub GetShortPathOfAMissingPathIsEmpty()
        ' GetShortPath returns an empty string, rather than throwing, for a path that does not
        ' exist.
        Assert.Equal("", GemBackup.GetShortPathName.GetShortPath(Path.GetFullPath("no such folder")))
    End Sub
End Class
