''' <summary>
''' Symmetric encryption of short texts such as the service password. The AES key is the SHA-256
''' hash of the key given to New, and every call to EncryptData draws a new IV, so the same text
''' never gives the same result. The result is Base64 (IV first), which an INI line can hold.
''' </summary>
Public Class Crypt_class

    Private mbKey() As Byte

    Public Sub New(ByVal sKey As String)
        Using oSha As SHA256 = SHA256.Create()
            mbKey = oSha.ComputeHash(Encoding.UTF8.GetBytes(sKey))
        End Using
    End Sub

    '*************************************************************************************
    'PURPOSE:       To encrypt the specified text
    'RETURNS:       Base64 of the IV followed by the cipher text
    '*************************************************************************************
    Public Function EncryptData(ByVal sText As String) As String
        Using oAes As Aes = Aes.Create()
            oAes.Key = mbKey
            oAes.GenerateIV()
            Using oStream As New MemoryStream()
                oStream.Write(oAes.IV, 0, oAes.IV.Length)
                Using oCrypto As New CryptoStream(oStream, oAes.CreateEncryptor(), CryptoStreamMode.Write)
                    Dim bText() As Byte = Encoding.UTF8.GetBytes(sText)
                    oCrypto.Write(bText, 0, bText.Length)
                    oCrypto.FlushFinalBlock()
                    Return Convert.ToBase64String(oStream.ToArray())
                End Using
            End Using
        End Using
    End Function

    '*************************************************************************************
    'PURPOSE:       To decrypt what EncryptData gave
    'RETURNS:       The plain text; text that is not such data throws
    '*************************************************************************************
    Public Function DecryptData(ByVal sEncrypted As String) As String
        Dim bData() As Byte = Convert.FromBase64String(sEncrypted)
        Using oAes As Aes = Aes.Create()
            oAes.Key = mbKey
            Dim bIV(oAes.BlockSize \ 8 - 1) As Byte
            Array.Copy(bData, bIV, bIV.Length)
            oAes.IV = bIV
            Using oDecryptor As ICryptoTransform = oAes.CreateDecryptor()
                Dim bText() As Byte = oDecryptor.TransformFinalBlock(bData, bIV.Length, bData.Length - bIV.Length)
                Return Encoding.UTF8.GetString(bText)
            End Using
        End Using
    End Function

End Class
