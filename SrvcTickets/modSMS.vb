' Decodes hex strings of packed 7-bit characters into plain text. ConvertToEnglish turns each hex
' pair into an 8-character bit string through ByteToBinary, regroups the bits into 7-bit values
' and maps each value through getChr to an ASCII character. getSmsEn and getSenderEn pass it the
' shared fields HData and HSender, so those fields and msgType must be set before either is
' called.
Imports Microsoft.VisualBasic
Imports System.Data.Common
Imports MySql.Data
Imports MySql.Data.MySqlClient


Module modSMS
	''' <summary>
	''' HData and HSender hold hex digit strings in which each pair of digits is one byte, so an odd
	''' length makes Substring throw inside ConvertToEnglish.
	''' </summary>
	Public HData As String
	Public HSender As String
	''' <summary>
	''' When this is 64, decoding HData drops its first seven decoded characters, while HSender is
	''' decoded in full.
	''' </summary>
	Public msgType As Integer

	''' <summary>
	''' Builds the bits by repeated Mod 2 and integer division, putting each remainder in front: 5
	''' gives "101", padded to "00000101". Stopping at 0 or 1 makes zero come out as "0" rather than
	''' an empty string.
	''' </summary>
	Function ByteToBinary(ByVal Dec As Byte) As String
		Dim Bin As String
		Do
			Bin = Dec Mod 2 & Bin
			If Dec = 1 Or Dec = 0 Then Exit Do
			Dec = Dec \ 2
		Loop
		Bin = Bin.PadLeft(8, "0")
		Return (Bin)
	End Function
	''' <summary>
	''' Any exception, such as one from odd-length HData, is swallowed, and the function then
	''' returns Nothing.
	''' </summary>
	Function getSmsEn() As String
		Try
			getSmsEn = ConvertToEnglish(HData, 1)
		Catch
		End Try
	End Function
	''' <summary>
	''' Unlike getSmsEn, this lets exceptions reach the caller.
	''' </summary>
	Function getSenderEn() As String
		getSenderEn = ConvertToEnglish(HSender, 2)
	End Function
	Function ConvertToEnglish(ByVal data As String, ByVal convType As Integer)
		Dim exData, oData As String
		Dim binBytes() As String
		Dim Half As String
		Dim fuBytes As String
		Dim OneByte As Integer
		Dim Strip As Integer
		Dim i, j, k As Integer
		' Every byte is followed by a Chr(1) separator, the last one included, so the Split below
		' yields one trailing empty element.
		For i = 0 To data.Length - 1 Step 2
			exData &= ByteToBinary(Val("&H" & data.Substring(i, 2))) & Chr(1)
		Next
		binBytes = exData.Split(Chr(1))
		Half = ""
		fuBytes = ""
		' OneByte is how many high bits of the current byte belong to the next character. It
		' cycles from 1 to 7, so every seven bytes carry eight characters.
		OneByte = 1 'Skip the first character
		For k = 0 To binBytes.Length - 1
			' A character is the current byte's low bits followed by the high bits carried from
			' the previous byte. For "C834", 11001000 gives 1001000 ('H') and carries "1", and
			' 00110100 gives 110100 & "1" = 1101001 ('i').
			fuBytes &= Mid(binBytes(k), OneByte + 1) & Half & Chr(1)
			Half = Left(binBytes(k), OneByte)
			' After the seventh byte of a cycle the carried seven bits already form a whole
			' character, so it is emitted and the cycle starts again.
			If OneByte = 7 Then
				fuBytes &= Half & Chr(1)
				Half = ""
				OneByte = 1
			Else
				OneByte += 1
			End If
		Next
		' The trailing empty element flushes any leftover carried bits as a short string, such as
		' "00" in the example, and getChr maps that to nothing.
		binBytes = fuBytes.Split(Chr(1))

		If msgType = 64 And convType = 1 Then
			Strip = 7
		Else
			Strip = 0
		End If
		' Strip skips leading decoded characters. If fewer exist than Strip, the loop does not run
		' and the result is empty.
		For j = Strip To binBytes.Length - 1
			oData += getChr(binBytes(j))
		Next
		' Trim drops whitespace at either end, including decoded spaces, tabs or line breaks.
		Return (oData.Trim)
	End Function
	'change binary to ASCII character
	Private Function getChr(ByVal binary As String)
		' Prefixing "0" lets each full 7-bit group match its 8-digit case. Shorter groups match no
		' case, and neither do 0 or values above 122. With no Case Else, all of these return
		' Nothing, which adds nothing to the text.
		Select Case "0" & binary
			Case "00000000"
			Case "00000001"
				getChr = Chr(1)
			Case "00000010"
				getChr = Chr(2)
			Case "00000011"
				getChr = Chr(3)
			Case "00000100"
				getChr = Chr(4)
			Case "00000101"
				getChr = Chr(5)
			Case "00000110"
				getChr = Chr(6)
			Case "00000111"
				getChr = Chr(7)
			Case "00001000"
				getChr = Chr(8)
			Case "00001001"
				getChr = Chr(9)
			Case "00001010"
				getChr = Chr(10)
			Case "00001011"
				getChr = Chr(11)
			Case "00001100"
				getChr = Chr(12)
			Case "00001101"
				getChr = Chr(13)
			Case "00001110"
				getChr = Chr(14)
			Case "00001111"
				getChr = Chr(15)
			Case "00010000"
				getChr = Chr(16)
			Case "00010001"
				getChr = Chr(17)
			Case "00010010"
				getChr = Chr(18)
			Case "00010011"
				getChr = Chr(19)
			Case "00010100"
				getChr = Chr(20)
			Case "00010101"
				getChr = Chr(21)
			Case "00010110"
				getChr = Chr(22)
			Case "00010111"
				getChr = Chr(23)
			Case "00011000"
				getChr = Chr(24)
			Case "00011001"
				getChr = Chr(25)
			Case "00011010"
				getChr = Chr(26)
			Case "00011011"
				getChr = Chr(27)
			Case "00011100"
				getChr = Chr(28)
			Case "00011101"
				getChr = Chr(29)
			Case "00011110"
				getChr = Chr(30)
			Case "00011111"
				getChr = Chr(31)
			Case "00100000"
				getChr = Chr(32)
			Case "00100001"
				getChr = "!"
			Case "00100010"
				getChr = """"
			Case "00100011"
				getChr = "#"
			Case "00100100"
				getChr = "$"
			Case "00100101"
				getChr = "%"
			Case "00100110"
				getChr = "&"
			Case "00100111"
				getChr = "'"
			Case "00101000"
				getChr = "("
			Case "00101001"
				getChr = ")"
			Case "00101010"
				getChr = "*"
			Case "00101011"
				getChr = "+"
			Case "00101100"
				getChr = ","
			Case "00101101"
				getChr = "-"
			Case "00101110"
				getChr = "."
			Case "00101111"
				getChr = "/"
			Case "00110000"
				getChr = "0"
			Case "00110001"
				getChr = "1"
			Case "00110010"
				getChr = "2"
			Case "00110011"
				getChr = "3"
			Case "00110100"
				getChr = "4"
			Case "00110101"
				getChr = "5"
			Case "00110110"
				getChr = "6"
			Case "00110111"
				getChr = "7"
			Case "00111000"
				getChr = "8"
			Case "00111001"
				getChr = "9"
			Case "00111010"
				getChr = ":"
			Case "00111011"
				getChr = ";"
			Case "00111100"
				getChr = "<"
			Case "00111101"
				getChr = "="
			Case "00111110"
				getChr = ">"
			Case "00111111"
				getChr = "?"
			Case "01000000"
				getChr = "@"
			Case "01000001"
				getChr = "A"
			Case "01000010"
				getChr = "B"
			Case "01000011"
				getChr = "C"
			Case "01000100"
				getChr = "D"
			Case "01000101"
				getChr = "E"
			Case "01000110"
				getChr = "F"
			Case "01000111"
				getChr = "G"
			Case "01001000"
				getChr = "H"
			Case "01001001"
				getChr = "I"
			Case "01001010"
				getChr = "J"
			Case "01001011"
				getChr = "K"
			Case "01001100"
				getChr = "L"
			Case "01001101"
				getChr = "M"
			Case "01001110"
				getChr = "N"
			Case "01001111"
				getChr = "O"
			Case "01010000"
				getChr = "P"
			Case "01010001"
				getChr = "Q"
			Case "01010010"
				getChr = "R"
			Case "01010011"
				getChr = "S"
			Case "01010100"
				getChr = "T"
			Case "01010101"
				getChr = "U"
			Case "01010110"
				getChr = "V"
			Case "01010111"
				getChr = "W"
			Case "01011000"
				getChr = "X"
			Case "01011001"
				getChr = "Y"
			Case "01011010"
				getChr = "Z"
			Case "01011011"
				getChr = "["
			Case "01011100"
				getChr = "\"
			Case "01011101"
				getChr = "]"
			Case "01011110"
				getChr = "^"
			Case "01011111"
				getChr = "_"
			Case "01100000"
				getChr = "`"
			Case "01100001"
				getChr = "a"
			Case "01100010"
				getChr = "b"
			Case "01100011"
				getChr = "c"
			Case "01100100"
				getChr = "d"
			Case "01100101"
				getChr = "e"
			Case "01100110"
				getChr = "f"
			Case "01100111"
				getChr = "g"
			Case "01101000"
				getChr = "h"
			Case "01101001"
				getChr = "i"
			Case "01101010"
				getChr = "j"
			Case "01101011"
				getChr = "k"
			Case "01101100"
				getChr = "l"
			Case "01101101"
				getChr = "m"
			Case "01101110"
				getChr = "n"
			Case "01101111"
				getChr = "o"
			Case "01110000"
				getChr = "p"
			Case "01110001"
				getChr = "q"
			Case "01110010"
				getChr = "r"
			Case "01110011"
				getChr = "s"
			Case "01110100"
				getChr = "t"
			Case "01110101"
				getChr = "u"
			Case "01110110"
				getChr = "v"
			Case "01110111"
				getChr = "w"
			Case "01111000"
				getChr = "x"
			Case "01111001"
				getChr = "y"
			Case "01111010"
				getChr = "z"
		End Select
	End Function
End Module
