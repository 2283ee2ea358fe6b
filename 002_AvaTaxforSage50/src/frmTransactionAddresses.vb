' Shows a transaction's addresses and location types, which the caller passes in, as rows in two
' list views. The two-argument constructor stores both lists, and the Load handler reads them to
' fill the views. Each row is built inside its own Try, so a record that fails shows a message box
' and is skipped while the others still load.
Imports Avalara.AvaTax.RestClient

Public Class frmTransactionAddresses
    ''' <summary>
    ''' The form keeps the caller's list reference and reads it only on Load.
    ''' </summary>
    Private mAddresses As List(Of TransactionAddressModel)
    Private mLocationTypes As List(Of TransactionLocationTypeModel)

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub New(TransactionAddresses As List(Of TransactionAddressModel), LocationTypes As List(Of TransactionLocationTypeModel))

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mAddresses = TransactionAddresses
        mLocationTypes = LocationTypes
    End Sub

    Private Sub frmTransactionAddresses_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The form closes at once only when both lists are empty. If just one is empty, its view
        ' stays blank.
        If mAddresses.Count = 0 And mLocationTypes.Count = 0 Then
            MsgBox("No addresses or Location Types found")
            Me.Close()
            Exit Sub
        End If

        If mAddresses.Count > 0 Then
            For Each address As TransactionAddressModel In mAddresses
                Try
                    ' Calling .Value on a nullable field that has no value throws. The catch then
                    ' shows a message, and because Items.Add runs last, the row is never added.
                    Dim item As ListViewItem = New ListViewItem(address.id.Value.ToString())
                    item.SubItems.Add(address.transactionId.Value.ToString())
                    item.SubItems.Add(address.boundaryLevel.Value.ToString())
                    item.SubItems.Add(address.line1)
                    item.SubItems.Add(address.line2)
                    item.SubItems.Add(address.line3)
                    item.SubItems.Add(address.city)
                    item.SubItems.Add(address.region)
                    item.SubItems.Add(address.postalCode)
                    item.SubItems.Add(address.country)
                    item.SubItems.Add(address.taxRegionId.Value.ToString())
                    item.SubItems.Add(address.latitude)
                    item.SubItems.Add(address.longitude)

                    lvAddresses.Items.Add(item)
                Catch aex As AvaTaxError
                    MsgBox("Avatax error getting transaction addresses:" & vbCrLf & aex.Message)
                Catch ex As Exception
                    MsgBox("Error getting transaction addresses: " & vbCrLf & ex.Message)
                End Try
            Next
        End If
        If mLocationTypes.Count > 0 Then
            For Each locationType As TransactionLocationTypeModel In mLocationTypes
                Try
                    ' Sub-items fill the columns from left to right, so this order decides which
                    ' column each value appears in.
                    Dim item As ListViewItem = New ListViewItem(locationType.documentLocationTypeId.Value.ToString())
                    item.SubItems.Add(locationType.documentId.Value.ToString())
                    item.SubItems.Add(locationType.documentAddressId.Value.ToString())
                    item.SubItems.Add(locationType.locationTypeCode)
                    lvLocationTypes.Items.Add(item)
                Catch aex As AvaTaxError
                    MsgBox("Avatax error getting transaction addresses:" & vbCrLf & aex.Message)
                Catch ex As Exception
                    MsgBox("Error getting transaction addresses:" & vbCrLf & ex.Message)
                End Try
            Next
        End If
    End Sub
End Class
