'Stand-in for Windows Script Host's COM library (IWshRuntimeLibrary), which is not to be had here:
'only the shortcut members the program calls. Save writes the shortcut file as plain text lines of its fields.
Public Class WshShell
    Public Function CreateShortcut(ByVal PathLink As String) As WshShortcut
        Return New WshShortcut(PathLink)
    End Function
End Class

Public Class WshShellClass
    Inherits WshShell
End Class

Public Class WshShortcut
    Public TargetPath As String = "", Arguments As String = "", IconLocation As String = ""
    Private ReadOnly FullName As String
    Friend Sub New(ByVal PathLink As String)
        FullName = PathLink
    End Sub
    Public Sub Save()
        System.IO.File.WriteAllLines(FullName, {"TargetPath=" & TargetPath, "Arguments=" & Arguments, "IconLocation=" & IconLocation})
    End Sub
End Class
