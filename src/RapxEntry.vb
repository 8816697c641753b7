'One command line of a .rapx script and the line of information after it
Public Structure RapxEntry
    Public Command As String
    Public Info As String
End Structure
