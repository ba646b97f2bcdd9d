Public NotInheritable Class EncryptionHelper
    ''' <summary>
    ''' Basic Encryption Method
    ''' </summary>
    ''' <param name="Text">The string value</param>
    ''' <returns>string value or null</returns>
    ''' <remarks></remarks>
    Public Shared Function Encrypt(ByVal Text As String) As String
        Dim RndObj As New Random()
        If Text Is Nothing Then Return Nothing

        Dim Tmp As String = ""
        For I As Integer = Len(Text) To 1 Step -1
            Tmp &= Mid$(Text, I, 1)
        Next I

        Encrypt = ""
        For I As Integer = 1 To Len(Tmp)
            Encrypt &= Mid$(Tmp, I, 1).ToLower & Chr(RndObj.Next(48, 57)) & Chr(RndObj.Next(97, 122))
        Next I

    End Function
    ''' <summary>
    ''' Basic Decryption Method
    ''' </summary>
    ''' <param name="EncryptedText">The encrypted string value</param>
    ''' <returns>string value or null</returns>
    ''' <remarks></remarks>
    Public Shared Function Decrypt(ByVal EncryptedText As String) As String
        If EncryptedText Is Nothing Then Return Nothing

        Dim Tmp As String = ""
        For I As Integer = 1 To Len(EncryptedText) Step 3
            Tmp &= Mid$(EncryptedText, I, 1)
        Next I

        Decrypt = ""
        For I As Integer = Len(Tmp) To 1 Step -1
            Decrypt &= Mid$(Tmp, I, 1)
        Next I

    End Function

End Class
