'Job 5 (restoring the checked captures and its options) and job 6 (the command line)
Public Class RestoreTests
    ReadOnly Dir As String = ProgramFolder(), Apps As String = NewFolder(), Drive As String = NewFolder()
    ''' <summary>
    ''' The desktop is the real one, shared by all tests, which is why Shortcut deletes each
    ''' shortcut it reads.
    ''' </summary>
    ReadOnly Desktop As String = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
    ''' <summary>
    ''' The key is unique per instance, so no test reads a value another test's .reg import wrote.
    ''' </summary>
    ReadOnly RegKey As String = "Software\RestoreAppTests" & Guid.NewGuid().ToString("N")

    Public Sub New()
        ' With SystemRoot inside Drive, files restored to the system drive land under Drive, as
        ' the checks on Drive's folders show; C:\ paths in .ini files stay as written.
        Environment.SetEnvironmentVariable("SystemRoot", Drive & "\WINDOWS")
        ' Shortcuts are written to the desktop, which may not exist yet on the test machine.
        Directory.CreateDirectory(Desktop)
    End Sub

    'A .ini/.reg capture: the .ini names the target, the .reg holds one value, the folder holds the files
    Private Sub WriteCapture(ByVal name As String, ParamArray files() As String)
        ' The .ini's one line is the target its desktop shortcut points to.
        WriteFile(Path.Combine(Apps, name & ".ini"), "C:\Program Files\" & name & "\" & name & ".exe")
        ' Backslashes are escaped in the .reg: C:\\Program Files\\name comes back from the
        ' registry as C:\Program Files\name.
        WriteFile(Path.Combine(Apps, name & ".reg"), "Windows Registry Editor Version 5.00", "", "[HKEY_CURRENT_USER\" & RegKey & "]", """Path""=""C:\\Program Files\\" & name & """")
        ' Each file lands at Apps\name\file, its relative path mirroring where it is restored:
        ' Program Files\RaTestApp\RaTestApp.exe ends up as Drive\Program
        ' Files\RaTestApp\RaTestApp.exe.
        For Each file In files
            WriteFile(Path.Combine(Apps, name, file), file)
        Next
    End Sub

    Private Function Shortcut(ByVal name As String) As String()
        Dim file = Path.Combine(Desktop, name & ".lnk")
        Dim lines = IO.File.ReadAllLines(file)
        IO.File.Delete(file)
        Return lines
    End Function

    Private Function RegValue() As Object
        Using key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(RegKey)
            ' OpenSubKey gives Nothing for a missing key, so this answers Nothing until a .reg
            ' import has run.
            Return key?.GetValue("Path")
        End Using
    End Function

    'Waits up to ten seconds for what a started program does
    Private Shared Sub WaitFor(ByVal done As Func(Of Boolean))
        Dim until = Now.AddSeconds(10)
        While Not done() AndAlso Now < until
            ' DoEvents lets the form's events and timers run on this thread while the test waits.
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
    End Sub

    <Fact>
    Public Sub RestoreButtonRestoresEachCheckedCaptureAndScript()
        WriteCapture("RaTestApp", "Program Files\RaTestApp\RaTestApp.exe")
        ' .rapx lines come in pairs, a command and then its information: TARGET names the
        ' shortcut's target, COPY copies a folder under the script's folder to the given place.
        WriteFile(Path.Combine(Apps, "RaTestTool.rapx"), "TARGET", Drive & "\Tool\tool.exe", "COPY \RaTestTool\", Drive & "\Tool\")
        WriteFile(Path.Combine(Apps, "RaTestTool", "tool.exe"), "tool")
        Using boxes As New Boxes, form = ShowForm1(Dir)
            form.FileLocation = Apps
            form.Button5.PerformClick()
            ' CheckBox1 is turned on before the items are checked and must be off again once the
            ' checks have enabled Button3; that enabling is waited for, not assumed.
            form.CheckBox1.Checked = True
            form.CheckedListBox1.SetItemChecked(0, True)
            form.CheckedListBox1.SetItemChecked(1, True)
            WaitFor(Function() form.Button3.Enabled)
            Assert.False(form.CheckBox1.Checked)
            form.Button3.PerformClick()
            Assert.Equal("The Whole Restore Process Has Completed", boxes.Texts.Last())
        End Using
        Assert.True(IO.File.Exists(Path.Combine(Drive, "Program Files", "RaTestApp", "RaTestApp.exe")))
        Assert.True(IO.File.Exists(Path.Combine(Drive, "Tool", "tool.exe")))
        Assert.Equal("C:\Program Files\RaTestApp", RegValue())
        Assert.Equal("TargetPath=C:\Program Files\RaTestApp\RaTestApp.exe", Shortcut("RaTestApp")(0))
        ' A .rapx shortcut points at its TARGET under Drive, while the .ini capture's shortcut
        ' keeps the C:\ path from its .ini.
        Assert.Equal("TargetPath=" & Drive & "\Tool\tool.exe", Shortcut("RaTestTool")(0))
    End Sub

    <Fact>
    Public Sub RapxScriptCopiesCutsDeletesImportsAndRuns()
        Dim script = Path.Combine(Apps, "run.sh")
        ' RUN starts the script as a program, so it is a shell script made executable; the file
        ' named ran it leaves is the proof that it ran.
        WriteFile(script, "#!/bin/sh", "touch '" & Apps & "/ran'")
        Diagnostics.Process.Start("chmod", "+x " & script).WaitForExit()
        WriteFile(Path.Combine(Apps, "RaTestTool", "tool.exe"), "tool")
        WriteFile(Path.Combine(Apps, "extra", "readme.txt"), "readme")
        WriteFile(Path.Combine(Apps, "cut", "c.txt"), "c")
        WriteFile(Path.Combine(Drive, "Old", "junk.txt"), "junk")
        WriteFile(Path.Combine(Apps, "settings.reg"), "REGEDIT4", "[HKEY_CURRENT_USER\" & RegKey & "]", """Path""=""from script""")
        ' ACOPY copies one file into a folder, CUT moves a folder so its source must be gone,
        ' DELETE removes a folder, REG imports a .reg through regedit, RUN starts a program, and
        ' ARGS becomes the shortcut's arguments, quoted: -x gives "-x".
        WriteFile(Path.Combine(Apps, "RaTestTool.rapx"), "TARGET", Drive & "\Tool\tool.exe", "ARGS", "-x",
                  "COPY \RaTestTool\", Drive & "\Tool\", "ACOPY \extra\readme.txt", Drive & "\Docs\", "CUT \cut\", Drive & "\Cut\",
                  "DELETE", Drive & "\Old", "REG", Apps & "\settings.reg", "RUN", script)
        Using boxes As New Boxes, form = ShowForm1(Dir)
            form.RestoreApp(Apps & "\RaTestTool.rapx")
            Assert.True(form.RestoreComplete)
        End Using
        Assert.True(IO.File.Exists(Path.Combine(Drive, "Tool", "tool.exe")))
        Assert.True(IO.File.Exists(Path.Combine(Drive, "Docs", "readme.txt")))
        Assert.True(IO.File.Exists(Path.Combine(Drive, "Cut", "c.txt")))
        Assert.False(Directory.Exists(Path.Combine(Apps, "cut")))
        Assert.False(Directory.Exists(Path.Combine(Drive, "Old")))
        Assert.Equal({"TargetPath=" & Drive & "\Tool\tool.exe", "Arguments=""-x"""}, Shortcut("RaTestTool").Take(2))
        ' REG and RUN start other programs without the restore waiting for them, so their effects
        ' are polled for.
        WaitFor(Function() IO.File.Exists(Path.Combine(Apps, "ran")) AndAlso RegValue() IsNot Nothing)
        Assert.True(IO.File.Exists(Path.Combine(Apps, "ran")))
        Assert.Equal("from script", RegValue())
    End Sub

    <Fact>
    Public Sub RunFromCurrentLocationPointsTheShortcutIntoTheCapture()
        WriteFile(Path.Combine(Apps, "RaTestTool", "tool.exe"), "tool")
        WriteFile(Path.Combine(Apps, "RaTestTool.rapx"), "TARGET", Drive & "\RaTestTool\tool.exe", "COPY \RaTestTool\", Drive & "\RaTestTool\")
        Using boxes As New Boxes, form = ShowForm1(Dir)
            ' With NoMove nothing is copied and the shortcut points into the capture instead:
            ' Drive\RaTestTool\tool.exe becomes Apps\RaTestTool\tool.exe, the folder the COPY line
            ' names.
            form.NoMove = True
            form.RestoreApp(Apps & "\RaTestTool.rapx")
        End Using
        Assert.False(Directory.Exists(Path.Combine(Drive, "RaTestTool")))
        Assert.Equal("TargetPath=" & Apps & "\RaTestTool\tool.exe", Shortcut("RaTestTool")(0))
    End Sub

    <Fact>
    Public Sub RestoreUserDataDecidesWhetherTheUsersFolderIsCopied()
        WriteCapture("RaTestData", "Program Files\D\d.exe", "Users\me\data.txt")
        Dim userFile = Path.Combine(Drive, "Users", "me", "data.txt")
        Using boxes As New Boxes, form = ShowForm1(Dir)
            ' With DesktopSC off no shortcut is made, so none is left on the shared desktop.
            form.DesktopSC = False
            form.RestoreApp(Apps & "\RaTestData.ini")
            Assert.True(IO.File.Exists(Path.Combine(Drive, "Program Files", "D", "d.exe")))
            ' The Users part of the capture is skipped while UserFiles is off and copied by a
            ' second restore once it is on.
            Assert.False(IO.File.Exists(userFile))
            form.UserFiles = True
            form.RestoreApp(Apps & "\RaTestData.ini")
            Assert.True(IO.File.Exists(userFile))
        End Using
    End Sub

    <Fact>
    Public Sub MountWithoutDaemonToolsFails()
        ' Without Daemon Tools, MOUNT stops the restore: a Restore Failed message, RestoreComplete
        ' stays False, and no shortcut is made even though TARGET came first.
        WriteFile(Path.Combine(Apps, "RaTestIso.rapx"), "TARGET", Drive & "\Iso\iso.exe", "MOUNT", Apps & "\disc.iso")
        Using boxes As New Boxes, form = ShowForm1(Dir)
            form.RestoreApp(Apps & "\RaTestIso.rapx")
            Assert.StartsWith("Restore Failed, ", boxes.Texts.Last())
            Assert.False(form.RestoreComplete)
        End Using
        Assert.False(IO.File.Exists(Path.Combine(Desktop, "RaTestIso.lnk")))
    End Sub

    <Fact>
    Public Sub CommandLineRestoresAScriptWithoutTheWindowOrBrowsesAFolder()
        WriteFile(Path.Combine(Apps, "RaTestCli", "cli.exe"), "cli")
        WriteFile(Path.Combine(Apps, "RaTestCli.rapx"), "TARGET", Drive & "\Cli\cli.exe", "COPY \RaTestCli\", Drive & "\Cli\")
        ' The built program runs under mono in the program folder with the script's path as its
        ' one argument, quoted since the path may hold spaces; SystemRoot is set for it as the
        ' constructor sets it here.
        Dim start As New ProcessStartInfo("mono", "Template.exe '" & Apps & "\RaTestCli.rapx'") With {.WorkingDirectory = Dir, .UseShellExecute = False}
        start.EnvironmentVariables("SystemRoot") = Drive & "\WINDOWS"
        Using program = Diagnostics.Process.Start(start)
            'The shareware message comes first: press Return on it as a person would
            Dim until = Now.AddSeconds(60)
            While Not program.HasExited AndAlso Now < until
                ' Return is pressed on any visible window named exactly Template every half second
                ' for up to 60 seconds; a program still running then is killed and the test fails.
                Diagnostics.Process.Start("xdotool", "search --onlyvisible --name ^Template$ key --window %1 Return").WaitForExit()
                program.WaitForExit(500)
            End While
            If Not program.HasExited Then program.Kill()
            Assert.True(program.HasExited AndAlso Now < until)
        End Using
        Assert.True(IO.File.Exists(Path.Combine(Drive, "Cli", "cli.exe")))
        Assert.Equal("TargetPath=" & Drive & "\Cli\cli.exe", Shortcut("RaTestCli")(0))
        ' The command-line start counted one run in the fresh program folder's reg.dat, though no
        ' main window was used.
        Assert.Equal(1, RunsIn(Dir))
        'A folder, even a drive's root, opens the window browsing it
        Using boxes As New Boxes, form = NewForm1(Dir)
            ' NewForm1 clears CommandArgs, so it is set after that and before Show, which reads
            ' it; a folder, even a drive root, is browsed rather than restored.
            CommandArgs = "C:\"
            form.Show()
            Assert.Equal("C:\", form.Label3.Text)
        End Using
    End Sub
End Class
