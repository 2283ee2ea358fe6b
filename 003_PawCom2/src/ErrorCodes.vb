''' <summary>
''' Holds a mask and two 32-bit status codes as public fields, set to fixed values when constructed.
''' </summary>
Friend Class ErrorCodes

    Public ErrorMask As UInt32

    Public FirstErrorCode As UInt32

    Public SecondErrorCode As UInt32

    Public Sub New()
        ErrorMask = &HF0000000UI
        FirstErrorCode = &H80090016UI
        SecondErrorCode = &H8009000FUI
    End Sub

End Class
