'The licence: reg.dat beside the program holds the run count (written with Encrypt), the registered name and its key
Module Security
    Public Loaded As Boolean = False
    Public Const escramble2 As Long = 4637
    Const LicenceFile As String = "reg.dat", TrialRuns As Long = 50
    Dim RunCount As Long = 0, RegName As String = "", RegKey As String = ""
    'Reads the licence file
    Public Sub FileInfo()
        RunCount = 0
        RegName = ""
        RegKey = ""
        If IO.File.Exists(LicenceFile) Then
            Dim oReader As IO.StreamReader = IO.File.OpenText(LicenceFile)
            RunCount = Decrypt(oReader.ReadLine())
            RegName = oReader.ReadLine() & ""
            RegKey = oReader.ReadLine() & ""
            oReader.Close()
        End If
    End Sub
    'Counts one more run of the program
    Public Sub Times()
        RunCount += 1
        SaveInfo()
    End Sub
    'Answers "True" when registered, "die" once the trial runs are used up, else "False"
    Public Function CheckReg() As String
        If KeyFits(RegName, RegKey) Then Return "True"
        If RunCount >= TrialRuns Then Return "die"
        Return "False"
    End Function
    'The name the software is registered to
    Public Function GetInfo() As String
        Return RegName
    End Function
    'Registers the name when the key is right for it
    Public Function Register(ByVal name As String, ByVal key As String) As Boolean
        If Not KeyFits(name, key) Then Return False
        RegName = name
        RegKey = key
        SaveInfo()
        Return True
    End Function
    'A key fits a name that is not empty when it is Encrypt of the sum of the name's character codes
    Private Function KeyFits(ByVal name As String, ByVal key As String) As Boolean
        Dim sum As Long = 0
        For Each c As Char In name
            sum += AscW(c)
        Next
        Return name <> "" AndAlso key = Encrypt(sum)
    End Function
    Private Sub SaveInfo()
        Dim oWrite As IO.StreamWriter = IO.File.CreateText(LicenceFile)
        oWrite.WriteLine(Encrypt(RunCount))
        oWrite.WriteLine(RegName)
        oWrite.WriteLine(RegKey)
        oWrite.Close()
    End Sub
End Module
