''' <summary>
''' The company picker under the name SelectCompany uses: CompanyLocatorForm, with the members
''' the wrapper calls over the values the form keeps (blt, bls, blj).
''' </summary>
Friend NotInheritable Class frmSelectCompany
    Inherits CompanyLocatorForm

    Private m_iniPath As String = String.Empty

    ''' <summary>
    ''' The company folder: the one to preselect going in, the chosen one coming out, without the
    ''' separator the wrapper adds (empty when none was chosen or the picker was cancelled).
    ''' </summary>
    Public Property Path() As String
        Get
            If bob Then Return String.Empty
            Return blt.TrimEnd(COMPANY_PATH_VALUE_NAME(0), COMPANY_PATH_VALUE_NAME_DB(0))
        End Get
        Set(ByVal Value As String)
            blt = Value.TrimEnd(COMPANY_PATH_VALUE_NAME(0), COMPANY_PATH_VALUE_NAME_DB(0))
            ' An earlier pick's name and version don't go with a preset folder that no row lists.
            bls = String.Empty
            blj = String.Empty
        End Set
    End Property

    Public ReadOnly Property NameOfCompany() As String
        Get
            If bob Then Return String.Empty
            Return bls
        End Get
    End Property

    ''' <summary>
    ''' The chosen company's data version.
    ''' </summary>
    Public ReadOnly Property CompanyVersion() As String
        Get
            If bob Then Return String.Empty
            Return blj
        End Get
    End Property

    ''' <summary>
    ''' The file of the icon the form shows.
    ''' </summary>
    Public WriteOnly Property FormIcon() As String
        Set(ByVal Value As String)
            Me.Icon = New Icon(Value)
        End Set
    End Property

    ''' <summary>
    ''' Kept only: the form reads UserData.ini from the HOMEDRIVE folder.
    ''' </summary>
    Public WriteOnly Property IniPath() As String
        Set(ByVal Value As String)
            m_iniPath = Value
        End Set
    End Property

    Public Sub FormLocation(ByVal left As Integer, ByVal top As Integer)
        Me.StartPosition = FormStartPosition.Manual
        Me.Location = New Point(left, top)
    End Sub

End Class
