Imports System.Runtime.InteropServices

<StructLayout(LayoutKind.Sequential, pack:=1)> Public Structure BTR_VERSION
    Dim LocalClientVersion As Short
    Dim LocalClientRevision As Short
    Dim LocalClientID As Char
    Dim LocalServerVersion As Short
    Dim LocalServerRevision As Short
    Dim LocalServerID As Char
    Dim RemoteServerVersion As Short
    Dim RemoteServerRevision As Short
    Dim RemoteServerID As Char
End Structure
