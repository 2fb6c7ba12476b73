' Runs the backup launcher: once loaded, it hides Form1 and lets the user choose a drive and back
' up to it. Picking a drive fills the list, and the device button creates the backup folders on
' that drive, then calls the shared DataDump instance to export the database and then the registry
' data into them.
Namespace GemBackup
Public Class Launcher

    Private Sub Launcher_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        HideF1.Start()
        ' DropDownList stops free typing, so the box's Text is either empty or one of the listed
        ' drive entries.
        Me.ComboBox_avdevices.DropDownStyle = ComboBoxStyle.DropDownList

    End Sub
    ''' <summary>
    ''' Stopping the timer here means Form1 is hidden only once.
    ''' </summary>
    Private Sub HideF1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HideF1.Tick
        Form1.Visible = False
        HideF1.Stop()
    End Sub

    Private Sub Button_advanced_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_advanced.Click
        Form1.Visible = True
        Me.Visible = False
    End Sub

    Private Sub Button_hide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_hide.Click
        Me.Visible = False
        ' Form1, the main form, is hidden by now; closing it ends the program.
        Form1.Close()
    End Sub
    ''' <summary>
    ''' One DataDump instance serves every backup click.
    ''' </summary>
    Dim export As New DataDump
    Private Sub Button_deviceSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_deviceSelected.Click
        Dim locationToBackup As String

        locationToBackup = ComboBox_avdevices.Text
        If locationToBackup <> "" Then
            ' Keeps the drive letter and colon, e.g. "E:\ (USB)" becomes "E:", giving
            ' "E:\GemScriptorBackup\DataBase".
            locationToBackup = locationToBackup.Chars(0) & locationToBackup.Chars(1)
            Try
                If System.IO.Directory.Exists(locationToBackup & "\GemScriptorBackup\DataBase") = False Then
                    System.IO.Directory.CreateDirectory(locationToBackup & "\GemScriptorBackup\DataBase")
                End If
                If System.IO.Directory.Exists(locationToBackup & "\GemScriptorBackup\Reg") = False Then
                    System.IO.Directory.CreateDirectory(locationToBackup & "\GemScriptorBackup\Reg")
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
                Exit Sub
            End Try
            Label3.Text = "Processing.. Please wait"
            export.ExportDB(locationToBackup & "\GemScriptorBackup\DataBase")
            export.ExportReg(locationToBackup & "\GemScriptorBackup\Reg")
        Else
            MsgBox("You must select a drive")
            Exit Sub
        End If
        ' Reached only after both exports return.
        Label3.Text = "Done"
    End Sub

    Private Sub ComboBox_avdevices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_avdevices.Click
        ' Rebuilt on each click so newly attached drives appear; drives that aren't ready or have
        ' no volume label are left out.
        ComboBox_avdevices.Items.Clear()
        For Each drive As System.IO.DriveInfo In System.IO.DriveInfo.GetDrives
            If drive.IsReady = True AndAlso drive.VolumeLabel <> "" Then
                ComboBox_avdevices.Items.Add(drive.Name & " (" & drive.VolumeLabel & ")")
            End If
        Next

    End Sub
End Class
End Namespace
