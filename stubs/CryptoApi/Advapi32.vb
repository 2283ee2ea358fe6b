' A stand-in for the Windows CryptoAPI (advapi32). This is NOT the real API: it serves only the
' calls PawCom2 makes to hash a key with MD5, derive an RC4 key from the hash and encrypt or
' decrypt in place. MD5 comes from .NET; RC4 is done here, since .NET has none.
'
' Entries are small integer ids into a table here. There is no key store: every key container
' is taken to exist, so acquiring a context fails only for an unknown provider type. A derived
' key is the first (key length / 8) bytes of the MD5 hash. The key length is the upper 16 bits
' of the derive flags, or the provider's default: 40 bits for type 1 (PROV_RSA_FULL), 128 for
' type 24 (PROV_RSA_AES). Every call of PawCom2 passes Final = True, so each encrypt or decrypt
' starts the key stream afresh. Failures return False; no last error is set.

''' <summary>The CryptoAPI functions, called the way advapi32 is called.</summary>
Public NotInheritable Class Advapi32

    Private Const CALG_MD5 As UInteger = 32771UI
    Private Const CALG_RC4 As UInteger = 26625UI

    Private Class Provider
        Public ProviderType As UInteger
    End Class

    Private Shared ReadOnly Gate As New Object()
    Private Shared ReadOnly Entries As New Dictionary(Of Integer, Object)
    Private Shared nextHandle As Integer = 1

    Private Sub New()
    End Sub

    Public Shared Function CryptAcquireContext(ByRef hProv As IntPtr, container As String, provider As String, provType As UInteger, flags As UInteger) As Boolean
        If provType <> 1UI AndAlso provType <> 24UI Then Return False
        hProv = Add(New Provider With {.ProviderType = provType})
        Return True
    End Function

    Public Shared Function CryptCreateHash(hProv As IntPtr, algId As UInteger, hKey As IntPtr, flags As UInteger, ByRef hHash As IntPtr) As Boolean
        If algId <> CALG_MD5 OrElse TypeOf Find(hProv) IsNot Provider Then Return False
        hHash = Add(New MemoryStream())
        Return True
    End Function

    Public Shared Function CryptHashData(hHash As IntPtr, data() As Byte, len As UInteger, flags As UInteger) As Boolean
        Dim hashed = TryCast(Find(hHash), MemoryStream)
        If hashed Is Nothing Then Return False
        hashed.Write(data, 0, CInt(len))
        Return True
    End Function

    Public Shared Function CryptDeriveKey(hProv As IntPtr, algId As UInteger, hBase As IntPtr, flags As UInteger, ByRef hKey As IntPtr) As Boolean
        Dim prov = TryCast(Find(hProv), Provider)
        Dim hashed = TryCast(Find(hBase), MemoryStream)
        If algId <> CALG_RC4 OrElse prov Is Nothing OrElse hashed Is Nothing Then Return False
        Dim bits = CInt(flags >> 16)
        If bits = 0 Then bits = If(prov.ProviderType = 1UI, 40, 128)
        Dim digest As Byte()
        Using hasher = MD5.Create()
            digest = hasher.ComputeHash(hashed.ToArray())
        End Using
        Dim key(bits \ 8 - 1) As Byte
        Array.Copy(digest, key, key.Length)
        hKey = Add(key)
        Return True
    End Function

    ''' <summary>With data Nothing only the output length is given; RC4 keeps the length.</summary>
    Public Shared Function CryptEncrypt(hKey As IntPtr, hHash As IntPtr, final As UInteger, flags As UInteger, data() As Byte, ByRef dataLen As UInteger, bufLen As UInteger) As Boolean
        Dim key = TryCast(Find(hKey), Byte())
        If key Is Nothing Then Return False
        If data Is Nothing Then Return True
        If bufLen < dataLen Then Return False
        Rc4(key, data, CInt(dataLen))
        Return True
    End Function

    Public Shared Function CryptDecrypt(hKey As IntPtr, hHash As IntPtr, final As UInteger, flags As UInteger, data() As Byte, ByRef dataLen As UInteger) As Boolean
        Dim key = TryCast(Find(hKey), Byte())
        If key Is Nothing Then Return False
        Rc4(key, data, CInt(dataLen))
        Return True
    End Function

    Public Shared Function CryptDestroyHash(hHash As IntPtr) As Boolean
        Return Remove(hHash)
    End Function

    Public Shared Function CryptDestroyKey(hKey As IntPtr) As Boolean
        Return Remove(hKey)
    End Function

    Public Shared Function CryptReleaseContext(hProv As IntPtr, flags As UInteger) As Boolean
        Return Remove(hProv)
    End Function

    ''' <summary>RC4 over the first count bytes of data, in place.</summary>
    Private Shared Sub Rc4(key As Byte(), data As Byte(), count As Integer)
        Dim s(255) As Byte
        For i = 0 To 255
            s(i) = CByte(i)
        Next
        Dim j = 0
        For i = 0 To 255
            j = (j + s(i) + key(i Mod key.Length)) And 255
            Dim t = s(i) : s(i) = s(j) : s(j) = t
        Next
        Dim x = 0
        j = 0
        For n = 0 To count - 1
            x = (x + 1) And 255
            j = (j + s(x)) And 255
            Dim t = s(x) : s(x) = s(j) : s(j) = t
            data(n) = data(n) Xor s((CInt(s(x)) + s(j)) And 255)
        Next
    End Sub

    Private Shared Function Add(entry As Object) As IntPtr
        SyncLock Gate
            Dim id = nextHandle
            nextHandle += 1
            Entries.Add(id, entry)
            Return New IntPtr(id)
        End SyncLock
    End Function

    Private Shared Function Find(handle As IntPtr) As Object
        SyncLock Gate
            Dim entry As Object = Nothing
            Entries.TryGetValue(handle.ToInt32(), entry)
            Return entry
        End SyncLock
    End Function

    Private Shared Function Remove(handle As IntPtr) As Boolean
        SyncLock Gate
            Return Entries.Remove(handle.ToInt32())
        End SyncLock
    End Function

End Class
