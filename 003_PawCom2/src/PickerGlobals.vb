''' <summary>
''' The values the picker dialogs share: the company path suffix, the search text of the Find
''' dialog and the company picker's result.
''' </summary>
Partial Friend Module Globals

    ''' <summary>
    ''' What the pickers add to a company folder before they join a data file name to it. A path
    ''' that already ends in either is taken as it is.
    ''' </summary>
    Friend Const COMPANY_PATH_VALUE_NAME As String = "\"
    Friend Const COMPANY_PATH_VALUE_NAME_DB As String = "/"

    ''' <summary>
    ''' The search text. frmFind writes it; the pickers read it and type into it under their own
    ''' names, which all forward here.
    ''' </summary>
    Friend gsTrxQuerySt As String = String.Empty

    Friend Property bll() As String
        Get
            Return gsTrxQuerySt
        End Get
        Set(ByVal Value As String)
            gsTrxQuerySt = Value
        End Set
    End Property

    Friend Property gs() As String
        Get
            Return gsTrxQuerySt
        End Get
        Set(ByVal Value As String)
            gsTrxQuerySt = Value
        End Set
    End Property

    Friend Property sFindValue() As String
        Get
            Return gsTrxQuerySt
        End Get
        Set(ByVal Value As String)
            gsTrxQuerySt = Value
        End Set
    End Property

    ' The company picker's row: name, path, status description and data version; bob is set
    ' when the picker is cancelled. The path is also the one to preselect.
    Friend bls As String = String.Empty
    Friend blt As String = String.Empty
    Friend blu As String = String.Empty
    Friend blj As String = String.Empty
    Friend bob As Boolean

    ''' <summary>
    ''' The data version of the company that holds the file, as text.
    ''' </summary>
    Friend Function bqc(ByVal FileName As String) As String
        Return CStr(GetPeachtreeVersion(FileName))
    End Function

End Module
