'Stand-in for Windows' notepad.exe, which is not to be had here: prints the path of the file it was asked to open and exits.
Module Notepad
    Sub Main(ByVal args As String())
        Console.WriteLine(String.Join(" ", args))
    End Sub
End Module
