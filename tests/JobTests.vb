Imports Microsoft.Win32

' One test a job, through the program's own forms and classes, in the folder that serves as the
' C: drive (the working folder), with the stand-ins for its Windows host.
Public Class JobTests
    ''' <summary>
    ''' This path is relative to the working folder that Prepare sets, so the folder named c: under
    ''' it plays the C: drive. Backup sets made at the default location land here.
    ''' </summary>
    Const Backups As String = "c:/Progra~1/Ixteren/Backup"

    Private Shared Function BackupSet(ByVal parent As String, ByVal comment As String) As String
        ' Finds a set by the folder name ending in _comment. Single throws when no folder or more
        ' than one folder matches, so a test must make exactly one set with a given comment in a
        ' folder.
        Return Directory.GetDirectories(parent, "*_" & comment).Single()
    End Function

    <Fact>
    Public Sub Form1BacksUpToTheDefaultLocation()
        ' Ui.Run runs the body on an STA thread of its own. It disposes every open form afterwards
        ' and rethrows any failure on the calling thread.
        Ui.Run(Sub()
                   Dim form1 = Ui.OpenForm1()
                   ' The Answerer is made before the click because its timer, ticking every 100 ms
                   ' while the job's dialogs are open, types the queued comment into
                   ' BackupComment. Disposing it stops the timer.
                   Using answers As New Answerer
                       answers.Comments.Enqueue("first run")
                       form1.CheckBox_Bckp_SelectAllTasks.Checked = True
                       form1.Button1.PerformClick()
                   End Using
                   ' The comment first run is looked up as first_run, because spaces in the
                   ' comment appear as underscores in the set's folder name.
                   Dim folder As String = BackupSet(Backups, "first_run")
                   ' Each .gem file is gzipped .reg text, so a string value reads as
                   ' "name"="value", as REG EXPORT writes it.
                   Assert.Contains("""MachineNumber""=""7""", Ui.Gunzip(folder & "/GsSettings.gem"))
                   Assert.Contains("""Port""=""COM1""", Ui.Gunzip(folder & "/McSettings.gem"))
                   Using zip = Compression.ZipFile.OpenRead(folder & "/Backup_Logos.zip")
                       Assert.Equal({"logo1.bmp", "logo2.bmp"}, zip.Entries.Select(Function(entry) entry.Name).OrderBy(Function(n) n))
                   End Using
                   ' No .reg file stays in the set; the settings are present only as .gem files.
                   Assert.Empty(Directory.GetFiles(folder, "*.reg"))
                   Assert.Equal(" Backup finished", form1.ToolStripLabel2.Text)
                   ' A finished job unchecks every task box, select-all included.
                   Assert.False(form1.CheckBox_Bckp_GsReg.Checked Or form1.CheckBox_Bckp_McReg.Checked Or form1.CheckBox_Bckp_Logos.Checked Or form1.CheckBox_Bckp_SelectAllTasks.Checked)
               End Sub)
    End Sub

    <Fact>
    Public Sub Form1BacksUpToAnotherLocation()
        Ui.Run(Sub()
                   Dim other As String = Path.GetFullPath("elsewhere")
                   Directory.CreateDirectory(other)
                   Dim form1 = Ui.OpenForm1()
                   ' FolderPath makes the Answerer put this folder into the folder browser and
                   ' close it with OK.
                   Using answers As New Answerer With {.FolderPath = other}
                       answers.Comments.Enqueue("other")
                       form1.RadioButton_Backup_ChooseLocation.Checked = True
                       form1.CheckBox_Bckp_GsReg.Checked = True
                       form1.Button1.PerformClick()
                   End Using
                   ' At a chosen location, the set goes into a Backup subfolder rather than
                   ' directly into the folder.
                   Dim folder As String = BackupSet(other & "/Backup", "other")
                   ' With only the GsReg box checked, the set holds that one file.
                   Assert.Equal({"GsSettings.gem"}, Directory.GetFiles(folder).Select(Function(f) Path.GetFileName(f)))
               End Sub)
    End Sub

    <Fact>
    Public Sub Form1RestoresABackupSet()
        Ui.Run(Sub()
                   Dim form1 = Ui.OpenForm1()
                   ' FolderPath is switched to the new set after the backup, so the restore's
                   ' folder browser is answered with the set just made.
                   Using answers As New Answerer With {.FolderPath = Path.GetFullPath(Backups)}
                       answers.Comments.Enqueue("to restore")
                       form1.CheckBox_Bckp_SelectAllTasks.Checked = True
                       form1.Button1.PerformClick()
                       answers.FolderPath = Path.GetFullPath(BackupSet(Backups, "to_restore"))
                       ' Removing both registry trees and one logo lets the restore show that it
                       ' brings each of them back.
                       Registry.CurrentUser.DeleteSubKeyTree("GEMScriptor")
                       Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\Galil")
                       File.Delete("c:/Progra~1/Ixteren/Logos/logo2.bmp")
                       ' The restore group stays disabled until the watch timer sees the backup
                       ' boxes cleared. WaitFor pumps messages until the group is enabled, for at
                       ' most 20 seconds.
                       Assert.True(Ui.WaitFor(Function() form1.GroupBox_Restore.Enabled))
                       form1.CheckBox_Restore_SelectAllTasks.Checked = True
                       form1.Btn_Restore.PerformClick()
                   End Using
                   Assert.Equal("7", Registry.GetValue("HKEY_CURRENT_USER\GEMScriptor\Administration", "MachineNumber", Nothing))
                   Assert.Equal("COM1", Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Galil", "Port", Nothing))
                   Assert.Equal("logo two", File.ReadAllText("c:/Progra~1/Ixteren/Logos/logo2.bmp"))
                   ' The restore leaves no C:/Temp behind when none existed before it.
                   Assert.False(Directory.Exists("C:/Temp"))
                   Assert.Equal(" Restore operations finished", form1.ToolStripLabel2.Text)
                   ' When a C:/Temp with a user's file already exists, a later restore keeps it as
                   ' it was.
                   Directory.CreateDirectory("C:/Temp")
                   File.WriteAllText("C:/Temp/notes.txt", "mine")
                   Using answers As New Answerer With {.FolderPath = Path.GetFullPath(BackupSet(Backups, "to_restore"))}
                       form1.CheckBox_Restore_GsReg.Checked = True
                       form1.Btn_Restore.PerformClick()
                   End Using
                   Assert.Equal({"notes.txt"}, Directory.GetFiles("C:/Temp").Select(Function(f) Path.GetFileName(f)))
               End Sub)
    End Sub

    <Fact>
    Public Sub SilentStartMakesTheAutomatedBackup()
        Ui.Prepare()
        ' Runs the built program under mono in a process of its own, outside Ui.Run, which is why
        ' Prepare is called directly. The child starts in the working folder that Prepare set.
        Dim program As Process = Process.Start("mono", """" & GetType(GemBackup.Form1).Assembly.Location & """ /silent")
        Assert.True(program.WaitForExit(60000))
        Dim folder As String = BackupSet(Backups, "Automated_Backup")
        ' The silent start backs up all three tasks under the comment Automated_Backup.
        Assert.Equal({"Backup_Logos.zip", "GsSettings.gem", "McSettings.gem"}, Directory.GetFiles(folder).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(n) n))
    End Sub

    <Fact>
    Public Sub LauncherBacksUpToADrive()
        Ui.Run(Sub()
                   Dim launcher As GemBackup.Launcher = My.MyProject.Forms.Launcher
                   launcher.Show()
                   Using answers As New Answerer
                       ' With no drive chosen, the click shows exactly one message.
                       launcher.Button_deviceSelected.PerformClick()
                       Assert.Equal({"You must select a drive"}, answers.Messages)
                       ' The item names drive E:, which the program writes to as the E: folder
                       ' under the working folder.
                       launcher.ComboBox_avdevices.Items.Add("E:\ (BACKUP)")
                       launcher.ComboBox_avdevices.SelectedIndex = 0
                       launcher.Button_deviceSelected.PerformClick()
                       Dim first() As String = Directory.GetFiles("E:/GemScriptorBackup", "*", SearchOption.AllDirectories)
                       launcher.Button_deviceSelected.PerformClick()
                       Assert.Empty(answers.Messages.Skip(1))
                       Dim files() As String = Directory.GetFiles("E:/GemScriptorBackup", "*", SearchOption.AllDirectories)
                       Assert.Equal(3, files.Length)
                       ' After two runs there are three files, none named as in the first run, so
                       ' a new run replaces the old files instead of adding to them.
                       Assert.Empty(files.Intersect(first))
                   End Using
                   ' Each dump is a gzip file whose name starts with machine number 7 and the kind
                   ' of data it holds.
                   Assert.Contains("'job done'", Ui.Gunzip(Directory.GetFiles("E:/GemScriptorBackup/DataBase", "7_DataBase_*.go").Single()))
                   Assert.Contains("MachineNumber", Ui.Gunzip(Directory.GetFiles("E:/GemScriptorBackup/Reg", "7_GEMScriptorConf_*.go").Single()))
                   Assert.Contains("COM1", Ui.Gunzip(Directory.GetFiles("E:/GemScriptorBackup/Reg", "7_GalilConf_*.go").Single()))
                   Assert.Equal("Done", launcher.Label3.Text)
                   ' Without the Galil key, the GalilConf export fails with a single message
                   ' naming it.
                   Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\Galil")
                   Using answers As New Answerer
                       launcher.Button_deviceSelected.PerformClick()
                       Assert.Contains("GalilConf", answers.Messages.Single())
                   End Using
                   ' The failed export adds no GalilConf file and leaves the earlier one in place.
                   Assert.Single(Directory.GetFiles("E:/GemScriptorBackup/Reg", "7_GalilConf_*.go"))
               End Sub)
    End Sub

    <Fact>
    Public Sub LauncherHidesForm1AndOpensItWithAdvanced()
        Ui.Run(Sub()
                   Dim form1 As GemBackup.Form1 = My.MyProject.Forms.Form1
                   ' Showing Form1 makes the launcher visible, and the launcher then hides Form1,
                   ' which the test waits for.
                   form1.Show()
                   Dim launcher As GemBackup.Launcher = My.MyProject.Forms.Launcher
                   Assert.True(launcher.Visible)
                   Assert.True(Ui.WaitFor(Function() Not form1.Visible))
                   launcher.Button_advanced.PerformClick()
                   Assert.True(form1.Visible)
                   Assert.False(launcher.Visible)
                   form1.Visible = False
                   launcher.Show()
                   ' Hide hides the launcher and also disposes Form1.
                   launcher.Button_hide.PerformClick()
                   Assert.False(launcher.Visible)
                   Assert.True(form1.IsDisposed)
               End Sub)
    End Sub

    <Fact>
    Public Sub SelectAllBoxesAndTheWatchTimerKeepBackupAndRestoreApart()
        Ui.Run(Sub()
                   Dim form1 = Ui.OpenForm1()
                   ' While any backup box is checked, the watch timer disables the restore group,
                   ' and restore boxes likewise disable the backup group. WaitFor gives the timer
                   ' time to tick.
                   form1.CheckBox_Bckp_SelectAllTasks.Checked = True
                   Assert.True(form1.CheckBox_Bckp_GsReg.Checked And form1.CheckBox_Bckp_McReg.Checked And form1.CheckBox_Bckp_Logos.Checked)
                   Assert.True(Ui.WaitFor(Function() Not form1.GroupBox_Restore.Enabled))
                   form1.CheckBox_Bckp_SelectAllTasks.Checked = False
                   Assert.False(form1.CheckBox_Bckp_GsReg.Checked Or form1.CheckBox_Bckp_McReg.Checked Or form1.CheckBox_Bckp_Logos.Checked)
                   Assert.True(Ui.WaitFor(Function() form1.GroupBox_Restore.Enabled))
                   form1.CheckBox_Restore_SelectAllTasks.Checked = True
                   Assert.True(form1.CheckBox_Restore_GsReg.Checked And form1.CheckBox_Restore_McReg.Checked And form1.CheckBox_Restore_Logos.Checked)
                   Assert.True(Ui.WaitFor(Function() Not form1.GroupBox_Backup.Enabled))
                   form1.CheckBox_Restore_SelectAllTasks.Checked = False
                   Assert.True(Ui.WaitFor(Function() form1.GroupBox_Backup.Enabled))
               End Sub)
    End Sub
End Class
