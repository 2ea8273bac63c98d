' Runs a sale and a credit through CyvaDex against the gateway whose URL is the one argument,
' prints each response, then the totals of searchTransactions.
Imports CyvaDex.com.jallator.www

Module Example
    ''' <summary>
    ''' Builds one Field/Value pair; runSale and runCredit take their input as an array of these
    ''' pairs rather than as typed members.
    ''' </summary>
    Private Function Field(name As String, value As String) As FieldValue
        Return New FieldValue With {.Field = name, .Value = value}
    End Function

    Private Sub Show(what As String, response As TransactionResponse)
        Console.WriteLine("{0}: {1} ({2}) RefNum {3} AuthCode {4} Batch {5} {6}", what, response.Result, response.ResultCode,
                          response.RefNum, response.AuthCode, response.BatchNum, response.Error)
    End Sub

    ''' <summary>
    ''' Each call is made in order on one client, and a failure in any of them throws out of Main
    ''' before the totals are printed.
    ''' </summary>
    Sub Main(args As String())
        Dim client As New jallatorService()
        ' args(0) is read without a check, so running with no argument throws
        ' IndexOutOfRangeException before any request.
        client.Url = args(0)
        ' The same token is passed to all three calls.
        Dim token As New ueSecurityToken With {.SourceKey = "example-source-key", .ClientIP = "127.0.0.1"}
        Show("Sale", client.runSale(token, New FieldValue() {
            Field("Amount", "25.00"), Field("Invoice", "INV-1"), Field("CardNumber", "4111111111111111"), Field("CardExpiration", "1230")}))
        Show("Credit", client.runCredit(token, New FieldValue() {
            Field("Amount", "5.00"), Field("CardNumber", "5500000000000004"), Field("CardExpiration", "0629")}))
        Dim totals = client.searchTransactions(token, New SearchParam() {}, True, "0", "100")
        Console.WriteLine("Sales: {0} for {1:0.00}; credits: {2} for {3:0.00}; declines: {4}; errors: {5}",
                          totals.SalesCount, totals.SalesAmount, totals.CreditsCount, totals.CreditsAmount, totals.DeclinesCount, totals.ErrorsCount)
    End Sub
End Module
