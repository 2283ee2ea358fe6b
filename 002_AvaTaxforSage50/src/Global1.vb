' Holds the connector's shared state as module fields: Sage 50 company details, AvaTax connection
' settings and credentials, loaded tax code, customer and transaction arrays, and temporary values
' handed between forms. Helper routines map item classes to default tax codes, turn a saved
' setting into a transaction date range, step alphanumeric reference numbers, read the version
' text file beside the accounting data, and show messages or AvaTax errors. GetDateRange asks
' AccountingSoftwareRoutines for the open period, and PeachtreeVersion stores its result in
' PTVersion as a side effect. A DataGrid column class draws cells with a chosen alignment and
' uppercases typed input.
Imports System.Runtime.InteropServices
Imports System.Text


''' <summary>
''' Members of a Module are shared and reachable without qualification, so every field below has one
''' process-wide copy that any form or routine can read or change.
''' </summary>
Module Global1

    ''' <summary>
    ''' Avalara Avatax RESTful Client
    ''' </summary>
    Friend gblClient As Avalara.AvaTax.RestClient.AvaTaxClient
    Friend gblLocalClient As LocalClient

    ''' <summary>
    ''' Built when the module is first touched, bound to the local machine, with entries written
    ''' through it carrying the third argument as their source.
    ''' </summary>
    Public gblLocalEventLog As New System.Diagnostics.EventLog("AvaTaxForSage50EventLog", System.Environment.MachineName, "AvaTaxServerCommunications")

    'This is used to describe the current version of the Sage connector
    Friend gblPluginVersion As String = My.Application.Info.Version.ToString
    Friend gblApplicationName As String = My.Application.Info.Title

    ' This contains the ID for the Avatax credentials that are used by this connector
    Friend gblSpecialName As String = "YOUR_CONNECTOR_ID"

    ' This indicates whether events are logged to the local event log
    Friend gblDevelopmentMode As Boolean = True
    Friend gblEventLogging As Boolean = False

    Friend gblSage50CompanyPath As String = ""
    Friend gblSage50CompanyName As String = ""
    Friend gblSage50CompanyVersion As String = ""
    Friend gblSage50CompanyCode As String = ""
    Friend gblSage50CompanyID As Integer = 0
    Friend gblSage50LastTimestamp As Date = #1/1/1940#
    Friend gblCompanyName As String
    Friend gblCompanyPath As String
    Friend gblCompanyVersion As String
    Friend osAddressAddr1 As Short
    ''' <summary>
    ''' These arrays start as Nothing and are paired with the separate gblNumberOf...Records
    ''' counters below, which hold how many entries are filled.
    ''' </summary>
    Friend gblAvaTaxTaxCodes() As TaxCode
    Friend gblCustomTaxCodes() As TaxCode
    Friend gblItemTaxCodes() As ItemTaxCode
    Friend gblCustomers() As Customers
    Friend gblTransactions As New System.Collections.Generic.List(Of Transaction)
    Friend gblNTransactions As Integer = 0
    'AvaTax Database settings
    Friend gblAvalaraEnvironment As String = ""
    Friend gblAvalaraSecurityMethod As String = ""
    Friend gblAvalaraURL As String = ""
    Friend gblAvalaraAccount As String = ""
    Friend gblAvalaraKey As String = ""
    Friend gblAvalaraUsername As String = ""
    Friend gblAvalaraPassword As String = ""
    Friend gblDisableWarningMessages As Boolean = False
    Friend gblAutoUpdate As Boolean = False
    Friend gblStatusText As String = ""
    Friend gblNumberOfItemTaxCodeRecords As Integer = 0
    Friend gblNumberOfCustomerRecords As Integer = 0
    Friend gblCompanyLookup() As CompanyInfo
    Friend gblNumberOfCompanyLookupRecords As Integer = 0
    'Temporary storage
    Friend gblFormResponse As String = ""
    Friend gblSelectedCustomer As Integer = 0
    Friend gblCompanySelectedIndex As Integer = 0
    Friend gblReturnAddressInUppercase As Boolean = False
    Friend gblAvaTaxRequestTimeout As Short = 0
    Friend gblShowAutoUpdateResults As String = ""
    Friend gblSelectedTransaction As Transaction
    Friend gblSelectedItemTaxCode As String = ""
    Friend gblNumberOfCustomTaxCodeRecords As Integer = 0
    Friend gblNumberOfAvaTaxTaxCodeRecords As Integer = 0
    Friend gblTotalTax As Double = 0
    Friend gblTotalOriginalTax As Double = 0
    Friend gblTotalAmount As Double = 0
    ''' <summary>
    ''' VB declares the upper bound, so this holds ten ship options, indexes 0 through 9.
    ''' </summary>
    Friend gblShipOptions(9) As ShipOption
    Friend gblSelectedShipOption As Integer = 0
    Friend gblErrorMessage As String = ""
    Friend gblSelectCompanyCancelled As Boolean
    Friend PTVersion As Double

    Structure AddressRecord
        Dim Name As String
        Dim AddressLine1 As String
        Dim AddressLine2 As String
        Dim City As String
        Dim State As String
        Dim Zipcode As String
        Dim Country As String
        Dim TaxCode As String
    End Structure

    Structure CompanyInfo
        Dim CompanyPath As String
        Dim CompanyName As String
        Dim CompanyCode As String
        Dim CompanyVersion As String
        Dim Selected As Boolean
        Dim LastTimestamp As Date
    End Structure

    Structure Customers
        Dim CustomerID As String
        Dim EntityUseCode As String
        Dim CodeDescription As String
    End Structure

    Structure ItemTaxCode
        Dim ItemID As String
        Dim TaxCode As String
    End Structure

    ''' <summary>
    ''' A value type, so reading an item from gblTransactions or assigning gblSelectedTransaction
    ''' yields a copy; to change a stored item, copy it out, edit it and write it back by index.
    ''' </summary>
    Structure Transaction
        Dim MyType As String
        Dim TrxDate As String
        Dim Reference As String
        Dim CustomerName As String
        Dim Amount As Double
        Dim Tax As Double
        Dim MyStatus As String
        Dim CustomerPO As String
        Dim CustomerIndex As Integer
        Dim RestStatus As String
        Dim NRecord As Integer
        Dim DocType As String
        Dim RestID As Long
        Dim ExemptionNo As String
        Dim CustomerID As String
        Dim SalesRepID As String
    End Structure

    Structure ShipOption
        Dim ShipMethod As String
        Dim TaxCode As String
    End Structure

    Structure TaxCode
        Dim TaxCode As String
        Dim Description As String
    End Structure

    'Currently Not used:
    Private ptf As New PawCom2.PublicDefinitions.ptf
    Private bts As New PawCom2.PublicDefinitions.bts

    ''' <summary>
    ''' Classes 0, 5, 6 and 7 share one code and class 4 gets its own; 1, 2, 3, 8 and above, and
    ''' negative values all fall to the final Else.
    ''' </summary>
    Friend Function DefaultTaxCodeForItemClass(ItemClass As Short) As String
        'Return Avalara Default TaxCode for a particular Peachtree item class
        If ItemClass = 0 Then 'Service
            Return "O0000000"
        ElseIf ItemClass = 4 Then 'Shipping / Freight
            Return "S0000000"
        ElseIf ItemClass = 5 Or ItemClass = 6 Or ItemClass = 7 Then 'Memo, Assessments, Subtotal
            Return "O0000000"
        Else
            Return "P0000000"
        End If
    End Function

    ''' <summary>
    ''' Only this helper honours gblDisableWarningMessages; direct MsgBox calls elsewhere still
    ''' appear.
    ''' </summary>
    Friend Sub WarningMsgBox(Text As String)
        If gblDisableWarningMessages = False Then Call MsgBox(Text)
    End Sub

    ''' <summary>
    ''' The text goes to a fixed file in the application folder, replacing any earlier one;
    ''' Process.Start on a .txt path opens it with the shell's associated program, and the file
    ''' stays on disk afterwards. There is no Try, so file errors reach the caller.
    ''' </summary>
    Friend Sub DisplayText(myText As String)
        'Show text in Notepad
        Dim FilenameText As String = My.Application.Info.DirectoryPath & "\" & "NotepadText.txt"
        If System.IO.File.Exists(FilenameText) = True Then
            System.IO.File.Delete(FilenameText)
        End If
        Dim sw As System.IO.StreamWriter = System.IO.File.CreateText(FilenameText)
        sw.Write(myText)
        sw.Close()
        Process.Start(FilenameText)
    End Sub

    ''' <summary>
    ''' Both dates start as today, so an unrecognised setting, or a failure in the Select, leaves a
    ''' one-day range ending today.
    ''' </summary>
    Friend Sub GetDateRange(ByRef StartDate As Date, ByRef EndDate As Date)
        Dim SR As New AccountingSoftwareRoutines

        EndDate = Today()
        StartDate = Today()
        Dim DefaultTransactionDateRange As String = My.Settings.DefaultTransactionDateRange
        If DefaultTransactionDateRange = "Sage50 Open Period" Then
            ' GetCurrentDates fills both dates by reference with the accounting period's bounds.
            SR.GetCurrentDates(StartDate, EndDate)
        Else

            Try
                Select Case DefaultTransactionDateRange

                    Case "All"
                        ' Goes back ten years from January 1 of the current year; the end date is
                        ' pushed out further below.
                        StartDate = DateSerial(Year(EndDate), 1, 1).AddYears(-10)
                    Case "This Year"
                        StartDate = DateSerial(Year(EndDate), 1, 1)
                    Case "Last 6 Months"
                        ' Months are counted from the first of the current month, so on the 15th
                        ' the start is the 1st of five months earlier, giving six calendar months
                        ' including this one.
                        StartDate = DateSerial(Year(EndDate), Month(EndDate), 1).AddMonths(-5)
                    Case "Last 3 Months"
                        StartDate = DateSerial(Year(EndDate), Month(EndDate), 1).AddMonths(-2)
                    Case "Last 2 Months"
                        StartDate = DateSerial(Year(EndDate), Month(EndDate), 1).AddMonths(-1)
                    Case "This Month"
                        StartDate = DateSerial(Year(EndDate), Month(EndDate), 1)
                    Case "Last 2 Weeks"
                        ' Minus 14 plus 1 gives 13 days back, so the range covers 14 days
                        ' including today; "Last Week" likewise covers 7.
                        StartDate = EndDate.AddDays(-14).AddDays(1)
                    Case "Last Week"
                        StartDate = EndDate.AddDays(-7).AddDays(1)
                    Case "Last 30 Days"
                        ' Subtracting 29 days makes a 30-day inclusive range; the "Last N Days"
                        ' cases below follow the same N minus 1 rule.
                        StartDate = EndDate.AddDays(-1 * (30 - 1))
                    Case "Last 4 Days"
                        StartDate = EndDate.AddDays(-3)
                    Case "Last 3 Days"
                        StartDate = EndDate.AddDays(-2)
                    Case "Last 2 Days"
                        StartDate = EndDate.AddDays(-1)
                End Select
            Catch ex As Exception
                MsgBox("Error getting date range: " & vbCrLf & ex.Message)
            End Try

        End If

        ' Don't return a bogus start date
        If StartDate <= #1/1/1990# Then
            ' Also catches an unset Date, which defaults to year 1.
            StartDate = #1/1/1991#
        End If

        If DefaultTransactionDateRange = "All" Then
            ' The far-future end keeps forward-dated transactions inside the "All" range.
            EndDate = #12/31/2099#
        ElseIf EndDate <= #1/1/1990# Then
            EndDate = Today()
        End If
    End Sub

    ''' <summary>
    ''' Looks up the enum field by its name and returns its Description attribute if one is
    ''' declared, otherwise the member name itself.
    ''' </summary>
    Public Function GetEnumDescription(ByVal EnumConstant As [Enum]) As String
        Dim fi As Reflection.FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())

        Dim attr As System.ComponentModel.DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(System.ComponentModel.DescriptionAttribute), False), System.ComponentModel.DescriptionAttribute())

        If attr.Length > 0 Then
            Return attr(0).Description
        Else
            Return EnumConstant.ToString()
        End If
    End Function

    ''' <summary>
    ''' Compares the integer against AccountStatus members; any other value, such as a status added
    ''' later, gives "Unknown".
    ''' </summary>
    Public Function AccountStatusDescription(AccountStatusId As Integer) As String
        Select Case AccountStatusId
            Case AccountStatus.Inactive
                Return "Inactive"
            Case AccountStatus.Active
                Return "Active"
            Case AccountStatus.Test
                Return "Test"
            Case AccountStatus.New
                Return "New"
            Case Else
                Return "Unknown"
        End Select
    End Function

    ''' <summary>
    ''' GetLongPathName returns the number of characters written, or zero on failure such as a path
    ''' that doesn't exist; a nonzero result counts as True, and failure yields an empty string.
    ''' </summary>
    Friend Function GetLongPath(ShortPath As String) As String

        Dim lpBuffer As New StringBuilder(256)
        Dim bufferSize As Integer = lpBuffer.Capacity

        If NativeMethods.GetLongPathName(ShortPath, lpBuffer, bufferSize) Then
            Return lpBuffer.ToString()
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Increments the run of digits at the end of the text. Traces: "SO1" gives "SO2", "41" gives
    ''' "42", "ABC" gives "ABC1", empty gives "1". Leading zeros in the digit run are not kept, so
    ''' "INV009" gives "INV10".
    ''' </summary>
    Public Function IncrementNumber(NumberText As String) As String
        'This function returns a series of numbers when this string is issued in a particular module: 
        'SO1 -> SO2... For SalesOrder, the numbering becomes alphanumeric with 14 places, so the numbers would 
        'need to be padded.

        Dim i, o As Integer
        Dim s As String = ""

        i = Len(NumberText)
        If i = 0 Then
            s = "1"
        Else
            o = i
            ' Scans right to left; o ends on the last non-digit character, or 0 when every
            ' character is a digit.
            Do While o >= 1
                If Not IsNumeric(Mid(NumberText, o, 1)) Then Exit Do
                o -= 1
            Loop
            If o = 0 Then
                s = Format(Val(NumberText) + 1, "")
            ElseIf o = i Then
                s = NumberText & "1"
            Else
                s = Left(NumberText, o) & Format(Val(Right(NumberText, i - o)) + 1, "")
            End If
        End If
        Return (s)
    End Function

    ''' <summary>
    ''' ShowDialog is modal, so the caller waits until the user closes the error form.
    ''' </summary>
    Sub ShowAvataxError(Title As String, Err As Avalara.AvaTax.RestClient.AvaTaxError)
        'Show a formatted error message for the Avatax Error encountered.
        Dim frm As New frmAvaTaxError(Title, Err)
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Reports the failure only on screen; nothing is written to any log.
    ''' </summary>
    Sub ShowEventLogError(Title As String, Ex As Exception)
        MsgBox("Error writing to event log at " & Title & vbCrLf & Ex.Message)
    End Sub

    ''' <summary>
    ''' True only when the chosen method's two fields are both non-empty; any method other than
    ''' these two returns False.
    ''' </summary>
    Function SecurityDataSpecified() As Boolean
        If gblAvalaraSecurityMethod = "UsernamePassword" Then
            'If username or password has not been specified, return False
            If gblAvalaraUsername = "" OrElse gblAvalaraPassword = "" Then Return False
            Return True
        ElseIf gblAvalaraSecurityMethod = "AccountKey" Then
            'If account or key has not been specified, return False
            If gblAvalaraAccount = "" OrElse gblAvalaraKey = "" Then Return False
            Return True
        End If
        Return False
    End Function

    ' Some Functions used to convert between unicode and string formats
    Friend Function UnicodeStringToBytes(Str As String) As Byte()
        ' Encoding.Unicode is UTF-16 little-endian, two bytes per character and no byte order
        ' mark, so UnicodeBytesToString turns these bytes back into the same text.
        Return Encoding.Unicode.GetBytes(Str)
    End Function

    Friend Function UnicodeBytesToString(Bytes As Byte()) As String
        Return Encoding.Unicode.GetString(Bytes)
    End Function

    ''' <summary>
    ''' Expects the path of a file; Version.txt is read from that file's folder. The first line,
    ''' minus a leading "F", is shifted by band: "8.2" gives 4.2, "8.8" gives 5.2, "12" gives 9.
    ''' </summary>
    Friend Function PeachtreeVersion(ByVal Filename As String) As Double
        'Return actual peachtree version number by reading the version.txt file in the application path 
        'indicated by Filename

        Dim File, VersionText As String
        Dim divideby As Integer
        Dim Version As Double

        File = Filename
        File = File.Replace("/", "\")
        ' LastIndexOfAny gives the zero-based position of the last backslash, so adding 1 gives
        ' the length of the folder part including that backslash. With no backslash the result is
        ' 0 and Version.txt is looked up in the current directory.
        divideby = File.LastIndexOfAny("\".ToCharArray)
        divideby = divideby + 1
        File = Left(File, divideby) & "Version.txt"

        Try
            Dim rd As System.IO.StreamReader
            rd = System.IO.File.OpenText(File)
            VersionText = rd.ReadLine()
            If Left(VersionText, 1) = "F" Then VersionText = Right(VersionText, Len(VersionText) - 1)
            rd.Close()
        Catch ex As Exception
            ' On a read failure PTVersion is left unchanged.
            Return (0)
        End Try

        ' ReadLine on an empty file returns Nothing, which VB compares equal to "", so an empty
        ' file gives version 0.
        If VersionText = "" Then
            Version = 0
        Else
            ' CDbl sits outside the Try, so a non-numeric first line throws to the caller.
            Version = CDbl(VersionText)
            If Version < 8.6 Then
                Version = Version - 4
            ElseIf Version < 9 Then
                Version = Version - 3.6
            Else
                Version = Version - 3
            End If
        End If

        ' Stored globally so other code can use the last version read without rereading the file.
        PTVersion = Version
        Return Version
    End Function

    ''' <summary>
    ''' Path may be a folder or the Version.txt file itself. Unlike PeachtreeVersion, Val is used,
    ''' so non-numeric text reads as 0 instead of throwing.
    ''' </summary>
    Public Sub VersionInfo(ByVal Path As String, ByRef Flavor As String, ByRef Version As Double)

        Dim VF As String = "" ' File to hold all versioning information
        Dim F As String

        F = Path
        ' A path that already names version.txt, in any case, is used as given.
        If Not F.ToUpper.EndsWith("VERSION.TXT") Then F = F + "\VERSION.TXT"
        Try
            Dim vFile As New System.IO.StreamReader(F)
            VF = vFile.ReadLine
            vFile.Close()
            ' An empty file is turned into an exception so it takes the same "<unknown>" path as a
            ' missing file.
            If VF Is Nothing Then Throw New System.IO.EndOfStreamException()
        Catch
            Flavor = "<unknown>"
            Version = 0
            Exit Sub
        End Try

        If VF.StartsWith("F") Then VF = VF.Substring(1)

        Dim PeachtreeFlavor As Integer
        Dim PeachtreeVersion As Double

        PeachtreeVersion = Val(VF)
        If PeachtreeVersion < 8.6 Then                                     ' 1993-96
            Version = PeachtreeVersion - 4
            Flavor = "Accounting"
        ElseIf PeachtreeVersion < 9 Then                                ' 1997-98
            Version = PeachtreeVersion - 3.6
            Flavor = "Accounting"
        Else
            ' From 9 upward the first line needs at least three characters: the first two give the
            ' version and everything from the fourth gives the flavour code. Trace for "21.03": 21
            ' minus 3 is 18, which becomes 2011, and flavour 3 gives "Premium 2011".
            Version = Val(VF.Substring(0, 2)) - 3
            ' Results of 10 or more become four-digit numbers; smaller ones stay as they are and
            ' are shown later in the "(V...)" form.
            If Version >= 10 Then Version = Version + 1993
            PeachtreeFlavor = Val(VF.Substring(3))
            ' Below version 15, codes 11 and 12 are reduced to 1 and 2, so they read as Accounting
            ' and Complete, not Quantum or Unknown.
            If Version < 15 And (PeachtreeFlavor = 11 Or PeachtreeFlavor = 12) Then PeachtreeFlavor -= 10
            ' From 2014 on, a code above 200 fixes the version at 2014.2 and drops the 200, so 203
            ' reads as Premium.
            If Version >= 2014 And PeachtreeFlavor > 200 Then
                Version = 2014.2
                PeachtreeFlavor -= 200
            End If
            Select Case PeachtreeFlavor
                Case 0
                    Flavor = "First Accounting"
                Case 1, 61
                    Flavor = "Accounting"
                Case 2, 62
                    Flavor = "Complete"
                Case 3
                    Flavor = "Premium"
                Case 4
                    Flavor = "Manufacturing"
                Case 5
                    Flavor = "Distribution"
                Case 6
                    Flavor = "Non Profit"
                Case 10
                    Flavor = "Construction"
                Case 11
                    Flavor = "Quantum"
                ' Codes 54 and 55 override whatever version was computed above.
                Case 54
                    Flavor = "Manufacturing"
                    Version = 11.5
                Case 55
                    Flavor = "Distribution"
                    Version = 11.5
                Case Else
                    Flavor = "Unknown: " & PeachtreeFlavor
            End Select

            ' Versions below 1000 are shown in brackets with a V, four-digit ones are appended
            ' plainly.
            If Version < 1000 Then
                Flavor = Flavor & " (V" & Version & ")"
            Else
                Flavor = Flavor & " " & Version
            End If
        End If
    End Sub

    ''' <summary>
    ''' Platform invoke declarations; with CharSet.Auto and LPWStr marshalling the wide-character
    ''' API is called, and cchBuffer counts characters, not bytes.
    ''' </summary>
    Friend NotInheritable Class NativeMethods

        <DllImport("kernel32.dll", CharSet:=CharSet.Auto, SetLastError:=True)>
        Public Shared Function GetLongPathName(<MarshalAs(UnmanagedType.LPWStr)> ByVal lpszShortPath As String, <MarshalAs(UnmanagedType.LPWStr)> ByVal lpszLongPath As StringBuilder, <MarshalAs(UnmanagedType.U4)> ByVal cchBuffer As Integer) As Integer
        End Function

    End Class

    ''' <summary>
    ''' Win32 fills RECT as left, top, right, bottom, which land in the Rectangle's X, Y, Width and
    ''' Height fields, so Width and Height here hold the right and bottom coordinates, not sizes.
    ''' </summary>
    Public Declare Function GetWindowRect Lib "user32" (
           ByVal hwnd As IntPtr,
           ByRef lpRect As Rectangle) As IntPtr

    ''' <summary>
    ''' A legacy DataGrid column that draws its text with the alignment set through DataAlignment
    ''' and forces uppercase while the cell is edited.
    ''' </summary>
    Friend Class HeaderAndDataAlignColumn
        Inherits DataGridTextBoxColumn

        Private mTxtAlign As HorizontalAlignment = HorizontalAlignment.Left
        Private mDrawTxt As New StringFormat()

        Protected Overrides Sub Edit(ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal bounds As Rectangle, ByVal [readOnly] As Boolean, ByVal instantText As String, ByVal cellIsVisible As Boolean)
            ' The base call positions and shows the edit box first, so the alignment and casing
            ' below apply to the box the user types in.
            MyBase.Edit(source, rowNum, bounds, [readOnly], instantText, cellIsVisible)
            'Align the text box
            Me.TextBox.TextAlign = mTxtAlign
            ' Uppercasing applies to new typed input only; existing values are drawn by Paint as
            ' stored.
            Me.TextBox.CharacterCasing = CharacterCasing.Upper
        End Sub

        Protected Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As Brush, ByVal foreBrush As Brush, ByVal alignToRight As Boolean)
            g.FillRectangle(backBrush, bounds) 'Set the background color for the cell
            Dim val As String
            ' Decimal values are formatted with the column's Format string; anything else uses its
            ' own ToString, which for a DBNull cell is empty.
            If TypeOf Me.GetColumnValueAtRow(source, rowNum) Is Decimal Then
                val = CType(Me.GetColumnValueAtRow(source, rowNum), Decimal).ToString(Me.Format)
            Else
                val = Me.GetColumnValueAtRow(source, rowNum).ToString()

            End If
            Dim rect As Rectangle = bounds
            ' Shrinks the drawing rectangle by 5 pixels on each side so text doesn't touch the
            ' cell borders.
            rect.Inflate(-5, 0)
            g.DrawString(val, Me.TextBox.Font, foreBrush, rect, mDrawTxt)
        End Sub

        Friend Property DataAlignment() As HorizontalAlignment
            Get
                Return mTxtAlign
            End Get
            Set(ByVal value As HorizontalAlignment)
                ' Both fields are kept in step: mTxtAlign drives the edit box and mDrawTxt drives
                ' Paint, with Left and any other value mapped to Near.
                mTxtAlign = value
                If mTxtAlign = HorizontalAlignment.Center Then
                    mDrawTxt.Alignment = StringAlignment.Center
                ElseIf mTxtAlign = HorizontalAlignment.Right Then
                    mDrawTxt.Alignment = StringAlignment.Far
                Else
                    mDrawTxt.Alignment = StringAlignment.Near
                End If
            End Set
        End Property


    End Class

End Module
