' Exercises the gateway's merchant calls and the client's Begin/End asynchronous calls. These
' cover applications and their status, the merchant an approved application yields, and updates,
' deletes and searches. They also cover transaction summaries bounded by dates. Application
' numbers start at 1 on each fresh gateway, and a merchant is read back by the same number.
Imports System.Threading
Imports System.Web.Services.Protocols
Imports CyvaDex.com.jallator.www
Imports Xunit

Public Class MerchantTests
    Inherits GatewayTest

    ''' <summary>
    ''' With complete False, Email and billing_Account are left as Nothing, so the application lacks
    ''' them.
    ''' </summary>
    Private Function Apply(company As String, Optional complete As Boolean = True) As String
        Return Client.addMerchantApplication(Token, New MerchantApplicationObject With {
            .Company = company, .Contact = "Rae Diaz", .City = "Reno", .State = "NV", .Zip = "89501", .Phone = "555-0100",
            .Email = If(complete, "rae@" & company.ToLower() & ".example", Nothing), .billing_Account = If(complete, "000123", Nothing),
            .billing_Routing = "011000015", .Industry = "Retail"})
    End Function

    <Fact>
    Public Sub AddMerchantApplicationApprovesACompleteApplication()
        Dim id = Apply("Acme")
        Assert.Equal("1", id)
        ' A complete application is approved, and its merchant shares the application number.
        Assert.Equal("Approved", Client.getMerchantApplicationStatus(Token, id))
        Assert.Equal(id, Client.getMerchant(Token, id).MerchID)
        Dim incomplete = Apply("Bolt", complete:=False)
        Assert.Equal("2", incomplete)
        ' The status names the missing members in that order, and no merchant is made.
        Assert.Equal("Incomplete: Email, billing_Account", Client.getMerchantApplicationStatus(Token, incomplete))
        Assert.Throws(Of SoapException)(Sub() Client.getMerchant(Token, incomplete))
    End Sub

    <Fact>
    Public Sub GetMerchantReturnsTheMerchantMadeFromTheApplication()
        Dim merchant = Client.getMerchant(Token, Apply("Acme"))
        Assert.Equal("Acme", merchant.Company)
        Assert.Equal("Rae Diaz", merchant.Contact)
        Assert.Equal("rae@acme.example", merchant.Email)
        Assert.Equal("Reno", merchant.City)
        Assert.Equal("89501", merchant.Zip)
        Assert.Equal("555-0100", merchant.Phone)
    End Sub

    <Fact>
    Public Sub UpdateMerchantReplacesItsFieldsAndKeepsMerchID()
        Dim id = Apply("Acme")
        ' MerchID 77 in the sent object is ignored. Members that are not sent, such as Contact,
        ' come back as Nothing.
        Assert.True(Client.updateMerchant(Token, id, New MerchantObject With {.MerchID = "77", .Company = "Acme West", .City = "Elko"}))
        Dim merchant = Client.getMerchant(Token, id)
        Assert.Equal(id, merchant.MerchID)
        Assert.Equal("Acme West", merchant.Company)
        Assert.Equal("Elko", merchant.City)
        Assert.Null(merchant.Contact)
    End Sub

    <Fact>
    Public Sub DeleteMerchantClosesTheApplication()
        Dim id = Apply("Acme")
        ' The reason given is kept in the status as "Closed: " followed by the reason.
        Assert.True(Client.deleteMerchant(Token, id, "moved away"))
        Assert.Throws(Of SoapException)(Sub() Client.getMerchant(Token, id))
        Assert.Equal("Closed: moved away", Client.getMerchantApplicationStatus(Token, id))
    End Sub

    <Fact>
    Public Sub SearchMerchantsReturnsMerchantObjects()
        Apply("Acme")
        Apply("Bolt")
        Apply("Acorn")
        ' The contains type ignores case, so "ac" finds Acme and Acorn but not Bolt.
        Dim found = Client.searchMerchants(Token, New SearchParam() {New SearchParam With {.Field = "Company", .Type = "contains", .Value = "ac"}}, True, "0", "10")
        Assert.Equal("2", found.MerchantsMatched)
        Assert.Equal("2", found.MerchantsReturned)
        Assert.Equal({"Acme", "Acorn"}, DirectCast(found.Merchants, Object()).Cast(Of MerchantObject)().Select(Function(m) m.Company))
    End Sub

    <Fact>
    Public Sub GetMerchantSummaryCountsTheTransactionsBetweenTwoDates()
        Dim id = Apply("Acme")
        Sale("10")
        Sale("15.5")
        Sale("3", "4111111111111112")
        Client.runCredit(Token, Fields("Amount=4", "CardNumber=" & Visa))
        ' Reference 2 is the 15.5 sale, so it becomes the void and leaves one 10 sale. The card
        ' ending in 2 is a decline, and the sale with no Amount is an error.
        Client.voidTransaction(Token, "2")
        Client.runSale(Token, Fields("CardNumber=" & Visa))
        ' The summary takes yyyy-MM-dd dates and includes both the start and end day, so today to
        ' today covers every call above.
        Dim today = Date.Today.ToString("yyyy-MM-dd")
        Dim summary = DirectCast(Client.getMerchantSummary(Token, id, today, today), Object()).Cast(Of FieldValue)().ToDictionary(Function(f) f.Field, Function(f) f.Value)
        ' Values come back as FieldValue text, and amounts print without trailing zeros, as "10"
        ' and "15.5".
        Assert.Equal("1", summary("SalesCount"))
        Assert.Equal("10", summary("SalesAmount"))
        Assert.Equal("1", summary("CreditsCount"))
        Assert.Equal("4", summary("CreditsAmount"))
        Assert.Equal("1", summary("VoidsCount"))
        Assert.Equal("15.5", summary("VoidsAmount"))
        Assert.Equal("1", summary("DeclinesCount"))
        Assert.Equal("1", summary("ErrorsCount"))
        ' A range with no transactions still returns SalesCount, as "0".
        Dim later = Date.Today.AddDays(1).ToString("yyyy-MM-dd")
        Dim none = DirectCast(Client.getMerchantSummary(Token, id, later, later), Object()).Cast(Of FieldValue)()
        Assert.Equal("0", none.Single(Function(f) f.Field = "SalesCount").Value)
    End Sub

    <Fact>
    Public Sub BeginAndEndCallsRunAsynchronously()
        Dim done As New ManualResetEvent(False)
        Dim seen As IAsyncResult = Nothing
        ' The callback records the IAsyncResult and signals the event. Its AsyncState is the "sale
        ' 1" passed as the last argument.
        Dim pending = Client.BeginrunSale(Token, Fields("Amount=6", "CardNumber=" & Visa), Sub(r)
                                                                                             seen = r
                                                                                             done.Set()
                                                                                         End Sub, "sale 1")
        ' Waits up to ten seconds for the callback.
        Assert.True(done.WaitOne(10000))
        Assert.Equal("sale 1", seen.AsyncState)
        Dim response = Client.EndrunSale(pending)
        Assert.Equal("Approved", response.Result)
        ' Transaction 42 does not exist, and the failure surfaces as a SoapException from the End
        ' call.
        Dim failing = Client.BegingetTransaction(Token, "42", Nothing, Nothing)
        Assert.Throws(Of SoapException)(Sub() Client.EndgetTransaction(failing))
    End Sub

    <Fact>
    Public Sub MerchantErrors()
        ' Neither merchant 3 nor application 3 exists yet.
        Assert.Throws(Of SoapException)(Sub() Client.getMerchant(Token, "3"))
        Assert.Throws(Of SoapException)(Sub() Client.getMerchantApplicationStatus(Token, "3"))
        Dim id = Apply("Acme")
        ' An unreadable start date throws, and the message quotes it.
        Dim ex = Assert.Throws(Of SoapException)(Sub() Client.getMerchantSummary(Token, id, "yesterday", "2026-12-31"))
        Assert.Contains("yesterday", ex.Message)
    End Sub
End Class
