''' <summary>
''' The service's account states, by the numbers its account records carry (see
''' AccountStatusDescription in Global1).
''' </summary>
Public Enum AccountStatus
    Inactive = 0
    Active = 1
    Test = 2
    [New] = 3
End Enum
