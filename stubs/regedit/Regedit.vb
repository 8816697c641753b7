'Stand-in for Windows' regedit.exe, which is not to be had here: "regedit /s file.reg" imports the file's
'[HKEY_...\key] sections and their "name"="string" and @="string" values with Microsoft.Win32.Registry, and exits.
Module Regedit
    Sub Main(ByVal args As String())
        Dim key As Microsoft.Win32.RegistryKey = Nothing
        For Each line As String In IO.File.ReadAllLines(args(args.Length - 1))
            line = line.Trim()
            If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                If key IsNot Nothing Then key.Close()
                Dim keyName As String = line.Substring(1, line.Length - 2)
                Dim hive As String = keyName.Split("\"c)(0)
                key = HiveKey(hive).CreateSubKey(keyName.Substring(hive.Length).TrimStart("\"c))
            ElseIf key IsNot Nothing AndAlso line.EndsWith("""") Then
                Dim equals As Integer = If(line.StartsWith("@="), 1, line.IndexOf("""=""") + 1)
                ' Only quoted string values are set here; regedit.exe also imports dword: and hex:
                ' values and deletes keys and values marked with a minus, which this stub does not
                ' do.
                If equals > 0 AndAlso (line.StartsWith("@") OrElse line.StartsWith("""")) Then
                    Dim valueName As String = If(line.StartsWith("@"), "", line.Substring(1, equals - 2))
                    key.SetValue(valueName, Text.RegularExpressions.Regex.Unescape(line.Substring(equals + 2, line.Length - equals - 3)))
                End If
            End If
        Next
        If key IsNot Nothing Then key.Close()
    End Sub
    Private Function HiveKey(ByVal hive As String) As Microsoft.Win32.RegistryKey
        Select Case hive
            Case "HKEY_LOCAL_MACHINE"
                Return Microsoft.Win32.Registry.LocalMachine
            Case "HKEY_CLASSES_ROOT"
                Return Microsoft.Win32.Registry.ClassesRoot
            Case "HKEY_USERS"
                Return Microsoft.Win32.Registry.Users
            Case "HKEY_CURRENT_CONFIG"
                Return Microsoft.Win32.Registry.CurrentConfig
            Case Else
                Return Microsoft.Win32.Registry.CurrentUser
        End Select
    End Function
End Module
