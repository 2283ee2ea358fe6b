Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Keeps the service key and password out of plain text in the settings XML. Encrypt and Decrypt
''' hand on to the framework's Triple DES with the program's own fixed key and IV; BytesToHex and
''' HexToBytes turn the cipher bytes into the text stored in the file and back.
''' </summary>
Friend Class TripleDES

    Private Shared ReadOnly mKey As Byte() = Encoding.ASCII.GetBytes("AvaTaxSage50SettingsKey1")
    Private Shared ReadOnly mIV As Byte() = Encoding.ASCII.GetBytes("Sage50IV")

    Public Function Encrypt(ByVal PlainText As String) As Byte()
        If PlainText Is Nothing Then PlainText = ""
        Using des As New TripleDESCryptoServiceProvider
            Using enc As ICryptoTransform = des.CreateEncryptor(mKey, mIV)
                Dim data As Byte() = Encoding.UTF8.GetBytes(PlainText)
                Return enc.TransformFinalBlock(data, 0, data.Length)
            End Using
        End Using
    End Function

    Public Function Decrypt(ByVal CipherBytes As Byte()) As String
        Using des As New TripleDESCryptoServiceProvider
            Using dec As ICryptoTransform = des.CreateDecryptor(mKey, mIV)
                Return Encoding.UTF8.GetString(dec.TransformFinalBlock(CipherBytes, 0, CipherBytes.Length))
            End Using
        End Using
    End Function

    Public Function BytesToHex(ByVal Bytes As Byte()) As String
        Dim sb As New StringBuilder(Bytes.Length * 2)
        For Each b As Byte In Bytes
            sb.Append(b.ToString("X2"))
        Next
        Return sb.ToString
    End Function

    Public Function HexToBytes(ByVal Hex As String) As Byte()
        Dim bytes(Hex.Length \ 2 - 1) As Byte
        For i As Integer = 0 To bytes.Length - 1
            bytes(i) = Convert.ToByte(Hex.Substring(i * 2, 2), 16)
        Next
        Return bytes
    End Function

End Class
