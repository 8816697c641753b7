'The program's forms share one desktop, one current folder and one licence: the tests run one at a time
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

'Answers the modal boxes the program shows while a test runs, so that none waits for a person:
'a message box is noted and closed, an InputBox is noted and answered with Answer,
'a folder dialog chooses Folder (or is cancelled while Folder is Nothing)
Friend Class Boxes
    Implements IDisposable
    Public ReadOnly Texts As New List(Of String)
    Public Answer As String = ""
    Public Folder As String = Nothing
    Private WithEvents Ticker As New Timer With {.Interval = 50, .Enabled = True}

    Private Sub Ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Ticker.Tick
        Const Hidden = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList()
            Dim message = box.GetType().GetField("msgbox_text", Hidden)
            Dim dialog = TryCast(box.GetType().GetField("owner", Hidden)?.GetValue(box), FolderBrowserDialog)
            If message IsNot Nothing Then
                Texts.Add(message.GetValue(box))
                box.Close()
            ElseIf dialog IsNot Nothing Then
                If Folder IsNot Nothing Then dialog.SelectedPath = Folder
                Press(box, If(Folder Is Nothing, "Cancel", "OK"))
            Else
                Texts.Add(box.Controls.OfType(Of Label)().First().Text)
                box.Controls.OfType(Of TextBox)().First().Text = Answer
                Press(box, "OK")
            End If
        Next
    End Sub
    Private Shared Sub Press(ByVal box As Form, ByVal text As String)
        box.Controls.OfType(Of Button)().First(Function(b) b.Text = text).PerformClick()
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        Ticker.Dispose()
    End Sub
End Class

'Folders of a test's own: the program's folder, captures, a system drive
Friend Module Folders
    ReadOnly BuildDir As String = AppDomain.CurrentDomain.BaseDirectory

    Function NewFolder() As String
        Dim dir = Path.Combine(Path.GetTempPath(), "rapp-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Return dir
    End Function

    'A program folder holding copies of the program and its stand-ins
    Function ProgramFolder() As String
        Dim dir = NewFolder()
        For Each file In Directory.GetFiles(BuildDir).Where(Function(f) f.Contains(".exe") OrElse Path.GetFileName(f).StartsWith("System.") OrElse f.EndsWith("IWshRuntimeLibrary.dll"))
            IO.File.Copy(file, Path.Combine(dir, Path.GetFileName(file)))
        Next
        Return dir
    End Function

    'Form1 as the program makes it, with dir as the program's folder; the licence is read again when it is shown
    Function NewForm1(ByVal dir As String) As Form1
        Security.Loaded = False
        CommandArgs = ""
        Return New Form1 With {.ExecuteDir = dir, .FileLocation = dir}
    End Function

    Function ShowForm1(ByVal dir As String) As Form1
        Dim form = NewForm1(dir)
        form.Show()
        Return form
    End Function

    'Writes the lines to the file, making its folder
    Sub WriteFile(ByVal file As String, ParamArray lines() As String)
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        IO.File.WriteAllLines(file, lines)
    End Sub

    'Writes the licence file as the program does after the given number of runs, unregistered
    Sub WriteRuns(ByVal dir As String, ByVal runs As Long)
        WriteFile(Path.Combine(dir, "reg.dat"), Encrypt(runs), "", "")
    End Sub

    Function RunsIn(ByVal dir As String) As Long
        Return Decrypt(IO.File.ReadAllLines(Path.Combine(dir, "reg.dat"))(0))
    End Function
End Module
