''' <summary>
''' The sales tax code record under the name the programs use; every member is TaxCodeRecord's.
''' </summary>
Public Class SalesTaxCode
    Inherits TaxCodeRecord
End Class
