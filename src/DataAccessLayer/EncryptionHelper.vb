Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Namespace DataAccessLayer
Friend NotInheritable Class EncryptionHelper

    Private Shared Function DeriveKey(ByVal password As Integer) As Byte()
        If password <= 0 Then Throw New ArgumentOutOfRangeException("password")

        ' Note 1: AES (the standard) specifies 128-, 192-, and 256-bit
        ' symmetric key sizes. Because a key must be symmetric, a
        ' shared secret is required to encrypt and decrypt data.
        ' The logic below derives a 128-bit key.

        ' Note 2: The password (used as part of the salt below) will be stored
        ' as an integer.  An integer is 32 bits (4 bytes).  That's less than 32
        ' characters. Therefore, additional salt is necessary.

        Dim initialBytes As Byte() = BitConverter.GetBytes(password)
        Dim additionalSalt As Byte() = New Byte() {0, 0, 0, 0, 0, 0, 0, 0, 0}
        Dim saltedPassword As Byte() = New Byte(initialBytes.Length + additionalSalt.Length) {}

        Array.Copy(initialBytes, saltedPassword, initialBytes.Length)
        Array.Copy(additionalSalt, 0, saltedPassword, initialBytes.Length, additionalSalt.Length)

        ' Clear sensitive data from memory
        ClearBytes(additionalSalt)

        Dim saltedKey As Byte() = (New MD5CryptoServiceProvider).ComputeHash(saltedPassword)

        Return saltedKey
    End Function

    Friend Shared Function Encrypt(ByVal plainTextData As Byte(), ByVal key As Integer) As Byte()
        If plainTextData Is Nothing OrElse plainTextData.Length = 0 Then Throw New ArgumentNullException("plainTextData")
        If key <= 0 Then Throw New ArgumentOutOfRangeException("key")

        Dim encryptedData As Byte() = Nothing
        Dim aesKey As Byte() = Nothing
        Dim aes As RijndaelManaged = New RijndaelManaged '' AES is the successor to DES

        Try
            Using ms As New MemoryStream
                aesKey = DeriveKey(key)

                Using encryptor As ICryptoTransform = aes.CreateEncryptor(aesKey, New Byte(15) {})
                    Using cs As CryptoStream = New CryptoStream(ms, encryptor, CryptoStreamMode.Write)
                        Using sw As StreamWriter = New StreamWriter(cs)
                            '' Because the data being encrypted is not a string,
                            '' convert the data to a Base64 string so that the
                            '' data will not lose any information when encoded.
                            sw.Write(Convert.ToBase64String(plainTextData))
                            sw.Close()
                        End Using

                        cs.Close()
                    End Using
                End Using

                ms.Close()
                encryptedData = ms.ToArray
            End Using
        Catch ex As Exception
            '' This should never happen. Debugging purposes only.
            Throw New CryptographicException("An unexpected error occurred encrypting data.", ex)
        Finally
            If Not aesKey Is Nothing Then ClearBytes(aesKey)
            If Not aes Is Nothing Then aes.Clear()
        End Try

        Return encryptedData
    End Function

    Friend Shared Function Decrypt(ByVal encryptedData As Byte(), ByVal key As Integer) As String
        If encryptedData Is Nothing OrElse encryptedData.Length = 0 Then Throw New ArgumentNullException("encryptedData")
        If key <= 0 Then Throw New ArgumentOutOfRangeException("key")

        Dim unencryptedData As Byte() = Nothing
        Dim aesKey As Byte() = Nothing
        Dim aes As RijndaelManaged = New RijndaelManaged '' AES is the successor to DES

        Try
            Using ms As New MemoryStream(encryptedData)
                aesKey = DeriveKey(key)

                Using decryptor As ICryptoTransform = aes.CreateDecryptor(aesKey, New Byte(15) {})
                    Using cs As CryptoStream = New CryptoStream(ms, decryptor, CryptoStreamMode.Read)
                        Using sr As New StreamReader(cs)
                            '' Because the original value was not a string,
                            '' it was converted into a Base64 string.
                            '' Switch back again to get the value.
                            '' NOTE: After reading from a crypto stream,
                            '' do NOT clear the returned byte array.
                            unencryptedData = Convert.FromBase64String(sr.ReadToEnd)
                            sr.Close()
                        End Using

                        cs.Close()
                    End Using
                End Using

                ms.Close()
            End Using
        Catch ex As Exception
            '' This should never happen. Debugging purposes only.
            Throw New CryptographicException("An unexpected error occurred decrypting data.", ex)
        Finally
            If Not aesKey Is Nothing Then ClearBytes(aesKey)
            If Not aes Is Nothing Then aes.Clear()
        End Try

        Return Encoding.UTF8.GetString(unencryptedData)
    End Function

    Friend Shared Sub ClearBytes(ByVal buffer As Byte())
        If Not buffer Is Nothing Then
            For i As Integer = 0 To buffer.Length - 1
                buffer(i) = 0
            Next
        End If
    End Sub
End Class
End Namespace
