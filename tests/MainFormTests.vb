'Jobs 2, 3, 4 and 9 on the main form, and the rules of its options
Public Class MainFormTests
    <Fact>
    Public Sub ChangeDirectoryShowsTheChosenFolderAndSavesItOnExit()
        Dim dir = NewFolder(), apps = NewFolder()
        ' Boxes answers the folder dialog that Button2 opens with apps; the choice is checked on
        ' Label3 and, once Button4 and the Using block have ended the form, as the first line of
        ' rApp.ini in the program folder.
        Using boxes As New Boxes With {.Folder = apps}, form = ShowForm1(dir)
            form.Button2.PerformClick()
            Assert.Equal(apps, form.Label3.Text)
            form.Button4.PerformClick()
        End Using
        Assert.Equal(apps, IO.File.ReadAllLines(Path.Combine(dir, "rApp.ini"))(0))
    End Sub

    <Fact>
    Public Sub ScanListsTheCapturesWritesScanDatAndTheNextStartListsThemAgain()
        Dim dir = NewFolder(), apps = NewFolder()
        'Edit and Notes are alone too: a name that begins another name is no pair (made in both orders)
        For Each file In {"App.ini", "App.reg", "sub\Deep.reg", "sub\Deep.ini", "Tool.rapx", "Lonely.ini", "Stray.reg", "Editor.reg", "Edit.ini", "Note.reg", "Notes.ini"}
            WriteFile(Path.Combine(apps, file), "C:\Program Files\x.exe")
        Next
        ' Only three captures count: App and Deep each pair an .ini with a .reg of the same name,
        ' Deep in a subfolder, and Tool is a lone .rapx; Lonely and Stray pair with nothing.
        Dim names = {"App", "Deep", "Tool"}
        ' The second list holds each capture's .ini or .rapx path, never the .reg; both lists are
        ' sorted here so the test does not rest on the order the scan finds files in.
        Dim paths = {apps & "\App.ini", apps & "\sub\Deep.ini", apps & "\Tool.rapx"}
        Using boxes As New Boxes, form = NewForm1(dir)
            form.Show()
            ' FileLocation is set after Show, so the scan that Button5 starts reads apps rather
            ' than the program folder.
            form.FileLocation = apps
            form.Button5.PerformClick()
            Assert.Equal("Scan Complete", boxes.Texts.Last())
            Assert.Equal(names, form.CheckedListBox1.Items.Cast(Of String)().OrderBy(Function(n) n))
            Assert.Equal(paths, form.CheckedListBox2.Items.Cast(Of String)().OrderBy(Function(n) n))
        End Using
        ' scan.dat holds two lines per capture, its name then its path (as the next test writes
        ' it), so three captures give 6 lines.
        Assert.Equal(6, IO.File.ReadAllLines(Path.Combine(dir, "scan.dat")).Length)
        ' A fresh form over the same folder lists the captures again from scan.dat, with no new
        ' scan.
        Using boxes As New Boxes, form = ShowForm1(dir)
            Assert.Equal(names, form.CheckedListBox1.Items.Cast(Of String)().OrderBy(Function(n) n))
        End Using
    End Sub

    <Fact>
    Public Sub DescriptionShowsTheInoTextAndAnEmptyAnswerChangesNothing()
        Dim dir = NewFolder(), apps = NewFolder()
        ' One capture, App at apps\App.ini; its description is kept in App.ino beside it.
        WriteFile(Path.Combine(dir, "scan.dat"), "App", apps & "\App.ini")
        Dim ino = Path.Combine(apps, "App.ino")
        Using boxes As New Boxes, form = ShowForm1(dir)
            form.CheckedListBox1.SelectedIndex = 0
            Assert.Equal("No Description", form.Desc.Text)
            boxes.Answer = "Office suite"
            form.Button1.PerformClick()
            Assert.Equal("Enter Description for App", boxes.Texts.Last())
            Assert.Equal("Office suite", IO.File.ReadAllText(ino).Trim())
            ' An empty answer to the InputBox must leave the .ino as it was.
            boxes.Answer = ""
            form.Button1.PerformClick()
            Assert.Equal("Office suite", IO.File.ReadAllText(ino).Trim())
            ' Selecting nothing and then the item again makes the form read the description back
            ' from the file; Trim allows for a line end.
            form.CheckedListBox1.SelectedIndex = -1
            form.CheckedListBox1.SelectedIndex = 0
            Assert.Equal("Office suite", form.Desc.Text.Trim())
        End Using
    End Sub

    <Fact>
    Public Sub SettingsAreSavedWhenTheWindowClosesAndShownAtTheNextStart()
        Dim dir = NewFolder()
        Using boxes As New Boxes, form = ShowForm1(dir)
            form.CheckBox1.Checked = True
            form.CheckBox2.Checked = True
            form.CheckBox5.Checked = False
            form.Close()
        End Using
        ' rApp.ini holds the folder and then four True/False values, written when the window
        ' closes and read back into the check boxes at the next start.
        Assert.Equal({dir, "False", "True", "True", "False"}, IO.File.ReadAllLines(Path.Combine(dir, "rApp.ini")))
        Using boxes As New Boxes, form = ShowForm1(dir)
            Assert.True(form.CheckBox1.Checked And form.CheckBox2.Checked)
            Assert.False(form.CheckBox3.Checked Or form.CheckBox5.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub RestoreUserDataWarnsAndItAndDesktopShortcutClearEachOther()
        ' Checking CheckBox3 shows the warning and clears CheckBox5 and DesktopSC; checking
        ' CheckBox5 then clears CheckBox3 and UserFiles, so the two are not on together.
        Using boxes As New Boxes, form = ShowForm1(NewFolder())
            form.CheckBox3.Checked = True
            Assert.StartsWith("This is for advanced users only", boxes.Texts.Last())
            Assert.False(form.CheckBox5.Checked Or form.DesktopSC)
            form.CheckBox5.Checked = True
            Assert.False(form.CheckBox3.Checked Or form.UserFiles)
        End Using
    End Sub
End Class
