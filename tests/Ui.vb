Imports System.Reflection
Imports System.Threading
Imports Microsoft.Win32

' Runs a test as the program runs its forms: on an STA thread of its own, with a message queue
' before the first form (Mono starts no timer on a thread without one), and its own default
' instances of the forms, which are closed at the end.
Module Ui
    Sub Run(ByVal test As Action)
        Dim failure As Exception = Nothing
        Dim thread As New Thread(Sub()
                                     Try
                                         Application.DoEvents()
                                         Prepare()
                                         test()
                                     Catch ex As Exception
                                         failure = ex
                                     Finally
                                         For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                             f.Dispose()
                                         Next
                                     End Try
                                 End Sub)
        thread.SetApartmentState(ApartmentState.STA)
        thread.Start()
        thread.Join()
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ' The machine's settings and logos that the jobs back up, as a user would have them.
    Sub Prepare()
        Directory.SetCurrentDirectory(Environment.GetEnvironmentVariable("GEMBACKUP_DRIVE"))
        SetValue(Registry.CurrentUser, "GEMScriptor\Administration", "MachineNumber", "7")
        SetValue(Registry.CurrentUser, "GEMScriptor\LoggingDatabase", "username", "gem")
        SetValue(Registry.CurrentUser, "GEMScriptor\LoggingDatabase", "password", "gempass")
        SetValue(Registry.CurrentUser, "GEMScriptor\LoggingDatabase", "dbname", "gemlog")
        SetValue(Registry.LocalMachine, "SOFTWARE\Galil", "Port", "COM1")
        Directory.CreateDirectory("c:/Progra~1/Ixteren/Logos")
        File.WriteAllText("c:/Progra~1/Ixteren/Logos/logo1.bmp", "logo one")
        File.WriteAllText("c:/Progra~1/Ixteren/Logos/logo2.bmp", "logo two")
    End Sub

    ' Flushed at once, so that REG.EXE, which runs in a process of its own, reads it.
    Sub SetValue(ByVal root As RegistryKey, ByVal path As String, ByVal name As String, ByVal value As String)
        Using key As RegistryKey = root.CreateSubKey(path)
            key.SetValue(name, value)
            key.Flush()
        End Using
    End Sub

    Function WaitFor(ByVal condition As Func(Of Boolean)) As Boolean
        Dim deadline As Date = Now.AddSeconds(20)
        While Not condition() AndAlso Now < deadline
            Application.DoEvents()
            Thread.Sleep(20)
        End While
        Return condition()
    End Function

    ' Shows Form1 as the program starts it, lets the launcher hide it, then opens it with Advanced.
    Function OpenForm1() As GemBackup.Form1
        Dim form1 As GemBackup.Form1 = My.MyProject.Forms.Form1
        form1.Show()
        Assert.True(WaitFor(Function() Not form1.Visible))
        My.MyProject.Forms.Launcher.Button_advanced.PerformClick()
        Return form1
    End Function

    ' Reads a .gem or .go file: a gzip of text.
    Function Gunzip(ByVal path As String) As String
        Using reader As New StreamReader(New Compression.GZipStream(File.OpenRead(path), Compression.CompressionMode.Decompress), True)
            Return reader.ReadToEnd()
        End Using
    End Function
End Module

' Answers the dialogs that a job opens, as a user would, and keeps the messages that it shows.
Class Answerer
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Comments As New Queue(Of String)
    Public FolderPath As String = ""
    Private WithEvents Ticker As New System.Windows.Forms.Timer With {.Interval = 100, .Enabled = True}

    Private Sub Ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Ticker.Tick
        Dim dialog As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(
            Function(f) f.Visible AndAlso (f.Modal OrElse TypeOf f Is GemBackup.BackupComment))
        If TypeOf dialog Is GemBackup.BackupComment Then
            If Comments.Count = 0 Then Return
            CType(dialog, GemBackup.BackupComment).TextBox_BackupComment.Text = Comments.Dequeue()
            CType(dialog, GemBackup.BackupComment).Btn_BackupComment.PerformClick()
        ElseIf dialog IsNot Nothing AndAlso dialog.GetType().Name = "MessageBoxForm" Then
            Messages.Add(dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog))
            dialog.Close()
        ElseIf dialog IsNot Nothing AndAlso dialog.GetType().Name = "DialogForm" Then
            If FolderPath = "" Then dialog.Close() : Return
            My.MyProject.Forms.Form1.FolderBrowserDialog1.SelectedPath = FolderPath
            dialog.DialogResult = DialogResult.OK
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Ticker.Dispose()
    End Sub
End Class
