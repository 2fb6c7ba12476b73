' Wraps the Win32 GetShortPathName call to turn a long file path into its short form.
Namespace GemBackup
Module GetShortPathName
    Private Declare Auto Function GetShortPathName Lib "kernel32" Alias "GetShortPathName" _
    (ByVal lpszLongPath As String, ByVal lpszShortPath As System.Text. _
    StringBuilder, ByVal cchBuffer As Integer) As Integer

    Public Function GetShortPath(ByVal longPath As String) As String
        Dim Length As Integer
        Dim ShortPath As System.Text.StringBuilder

        ' With no buffer and size 0, the call returns the buffer size needed, which sizes the
        ' second call's buffer.
        Length = GetShortPathName(longPath, Nothing, 0)
        ShortPath = New System.Text.StringBuilder(Length)
        GetShortPathName(longPath, ShortPath, ShortPath.Capacity)
        Return ShortPath.ToString

    End Function
End Module
End Namespace
