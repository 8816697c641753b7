Module Start
    'The command line handed to the program: a .ini/.rapx path to restore, or a folder to browse
    Public CommandArgs As String = ""
    Public Sub Main()
        CommandArgs = Command()
        Application.Run(New MyApplicationContext)
    End Sub
End Module
