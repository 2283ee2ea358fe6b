Imports System.Runtime.InteropServices

''' <summary>
''' The calls into the Btrieve engine and the Windows functions the library uses. Each call is
''' handed to the engine's managed library.
''' </summary>
Partial Friend NotInheritable Class BtrieveNative

    ''' <summary>
    ''' The caller owns DataBuffer and its size; DataLength goes in as that size and comes back as
    ''' the byte count the engine returned.
    ''' </summary>
    Public Shared Function BtrCall(ByVal Operation As Short, ByVal PositionBlock() As Byte, ByVal DataBuffer As IntPtr, ByRef DataLength As Integer, ByVal KeyBuffer() As Byte, ByVal KeyLength As Byte, ByVal KeyNumber As Short) As Short
        Return BtrieveEngine.Engine.BtrCall(Operation, PositionBlock, DataBuffer, DataLength, KeyBuffer, KeyLength, KeyNumber)
    End Function

    Public Shared Function BtrCallVersion(ByVal Operation As Short, ByVal PositionBlock() As Byte, ByRef Version As BTR_VERSION, ByRef DataLength As Integer, ByVal KeyBuffer() As Byte, ByVal KeyLength As Byte, ByVal KeyNumber As Short) As Short
        ' The block is at least as large as BTR_VERSION, so a DataLength smaller than the
        ' structure cannot make PtrToStructure read past it.
        Dim buffer As IntPtr = Marshal.AllocHGlobal(Math.Max(DataLength, Marshal.SizeOf(Version)))
        Try
            Dim status As Short = BtrieveEngine.Engine.BtrCall(Operation, PositionBlock, buffer, DataLength, KeyBuffer, KeyLength, KeyNumber)
            ' On a nonzero status Version is left as the caller passed it.
            If status = 0 Then
                Version = CType(Marshal.PtrToStructure(buffer, GetType(BTR_VERSION)), BTR_VERSION)
            End If
            Return status
        Finally
            ' Freed in Finally, so an exception from the engine or the marshaling still releases
            ' the unmanaged block.
            Marshal.FreeHGlobal(buffer)
        End Try
    End Function

End Class
