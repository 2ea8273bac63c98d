' Exercises the gateway's batch calls through the generated client: open-batch totals, closing a
' batch, listing and searching batch transactions, and bulk uploads. Each test starts on an empty
' gateway, so reference, batch and upload numbers begin at 1. The expected values follow from the
' earlier calls in the same test.
Imports System.Web.Services.Protocols
Imports CyvaDex.com.jallator.www
Imports Xunit

Public Class BatchTests
    Inherits GatewayTest

    ''' <summary>
    ''' Names the upload sales.&lt;format&gt;. Without columns, each record is read as Invoice,
    ''' Amount, CardNumber.
    ''' </summary>
    Private Function Upload(data As String, Optional format As String = "csv", Optional encoding As String = "base64",
                            Optional autoStart As Boolean = True, Optional overrideDuplicates As Boolean = True,
                            Optional columns As String() = Nothing) As BatchUploadStatus
        ' Only "base64" is encoded here, and any other encoding sends the text as it is.
        If encoding = "base64" Then data = Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(data))
        Return Client.createBatchUpload(Token, "sales." & format, autoStart, format, encoding,
                                        If(columns, {"Invoice", "Amount", "CardNumber"}), data, overrideDuplicates)
    End Function

    <Fact>
    Public Sub GetBatchStatusSumsTheOpenBatch()
        Sale("100")
        Sale("50.25")
        Sale("10")
        Client.runCredit(Token, Fields("Amount=20", "CardNumber=" & Visa))
        ' Reference 3 is the 10 sale, so the two remaining sales total 150.25. The net is 150.25 -
        ' 20 credit = 130.25, and the four transactions count the voided sale and the credit.
        Client.voidTransaction(Token, "3")
        Dim status = Client.getBatchStatus(Token, "0")
        Assert.Equal("1", status.BatchNum)
        Assert.Equal("Open", status.Status)
        Assert.Equal("2", status.SalesCount)
        Assert.Equal(150.25, status.SalesAmount)
        Assert.Equal("1", status.CreditsCount)
        Assert.Equal(20.0, status.CreditsAmount)
        Assert.Equal("1", status.VoidsCount)
        Assert.Equal(10.0, status.VoidsAmount)
        Assert.Equal(130.25, status.NetAmount)
        Assert.Equal("4", status.TransactionCount)
        Dim summary As New CyvaDex.BatchStatus()
        summary.SetData(status)
        Assert.Equal("1", summary.BatchID)
        Assert.Equal(4, summary.TransactionCount)
        Assert.Equal("Open", summary.Status)
        ' SetData turns the count into a number, and Total takes the sales amount, not the net
        ' amount.
        Assert.Equal(150.25D, summary.Total)
    End Sub

    <Fact>
    Public Sub CloseBatchSettlesItAndOpensTheNext()
        Sale("10")
        Assert.True(Client.closeBatch(Token, "0"))
        ' Closing opens batch 2 for the next sale. Batch 1 cannot be closed again, and its settled
        ' sale cannot be voided.
        Assert.Equal("2", Sale("20").BatchNum)
        Assert.False(Client.closeBatch(Token, "1"))
        Assert.Equal("Settled", Client.getTransaction(Token, "1").Status)
        Assert.False(Client.voidTransaction(Token, "1"))
        Dim closed = Client.getBatchStatus(Token, "1")
        Assert.Equal("Closed", closed.Status)
        Assert.False(String.IsNullOrEmpty(closed.Closed))
    End Sub

    <Fact>
    Public Sub GetBatchTransactionsReturnsTransactionObjects()
        Sale("10")
        Sale("5", "4111111111111112")
        Sale("7")
        ' The result is typed Object. The declined card ending in 2 gets no batch, which leaves 10
        ' and 7 in order.
        Dim transactions = DirectCast(Client.getBatchTransactions(Token, "1"), Object())
        Assert.Equal({10.0, 7.0}, transactions.Cast(Of TransactionObject)().Select(Function(t) t.Details.Amount))
    End Sub

    <Fact>
    Public Sub SearchBatchesTellsWhetherABatchHoldsATransaction()
        Assert.False(Client.searchBatches(Token))
        Sale("5", "4111111111111112")
        ' A declined sale alone does not count, but an approved one does.
        Assert.False(Client.searchBatches(Token))
        Sale("5")
        Assert.True(Client.searchBatches(Token))
    End Sub

    <Fact>
    Public Sub CreateBatchUploadRunsEachLine()
        ' The blank record is skipped. I1 is approved, I2 is declined by its card, and I3 is an
        ' error for lacking an amount, which makes three transactions.
        Dim csv = Upload("I1,10.00," & Visa & vbCrLf & "I2,5,4111111111111112" & vbCrLf & vbCrLf & "I3,,," & vbCrLf)
        Assert.Equal("1", csv.BatchNum)
        Assert.Equal("Completed", csv.Status)
        Assert.Equal("3", csv.Transactions)
        Assert.Equal("0", csv.Remaining)
        Assert.Equal(("1", "1", "1"), (csv.Approved, csv.Declined, csv.Errors))
        Assert.False(String.IsNullOrEmpty(csv.Finished))
        ' The data is tab-separated, ends lines with a bare line feed and is sent unencoded. With
        ' overriding off, I1 repeats the first upload's invoice and counts as an error.
        Dim tab = Upload("T1" & vbTab & "3" & vbTab & Visa & vbLf & "I1" & vbTab & "4" & vbTab & Visa, "tab", "", overrideDuplicates:=False)
        Assert.Equal("2", tab.BatchNum)
        Assert.Equal(("1", "0", "1"), (tab.Approved, tab.Declined, tab.Errors))
        ' The total is the three CSV transactions plus T1, so the duplicate line leaves no
        ' transaction.
        Assert.Equal("4", Everything().TransactionsMatched)
    End Sub

    <Fact>
    Public Sub GetBatchUploadStatusReportsAnUpload()
        Upload("I1,10," & Visa)
        Dim status = Client.getBatchUploadStatus(Token, "1")
        Assert.Equal("Completed", status.Status)
        Assert.Equal("1", status.Approved)
        Assert.Equal("1", status.Transactions)
    End Sub

    <Fact>
    Public Sub PauseAndRunBatchUpload()
        ' With autoStart off the upload waits as Pending. Pause and run return True only when they
        ' change its state.
        Dim pending = Upload("I1,10," & Visa & vbLf & "I2,11," & Visa, autoStart:=False)
        Assert.Equal("Pending", pending.Status)
        Assert.Equal("2", pending.Remaining)
        Assert.True(Client.pauseBatchUpload(Token, "1"))
        Assert.Equal("Paused", Client.getBatchUploadStatus(Token, "1").Status)
        Assert.False(Client.pauseBatchUpload(Token, "1"))
        Assert.True(Client.runBatchUpload(Token, "1"))
        Dim done = Client.getBatchUploadStatus(Token, "1")
        Assert.Equal("Completed", done.Status)
        Assert.Equal(("2", "0"), (done.Approved, done.Remaining))
        Assert.False(Client.runBatchUpload(Token, "1"))
    End Sub

    <Fact>
    Public Sub BatchErrors()
        ' Batch 5 and upload 1 do not exist. The xml format, rot13 encoding and unknown Price
        ' column are refused, and the last names the column in its message.
        Assert.Throws(Of SoapException)(Sub() Client.getBatchStatus(Token, "5"))
        Assert.Throws(Of SoapException)(Sub() Client.closeBatch(Token, "5"))
        Assert.Throws(Of SoapException)(Sub() Client.getBatchUploadStatus(Token, "1"))
        Assert.Throws(Of SoapException)(Sub() Upload("I1,10," & Visa, format:="xml"))
        Assert.Throws(Of SoapException)(Sub() Upload("I1,10," & Visa, encoding:="rot13"))
        Dim ex = Assert.Throws(Of SoapException)(Sub() Upload("I1,10," & Visa, columns:={"Invoice", "Price", "CardNumber"}))
        Assert.Contains("Price", ex.Message)
    End Sub
End Class
