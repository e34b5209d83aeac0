Imports System.Security.Cryptography
Imports System.IO
Imports System.Text

Module Encryption

    ''' <summary>
    ''' Encrypt and Decrypt read only their parameters, which shadow the shared fields of the same
    ''' names. Decrypt reverses Encrypt only when it gets the same pass phrase, salt, hash name,
    ''' iteration count, init vector and key size.
    ''' </summary>
    Public Class RijndaelSimple

        Public Shared passPhrase = "<pass-phrase>" '  // can be any string 
        Public Shared saltValue = "<salt-value>" '// can be any string 
        Public Shared hashAlgorithm = "MD5" '// can be "MD5" 
        Public Shared passwordIterations = 5 '// can be any number 
        Public Shared initVector = "<init-vector-16>" '// must be 16 bytes 
        ''' <summary>
        ''' Key size is in bits. It is divided by 8 to get the key length in bytes, so 256 gives 32,
        ''' 192 gives 24 and 128 gives 16.
        ''' </summary>
        Public Shared keySize = 256 '// can be 192 or 128 

        Public Shared Function Encrypt(ByVal plainText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String, ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String

            Dim initVectorBytes As Byte() = Encoding.ASCII.GetBytes(initVector)
            Dim saltValueBytes As Byte() = Encoding.ASCII.GetBytes(saltValue)
            ' The plain text is encoded as UTF-8, while the salt and init vector use ASCII.
            ' Decrypt decodes the result with UTF-8 to match.
            Dim plainTextBytes As Byte() = Encoding.UTF8.GetBytes(plainText)
            Dim password As PasswordDeriveBytes = New PasswordDeriveBytes(passPhrase, saltValueBytes, hashAlgorithm, passwordIterations)
            ' The division is floating point, so 256 / 8 = 32.0, which is converted to the Integer
            ' 32 when passed to GetBytes.
            Dim keyBytes As Byte() = password.GetBytes(keySize / 8)
            Dim symmetricKey As RijndaelManaged = New RijndaelManaged()
            symmetricKey.Mode = CipherMode.CBC

            Dim encryptor As ICryptoTransform = symmetricKey.CreateEncryptor(keyBytes, initVectorBytes)
            Dim memoryStream As MemoryStream = New MemoryStream()
            Dim cryptoStream As CryptoStream = New CryptoStream(memoryStream, encryptor, CryptoStreamMode.Write)
            cryptoStream.Write(plainTextBytes, 0, plainTextBytes.Length)
            ' FlushFinalBlock pads and writes the last block, so it must run before ToArray. With
            ' PKCS7 padding, 5 plain bytes become one 16-byte block, which encodes to 24 Base64
            ' characters.
            cryptoStream.FlushFinalBlock()
            Dim cipherTextBytes As Byte() = memoryStream.ToArray()
            memoryStream.Close()
            cryptoStream.Close()
            Dim cipherText As String = Convert.ToBase64String(cipherTextBytes)

            Return cipherText
        End Function

        Public Shared Function Decrypt(ByVal cipherText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String, ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String

            Try
                Dim initVectorBytes As Byte()
                initVectorBytes = Encoding.ASCII.GetBytes(initVector)

                Dim saltValueBytes As Byte()
                saltValueBytes = Encoding.ASCII.GetBytes(saltValue)

                Dim cipherTextBytes As Byte()
                cipherTextBytes = Convert.FromBase64String(cipherText)

                Dim password As PasswordDeriveBytes

                password = New PasswordDeriveBytes(passPhrase, saltValueBytes, hashAlgorithm, passwordIterations)

                Dim keyBytes As Byte()
                keyBytes = password.GetBytes(keySize / 8)

                Dim symmetricKey As RijndaelManaged
                symmetricKey = New RijndaelManaged()

                ' The mode must be CBC to match Encrypt.
                symmetricKey.Mode = CipherMode.CBC
                Dim decryptor As ICryptoTransform
                decryptor = symmetricKey.CreateDecryptor(keyBytes, initVectorBytes)

                Dim memoryStream As MemoryStream
                memoryStream = New MemoryStream(cipherTextBytes)

                Dim cryptoStream As CryptoStream
                cryptoStream = New CryptoStream(memoryStream, decryptor, CryptoStreamMode.Read)

                Dim plainTextBytes As Byte()
                ' Decrypted text is never longer than the ciphertext, so a buffer sized from
                ' cipherTextBytes is large enough.
                ReDim plainTextBytes(cipherTextBytes.Length)

                Dim decryptedByteCount As Integer
                decryptedByteCount = cryptoStream.Read(plainTextBytes, 0, plainTextBytes.Length)

                memoryStream.Close()
                cryptoStream.Close()

                Dim plainText As String
                ' Only decryptedByteCount bytes are decoded, so the unused tail of the buffer is
                ' left out of the string.
                plainText = Encoding.UTF8.GetString(plainTextBytes, 0, decryptedByteCount)

                Return plainText
            Catch
                ' Any failure, such as bad Base64 or a wrong key that breaks the padding, returns
                ' "". An empty result can therefore mean either a failure or an encrypted empty
                ' string.
                Return ""
            End Try
        End Function


    End Class


End Module
