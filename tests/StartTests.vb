'Job 1 (the start and its licence), job 7 (the About menu) and job 8 (the register form)
Public Class StartTests
    <Fact>
    Public Sub FirstStartShowsTheSharewareMessageCountsTheRunAndWritesItsFiles()
        Dim dir = NewFolder()
        Using boxes As New Boxes, form = ShowForm1(dir)
            ' Single: the first start shows exactly one box, the shareware message.
            Assert.StartsWith("You are running the shareware version", boxes.Texts.Single())
            Assert.Equal(1, RunsIn(dir))
            Assert.Equal(dir, IO.File.ReadAllLines(Path.Combine(dir, "rApp.ini"))(0))
            ' Restore.chm is written beside the program; ITSF is the header of a compiled HTML
            ' help file.
            Assert.Equal("ITSF", IO.File.ReadAllText(Path.Combine(dir, "Restore.chm")).Substring(0, 4))
            Assert.Equal(dir, form.Label3.Text)
        End Using
    End Sub

    <Fact>
    Public Sub StartAfterTheFiftiethRunAsksForPurchaseAndSwitchesToTheRegisterForm()
        Dim dir = NewFolder()
        ' 50 runs reach the trial limit of 50, so CheckReg answers die; the count stays at 50, so
        ' a start after the trial is not counted.
        WriteRuns(dir, 50)
        Dim switchedTo As New List(Of MyApplication.MyForms)
        Using boxes As New Boxes, form = NewForm1(dir)
            AddHandler form.switchTo, Sub(sender, formName) switchedTo.Add(formName)
            form.Show()
            Assert.Equal({"To continue using RestoreApplication you must purchase a copy"}, boxes.Texts)
            Assert.Equal(MyApplication.MyForms.form4, switchedTo.Single())
            Assert.Equal(50, RunsIn(dir))
        End Using
    End Sub

    <Fact>
    Public Sub LicenceAnswersFalseUntilTheFiftiethRunThenDie()
        Dim dir = NewFolder()
        ' Security reads and writes reg.dat by a relative path, so the current folder decides
        ' which licence file is used.
        Directory.SetCurrentDirectory(dir)
        WriteRuns(dir, 49)
        FileInfo()
        Assert.Equal("False", CheckReg())
        ' Times takes the count from 49 to 50 and saves it, so reading the file again still
        ' answers die.
        Times()
        Assert.Equal("die", CheckReg())
        FileInfo()
        Assert.Equal("die", CheckReg())
    End Sub

    <Fact>
    Public Sub EncryptHidesTheDigitsAndDecryptGivesTheNumberBack()
        For Each number As Long In {0, 1, 50, 987654}
            Dim hidden As String = Encrypt(number)
            ' Only checks that the hidden text is not the plain digits of that product, and that
            ' Decrypt gives back the number for 0, 1, the trial limit and a six-digit value.
            Assert.NotEqual(CStr((number + 5522) * escramble2), hidden)
            Assert.Equal(number, CLng(Decrypt(hidden)))
        Next
    End Sub

    <Fact>
    Public Sub AboutMenuShowsTheVersionAndOpensTheRegisterFormWhileUnregistered()
        Dim switchedTo As New List(Of MyApplication.MyForms)
        Using boxes As New Boxes, form = ShowForm1(NewFolder())
            AddHandler form.switchTo, Sub(sender, formName) switchedTo.Add(formName)
            form.VersionToolStripMenuItem.PerformClick()
            Assert.Contains("Version 1.00", boxes.Texts.Last())
            ' While unregistered, the Register item asks for a switch to Form4.
            form.RegisterToolStripMenuItem.PerformClick()
            Assert.Equal(MyApplication.MyForms.form4, switchedTo.Single())
        End Using
    End Sub

    <Fact>
    Public Sub RegisterFormRefusesAnEmptyNameAndAWrongKey()
        Directory.SetCurrentDirectory(NewFolder())
        ' FileInfo over an empty folder clears any licence state left by earlier tests.
        FileInfo()
        Using boxes As New Boxes, form As New Form4
            form.Show()
            form.TextBox2.Text = "123456"
            ' With an empty name the key is not looked at; with a name, 123456 is not Encrypt of
            ' its character-code sum, so Register fails before SaveInfo and no reg.dat appears.
            form.Button1.PerformClick()
            form.TextBox1.Text = "Jo Smith"
            form.Button1.PerformClick()
            Assert.Equal({"Please enter the name to register", "The key is not valid for this name"}, boxes.Texts)
            Assert.Equal("False", CheckReg())
            Assert.False(IO.File.Exists("reg.dat"))
        End Using
    End Sub

    <Fact>
    Public Sub LeavingTheRegisterFormGoesBackToTheMainFormOrEndsWhenTheTrialIsOver()
        ' At 10 runs CheckReg answers False, so closing is cancelled, form1 is asked for and the
        ' form stays visible; at 50 it answers die and the form closes with no switch.
        For Each runs In {10, 50}
            Dim dir = NewFolder()
            Directory.SetCurrentDirectory(dir)
            WriteRuns(dir, runs)
            FileInfo()
            Dim switchedTo As New List(Of MyApplication.MyForms)
            Using form As New Form4
                AddHandler form.switchTo, Sub(sender, formName) switchedTo.Add(formName)
                form.Show()
                form.Button2.PerformClick()
                If runs < 50 Then
                    Assert.Equal(MyApplication.MyForms.form1, switchedTo.Single())
                    Assert.True(form.Visible)
                Else
                    Assert.Empty(switchedTo)
                    Assert.False(form.Visible)
                End If
            End Using
        Next
    End Sub
End Class
