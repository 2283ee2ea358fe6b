' Shows a list of tax transaction lines in a list view, one row per line with its fields as
' columns, and puts a summary of each line's child collections in the status label. The list comes
' in through the constructor that takes it and is read once when the form loads. Load closes the
' form at once when the list is empty. A failure on one line is reported in a message box, and the
' loop goes on to the next line.
Imports Avalara.AvaTax.RestClient

Public Class frmTransactionLines
    ''' <summary>
    ''' Set only by the constructor that takes a list, and read by the Load handler. The form holds
    ''' the caller's list object itself.
    ''' </summary>
    Private Lines As List(Of TransactionLineModel)
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' This is the constructor that gives Load a list of lines to show.
    ''' </summary>
    Public Sub New(ByVal TransactionLines As List(Of TransactionLineModel))

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Lines = TransactionLines
    End Sub

    Private Sub frmTransactionLines_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'populate listview with data
        If Lines.Count = 0 Then
            MsgBox("No lines found")
            Me.Close()
            Exit Sub
        End If
        ' Each line gets its own Try, so an exception on one line only affects that line. A row
        ' that was being built but not yet added is dropped.
        For Each Line As TransactionLineModel In Lines
            Try
                ' Subitems must be added in the designer's column order, so each row fills all 41
                ' columns. An empty nullable shows as an empty string, so every line gets a
                ' row.
                Dim Lvi As New ListViewItem(Line.id.ToString)
                Lvi.SubItems.Add(Line.transactionId.ToString)
                Lvi.SubItems.Add(Line.lineNumber)
                Lvi.SubItems.Add(Line.boundaryOverrideId.ToString)
                Lvi.SubItems.Add(Line.customerUsageType)
                Lvi.SubItems.Add(Line.entityUseCode)
                Lvi.SubItems.Add(Line.description)
                Lvi.SubItems.Add(Line.destinationAddressId.ToString)
                Lvi.SubItems.Add(Line.originAddressId.ToString)
                Lvi.SubItems.Add(Line.discountAmount.ToString)
                ' Nullable fields read Value only when HasValue is true, so an unset field gives
                ' an empty cell instead of an exception.
                If Line.discountTypeId.HasValue Then
                    Lvi.SubItems.Add(Line.discountTypeId.Value.ToString)
                Else
                    Lvi.SubItems.Add("")
                End If
                Lvi.SubItems.Add(Line.exemptAmount.ToString)
                Lvi.SubItems.Add(Line.exemptCertId.ToString)
                Lvi.SubItems.Add(Line.certificateId)
                Lvi.SubItems.Add(Line.exemptNo)
                Lvi.SubItems.Add(Line.isItemTaxable.ToString)
                Lvi.SubItems.Add(Line.isSSTP.ToString)
                Lvi.SubItems.Add(Line.itemCode)
                Lvi.SubItems.Add(Line.lineAmount.ToString)
                Lvi.SubItems.Add(Line.quantity.ToString)
                Lvi.SubItems.Add(Line.ref1)
                Lvi.SubItems.Add(Line.ref2)
                Lvi.SubItems.Add(Line.reportingDate.ToString)
                Lvi.SubItems.Add(Line.revAccount)
                Lvi.SubItems.Add(Line.sourcing.ToString)
                Lvi.SubItems.Add(Line.tax.ToString)
                Lvi.SubItems.Add(Line.taxableAmount.ToString)
                Lvi.SubItems.Add(Line.taxCalculated.ToString)
                Lvi.SubItems.Add(Line.taxCode)
                Lvi.SubItems.Add(Line.taxCodeId.ToString)
                Lvi.SubItems.Add(Line.taxDate.ToString)
                Lvi.SubItems.Add(Line.taxEngine)
                If Not Line.taxOverrideType.HasValue Then
                    Lvi.SubItems.Add("")
                Else
                    Lvi.SubItems.Add(Line.taxOverrideType.Value.ToString)
                End If
                Lvi.SubItems.Add(Line.businessIdentificationNo)
                Lvi.SubItems.Add(Line.taxOverrideAmount.ToString)
                ' A Nothing reason is added as an empty string rather than passed on as Nothing.
                If Line.taxOverrideReason Is Nothing Then
                    Lvi.SubItems.Add("")
                Else
                    Lvi.SubItems.Add(Line.taxOverrideReason)
                End If
                If Not Line.taxIncluded.HasValue Then
                    Lvi.SubItems.Add("")
                Else
                    Lvi.SubItems.Add(Line.taxIncluded.Value.ToString)
                End If
                Lvi.SubItems.Add(Line.hsCode)
                If Not Line.costInsuranceFreight.HasValue Then
                    Lvi.SubItems.Add("")
                Else
                    Lvi.SubItems.Add(Line.costInsuranceFreight.Value.ToString)
                End If
                Lvi.SubItems.Add(Line.vatCode)
                If Not Line.vatNumberTypeId.HasValue Then
                    Lvi.SubItems.Add("")
                Else
                    Lvi.SubItems.Add(Line.vatNumberTypeId.Value.ToString)
                End If
                ' The row is added before the summary is built. An exception while counting child
                ' collections therefore leaves the row in place but skips this line's label
                ' update.
                lvLines.Items.Add(Lvi)

                ' Builds a summary of the line's child collections. For example, 3 details, no
                ' nonPassthrough details, 2 location types and no parameters give "3 details, no
                ' passthrough details, 2 line location types, no parameters".
                Dim Classes As String
                If Line.details Is Nothing Then
                    Classes = "No details"
                Else
                    Classes = Line.details.Count & " details"
                End If
                If Line.nonPassthroughDetails Is Nothing Then
                    Classes = Classes & ", no passthrough details"
                Else
                    Classes = Classes & ", " & Line.nonPassthroughDetails.Count & " nonPassthrough details"
                End If
                If Line.lineLocationTypes Is Nothing Then
                    Classes = Classes & ", no location types"
                Else
                    Classes = Classes & ", " & Line.lineLocationTypes.Count & " line location types"
                End If
                If Line.parameters Is Nothing Then
                    Classes = Classes & ", no parameters"
                Else
                    Classes = Classes & ", " & Line.parameters.Count & " parameters"
                End If
                ' The label is overwritten for each line, so after the loop it describes the last
                ' line that reached this point.
                lblStatus.Text = Classes
            Catch ex As AvaTaxError
                MsgBox("Avatax error getting transaction lines:" & vbCrLf & ex.Message)
            Catch ex As Exception
                MsgBox("Error getting transaction lines: " & vbCrLf & ex.Message)
            End Try
        Next

    End Sub
End Class
