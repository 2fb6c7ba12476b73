' Stand-in for Windows' REG.EXE, for Mono on Linux: only EXPORT, which writes a registry key with
' all its subkeys and values as a .reg text file, and IMPORT, which reads such a file back into
' the registry. It works on Microsoft.Win32.Registry, which under Mono is Mono's own registry.
Imports System.IO
Imports System.Text
Imports Microsoft.Win32

Module REG

    Function Main(ByVal args() As String) As Integer
        Dim verb As String = If(args.Length > 0, args(0).ToUpperInvariant(), "")
        Try
            If verb = "EXPORT" AndAlso args.Length >= 3 Then
                Dim key As RegistryKey = OpenKey(args(1), False)
                If key Is Nothing Then Throw New IOException("ERROR: The system was unable to find the specified registry key or value.")
                Dim text As New StringBuilder("Windows Registry Editor Version 5.00" & vbCrLf)
                WriteKey(key, text)
                ' Writes over an existing file without asking, and ignores any argument after the
                ' file name. REG.EXE asks before overwriting unless /y is given.
                File.WriteAllText(args(2), text.ToString(), Encoding.Unicode)
            ElseIf verb = "IMPORT" AndAlso args.Length >= 2 Then
                Import(File.ReadAllLines(args(1)))
            Else
                Throw New ArgumentException("ERROR: Invalid syntax. Type ""REG EXPORT KeyName FileName"" or ""REG IMPORT FileName"".")
            End If
        Catch ex As Exception
            Console.Error.WriteLine(ex.Message)
            Return 1
        End Try
        Console.WriteLine("The operation completed successfully.")
        Return 0
    End Function

    ' Opens (or creates) a key named as REG.EXE and .reg files name it: HKCU\..., HKEY_LOCAL_MACHINE\...
    Function OpenKey(ByVal name As String, ByVal create As Boolean) As RegistryKey
        Dim parts() As String = name.TrimEnd("\"c).Split(New Char() {"\"c}, 2)
        Dim root As RegistryKey
        Select Case parts(0).ToUpperInvariant()
            Case "HKCU", "HKEY_CURRENT_USER" : root = Registry.CurrentUser
            Case "HKLM", "HKEY_LOCAL_MACHINE" : root = Registry.LocalMachine
            Case "HKCR", "HKEY_CLASSES_ROOT" : root = Registry.ClassesRoot
            Case "HKU", "HKEY_USERS" : root = Registry.Users
            ' HKCC and HKEY_CURRENT_CONFIG end up here, while REG.EXE accepts them as a fifth root
            ' key.
            Case Else : Throw New ArgumentException("ERROR: Invalid key name.")
        End Select
        If parts.Length = 1 Then Return root
        Return If(create, root.CreateSubKey(parts(1)), root.OpenSubKey(parts(1)))
    End Function

    Sub WriteKey(ByVal key As RegistryKey, ByVal text As StringBuilder)
        text.Append(vbCrLf & "[" & key.Name & "]" & vbCrLf)
        For Each name As String In key.GetValueNames()
            Dim value As Object = key.GetValue(name, Nothing, RegistryValueOptions.DoNotExpandEnvironmentNames)
            text.Append(If(name = "", "@", Quote(name)) & "=")
            Select Case key.GetValueKind(name)
                Case RegistryValueKind.String : text.Append(Quote(value))
                Case RegistryValueKind.DWord : text.Append("dword:" & CInt(value).ToString("x8"))
                Case RegistryValueKind.ExpandString : text.Append("hex(2):" & HexBytes(Encoding.Unicode.GetBytes(value & vbNullChar)))
                Case RegistryValueKind.MultiString : text.Append("hex(7):" & HexBytes(Encoding.Unicode.GetBytes(String.Join(vbNullChar, CType(value, String())) & vbNullChar & vbNullChar)))
                Case RegistryValueKind.QWord : text.Append("hex(b):" & HexBytes(BitConverter.GetBytes(CLng(value))))
                Case Else : text.Append("hex:" & HexBytes(value))
            End Select
            text.Append(vbCrLf)
        Next
        For Each subName As String In key.GetSubKeyNames()
            Using subKey As RegistryKey = key.OpenSubKey(subName)
                WriteKey(subKey, text)
            End Using
        Next
    End Sub

    Function Quote(ByVal s As String) As String
        Return """" & s.Replace("\", "\\").Replace("""", "\""") & """"
    End Function

    Function HexBytes(ByVal bytes() As Byte) As String
        ' Hex lists come out on one line, unlike REG.EXE, which wraps long ones with a trailing
        ' backslash. Import still joins such continued lines when it reads them.
        Return String.Join(",", Array.ConvertAll(bytes, Function(b) b.ToString("x2")))
    End Function

    Sub Import(ByVal lines() As String)
        Dim key As RegistryKey = Nothing
        Dim i As Integer = 0
        While i < lines.Length
            Dim line As String = lines(i).Trim()
            i += 1
            While line.EndsWith("\") AndAlso i < lines.Length
                line = line.Substring(0, line.Length - 1) & lines(i).Trim()
                i += 1
            End While
            If line.StartsWith("[-") Then
                Dim parts() As String = line.Substring(2, line.Length - 3).Split(New Char() {"\"c}, 2)
                OpenKey(parts(0), False).DeleteSubKeyTree(parts(1), False)
            ElseIf line.StartsWith("[") Then
                If key IsNot Nothing Then key.Close()
                key = OpenKey(line.Substring(1, line.Length - 2), True)
            ElseIf key IsNot Nothing AndAlso (line.StartsWith("""") OrElse line.StartsWith("@=")) Then
                Dim pos As Integer = 1
                Dim name As String = If(line.StartsWith("@"), "", Unquote(line, pos))
                Dim data As String = line.Substring(line.IndexOf("="c, pos) + 1)
                If data = "-" Then
                    key.DeleteValue(name, False)
                ElseIf data.StartsWith("""") Then
                    key.SetValue(name, Unquote(data, 1))
                ElseIf data.StartsWith("dword:") Then
                    key.SetValue(name, Convert.ToInt32(data.Substring(6), 16), RegistryValueKind.DWord)
                Else
                    Dim kind As String = data.Substring(0, data.IndexOf(":"c))
                    Dim hex() As String = data.Substring(kind.Length + 1).Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)
                    Dim bytes() As Byte = Array.ConvertAll(hex, Function(h) Convert.ToByte(h.Trim(), 16))
                    Select Case kind
                        Case "hex(2)" : key.SetValue(name, Encoding.Unicode.GetString(bytes).TrimEnd(vbNullChar), RegistryValueKind.ExpandString)
                        Case "hex(7)" : key.SetValue(name, Encoding.Unicode.GetString(bytes).TrimEnd(vbNullChar).Split(vbNullChar), RegistryValueKind.MultiString)
                        Case "hex(b)" : key.SetValue(name, BitConverter.ToInt64(bytes, 0), RegistryValueKind.QWord)
                        Case Else : key.SetValue(name, bytes, RegistryValueKind.Binary)
                    End Select
                End If
            End If
        End While
        If key IsNot Nothing Then key.Close()
    End Sub

    ' Reads the quoted string that starts before pos, undoing the \\ and \" escapes.
    Function Unquote(ByVal line As String, ByRef pos As Integer) As String
        Dim s As New StringBuilder()
        While pos < line.Length AndAlso line(pos) <> """"c
            If line(pos) = "\"c Then pos += 1
            s.Append(line(pos))
            pos += 1
        End While
        pos += 1
        Return s.ToString()
    End Function
End Module
