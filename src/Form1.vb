Imports Microsoft.VisualBasic
Imports System
Imports Template.Security
Imports System.IO
Imports System.IO.File
Imports System.IO.FileStream
Imports System.IO.FileSystemInfo
Imports System.Diagnostics
Imports System.Reflection
Imports System.Security.AccessControl
Imports IWshRuntimeLibrary
Imports System.Environment

Public Class Form1
    Public IsRegistered = False
    Friend Event switchTo(ByVal sender As Form, ByVal formName As MyApplication.MyForms)
    Public ExecuteDir As String = New IO.FileInfo(Application.ExecutablePath).DirectoryName, BlankArray() As String = {""}, AssocFiles() As String = {""}, PossibleINI() As String = {""}, PossibleREG() As String = {""}, CopyFiles() As String = {""}, ScannedFiles() As String, FileLocation As String = ExecuteDir
    Public UserFiles As Boolean = False, RunApp As Boolean = False, NoMove As Boolean = False, DesktopSC As Boolean = True, NoMoveSpecific As Boolean = False
    Public RestoreComplete As Boolean = False, RestoreFailed As Boolean = False
    Public HelpName As String = "Restore"
    'Verifies that it is the latest version of a program/ini/reg file
    Dim WordToFind As String, WordFoundAt As Integer
    Public Sub ResToFile(ByVal file As String)

        Dim TarStream As Stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Template." & file)
        Dim FilStream As FileStream = New FileStream(file, FileMode.Create, System.IO.FileAccess.Write)
        Dim nSize As Integer = 1024
        Dim Arr(nSize - 1) As Byte
        nSize = TarStream.Read(Arr, 0, nSize)

        While nSize
            FilStream.Write(Arr, 0, nSize)
            nSize = TarStream.Read(Arr, 0, nSize)
        End While
        file = Nothing
        nSize = Nothing
        Arr = Nothing
        TarStream.Close()
        FilStream.Close()
        TarStream = Nothing
        FilStream = Nothing

    End Sub
#Region "Main Form"
    'This loads the form at start
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Directory.SetCurrentDirectory(ExecuteDir)
        FileInfo()
        Dim regVar As String = CheckReg()
        Dim ChmdExists As Boolean
        If Loaded = False Then
            If regVar = "die" Then
                MsgBox("To continue using RestoreApplication you must purchase a copy")
                RaiseEvent switchTo(Me, MyApplication.MyForms.form4)
                Exit Sub
            ElseIf regVar = "False" Then
                MsgBox("You are running the shareware version of RestoreApplication" & vbCr & vbCr & "You will only be able to run this program 50 times" & vbCr & "Please visit www.lorvilia.com on information how to register")
            End If
            Times()
            Loaded = True
        End If
        ChmdExists = File.Exists(HelpName & ".chm")
        If ChmdExists = False Then
            ResToFile(HelpName & ".chm")
        End If

        'This is loading options from the options file "rApp.ini"
        If File.Exists("rApp.ini") Then
            Dim oReader As StreamReader
            oReader = File.OpenText("rApp.ini")
            'Reads first line from "rapp.ini" which is the location folder to search for applications
            FileLocation = oReader.ReadLine()
            'Reads the second line which is if user settings are restored(AppData folder)
            UserFiles = CBool(oReader.ReadLine())
            'Reads the third line which is if the application should be run after restoration
            RunApp = CBool(oReader.ReadLine())
            'Reads the forth line of the file to see if the files should be restored in the same location as captured
            NoMove = CBool(oReader.ReadLine())

            'Reads the desktop shortcut line
            DesktopSC = CBool(oReader.ReadLine())

            'Close the "rapp.ini" file
            oReader.Close()
        Else
            SaveSettings()
        End If
        Dim DirCom As Boolean = False
        If CommandArgs <> "" Then
            If CommandArgs.EndsWith(".ini") Or CommandArgs.EndsWith("rapx") Then
                ShowInTaskbar = True
                WindowState = FormWindowState.Minimized
                RestoreApp(CommandArgs)
                TerminateMe()
            Else

                FileLocation = CommandArgs
                DirCom = True
            End If
        End If

        'Loads all of the files from the last scan of drive from the scan.dat file to the applications window (CheckedListBox1 & CheckedListBox2)
        If (DirCom = False) Then
            If File.Exists("scan.dat") Then
                Dim oReader As StreamReader
                oReader = File.OpenText("scan.dat")
                Dim FirstTime As Boolean = True
                Dim rLine As String
                rLine = oReader.ReadLine()
                While Not rLine = ""
                    If FirstTime Then
                        CheckedListBox1.Items.Add(rLine, False)
                        FirstTime = False
                    Else
                        CheckedListBox2.Items.Add(rLine, False)
                        FirstTime = True
                    End If
                    rLine = oReader.ReadLine()
                End While
                oReader.Close()
            End If
        End If

        'Shows the loaded settings on the form
        LoadSettings()
    End Sub
    'This shows the version number of the program
    Private Sub VersionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VersionToolStripMenuItem.Click
        MsgBox("RestoreApplication" & vbCr & "Version 1.00" & vbCr & vbCr & "Created by: lorvilia" & vbCr & "Website: www.lorvilia.com")
    End Sub
    'This checks the registration and shows either the register form or who the software is registered to
    Private Sub RegisterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RegisterToolStripMenuItem.Click
        Select Case CheckReg()
            Case "False", "die"
                RaiseEvent switchTo(Me, MyApplication.MyForms.form4)
            Case Else
                MsgBox("This software is registred to:" & vbCr & GetInfo())
        End Select
    End Sub
    'Opens the help file
    Private Sub HelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem.Click
        Process.Start(HelpName & ".chm")
    End Sub
    'This exits the form
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        TerminateMe()
    End Sub
    'This saves the settings in the main form
    Private Sub Form1_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        SaveSettings()
    End Sub
#End Region

    Public Sub SaveSettings()
        Dim oWrite As StreamWriter
        'Clears the rApp.ini file
        oWrite = File.CreateText("rApp.ini")
        'Writes the locaiton of the files to search
        oWrite.WriteLine(FileLocation)
        'Writes to the ini file if the user wants to backup the windows user settings
        oWrite.WriteLine(UserFiles)
        'Writes if the application should be run after it has been restored
        oWrite.WriteLine(RunApp)
        'Writes if the application should be restored in the same directory as it was backed up in
        oWrite.WriteLine(NoMove)
        'Writes if a desktop shortcut should be made
        oWrite.WriteLine(DesktopSC)
        'Closes the rapp.ini file
        oWrite.Close()
    End Sub
    Public Sub LoadSettings()
        'Shows all of the settings on the form
        Label3.Text = FileLocation
        CheckBox1.Checked = RunApp
        CheckBox2.Checked = NoMove
        CheckBox3.Checked = UserFiles
        CheckBox5.Checked = DesktopSC
    End Sub
#Region "Form Buttons"
    'This sets the description for each program
    Private Sub CheckedListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckedListBox1.SelectedIndexChanged
        If CheckedListBox1.SelectedIndex = -1 Then
            Button1.Enabled = False
            Exit Sub
        End If
        'oReader opens file and reads the Desc of item
        Dim TargetFile As String = CheckedListBox2.Items(CheckedListBox1.SelectedIndex).ToString
        TargetFile = TargetFile.Substring(0, TargetFile.LastIndexOf(".")) & ".ino"
        If File.Exists(TargetFile) Then
            Dim oReader As StreamReader

            oReader = File.OpenText(TargetFile)
            Desc.Text = oReader.ReadToEnd()
            oReader.Close()
        Else
            Desc.Text = "No Description"
        End If
        If Not CheckedListBox1.SelectedIndex = -1 Then
            Button1.Enabled = True 'turns on change button
        Else
            Button1.Enabled = False 'turns off the change button
        End If

    End Sub
    Private Sub Desc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Desc.Click

    End Sub
    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
        'Restores the current user saves if checked
        If CheckBox3.Checked = True Then
            UserFiles = True
            If File.Exists("rApp.ini") Then
                Dim oReader As StreamReader
                oReader = File.OpenText("rApp.ini")
                Dim line As String = oReader.ReadLine()
                line = oReader.ReadLine()
                oReader.Close()
                If CBool(line) = False AndAlso CommandArgs = "" Then
                    MsgBox("This is for advanced users only, be aware that for restoring user data to work the application must have been captured on a computer with the name operating system and username as the computer you are restoring it onto")
                End If
            End If
            If DesktopSC = True Then
                DesktopSC = False
                CheckBox5.Checked = False
            End If
        Else
            UserFiles = False
        End If
    End Sub
    Private Sub CheckBox5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox5.CheckedChanged
        'Saves shortcuts to apps to the users desktop instead of the start menu
        If CheckBox5.Checked = True Then
            DesktopSC = True
            If UserFiles = True Then
                UserFiles = False
                CheckBox3.Checked = False
            End If
        Else
            DesktopSC = False
        End If
    End Sub
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        'Fancy way of saying Me.Close
        Me.Close()
    End Sub
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        'Runs application afterwards if checked
        If CheckBox1.Checked = True Then
            RunApp = True
        Else
            RunApp = False
        End If
    End Sub
    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        'Runs application from original directory after being backed up
        If CheckBox2.Checked = True Then
            NoMove = True
        Else
            NoMove = False
        End If
    End Sub
#End Region
#Region "Creation of Array based upon file type"
    Private Function FindWord(ByVal w As String) As Boolean ' Return type must be Boolean.
        WordFoundAt += 1
        If w = WordToFind Then
            'If the other file has the same name as the one that is currently being looked at,
            '   then True will be returned.

            Return True
        Else
            Return False
        End If
    End Function

    Public Sub CheckExtension(ByVal strpath As String, ByVal filename As String)
        On Error Resume Next
        'It gets the last four letters, the extension
        Dim Extension As String = filename.Substring((filename.Length - 4), 4)

        'This part will execute if the files are windows ini
        If Extension = ".ini" Then
            WordToFind = strpath & "\" & filename.ToString.Substring(0, filename.Length - 4)
            WordFoundAt = -1
            ' Return true if name has match.

            If Array.Find(Of String)(PossibleREG, AddressOf FindWord) IsNot Nothing Then
                InsertArrayElement(AssocFiles, AssocFiles.Length, (strpath & "\" & filename.ToString))
            Else
                'Path and filename without extension stored
                InsertArrayElement(PossibleINI, PossibleINI.Length, strpath & "\" & filename.ToString.Substring(0, filename.Length - 4))
            End If
        End If

        'This part will execute if the files are windows registory files
        If Extension = ".reg" Then
            WordToFind = strpath & "\" & filename.ToString.Substring(0, filename.Length - 4)
            WordFoundAt = -1
            ' Return true if name has match.

            If Array.Find(Of String)(PossibleINI, AddressOf FindWord) IsNot Nothing Then
                InsertArrayElement(AssocFiles, AssocFiles.Length, (strpath & "\" & filename.ToString))
            Else
                'Path and filename without extension stored
                InsertArrayElement(PossibleREG, PossibleREG.Length, strpath & "\" & filename.ToString.Substring(0, filename.Length - 4))
            End If
        End If

        'This part will execute if the files are RestoreApplicationExtractor Files
        If Extension = "rapx" Then
            InsertArrayElement(AssocFiles, AssocFiles.Length, strpath & "\" & filename.ToString)
        End If
    End Sub

    Private Function Recursive(ByVal strPath As String)
        'Recurisive Function to load all files path into the ScannedFiles array
        Dim oDir As New IO.DirectoryInfo(strPath)
        Dim i As Integer

        On Error Resume Next

        Dim files() As FileInfo = oDir.GetFiles

        'Add each files found into the listbox

        For i = 0 To files.Length - 1
            CheckExtension(strPath, files(i).Name)
        Next
        Dim dirs() As DirectoryInfo = oDir.GetDirectories
        'Keep going for each directory
        For i = 0 To dirs.Length - 1
            If strPath.Substring((strPath.Length - 1), 1) = "\" Then
                strPath = strPath.Substring(0, strPath.Length - 1)
            End If
            Recursive(dirs(i), 1, strPath)
        Next

        Dim tempExt As String
        Dim tempFilePath As String
        Dim tempName As String

        For i = 1 To AssocFiles.Length - 1
            tempExt = AssocFiles(i).Substring(AssocFiles(i).Length - 4, 4)
            If tempExt = ".reg" Then
                tempFilePath = AssocFiles(i).Substring(0, AssocFiles(i).Length - 4) & ".ini"
            Else
                tempFilePath = AssocFiles(i)
            End If
            tempName = tempFilePath.Substring(tempFilePath.LastIndexOf("\") + 1, tempFilePath.Length - tempFilePath.LastIndexOf("\") - 1)
            tempName = tempName.Substring(0, tempName.LastIndexOf("."))
            CheckedListBox1.Items.Add(tempName)
            CheckedListBox2.Items.Add(tempFilePath)

        Next

    End Function
    Private Function Recursive(ByVal oDir As System.IO.DirectoryInfo, ByVal intLevel As Integer, ByVal strpath As String)
        On Error Resume Next
        Dim i As Integer
        Dim files() As FileInfo = oDir.GetFiles
        For i = 0 To files.Length - 1
            CheckExtension(strpath & "\" & oDir.Name, files(i).Name)
        Next
        Dim dirs() As DirectoryInfo = oDir.GetDirectories
        For i = 0 To dirs.Length - 1
            Recursive(dirs(i), intLevel + 1, strpath & "\" & oDir.Name)
        Next
    End Function
#End Region
    'This is inserting elements into an array
#Region "InsertArrayElement"
    Public Shared Sub InsertArrayElement(Of T)(ByRef sourceArray() As T, ByVal insertIndex As Integer, ByVal newValue As T)
        Dim i As Integer
        If insertIndex < 0 Then insertIndex = 0
        If insertIndex > sourceArray.Length Then insertIndex = sourceArray.Length

        Array.Resize(sourceArray, sourceArray.Length + 1)
        For i = sourceArray.Length - 2 To insertIndex Step -1
            sourceArray(i + 1) = sourceArray(i)
        Next
        sourceArray(insertIndex) = newValue
    End Sub
#End Region
#Region "Scanning of Drive Buttons"
    'This button will change the applications search location
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        'Defines browser variable as new folderdiablog
        Dim browser As New FolderBrowserDialog
        'Make a little black text that will be in the folder dialog
        browser.Description = "Directory to search for applications:"
        'If they hit OK then the Filelocation value will become whatever you select
        If browser.ShowDialog = DialogResult.OK Then
            FileLocation = browser.SelectedPath
        End If

        'Shows Label 3 which saves that location of the applications folder
        LoadSettings()
    End Sub
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        'This is scanning files
        CheckedListBox1.Items.Clear()
        CheckedListBox2.Items.Clear()
        AssocFiles = BlankArray
        PossibleINI = BlankArray
        PossibleREG = BlankArray
        Recursive(FileLocation)
        Dim i As Integer
        Dim oWrite As StreamWriter
        'oWrite as New Streamwriter is saying the variable is a open new textfile to writing to, below are vaiables and phases for 'oWrite'
        oWrite = File.CreateText("scan.dat")
        'Clears file to write to file
        For i = 0 To CheckedListBox1.Items.Count - 1
            'writes the apps name to the scan.dat file
            oWrite.WriteLine(CheckedListBox1.Items(i))
            'writes the apps location to the scan.dat file
            oWrite.WriteLine(CheckedListBox2.Items(i))
        Next
        'Close the oWrite write to scan.dat file
        oWrite.Close()

        'Will make a little window pop up and show that the scan of the drive has completed
        MsgBox("Scan Complete")
    End Sub
#End Region

#Region "Description Change Subroutine"
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim rDesc As String
        Dim TargetFile As String = CheckedListBox2.Items(CheckedListBox1.SelectedIndex).ToString
        TargetFile = TargetFile.Substring(0, TargetFile.LastIndexOf(".")) & ".ino"
        'oReader opens file and reads the Desc of item
        Dim oReader As StreamReader
        rDesc = ""
        If File.Exists(TargetFile) Then


            oReader = File.OpenText(TargetFile)
            rDesc = (oReader.ReadToEnd())
            oReader.Close()
        End If

        'Initializes a string varible
        Dim sInput As String
        'Enter Description Dialog Box and assigns variable sInput
        sInput = InputBox("Enter Description for " & CheckedListBox1.SelectedItem, "Restore Application", rDesc)
        'Writes the Input fromthe Dialog box to the file
        If Not sInput = "" Then
            Dim oWrite As StreamWriter
            oWrite = File.CreateText(TargetFile)
            oWrite.WriteLine(sInput)
            oWrite.Close()
            'Usses the text from the dialog box
            Desc.Text = sInput
        End If
    End Sub
#End Region

    'Runs the install commands for each of the applications to be installed
#Region "Runs Install Commands"
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        'Scans if certain items have been selected(checked)
        Dim i As Integer
        For Each i In CheckedListBox1.CheckedIndices
            Dim AppName As String = CheckedListBox2.Items(i)
            'Target the INI file for extection
            RestoreApp(AppName)
        Next

        If CommandArgs = "" Then
            MsgBox("The Whole Restore Process Has Completed")
        Else
            TerminateMe()
        End If

    End Sub
#End Region
#Region "Installs Only Checked Programs"
    Public Sub RestoreApp(ByVal pathname As String)
        'Restores each individual app
        Dim SysDrive As String = GetEnvironmentVariable("SystemRoot")
        SysDrive = SysDrive.Substring(0, SysDrive.IndexOf("\") + 1)

        Dim iniFileLoc As String = ""
        Dim Args As String = ""
        Dim Icon As String = ""
        Dim FullName As String = pathname


        If pathname.Substring(pathname.Length - 4, 4) = ".ini" Then
            'Load up ini file and install program with the ini file location

            If Not File.Exists(pathname) Then GoTo Error1
            Dim oReader As StreamReader
            oReader = File.OpenText(pathname)
            iniFileLoc = oReader.ReadLine()
            oReader.Close()

            If Not File.Exists(iniFileLoc) Then

                'Restores shortcuts to regestry
                'Remove ini from file name, and ends with "\"
                pathname = pathname.Substring(0, pathname.Length - 4)

                pathname = pathname & "\"

                'Checks if using the new style of restore application or the old one(ie windows defaults)
                Dim regFileName As String
                regFileName = pathname.Substring(0, pathname.Length - 1) & ".reg"

                'If they are using the new version
                If File.Exists(regFileName) Then

                    'Copys any files not found in the system directory to it
                    RecursiveC(pathname, SysDrive, pathname)

                    'Defines New Path concatinating system variable to the regestry folder name "etc...\DesktopIcons"
                    Dim RegPath As String
                    RegPath = pathname.Substring(0, pathname.Length - 1)

                    RegPath = SysDrive & RegPath.Substring(RegPath.LastIndexOf("\") + 1, RegPath.Length - RegPath.LastIndexOf("\") - 1) & ".reg"

                    File.Copy(regFileName, RegPath)

                    'Start regedit.exe RegPath
                    Dim proc1 As New Process
                    proc1.StartInfo.Arguments = "/s " & Chr(34) & RegPath & Chr(34)
                    proc1.StartInfo.FileName = "regedit.exe"
                    proc1.Start()

                    'Waits until regedit.exe has finished
                    Do While proc1.HasExited() = False

                    Loop
                    File.Delete(RegPath)
                Else
                    GoTo Error1
                End If

            End If

        ElseIf pathname.Substring(pathname.Length - 4, 4) = "rapx" Then
            NoMoveSpecific = NoMove
            If Not File.Exists(pathname) Then GoTo Error1
            Dim oReader As StreamReader
            Dim Line As String = "start"
            Dim Data As String = ""
            Dim Temp(0) As RapxEntry
            oReader = File.OpenText(pathname)
            Temp(0).Command = oReader.ReadLine()
            Temp(0).Info = oReader.ReadLine()
            Line = oReader.ReadLine()
            Data = oReader.ReadLine()

            While Not Line = ""

                ReDim Preserve Temp(Temp.Length)
                Temp(Temp.Length - 1).Command = Line
                Temp(Temp.Length - 1).Info = Data
                Line = oReader.ReadLine()
                Data = oReader.ReadLine()
            End While
            oReader.Close()
            Dim i As Integer = 0
            While i < Temp.Length
                With Temp(i)
                    If .Command = "TARGET" Then
                        iniFileLoc = .Info
                    End If
                    If .Command = "ARGS" Then
                        Args = .Info
                    End If
                    If .Command = "MOUNT" Then
                        Icon = .Info
                        If Not File.Exists("C:\Program Files\Daemon Tools Lite\Daemon.exe") Then
                            GoTo Error1
                        End If
                    End If

                    If (.Command.Length > 6) Then
                        If (.Command.Substring(0, 6) = "ACOPY ") Then
                            NoMoveSpecific = False
                        End If
                    End If
                    If (.Command.Length > 4) Then
                        If (.Command.Substring(0, 4) = "CUT ") Then
                            NoMoveSpecific = False
                        End If
                    End If
                End With

                i += 1
            End While
            'Runs the commands of the file
            If Not iniFileLoc = "" Then
                If Not File.Exists(iniFileLoc) Then
                    Dim i3 As Integer = 0
                    While i3 < Temp.Length
                        If (Temp(i3).Command.Length > 5) Then
                            If (Temp(i3).Command.Substring(0, 5) = "COPY ") Then
                                If NoMoveSpecific = False Then CommandCopy(Temp(i3).Command, Temp(i3).Info, pathname)
                            End If
                        End If
                        If (Temp(i3).Command.Length > 6) Then
                            If (Temp(i3).Command.Substring(0, 6) = "ACOPY ") Then
                                CommandCopy(Temp(i3).Command, Temp(i3).Info, pathname)
                            End If
                        End If
                        If (Temp(i3).Command.Length > 4) Then
                            If (Temp(i3).Command.Substring(0, 4) = "CUT ") Then
                                CommandCopy(Temp(i3).Command, Temp(i3).Info, pathname)
                                Dim tempDir As Object = Temp(i3).Command
                                tempDir = tempDir.Substring(tempDir.IndexOf(" ") + 1, tempDir.Length - tempDir.IndexOf(" ") - 1)

                                If tempDir.Substring(0, 1) = "\" Then
                                    tempDir = pathname.Substring(0, pathname.LastIndexOf("\")) & tempDir
                                End If
                                IO.Directory.Delete(tempDir, True)
                            End If
                        End If

                        If Temp(i3).Command = "DELETE" Then
                            IO.Directory.Delete(Temp(i3).Info, True)
                        ElseIf Temp(i3).Command = "INFO" Then
                            MsgBox(Temp(i3).Info)

                        ElseIf Temp(i3).Command = "EDIT" Then
                            Dim proc1 As New Process
                            'NORMALPATH
                            If NoMoveSpecific = False Then proc1.StartInfo.Arguments = Chr(34) & Temp(i3).Info & Chr(34)
                            'NOMOVEPATH
                            If NoMoveSpecific = True Then
                                proc1.StartInfo.Arguments = Chr(34) & GetNoMovePath(Temp(i3).Info, pathname) & Chr(34)
                            End If
                            proc1.StartInfo.FileName = "notepad.exe"
                            proc1.Start()
                        ElseIf Temp(i3).Command = "REG" Then

                            Dim proc1 As New Process
                            'NORMALPATH
                            If NoMoveSpecific = False Then proc1.StartInfo.Arguments = "/s " & Chr(34) & Temp(i3).Info & Chr(34)
                            'NOMOVEPATH
                            If NoMoveSpecific = True Then
                                proc1.StartInfo.Arguments = ("/s " & Chr(34) & GetNoMovePath(Temp(i3).Info, pathname) & Chr(34))
                            End If
                            proc1.StartInfo.FileName = "regedit.exe"
                            proc1.Start()
                        ElseIf Temp(i3).Command = "RUN" Then

                            Dim proc1 As New Process
                            proc1.StartInfo.FileName = Temp(i3).Info
                            proc1.Start()

                        End If
                        i3 += 1
                    End While
                Else
                    NoMoveSpecific = False
                End If
            Else
                GoTo Error1
            End If
        End If


        'Creates a desktop shortcuts if desired by the user
        If DesktopSC = True Then
            Dim shortcutName As String

            shortcutName = FullName.Substring(FullName.LastIndexOf("\") + 1, FullName.Length - FullName.LastIndexOf("\") - 5)

            If shortcutName.Substring(shortcutName.Length - 1, 1) = "." Then
                shortcutName = shortcutName.Substring(0, shortcutName.Length - 1)
            End If

            Dim TargetName As String = shortcutName
            'IWsh is the project "add refrence" that you add from the package dorm(COM)
            Dim objShell As WshShell = New WshShellClass

            Dim objShortcut1 As WshShortcut = objShell.CreateShortcut(GetFolderPath(SpecialFolder.Desktop) & "\" & TargetName & ".lnk")

            'If the application cannot run in its current location then it will be moved to its backup location
            If NoMoveSpecific = True Then
                iniFileLoc = GetNoMovePath(iniFileLoc, pathname)
            End If
            objShortcut1.TargetPath = iniFileLoc
            'If the file has an argument then it will add it to the shortcut
            If Not Args = "" Then
                objShortcut1.Arguments = Chr(34) & Args & Chr(34)
            End If

            'Gives the new shortcut the icon location
            If Not Icon = "" Then
                objShortcut1.IconLocation = Icon
            End If

            'Saves shortcut
            objShortcut1.Save()
        End If

        If RunApp = True Then
            Dim proc1 As New Process
            proc1.StartInfo.FileName = iniFileLoc
            proc1.Start()
        End If

        RestoreComplete = True
        Exit Sub
Error1:
        MsgBox("Restore Failed, either the program already exists on your machine, you are missing a require program or the source files cannot be found")
    End Sub

    Public Function GetNoMovePath(ByVal newpath As String, ByVal pathname As String)
        'Gets specific path information for the files that cannot be put in there original location
        Dim filepart As String
        Dim path As String = pathname.Substring(0, pathname.LastIndexOf("\"))
        Dim tempIndex As Integer = newpath.Length
        tempIndex = newpath.LastIndexOf("\", tempIndex)
        filepart = newpath.Substring(tempIndex, newpath.Length - tempIndex)
        While Not File.Exists(path & filepart)
            tempIndex -= 1
            tempIndex = newpath.LastIndexOf("\", tempIndex)
            If tempIndex < 0 Then Return newpath
            filepart = newpath.Substring(tempIndex, newpath.Length - tempIndex)
        End While
        Return path & filepart
    End Function

    Public Sub CommandCopy(ByVal CommandName As String, ByVal InfoArg As String, ByVal Path As String)
        Dim tempDir As String = CommandName.Substring(CommandName.IndexOf(" ") + 1, CommandName.Length - CommandName.IndexOf(" ") - 1)
        If tempDir.Substring(0, 1) = "\" Then
            tempDir = Path.Substring(0, Path.LastIndexOf("\")) & tempDir
        End If
        If tempDir.Substring(tempDir.Length - 1, 1) = "\" Then
            RecursiveC(tempDir, InfoArg, tempDir)
        Else
            Dim tempName As String = CommandName.Substring(5, CommandName.Length - 5)
            tempName = tempName.Substring(tempName.LastIndexOf("\") + 1, tempName.Length - tempName.LastIndexOf("\") - 1)

            Dim i As Integer
            Dim tempOb As Object = InfoArg
            Dim a1 As String
            i = tempOb.LastIndexOf("\")
            If Not i = -1 Then
                tempOb = tempOb.Substring(0, i + 1)
                a1 = tempOb
                i = a1.IndexOf("\")
                While Not i = -1
                    tempOb = a1.Substring(0, i)

                    If IO.Directory.Exists(tempOb) = False Then
                        IO.Directory.CreateDirectory(tempOb)
                    End If
                    i = a1.IndexOf("\", i + 1)

                End While
            End If
            File.Copy(tempDir, InfoArg & tempName)
        End If
    End Sub
    Private Function RecursiveC(ByVal strPath As String, ByVal location As String, ByVal OrigPath As String)
        '(Copy Part)Copys Recursivly to Copy array
        Dim oDir As New IO.DirectoryInfo(strPath)
        Dim files() As FileInfo = oDir.GetFiles
        Dim i As Integer

        'Add each files found into the listbox
        For i = 0 To files.Length - 1
            InsertArrayElement(Of String)(CopyFiles, CopyFiles.Length, strPath & files(i).Name.ToString)
        Next
        Dim dirs() As DirectoryInfo = oDir.GetDirectories
        'Keep going for each directory
        For i = 0 To dirs.Length - 1
            If strPath.LastIndexOf("\") <> (strPath.Length - 1) Then strPath = strPath & "\"
            InsertArrayElement(Of String)(CopyFiles, CopyFiles.Length, strPath & dirs(i).Name.ToString & "\")
            If strPath.Substring((strPath.Length - 1), 1) = "\" Then
                strPath = strPath.Substring(0, strPath.Length - 1)
            End If
            RecursiveC(dirs(i), 1, strPath, location, OrigPath)
        Next
        CopyOverFiles(location, OrigPath)

    End Function
    Private Function RecursiveC(ByVal oDir As System.IO.DirectoryInfo, ByVal intLevel As Integer, ByVal strpath As String, ByVal location As String, ByVal OrigPath As String)
        'For copy part
        Dim files() As FileInfo = oDir.GetFiles
        Dim i As Integer
        For i = 0 To files.Length - 1
            InsertArrayElement(Of String)(CopyFiles, CopyFiles.Length, strpath & "\" & oDir.Name & "\" & files(i).Name.ToString)
        Next
        Dim dirs() As DirectoryInfo = oDir.GetDirectories
        For i = 0 To dirs.Length - 1
            InsertArrayElement(Of String)(CopyFiles, CopyFiles.Length, strpath & "\" & oDir.Name & "\" & dirs(i).Name.ToString & "\")
            RecursiveC(dirs(i), intLevel + 1, strpath & "\" & oDir.Name, location, OrigPath)

        Next
    End Function
    Public Sub CopyOverFiles(ByVal location As String, ByVal OrigPath As String)

        'Make unmodified path
        If IO.Directory.Exists(location) = False Then
            IO.Directory.CreateDirectory(location)
        End If

        Dim tempCopy As New List(Of String)
        tempCopy.AddRange(CopyFiles)
        For i As Integer = 0 To tempCopy.Count() - 1
            Dim tempString As String = tempCopy(i)
            If (tempString <> "") Then
                tempString = tempString.Substring(OrigPath.Length, tempString.Length - OrigPath.Length)
                If UserFiles = False Then
                    If tempString.Length > 23 Then
                        If tempString.Substring(0, 22) = "Documents and Settings" Then
                            Continue For
                        End If
                    End If
                    If tempString.Length > 6 Then
                        If tempString.Substring(0, 5) = "Users" Then
                            Continue For
                        End If
                    End If
                End If
                If tempString.Length > 5 Then
                    If (tempString.Substring(tempString.Length - 5, 5) = ".rapx") Then
                        Continue For
                    End If
                End If
                Dim newTempString As String = tempString
                Dim i2 As Integer = tempString.LastIndexOf("\")
                If i2 <> -1 Then
                    tempString = tempString.Substring(0, i2 + 1)

                    Dim a1 As String
                    a1 = tempString
                    i2 = a1.IndexOf("\")
                    While Not i2 = -1
                        tempString = a1.Substring(0, i2)

                        If IO.Directory.Exists(location & tempString) = False Then
                            IO.Directory.CreateDirectory(location & tempString)
                        End If
                        i2 = a1.IndexOf("\", i2 + 1)

                    End While
                End If
                If Not (newTempString.Substring(newTempString.Length - 1, 1) = "\") Then
                    File.Copy(tempCopy(i), location & newTempString, True)
                End If
            End If
        Next
        CopyFiles = BlankArray
    End Sub
#End Region
    Private Sub RestoreEnable_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Enable.Tick

        If CheckedListBox1.CheckedItems.Count > 0 Then
            Button3.Enabled = True
        Else
            Button3.Enabled = False
        End If

        Dim i As Integer
        Dim CheckedCount As Integer = 0
        For Each i In CheckedListBox1.CheckedIndices
            CheckedCount += 1
        Next
        If CheckedCount > 1 Then
            RunApp = False
            LoadSettings()
        End If

    End Sub
    Public Sub TerminateMe()
        For Each myProcess As Process In System.Diagnostics.Process.GetProcesses
            If myProcess.ProcessName & ".exe" = Path.GetFileName(Application.ExecutablePath) AndAlso myProcess.Id = Process.GetCurrentProcess.Id Then
                myProcess.Kill()
                myProcess.Close()
            End If
        Next
        Application.Exit() 'End
    End Sub
End Class
