''' <summary>
''' Turns a Long into a digit string and back again. Encrypt adds 5522, multiplies by escramble2,
''' then swaps each decimal digit through a fixed table. Decrypt applies the inverse table, parses
''' the digits, divides by escramble2 and subtracts 5522. The two tables must stay exact inverses of
''' each other, so any change to one mapping needs the matching change in the other.
''' </summary>
Module EncryptItems
    Public Function Encrypt(main As Long)
        ' main is passed ByVal, so reassigning it here leaves the caller's variable unchanged.
        main = (main + 5522) * escramble2
        Dim mainstr As String = CStr(main)
        Dim mainret As String
        Dim cntr As Integer = 0
        mainret = ""
        ' Each character is mapped on its own, so "120" becomes "275". Only the ten digits are
        ' mapped, and any other character, such as a minus sign, is left out of the result.
        Do While cntr < mainstr.Length
            If mainstr.Substring(cntr, 1) = "1" Then
                mainret = mainret & "2"
            ElseIf mainstr.Substring(cntr, 1) = "2" Then
                mainret = mainret & "7"
            ElseIf mainstr.Substring(cntr, 1) = "3" Then
                mainret = mainret & "3"
            ElseIf mainstr.Substring(cntr, 1) = "4" Then
                mainret = mainret & "0"
            ElseIf mainstr.Substring(cntr, 1) = "5" Then
                mainret = mainret & "9"
            ElseIf mainstr.Substring(cntr, 1) = "6" Then
                mainret = mainret & "1"
            ElseIf mainstr.Substring(cntr, 1) = "7" Then
                mainret = mainret & "4"
            ElseIf mainstr.Substring(cntr, 1) = "8" Then
                mainret = mainret & "6"
            ElseIf mainstr.Substring(cntr, 1) = "9" Then
                mainret = mainret & "8"
            ElseIf mainstr.Substring(cntr, 1) = "0" Then
                mainret = mainret & "5"
            End If
            cntr = cntr + 1
        Loop
        Return mainret
    End Function

    Public Function Decrypt(mainstr As String)
        Dim mainret As String
        Dim intMain As Long
        Dim cntr As Integer = 0
        mainret = ""
        ' Reverses Encrypt's table digit for digit, so "275" gives back "120".
        Do While cntr < mainstr.Length
            If mainstr.Substring(cntr, 1) = "1" Then
                mainret = mainret & "6"
            ElseIf mainstr.Substring(cntr, 1) = "2" Then
                mainret = mainret & "1"
            ElseIf mainstr.Substring(cntr, 1) = "3" Then
                mainret = mainret & "3"
            ElseIf mainstr.Substring(cntr, 1) = "4" Then
                mainret = mainret & "7"
            ElseIf mainstr.Substring(cntr, 1) = "5" Then
                mainret = mainret & "0"
            ElseIf mainstr.Substring(cntr, 1) = "6" Then
                mainret = mainret & "8"
            ElseIf mainstr.Substring(cntr, 1) = "7" Then
                mainret = mainret & "2"
            ElseIf mainstr.Substring(cntr, 1) = "8" Then
                mainret = mainret & "9"
            ElseIf mainstr.Substring(cntr, 1) = "9" Then
                mainret = mainret & "5"
            ElseIf mainstr.Substring(cntr, 1) = "0" Then
                mainret = mainret & "4"
            End If
            cntr = cntr + 1
        Loop

        intMain = CLng(mainret)
        ' Undoes Encrypt's arithmetic in reverse order: it divides by escramble2 first and only
        ' then removes the 5522 offset.
        intMain = (intMain / escramble2) - 5522
        Return intMain
    End Function

End Module
