' A STAND-IN for the jallator card-payment gateway, which cannot be had here. It serves the
' operations of CyvaDex's jallatorService (SOAP 1.1, RPC/encoded) on an HttpListener, keeps its
' records in memory and answers from what it was sent. It is not the real gateway.
Imports System.Globalization
Imports System.Net
Imports System.Text
Imports System.Xml
Imports <xmlns:soap="http://schemas.xmlsoap.org/soap/envelope/">
Imports <xmlns:soapenc="http://schemas.xmlsoap.org/soap/encoding/">
Imports <xmlns:xsi="http://www.w3.org/2001/XMLSchema-instance">
Imports <xmlns:xsd="http://www.w3.org/2001/XMLSchema">
Imports <xmlns:tns="urn:jallator">

Public Class JallatorGateway
    ''' <summary>The members of each wire type that the gateway reads or writes; ":type" names an
    ''' xsd type or, for a part, another type of this list (string when none is given).</summary>
    Private Shared ReadOnly Schema As New Dictionary(Of String, String) From {
        {"TransactionObject", "AccountHolder BillingAddress:Address CheckData:CheckData ClientIP CreditCardData:CreditCardData CustomerID DateTime Details:TransactionDetail Response:TransactionResponse ServerIP ShippingAddress:Address Source Status User"},
        {"TransactionDetail", "Amount:double Description Discount:double Invoice NonTax:boolean OrderID PONum Shipping:double Subtotal:double Tax:double Tip:double"},
        {"CreditCardData", "AvsStreet AvsZip CardCode CardExpiration CardNumber CardPresent:boolean CardType CAVV ECI:integer InternalCardAuth:boolean MagStripe MagSupport Pares TermType XID"},
        {"CheckData", "Account CheckNumber:integer DriversLicense DriversLicenseState Routing SSN"},
        {"Address", "City Company Country Email Fax FirstName LastName Phone State Street Street2 Zip"},
        {"TransactionResponse", "AcsUrl AuthCode AvsResult AvsResultCode BatchNum:integer CardCodeResult CardCodeResultCode Error ErrorCode:integer Payload RefNum:integer Result ResultCode VpasResultCode"},
        {"CustomerObject", "Amount:double BillingAddress:Address CheckData:CheckData CreditCardData:CreditCardData CustomData CustomerID Description Enabled:boolean Next Notes NumLeft:integer OrderID ReceiptNote Schedule SendReceipt:boolean Source User"},
        {"MerchantObject", "City Company Contact Country Email Fax MerchID:integer Phone State Street Street2 Zip"}}
    Private Shared ReadOnly Prefixes As New Dictionary(Of String, String) From {
        {"http://www.w3.org/2001/XMLSchema", "xsd"}, {"http://schemas.xmlsoap.org/soap/encoding/", "soapenc"},
        {"urn:jallator", "tns"}, {"urn:jallator/encodedTypes", "types"}}
    Private Shared ReadOnly Categories As String() = {"AuthOnly", "Credits", "Declines", "Errors", "Sales", "Voids"}

    Private Class Transaction
        Public RefNum As Integer
        Public Record As XElement
        Public Response As XElement
        Public Kind As String
        Public Batch As Integer
        Public Voided As Boolean
        Public CustNum As Integer
        Public Stamp As DateTime
    End Class

    Private Class Batch
        Public Opened As String
        Public Closed As String
    End Class

    Private Class Upload
        Public Lines As New List(Of IEnumerable(Of (String, String)))
        Public Done, Approved, Declined, Errors As Integer
        Public Status, Started, Finished As String
        Public OverrideDuplicates As Boolean
    End Class

    Private ReadOnly Listener As New HttpListener()
    Private ReadOnly Transactions As New SortedDictionary(Of Integer, Transaction)
    Private ReadOnly Batches As New SortedDictionary(Of Integer, Batch)
    Private ReadOnly Customers As New SortedDictionary(Of Integer, XElement)
    Private ReadOnly Uploads As New SortedDictionary(Of Integer, Upload)
    Private ReadOnly Applications As New SortedDictionary(Of Integer, String)
    Private ReadOnly Merchants As New SortedDictionary(Of Integer, XElement)
    Private LastCustNum As Integer
    Private ClientIP As String

    Public Sub New(prefix As String)
        Listener.Prefixes.Add(prefix)
        Batches(1) = New Batch With {.Opened = Timestamp()}
    End Sub

    Public Sub Start()
        Listener.Start()
        Dim worker As New Threading.Thread(AddressOf Serve) With {.IsBackground = True}
        worker.Start()
    End Sub

    Public Sub [Stop]()
        Listener.Close()
    End Sub

    Private Sub Serve()
        While Listener.IsListening
            Dim context As HttpListenerContext
            Try
                context = Listener.GetContext()
            Catch ex As Exception
                Return
            End Try
            Threading.ThreadPool.QueueUserWorkItem(Sub() Answer(context))
        End While
    End Sub

    Private Sub Answer(context As HttpListenerContext)
        Dim reply As XElement
        Try
            Dim body = XDocument.Load(context.Request.InputStream).Root.<soap:Body>.Single()
            Dim request = body.Elements().First()
            Dim name = request.Name.LocalName
            Dim args = request.Elements().ToDictionary(Function(e) e.Name.LocalName, Function(e) Inline(e, body))
            SyncLock Transactions
                Dim result = Dispatch(name, args)
                reply = New XElement(request.Name.Namespace + (name & "Response"), Wrap(name & "Return", result))
            End SyncLock
        Catch ex As Exception
            context.Response.StatusCode = 500
            reply = <soap:Fault><faultcode>soap:Server</faultcode><faultstring><%= ex.Message %></faultstring><detail/></soap:Fault>
        End Try
        Dim envelope = <soap:Envelope xmlns:soap="http://schemas.xmlsoap.org/soap/envelope/" xmlns:soapenc="http://schemas.xmlsoap.org/soap/encoding/"
                           xmlns:xsi="http://www.w3.org/2001/XMLSchema-instance" xmlns:xsd="http://www.w3.org/2001/XMLSchema"
                           xmlns:tns="urn:jallator" xmlns:types="urn:jallator/encodedTypes">
                           <soap:Body soap:encodingStyle="http://schemas.xmlsoap.org/soap/encoding/"><%= reply %></soap:Body>
                       </soap:Envelope>
        Dim bytes = New UTF8Encoding(False).GetBytes(envelope.ToString(SaveOptions.DisableFormatting))
        context.Response.ContentType = "text/xml; charset=utf-8"
        context.Response.ContentLength64 = bytes.Length
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
        context.Response.Close()
    End Sub

    ''' <summary>A copy of a parameter with every href replaced by the element it points at, and
    ''' xsi:type and arrayType written with the prefixes of the reply.</summary>
    Private Shared Function Inline(e As XElement, body As XElement) As XElement
        Dim href = CStr(e.Attribute("href"))
        Dim source = If(href Is Nothing, e, body.Elements().First(Function(x) "#" & CStr(x.Attribute("id")) = href))
        Dim copy As New XElement(e.Name.LocalName)
        For Each attribute In {source.Attribute(GetXmlNamespace(xsi) + "type"), source.Attribute(GetXmlNamespace(soapenc) + "arrayType")}
            If attribute IsNot Nothing Then
                Dim parts = attribute.Value.Split(":"c)
                copy.SetAttributeValue(attribute.Name, Prefixes(source.GetNamespaceOfPrefix(parts(0)).NamespaceName) & ":" & parts(1))
            End If
        Next
        copy.Add(source.Nodes().Select(Function(n) If(TypeOf n Is XElement, Inline(DirectCast(n, XElement), body), n)))
        Return copy
    End Function

    Private Shared Function Wrap(name As String, result As Object) As XElement
        If TypeOf result Is XElement Then Return New XElement(name, DirectCast(result, XElement).Attributes(), DirectCast(result, XElement).Nodes())
        Dim type = If(TypeOf result Is Boolean, "xsd:boolean", If(TypeOf result Is Integer, "xsd:integer", "xsd:string"))
        Return <<%= name %> xsi:type=<%= type %>><%= result %></>
    End Function

    Private Function Dispatch(name As String, args As Dictionary(Of String, XElement)) As Object
        If Not args.ContainsKey("Token") OrElse String.IsNullOrEmpty(args("Token").<SourceKey>.Value) Then Throw New Exception("Invalid source key")
        ClientIP = args("Token").<ClientIP>.Value
        Dim arg = Function(key As String) args(key).Value
        Select Case name
            Case "runSale", "runOldAPI", "runCredit", "postAuth"
                Dim params = If(args.ContainsKey("Params"), args("Params"), args("Parameters")).Elements().Select(Function(f) (f.<Field>.Value, f.<Value>.Value))
                Dim authCode = If(name = "postAuth", params.Where(Function(f) f.Item1 = "AuthCode").Select(Function(f) f.Item2).DefaultIfEmpty("").Last(), Nothing)
                Return Charge(FromFields(params.Where(Function(f) name <> "postAuth" OrElse f.Item1 <> "AuthCode")), If(name = "runCredit", "Credit", "Sale"), authCode:=authCode)
            Case "runQuickSale"
                Dim earlier = Find(Transactions, arg("RefNum"), "Transaction")
                Return ChargeAgain(earlier.Record, args, earlier.CustNum)
            Case "captureTransaction"
                Dim t = Find(Transactions, arg("RefNum"), "Transaction")
                If t.Kind <> "AuthOnly" OrElse t.Response.<ResultCode>.Value <> "A" Then Return Response(t.RefNum, 0, "E", "Error", Nothing, "Only an approved authorization can be captured")
                Dim amount = XmlConvert.ToDouble(arg("Amount"))
                If amount > 0 Then t.Record.<Details>.<Amount>.Value = XmlConvert.ToString(amount)
                t.Kind = "Sale"
                t.Batch = Batches.Keys.Last()
                t.Response.<BatchNum>.Value = CStr(t.Batch)
                Return t.Response
            Case "voidTransaction"
                Dim t = Find(Transactions, arg("RefNum"), "Transaction")
                If t.Voided OrElse t.Batch = 0 OrElse Batches(t.Batch).Closed IsNot Nothing Then Return False
                t.Voided = True
                Return True
            Case "getTransaction"
                Return View(Find(Transactions, arg("RefNum"), "Transaction"))
            Case "getTransactionStatus"
                Return Find(Transactions, arg("RefNum"), "Transaction").Response
            Case "searchTransactions"
                Dim found = Search(Transactions.Values, Function(t) View(t), "TransactionObject", args)
                Return TransactionResult(found, Page(found, args), args)
            Case "addCustomer"
                LastCustNum += 1
                Customers(LastCustNum) = args("CustomerData")
                Return LastCustNum
            Case "getCustomer"
                Return Find(Customers, arg("CustNum"), "Customer")
            Case "updateCustomer"
                Find(Customers, arg("CustNum"), "Customer")
                Customers(Integer.Parse(arg("CustNum"))) = args("CustomerData")
                Return True
            Case "quickUpdateCustomer"
                Dim customer = Find(Customers, arg("CustNum"), "Customer")
                For Each item In args("UpdateData").Elements()
                    Dim type = Member("CustomerObject", item.<Field>.Value)
                    If type Is Nothing OrElse Schema.ContainsKey(type) Then Throw New Exception("Unknown field " & item.<Field>.Value)
                    customer.Elements(item.<Field>.Value).Remove()
                    customer.Add(Leaf("CustomerObject", item.<Field>.Value, item.<Value>.Value))
                Next
                Return True
            Case "enableCustomer", "disableCustomer"
                Dim customer = Find(Customers, arg("CustNum"), "Customer")
                Dim enabled = If(name = "enableCustomer", "true", "false")
                If customer.<Enabled>.Value = enabled Then Return False
                customer.Elements("Enabled").Remove()
                customer.Add(Leaf("CustomerObject", "Enabled", enabled))
                Return True
            Case "deleteCustomer"
                Find(Customers, arg("CustNum"), "Customer")
                Return Customers.Remove(Integer.Parse(arg("CustNum")))
            Case "searchCustomerID"
                Dim match = Customers.Where(Function(c) c.Value.<CustomerID>.Value = arg("CustID"))
                If Not match.Any() Then Throw New Exception("Customer not found")
                Return match.First().Key
            Case "searchCustomers"
                Dim found = Search(Customers.Values, Function(c) c, "CustomerObject", args)
                Return Result("CustomerSearchResult", Page(found, args), "CustomerObject", "Customers", "CustomersMatched", found.Count, "CustomersReturned", args)
            Case "runCustomerSale"
                Return ChargeAgain(Find(Customers, arg("CustNum"), "Customer"), args, Integer.Parse(arg("CustNum")))
            Case "getCustomerHistory"
                Dim custNum = Integer.Parse(arg("CustNum"))
                Find(Customers, arg("CustNum"), "Customer")
                Dim found = Transactions.Values.Where(Function(t) t.CustNum = custNum).ToList()
                Dim all = New Dictionary(Of String, XElement) From {{"Start", <Start>0</Start>}, {"Limit", <Limit><%= found.Count %></Limit>}}
                Return TransactionResult(found, found, all)
            Case "closeBatch"
                Dim number = BatchNumber(arg("BatchNum"))
                If Batches(number).Closed IsNot Nothing Then Return False
                Batches(number).Closed = Timestamp()
                Batches(number + 1) = New Batch With {.Opened = Timestamp()}
                Return True
            Case "getBatchStatus"
                Dim number = BatchNumber(arg("BatchNum"))
                Dim found = Transactions.Values.Where(Function(t) t.Batch = number).ToList()
                Dim net = Sum(found, "Sales") - Sum(found, "Credits")
                Dim summary = <BatchStatus xsi:type="tns:BatchStatus">
                                 <BatchNum xsi:type="xsd:integer"><%= number %></BatchNum>
                                 <Status xsi:type="xsd:string"><%= If(Batches(number).Closed Is Nothing, "Open", "Closed") %></Status>
                                 <Opened xsi:type="xsd:string"><%= Batches(number).Opened %></Opened>
                                 <Closed xsi:type="xsd:string"><%= Batches(number).Closed %></Closed>
                                 <NetAmount xsi:type="xsd:double"><%= Math.Round(net, 2) %></NetAmount>
                                 <TransactionCount xsi:type="xsd:integer"><%= found.Count %></TransactionCount>
                             </BatchStatus>
                Return Totals(found, summary, "Credits", "Sales", "Voids")
            Case "getBatchTransactions"
                Dim number = BatchNumber(arg("BatchNum"))
                Return ArrayOf("Transactions", "TransactionObject", Transactions.Values.Where(Function(t) t.Batch = number).Select(Function(t) View(t)))
            Case "searchBatches"
                Return Transactions.Values.Any(Function(t) t.Batch > 0)
            Case "createBatchUpload"
                Return CreateUpload(args)
            Case "getBatchUploadStatus"
                Return UploadStatus(Integer.Parse(arg("BatchNum")), Find(Uploads, arg("BatchNum"), "Batch upload"))
            Case "pauseBatchUpload"
                Dim upload = Find(Uploads, arg("BatchNum"), "Batch upload")
                If upload.Status <> "Pending" Then Return False
                upload.Status = "Paused"
                Return True
            Case "runBatchUpload"
                Dim upload = Find(Uploads, arg("BatchNum"), "Batch upload")
                If upload.Status <> "Pending" AndAlso upload.Status <> "Paused" Then Return False
                Run(upload)
                Return True
            Case "addMerchantApplication"
                Return AddApplication(args("Application"))
            Case "getMerchantApplicationStatus"
                Return Find(Applications, arg("ApplicationID"), "Application")
            Case "getMerchant"
                Return Find(Merchants, arg("MerchantID"), "Merchant")
            Case "updateMerchant"
                Find(Merchants, arg("MerchantID"), "Merchant")
                Dim merchant = args("MerchantObject")
                merchant.Elements("MerchID").Remove()
                merchant.Add(Leaf("MerchantObject", "MerchID", arg("MerchantID")))
                Merchants(Integer.Parse(arg("MerchantID"))) = merchant
                Return True
            Case "deleteMerchant"
                Find(Merchants, arg("MerchantID"), "Merchant")
                Merchants.Remove(Integer.Parse(arg("MerchantID")))
                Applications(Integer.Parse(arg("MerchantID"))) = "Closed: " & arg("Reason")
                Return True
            Case "searchMerchants"
                Dim found = Search(Merchants.Values, Function(m) m, "MerchantObject", args)
                Return Result("MerchantSearchResult", Page(found, args), "MerchantObject", "Merchants", "MerchantsMatched", found.Count, "MerchantsReturned", args)
            Case "getMerchantSummary"
                Find(Merchants, arg("MerchantID"), "Merchant")
                Dim first = ParseDate(arg("Start")), last = ParseDate(arg("End"))
                Dim found = Transactions.Values.Where(Function(t) t.Stamp.Date >= first AndAlso t.Stamp.Date <= last).ToList()
                Dim fields = {"Sales", "Credits", "Voids"}.SelectMany(Function(c) {(c & "Count", CStr(Count(found, c))), (c & "Amount", XmlConvert.ToString(Sum(found, c)))}).
                    Concat({"Declines", "Errors"}.Select(Function(c) (c & "Count", CStr(Count(found, c)))))
                Return ArrayOf("Summary", "FieldValue", fields.Select(Function(f) <FieldValue xsi:type="tns:FieldValue"><Field xsi:type="xsd:string"><%= f.Item1 %></Field><Value xsi:type="xsd:string"><%= f.Item2 %></Value></FieldValue>))
        End Select
        Throw New Exception("Operation " & name & " not found")
    End Function

    Private Shared Function Find(Of T)(records As SortedDictionary(Of Integer, T), key As String, what As String) As T
        Dim record As T
        If Not records.TryGetValue(Integer.Parse(key), record) Then Throw New Exception(what & " " & key & " not found")
        Return record
    End Function

    Private Function BatchNumber(key As String) As Integer
        Dim number = If(key = "0", Batches.Keys.Last(), Integer.Parse(key))
        Find(Batches, CStr(number), "Batch")
        Return number
    End Function

    Private Shared Function Timestamp() As String
        Return Now().ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
    End Function

    Private Shared Function ParseDate(text As String) As Date
        Dim value As Date
        If Not Date.TryParseExact(text, "yyyy-MM-dd", CultureInfo.InvariantCulture, DateTimeStyles.None, value) Then Throw New Exception("Invalid date " & text)
        Return value
    End Function

    ''' <summary>The type of a member of a wire type, or Nothing when the type has no such member.</summary>
    Private Shared Function Member(type As String, name As String) As String
        Dim found = Schema(type).Split(" "c).FirstOrDefault(Function(m) m.Split(":"c)(0) = name)
        Return If(found Is Nothing, Nothing, If(found.Contains(":"), found.Split(":"c)(1), "string"))
    End Function

    Private Shared Function Leaf(type As String, name As String, value As String) As XElement
        Return <<%= name %> xsi:type=<%= "xsd:" & Member(type, name) %>><%= value %></>
    End Function

    ''' <summary>A TransactionObject from FieldValue pairs, each naming a member of its Details,
    ''' CreditCardData or CheckData (left out when empty), or its CustomerID or AccountHolder.</summary>
    Private Shared Function FromFields(fields As IEnumerable(Of (String, String))) As XElement
        Dim record = <Transaction xsi:type="tns:TransactionObject"/>
        For Each field In fields
            Dim part = {"Details", "CreditCardData", "CheckData"}.FirstOrDefault(Function(p) Member(Member("TransactionObject", p), field.Item1) IsNot Nothing)
            If part IsNot Nothing AndAlso field.Item2 = "" Then
                Continue For
            ElseIf part IsNot Nothing Then
                Dim type = Member("TransactionObject", part)
                If record.Element(part) Is Nothing Then record.Add(<<%= part %> xsi:type=<%= "tns:" & type %>/>)
                record.Element(part).Add(Leaf(type, field.Item1, field.Item2))
            ElseIf field.Item1 = "CustomerID" OrElse field.Item1 = "AccountHolder" Then
                record.Add(Leaf("TransactionObject", field.Item1, field.Item2))
            Else
                Throw New Exception("Unknown field " & field.Item1)
            End If
        Next
        Return record
    End Function

    Private Shared Function Response(refNum As Integer, batch As Integer, code As String, result As String, authCode As String, problem As String) As XElement
        Return <Response xsi:type="tns:TransactionResponse">
                   <AuthCode xsi:type="xsd:string"><%= authCode %></AuthCode>
                   <BatchNum xsi:type="xsd:integer"><%= batch %></BatchNum>
                   <Error xsi:type="xsd:string"><%= problem %></Error>
                   <RefNum xsi:type="xsd:integer"><%= refNum %></RefNum>
                   <Result xsi:type="xsd:string"><%= result %></Result>
                   <ResultCode xsi:type="xsd:string"><%= code %></ResultCode>
               </Response>
    End Function

    ''' <summary>Runs a transaction: the next RefNum, a result from its amount and card or check,
    ''' and the open batch for an approved sale or credit.</summary>
    Private Function Charge(record As XElement, kind As String, Optional custNum As Integer = 0, Optional authCode As String = Nothing) As XElement
        Dim t As New Transaction With {.RefNum = Transactions.Count + 1, .Record = record, .Kind = kind, .CustNum = custNum, .Stamp = Now()}
        Dim amount = JallatorGateway.Amount(record)
        Dim card = record.<CreditCardData>.<CardNumber>.Value
        Dim hasCheck = Not String.IsNullOrEmpty(record.<CheckData>.<Account>.Value) AndAlso Not String.IsNullOrEmpty(record.<CheckData>.<Routing>.Value)
        Dim problem As String = Nothing
        If amount <= 0 Then
            problem = "Amount is missing"
        ElseIf String.IsNullOrEmpty(card) AndAlso Not hasCheck Then
            problem = "Card number or check account and routing are missing"
        ElseIf authCode = "" AndAlso authCode IsNot Nothing Then
            problem = "AuthCode is missing"
        End If
        If problem IsNot Nothing Then
            t.Response = Response(t.RefNum, 0, "E", "Error", Nothing, problem)
        ElseIf Not String.IsNullOrEmpty(card) AndAlso Not Luhn(card) Then
            t.Response = Response(t.RefNum, 0, "D", "Declined", Nothing, "Card declined")
        Else
            If kind <> "AuthOnly" Then t.Batch = Batches.Keys.Last()
            t.Response = Response(t.RefNum, t.Batch, "A", "Approved", If(authCode, "A" & t.RefNum.ToString("00000")), Nothing)
        End If
        record.Add(<DateTime xsi:type="xsd:string"><%= t.Stamp.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) %></DateTime>,
                   <ClientIP xsi:type="xsd:string"><%= ClientIP %></ClientIP>)
        Transactions(t.RefNum) = t
        Return t.Response
    End Function

    ''' <summary>A transaction with new Details on the card or check and CustomerID of a stored
    ''' transaction or customer; an authorization only when AuthOnly is true.</summary>
    Private Function ChargeAgain(source As XElement, args As Dictionary(Of String, XElement), custNum As Integer) As XElement
        Dim record = <Transaction xsi:type="tns:TransactionObject"><%= source.Elements().Where(Function(e) {"CheckData", "CreditCardData", "CustomerID"}.Contains(e.Name.LocalName)) %><%= args("Details") %></Transaction>
        Return Charge(record, If(args("AuthOnly").Value = "true", "AuthOnly", "Sale"), custNum)
    End Function

    Private Shared Function Luhn(card As String) As Boolean
        Dim total = 0
        For i = 0 To card.Length - 1
            If Not Char.IsDigit(card(card.Length - 1 - i)) Then Return False
            Dim digit = (AscW(card(card.Length - 1 - i)) - AscW("0"c)) * If(i Mod 2 = 1, 2, 1)
            total += If(digit > 9, digit - 9, digit)
        Next
        Return card.Length > 1 AndAlso total Mod 10 = 0
    End Function

    Private Function Status(t As Transaction) As String
        Select Case Category(t)
            Case "Errors" : Return "Error"
            Case "Declines" : Return "Declined"
            Case "Voids" : Return "Voided"
            Case "AuthOnly" : Return "Authorized"
        End Select
        Return If(Batches(t.Batch).Closed Is Nothing, "Pending", "Settled")
    End Function

    Private Shared Function Category(t As Transaction) As String
        Select Case t.Response.<ResultCode>.Value
            Case "E" : Return "Errors"
            Case "D" : Return "Declines"
        End Select
        If t.Voided Then Return "Voids"
        Return If(t.Kind = "Sale", "Sales", If(t.Kind = "Credit", "Credits", "AuthOnly"))
    End Function

    Private Shared Function Count(found As IEnumerable(Of Transaction), category As String) As Integer
        Return found.Count(Function(t) JallatorGateway.Category(t) = category)
    End Function

    Private Shared Function Sum(found As IEnumerable(Of Transaction), category As String) As Double
        Return Math.Round(found.Where(Function(t) JallatorGateway.Category(t) = category).Sum(Function(t) Amount(t.Record)), 2)
    End Function

    Private Shared Function Amount(record As XElement) As Double
        Dim value As Double
        Double.TryParse(record.<Details>.<Amount>.Value, NumberStyles.Float, CultureInfo.InvariantCulture, value)
        Return value
    End Function

    ''' <summary>The TransactionObject as sent, with its response and status.</summary>
    Private Function View(t As Transaction) As XElement
        Return <Transaction xsi:type="tns:TransactionObject"><%= t.Record.Elements() %><%= t.Response %>
                   <Status xsi:type="xsd:string"><%= Status(t) %></Status></Transaction>
    End Function

    ''' <summary>The records that match the Search parameters, as gateway.md's "Search" says.</summary>
    Private Shared Function Search(Of T)(records As IEnumerable(Of T), view As Func(Of T, XElement), type As String, args As Dictionary(Of String, XElement)) As List(Of T)
        Dim params = args("Search").Elements().ToList()
        Dim known = Schema(type).Split(" "c).SelectMany(Function(m) If(m.Contains(":") AndAlso Schema.ContainsKey(m.Split(":"c)(1)), Schema(m.Split(":"c)(1)).Split(" "c), {m})).Select(Function(m) m.Split(":"c)(0))
        For Each p In params
            If Not known.Contains(p.<Field>.Value) Then Throw New Exception("Unknown search field " & p.<Field>.Value)
            If Not {"eq", "ne", "gt", "lt", "contains"}.Contains(p.<Type>.Value) Then Throw New Exception("Unknown search type " & p.<Type>.Value)
        Next
        Dim matchAll = args("MatchAll").Value = "true"
        Return records.Where(Function(r)
                                 Dim record = view(r)
                                 Dim hits = params.Select(Function(p) Matches(record, p))
                                 Return params.Count = 0 OrElse If(matchAll, hits.All(Function(h) h), hits.Any(Function(h) h))
                             End Function).ToList()
    End Function

    Private Shared Function Matches(record As XElement, param As XElement) As Boolean
        Dim field = param.<Field>.Value, wanted = If(param.<Value>.Value, "")
        Dim value = If(record.Elements(field).Concat(record.Elements().Elements(field)).FirstOrDefault()?.Value, "")
        Dim x, y As Double
        Dim order = If(Double.TryParse(value, NumberStyles.Float, CultureInfo.InvariantCulture, x) AndAlso Double.TryParse(wanted, NumberStyles.Float, CultureInfo.InvariantCulture, y),
                       x.CompareTo(y), String.Compare(value, wanted, StringComparison.OrdinalIgnoreCase))
        Select Case param.<Type>.Value
            Case "eq" : Return order = 0
            Case "ne" : Return order <> 0
            Case "gt" : Return order > 0
            Case "lt" : Return order < 0
        End Select
        Return value.IndexOf(wanted, StringComparison.OrdinalIgnoreCase) >= 0
    End Function

    Private Shared Function Page(Of T)(found As List(Of T), args As Dictionary(Of String, XElement)) As IEnumerable(Of T)
        Return found.Skip(Integer.Parse(args("Start").Value)).Take(Integer.Parse(args("Limit").Value))
    End Function

    Private Shared Function ArrayOf(name As String, type As String, items As IEnumerable(Of XElement)) As XElement
        Dim list = items.ToList()
        Return <<%= name %> xsi:type="soapenc:Array" soapenc:arrayType=<%= "tns:" & type & "[" & list.Count & "]" %>>
                   <%= list.Select(Function(i) New XElement("Item", i.Attributes(), i.Nodes())) %></>
    End Function

    ''' <summary>A search result of type: the page of items as an array, with the matched and
    ''' returned counts, StartIndex and Limit.</summary>
    Private Shared Function Result(type As String, items As IEnumerable(Of XElement), itemType As String, arrayName As String, matchedName As String, matched As Integer, returnedName As String, args As Dictionary(Of String, XElement)) As XElement
        Dim array = ArrayOf(arrayName, itemType, items)
        Return <Result xsi:type=<%= "tns:" & type %>><%= array %>
                   <<%= matchedName %> xsi:type="xsd:integer"><%= matched %></>
                   <<%= returnedName %> xsi:type="xsd:integer"><%= array.Elements().Count() %></>
                   <StartIndex xsi:type="xsd:integer"><%= args("Start").Value %></StartIndex>
                   <Limit xsi:type="xsd:integer"><%= args("Limit").Value %></Limit></Result>
    End Function

    ''' <summary>A TransactionSearchResult of the page of transactions, with the totals over all found.</summary>
    Private Function TransactionResult(found As List(Of Transaction), page As IEnumerable(Of Transaction), args As Dictionary(Of String, XElement)) As XElement
        Return Totals(found, Result("TransactionSearchResult", page.Select(Function(t) View(t)), "TransactionObject", "Transactions", "TransactionsMatched", found.Count, "TransactionsReturned", args))
    End Function

    ''' <summary>The counts and amounts of the given categories (all of them when none is
    ''' named) over the transactions found, added to a result.</summary>
    Private Shared Function Totals(found As List(Of Transaction), into As XElement, ParamArray only As String()) As XElement
        For Each c In If(only.Length = 0, Categories, only)
            into.Add(<<%= c & "Count" %> xsi:type="xsd:integer"><%= Count(found, c) %></>,
                     <<%= c & "Amount" %> xsi:type="xsd:double"><%= Sum(found, c) %></>)
        Next
        Return into
    End Function

    Private Function CreateUpload(args As Dictionary(Of String, XElement)) As XElement
        Dim separator As Char
        Select Case args("Format").Value
            Case "csv" : separator = ","c
            Case "tab" : separator = ControlChars.Tab
            Case Else : Throw New Exception("Unknown format " & args("Format").Value)
        End Select
        Dim data = args("Data").Value
        Select Case args("Encoding").Value
            Case "base64" : data = Encoding.UTF8.GetString(Convert.FromBase64String(data))
            Case "", "text", "plain"
            Case Else : Throw New Exception("Unknown encoding " & args("Encoding").Value)
        End Select
        Dim columns = args("Fields").Elements().Select(Function(e) e.Value).ToList()
        FromFields(columns.Select(Function(c) (c, "")))
        Dim upload As New Upload With {.Status = "Pending", .OverrideDuplicates = args("OverrideDuplicates").Value = "true"}
        For Each line In data.Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries).Where(Function(l) l.Trim() <> "")
            Dim cells = line.Split(separator)
            upload.Lines.Add(columns.Select(Function(c, i) (c, If(i < cells.Length, cells(i).Trim(), ""))).ToList())
        Next
        Uploads(Uploads.Count + 1) = upload
        If args("AutoStart").Value = "true" Then Run(upload)
        Return UploadStatus(Uploads.Count, upload)
    End Function

    Private Sub Run(upload As Upload)
        upload.Started = Timestamp()
        While upload.Done < upload.Lines.Count
            Dim fields = upload.Lines(upload.Done)
            upload.Done += 1
            Dim invoice = fields.Where(Function(f) f.Item1 = "Invoice").Select(Function(f) f.Item2).FirstOrDefault()
            If Not upload.OverrideDuplicates AndAlso Not String.IsNullOrEmpty(invoice) AndAlso Transactions.Values.Any(Function(t) t.Record.<Details>.<Invoice>.Value = invoice) Then
                upload.Errors += 1
                Continue While
            End If
            Select Case Charge(FromFields(fields), "Sale").<ResultCode>.Value
                Case "A" : upload.Approved += 1
                Case "D" : upload.Declined += 1
                Case Else : upload.Errors += 1
            End Select
        End While
        upload.Status = "Completed"
        upload.Finished = Timestamp()
    End Sub

    Private Shared Function UploadStatus(number As Integer, upload As Upload) As XElement
        Return <Status xsi:type="tns:BatchUploadStatus">
                   <Approved xsi:type="xsd:integer"><%= upload.Approved %></Approved>
                   <BatchNum xsi:type="xsd:integer"><%= number %></BatchNum>
                   <Declined xsi:type="xsd:integer"><%= upload.Declined %></Declined>
                   <Errors xsi:type="xsd:integer"><%= upload.Errors %></Errors>
                   <Finished xsi:type="xsd:string"><%= upload.Finished %></Finished>
                   <Remaining xsi:type="xsd:integer"><%= upload.Lines.Count - upload.Done %></Remaining>
                   <Started xsi:type="xsd:string"><%= upload.Started %></Started>
                   <Status xsi:type="xsd:string"><%= upload.Status %></Status>
                   <Transactions xsi:type="xsd:integer"><%= upload.Lines.Count %></Transactions>
               </Status>
    End Function

    Private Function AddApplication(application As XElement) As Integer
        Dim id = Applications.Count + 1
        Dim missing = {"Company", "Contact", "Email", "billing_Account", "billing_Routing"}.Where(Function(n) String.IsNullOrEmpty(application.Element(n)?.Value)).ToList()
        If missing.Count > 0 Then
            Applications(id) = "Incomplete: " & String.Join(", ", missing)
        Else
            Applications(id) = "Approved"
            Merchants(id) = <Merchant xsi:type="tns:MerchantObject"><MerchID xsi:type="xsd:integer"><%= id %></MerchID>
                                <%= application.Elements().Where(Function(e) Member("MerchantObject", e.Name.LocalName) IsNot Nothing) %></Merchant>
        End If
        Return id
    End Function
End Class

Public Module Program
    ''' <summary>Serves the stand-in on the listener prefix given, e.g. http://127.0.0.1:8080/,
    ''' until the process is stopped.</summary>
    Public Sub Main(args As String())
        Dim gateway As New JallatorGateway(args(0))
        gateway.Start()
        Console.WriteLine("jallator stand-in gateway listening on " & args(0))
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
