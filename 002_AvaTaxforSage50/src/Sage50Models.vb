' Plain data holders with public fields and no behavior, describing line items, vendors,
' customers, company data, addresses, sales tax codes with their tax authorities, and an update
' pairing customer and address indexes with a tax code. Only company data nests an address, and
' only a tax code holds a list of authorities. Unset fields keep Visual Basic defaults: Nothing
' for strings and lists, zero for numbers, False for Booleans.
Imports System.Collections.Generic

Public Class Sage50LineItemModel
    Public Inactive As Boolean
    Public Index As Integer

    Public ItemDescription As String
    Public ItemID As String
    Public ItemTaxType As Short
End Class

Public Class Sage50VendorModel
    Public VendorName As String
    Public VendorID As String
    Public Inactive As Boolean
    Public Index As Integer
End Class

Public Class Sage50CustomerModel
    Public CustomerBillToName As String
    Public CustomerID As String
    Public Inactive As Boolean
    Public Index As Integer
End Class

Public Class Sage50CompanyDataModel
    ''' <summary>
    ''' Built with each instance, so a newly created company model starts with an empty address
    ''' rather than Nothing.
    ''' </summary>
    Public Address As New Sage50AddressModel()
    Public CompanyTypeIndex As Short
    Public Email As String
    Public FEIN As String

    Public IsCashBasis As Boolean

    Public Name As String
    Public PostingType As Short
    Public SEIN As String
    Public WebSite As String
End Class

Public Class Sage50AddressModel
    Public Address1 As String
    Public Address2 As String
    Public City As String
    Public Country As String
    Public Name As String
    Public State As String
    Public TaxCode As String
    Public Zipcode As String
End Class

Public Class Sage50SalesTaxCodeModel

    Public Description As String
    Public GUID As String
    Public LastUpdateCounter As Integer
    Public SalesTaxCode As String
    Public TaxFreight As Boolean
    ''' <summary>
    ''' Not initialized here, so it stays Nothing until a list is assigned; code that iterates it
    ''' must check first.
    ''' </summary>
    Public TaxAuthorities As List(Of Sage50TaxAuthority)


End Class

Public Class Sage50TaxAuthority
    Public AccountIndex As Integer
    Public GUID As String
    Public ID As String
    Public LastModified As String
    Public LastUpdateCounter As Integer
    Public Name As String
    Public Rate As Double
    Public Rate2 As Double
    Public TaxBasis As Integer
    Public TaxChangedAt As Double
    Public TaxUsesFormula As Boolean
    Public VendorIndex As Integer
End Class

Public Class Sage50SalesTaxCodeUpdateModel
    Public CustomerIndex As Integer
    Public AddressIndex As Integer
    Public SalesTaxCode As String
End Class
