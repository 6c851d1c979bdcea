Imports System.Security.Cryptography
Imports System.Text

Public Class Crypto
    ''' <summary>
    ''' Encodes the text as UTF-8, encrypts it with Triple DES in ECB mode with PKCS7 padding, and
    ''' returns the bytes as hyphen-separated hex pairs such as "3F-A0"; Decrypt expects exactly
    ''' that shape.
    ''' </summary>
    Public Shared Function Encrypt(ByVal toEncrypt As String, useHashing As String, Key As String) As String
        Dim keyArray As Byte()
        Dim toEncryptArray As Byte() = UTF8Encoding.UTF8.GetBytes(toEncrypt)


        ' Any useHashing value other than Nothing selects the MD5 branch, even the text "false";
        ' only Nothing uses the raw key bytes.
        If Not IsNothing(useHashing) Then
            Dim hashmd5 As New MD5CryptoServiceProvider()
            keyArray = hashmd5.ComputeHash(UTF8Encoding.UTF8.GetBytes(Key))
            hashmd5.Clear()
        Else
            ' Without hashing, the UTF-8 key must be 16 or 24 bytes long, or the Key assignment
            ' below throws.
            keyArray = UTF8Encoding.UTF8.GetBytes(Key)
        End If

        Dim tdes As New TripleDESCryptoServiceProvider()
        tdes.Key = keyArray
        tdes.Mode = CipherMode.ECB
        tdes.Padding = PaddingMode.PKCS7

        Dim cTransform As ICryptoTransform = tdes.CreateEncryptor()
        ' PKCS7 always adds padding, so an 8-byte input becomes 16 bytes of ciphertext and an
        ' empty input becomes 8 bytes.
        Dim resultArray As Byte() = cTransform.TransformFinalBlock(toEncryptArray, 0, toEncryptArray.Length)
        tdes.Clear()
        Return BitConverter.ToString(resultArray)

    End Function

    Public Shared Function Decrypt(encData As String, useHashing As String, Key As String) As String
        ' Splitting on hyphens and parsing each pair as hex reverses the BitConverter.ToString
        ' format that Encrypt returns.
        Dim sp() As String = encData.Split("-")
        Dim toEncryptArray As Byte() = New Byte(sp.Count - 1) {}
        For a As Integer = 0 To sp.Count - 1
            toEncryptArray(a) = Byte.Parse(sp(a), Globalization.NumberStyles.HexNumber)
        Next
        Dim keyArray As Byte()

        If Not IsNothing(useHashing) Then
            Try
                Dim hashmd5 As New MD5CryptoServiceProvider()
                keyArray = hashmd5.ComputeHash(UTF8Encoding.UTF8.GetBytes(Key))
                hashmd5.Clear()
            Catch ex As Exception

            End Try
        Else
            keyArray = UTF8Encoding.UTF8.GetBytes(Key)
        End If

        Dim tdes As New TripleDESCryptoServiceProvider()
        tdes.Key = keyArray
        tdes.Mode = CipherMode.ECB
        tdes.Padding = PaddingMode.PKCS7

        Dim cTransform As ICryptoTransform = tdes.CreateDecryptor()
        Dim resultArray As Byte() = cTransform.TransformFinalBlock(toEncryptArray, 0, toEncryptArray.Length)
        tdes.Clear()
        Return UTF8Encoding.UTF8.GetString(resultArray)

    End Function
End Class
