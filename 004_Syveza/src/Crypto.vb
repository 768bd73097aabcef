Imports System.IO
Imports System.Text
Imports System.Security.Cryptography

''' <summary>
''' Provides MD5 hex digests of strings and files, and Rijndael encryption of strings to Base64 and
''' back. Both hashers produce the same lowercase, two-digits-per-byte hex format: MD5 pads the
''' output of Hex, and MD5CalcFile goes through ByteArrayToString. EncryptString and DecryptString
''' each rebuild the key and IV from identical local constants. Any value changed in one must be
''' changed in the other, or text encrypted earlier will no longer decrypt.
''' </summary>
Public Class Crypto

    ''' <summary>
    ''' RSA public key in the .NET XML key format, with the modulus and exponent as Base64.
    ''' </summary>
    Private _ServerPublicKey As String = "<RSAKeyValue><Modulus>sPq5tOffBvtFCXNrnV6fcJNcux3iDiDRr5JS2RVVORJ9LPVcmTyTKRqHrn0H4BtMlL1XlS5uFdkJ/xE8ghGFPKNk1zOrGVuKxXb2O+P+V+6EjwzVTdCP4HNwSUXwUsrkJemRGIMjx/WnqqIxAmmFN/8uJJknz2fmQT1ppqL8r48=</Modulus><Exponent>AQAB</Exponent></RSAKeyValue>"

    Public Function MD5(ByVal Text As String) As String
        Dim MD5Hash As System.Security.Cryptography.MD5CryptoServiceProvider
        Dim bytHash() As Byte

        MD5Hash = New System.Security.Cryptography.MD5CryptoServiceProvider
        ' UnicodeEncoding hashes the UTF-16 little-endian bytes, so the digest differs from one
        ' taken over the UTF-8 bytes of the same text.
        bytHash = MD5Hash.ComputeHash(New System.Text.UnicodeEncoding().GetBytes(Text))

        Dim sTemp As String = ""
        Dim item As Byte
        For Each item In bytHash
            ' Hex drops leading zeros, so padding keeps every byte at two characters; byte 10
            ' gives "A", then "0A", then "0a" after ToLower, for a 32-character result.
            sTemp += Hex(item).PadLeft(2, "0"c)
        Next

        Return sTemp.ToLower
    End Function

    Public Function MD5CalcFile(ByVal filepath As String) As String
        ' FileMode.Open throws if the file does not exist, and the exception reaches the caller.
        ' The file is hashed as a stream rather than read into memory first.
        Using reader As New System.IO.FileStream(filepath, IO.FileMode.Open, IO.FileAccess.Read)
            Using md5 As New System.Security.Cryptography.MD5CryptoServiceProvider
                Dim hash() As Byte = md5.ComputeHash(reader)
                Return ByteArrayToString(hash)
            End Using
        End Using
    End Function

    Private Function ByteArrayToString(ByVal arrInput() As Byte) As String
        Dim sb As New System.Text.StringBuilder(arrInput.Length * 2)
        For i As Integer = 0 To arrInput.Length - 1
            ' "X2" yields two uppercase digits per byte, and the caller lowercases them so the
            ' result matches the format of MD5.
            sb.Append(arrInput(i).ToString("X2"))
        Next
        Return sb.ToString().ToLower
    End Function

    Public Function EncryptString(ByRef passwordString As String) As String
        Dim passPhrase As String = "<PASSPHRASE>"
        Dim saltValue As String = "<SALT_VALUE>"
        ' The 16 ASCII characters give a 16-byte IV, which fits the 128-bit block size
        ' RijndaelManaged uses by default.
        Dim initVector As String = "@D64135CFBA46CDA"
        Dim passwordIterations As Integer = 2
        Dim keySize As Integer = 256

        Dim initVectorBytes As Byte()
        initVectorBytes = System.Text.Encoding.ASCII.GetBytes(initVector)
        Dim saltValueBytes As Byte()
        saltValueBytes = System.Text.Encoding.ASCII.GetBytes(saltValue)
        Dim plainTextBytes As Byte()
        plainTextBytes = System.Text.Encoding.UTF8.GetBytes(passwordString)
        Dim password As System.Security.Cryptography.Rfc2898DeriveBytes

        ' Rfc2898DeriveBytes is PBKDF2. The same passphrase, salt and iteration count always
        ' derive the same key, which is what lets DecryptString reverse this method.
        password = New System.Security.Cryptography.Rfc2898DeriveBytes(passPhrase, saltValueBytes, passwordIterations)
        ' keySize / 8 is the Double 32.0, and the conversion turns it into a request for 32 bytes,
        ' which selects a 256-bit key.
        Dim keyBytes As Byte() = password.GetBytes(Convert.ToInt32(keySize / 8))
        Dim symmetricKey As New System.Security.Cryptography.RijndaelManaged()
        symmetricKey.Mode = System.Security.Cryptography.CipherMode.CBC
        Dim encryptor As System.Security.Cryptography.ICryptoTransform = symmetricKey.CreateEncryptor(keyBytes, initVectorBytes)
        Dim memoryStream As New System.IO.MemoryStream()
        Dim cryptoStream As System.Security.Cryptography.CryptoStream
        cryptoStream = New System.Security.Cryptography.CryptoStream(memoryStream, encryptor, System.Security.Cryptography.CryptoStreamMode.Write)
        cryptoStream.Write(plainTextBytes, 0, plainTextBytes.Length)

        ' Writes the final padded block. It must run before ToArray, otherwise the last block
        ' would be missing; 5 UTF-8 bytes become 16 bytes of ciphertext and then 24 Base64
        ' characters.
        cryptoStream.FlushFinalBlock()
        Dim cipherTextBytes As Byte()
        cipherTextBytes = memoryStream.ToArray()
        memoryStream.Close()
        cryptoStream.Close()

        Dim cipherText As String
        cipherText = Convert.ToBase64String(cipherTextBytes)

        EncryptString = cipherText
    End Function

    Public Function DecryptString(ByRef encryptedString As String) As String
        Dim passPhrase As String = "<PASSPHRASE>"
        Dim saltValue As String = "<SALT_VALUE>"
        Dim initVector As String = "@D64135CFBA46CDA"
        Dim passwordIterations As Integer = 2
        Dim keySize As Integer = 256

        Dim initVectorBytes As Byte()
        initVectorBytes = System.Text.Encoding.ASCII.GetBytes(initVector)
        Dim saltValueBytes As Byte()
        saltValueBytes = System.Text.Encoding.ASCII.GetBytes(saltValue)
        Dim cipherTextBytes As Byte()
        ' Input that is not valid Base64 throws FormatException here. A wrong key or corrupt data
        ' throws CryptographicException during the read. Neither is caught in this method.
        cipherTextBytes = System.Convert.FromBase64String(encryptedString)
        Dim password As Rfc2898DeriveBytes = New Rfc2898DeriveBytes(passPhrase, saltValueBytes, passwordIterations)
        Dim keyBytes As Byte() = password.GetBytes(Convert.ToInt32(keySize / 8))
        Dim symmetricKey As RijndaelManaged = New RijndaelManaged()
        symmetricKey.Mode = CipherMode.CBC
        Dim decryptor As ICryptoTransform = symmetricKey.CreateDecryptor(keyBytes, initVectorBytes)
        Dim memoryStream As MemoryStream = New MemoryStream(cipherTextBytes)
        Dim cryptoStream As CryptoStream = New CryptoStream(memoryStream, decryptor, CryptoStreamMode.Read)
        ' After padding is removed, plaintext is never longer than the ciphertext, so a buffer of
        ' that length is large enough.
        Dim plainTextBytes As Byte() = New Byte(cipherTextBytes.Length - 1) {}
        Dim decryptedByteCount As Integer = cryptoStream.Read(plainTextBytes, 0, plainTextBytes.Length)
        memoryStream.Close()
        cryptoStream.Close()
        ' Only decryptedByteCount bytes are decoded, so the unused tail of the buffer does not add
        ' trailing zero characters.
        Dim plainText As String = System.Text.Encoding.UTF8.GetString(plainTextBytes, 0, decryptedByteCount)
        DecryptString = plainText
    End Function
End Class
