' Stand-in for the sales-tax service's REST client library (Avalara.AvaTax.RestClient) and its web
' service, not the real one. This is the local service behind AvaTaxClient: it reads its account,
' companies, tax codes, entity/use codes and regions from the data file (ServiceData.xml beside
' the assembly, or the file named by AVATAX_STANDIN_DATA), computes tax, and keeps the documents
' and the audit of calls in a file under the user's application data (AvaTaxStandIn\<environment>.xml,
' or in the folder named by AVATAX_STANDIN_STORE) so that a later run sees them.
Imports System.Globalization
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.Xml.Serialization

Friend Class ServiceStore
    Public NextId As Long = 1
    Public Docs As New List(Of TransactionModel)
    Public Audit As New List(Of AuditModel)

    Public Function NewId() As Long
        NextId += 1
        Return NextId - 1
    End Function
End Class

Friend Module LocalService
    Friend ReadOnly Gate As New Object
    Private ReadOnly DocSer As New XmlSerializer(GetType(List(Of TransactionModel)))
    Private ReadOnly AuditSer As New XmlSerializer(GetType(List(Of AuditModel)))
    Private Const MaxAudit As Integer = 2000

    ' ---- settings, data file and store ----

    Friend Function DataPath() As String
        Dim p = Environment.GetEnvironmentVariable("AVATAX_STANDIN_DATA")
        If String.IsNullOrEmpty(p) Then p = Path.Combine(Path.GetDirectoryName(GetType(ServiceStore).Assembly.Location), "ServiceData.xml")
        Return p
    End Function

    Friend Function StorePath(environment As AvaTaxEnvironment) As String
        Dim folder = System.Environment.GetEnvironmentVariable("AVATAX_STANDIN_STORE")
        If String.IsNullOrEmpty(folder) Then folder = Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData), "AvaTaxStandIn")
        Return Path.Combine(folder, environment.ToString & ".xml")
    End Function

    Friend Function LoadData() As XElement
        Try
            Return XDocument.Load(DataPath()).Root
        Catch ex As Exception
            Throw Fail(ErrorCodeId.ServerConfiguration, 1, "The service's data file cannot be read.", DataPath() & ": " & ex.Message, "Server")
        End Try
    End Function

    Friend Function LoadStore(file As String) As ServiceStore
        Dim s As New ServiceStore
        If Not IO.File.Exists(file) Then Return s
        Try
            Dim root = XDocument.Load(file).Root
            s.NextId = CLng(root.Attribute("nextId").Value)
            s.Docs = CType(DocSer.Deserialize(root.Elements.ElementAt(0).CreateReader), List(Of TransactionModel))
            s.Audit = CType(AuditSer.Deserialize(root.Elements.ElementAt(1).CreateReader), List(Of AuditModel))
        Catch ex As Exception
            Throw Fail(ErrorCodeId.ServerConfiguration, 1, "The service's document store cannot be read.", file & ": " & ex.Message, "Server")
        End Try
        Return s
    End Function

    Friend Sub SaveStore(file As String, s As ServiceStore)
        If s.Audit.Count > MaxAudit Then s.Audit.RemoveRange(0, s.Audit.Count - MaxAudit)
        Dim root As New XElement("StandInStore", New XAttribute("nextId", s.NextId), ToXml(DocSer, s.Docs), ToXml(AuditSer, s.Audit))
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        Dim tmp = file & ".tmp"
        root.Save(tmp)
        If IO.File.Exists(file) Then IO.File.Delete(file)
        IO.File.Move(tmp, file)
    End Sub

    Private Function ToXml(ser As XmlSerializer, o As Object) As XElement
        Using w As New StringWriter
            ser.Serialize(w, o)
            Return XElement.Parse(w.ToString)
        End Using
    End Function

    Friend Function A(e As XElement, name As String) As String
        Dim x = If(e Is Nothing, Nothing, e.Attribute(name))
        Return If(x Is Nothing, "", x.Value)
    End Function

    Friend Function Dec(s As String) As Decimal
        Return Decimal.Parse(If(s = "", "0", s), CultureInfo.InvariantCulture)
    End Function

    Friend Function DateAttr(e As XElement, name As String) As Date?
        If A(e, name) = "" Then Return Nothing
        Return Date.Parse(A(e, name), CultureInfo.InvariantCulture)
    End Function

    Friend Function Same(a As String, b As String) As Boolean
        Return String.Equals(If(a, "").Trim, If(b, "").Trim, StringComparison.OrdinalIgnoreCase)
    End Function

    ' ---- errors ----

    Friend Function Fail(code As ErrorCodeId, number As Integer, message As String, description As String, Optional target As String = "IncorrectData") As AvaTaxError
        Dim info As New ErrorInfo With {.code = code.ToString, .message = message, .target = target}
        info.details.Add(New ErrorDetail With {.code = code.ToString, .number = number, .message = message,
                         .description = description, .refersTo = target, .severity = SeverityLevel.Error})
        Return New AvaTaxError(New ErrorResult With {.error = info})
    End Function

    ' ---- reference data ----

    ''' <summary>The company with this code (or id, when key is "id").</summary>
    Friend Function Company(d As XElement, value As String, Optional key As String = "code") As XElement
        Dim c = d.Elements("Company").FirstOrDefault(Function(e) Same(A(e, key), value))
        If c Is Nothing Then Throw Fail(ErrorCodeId.CompanyInvalidException, 3, "Company not found.", "No company has the " & key & " '" & value & "'.", "company")
        Return c
    End Function

    Friend Function ToCompany(d As XElement, e As XElement) As CompanyModel
        Return New CompanyModel With {.id = CInt(A(e, "id")), .accountId = CInt(A(d.Element("Account"), "id")), .companyCode = A(e, "code"),
            .name = A(e, "name"), .isDefault = A(e, "default") = "true", .isActive = A(e, "active") <> "false"}
    End Function

    Friend Function ToTaxCode(d As XElement, e As XElement) As TaxCodeModel
        Dim owner = d.Elements("Company").FirstOrDefault(Function(c) A(e, "company") <> "" AndAlso Same(A(c, "code"), A(e, "company")))
        Return New TaxCodeModel With {.id = CInt(A(e, "id")), .taxCode = A(e, "code"), .description = A(e, "description"),
            .isActive = A(e, "active") <> "false", .companyId = If(owner Is Nothing, CType(Nothing, Integer?), CInt(A(owner, "id")))}
    End Function

    Friend Function Region(d As XElement, code As String) As XElement
        Return d.Elements("Region").FirstOrDefault(Function(e) Same(A(e, "code"), code))
    End Function

    ' ---- filtering, ordering, paging ----

    ''' <summary>
    ''' Applies a $filter of the forms "field eq value" or "field ne 'value'" (joined with "and") or
    ''' "field between a and b", then $orderBy ("field [ASC|DESC]"), $skip and $top (0 = all).
    ''' </summary>
    Friend Function Page(Of T)(items As IEnumerable(Of T), filter As String, top As Integer?, skip As Integer?, orderBy As String) As FetchResult(Of T)
        Dim tests As New List(Of Func(Of Object, Boolean))
        If Not String.IsNullOrWhiteSpace(filter) Then
            Dim m = Regex.Match(filter, "^\s*(\w+)\s+between\s+(.+?)\s+and\s+(.+?)\s*$", RegexOptions.IgnoreCase)
            If m.Success Then
                Dim p = Prop(GetType(T), m.Groups(1).Value)
                Dim low = Literal(m.Groups(2).Value), high = Literal(m.Groups(3).Value)
                tests.Add(Function(o) Compare(p(o), low) >= 0 AndAlso Compare(p(o), high) <= 0)
            Else
                For Each clause In Regex.Split(filter.Trim, "\s+and\s+", RegexOptions.IgnoreCase)
                    Dim c = Regex.Match(clause, "^(\w+)\s+(eq|ne)\s+(.+)$", RegexOptions.IgnoreCase)
                    If Not c.Success Then Throw Fail(ErrorCodeId.InvalidArgument, 2, "The filter cannot be read.", "Cannot read '" & clause & "' in $filter.", "$filter")
                    Dim p = Prop(GetType(T), c.Groups(1).Value), op = c.Groups(2).Value.ToLowerInvariant, v = Literal(c.Groups(3).Value)
                    tests.Add(Function(o) (Compare(p(o), v) = 0) = (op = "eq"))
                Next
            End If
        End If
        Dim list = items.Where(Function(i) tests.All(Function(f) f(i)))
        If Not String.IsNullOrWhiteSpace(orderBy) Then
            Dim o = Regex.Match(orderBy.Split(","c)(0), "^\s*(\w+)\s*(asc|desc)?\s*$", RegexOptions.IgnoreCase)
            If Not o.Success Then Throw Fail(ErrorCodeId.InvalidArgument, 2, "The order cannot be read.", "Cannot read '" & orderBy & "' in $orderBy.", "$orderBy")
            Dim p = Prop(GetType(T), o.Groups(1).Value)
            Dim key As Func(Of T, Object) = Function(i) p(i)
            list = If(Same(o.Groups(2).Value, "desc"), list.OrderByDescending(key, Comparer(Of Object).Default), list.OrderBy(key, Comparer(Of Object).Default))
        End If
        If skip.GetValueOrDefault > 0 Then list = list.Skip(skip.Value)
        If top.GetValueOrDefault > 0 Then list = list.Take(top.Value)
        Return New FetchResult(Of T) With {.value = list.ToList}
    End Function

    ''' <summary>Reads a model's field or property by name, without regard to case.</summary>
    Private Function Prop(t As Type, name As String) As Func(Of Object, Object)
        Const flags = BindingFlags.IgnoreCase Or BindingFlags.Public Or BindingFlags.Instance
        Dim f = t.GetField(name, flags), p = t.GetProperty(name, flags)
        If f IsNot Nothing Then Return Function(o) f.GetValue(o)
        If p IsNot Nothing Then Return Function(o) p.GetValue(o)
        Throw Fail(ErrorCodeId.InvalidArgument, 2, "Unknown field.", "'" & name & "' is not a field of " & t.Name & ".", name)
    End Function

    Private Function Literal(s As String) As String
        s = s.Trim
        If s.Length >= 2 AndAlso s.StartsWith("'") AndAlso s.EndsWith("'") Then s = s.Substring(1, s.Length - 2).Replace("''", "'")
        Return s
    End Function

    ''' <summary>Compares a field's value with a literal: dates and numbers by value, text without case.</summary>
    Private Function Compare(value As Object, literal As String) As Integer
        If value Is Nothing Then Return If(Same(literal, "null"), 0, -1)
        Dim d As Date, n As Decimal
        If TypeOf value Is Date Then
            If Not (Date.TryParse(literal, CultureInfo.CurrentCulture, DateTimeStyles.None, d) OrElse
                    Date.TryParse(literal, CultureInfo.InvariantCulture, DateTimeStyles.None, d)) Then
                Throw Fail(ErrorCodeId.InvalidArgument, 2, "The filter cannot be read.", "'" & literal & "' is not a date.", "$filter")
            End If
            Return CDate(value).CompareTo(d)
        End If
        If TypeOf value Is [Enum] Then Return If(Same(value.ToString, literal) OrElse Convert.ToInt64(value).ToString = literal, 0, String.Compare(value.ToString, literal, StringComparison.OrdinalIgnoreCase))
        If Not TypeOf value Is String AndAlso Not TypeOf value Is Boolean AndAlso Decimal.TryParse(literal, NumberStyles.Number, CultureInfo.InvariantCulture, n) Then
            Return Convert.ToDecimal(value, CultureInfo.InvariantCulture).CompareTo(n)
        End If
        Return String.Compare(Convert.ToString(value, CultureInfo.InvariantCulture), literal, StringComparison.OrdinalIgnoreCase)
    End Function

    ' ---- documents ----

    ''' <summary>The current version (not Adjusted) of a stored document, or Nothing.</summary>
    Friend Function Current(s As ServiceStore, companyId As Integer, code As String, type As DocumentType?) As TransactionModel
        Return s.Docs.Where(Function(t) t.companyId = companyId AndAlso Same(t.code, code) AndAlso t.status <> DocumentStatus.Adjusted AndAlso
                                (type Is Nothing OrElse type = DocumentType.Any OrElse t.type = type)).OrderByDescending(Function(t) t.id).FirstOrDefault
    End Function

    Friend Function Required(d As XElement, s As ServiceStore, companyCode As String, code As String, type As DocumentType?) As TransactionModel
        Dim t = Current(s, CInt(A(Company(d, companyCode), "id")), code, type)
        If t Is Nothing Then Throw Fail(ErrorCodeId.EntityNotFoundError, 4, "Document not found.", "No document with code '" & code & "' and type " & If(type, DocumentType.Any).ToString & " in company " & companyCode & ".", "code")
        Return t
    End Function

    ''' <summary>
    ''' Computes a document: each line's tax is its amount times the rate of the destination region,
    ''' unless its tax code is non-taxable or the document's entity/use code is exempt; the tax keeps
    ''' the amount's sign. Sales orders are only computed; other documents are stored, and a stored
    ''' document with the same code and type becomes Adjusted (a Committed one must be uncommitted first).
    ''' </summary>
    Friend Function Create(d As XElement, s As ServiceStore, m As CreateTransactionModel) As TransactionModel
        If m Is Nothing Then Throw Fail(ErrorCodeId.InvalidArgument, 2, "A transaction model is required.", "CreateTransaction was called without a model.", "model")
        Dim comp = Company(d, m.companyCode)
        Dim companyId = CInt(A(comp, "id"))
        If m.lines Is Nothing OrElse m.lines.Count = 0 Then Throw Fail(ErrorCodeId.InvalidArgument, 2, "A transaction needs at least one line.", "The model's lines are empty.", "lines")
        Dim adr = If(m.addresses, New AddressesModel)
        Dim dest = If(adr.shipTo, adr.singleLocation), origin = If(adr.shipFrom, adr.singleLocation)
        If dest Is Nothing Then dest = origin
        If origin Is Nothing Then origin = dest
        If dest Is Nothing Then Throw Fail(ErrorCodeId.InvalidArgument, 2, "A transaction needs an address.", "Give addresses.singleLocation or addresses.shipTo.", "addresses")
        Dim type = If(m.type, DocumentType.SalesOrder)
        If type = DocumentType.Any Then Throw Fail(ErrorCodeId.InvalidArgument, 2, "A transaction needs a document type.", "Type Any cannot be created.", "type")
        Dim code = If(String.IsNullOrEmpty(m.code), Guid.NewGuid.ToString, m.code)
        Dim stored = type <> DocumentType.SalesOrder
        Dim old = If(stored, Current(s, companyId, code, type), Nothing)
        If old IsNot Nothing AndAlso old.status = DocumentStatus.Committed Then
            Throw Fail(ErrorCodeId.TransactionAlreadyCommitted, 133, "The document is committed.", "Uncommit document '" & code & "' before changing it.", "code")
        End If

        Dim reg = Region(d, dest.region)
        Dim regionCode = If(reg Is Nothing, If(dest.region, "").Trim.ToUpperInvariant, A(reg, "code"))
        Dim regionName = If(reg Is Nothing, regionCode, A(reg, "name"))
        Dim rate = If(reg Is Nothing, 0D, Dec(A(reg, "rate")))
        Dim useCode = If(String.IsNullOrEmpty(m.entityUseCode), m.customerUsageType, m.entityUseCode)
        Dim exempt = d.Elements("EntityUseCode").Any(Function(e) Same(A(e, "code"), useCode) AndAlso A(e, "exempt") = "true")
        Dim taxDate = m.date.Date
        Dim over = m.taxOverride IsNot Nothing AndAlso m.taxOverride.type = TaxOverrideType.TaxDate AndAlso m.taxOverride.taxDate.HasValue
        If over Then taxDate = m.taxOverride.taxDate.Value.Date

        Dim t As New TransactionModel With {.id = If(stored, s.NewId, 0), .code = code, .companyId = companyId, .type = type,
            .status = If(Not stored, DocumentStatus.Temporary, If(m.commit.GetValueOrDefault, DocumentStatus.Committed, DocumentStatus.Saved)),
            .date = m.date.Date, .paymentDate = m.date.Date, .taxDate = taxDate, .exchangeRateEffectiveDate = m.date.Date, .modifiedDate = Date.Now,
            .customerCode = m.customerCode, .customerVendorCode = m.customerCode, .customerUsageType = If(m.customerUsageType, ""),
            .entityUseCode = If(m.entityUseCode, ""), .exemptNo = If(m.exemptionNo, ""), .purchaseOrderNo = If(m.purchaseOrderNo, ""),
            .referenceCode = m.referenceCode, .salespersonCode = If(m.salespersonCode, ""), .region = regionCode, .country = If(dest.country, ""),
            .taxOverrideType = If(over, TaxOverrideType.TaxDate, TaxOverrideType.None), .taxOverrideAmount = 0D,
            .taxOverrideReason = If(over, m.taxOverride.reason, ""), .adjustmentReason = AdjustmentReason.NotAdjusted,
            .version = If(old Is Nothing, 1, old.version.GetValueOrDefault + 1), .reconciled = False, .locked = False,
            .isSellerImporterOfRecord = False, .currencyCode = "USD", .exchangeRate = 1D, .softwareVersion = AvaTaxClient.API_VERSION,
            .modifiedUserId = CInt(A(d.Element("Account"), "userId"))}

        ' Addresses: origin and destination (one address when they are the same object).
        For Each place As AddressLocationInfo In If(origin Is dest, {dest}, {origin, dest})
            Dim ar = Region(d, place.region)
            Dim ta As New TransactionAddressModel With {.id = s.NewId, .transactionId = t.id, .boundaryLevel = BoundaryLevel.Zip5, .line1 = If(place.line1, ""),
                .line2 = If(place.line2, ""), .line3 = If(place.line3, ""), .city = If(place.city, ""), .region = If(place.region, ""), .postalCode = If(place.postalCode, ""),
                .country = If(place.country, ""), .taxRegionId = If(ar Is Nothing, 0, CInt(A(ar, "id"))),
                .latitude = If(place.latitude.HasValue, place.latitude.Value.ToString(CultureInfo.InvariantCulture), A(ar, "latitude")),
                .longitude = If(place.longitude.HasValue, place.longitude.Value.ToString(CultureInfo.InvariantCulture), A(ar, "longitude"))}
            t.addresses.Add(ta)
        Next
        t.originAddressId = t.addresses(0).id
        t.destinationAddressId = t.addresses(t.addresses.Count - 1).id
        For Each ta In t.addresses
            For Each kind In If(t.addresses.Count = 1, {"ShipFrom", "ShipTo"}, {If(ta.id = t.originAddressId, "ShipFrom", "ShipTo")})
                t.locationTypes.Add(New TransactionLocationTypeModel With {.documentLocationTypeId = s.NewId, .documentId = t.id, .documentAddressId = ta.id, .locationTypeCode = kind})
            Next
        Next

        Dim n = 0
        For Each li In m.lines
            n += 1
            Dim amount = li.amount.GetValueOrDefault
            Dim tc = d.Elements("TaxCode").FirstOrDefault(Function(e) Same(A(e, "code"), li.taxCode) AndAlso (A(e, "company") = "" OrElse Same(A(e, "company"), m.companyCode)))
            Dim taxable = A(tc, "taxable") <> "false"
            Dim taxed = taxable AndAlso Not exempt
            Dim base = If(taxed, amount, 0D)
            Dim tax = Math.Round(base * rate, 2, MidpointRounding.AwayFromZero)
            Dim line As New TransactionLineModel With {.id = s.NewId, .transactionId = t.id, .lineNumber = If(String.IsNullOrEmpty(li.number), n.ToString, li.number),
                .boundaryOverrideId = 0, .customerUsageType = t.customerUsageType, .entityUseCode = t.entityUseCode, .description = If(li.description, ""),
                .originAddressId = t.originAddressId, .destinationAddressId = t.destinationAddressId, .discountAmount = 0D, .exemptAmount = If(taxable AndAlso exempt, amount, 0D),
                .exemptCertId = 0, .exemptNo = t.exemptNo, .isItemTaxable = taxable, .isSSTP = False, .itemCode = If(li.itemCode, ""),
                .lineAmount = amount, .quantity = li.quantity.GetValueOrDefault(1D), .ref1 = If(li.ref1, ""), .reportingDate = t.date,
                .revAccount = If(li.revenueAccount, ""), .sourcing = Sourcing.Destination, .tax = tax, .taxableAmount = base, .taxCalculated = tax,
                .taxCode = If(li.taxCode, ""), .taxCodeId = If(tc Is Nothing, 0, CInt(A(tc, "id"))), .taxDate = taxDate,
                .taxOverrideType = t.taxOverrideType, .taxOverrideAmount = 0D, .taxOverrideReason = t.taxOverrideReason, .taxIncluded = False}
            line.details.Add(New TransactionLineDetailModel With {.jurisdictionType = JurisdictionType.State, .jurisCode = regionCode, .jurisName = regionName,
                .taxableAmount = base, .nonTaxableAmount = amount - base, .rate = If(taxed, rate, 0D), .rateTypeCode = "G", .region = regionCode,
                .tax = tax, .taxType = "Sales", .taxName = regionName & " sales tax"})
            t.lines.Add(line)
        Next
        t.totalAmount = t.lines.Sum(Function(l) l.lineAmount.Value)
        t.totalTaxable = t.lines.Sum(Function(l) l.taxableAmount.Value)
        t.totalExempt = t.totalAmount - t.totalTaxable
        t.totalDiscount = 0D
        t.totalTax = t.lines.Sum(Function(l) l.tax.Value)
        t.totalTaxCalculated = t.totalTax

        If stored Then
            If old IsNot Nothing AndAlso old.status <> DocumentStatus.Cancelled Then
                old.status = DocumentStatus.Adjusted
                old.adjustmentReason = AdjustmentReason.Other
                old.adjustmentDescription = "Recalculated as document " & t.id
                old.modifiedDate = Date.Now
            End If
            s.Docs.Add(t)
        End If
        Return t
    End Function

    ' ---- addresses ----

    ''' <summary>
    ''' Resolves an address whose region and postal code the data file knows: trimmed, spaces
    ''' collapsed, upper case when asked. Otherwise messages and no validated address.
    ''' </summary>
    Friend Function Resolve(d As XElement, lines As String(), city As String, regionText As String, postalCode As String, country As String, letterCase As TextCase?) As AddressResolutionModel
        Dim upper = letterCase.HasValue AndAlso letterCase.Value = TextCase.Upper
        Dim norm = Function(x As String) As String
                       Dim c = Regex.Replace(If(x, "").Trim, "\s+", " ")
                       Return If(upper, c.ToUpperInvariant, c)
                   End Function
        Dim res As New AddressResolutionModel
        Dim reg = norm(regionText).ToUpperInvariant, postal = norm(postalCode).ToUpperInvariant, ctry = norm(country).ToUpperInvariant
        Dim r = Region(d, reg)
        If ctry = "" OrElse ctry = "USA" OrElse ctry.StartsWith("UNITED STATES") Then ctry = If(r Is Nothing, ctry, A(r, "country"))
        Dim problem As String = Nothing
        If reg = "" OrElse postal = "" Then
            problem = "An address needs a region and a postal code."
        ElseIf r Is Nothing Then
            problem = "The region '" & reg & "' is not known to the service."
        ElseIf Not A(r, "postal").Split(" "c).Any(Function(p) p <> "" AndAlso postal.StartsWith(p)) Then
            problem = "The postal code '" & postal & "' is not in region " & reg & "."
        ElseIf ctry <> A(r, "country") Then
            problem = "The country '" & ctry & "' does not match region " & reg & "."
        End If
        If problem IsNot Nothing Then
            res.messages.Add(New AvaTaxMessage With {.summary = "The address could not be resolved.", .details = problem, .refersTo = "Address", .severity = "Error"})
            Return res
        End If
        Dim lat = Dec(A(r, "latitude")), lon = Dec(A(r, "longitude"))
        res.validatedAddresses.Add(New ValidatedAddressInfo With {.line1 = norm(lines(0)), .line2 = norm(lines(1)), .line3 = norm(lines(2)),
            .city = norm(city), .region = A(r, "code"), .postalCode = postal, .country = ctry, .latitude = lat, .longitude = lon})
        res.coordinates = New CoordinateInfo With {.latitude = lat, .longitude = lon}
        Return res
    End Function

    ' ---- audit ----

    Friend Function Audit(d As XElement, s As ServiceStore, path As AvaTaxPath) As FetchResult(Of AuditModel)
        Dim id = If(path.Fields.ContainsKey("id"), path.Fields("id"), "")
        If id <> A(d.Element("Account"), "id") Then Throw Fail(ErrorCodeId.EntityNotFoundError, 4, "Account not found.", "No account has the id '" & id & "'.", "id")
        Dim bound = Function(name As String, dflt As Date) As Date
                        If Not path.Query.ContainsKey(name) Then Return dflt
                        Return Date.Parse(path.Query(name), CultureInfo.InvariantCulture, DateTimeStyles.AdjustToUniversal Or DateTimeStyles.AssumeUniversal)
                    End Function
        Dim low = bound("start", Date.MinValue), high = bound("end", Date.MaxValue)
        Dim num = Function(name As String) As Integer?
                      Return If(path.Query.ContainsKey(name), CInt(path.Query(name)), CType(Nothing, Integer?))
                  End Function
        ' Compared to the whole second, since the bounds come with whole seconds.
        Dim second = Function(e As AuditModel) New Date((e.serverTimestamp.Value.ToUniversalTime.Ticks \ TimeSpan.TicksPerSecond) * TimeSpan.TicksPerSecond)
        Dim found = s.Audit.Where(Function(e) e.accountId.HasValue AndAlso e.accountId.Value.ToString = id AndAlso second(e) >= low AndAlso second(e) <= high)
        Return Page(found, Nothing, num("$top"), num("$skip"), Nothing)
    End Function
End Module
