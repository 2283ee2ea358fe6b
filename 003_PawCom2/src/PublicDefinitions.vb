Namespace PublicDefinitions

    ''' <summary>
    ''' Status codes that the Btrieve engine answers, as Btrieve documents them.
    ''' </summary>
    Public Enum BtrieveStatus As Short
        OK = 0
        InvalidOperation = 1
        IOError = 2
        FileNotOpen = 3
        KeyValueNotFound = 4
        DuplicateKeyValue = 5
        InvalidKeyNumber = 6
        DifferentKeyNumber = 7
        InvalidPositioning = 8
        EndOfFile = 9
        FileNotFound = 12
        DataBufferLength = 22
        NotABtrieveFile = 30
        TransactionActive = 37
        EndAbortTransactionError = 39
        InvalidRecordAddress = 43
        AccessToFileDenied = 46
        FileAlreadyExists = 59
    End Enum

    ''' <summary>
    ''' The data file names of a company folder. Callers join them as folder &amp; "\" &amp; name,
    ''' and the company search compares them with upper-cased file names.
    ''' </summary>
    Public Class DataFileNames
        Public ReadOnly Address As String = "ADDRESS.DAT"
        Public ReadOnly Aflocat As String = "AFLOCAT.DAT"
        Public ReadOnly Chart As String = "CHART.DAT"
        Public ReadOnly CompanyInformation As String = "COMPANY.DAT"
        Public ReadOnly CostCode As String = "COSTCODE.DAT"
        Public ReadOnly Customer As String = "CUSTOMER.DAT"
        Public ReadOnly Employee As String = "EMPLOYEE.DAT"
        Public ReadOnly General As String = "GENERAL.DAT"
        Public ReadOnly Job As String = "JOBS.DAT"
        Public ReadOnly JrnlHdr As String = "JRNLHDR.DAT"
        Public ReadOnly JrnlRow As String = "JRNLROW.DAT"
        Public ReadOnly LineItem As String = "LINEITEM.DAT"
        Public ReadOnly PhaseCode As String = "PHASE.DAT"
        Public ReadOnly Ruleno As String = "RULENO.DAT"
        Public ReadOnly SalesTaxCode As String = "TAXCODE.DAT"
        Public ReadOnly TaxAuthority As String = "TAXAUTH.DAT"
        Public ReadOnly UnitConversion As String = "UNITCONV.DAT"
        Public ReadOnly Vendor As String = "VENDOR.DAT"
    End Class

    ''' <summary>
    ''' The same file names under the name the programs use.
    ''' </summary>
    Public Class ptf
        Inherits DataFileNames
    End Class

    Public Class bts
        Public ReadOnly OK As BtrieveStatus = BtrieveStatus.OK
    End Class

End Namespace
