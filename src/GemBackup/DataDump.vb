' Writes timestamped, gzip-compressed backups of a MySQL database and two registry trees into a
' given folder, then removes the earlier backups of the same kind. Each export lists the older
' files by their machine-number prefix before writing anything. It then produces a plain .sql or
' .reg file and passes it to Compress for a .go copy. The stale files are deleted only after that
' succeeds.
Imports System.IO


Namespace GemBackup
Public Class DataDump

    ''' <summary>
    ''' Read once when the object is made; it prefixes every backup name and every search pattern
    ''' for old backups.
    ''' </summary>
    Dim MachineNumb As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\GEMScriptor\Administration", "MachineNumber", Nothing)

    Public Sub ExportDB(ByVal path As String)

        Dim uname As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\GEMScriptor\LoggingDatabase", "username", Nothing)
        Dim passw As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\GEMScriptor\LoggingDatabase", "password", Nothing)
        Dim dbname As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\GEMScriptor\LoggingDatabase", "dbname", Nothing)

        ' When no limit is stored, 74 is written so that later runs read the same value.
        If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\GEMScriptor\LoggingDatabase", "warningmsglength", Nothing) Is Nothing Then
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\GEMScriptor\LoggingDatabase", "warningmsglength", "74")
        End If

        Dim msglen As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\GEMScriptor\LoggingDatabase", "warningmsglength", Nothing)

        Dim p As New Process
        Dim merr As String = ""
        Dim sw As System.IO.StreamWriter

        ' Listed before the dump runs, so the new file is not in this list and survives the
        ' cleanup below.
        Dim filelist() As String = Directory.GetFiles(path, MachineNumb & "_DataBase_*")
        With p.StartInfo
            .CreateNoWindow = True
            .FileName = "cmd.exe"
            .UseShellExecute = False
            .RedirectStandardError = True
            .RedirectStandardInput = True
            .RedirectStandardOutput = True
        End With

        p.Start()
        sw = p.StandardInput

        Dim ExpFN As String = MachineNumb & "_DataBase_" & TimeNow()

        sw.WriteLine("mysqldump.exe -t -K -u""" & uname & """ -p""" & passw & """ """ & dbname & """ > """ & path + "\" + ExpFN + ".sql""")

        ' Closing standard input lets cmd.exe end after the one command, so ReadToEnd on the error
        ' stream can finish.
        sw.Close()

        Using sr As StreamReader = p.StandardError
            merr = sr.ReadToEnd
        End Using

        ' Error output no longer than the stored limit counts as success. With the limit at 74, a
        ' 30-character warning still leads to compression, while a 100-character message is shown
        ' and the old backups are kept.
        If merr <> "" And merr.Length > Val(msglen) Then
            MsgBox(merr)
            p.WaitForExit()
            p.Close()
            p.Dispose()
        Else
            Try
                Compress(path & "\" + ExpFN & ".sql", path & "\" + ExpFN & ".go")
                p.WaitForExit()
                p.Close()
                p.Dispose()
                IO.File.Delete(path & "\" & ExpFN & ".sql")
                For Each oldExpFN In filelist
                    IO.File.Delete(oldExpFN)
                Next
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try

        End If

    End Sub

    Private Function TimeNow() As String
        ' Fields run from year to millisecond, zero-padded, so names with the same prefix sort in
        ' time order, and two runs in the same second still differ.
        Return DateTime.Now.ToString("yyyy_MM_dd_HH_mm_ss_fff")
    End Function

    Private Sub Compress(ByVal filetogz As String, ByVal gzfile As String)
        ' Errors go on to the callers, which show them and then keep the older copies.
        Using inputFile As New System.IO.FileStream(filetogz, System.IO.FileMode.Open)
            Dim buf(CType(inputFile.Length, System.Int32) - 1) As Byte
            inputFile.Read(buf, 0, inputFile.Length)
            inputFile.Close()

            Using outputFile As New System.IO.FileStream(gzfile, IO.FileMode.Create)
                ' Closing the GZipStream writes the gzip trailer and, because leaveOpen is False,
                ' also closes outputFile.
                Dim gzip As New System.IO.Compression.GZipStream(outputFile, IO.Compression.CompressionMode.Compress, False)

                gzip.Write(buf, 0, buf.Length)
                gzip.Close()
            End Using
        End Using
        My.Computer.FileSystem.DeleteFile(filetogz)
    End Sub

    Public Sub ExportReg(ByVal path As String)
        Dim GEMreg As String = "HKCU\GEMScriptor"
        Dim GalilReg As String = "HKLM\SOFTWARE\Galil\"

        Dim NOW As String = TimeNow()

        Dim gemfilelist() As String = Directory.GetFiles(path, MachineNumb & "_GEMScriptorConf_*")
        Dim galilfilelist() As String = Directory.GetFiles(path, MachineNumb & "_GalilConf_*")

        Try
            ' Shell waits up to 2000 ms for REG.EXE. The ten sleeps then add one more second here,
            ' and 1.5 s for the Galil export, before the .reg file is compressed.
            Shell("REG.EXE EXPORT " & GEMreg & " """ & path & "\" & MachineNumb & "_GEMScriptorConf_" & NOW & ".reg""", vbHide, True, 2000)
            For i As Integer = 0 To 9
                Threading.Thread.Sleep(100)
            Next
            Compress(path & "\" & MachineNumb & "_GEMScriptorConf_" & NOW & ".reg", path & "\" & MachineNumb & "_GEMScriptorConf_" & NOW & ".go")
            IO.File.Delete(path & "\" & MachineNumb & "_GEMScriptorConf_" & NOW & ".reg")
            Shell("REG.EXE EXPORT " & GalilReg & " """ & path & "\" & MachineNumb & "_GalilConf_" & NOW & ".reg""", vbHide, True, 2000)
            For i As Integer = 0 To 9
                Threading.Thread.Sleep(150)
            Next
            Compress(path & "\" & MachineNumb & "_GalilConf_" & NOW & ".reg", path & "\" & MachineNumb & "_GalilConf_" & NOW & ".go")
            IO.File.Delete(path & "\" & MachineNumb & "_GalilConf_" & NOW & ".reg")

            ' Old copies are removed only after both new exports were compressed. Any earlier
            ' failure jumps to the message and leaves them in place.
            For Each GEMFN In gemfilelist
                IO.File.Delete(GEMFN)
            Next

            For Each GalilFN In galilfilelist
                IO.File.Delete(GalilFN)
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)

        End Try

    End Sub

End Class
End Namespace
