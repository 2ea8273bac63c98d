' Exercises the gateway's transaction calls: sales, credits, post-authorizations and quick sales
' from an earlier card. It also covers authorizing and capturing, voids, reads, searches with
' totals, and the errors and declines they return. Each test starts on an empty gateway, so
' references begin at 1 in call order.
Imports System.Web.Services.Protocols
Imports CyvaDex.com.jallator.www
Imports Xunit

Public Class TransactionTests
    Inherits GatewayTest

    <Fact>
    Public Sub RunSaleApprovesASaleIntoTheOpenBatch()
        ' Field values are sent as text. The first approved sale gets reference 1 in open batch 1,
        ' along with an auth code.
        Dim response = Client.runSale(Token, Fields("Amount=12.50", "CardNumber=" & Visa, "CardExpiration=0930", "Invoice=1001"))
        Assert.Equal("A", response.ResultCode)
        Assert.Equal("Approved", response.Result)
        Assert.Equal("1", response.RefNum)
        Assert.Equal("1", response.BatchNum)
        Assert.False(String.IsNullOrEmpty(response.AuthCode))
    End Sub

    <Fact>
    Public Sub RunCreditMakesACredit()
        ' A credit adds to the credit totals and leaves the sales count at 0.
        Dim response = Client.runCredit(Token, Fields("Amount=4.25", "CardNumber=" & Visa))
        Assert.Equal("Approved", response.Result)
        Dim totals = Everything()
        Assert.Equal("1", totals.CreditsCount)
        Assert.Equal(4.25, totals.CreditsAmount)
        Assert.Equal("0", totals.SalesCount)
    End Sub

    <Fact>
    Public Sub PostAuthKeepsTheAuthCodeGiven()
        ' The given AuthCode is returned unchanged. Without one, postAuth answers with an Error
        ' result rather than an exception.
        Dim response = Client.postAuth(Token, Fields("Amount=30", "CardNumber=" & Visa, "AuthCode=XY7788"))
        Assert.Equal("Approved", response.Result)
        Assert.Equal("XY7788", response.AuthCode)
        Assert.Equal("Error", Client.postAuth(Token, Fields("Amount=30", "CardNumber=" & Visa)).Result)
    End Sub

    <Fact>
    Public Sub RunOldAPIMakesASale()
        Assert.Equal("Approved", Client.runOldAPI(Token, Fields("Amount=8", "CardNumber=" & Visa)).Result)
        Assert.Equal(8.0, Everything().SalesAmount)
    End Sub

    <Fact>
    Public Sub RunQuickSaleChargesTheCardOfAnEarlierTransaction()
        Client.runSale(Token, Fields("Amount=5", "CardNumber=5500000000000004", "CustomerID=C-9"))
        ' Reference 1 supplies the card and CustomerID, while the amount and invoice come from the
        ' new detail. The result takes reference 2.
        Dim response = Client.runQuickSale(Token, "1", New TransactionDetail With {.Amount = 7.5, .Invoice = "Q1"}, False)
        Assert.Equal("Approved", response.Result)
        Assert.Equal("2", response.RefNum)
        Dim again = Client.getTransaction(Token, "2")
        Assert.Equal("5500000000000004", again.CreditCardData.CardNumber)
        Assert.Equal("C-9", again.CustomerID)
        Assert.Equal(7.5, again.Details.Amount)
    End Sub

    <Fact>
    Public Sub CaptureTransactionTurnsAnAuthorizationIntoASale()
        Sale("20")
        ' True only authorizes, so the transaction has batch 0 and the status Authorized until it
        ' is captured.
        Dim auth = Client.runQuickSale(Token, "1", New TransactionDetail With {.Amount = 15}, True)
        Assert.Equal("0", auth.BatchNum)
        Assert.Equal("Authorized", Client.getTransaction(Token, auth.RefNum).Status)
        ' Capturing 12 of the 15 authorized moves it into batch 1 as a Pending sale of 12 under
        ' the same reference.
        Dim captured = Client.captureTransaction(Token, auth.RefNum, 12)
        Assert.Equal("Approved", captured.Result)
        Assert.Equal("1", captured.BatchNum)
        Dim captureSale = Client.getTransaction(Token, auth.RefNum)
        Assert.Equal("Pending", captureSale.Status)
        Assert.Equal(12.0, captureSale.Details.Amount)
        ' A further capture with amount 0 gives an Error result rather than an exception.
        Assert.Equal("Error", Client.captureTransaction(Token, auth.RefNum, 0).Result)
    End Sub

    <Fact>
    Public Sub VoidTransactionVoidsASaleOnce()
        Sale("9.99")
        Assert.True(Client.voidTransaction(Token, "1"))
        ' A second void of the same sale returns False, and the void counts only once.
        Assert.False(Client.voidTransaction(Token, "1"))
        Assert.Equal("Voided", Client.getTransaction(Token, "1").Status)
        Assert.Equal("1", Everything().VoidsCount)
    End Sub

    <Fact>
    Public Sub GetTransactionReturnsTheWholeTransaction()
        ' Amount 42.10 and Tax 2.10 come back as the numbers 42.1 and 2.1. ClientIP comes from the
        ' token.
        Client.runSale(Token, Fields("Amount=42.10", "Tax=2.10", "Description=Lamp", "CardNumber=" & Visa, "CardExpiration=1228", "AvsZip=90210", "AccountHolder=Ann Lee"))
        Dim t = Client.getTransaction(Token, "1")
        Assert.Equal(42.1, t.Details.Amount)
        Assert.Equal(2.1, t.Details.Tax)
        Assert.Equal("Lamp", t.Details.Description)
        Assert.Equal(Visa, t.CreditCardData.CardNumber)
        Assert.Equal("1228", t.CreditCardData.CardExpiration)
        Assert.Equal("Ann Lee", t.AccountHolder)
        Assert.Equal("Approved", t.Response.Result)
        Assert.Equal("Pending", t.Status)
        Assert.Equal("10.1.2.3", t.ClientIP)
        ' DateTime is text in yyyy-MM-dd HH:mm:ss form and is expected to fall on today.
        Assert.Equal(Date.Today, Date.ParseExact(t.DateTime, "yyyy-MM-dd HH:mm:ss", Nothing).Date)
    End Sub

    <Fact>
    Public Sub GetTransactionStatusReturnsItsResponse()
        Dim sold = Sale("3")
        Dim status = Client.getTransactionStatus(Token, "1")
        Assert.Equal(sold.AuthCode, status.AuthCode)
        Assert.Equal("A", status.ResultCode)
        Assert.Equal("1", status.RefNum)
    End Sub

    <Fact>
    Public Sub SearchTransactionsFiltersPagesAndTotals()
        Sale("1234567.00")
        Sale("0.89")
        Sale("50")
        Sale("55", "4111111111111112")
        ' Every parameter must match: the amount must be below 60 and Result must contain APPROV
        ' in any case. This keeps 0.89 and 50 but drops the declined 55.
        Dim approvedBelow60 = New SearchParam() {
            New SearchParam With {.Field = "Amount", .Type = "lt", .Value = "60"},
            New SearchParam With {.Field = "Result", .Type = "contains", .Value = "APPROV"}}
        ' Start 1 and limit 1 return only the second match, 50. The totals still cover both
        ' matches: 0.89 + 50 = 50.89.
        Dim found = Client.searchTransactions(Token, approvedBelow60, True, "1", "1")
        Assert.Equal("2", found.TransactionsMatched)
        Assert.Equal("1", found.TransactionsReturned)
        Assert.Equal(50.0, found.Transactions.Single().Details.Amount)
        Assert.Equal(50.89, found.SalesAmount)
        Assert.Equal("0", found.DeclinesCount)
        Dim largeOrCents = New SearchParam() {
            New CyvaDex.SearchParam With {.Field = "Amount", .Type = "gt", .Value = "1000000"},
            New SearchParam With {.Field = "Amount", .Type = "eq", .Value = "0.89"}}
        ' False lets either parameter match, so 1234567.00 and 0.89 give a sales total of
        ' 1234567.89.
        Dim either = Client.searchTransactions(Token, largeOrCents, False, "0", "10")
        Assert.Equal("2", either.TransactionsMatched)
        Assert.Equal(1234567.89, either.SalesAmount)
        Assert.Equal("4", Everything().TransactionsMatched)
    End Sub

    <Fact>
    Public Sub ErrorsAndDeclines()
        ' A token without a SourceKey is refused with a SoapException.
        Dim ex = Assert.Throws(Of SoapException)(Sub() Client.runSale(New ueSecurityToken With {.ClientIP = "1.1.1.1"}, Fields("Amount=1", "CardNumber=" & Visa)))
        Assert.Equal("Invalid source key", ex.Message)
        ' A declined sale gets result code D and no batch, which shows as 0.
        Dim declined = Sale("10", "4111111111111112")
        Assert.Equal("D", declined.ResultCode)
        Assert.Equal("Declined", declined.Result)
        Assert.Equal("0", declined.BatchNum)
        ' A missing Amount gives an E result whose Error names the field. A missing card number
        ' also gives an Error result.
        Dim noAmount = Client.runSale(Token, Fields("CardNumber=" & Visa))
        Assert.Equal("E", noAmount.ResultCode)
        Assert.Contains("Amount", noAmount.Error)
        Assert.Equal("Error", Client.runSale(Token, Fields("Amount=5")).Result)
        ' Reading an unknown reference and sending an unknown field both throw.
        Assert.Throws(Of SoapException)(Sub() Client.getTransaction(Token, "99"))
        Assert.Throws(Of SoapException)(Sub() Client.runSale(Token, Fields("Amount=5", "Colour=red")))
    End Sub
End Class
