' Exercises the gateway's customer calls: adding, reading, replacing, partly updating, enabling,
' deleting and searching stored customers, and charging their saved cards. Customer numbers are
' issued from 1 in the order customers are added on a fresh gateway. The tests pass those numbers
' back to the later calls.
Imports System.Web.Services.Protocols
Imports CyvaDex.com.jallator.www
Imports Xunit

Public Class CustomerTests
    Inherits GatewayTest

    ''' <summary>
    ''' Builds a monthly 19.95 customer with the given ID and last name. Passing card as Nothing
    ''' leaves out CreditCardData, so charging that customer cannot use a stored card.
    ''' </summary>
    Private Function Customer(id As String, lastName As String, Optional card As String = Visa) As CustomerObject
        Return New CustomerObject With {
            .CustomerID = id, .Amount = 19.95, .Schedule = "monthly", .Enabled = True, .Description = "Plan " & id,
            .BillingAddress = New Address With {.FirstName = "Kim", .LastName = lastName, .City = "Austin", .Zip = "78701"},
            .CreditCardData = If(card Is Nothing, Nothing, New CreditCardData With {.CardNumber = card, .CardExpiration = "0931"})}
    End Function

    <Fact>
    Public Sub AddCustomerGivesEachCustomerANumber()
        Dim first = Client.addCustomer(Token, Customer("C1", "Ng"))
        Dim second = Client.addCustomer(Token, Customer("C2", "Ode"))
        ' Numbers come back as strings counting up from 1.
        Assert.Equal("1", first)
        Assert.Equal("2", second)
    End Sub

    <Fact>
    Public Sub GetCustomerReturnsItAsSent()
        Dim custNum = Client.addCustomer(Token, Customer("C1", "Ng"))
        Dim stored = Client.getCustomer(Token, custNum)
        Assert.Equal("C1", stored.CustomerID)
        Assert.Equal(19.95, stored.Amount)
        Assert.Equal("monthly", stored.Schedule)
        Assert.True(stored.Enabled)
        Assert.Equal("Ng", stored.BillingAddress.LastName)
        Assert.Equal("78701", stored.BillingAddress.Zip)
        Assert.Equal(Visa, stored.CreditCardData.CardNumber)
        Assert.Equal("0931", stored.CreditCardData.CardExpiration)
    End Sub

    <Fact>
    Public Sub UpdateCustomerReplacesIt()
        Dim custNum = Client.addCustomer(Token, Customer("C1", "Ng"))
        ' The whole record is replaced, so CustomerID and the last name both take the new values.
        Assert.True(Client.updateCustomer(Token, custNum, Customer("C1b", "Park")))
        Dim stored = Client.getCustomer(Token, custNum)
        Assert.Equal("C1b", stored.CustomerID)
        Assert.Equal("Park", stored.BillingAddress.LastName)
    End Sub

    <Fact>
    Public Sub QuickUpdateCustomerSetsTheNamedMembers()
        Dim custNum = Client.addCustomer(Token, Customer("C1", "Ng"))
        ' Only the named members change, and CustomerID stays C1. The Amount text 24.5 is stored
        ' as a number.
        Assert.True(Client.quickUpdateCustomer(Token, custNum, Fields("Amount=24.5", "Notes=gold", "Schedule=weekly")))
        Dim stored = Client.getCustomer(Token, custNum)
        Assert.Equal(24.5, stored.Amount)
        Assert.Equal("gold", stored.Notes)
        Assert.Equal("weekly", stored.Schedule)
        Assert.Equal("C1", stored.CustomerID)
    End Sub

    <Fact>
    Public Sub EnableAndDisableCustomerSetEnabled()
        Dim custNum = Client.addCustomer(Token, Customer("C1", "Ng"))
        Assert.True(Client.disableCustomer(Token, custNum))
        Assert.False(Client.getCustomer(Token, custNum).Enabled)
        ' Disabling a customer that is already disabled returns False instead of throwing.
        Assert.False(Client.disableCustomer(Token, custNum))
        Assert.True(Client.enableCustomer(Token, custNum))
        Assert.True(Client.getCustomer(Token, custNum).Enabled)
    End Sub

    <Fact>
    Public Sub DeleteCustomerRemovesIt()
        Dim custNum = Client.addCustomer(Token, Customer("C1", "Ng"))
        Assert.True(Client.deleteCustomer(Token, custNum))
        ' After deletion the number no longer resolves, so reading it throws.
        Assert.Throws(Of SoapException)(Sub() Client.getCustomer(Token, custNum))
    End Sub

    <Fact>
    Public Sub SearchCustomerIDFindsTheNumber()
        Client.addCustomer(Token, Customer("C1", "Ng"))
        Client.addCustomer(Token, Customer("C2", "Ode"))
        ' Maps the given CustomerID to its customer number, which is 2 for the second one added.
        Assert.Equal("2", Client.searchCustomerID(Token, "C2"))
    End Sub

    <Fact>
    Public Sub SearchCustomersMatchesMembersAndAddressMembers()
        Client.addCustomer(Token, Customer("C1", "Ng"))
        Client.addCustomer(Token, Customer("C2", "Ode"))
        Client.addCustomer(Token, Customer("C3", "Ngata"))
        ' The contains type ignores case, so "ng" matches Ng and Ngata but not Ode. True requires
        ' every parameter to match, and "0" and "10" are the start and limit.
        Dim byName = Client.searchCustomers(Token, New SearchParam() {New SearchParam With {.Field = "LastName", .Type = "contains", .Value = "ng"}}, True, "0", "10")
        Assert.Equal("2", byName.CustomersMatched)
        Assert.Equal({"C1", "C3"}, byName.Customers.Select(Function(c) c.CustomerID))
        Dim params = New SearchParam() {
            New SearchParam With {.Field = "CustomerID", .Type = "eq", .Value = "C2"},
            New SearchParam With {.Field = "LastName", .Type = "eq", .Value = "NGATA"}}
        ' When every parameter must match, no customer is both C2 and NGATA, so nothing matches.
        Assert.Equal("0", Client.searchCustomers(Token, params, True, "0", "10").CustomersMatched)
        ' With False, any parameter may match: C2 by its ID and C3 because eq ignores case.
        ' CustomersMatched still counts both, while start 1 skips C2, so only C3 is returned.
        Dim either = Client.searchCustomers(Token, params, False, "1", "5")
        Assert.Equal("2", either.CustomersMatched)
        Assert.Equal("1", either.CustomersReturned)
        Assert.Equal("C3", either.Customers.Single().CustomerID)
    End Sub

    <Fact>
    Public Sub RunCustomerSaleChargesTheStoredCard()
        Dim custNum = Client.addCustomer(Token, Customer("C1", "Ng"))
        ' False runs a sale into open batch 1 using the stored card and CustomerID. True only
        ' authorizes, which leaves batch 0 and the status Authorized.
        Dim sale = Client.runCustomerSale(Token, custNum, New TransactionDetail With {.Amount = 19.95, .Invoice = "R-1"}, False)
        Assert.Equal("Approved", sale.Result)
        Assert.Equal("1", sale.BatchNum)
        Dim charged = Client.getTransaction(Token, sale.RefNum)
        Assert.Equal(Visa, charged.CreditCardData.CardNumber)
        Assert.Equal("C1", charged.CustomerID)
        Dim auth = Client.runCustomerSale(Token, custNum, New TransactionDetail With {.Amount = 5}, True)
        Assert.Equal("0", auth.BatchNum)
        Assert.Equal("Authorized", Client.getTransaction(Token, auth.RefNum).Status)
    End Sub

    <Fact>
    Public Sub GetCustomerHistoryListsTheCustomersTransactions()
        Dim custNum = Client.addCustomer(Token, Customer("C1", "Ng"))
        ' Sale 99 takes reference 1 and belongs to no customer, so the history holds references 2
        ' and 3. The 10 counts as sales and the 2.5 as an authorization only.
        Sale("99")
        Client.runCustomerSale(Token, custNum, New TransactionDetail With {.Amount = 10}, False)
        Client.runCustomerSale(Token, custNum, New TransactionDetail With {.Amount = 2.5}, True)
        Dim history = Client.getCustomerHistory(Token, custNum)
        Assert.Equal("2", history.TransactionsMatched)
        Assert.Equal({"2", "3"}, history.Transactions.Select(Function(t) t.Response.RefNum))
        Assert.Equal(10.0, history.SalesAmount)
        Assert.Equal("1", history.AuthOnlyCount)
        Assert.Equal(2.5, history.AuthOnlyAmount)
    End Sub

    <Fact>
    Public Sub CustomerErrors()
        ' Customer 7 was never added, so both reading it and charging it throw.
        Assert.Throws(Of SoapException)(Sub() Client.getCustomer(Token, "7"))
        Assert.Throws(Of SoapException)(Sub() Client.runCustomerSale(Token, "7", New TransactionDetail With {.Amount = 1}, False))
        Dim custNum = Client.addCustomer(Token, Customer("C1", "Ng", card:=Nothing))
        ' An unknown member name throws, and the message includes that name.
        Dim ex = Assert.Throws(Of SoapException)(Sub() Client.quickUpdateCustomer(Token, custNum, Fields("Shoe=9")))
        Assert.Contains("Shoe", ex.Message)
        ' A customer without a card gives an E result instead of an exception.
        Dim sale = Client.runCustomerSale(Token, custNum, New TransactionDetail With {.Amount = 10}, False)
        Assert.Equal("E", sale.ResultCode)
        Assert.Equal("Error", sale.Result)
    End Sub
End Class
