' Stores the typed backup comment in Form1.BackupCommentString and closes the dialog only when
' none of its characters is invalid in a file name.
Namespace GemBackup
Public Class BackupComment

    Private Sub Btn_BackupComment_Click(sender As Object, e As EventArgs) Handles Btn_BackupComment.Click
        Form1.BackupCommentString = TextBox_BackupComment.Text

        Dim inval_chars() As Char = System.IO.Path.GetInvalidFileNameChars
        Dim str_test As String = Form1.BackupCommentString
        Dim oknow As Boolean = True

        Dim ichr As Integer
        For ichr = 0 To inval_chars.Length - 1
            If (str_test.Contains(inval_chars(ichr))) Then
                MsgBox(" The string seems to contain at least one invalid character among \ / : * ? < > |" & vbCrLf & _
                       "please remove the characters and submit again. Spaces will be replaced by '_'")

                ' The comment was already stored above, so it is reset to empty here and the
                ' dialog stays open for another try.
                Form1.BackupCommentString = ""
                oknow = False
                Exit For
            End If
        Next
        If oknow Then
            Me.Close()
        End If
    End Sub


End Class
End Namespace
