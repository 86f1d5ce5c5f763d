''' <summary>
''' Decodes hex text that holds 7-bit packed characters into a readable string, either for the
''' message body in HData or for the sender in HSender. getSmsEn and getSenderEn pass the shared
''' field to ConvertToEnglish. ConvertToEnglish turns each hex pair into eight binary digits through
''' ByteToBinary, regroups those octets into 7-bit items and maps each item to a character through
''' getChr. Callers must set the module-level fields before they call either getter. msgType decides
''' whether the body's first seven items are dropped.
''' </summary>
Module modSMS
    ''' <summary>
    ''' Both fields are Strings of hex digit pairs. Nothing shown here sets them, so callers assign
    ''' them before calling getSmsEn or getSenderEn.
    ''' </summary>
    Public HData, HSender As String
    ''' <summary>
    ''' Only ConvertToEnglish reads this. The value 64 makes body decoding skip its first seven
    ''' items.
    ''' </summary>
    Public msgType As Integer
    ''' <summary>
    ''' Builds the digits by dividing by 2 again and again and putting each remainder in front, then
    ''' pads on the left to eight digits. For example, 5 gives "1", then 2 gives "01", then 1 gives
    ''' "101" and the loop stops, which is padded to "00000101".
    ''' </summary>
    Public Function ByteToBinary(ByVal Dec As Byte) As String   ' byte daqiq 8 bit lazimdir
        Dim X As Byte
        Dim BinIn As String
        X = Dec
        Do
            BinIn = CStr(X Mod 2) & BinIn
            ' Stopping at a quotient of 0 or 1 makes an input of 0 give "0" instead of looping
            ' forever. The padding adds the missing leading zeros.
            If X = 1 Or X = 0 Then
                Exit Do
            End If
            X = X \ 2
        Loop
        BinIn = BinIn.PadLeft(8, "0"c)
        Return BinIn
    End Function
    ''' <summary>
    ''' Passes convType 1, the only call shown that lets the msgType skip apply.
    ''' </summary>
    Public Function getSmsEn() As String
        Return ConvertToEnglish(HData, 1)
    End Function
    ''' <summary>
    ''' Passes convType 2, so sender text never has leading items skipped.
    ''' </summary>
    Public Function getSenderEn() As String
        Return ConvertToEnglish(HSender, 2)
    End Function
    ''' <summary>
    ''' data must have an even number of hex digits, because with an odd count the last Substring(i,
    ''' 2) runs past the end and throws.
    ''' </summary>
    Public Function ConvertToEnglish(ByVal data As String, ByVal convType As Integer)
        Dim p As Integer = 0, binField, tmpBin, left7, firstSplit() As String, fdata As String, y As Integer
        For i As Integer = p To data.Length - 1 Step 2
            ' Each octet is stored as eight binary digits followed by Chr(1) as a separator. The
            ' trailing separator makes the Split below end with an empty element.
            binField = binField & ByteToBinary(Val("&H" & data.Substring(i, 2))) & Chr(1)
        Next
        firstSplit = binField.Split(Chr(1))
        tmpBin = ""
        left7 = ""
        ' y is the octet's position within a group of seven, from 1 to 7. The octet at position y
        ' gives its low 8 - y bits to the current item, and its high y bits carry over to the next
        ' item.
        y = 1
        ' The final empty element of firstSplit flushes any leftover carry as a shorter item,
        ' which matches no Case in getChr.
        For i As Integer = 0 To firstSplit.Length - 1
            ' An item is this octet's low bits followed by the bits carried from the previous
            ' octet, so a full octet always yields seven digits. For example, at y = 2 the low six
            ' bits of the second octet are joined to the single high bit of the first.
            left7 = left7 & Mid(firstSplit(i), y + 1) & tmpBin & Chr(1)
            tmpBin = Left(firstSplit(i), y)
            ' After the seventh octet the carry is itself seven bits long, so it is written out as
            ' an extra item and the cycle restarts. Seven octets therefore give eight items.
            If y = 7 Then
                left7 = left7 & tmpBin & Chr(1)
                tmpBin = ""
                y = 1
            Else
                y = y + 1
            End If

        Next
        ' This split also ends with an empty element, which, like any short item, matches no Case
        ' in getChr.
        firstSplit = left7.Split(Chr(1))
        Dim begFrom As Integer
        ' The first seven decoded items are left out only when decoding the body with msgType 64.
        If msgType = 64 And convType = 1 Then
            begFrom = 7
        Else
            begFrom = 0
        End If

        For i As Integer = begFrom To firstSplit.Length - 1
            fdata += getChr(firstSplit(i))
        Next
        ' Trim removes leading and trailing white space, including decoded spaces and control
        ' characters 9 to 13 at either end.
        Return fdata.Trim
    End Function
    ''' <summary>
    ''' Puts a 0 in front of a seven-digit item to make an eight-digit pattern and returns the
    ''' character with that code. For example, "1000001" becomes "01000001" and returns "A". Items
    ''' longer or shorter than seven digits, and patterns above "z", match no Case and return no
    ''' value.
    ''' </summary>
    Private Function getChr(ByVal binary As String)
        Dim fByte As String = "0" & binary
        Select Case fByte
            ' An item of all zeros exits without a value, the same as an unmatched pattern.
            Case "00000000"
                Exit Function
            Case "00000001"
                Return Chr(1)
            Case "00000010"
                Return Chr(2)
            Case "00000011"
                Return Chr(3)
            Case "00000100"
                Return Chr(4)
            Case "00000101"
                Return Chr(5)
            Case "00000110"
                Return Chr(6)
            Case "00000111"
                Return Chr(7)
            Case "00001000"
                Return Chr(8)
            Case "00001001"
                Return Chr(9)
            Case "00001010"
                Return Chr(10)
            Case "00001011"
                Return Chr(11)
            Case "00001100"
                Return Chr(12)
            Case "00001101"
                Return Chr(13)
            Case "00001110"
                Return Chr(14)
            Case "00001111"
                Return Chr(15)
            Case "00010000"
                Return Chr(16)
            Case "00010001"
                Return Chr(17)
            Case "00010010"
                Return Chr(18)
            Case "00010011"
                Return Chr(19)
            Case "00010100"
                Return Chr(20)
            Case "00010101"
                Return Chr(21)
            Case "00010110"
                Return Chr(22)
            Case "00010111"
                Return Chr(23)
            Case "00011000"
                Return Chr(24)
            Case "00011001"
                Return Chr(25)
            Case "00011010"
                Return Chr(26)
            Case "00011011"
                Return Chr(27)
            Case "00011100"
                Return Chr(28)
            Case "00011101"
                Return Chr(29)
            Case "00011110"
                Return Chr(30)
            Case "00011111"
                Return Chr(31)
            Case "00100000"
                Return Chr(32)
            Case "00100001"
                Return "!"
            Case "00100010"
                Return """"
            Case "00100011"
                Return "#"
            Case "00100100"
                Return "$"
            Case "00100101"
                Return "%"
            Case "00100110"
                Return "&"
            Case "00100111"
                Return "'"
            Case "00101000"
                Return "("
            Case "00101001"
                Return ")"
            Case "00101010"
                Return "*"
            Case "00101011"
                Return "+"
            Case "00101100"
                Return ","
            Case "00101101"
                Return "-"
            Case "00101110"
                Return "."
            Case "00101111"
                Return "/"
            Case "00110000"
                Return "0"
            Case "00110001"
                Return "1"
            Case "00110010"
                Return "2"
            Case "00110011"
                Return "3"
            Case "00110100"
                Return "4"
            Case "00110101"
                Return "5"
            Case "00110110"
                Return "6"
            Case "00110111"
                Return "7"
            Case "00111000"
                Return "8"
            Case "00111001"
                Return "9"
            Case "00111010"
                Return ":"
            Case "00111011"
                Return ";"
            Case "00111100"
                Return "<"
            Case "00111101"
                Return "="
            Case "00111110"
                Return ">"
            Case "00111111"
                Return "?"
            Case "01000000"
                Return "@"
            Case "01000001"
                Return "A"
            Case "01000010"
                Return "B"
            Case "01000011"
                Return "C"
            Case "01000100"
                Return "D"
            Case "01000101"
                Return "E"
            Case "01000110"
                Return "F"
            Case "01000111"
                Return "G"
            Case "01001000"
                Return "H"
            Case "01001001"
                Return "I"
            Case "01001010"
                Return "J"
            Case "01001011"
                Return "K"
            Case "01001100"
                Return "L"
            Case "01001101"
                Return "M"
            Case "01001110"
                Return "N"
            Case "01001111"
                Return "O"
            Case "01010000"
                Return "P"
            Case "01010001"
                Return "Q"
            Case "01010010"
                Return "R"
            Case "01010011"
                Return "S"
            Case "01010100"
                Return "T"
            Case "01010101"
                Return "U"
            Case "01010110"
                Return "V"
            Case "01010111"
                Return "W"
            Case "01011000"
                Return "X"
            Case "01011001"
                Return "Y"
            Case "01011010"
                Return "Z"
            Case "01011011"
                Return "["
            Case "01011100"
                Return "\"
            Case "01011101"
                Return "]"
            Case "01011110"
                Return "^"
            Case "01011111"
                Return "_"
            Case "01100000"
                Return "`"
            Case "01100001"
                Return "a"
            Case "01100010"
                Return "b"
            Case "01100011"
                Return "c"
            Case "01100100"
                Return "d"
            Case "01100101"
                Return "e"
            Case "01100110"
                Return "f"
            Case "01100111"
                Return "g"
            Case "01101000"
                Return "h"
            Case "01101001"
                Return "i"
            Case "01101010"
                Return "j"
            Case "01101011"
                Return "k"
            Case "01101100"
                Return "l"
            Case "01101101"
                Return "m"
            Case "01101110"
                Return "n"
            Case "01101111"
                Return "o"
            Case "01110000"
                Return "p"
            Case "01110001"
                Return "q"
            Case "01110010"
                Return "r"
            Case "01110011"
                Return "s"
            Case "01110100"
                Return "t"
            Case "01110101"
                Return "u"
            Case "01110110"
                Return "v"
            Case "01110111"
                Return "w"
            Case "01111000"
                Return "x"
            Case "01111001"
                Return "y"
            Case "01111010"
                Return "z"
        End Select

    End Function
End Module
