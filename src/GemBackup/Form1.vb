Imports System.IO
Namespace GemBackup
Public Class Form1
    'Create variables
    Dim BackupPath As String   'variable that should be set to default Backup path
    Dim RestorePath As String = "c:\Progra~1\Ixteren"   'variable that should be set to default Restore path 
    Dim CheckAndCreateBackupFolder As String 'variable 
    Dim GsRegBackupBatFile As String    'variable
    Dim McRegBackupBatFile As String    'variable
    Dim LogosRegBackupBatFile As String    'variable
    Dim RestoreOrigin As String 'variable       
    ''' <summary>
    ''' Built once when the form is created, so every backup in one session gets the same stamp,
    ''' shaped year-month-day_HHhMMm; a time of 9:05 becomes "09h05m".
    ''' </summary>
    Dim DateString As String = DateTime.Now.Year.ToString & "-" & DateTime.Now.Month.ToString.PadLeft(2, "0"c) & "-" & DateTime.Now.Day.ToString.PadLeft(2, "0"c) & "_" & DateTime.Now.Hour.ToString.PadLeft(2, "0"c) & "h" & DateTime.Now.Minute.ToString.PadLeft(2, "0"c) & "m" 'variable
    Dim RegExtension As String = ".reg"
    Dim CompressedRegExtension As String = ".gem"
    Dim GsRegExportString As String = "REG.EXE EXPORT HKCU\GEMScriptor "
    Dim GsRegFileName As String = "GsSettings"
    Dim McRegExportString As String = "REG.EXE EXPORT HKLM\SOFTWARE\Galil\ "
    Dim RegImportString As String = "REG.exe IMPORT "
    Dim McRegFileName As String = "McSettings"
    Dim LogoBackupFileName As String = "Backup_Logos"
    Dim LogoSource As String = "C:\PROGRA~1\Ixteren\Logos\*.*"
    ''' <summary>
    ''' The short 8.3 form keeps these command lines free of spaces, since all paths are passed to
    ''' Shell unquoted.
    ''' </summary>
    Dim SevenZipTgzCompressString As String = "C:\PROGRA~1\Ixteren\Tools\7-zip\7za.exe a -tgzip "
    Dim SevenZipZipCompressString As String = "C:\PROGRA~1\Ixteren\Tools\7-zip\7za.exe a -tzip "
    Dim SevenZipExtractString As String = "C:\PROGRA~1\Ixteren\Tools\7-zip\7za.exe x "
    ''' <summary>
    ''' 7za takes the output folder glued to -o with no space. This must stay the same folder as
    ''' TempFolderString, because restore imports the .reg file from there.
    ''' </summary>
    Dim SevenZipExtractGemFilesOptionsString As String = " -y -oC:\Temp"
    ''' <summary>
    ''' -y overwrites existing logo files without asking. Without it, the hidden 7za window would
    ''' wait for an answer and Shell would never return.
    ''' </summary>
    Dim SevenZipExtractLogosOptionString As String = " -y -oC:\PROGRA~1\Ixteren\Logos\"
    Dim TempFolderString As String = "C:\Temp\"
    Public BackupCommentString As String 'variable

    ' Backup push button control 
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If RadioButton_Bckp_Default.Checked Then
            BackupPath = "c:\Progra~1\Ixteren"                       'Default backup location           
            BackupPath = BackupPath & "\" & "Backup" & "\" & DateString 'Prepare directory name that is date and time stamped.
        ElseIf RadioButton_Backup_ChooseLocation.Checked Then
            FolderBrowserDialog1.SelectedPath = "c:\Progra~1\Ixteren\" 'Sets start folder
            FolderBrowserDialog1.ShowDialog()  'Opens dialog box and asks for selection  
            BackupPath = GetShortPath(FolderBrowserDialog1.SelectedPath) 'Variable gets folder path from dialog box as a short path.
            ' This only matches if it is the exact start folder set above, trailing backslash
            ' included, so keep the two strings identical.
            If BackupPath = "c:\Progra~1\Ixteren\" Then
                MsgBox("You did not choose a valid folder to backup to." & vbCrLf & "Files will be backed up to the default location")
            End If
            BackupPath = BackupPath & "\" & "Backup" & "\" & DateString 'Prepare directory name that is date and time stamped.
        End If
        ' The destination is chosen before this check, so a folder dialog can appear even when no
        ' task is selected.
        If CheckBox_Bckp_GsReg.Checked = False And CheckBox_Bckp_McReg.Checked = False And CheckBox_Bckp_Logos.Checked = False Then
            MsgBox("You did not select any backup task to be performed")
            Exit Sub
        End If
        ' BackupComment is expected to fill BackupCommentString before it closes.
        BackupComment.ShowDialog()
        ' Spaces would split the unquoted path into separate arguments for REG.EXE and 7za. An
        ' empty comment leaves the folder name ending in "_".
        BackupCommentString = BackupCommentString.Replace(" ", "_")   'Remove blanks from comment 
        BackupPath = BackupPath & "_" & BackupCommentString  'Update BackupPath string with user provided comment.
        ' The folder must exist before REG.EXE and 7za can write into it.
        FileIO.FileSystem.CreateDirectory(BackupPath)   'Create backup folder 
        If CheckBox_Bckp_GsReg.Checked = True Then GsHivesBackup() 'Backup GS registry keys 
        If CheckBox_Bckp_McReg.Checked = True Then McHivesBackup() 'Backup MC registry keys
        If CheckBox_Bckp_Logos.Checked = True Then LogosFolderBackup() 'Backup Logos folder 
        ' Timer1 fires once after 5000 ms; its Tick restores the blue prompt and stops the timer.
        Timer1.Start() 'Start time to display backup completed message
        ToolStripLabel2.ForeColor = Color.Red 'Change display color to red
        ToolStripLabel2.Text = " Backup finished" 'Display backup finished 
        ResetAllCheckBoxesAndRadioButtons() 'Uncheck all checkboxes and reset radio buttons 
    End Sub

    ' Restore push button control 
    Private Sub Btn_Restore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Restore.Click
        Dim SevenZipGsRegExtractString As String 'Declare variable for string used to extract GemScriptor settings
        Dim SevenZipMcRegExtractString As String 'Declare variable for string used to extract Motion Controller settings 
        Dim SevenZipLogosExtractString As String 'Declare variable for string used to extract Logos files 
        MsgBox(" Please select the Backup set you would like to restore") 'Information message
        If FolderBrowserDialog1.ShowDialog() <> DialogResult.OK Then FolderBrowserDialog1.SelectedPath = "" 'Show the folder browser dialog pop up; Cancel clears a path left from earlier use
        RestoreOrigin = GetShortPath(FolderBrowserDialog1.SelectedPath)   'Copy the result into variable
        If RestoreOrigin = "" Then                                        'If variable has no value then the user pressed Cancel or close button at top
            MsgBox("You did not choose any backup set to restore")        'Therefore a message is displayed 
            Exit Sub
        End If
        'Each selected task needs its archive in the chosen folder
        If (CheckBox_Restore_GsReg.Checked And Not FileIO.FileSystem.FileExists(RestoreOrigin & "\" & GsRegFileName & CompressedRegExtension)) Or (CheckBox_Restore_McReg.Checked And Not FileIO.FileSystem.FileExists(RestoreOrigin & "\" & McRegFileName & CompressedRegExtension)) Or (CheckBox_Restore_Logos.Checked And Not FileIO.FileSystem.FileExists(RestoreOrigin & "\" & LogoBackupFileName & ".zip")) Then
            MsgBox("The folder you chose is not a backup set of the selected tasks")
            Exit Sub
        End If
        Dim TempFolderExisted As Boolean = FileIO.FileSystem.DirectoryExists(TempFolderString) 'A C:\Temp that was already there is kept
        FileIO.FileSystem.CreateDirectory(TempFolderString) 'Create Temp folder to extract the files
        'Extract files and import settings to registry
        If CheckBox_Restore_GsReg.Checked = True Then
            SevenZipGsRegExtractString = SevenZipExtractString & RestoreOrigin & "\" & GsRegFileName & CompressedRegExtension & SevenZipExtractGemFilesOptionsString
            ' Shell with Wait True blocks until 7za exits, so the .reg file exists before the
            ' import on the next line.
            Shell(SevenZipGsRegExtractString, vbHide, True)
            Shell(RegImportString & TempFolderString & GsRegFileName & RegExtension, vbHide, True)
            FileIO.FileSystem.DeleteFile(TempFolderString & GsRegFileName & RegExtension)
        End If
        If CheckBox_Restore_McReg.Checked = True Then
            SevenZipMcRegExtractString = SevenZipExtractString & RestoreOrigin & "\" & McRegFileName & CompressedRegExtension & SevenZipExtractGemFilesOptionsString
            Shell(SevenZipMcRegExtractString, vbHide, True)
            Shell(RegImportString & TempFolderString & McRegFileName & RegExtension, vbHide, True)
            FileIO.FileSystem.DeleteFile(TempFolderString & McRegFileName & RegExtension)
        End If
        If CheckBox_Restore_Logos.Checked = True Then
            ' Logos are not staged in C:\Temp; they are extracted straight over the live Logos
            ' folder.
            SevenZipLogosExtractString = SevenZipExtractString & RestoreOrigin & "\" & LogoBackupFileName & ".zip" & SevenZipExtractLogosOptionString
            Shell(SevenZipLogosExtractString, vbHide, True)
        End If
        Timer1.Start() 'Start time to display "restore operations finished" message
        ToolStripLabel2.ForeColor = Color.Red 'Change the text's color to red 
        ToolStripLabel2.Text = " Restore operations finished" 'Displaying message 
        ResetAllCheckBoxesAndRadioButtons() 'Uncheck all checkboxes and reset radio buttons 
        ' Runs after every task; C:\Temp is removed only when this restore created it.
        If Not TempFolderExisted Then FileIO.FileSystem.DeleteDirectory(TempFolderString, FileIO.DeleteDirectoryOption.DeleteAllContents)
    End Sub

    ' Exit push button control 
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Close() 'Close application 
    End Sub

    'Set the App name or title from the Assembly info
    Private Property AppTitle As String = "GemScriptor Backup & Restore utility, v" & Me.ProductVersion

    Private Sub Form1_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        'Set BackupPath variable to Default location.
        For Each s As String In My.Application.CommandLineArgs
            ' The switch is matched case-insensitively and accepts either /silent or /s.
            If s.ToLower = "/silent" Or s.ToLower = "/s" Then
                'Sub to Default backup 
                BackupPath = "c:\Progra~1\Ixteren" & "\" & "Backup" & "\" & DateString & "_Automated_Backup"
                FileIO.FileSystem.CreateDirectory(BackupPath)
                GsHivesBackup()
                McHivesBackup()
                LogosFolderBackup()
                Me.Dispose()
                Exit Sub 'The disposed form is not shown
            End If
        Next

        Me.Text = AppTitle
        RadioButton_Bckp_Default.Checked = True
        'Set Text to status bar
        ToolStripLabel2.ForeColor = Color.Blue
        ToolStripLabel2.Text = "Please select task(s) to be performed"
        ToolStripLabel2.Visible = True
        Me.Icon = My.Resources._1296900823_Backup_Green_Button
        Launcher.Show()
    End Sub

    Private Sub CheckBox_Bckp_SelectAllTasks_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Bckp_SelectAllTasks.CheckedChanged
        'Select all task from Backup
        If CheckBox_Bckp_SelectAllTasks.Checked = True Then
            CheckBox_Bckp_GsReg.Checked = True
            CheckBox_Bckp_McReg.Checked = True
            CheckBox_Bckp_Logos.Checked = True
        Else
            CheckBox_Bckp_GsReg.Checked = False
            CheckBox_Bckp_McReg.Checked = False
            CheckBox_Bckp_Logos.Checked = False
        End If
    End Sub

    Private Sub CheckBox_Restore_SelectAllTasks_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Restore_SelectAllTasks.CheckedChanged
        If CheckBox_Restore_SelectAllTasks.Checked = True Then
            CheckBox_Restore_GsReg.Checked = True
            CheckBox_Restore_McReg.Checked = True
            CheckBox_Restore_Logos.Checked = True
        Else
            CheckBox_Restore_GsReg.Checked = False
            CheckBox_Restore_McReg.Checked = False
            CheckBox_Restore_Logos.Checked = False
        End If
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ToolStripLabel2.ForeColor = Color.Blue
        ToolStripLabel2.Text = "Please select tasks to be performed"
        'Disable timer once activated  
        Timer1.Stop()
    End Sub

    ''' <summary>
    ''' Clearing a SelectAll box raises its CheckedChanged handler, which unchecks the three task
    ''' boxes again; the result is the same either way.
    ''' </summary>
    Private Sub ResetAllCheckBoxesAndRadioButtons()
        RadioButton_Bckp_Default.Checked = True
        CheckBox_Restore_GsReg.Checked = False
        CheckBox_Restore_McReg.Checked = False
        CheckBox_Restore_Logos.Checked = False
        CheckBox_Bckp_SelectAllTasks.Checked = False
        CheckBox_Bckp_GsReg.Checked = False
        CheckBox_Bckp_McReg.Checked = False
        CheckBox_Bckp_Logos.Checked = False
        CheckBox_Restore_SelectAllTasks.Checked = False

    End Sub

    ''' <summary>
    ''' This timer is enabled in the designer with the default 100 ms interval. It keeps backup and
    ''' restore mutually exclusive: checking any box in one group disables the other group.
    ''' </summary>
    Private Sub Timer_WatchCheckBoxes_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_WatchCheckBoxes.Tick
        If CheckBox_Bckp_GsReg.Checked = True Or CheckBox_Bckp_McReg.Checked = True Or CheckBox_Bckp_Logos.Checked = True Or CheckBox_Bckp_SelectAllTasks.Checked = True Then
            GroupBox_Restore.Enabled = False
        Else
            GroupBox_Restore.Enabled = True
        End If
        If CheckBox_Restore_GsReg.Checked = True Or CheckBox_Restore_McReg.Checked = True Or CheckBox_Restore_Logos.Checked = True Or CheckBox_Restore_SelectAllTasks.Checked = True Then
            GroupBox_Backup.Enabled = False
        Else
            GroupBox_Backup.Enabled = True
        End If
    End Sub

    Public Sub GsHivesBackup()
        'The purpose of this sub is simply to consolidate all of the Gs code into a single sub for the purposes of keeping 
        'Button1_click event light and simple 
        Dim SevenZipCompressGsRegistryCommand As String
        ' The .reg name must match the name that restore extracts and imports, which is
        ' GsRegFileName plus .reg.
        Shell(GsRegExportString & BackupPath & "\" & GsRegFileName & RegExtension, vbHide, True) 'Export Gemscriptor keys 
        ' This packs the .reg file into a gzip archive with the .gem extension; after the next
        ' line only the .gem file is left in the backup folder.
        SevenZipCompressGsRegistryCommand = SevenZipTgzCompressString & BackupPath & "\" & GsRegFileName & CompressedRegExtension & " " & BackupPath & "\" & GsRegFileName & RegExtension
        Shell(SevenZipCompressGsRegistryCommand, vbHide, True) 'Compress GsSettings reg file 
        FileIO.FileSystem.DeleteFile(BackupPath & "\" & GsRegFileName & RegExtension) 'Delete uncompressed GsSettings reg file 
    End Sub

    Public Sub McHivesBackup()
        'The purpose of this sub is simply to consolidate all of the Mc code into a single sub for the purposes of keeping 
        'Button1_click event light and simple 
        Dim SevenZipCompressMcRegistryCommand As String
        ' Same steps as GsHivesBackup: export, compress to .gem, then delete the plain .reg file.
        Shell(McRegExportString & BackupPath & "\" & McRegFileName & RegExtension, vbHide, True) 'Export Motion Controller keys
        SevenZipCompressMcRegistryCommand = SevenZipTgzCompressString & BackupPath & "\" & McRegFileName & CompressedRegExtension & " " & BackupPath & "\" & McRegFileName & RegExtension
        Shell(SevenZipCompressMcRegistryCommand, vbHide, True)
        FileIO.FileSystem.DeleteFile(BackupPath & "\" & McRegFileName & RegExtension)
    End Sub

    Public Sub LogosFolderBackup()
        'The purpose of this sub is simply to consolidate all of the Logo's code into a single sub for the purposes of keeping 
        'Button1_click event light and simple
        Dim SevenZipCompressLogosFolderCommand As String 'Declare String format 
        ' The .zip name must match what restore opens, LogoBackupFileName plus ".zip".
        SevenZipCompressLogosFolderCommand = SevenZipZipCompressString & BackupPath & "\" & LogoBackupFileName & ".zip " & LogoSource
        Shell(SevenZipCompressLogosFolderCommand, vbHide, True) 'Compress Logos folder to backup location
    End Sub
End Class
End Namespace
