Imports System.Security.Cryptography
Imports System
Imports System.IO
Imports System.Text

Namespace Helper
''' <summary>
''' Two separate schemes: TripleDES with a built-in key, and AES keyed by a string the caller
''' passes. Their outputs are not interchangeable.
''' </summary>
Friend Class Security
    Private Shared Function getTripleDESCryptoServiceProvider() As TripleDESCryptoServiceProvider
        Dim _3DES As New TripleDESCryptoServiceProvider

        With _3DES
            ' The default KeySize of 192 bits asks for 24 bytes, but SHA1 gives only 20, so the
            ' last 4 key bytes are zero padding.
            .Key = truncateHash("<TRIPLEDES_KEY>", _3DES.KeySize \ 8)
            ' BlockSize 64 bits asks for 8 bytes, so the IV is the first 8 bytes of its hash.
            .IV = truncateHash("", _3DES.BlockSize \ 8)
        End With

        Return _3DES
    End Function
    ''' <summary>
    ''' ReDim Preserve cuts the 20-byte SHA1 hash to length, or pads it with zero bytes when length
    ''' is over 20.
    ''' </summary>
    Private Shared Function truncateHash(ByVal key As String, ByVal length As Integer) As Byte()
        Dim sha1 As New SHA1CryptoServiceProvider

        ' Hash the key 
        Dim keyBytes() As Byte = System.Text.Encoding.Unicode.GetBytes(key)
        Dim hash() As Byte = sha1.ComputeHash(keyBytes)

        ' Truncate or pad the hash 
        ReDim Preserve hash(length - 1)
        Return hash

    End Function

    ''' <summary>
    ''' The plaintext is taken as UTF-16, so 5 characters make 10 bytes. Padding brings that to a
    ''' 16-byte block, which gives 24 Base64 characters.
    ''' </summary>
    Friend Shared Function encryptTripleDES(ByVal psPlaintext As String) As String

        Dim sEncrypted As String

        Dim _3DES As TripleDESCryptoServiceProvider = getTripleDESCryptoServiceProvider()

        ' Convert the plaintext string to a byte array.  
        Dim plaintextBytes() As Byte = System.Text.Encoding.Unicode.GetBytes(psPlaintext)

        ' Create the stream. 
        Dim mem As New MemoryStream
        ' Create the encoder to write to the stream. 
        Dim encStream As New CryptoStream(mem, _3DES.CreateEncryptor(), System.Security.Cryptography.CryptoStreamMode.Write)

        ' Use the crypto stream to write the byte array to the stream.
        encStream.Write(plaintextBytes, 0, plaintextBytes.Length)
        ' Without FlushFinalBlock the padded last block is never written and mem holds incomplete
        ' ciphertext.
        encStream.FlushFinalBlock()

        ' Convert the encrypted stream to a printable string. 
        sEncrypted = Convert.ToBase64String(mem.ToArray)
        encryptTripleDES = sEncrypted


    End Function

    ''' <summary>
    ''' Returns Nothing when data is Nothing or empty, or on a cryptographic error. Callers must
    ''' handle Nothing as well as a string.
    ''' </summary>
    Public Shared Function Encrypt(ByVal key As String, ByVal data As String) As String
        Dim encData As String = Nothing
        Dim Arr As Byte()()

        'Store the Key and the IV.
        Arr = GetHashKeys(key)
        'Call the Encryption routine
        'pass the data in a byte array to be encrypted
        'pass the key and IV in bytearrays to be used
        'to encrypt the data
        'returns the encrypted string
        Try
            encData = EncryptStringToBytes_Aes(data, Arr(0), Arr(1))
        Catch e As CryptographicException
        Catch e As ArgumentNullException
        End Try
        'Return the data to the user

        Return encData
    End Function
    'Decryption routine
    Public Shared Function Decrypt(ByVal key As String, ByVal data As String) As String
        ' Returns Nothing for Nothing, empty or undecryptable input, such as a wrong key. Text
        ' that is not Base64 throws a FormatException, which is not caught here.
        Dim decData As String = Nothing
        Dim Arr As Byte()()
        'We need the same IV and Key that were used to
        'encrypt the data.
        Arr = GetHashKeys(key)
        'Pass the encrypted data to the Decrypt routine
        'with the Key and the IV.
        'Returns Plain Text string.
        Try
            decData = DecryptStringFromBytes_Aes(data, Arr(0), Arr(1))
        Catch e As CryptographicException
        Catch e As ArgumentNullException
        End Try
        'return the plain text to the user
        Return decData
    End Function
    'This function will allow us to get two hash keys,
    'the first will be used to encrypt the data, the 
    'second is the IV.
    Private Shared Function GetHashKeys(ByVal key As String) As Byte()()
        'Create arrey for the two keys.
        Dim Result(1)() As Byte
        'The encoding type is set to UTF8.
        Dim Enc As Encoding = Encoding.UTF8
        'A sha256 object will calculate the hash (a one way
        'hash) of the key value passed in.
        Dim sha2 As SHA256 = New SHA256CryptoServiceProvider()
        'The byte arrays for the key and the IV.
        Dim byKey() As Byte = Enc.GetBytes(key)
        ' Both hashes come from the same UTF-8 bytes, so the IV is the first 16 bytes of the
        ' 32-byte key. That is what lets Decrypt rebuild both from the key string alone.
        Dim byIV() As Byte = Enc.GetBytes(key)
        'Then we calculate the hash value into a byte array. 
        Dim byHash1() As Byte = sha2.ComputeHash(byKey)
        'The IV is cut down to 16 bytes.
        Dim byHash2() As Byte = sha2.ComputeHash(byIV)
        ' AES uses a 16-byte block, so the IV must be exactly 16 bytes long.
        System.Array.Resize(byHash2, 16)
        'Set the key in the array to be returned.
        Result(0) = byHash1
        'Set the IV in the array to be returned.
        Result(1) = byHash2
        Return Result
    End Function

    Private Shared Function EncryptStringToBytes_Aes(ByVal plainText As String, ByVal Key() As Byte, ByVal IV() As Byte) As String
        ' Check arguments.
        If plainText Is Nothing OrElse plainText.Length <= 0 Then
            ' An empty string is rejected like Nothing, and Encrypt turns both into a Nothing
            ' result.
            Throw New ArgumentNullException("plainText")

        End If
        If Key Is Nothing OrElse Key.Length <= 0 Then
            Throw New ArgumentNullException("Key")

        End If
        If IV Is Nothing OrElse IV.Length <= 0 Then
            Throw New ArgumentNullException("IV")
        End If
        Dim encrypted() As Byte
        ' Create an Aes object
        ' with the specified key and IV. 
        Using aesAlg As AesManaged = New AesManaged()
            aesAlg.Key = Key
            aesAlg.IV = IV
            ' Create an encryptor to perform the stream transform.
            Dim encryptor As ICryptoTransform = aesAlg.CreateEncryptor(aesAlg.Key, aesAlg.IV)
            ' Create the streams used for encryption.
            Using msEncrypt As MemoryStream = New MemoryStream()
                Using csEncrypt As CryptoStream = New CryptoStream(msEncrypt, encryptor, CryptoStreamMode.Write)
                    Using swEncrypt As StreamWriter = New StreamWriter(csEncrypt)
                        'Write all data to the stream.
                        swEncrypt.Write(plainText)
                    End Using

                    ' The StreamWriter's disposal flushes and closes csEncrypt, which writes the
                    ' final block, so ToArray must come after that inner Using.
                    encrypted = msEncrypt.ToArray()
                End Using
            End Using
        End Using
        Return Convert.ToBase64String(encrypted)
    End Function

    ''' <summary>
    ''' Aes.Create and the AesManaged used for encryption both default to CBC with PKCS7 padding.
    ''' The StreamReader's UTF-8 default matches the StreamWriter used there.
    ''' </summary>
    Private Shared Function DecryptStringFromBytes_Aes(ByVal cipherTextString As String, ByVal Key() As Byte, ByVal IV() As Byte) As String
        Dim cipherText() As Byte
        cipherText = Convert.FromBase64String(cipherTextString)

        ' Check arguments.
        If cipherText Is Nothing OrElse cipherText.Length <= 0 Then
            Throw New ArgumentNullException("cipherText")
        End If
        If Key Is Nothing OrElse Key.Length <= 0 Then
            Throw New ArgumentNullException("Key")

        End If
        If IV Is Nothing OrElse IV.Length <= 0 Then
            Throw New ArgumentNullException("IV")
        End If
        ' Declare the string used to hold
        ' the decrypted text.
        Dim plaintext As String = Nothing
        ' Create an Aes object
        ' with the specified key and IV.
        Using aesAlg As Aes = Aes.Create()
            aesAlg.Key = Key
            aesAlg.IV = IV
            ' Create a decrytor to perform the stream transform.
            Dim decryptor As ICryptoTransform = aesAlg.CreateDecryptor(aesAlg.Key, aesAlg.IV)
            ' Create the streams used for decryption.
            Using msDecrypt As MemoryStream = New MemoryStream(cipherText)
                Using csDecrypt As CryptoStream = New CryptoStream(msDecrypt, decryptor, CryptoStreamMode.Read)
                    Using srDecrypt As StreamReader = New StreamReader(csDecrypt)
                        ' Read the decrypted bytes from the decrypting stream
                        ' and place them in a string.
                        plaintext = srDecrypt.ReadToEnd()
                    End Using
                End Using
            End Using
        End Using
        Return plaintext
    End Function
End Class
End Namespace
