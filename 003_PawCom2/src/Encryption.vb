Option Strict On
Option Explicit On
Imports System.Runtime.InteropServices
Imports System.Security


Public NotInheritable Class Encryption
#Region "Constants"
  Public Const IV_KEY_LEN_BYTES As Integer = 16
  Public Const IV_KEY_LEN_BITS As Integer = 128
#End Region

  Public Enum EncryptionLevel
    Standard = 0
    Enhanced = 1
    AES = 2
  End Enum

  ''' <summary>
  ''' Encrypts a copy of unencryptedData in two native calls: the first passes no buffer so the
  ''' needed output size comes back in encryptedLen, and the second encrypts into an array of that
  ''' size. Provider and key handles come from CreateCipherAndKey and are always released in the
  ''' Finally block, even when an encryption call throws.
  ''' </summary>
  Public Shared Function Encrypt(ByVal level As EncryptionLevel, ByVal unencryptedData As Byte(), ByVal key As Byte()) As Byte()
    Dim encryptedData As Byte() = Nothing

    Dim providerHandle As IntPtr
    Dim keyHandle As IntPtr
    ' CreateCipherAndKey runs before the Try, so if it throws, this method's Finally never runs;
    ' CreateCipherAndKey has already released the provider it acquired.
    CreateCipherAndKey(level, key, providerHandle, keyHandle)

    Try
      Dim encryptedLen As UInt32 = CUInt(unencryptedData.Length)
      If Not BtrieveNative.CryptEncrypt(keyHandle, IntPtr.Zero, 1UI, 0UI, Nothing, encryptedLen, 0UI) Then
        Dim code As UInt32 = CUInt(Marshal.GetLastWin32Error())
        Throw New Cryptography.CryptographicException(String.Format(StringResolver.GetString(1733383512), code.ToString(StringResolver.GetString(1733380784))))
      End If

      ' The input is copied to the front of the larger buffer because the native call encrypts the
      ' buffer's contents in place; encryptedLen is reset to the plaintext length so only those
      ' bytes are treated as data.
      encryptedData = New Byte(CInt(encryptedLen - 1)) {}
      Buffer.BlockCopy(unencryptedData, 0, encryptedData, 0, unencryptedData.Length)

      encryptedLen = CUInt(unencryptedData.Length)
      If Not BtrieveNative.CryptEncrypt(keyHandle, IntPtr.Zero, 1UI, 0UI, encryptedData, encryptedLen, CUInt(encryptedData.Length)) Then
        Dim code As UInt32 = CUInt(Marshal.GetLastWin32Error())
        Throw New Cryptography.CryptographicException(String.Format(StringResolver.GetString(1733383512), code.ToString(StringResolver.GetString(1733380784))))
      End If
    Finally
      BtrieveNative.CryptDestroyKey(keyHandle)
      BtrieveNative.CryptReleaseContext(providerHandle, 0UI)
    End Try

    Return encryptedData
  End Function

  ''' <summary>
  ''' Reinterprets the Short array as raw bytes (two per element), so three shorts become a six-byte
  ''' buffer that is then encrypted in place and returned.
  ''' </summary>
  Public Shared Function EncryptBytes(ByVal value As Short(), ByVal level As EncryptionLevel, ByVal key As Byte()) As Byte()
    Dim unencryptedBytes As Byte() = New Byte(value.Length * Marshal.SizeOf(GetType(Short)) - 1) {}
    Buffer.BlockCopy(value, 0, unencryptedBytes, 0, unencryptedBytes.Length)

    EncryptInPlace(level, unencryptedBytes, key)
    Return unencryptedBytes
  End Function

  ''' <summary>
  ''' Builds a fixed-width field: characters past columnWidth are dropped and short values are
  ''' zero-filled. For example, "Hi" with width 4 becomes 48 69 00 00 before encryption. A character
  ''' above code 255 makes CByte throw an OverflowException.
  ''' </summary>
  Public Shared Function EncryptStringAsByteArray(ByVal value As String, ByVal level As EncryptionLevel, ByVal key As Byte(), ByVal columnWidth As Integer) As Byte()
    Dim unencryptedBytes As Byte() = New Byte(columnWidth - 1) {}
    For index As Integer = 0 To columnWidth - 1
      If index < value.Length Then
        unencryptedBytes(index) = CByte(AscW(value.Chars(index)))
      Else
        unencryptedBytes(index) = 0
      End If
    Next

    EncryptInPlace(level, unencryptedBytes, key)

    Return unencryptedBytes
  End Function

  ''' <summary>
  ''' Overwrites unencryptedData with its ciphertext. The buffer size passed is the data length
  ''' itself, so the output must fit in the caller's array.
  ''' </summary>
  Public Shared Sub EncryptInPlace(ByVal level As EncryptionLevel, ByVal unencryptedData As Byte(), ByVal key As Byte())
    Dim providerHandle As IntPtr
    Dim keyHandle As IntPtr
    CreateCipherAndKey(level, key, providerHandle, keyHandle)
    Dim encryptedLen As UInt32 = CUInt(unencryptedData.Length)

    Try
      If Not BtrieveNative.CryptEncrypt(keyHandle, IntPtr.Zero, 1UI, 0UI, unencryptedData, encryptedLen, encryptedLen) Then
        Dim code As UInt32 = CUInt(Marshal.GetLastWin32Error())
        Throw New Cryptography.CryptographicException(String.Format(StringResolver.GetString(1733383512), code.ToString(StringResolver.GetString(1733380784))))
      End If
    Finally
      BtrieveNative.CryptDestroyKey(keyHandle)
      BtrieveNative.CryptReleaseContext(providerHandle, 0UI)
    End Try
  End Sub

  ''' <summary>
  ''' Works on a copy, so the caller's array is untouched. decLen starts as the input length and
  ''' holds the length the native call reports after decryption.
  ''' </summary>
  Public Shared Function Decrypt(ByVal level As EncryptionLevel, ByVal encryptedData As Byte(), ByVal key As Byte()) As Byte()
    Dim decryptedData As Byte()
    Dim decLen As UInt32 = CUInt(encryptedData.Length)

    ReDim decryptedData(CInt(decLen - 1))
    Buffer.BlockCopy(encryptedData, 0, decryptedData, 0, encryptedData.Length)

    ' Key and provider setup is skipped when there is nothing to decrypt.
    If decLen > 0 Then

      Dim newArray As Byte()
      Dim providerHandle As IntPtr
      Dim keyHandle As IntPtr
      CreateCipherAndKey(level, key, providerHandle, keyHandle)
      Try
        If Not BtrieveNative.CryptDecrypt(keyHandle, IntPtr.Zero, 1UI, 0UI, decryptedData, decLen) Then
          Dim code As UInt32 = CUInt(Marshal.GetLastWin32Error())
          Throw New Cryptography.CryptographicException(String.Format(StringResolver.GetString(1733383512), code.ToString(StringResolver.GetString(1733380784))))
        End If
        ' When the reported length differs from the buffer, the result is copied into an array of
        ' exactly decLen bytes.
        If decLen > decryptedData.Length Then
          ReDim newArray(CInt(decLen - 1))
          Buffer.BlockCopy(decryptedData, 0, newArray, 0, newArray.Length)
          decryptedData = newArray
        End If
      Finally
        BtrieveNative.CryptDestroyKey(keyHandle)
        BtrieveNative.CryptReleaseContext(providerHandle, 0UI)
      End Try
    End If
    Return decryptedData
  End Function

  ''' <summary>
  ''' Decrypts encryptedData over itself. Any change in the reported length is not passed back, so
  ''' callers get the full array.
  ''' </summary>
  Public Shared Sub DecryptInPlace(ByVal level As EncryptionLevel, ByVal encryptedData As Byte(), ByVal key As Byte())
    Dim providerHandle As IntPtr
    Dim keyHandle As IntPtr
    CreateCipherAndKey(level, key, providerHandle, keyHandle)
    Dim decryptedLen As UInt32 = CUInt(encryptedData.Length)
    Try
      If Not BtrieveNative.CryptDecrypt(keyHandle, IntPtr.Zero, 1UI, 0UI, encryptedData, decryptedLen) Then
        Dim code As UInt32 = CUInt(Marshal.GetLastWin32Error())
        Throw New Cryptography.CryptographicException(String.Format(StringResolver.GetString(1733383512), code.ToString(StringResolver.GetString(1733380784))))
      End If
    Finally
      BtrieveNative.CryptDestroyKey(keyHandle)
      BtrieveNative.CryptReleaseContext(providerHandle, 0UI)
    End Try
  End Sub

  ''' <summary>
  ''' Opens a native crypto provider chosen by level, hashes inKey and derives a session key from
  ''' that hash. On success the caller owns providerHandle and keyHandle and must destroy the key
  ''' and release the context, as every caller here does in its Finally. On failure the provider is
  ''' released here and the exception is rethrown. The hash handle is never returned to the caller.
  ''' </summary>
  Private Shared Sub CreateCipherAndKey(ByVal level As EncryptionLevel, ByVal inKey As Byte(), <Out()> ByRef providerHandle As IntPtr, <Out()> ByRef keyHandle As IntPtr)
    Dim hashHandle As IntPtr
    Dim errorCode As UInt32
    Dim providerType As UInt32 = 0UI
    Dim providerName As String
    Dim containerName As String = Nothing
    errorCode = 0UI
    providerHandle = IntPtr.Zero
    keyHandle = IntPtr.Zero
    hashHandle = IntPtr.Zero
    Try
      providerName = StringResolver.GetString(1733380792)

      ' Standard and Enhanced both use provider type 1 and a named container and differ only in
      ' provider name. AES passes no name or container and uses type 24.
      If (level = EncryptionLevel.Enhanced) Then
        providerName = StringResolver.GetString(1733380843)
      End If

      If EncryptionLevel.AES <> level Then
        providerType = 1UI
        containerName = StringResolver.GetString(1733380830)
      Else
        providerName = Nothing
        providerType = 24UI
      End If
      If Not BtrieveNative.CryptAcquireContext(providerHandle, containerName, providerName, providerType, 0UI) Then
        ' Masking with a Long keeps the error code non-negative, so converting a high-bit error
        ' code to UInt32 does not overflow.
        errorCode = CUInt(Marshal.GetLastWin32Error() And &HFFFFFFFFL)
        Const keysetMissingError As UInt32 = 2148073494UI
        ' Any failure other than a missing keyset is fatal. A missing keyset gets exactly one
        ' retry with flag 8, and the error reported if that retry fails is the original one.
        If keysetMissingError <> errorCode Then
          Throw New Cryptography.CryptographicException(String.Format(StringResolver.GetString(1733380653), errorCode.ToString(StringResolver.GetString(1733380784))))
        End If
        If Not BtrieveNative.CryptAcquireContext(providerHandle, containerName, providerName, providerType, 8UI) Then
          Throw New Security.Cryptography.CryptographicException(String.Format(StringResolver.GetString(1733383512), errorCode.ToString(StringResolver.GetString(1733380784))))
        End If
      End If

      ' The derived key depends only on the bytes of inKey, so the same key bytes and level always
      ' produce the same session key.
      If Not BtrieveNative.CryptCreateHash(providerHandle, 32771UI, IntPtr.Zero, 0UI, hashHandle) Then
        errorCode = CUInt(Marshal.GetLastWin32Error())
        Throw New Cryptography.CryptographicException(String.Format(StringResolver.GetString(1733383512), errorCode.ToString(StringResolver.GetString(1733380784))))
      End If
      If Not BtrieveNative.CryptHashData(hashHandle, inKey, CUInt(inKey.Length), 0UI) Then
        errorCode = CUInt(Marshal.GetLastWin32Error())
        Throw New Cryptography.CryptographicException(String.Format(StringResolver.GetString(1733383512), errorCode.ToString(StringResolver.GetString(1733380784))))
      End If

      Dim keyFlags As UInt32 = 0UI
      ' Only Enhanced passes a nonzero flag to key derivation; Standard and AES derive with
      ' default flags.
      If EncryptionLevel.Enhanced = level Then
        keyFlags = 8388608UI
      End If
      If Not BtrieveNative.CryptDeriveKey(providerHandle, 26625UI, hashHandle, keyFlags, keyHandle) Then
        errorCode = CUInt(Marshal.GetLastWin32Error())
        Throw New Cryptography.CryptographicException(String.Format(StringResolver.GetString(1733383512), errorCode.ToString(StringResolver.GetString(1733380784))))
      End If
    Catch
      If IntPtr.Zero <> hashHandle Then
        BtrieveNative.CryptDestroyHash(hashHandle)
      End If
      If (Not (IntPtr.Zero = providerHandle)) Then
        BtrieveNative.CryptReleaseContext(providerHandle, 0UI)
      End If
      Throw
    Finally
      If IntPtr.Zero <> hashHandle Then
        BtrieveNative.CryptDestroyHash(hashHandle)
      End If
    End Try
  End Sub

  ''' <summary>
  ''' Reverses EncryptStringWithRijndaelToBase64String. The key, IV, block size, CBC mode and
  ''' ISO10126 padding must all match the encrypting side, or TransformFinalBlock throws or returns
  ''' wrong bytes. Malformed Base64 makes Convert.FromBase64String throw a FormatException.
  ''' </summary>
  Public Shared Function DecryptBase64StringWithRijndael(ByVal value As String, ByVal key As Byte(), ByVal iv As Byte()) As String
    Dim utfBytes As Byte()
    Dim base64Decoded As Byte()

    Dim rijndaelManaged As New Security.Cryptography.RijndaelManaged
    base64Decoded = Convert.FromBase64String(value)

    rijndaelManaged.BlockSize = IV_KEY_LEN_BITS
    rijndaelManaged.IV = iv
    rijndaelManaged.Key = key
    rijndaelManaged.Mode = Security.Cryptography.CipherMode.CBC
    rijndaelManaged.Padding = Security.Cryptography.PaddingMode.ISO10126

    utfBytes = rijndaelManaged.CreateDecryptor().TransformFinalBlock(base64Decoded, 0, base64Decoded.Length)

    Return System.Text.Encoding.UTF8.GetString(utfBytes)
  End Function

  ''' <summary>
  ''' Encrypts the UTF-8 bytes of value with a 128-bit block in CBC mode. ISO10126 padding fills
  ''' with random bytes, so the same input, key and IV can give different Base64 output on each
  ''' call.
  ''' </summary>
  Public Shared Function EncryptStringWithRijndaelToBase64String(ByVal value As String, ByVal key As Byte(), ByVal iv As Byte()) As String
    Dim rijndaelManaged As New Security.Cryptography.RijndaelManaged
    Dim utfBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(value)

    Dim encryptedData As Byte()

    rijndaelManaged.BlockSize = IV_KEY_LEN_BITS
    rijndaelManaged.IV = iv
    rijndaelManaged.Key = key
    rijndaelManaged.Mode = Security.Cryptography.CipherMode.CBC
    rijndaelManaged.Padding = Security.Cryptography.PaddingMode.ISO10126

    encryptedData = rijndaelManaged.CreateEncryptor().TransformFinalBlock(utfBytes, 0, utfBytes.Length)

    Return Convert.ToBase64String(encryptedData, 0, encryptedData.Length)
  End Function

  ''' <summary>
  ''' Each character becomes one byte of its code, so characters above 255 throw an
  ''' OverflowException.
  ''' </summary>
  Public Shared Function EncodeAndEncrypt(ByVal value As String, ByVal level As EncryptionLevel, ByVal keyBytes As Byte()) As String
    Dim unencryptedBytes As Byte() = New Byte(value.Length - 1) {}
    For index As Integer = 0 To value.Length - 1
      unencryptedBytes(index) = CByte(AscW(value.Chars(index)))
    Next

    Return EncodeAndEncrypt(unencryptedBytes, level, keyBytes)
  End Function

  ''' <summary>
  ''' An empty input skips encryption and yields an empty string. Otherwise the output length is
  ''' computed as four Base64 characters per three bytes, rounded up to a multiple of four. For 5
  ''' cipher bytes, 4/3 × 5 ≈ 6.67 converts to 7, and adding 1 gives 8, the exact Base64 length. For
  ''' 1 byte, 1.33 gives 1, padded to 4.
  ''' </summary>
  Public Shared Function EncodeAndEncrypt(ByVal valueBytes As Byte(), ByVal level As EncryptionLevel, ByVal keyBytes As Byte()) As String
    Dim cipherBytes As Byte() = Nothing
    If 0 = valueBytes.Length Then
      cipherBytes = New Byte() {}
    Else
      cipherBytes = Encrypt(level, valueBytes, keyBytes)
    End If

    Dim base64Length As Integer = CInt(4.0 / 3.0 * cipherBytes.Length)
    If 0 <> base64Length Mod 4 Then
      base64Length += (4 - (base64Length Mod 4))
    End If
    Dim base64Bytes As Char() = New Char(base64Length - 1) {}
    Convert.ToBase64CharArray(cipherBytes, 0, cipherBytes.Length, base64Bytes, 0)
    Dim encodedAndEncryptedData As New Text.StringBuilder(base64Bytes.Length)

    For index As Integer = 0 To base64Bytes.Length - 1
      encodedAndEncryptedData.Append(base64Bytes(index))
    Next

    Return encodedAndEncryptedData.ToString()
  End Function

  ''' <summary>
  ''' The key string is turned into bytes one character per byte, the same way as value. Either
  ''' string containing a character above 255 throws an OverflowException.
  ''' </summary>
  Public Shared Function EncodeAndEncrypt(ByVal value As String, ByVal level As EncryptionLevel, ByVal key As String) As String
    Dim keyBytes As Byte() = New Byte(key.Length - 1) {}
    For index As Integer = 0 To key.Length - 1
      keyBytes(index) = CByte(AscW(key.Chars(index)))
    Next

    Dim unencryptedBytes As Byte() = New Byte(value.Length - 1) {}
    For index As Integer = 0 To value.Length - 1
      unencryptedBytes(index) = CByte(AscW(value.Chars(index)))
    Next

    Return EncodeAndEncrypt(unencryptedBytes, level, keyBytes)
  End Function

  ''' <summary>
  ''' Converts only the key string to bytes and otherwise behaves like the byte-key overload.
  ''' </summary>
  Public Shared Function EncodeAndEncrypt(ByVal valueBytes As Byte(), ByVal level As EncryptionLevel, ByVal key As String) As String
    Dim keyBytes As Byte() = New Byte(key.Length - 1) {}
    For index As Integer = 0 To key.Length - 1
      keyBytes(index) = CByte(AscW(key.Chars(index)))
    Next

    Return EncodeAndEncrypt(valueBytes, level, keyBytes)
  End Function
End Class
