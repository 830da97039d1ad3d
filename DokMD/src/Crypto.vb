''' <summary>
''' Encrypts or decrypts text by adding or subtracting, for each character, the code of the
''' upper-cased password character at index (i Mod length)+1, keeping the low eight bits; an empty
''' password returns the text unchanged. Example: text "A" (65) with password "ab" uses index 2,
''' which is "B" (66), so 65+66 gives 131, and 131-66 restores 65.
''' </summary>
Module Crypto
    Public Function EncryptText(ByVal strText As String, ByVal strPwd As String)

        Dim i As Integer, c As Integer, strEncrypted As String

        strPwd = UCase(strPwd)

        If Len(strPwd) = 0 Then
            strEncrypted = strText
        Else
            For i = 1 To Len(strText)
                c = Asc(Mid(strText, i, 1))
                c = c + Asc(Mid(strPwd, (i Mod Len(strPwd)) + 1, 1))
                strEncrypted = strEncrypted & Chr(c And 255)
            Next
        End If

        EncryptText = strEncrypted

    End Function

    Public Function DecryptText(ByVal strText As String, ByVal strPwd As String)

        Dim i As Integer, c As Integer, strDecrypted As String

        strPwd = UCase(strPwd)

        If Len(strPwd) = 0 Then
            strDecrypted = strText
        Else
            For i = 1 To Len(strText)
                c = Asc(Mid(strText, i, 1))
                c = c - Asc(Mid(strPwd, (i Mod Len(strPwd)) + 1, 1))
                strDecrypted = strDecrypted & Chr(c And 255)
            Next
        End If

        DecryptText = strDecrypted

    End Function
End Module
