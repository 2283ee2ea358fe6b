' Keeps the plugin's settings and per-company lookup tables in XML files, copying them to and from
' global variables. A general settings file under the per-user data folder holds the connection
' settings, with Key and Password passed through dataText.Encrypt and stored as hex. It also holds
' the list of companies, and reading it sets gblSage50CompanyPath, the folder where the tax code,
' item tax code, customer entity use code and ship option files are kept. Each data set has a Read
' method that parses with a forward-only XmlTextReader, a Create method that overwrites the file
' from the globals, and an Update method that deletes the file and then calls Create. The readers
' reach their data with a fixed number of Read calls in the order the matching Create method
' writes, so element names and their order must change in writer and reader together. All readers
' except the tax code one write a fresh file when theirs is missing, and errors are shown in
' message boxes rather than raised to callers.
Imports System.Xml
Imports System.IO

Module XmlFunctions

#Region "Constants - XML file names"
    ''' <summary>
    ''' Looked for and written only under Data_Path; GeneralDataOldFilename is only looked for
    ''' beside the executable, and is copied across once under this name.
    ''' </summary>
    Private Const GeneralDataFilename As String = "AvaTax for Sage 50 US Edition (Peachtree) Data.xml"
    Private Const GeneralDataOldFilename As String = "AvaTaxForPeachtreeData.xml"
    ''' <summary>
    ''' The ship option, tax code, item tax code and customer entity use code files are each joined
    ''' to gblSage50CompanyPath, so every company folder keeps its own copies; only the tax code
    ''' file is also read from Data_Path as a fallback.
    ''' </summary>
    Private Const ShipOptionFilename As String = "AvaTaxShipOptions.xml"
    Private Const AvaTaxTaxCodeFilename As String = "AvaTaxTaxCodes.xml"
    Private Const CustomTaxCodeFilename As String = "CustomTaxCodes.xml"
    Private Const ItemTaxCodeFilename As String = "AvaTaxItemTaxCodes.xml"
    Private Const CustomerEntityUseCodesFilename As String = "AvaTaxCustomerEntityUseCodes.xml"
#End Region

    ''' <summary>
    ''' One shared instance, called only from the Read methods when their file is missing, just
    ''' before the matching Create method writes the file.
    ''' </summary>
    Dim ASR As New AccountingSoftwareRoutines

    'This module needs to open the XML -- the path to which needs to be accessible first.
    'The most distinguishing characteristic of these different data sets---at least between peachtree versions or subsoftware versions of the same peachtree, may 
    'be their path.

#Region "Data - retrieve"
    ''' <summary>
    ''' Used only to find the old-named settings file beside the executable.
    ''' </summary>
    Private Function App_Path() As String
        'Returns the application's directory.
        Return My.Application.Info.DirectoryPath
    End Function

    ''' <summary>
    ''' Starts from the per-user application data folder and trims it. If the folder ends in a
    ''' backslash plus gblPluginVersion, those characters are cut. If what remains then ends with
    ''' the parenthesised suffix tested below, a further fixed 42 characters are cut. Example: a
    ''' version string of 5 characters removes 6 characters, the backslash and the version. Any
    ''' other ending is returned unchanged.
    ''' </summary>
    Private Function Data_Path() As String
        Dim strReturn As String = Nothing
        Try
            strReturn = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData
            If strReturn.EndsWith("\" & gblPluginVersion) Then
                strReturn = strReturn.Substring(0, Len(strReturn) - (gblPluginVersion.Length + 1))
                If strReturn.EndsWith("(Peachtree)") Then
                    strReturn = strReturn.Substring(0, Len(strReturn) - 42)
                End If
            End If
        Catch ex As Exception
            ' After the message, the method still returns strReturn as it stood when the error
            ' occurred, which is Nothing if the folder lookup itself threw.
            MsgBox("Error finding data directory path:" & vbCrLf & ex.Message)
        End Try

        Return strReturn
    End Function

    ''' <summary>
    ''' Loads the general settings file into globals by stepping an XmlTextReader through the
    ''' element order CreateXmlGeneralData writes. Fixed Read calls reach URL, ReadElementString
    ''' reads each setting, and hand-written loops read the Company and ShipOption records. When no
    ''' file exists in either place, it builds defaults and writes a new file.
    ''' </summary>
    Friend Sub ReadXMLGeneralData()
        'Read the data from the file in XML format
        'This populates our global variable table
        Dim dataText As New TripleDES
        Dim strNode As String
        Dim strNodeType As String
        Dim strNodeValue As String
        Dim blnDidData As Boolean = False
        Dim blnDo As Boolean
        Dim strVariable As String
        Dim intReadData As Integer

        Try
            ' A file already in the data folder wins. Otherwise the old-named file beside the
            ' executable is copied in under the new name and read from there, and the source copy
            ' stays where it was.
            If System.IO.File.Exists(Data_Path() & "\" & GeneralDataFilename) Then
                blnDidData = True
            Else
                If System.IO.File.Exists(App_Path() & "\" & GeneralDataOldFilename) Then
                    System.IO.File.Copy(App_Path() & "\" & GeneralDataOldFilename, Data_Path() & "\" & GeneralDataFilename)
                    blnDidData = True
                End If
            End If

            If blnDidData Then
                ' Both cases open the data-folder copy. XmlResolver is cleared so no external
                ' resources are fetched. Whitespace nodes are dropped so each Read lands on the
                ' next element or text node, and the fixed Read counts below depend on that.
                Dim xml As New XmlTextReader(Data_Path() & "\" & GeneralDataFilename)
                xml.XmlResolver = Nothing
                xml.WhitespaceHandling = WhitespaceHandling.None

                'Read process instruction
                xml.Read()

                'Read root element
                xml.Read()

                'Read AvalaraData element
                xml.Read()

                'Read URL element
                xml.Read()
                ' ReadElementString needs the reader to sit on the named start element and leaves
                ' it on the node after the end tag. Each following call must therefore name the
                ' next element in written order; a renamed or reordered element throws into the
                ' outer Catch.
                gblAvalaraURL = xml.ReadElementString("URL")

                'Read Account element
                gblAvalaraAccount = xml.ReadElementString("Account")

                'Read Key element and decrypt
                gblAvalaraKey = xml.ReadElementString("Key")
                Try
                    ' An empty key is kept as it is. Otherwise the stored hex text goes through
                    ' HexToBytes and Decrypt. A failure is reported and leaves the key empty
                    ' instead of ending the whole read.
                    If gblAvalaraKey IsNot Nothing AndAlso gblAvalaraKey <> "" Then
                        gblAvalaraKey = dataText.Decrypt(dataText.HexToBytes(gblAvalaraKey))
                    End If
                Catch ex As Exception
                    MsgBox("ReadXMLGeneralData failed getting Key:" & vbCrLf & ex.Message)
                    gblAvalaraKey = ""
                End Try
                'Read username element
                gblAvalaraUsername = xml.ReadElementString("Username")

                'Read password element and decrypt
                gblAvalaraPassword = xml.ReadElementString("Password")
                ' Unlike Key, Password is decrypted with no handler of its own, so an error here
                ' jumps to the outer Catch, which then rewrites the file.
                gblAvalaraPassword = dataText.Decrypt(dataText.HexToBytes(gblAvalaraPassword))

                'Read rest of elements
                gblAvaTaxRequestTimeout = CShort(xml.ReadElementString("AvaTaxRequestTimeout"))
                If gblAvaTaxRequestTimeout = 0 Then
                    gblAvaTaxRequestTimeout = 100
                End If
                ' CBool accepts the True and False text that Boolean.ToString produced when the
                ' file was written; any other non-numeric text throws into the outer Catch.
                gblDisableWarningMessages = CBool(xml.ReadElementString("DisableWarningMessages"))
                gblEventLogging = CBool(xml.ReadElementString("EnableLogging"))
                ' Both elements share one handler, so a failure on either one sets AutoUpdate to
                ' False and ShowAutoUpdateResults to the string "True". ShowAutoUpdateResults is
                ' kept as text, and CStr(CBool(...)) turns input such as "true" into "True".
                Try
                    gblAutoUpdate = CBool(xml.ReadElementString("AutoUpdate"))
                    gblShowAutoUpdateResults = CStr(CBool(xml.ReadElementString("ShowAutoUpdateResults")))
                Catch ex As Exception
                    gblAutoUpdate = False
                    gblShowAutoUpdateResults = CStr(True)
                End Try

                ' If ReadElementString throws here, for example because the element is absent,
                ' both values become empty strings instead of aborting the read.
                Try
                    gblAvalaraEnvironment = xml.ReadElementString("Environment")
                    gblAvalaraSecurityMethod = xml.ReadElementString("SecurityMethod")
                Catch ex As Exception
                    gblAvalaraEnvironment = ""
                    gblAvalaraSecurityMethod = ""
                End Try

                'Move us into the Peachtree Data Branch--NumberOfCompanyRecords and everything else.
                xml.Read()
                xml.Read()

                'Read NumberOfCompanyRecords element
                xml.Read()
                ' When every setting was present, the three Reads above move from the AvalaraData
                ' end tag onto Sage50Data, then onto the NumberOfCompanyRecords start tag, then
                ' onto its text. An element with no text gives 0 records, and CInt throws on
                ' non-numeric text.
                If xml.HasValue Then
                    gblNumberOfCompanyLookupRecords = CInt(xml.Value)
                Else
                    gblNumberOfCompanyLookupRecords = 0
                End If

                ' Moves onto the NumberOfCompanyRecords end tag, so the first Read inside the loop
                ' below lands on the first Company start tag.
                xml.Read()

                'Read Company node
                strNode = ""
                strNodeType = ""
                strNodeValue = ""
                blnDo = False
                strVariable = ""

                ' Slot 0 is the fallback index, replaced only by a record whose Selected is True.
                ' Example: with 2 records the ReDim gives slots 0 and 1; if both are marked
                ' Selected, slot 1 wins because each match overwrites the gblSage50 globals. If
                ' none is marked, those globals keep whatever they held before this call.
                gblCompanySelectedIndex = 0
                If gblNumberOfCompanyLookupRecords > 0 Then
                    ReDim gblCompanyLookup(gblNumberOfCompanyLookupRecords - 1)
                    For i As Integer = 0 To gblNumberOfCompanyLookupRecords - 1
                        blnDo = False
                        gblCompanyLookup(i).CompanyPath = ""
                        gblCompanyLookup(i).CompanyName = ""
                        gblCompanyLookup(i).CompanyVersion = ""
                        gblCompanyLookup(i).CompanyCode = ""
                        gblCompanyLookup(i).Selected = False
                        ' Each slot starts with empty strings, Selected False and a fixed default
                        ' timestamp. A field whose element is missing or empty produces no Text
                        ' node, so it keeps these values.
                        gblCompanyLookup(i).LastTimestamp = New Date(611888256000000000)   'Default value for dates
                        'Company start element reached already.
                        Dim blnHaveCompany As Boolean = False
                        ' Consumes nodes until this record's Company end tag or end of file. A
                        ' Company start tag turns on blnHaveCompany. A child start tag stores its
                        ' name in strVariable, and the Text node that follows goes to the field
                        ' that name selects. Child end tags and unknown names are ignored.
                        ' Example: for <Name>X</Name>, strVariable becomes Name and X lands in
                        ' CompanyName.
                        While Not blnDo
                            xml.Read()
                            ' Once the end of file is reached, each later pass of the For loop
                            ' hits EOF on its first Read, so the remaining slots keep their
                            ' defaults.
                            If xml.EOF Then
                                blnDo = True
                            Else
                                strNode = xml.Name
                                strNodeType = xml.NodeType.ToString
                                If xml.HasValue Then
                                    strNodeValue = xml.Value
                                Else
                                    strNodeValue = ""
                                End If
                                If strNode = "Company" And strNodeType = "EndElement" Then
                                    blnDo = True
                                    blnHaveCompany = False
                                ElseIf strNode = "Company" And strNodeType = "Element" Then
                                    'We have hit the beginning of a company record.
                                    blnHaveCompany = True
                                Else
                                    'We are in the subnodes of a company node as the next two cases will read only if blnHaveCompany is set below:
                                    If blnHaveCompany And strNodeType = "Element" Then
                                        'We are hitting an element node start:
                                        strVariable = strNode
                                    ElseIf blnHaveCompany And strNodeType = "Text" Then
                                        'We have to fill a node variable with a text value
                                        If strVariable = "Path" Then
                                            gblCompanyLookup(i).CompanyPath = strNodeValue
                                        ElseIf strVariable = "Name" Then
                                            gblCompanyLookup(i).CompanyName = strNodeValue
                                        ElseIf strVariable = "Version" Then
                                            gblCompanyLookup(i).CompanyVersion = strNodeValue
                                        ElseIf strVariable = "Code" Then
                                            gblCompanyLookup(i).CompanyCode = strNodeValue
                                        ElseIf strVariable = "Selected" Then
                                            ' CBool and CDate throw on text they cannot parse,
                                            ' which ends the whole read in the outer Catch. CDate
                                            ' uses the current culture, as does the Date.ToString
                                            ' that wrote the value.
                                            gblCompanyLookup(i).Selected = CBool(strNodeValue)
                                        ElseIf strVariable = "LastTimestamp" Then
                                            gblCompanyLookup(i).LastTimestamp = CDate(strNodeValue)
                                        End If
                                    End If
                                End If
                            End If
                        End While
                        ' Copies the selected record into the gblSage50 globals. The
                        ' gblSage50CompanyPath set here is what every per-company file method
                        ' below depends on.
                        If gblCompanyLookup(i).Selected Then
                            'Select this company in our general global cache.
                            gblSage50CompanyCode = gblCompanyLookup(i).CompanyCode
                            gblSage50CompanyName = gblCompanyLookup(i).CompanyName
                            gblSage50CompanyPath = gblCompanyLookup(i).CompanyPath
                            gblSage50CompanyVersion = gblCompanyLookup(i).CompanyVersion
                            gblSage50LastTimestamp = gblCompanyLookup(i).LastTimestamp
                            gblCompanySelectedIndex = i
                        End If
                    Next
                End If

                'We should now be at the end of company records and have done all localized processing above.
                'Let's pick up where we were going originally with the data transfer.
                xml.Read()

                'We need to iterate through each ShipOption node looking for a start element of ShipOption.
                'ShipOptions represents 10 nodes on their respective level,
                'so we call each ShipOption node in order to set values for them.
                Dim blnRead As Boolean = False
                blnDo = False

                ' The same node-driven parsing fills ten ship option slots. Each pass first clears
                ' slot i. The Index text then redirects later ShipMethod and TaxCode text to that
                ' slot, so Index must come before them. Example: if the first record carries Index
                ' 3, its values land in slot 3, and pass i = 3 clears slot 3 again before reading
                ' its own record. If the file ends early, every remaining pass stops on EOF and
                ' those slots stay empty.
                For i As Integer = 0 To 9
                    gblShipOptions(i).ShipMethod = ""
                    gblShipOptions(i).TaxCode = ""
                    intReadData = i
                    blnDo = False
                    While Not blnDo
                        'Read until we hit the end of this element.
                        xml.Read()
                        If xml.EOF Then
                            blnDo = True
                        Else
                            strNode = xml.Name
                            strNodeType = xml.NodeType.ToString
                            If xml.HasValue Then
                                strNodeValue = xml.Value
                            Else
                                strNodeValue = ""
                            End If
                            If strNode = "ShipOption" And strNodeType = "EndElement" Then
                                'Finished with this node.
                                blnDo = True
                                blnRead = False
                            ElseIf strNode = "ShipOption" And strNodeType = "Element" Then
                                'Beginning of ShipOption Element
                                blnRead = True
                            Else
                                'We are inside the ShipOption element if blnRead is True
                                If blnRead = True And strNodeType = "Element" Then
                                    'We are hitting an element node start:
                                    strVariable = strNode
                                ElseIf blnRead = True And strNodeType = "Text" Then
                                    'We have to fill a node variable with a text value:
                                    If strVariable = "Index" Then
                                        'Read an index node
                                        intReadData = CInt(strNodeValue)
                                    ElseIf strVariable = "ShipMethod" Then
                                        gblShipOptions(intReadData).ShipMethod = strNodeValue
                                    ElseIf strVariable = "TaxCode" Then
                                        'Tax Code from Sage 50
                                        gblShipOptions(intReadData).TaxCode = strNodeValue
                                    End If
                                End If
                            End If
                        End If
                    End While
                Next
                ' Releases the file so a later Create call can overwrite it.
                xml.Close()
            Else  'Init data store
                ' No settings file was found anywhere. ASR.GetShipMethods runs, each of the ten
                ' slots gets tax code FR, and a new settings file is written from the current
                ' globals.
                ASR.GetShipMethods()
                For i As Integer = 0 To 9
                    gblShipOptions(i).TaxCode = "FR"
                Next
                CreateXmlGeneralData()
            End If
        Catch ex As Exception
            ' The file is rewritten from the globals as they stand. Fields read before the error
            ' keep their file values, and the rest keep whatever they held before this call.
            MsgBox("Could not read AvaTax for Sage 50 US Edition (Peachtree) Data.xml: " & ex.Message)
            CreateXmlGeneralData()
        End Try
    End Sub
#End Region

#Region "Data - create"
    ''' <summary>
    ''' Writes the globals in the exact order ReadXMLGeneralData expects: an AvalaraData block of
    ''' settings, then a Sage50Data block with the company count followed by that many Company
    ''' records. An XmlTextWriter opened on a path creates the file or truncates an existing one.
    ''' </summary>
    Friend Sub CreateXmlGeneralData()
        Dim dataText As New TripleDES
        Try
            Dim xml As New XmlTextWriter(Data_Path() & "\" & GeneralDataFilename, Nothing)
            xml.WriteStartDocument()
            'Root element
            xml.WriteStartElement("AvaTaxForSage50")

            'AvalaraData nodes follow:
            xml.WriteStartElement("AvalaraData", "")
            xml.WriteStartElement("URL", "")
            xml.WriteString(gblAvalaraURL)
            xml.WriteEndElement()
            xml.WriteStartElement("Account", "")
            xml.WriteString(gblAvalaraAccount)
            xml.WriteEndElement()
            xml.WriteStartElement("Key", "")
            ' Key and Password go through Encrypt and then BytesToHex, the reverse of the
            ' HexToBytes and Decrypt used on read.
            xml.WriteString(dataText.BytesToHex(dataText.Encrypt(gblAvalaraKey)))
            xml.WriteEndElement()
            xml.WriteStartElement("Username", "")
            xml.WriteString(gblAvalaraUsername)
            xml.WriteEndElement()
            xml.WriteStartElement("Password", "")
            xml.WriteString(dataText.BytesToHex(dataText.Encrypt(gblAvalaraPassword)))
            xml.WriteEndElement()
            xml.WriteStartElement("AvaTaxRequestTimeout", "")
            ' Booleans and the timeout are written with ToString, giving text such as True or 100,
            ' which CBool and CShort accept on read.
            xml.WriteString(gblAvaTaxRequestTimeout.ToString)
            xml.WriteEndElement()
            xml.WriteStartElement("DisableWarningMessages", "")
            xml.WriteString(gblDisableWarningMessages.ToString)
            xml.WriteEndElement()
            xml.WriteStartElement("EnableLogging", "")
            xml.WriteString(gblEventLogging.ToString)
            xml.WriteEndElement()
            xml.WriteStartElement("AutoUpdate", "")
            xml.WriteString(gblAutoUpdate.ToString)
            xml.WriteEndElement()
            xml.WriteStartElement("ShowAutoUpdateResults", "")
            xml.WriteString(gblShowAutoUpdateResults.ToString)
            xml.WriteEndElement()
            xml.WriteStartElement("Environment", "")
            xml.WriteString(gblAvalaraEnvironment)
            xml.WriteEndElement()
            xml.WriteStartElement("SecurityMethod", "")
            xml.WriteString(gblAvalaraSecurityMethod)
            xml.WriteEndElement()

            xml.WriteEndElement()   'AvalaraData

            'Sage50Data nodes follow:
            xml.WriteStartElement("Sage50Data", "")
            xml.WriteStartElement("NumberOfCompanyRecords", "")
            ' WriteValue writes the count as text even when it is 0, so the reader always finds a
            ' value node here. The loop below needs gblCompanyLookup to hold at least this many
            ' entries, otherwise indexing throws into the Catch.
            xml.WriteValue(gblNumberOfCompanyLookupRecords)
            xml.WriteEndElement()
            'CompanyData elements follow:
            If gblNumberOfCompanyLookupRecords > 0 Then
                For i As Integer = 0 To gblNumberOfCompanyLookupRecords - 1
                    xml.WriteStartElement("Company", "")
                    xml.WriteStartElement("Path", "")
                    xml.WriteString(gblCompanyLookup(i).CompanyPath)
                    xml.WriteEndElement()
                    xml.WriteStartElement("Name", "")
                    xml.WriteString(gblCompanyLookup(i).CompanyName)
                    xml.WriteEndElement()
                    xml.WriteStartElement("Version", "")
                    xml.WriteString(gblCompanyLookup(i).CompanyVersion)
                    xml.WriteEndElement()
                    xml.WriteStartElement("Code", "")
                    xml.WriteString(gblCompanyLookup(i).CompanyCode)
                    xml.WriteEndElement()
                    xml.WriteStartElement("Selected", "")
                    xml.WriteString(gblCompanyLookup(i).Selected.ToString)
                    xml.WriteEndElement()
                    xml.WriteStartElement("LastTimestamp", "")
                    ' Written in the current culture's date format, which CDate parses with the
                    ' same culture on read.
                    xml.WriteString(gblCompanyLookup(i).LastTimestamp.ToString)
                    xml.WriteEndElement()
                    xml.WriteEndElement()   'Company element
                Next
            End If
            xml.WriteEndElement() 'Sage50Data

            xml.WriteEndDocument()
            ' Close flushes the buffered output, and the file is complete only after this call.
            xml.Close()
            xml = Nothing
        Catch ex As Exception
            MsgBox("Could not create AvaTax for Sage 50 US Edition (Peachtree) Data.xml: " & ex.Message)
        End Try
    End Sub
#End Region

#Region "Data - update"
    ''' <summary>
    ''' Deletes the settings file and recreates it. File.Delete does not throw when the file is
    ''' absent, so this also works for a first save. A delete error, such as a locked file, ends
    ''' here before any rewrite.
    ''' </summary>
    Friend Sub UpdateXmlGeneralData()
        Try
            System.IO.File.Delete(Data_Path() & "\" & GeneralDataFilename)
            CreateXmlGeneralData()
        Catch ex As Exception
            MsgBox("Error in UpdateXmlData: " & ex.Message)
        End Try
    End Sub
#End Region

#Region "TaxCodes - retrieve"
    ''' <summary>
    ''' Loads tax code records into gblAvaTaxTaxCodes, preferring the company-folder copy and
    ''' falling back to the data-folder copy. With no company path, or with neither file present, it
    ''' returns and leaves the array untouched. TaxCodeRecord elements are parsed with the same
    ''' flag-and-name scheme used for companies.
    ''' </summary>
    Friend Sub ReadXMLTaxCodes()
        Dim xml As XmlTextReader
        Dim strNode As String
        Dim strNodeValue As String
        Dim strNodeType As String
        Dim blnDo As Boolean
        Dim intReadData As Integer = 0
        Dim strVariable As String
        Try
            If gblSage50CompanyPath = "" Then
                Exit Sub
            End If
            If System.IO.File.Exists(gblSage50CompanyPath & "\" & AvaTaxTaxCodeFilename) Then
                xml = New XmlTextReader(gblSage50CompanyPath & "\" & AvaTaxTaxCodeFilename)
            ElseIf System.IO.File.Exists(Data_Path() & "\" & AvaTaxTaxCodeFilename) Then
                xml = New XmlTextReader(Data_Path() & "\" & AvaTaxTaxCodeFilename)
            Else
                Exit Sub
            End If
            xml.XmlResolver = Nothing
            xml.WhitespaceHandling = WhitespaceHandling.None
            xml.Read()          'Process instruction
            xml.Read()          'Root element
            xml.Read()          'Count element
            xml.Read()          'Integer value
            ' With whitespace dropped, the fourth Read lands on the count's text. If the count
            ' element has no text, nothing is loaded and UpdateXmlTaxCodes rewrites the
            ' company-folder file; that method calls back into this one when gblAvaTaxTaxCodes is
            ' empty.
            If xml.HasValue Then
                intReadData = CInt(xml.Value)
            Else
                intReadData = 0
                UpdateXmlTaxCodes()
            End If
            strNode = ""
            strNodeType = ""
            strNodeValue = ""
            If intReadData > 0 Then
                ' ReDim without Preserve discards the previous codes. A record lacking a TaxCode
                ' or Description element leaves that field at the default ReDim gave it. Example:
                ' a count of 3 makes slots 0 to 2, filled in file order.
                ReDim gblAvaTaxTaxCodes(intReadData - 1)
                For i As Integer = 0 To intReadData - 1
                    blnDo = False
                    Dim blnRead As Boolean = False
                    strVariable = ""
                    While Not blnDo
                        xml.Read()
                        If xml.EOF Then
                            blnDo = True
                        Else
                            strNode = xml.Name
                            strNodeType = xml.NodeType.ToString
                            If xml.HasValue Then
                                strNodeValue = xml.Value
                            Else
                                strNodeValue = ""
                            End If
                            If strNode = "TaxCodeRecord" And strNodeType = "EndElement" Then
                                blnDo = True
                                blnRead = False
                            ElseIf strNode = "TaxCodeRecord" And strNodeType = "Element" Then
                                blnRead = True
                            Else
                                If blnRead = True And strNodeType = "Element" Then
                                    strVariable = strNode
                                ElseIf blnRead = True And strNodeType = "Text" Then
                                    If strVariable = "TaxCode" Then
                                        gblAvaTaxTaxCodes(i).TaxCode = strNodeValue
                                    ElseIf strVariable = "Description" Then
                                        gblAvaTaxTaxCodes(i).Description = strNodeValue
                                    End If
                                End If
                            End If
                        End If
                    End While
                Next
            End If
            xml.Close()
        Catch ex As Exception
            MsgBox("Could not read " & AvaTaxTaxCodeFilename & ": " & ex.Message)
            CreateXmlGeneralData()
        End Try
    End Sub
#End Region

#Region "TaxCodes - create"
    ''' <summary>
    ''' Writes gblAvaTaxTaxCodes to the company folder only. The count written is the array length,
    ''' so ReadXMLTaxCodes rebuilds the same number of slots.
    ''' </summary>
    Friend Sub CreateXmlTaxCodes()
        Try
            Dim xml As New XmlTextWriter(gblSage50CompanyPath & "\" & AvaTaxTaxCodeFilename, Nothing)
            xml.WriteStartDocument()            ' XML Declaration (e.g., '<?xml version="1.0" encoding="UTF-8"?>').
            xml.WriteStartElement("AvaTaxTaxCodes")

            xml.WriteStartElement("NumberOfTaxCodeRecords", "")
            xml.WriteValue(gblAvaTaxTaxCodes.Count)
            xml.WriteEndElement()

            If gblAvaTaxTaxCodes.Count > 0 Then
                For i As Integer = 0 To gblAvaTaxTaxCodes.Count - 1
                    xml.WriteStartElement("TaxCodeRecord", "")
                    xml.WriteStartElement("TaxCode", "")
                    xml.WriteString(gblAvaTaxTaxCodes(i).TaxCode)
                    xml.WriteEndElement()   'TaxCode
                    xml.WriteStartElement("Description", "")
                    xml.WriteString(gblAvaTaxTaxCodes(i).Description)
                    xml.WriteEndElement()   'Description
                    xml.WriteEndElement()   'TaxCodeRecord
                Next
            End If

            xml.WriteEndElement() 'Root Element
            xml.WriteEndDocument()
            xml.Close()
            xml = Nothing
        Catch ex As Exception
            MsgBox("Could not create " & AvaTaxTaxCodeFilename & ": " & ex.Message)
        End Try
    End Sub
#End Region

#Region "TaxCodes - update"
    ''' <summary>
    ''' Removes the company-folder file and then reloads when the in-memory list is empty. Because
    ''' the delete comes first, that reload can only find the data-folder copy, so an empty list is
    ''' refilled from there and then written back to the company folder.
    ''' </summary>
    Friend Sub UpdateXmlTaxCodes()
        Try
            If System.IO.File.Exists(gblSage50CompanyPath & "\" & AvaTaxTaxCodeFilename) Then
                System.IO.File.Delete(gblSage50CompanyPath & "\" & AvaTaxTaxCodeFilename)
            End If
            If gblAvaTaxTaxCodes.Count = 0 Then
                ReadXMLTaxCodes()
            End If
            CreateXmlTaxCodes()
        Catch ex As Exception
            MsgBox("Error in UpdateXmlTaxCodes: " & ex.Message)
        End Try
    End Sub
#End Region

#Region "ItemTaxCodes - read"
    ''' <summary>
    ''' Loads item-to-tax-code pairs for the selected company into gblItemTaxCodes and
    ''' gblNumberOfItemTaxCodeRecords. With no file, it calls ASR.BuildTaxCodeItems and writes the
    ''' file. A parse error shows a message and writes the file from whatever the globals hold at
    ''' that point.
    ''' </summary>
    Friend Sub ReadXMLItemTaxCodes()
        Dim strNode As String
        Dim strNodeValue As String
        Dim strNodeType As String
        Dim blnDo As Boolean
        Dim strVariable As String

        If gblSage50CompanyPath = "" Then 'This is important to reduce load on the disk.
            Exit Sub
        End If
        Try
            If System.IO.File.Exists(gblSage50CompanyPath & "\" & ItemTaxCodeFilename) Then
                Dim xml As New XmlTextReader(gblSage50CompanyPath & "\" & ItemTaxCodeFilename)
                xml.XmlResolver = Nothing
                xml.WhitespaceHandling = WhitespaceHandling.None
                xml.Read()          'Process instruction
                xml.Read()          'Root element
                xml.Read()          'NumberOfItemTaxCodeRecords element
                xml.Read()          'NumberOfItemTaxCodeRecords value -integer
                If xml.HasValue Then
                    gblNumberOfItemTaxCodeRecords = CInt(xml.Value)
                Else
                    gblNumberOfItemTaxCodeRecords = 0
                End If
                strNode = ""
                strNodeType = ""
                strNodeValue = ""
                ' The fourth Read landed on the count's text, and that count sizes the array.
                ' Children are matched by name, so ItemID and TaxCode may come in either order
                ' within a record; records missing before end of file keep the ReDim defaults.
                If gblNumberOfItemTaxCodeRecords > 0 Then
                    ReDim gblItemTaxCodes(gblNumberOfItemTaxCodeRecords - 1)
                    For i As Integer = 0 To gblNumberOfItemTaxCodeRecords - 1
                        blnDo = False
                        Dim blnRead As Boolean = False
                        strVariable = ""
                        While Not blnDo
                            xml.Read()          'Starting at <ItemTaxCodeRecord> and now Item
                            If xml.EOF Then
                                blnDo = True
                            Else
                                strNode = xml.Name
                                strNodeType = xml.NodeType.ToString
                                If xml.HasValue Then
                                    strNodeValue = xml.Value
                                Else
                                    strNodeValue = ""
                                End If
                                If strNode = "ItemTaxCodeRecord" And strNodeType = "EndElement" Then
                                    blnDo = True
                                    blnRead = False
                                ElseIf strNode = "ItemTaxCodeRecord" And strNodeType = "Element" Then
                                    blnRead = True
                                Else
                                    If blnRead = True And strNodeType = "Element" Then
                                        strVariable = strNode
                                    ElseIf blnRead = True And strNodeType = "Text" Then
                                        If strVariable = "ItemID" Then
                                            gblItemTaxCodes(i).ItemID = strNodeValue
                                        ElseIf strVariable = "TaxCode" Then
                                            gblItemTaxCodes(i).TaxCode = strNodeValue
                                        End If
                                    End If
                                End If
                            End If
                        End While
                    Next
                End If
                xml.Close()
            Else
                ' First run for this company: ASR.BuildTaxCodeItems is called, then the file is
                ' written from the globals as they stand afterwards, so later reads take the file
                ' branch.
                ASR.BuildTaxCodeItems()
                CreateXmlItemTaxCodes()
            End If
        Catch ex As Exception
            MsgBox("Could not read " & ItemTaxCodeFilename & ": " & ex.Message)
            CreateXmlItemTaxCodes()
        End Try
    End Sub
#End Region

#Region "ItemTaxCodes - create"
    ''' <summary>
    ''' Writes gblNumberOfItemTaxCodeRecords followed by that many ItemTaxCodeRecord entries.
    ''' gblItemTaxCodes must hold at least that many elements, otherwise indexing throws and only a
    ''' message is shown.
    ''' </summary>
    Friend Sub CreateXmlItemTaxCodes()

        If gblSage50CompanyPath = "" Then
            Exit Sub
        End If

        Try
            Dim xml As New XmlTextWriter(gblSage50CompanyPath & "\" & ItemTaxCodeFilename, Nothing)
            xml.WriteStartDocument()            ' XML Declaration (e.g., '<?xml version="1.0" encoding="UTF-8"?>').
            xml.WriteStartElement("AvaTaxItemTaxCodes")

            xml.WriteStartElement("NumberOfItemTaxCodeRecords", "")
            xml.WriteValue(gblNumberOfItemTaxCodeRecords)
            xml.WriteEndElement()

            If gblNumberOfItemTaxCodeRecords > 0 Then
                For i As Integer = 0 To gblNumberOfItemTaxCodeRecords - 1
                    xml.WriteStartElement("ItemTaxCodeRecord", "")
                    xml.WriteStartElement("ItemID", "")
                    xml.WriteString(gblItemTaxCodes(i).ItemID)
                    xml.WriteEndElement()   'ItemID
                    xml.WriteStartElement("TaxCode", "")
                    xml.WriteString(gblItemTaxCodes(i).TaxCode)
                    xml.WriteEndElement()   'TaxCode
                    xml.WriteEndElement()   'ItemTaxCodeRecord
                Next
            End If
            xml.WriteEndElement() 'Root Element
            xml.WriteEndDocument()
            xml.Close()
            xml = Nothing
        Catch ex As Exception
            MsgBox("Could not create " & ItemTaxCodeFilename & ": " & ex.Message)
        End Try
    End Sub
#End Region

#Region "ItemTaxCodes - update"
    ''' <summary>
    ''' Returns when no company is selected; otherwise deletes the file and rewrites it from the
    ''' globals. File.Delete on a missing file does not throw.
    ''' </summary>
    Friend Sub UpdateXmlItemTaxCodes()
        If gblSage50CompanyPath = "" Then
            Exit Sub
        End If
        Try
            System.IO.File.Delete(gblSage50CompanyPath & "\" & ItemTaxCodeFilename)
            CreateXmlItemTaxCodes()
        Catch ex As Exception
            MsgBox("Error in UpdateXmlItemTaxCodes: " & ex.Message)
        End Try
    End Sub
#End Region

#Region "CustomerEntityUseCodes - read"
    ''' <summary>
    ''' Same layout and flow as the item tax code reader, keyed on CustomerRecord with CustomerID,
    ''' EntityUseCode and CodeDescription in any order. The count read into
    ''' gblNumberOfCustomerRecords sizes gblCustomers, and records missing before end of file keep
    ''' the ReDim defaults.
    ''' </summary>
    Friend Sub ReadXMLCustomerEntityUseCodes()
        Dim strNode As String
        Dim strNodeValue As String
        Dim strNodeType As String
        Dim blnDo As Boolean
        Dim strVariable As String

        If gblSage50CompanyPath = "" Then 'This is important to reduce load on the disk.
            Exit Sub
        End If
        Try
            If System.IO.File.Exists(gblSage50CompanyPath & "\" & CustomerEntityUseCodesFilename) Then
                Dim xml As New XmlTextReader(gblSage50CompanyPath & "\" & CustomerEntityUseCodesFilename)
                xml.XmlResolver = Nothing
                xml.WhitespaceHandling = WhitespaceHandling.None
                xml.Read()          'Process instruction
                xml.Read()          'Root element
                xml.Read()          'NumberOfCustomerRecords element
                xml.Read()          'NumberOfCustomerRecords value -integer
                If xml.HasValue Then
                    gblNumberOfCustomerRecords = CInt(xml.Value)
                Else
                    gblNumberOfCustomerRecords = 0
                End If
                strNode = ""
                strNodeType = ""
                strNodeValue = ""
                If gblNumberOfCustomerRecords > 0 Then
                    ReDim gblCustomers(gblNumberOfCustomerRecords - 1)
                    For i As Integer = 0 To gblNumberOfCustomerRecords - 1
                        blnDo = False
                        Dim blnRead As Boolean = False
                        strVariable = ""
                        While Not blnDo
                            xml.Read()          'Starting at <CustomerRecord> and now Item
                            If xml.EOF Then
                                blnDo = True
                            Else
                                strNode = xml.Name
                                strNodeType = xml.NodeType.ToString
                                If xml.HasValue Then
                                    strNodeValue = xml.Value
                                Else
                                    strNodeValue = ""
                                End If
                                If strNode = "CustomerRecord" And strNodeType = "EndElement" Then
                                    blnDo = True
                                    blnRead = False
                                ElseIf strNode = "CustomerRecord" And strNodeType = "Element" Then
                                    blnRead = True
                                Else
                                    If blnRead = True And strNodeType = "Element" Then
                                        strVariable = strNode
                                    ElseIf blnRead = True And strNodeType = "Text" Then
                                        If strVariable = "CustomerID" Then
                                            gblCustomers(i).CustomerID = strNodeValue
                                        ElseIf strVariable = "EntityUseCode" Then
                                            gblCustomers(i).EntityUseCode = strNodeValue
                                        ElseIf strVariable = "CodeDescription" Then
                                            gblCustomers(i).CodeDescription = strNodeValue
                                        End If
                                    End If
                                End If
                            End If
                        End While
                    Next
                End If
                xml.Close()
            Else
                ' First run for this company: ASR.BuildCustomerEntityUseCodes is called, then the
                ' file is written from the resulting globals.
                ASR.BuildCustomerEntityUseCodes()
                CreateXmlCustomerEntityUseCodes()
            End If
        Catch ex As Exception
            MsgBox("Could not read " & CustomerEntityUseCodesFilename & ": " & ex.Message)
            CreateXmlCustomerEntityUseCodes()
        End Try
    End Sub
#End Region

#Region "CustomerEntityUseCodes - create"
    ''' <summary>
    ''' Writes gblNumberOfCustomerRecords and that many CustomerRecord entries, so gblCustomers must
    ''' hold at least that many elements. The root name and child names here must match the strings
    ''' ReadXMLCustomerEntityUseCodes compares against.
    ''' </summary>
    Friend Sub CreateXmlCustomerEntityUseCodes()
        If gblSage50CompanyPath = "" Then
            Exit Sub
        End If

        Try
            Dim xml As New XmlTextWriter(gblSage50CompanyPath & "\" & CustomerEntityUseCodesFilename, Nothing)
            xml.WriteStartDocument()            ' XML Declaration (e.g., '<?xml version="1.0" encoding="UTF-8"?>').
            xml.WriteStartElement("AvaTaxCustomerEntityUseCodes")

            xml.WriteStartElement("NumberOfCustomerRecords", "")
            xml.WriteValue(gblNumberOfCustomerRecords)
            xml.WriteEndElement()

            If gblNumberOfCustomerRecords > 0 Then
                For i As Integer = 0 To gblNumberOfCustomerRecords - 1
                    xml.WriteStartElement("CustomerRecord", "")
                    xml.WriteStartElement("CustomerID", "")
                    xml.WriteString(gblCustomers(i).CustomerID)
                    xml.WriteEndElement()   'CustomerID
                    xml.WriteStartElement("EntityUseCode", "")
                    xml.WriteString(gblCustomers(i).EntityUseCode)
                    xml.WriteEndElement()   'EntityUseCode
                    xml.WriteStartElement("CodeDescription", "")
                    xml.WriteString(gblCustomers(i).CodeDescription)
                    xml.WriteEndElement()   'CodeDescription
                    xml.WriteEndElement()   'CustomerRecord
                Next
            End If
            xml.WriteEndElement() 'Root Element
            xml.WriteEndDocument()
            xml.Close()
            xml = Nothing
        Catch ex As Exception
            MsgBox("Could not create " & CustomerEntityUseCodesFilename & ": " & ex.Message)
        End Try
    End Sub
#End Region

#Region "CustomerEntityUseCodes - update"
    ''' <summary>
    ''' Deletes the company's customer file and rewrites it from gblCustomers; nothing happens when
    ''' no company is selected.
    ''' </summary>
    Friend Sub UpdateXmlCustomerEntityUseCodes()
        If gblSage50CompanyPath = "" Then
            Exit Sub
        End If

        Try
            System.IO.File.Delete(gblSage50CompanyPath & "\" & CustomerEntityUseCodesFilename)
            CreateXmlCustomerEntityUseCodes()
        Catch ex As Exception
            MsgBox("Error in UpdateXmlCustomerEntityUseCodes: " & ex.Message)
        End Try
    End Sub
#End Region

#Region "ShipOptions - retrieve"
    ''' <summary>
    ''' Fills the ten gblShipOptions slots from the company folder's ship option file, with the same
    ''' parsing as the ship option section of ReadXMLGeneralData. It skips everything when
    ''' gblSage50CompanyPath is exactly a backslash. With no file, it calls ASR.GetShipMethods, sets
    ''' each tax code to FR and writes the file.
    ''' </summary>
    Friend Sub ReadXMLShipOptions()
        Dim strNode As String
        Dim strNodeValue As String
        Dim strNodeType As String
        Dim blnDo As Boolean
        Dim blnRead As Boolean
        Dim strVariable As String
        Dim intReadData As Integer

        'Is there a company path?
        If gblSage50CompanyPath <> "\" Then
            Try
                If System.IO.File.Exists(gblSage50CompanyPath & "\" & ShipOptionFilename) Then
                    Dim xml As New XmlTextReader(gblSage50CompanyPath & "\" & ShipOptionFilename)
                    xml.XmlResolver = Nothing
                    xml.WhitespaceHandling = WhitespaceHandling.None
                    'Read process instruction
                    xml.Read()
                    'Read root element
                    xml.Read()
                    strNode = ""
                    strNodeType = ""
                    strNodeValue = ""
                    strVariable = ""
                    'Initialize the ship options:
                    blnDo = False
                    blnRead = False

                    ' The two Reads above leave the reader on the ShipOptions root, so the first
                    ' pass's Read reaches the first ShipOption start tag. Because
                    ' CreateXmlShipOptions writes Index values 0 to 9 in order, a file it wrote
                    ' fills slot i on pass i.
                    For i As Integer = 0 To 9
                        gblShipOptions(i).ShipMethod = ""
                        gblShipOptions(i).TaxCode = ""
                        intReadData = i
                        blnDo = False
                        While Not blnDo
                            'Read until we hit the end of this element.
                            xml.Read()
                            If xml.EOF Then
                                blnDo = True
                            Else
                                strNode = xml.Name
                                strNodeType = xml.NodeType.ToString
                                If xml.HasValue Then
                                    strNodeValue = xml.Value
                                Else
                                    strNodeValue = ""
                                End If
                                If strNode = "ShipOption" And strNodeType = "EndElement" Then
                                    'Finished with this node.
                                    blnDo = True
                                    blnRead = False
                                ElseIf strNode = "ShipOption" And strNodeType = "Element" Then
                                    'Beginning of ShipOption Element
                                    blnRead = True
                                Else
                                    'We are inside the ShipOption element if blnRead is True
                                    If blnRead = True And strNodeType = "Element" Then
                                        'We are hitting an element node start:
                                        strVariable = strNode
                                    ElseIf blnRead = True And strNodeType = "Text" Then
                                        'We have to fill a node variable with a text value:
                                        If strVariable = "Index" Then
                                            'Read an index node
                                            intReadData = CInt(strNodeValue)
                                        ElseIf strVariable = "ShipMethod" Then
                                            gblShipOptions(intReadData).ShipMethod = strNodeValue
                                        ElseIf strVariable = "TaxCode" Then
                                            'Tax Code from Sage 50
                                            gblShipOptions(intReadData).TaxCode = strNodeValue
                                        End If
                                    End If
                                End If
                            End If
                        End While
                    Next i
                    xml.Close()
                Else
                    'Create the data file for the first time.
                    ASR.GetShipMethods()
                    For i As Integer = 0 To 9
                        gblShipOptions(i).TaxCode = "FR"
                    Next
                    CreateXmlShipOptions()
                End If
            Catch ex As Exception
                MsgBox("Could not read " & ShipOptionFilename & ": " & ex.Message)
                ' The file is rewritten from the slots as they stand: slots read before the error
                ' keep their file values, and the slot being read may be left cleared.
                CreateXmlShipOptions()
            End Try
        End If
    End Sub
#End Region

#Region "ShipOptions - create"
    ''' <summary>
    ''' Writes ten ShipOption records, each with Index, ShipMethod and TaxCode in that order,
    ''' because the reader needs Index before the other two. Slots are written as they stand,
    ''' including empty ones.
    ''' </summary>
    Friend Sub CreateXmlShipOptions()
        If gblSage50CompanyPath = "" Then
            Exit Sub
        End If
        Try
            Dim xml As New XmlTextWriter(gblSage50CompanyPath & "\" & ShipOptionFilename, Nothing)
            xml.WriteStartDocument()            ' XML Declaration (e.g., '<?xml version="1.0" encoding="UTF-8"?>').
            xml.WriteStartElement("ShipOptions", "")
            For i As Integer = 0 To 9  'would be better to use global count but we'd have to write it to disk to do that.
                xml.WriteStartElement("ShipOption", "")
                xml.WriteStartElement("Index", "")
                xml.WriteString(i.ToString)
                xml.WriteEndElement()   'Index
                xml.WriteStartElement("ShipMethod", gblShipOptions(i).ShipMethod)
                xml.WriteString(gblShipOptions(i).ShipMethod)
                xml.WriteEndElement()   'ShipMethod
                xml.WriteStartElement("TaxCode", gblShipOptions(i).TaxCode)
                xml.WriteString(gblShipOptions(i).TaxCode)
                xml.WriteEndElement()   'TaxCode
                xml.WriteEndElement()   'ShipOption
            Next
            xml.WriteEndElement() 'Root Element
            xml.WriteEndDocument()
            xml.Close()
            xml = Nothing
        Catch ex As Exception
            MsgBox("Could not create " & ShipOptionFilename & ": " & ex.Message)
        End Try
    End Sub
#End Region

#Region "ShipOptions - update"
    ''' <summary>
    ''' Deletes the company's ship option file and rewrites all ten slots; nothing happens when no
    ''' company is selected.
    ''' </summary>
    Friend Sub UpdateXmlShipOptions()
        If gblSage50CompanyPath = "" Then
            Exit Sub
        End If
        Try
            'Delete this XML file:
            System.IO.File.Delete(gblSage50CompanyPath & "\" & ShipOptionFilename)

            'Create the file with current values:
            CreateXmlShipOptions()
        Catch ex As Exception
            MsgBox("Error in UpdateXmlShipOptions: " & ex.Message)
        End Try
    End Sub
#End Region

End Module
