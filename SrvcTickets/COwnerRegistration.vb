''' <summary>
''' Turns a registered name and an application string into a 16-character key, and checks a key by
''' building it again and comparing. Both methods hash the upper-cased name joined to the
''' application string, so the name's letter case does not change the key.
''' </summary>
Friend Class COwnerRegistration
    Const VALID_CHARS = "0123456789ABCDEFGHJKLMNPQRTUVWXY"
    Const RANDOM_LOWER = 0
    Const RANDOM_UPPER = 31
    Function GenerateKey(ByRef sRegisteredName As String, ByRef sAppChars As String) As String
        Dim lRnd, nCnt As Integer
        Dim sHash As String
        Dim sKey As String

        With New CMD5
            sHash = .MD5(UCase(sRegisteredName) & sAppChars)
        End With

        sKey = ""
        For nCnt = 1 To 16
            ' Each hex pair becomes 0-255, and Mod 32 turns it into an index into the 32-character
            ' alphabet; for example, "FF" gives 255 Mod 32 = 31, which picks "Y".
            lRnd = CInt("&H" & Mid$(sHash, nCnt * 2 - 1, 2)) Mod (RANDOM_UPPER - RANDOM_LOWER + 1)
            sKey = sKey & Mid$(VALID_CHARS, lRnd + 1, 1)
        Next

        GenerateKey = sKey

    End Function

    Function IsKeyOK(ByRef sKey As String, ByRef sRegisteredName As String, ByRef sAppChars As String) As Boolean
        Dim lRnd, nCnt As Integer
        Dim sHash As String
        Dim sTempKey As String

        With New CMD5
            sHash = .MD5(UCase(sRegisteredName) & sAppChars)
        End With

        sTempKey = ""
        For nCnt = 1 To 16
            ' This loop must stay identical to GenerateKey's, or keys it issued will no longer
            ' match.
            lRnd = CInt("&H" & Mid$(sHash, nCnt * 2 - 1, 2)) Mod (RANDOM_UPPER - RANDOM_LOWER + 1)
            sTempKey = sTempKey & Mid$(VALID_CHARS, lRnd + 1, 1)
        Next

        IsKeyOK = (sTempKey = sKey)

    End Function
End Class
