''' <summary>
''' Turns a Roles permission's access level (0 to 4, the levels AccessCodeDescription names) into
''' the 2-byte permission word stored at its offset, and back. Every permission owns its word (two
''' permissions that share an offset also share their code), so the code number names the
''' permission and does not move the bits: level k is stored as the k lowest bits on, so a higher
''' level holds every lower one (0 = none, 1 = &amp;H1, 2 = &amp;H3, 3 = &amp;H7, 4 = &amp;HF).
''' </summary>
Friend NotInheritable Class AccessEncoder

    Friend Const HighestLevel As Short = 4

    Private Sub New()
    End Sub

    ''' <summary>
    ''' The access level a permission word holds: the number of consecutive low bits that are on,
    ''' at most 4.
    ''' </summary>
    Friend Shared Function WhichBitsAreOn(ByVal Code As Short, ByVal Bits As Short) As Short
        Dim level As Short = 0
        While level < HighestLevel AndAlso (Bits And (1S << level)) <> 0
            level += 1S
        End While
        Return level
    End Function

    ''' <summary>
    ''' The permission word for an access level. A level outside 0 to 4 has no word and raises
    ''' error 5 (invalid procedure call) rather than storing something no level reads back as.
    ''' </summary>
    Friend Shared Function SetBits(ByVal Code As Short, ByVal Level As Short) As Short
        If Level < 0 OrElse Level > HighestLevel Then
            Err.Raise(5, Nothing, "Access level " & CStr(Level) & " of permission " & CStr(Code) & " is outside 0 to 4.")
        End If
        Return CShort((1 << Level) - 1)
    End Function

End Class
