' Shows an AvaTax error in a dialog, one detail message at a time. The constructor fills the title
' and cause labels from the error, keeps its detail list and displays the first entry. Each Next
' click moves to the following entry, and the button is hidden once the last entry is on screen.
' DisplayErrorDetail turns one detail into label text and substitutes defaults for missing fields.
Imports Avalara.AvaTax.RestClient

Public Class frmAvaTaxError

    ' Form will use this for its title.
    Dim mTitle As String = ""

    ' Keep track of which error message is showing.
    Dim ErrorIndex As Integer = 0
    Dim NumberOfErrors As Integer = 0
    ''' <summary>
    ''' One-based position of the detail on screen; it starts at 1 because the constructor shows
    ''' entry 0.
    ''' </summary>
    Dim ErrorCount As Integer = 1

    Public Sub New(ByVal Title As String, ByVal Err As AvaTaxError)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LabelTitle.Text = Title & " : " & Err.error.error.code
        LabelCausedBy.Text = "Caused by " & Err.error.error.target
        NumberOfErrors = Err.error.error.details.Count
        ' With a single detail there is nothing to page to, so the Next button is hidden at once.
        If NumberOfErrors = 1 Then
            ButtonNextErrorMessage.Visible = False
        End If
        Details = Err.error.error.details
        DisplayErrorDetail(Details.Item(0))


    End Sub

    ' Code to display all the messages with the error.

    Private Sub ButtonClose_Click(sender As Object, e As EventArgs) Handles ButtonClose.Click

        Me.Close()

    End Sub


    Private Sub DisplayErrorDetail(ByVal Detail As ErrorDetail)

        Dim code As Integer = 0
        If Detail.number.HasValue Then code = Detail.number

        LabelNumber.Text = "AvaTax Error Number " & code

        If Detail.message Is Nothing Then
            LabelMessage.Text = ""
        Else
            LabelMessage.Text = Detail.message
        End If

        Dim RefersTo As String = ""
        If Not Detail.refersTo Is Nothing Then RefersTo = Detail.refersTo
        LabelRefersTo.Text = "Refers to " & RefersTo

        ' Convert Severity to readable string.
        Dim SeverityText As String = ""
        ' A missing severity falls back to 4, which maps to "Unknown" below.
        Dim Severity As Integer = 4
        If Detail.severity.HasValue Then Severity = Detail.severity
        Select Case Severity
            Case 0 : SeverityText = "Success"
            Case 1 : SeverityText = "Warning"
            Case 2 : SeverityText = "Error"
            Case 3 : SeverityText = "Exception"
            Case 4 : SeverityText = "Unknown"
        End Select
        LabelSeverity.Text = SeverityText

        Dim Description As String = ""
        If Not Detail.description Is Nothing Then Description = Detail.description
        LabelDescription.Text = Description

    End Sub


    ''' <summary>
    ''' The constructor replaces this with the error's own detail list, which the Next handler
    ''' indexes into.
    ''' </summary>
    Dim Details As New List(Of ErrorDetail)

    Private Sub ButtonNextErrorMessage_Click(sender As Object, e As EventArgs) Handles ButtonNextErrorMessage.Click

        ' Example: with three details, the first click shows entry 1, and the second click shows
        ' entry 2 and hides the button.
        ErrorCount += 1
        DisplayErrorDetail(Details.Item(ErrorCount - 1))
        If ErrorCount = NumberOfErrors Then
            ButtonNextErrorMessage.Visible = False
        End If

    End Sub


End Class
