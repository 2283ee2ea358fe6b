''' <summary>
''' The Windows CryptoAPI (advapi32) calls of the library. Each call is handed to the CryptoAPI's
''' managed stand-in.
''' </summary>
Partial Friend NotInheritable Class BtrieveNative

    ''' <summary>
    ''' Fills hProv with the provider handle that every hash and key call below takes; it is
    ''' released last, with CryptReleaseContext.
    ''' </summary>
    Public Shared Function CryptAcquireContext(ByRef hProv As IntPtr, ByVal container As String, ByVal provider As String, ByVal provType As UInt32, ByVal flags As UInt32) As Boolean
        Return CryptoApi.Advapi32.CryptAcquireContext(hProv, container, provider, provType, flags)
    End Function

    ''' <summary>
    ''' Creates an empty hash object on hProv into hHash; the data hashed into it next becomes the
    ''' base that CryptDeriveKey turns into a key.
    ''' </summary>
    Public Shared Function CryptCreateHash(ByVal hProv As IntPtr, ByVal algId As UInt32, ByVal hKey As IntPtr, ByVal flags As UInt32, ByRef hHash As IntPtr) As Boolean
        Return CryptoApi.Advapi32.CryptCreateHash(hProv, algId, hKey, flags, hHash)
    End Function

    Public Shared Function CryptHashData(ByVal hHash As IntPtr, ByVal data() As Byte, ByVal len As UInt32, ByVal flags As UInt32) As Boolean
        Return CryptoApi.Advapi32.CryptHashData(hHash, data, len, flags)
    End Function

    ''' <summary>
    ''' Derives a session key from the hash hBase into hKey; the key keeps working after the hash is
    ''' destroyed.
    ''' </summary>
    Public Shared Function CryptDeriveKey(ByVal hProv As IntPtr, ByVal algId As UInt32, ByVal hBase As IntPtr, ByVal flags As UInt32, ByRef hKey As IntPtr) As Boolean
        Return CryptoApi.Advapi32.CryptDeriveKey(hProv, algId, hBase, flags, hKey)
    End Function

    ''' <summary>
    ''' dataLen goes in as the plaintext length and comes back as the ciphertext length; bufLen is
    ''' the capacity of data, which must leave room for the block padding added when final is
    ''' nonzero.
    ''' </summary>
    Public Shared Function CryptEncrypt(ByVal hKey As IntPtr, ByVal hHash As IntPtr, ByVal final As UInt32, ByVal flags As UInt32, ByVal data() As Byte, ByRef dataLen As UInt32, ByVal bufLen As UInt32) As Boolean
        Return CryptoApi.Advapi32.CryptEncrypt(hKey, hHash, final, flags, data, dataLen, bufLen)
    End Function

    ''' <summary>
    ''' Decrypts data in place; dataLen comes back as the plaintext length with the padding removed.
    ''' </summary>
    Public Shared Function CryptDecrypt(ByVal hKey As IntPtr, ByVal hHash As IntPtr, ByVal final As UInt32, ByVal flags As UInt32, ByVal data() As Byte, ByRef dataLen As UInt32) As Boolean
        Return CryptoApi.Advapi32.CryptDecrypt(hKey, hHash, final, flags, data, dataLen)
    End Function

    ''' <summary>
    ''' Hash and key are freed before the provider context they were made on.
    ''' </summary>
    Public Shared Function CryptDestroyHash(ByVal hHash As IntPtr) As Boolean
        Return CryptoApi.Advapi32.CryptDestroyHash(hHash)
    End Function

    Public Shared Function CryptDestroyKey(ByVal hKey As IntPtr) As Boolean
        Return CryptoApi.Advapi32.CryptDestroyKey(hKey)
    End Function

    Public Shared Function CryptReleaseContext(ByVal hProv As IntPtr, ByVal flags As UInt32) As Boolean
        Return CryptoApi.Advapi32.CryptReleaseContext(hProv, flags)
    End Function

End Class
