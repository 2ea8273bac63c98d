Imports Xunit

Public Class BatchStatusTests
    <Fact>
    Public Sub SetDataSummarisesTheServiceBatchStatus()
        Dim summary As New CyvaDex.BatchStatus()
        summary.SetData(New CyvaDex.com.jallator.www.BatchStatus With {
            .BatchNum = "42", .TransactionCount = "7", .Status = "Open",
            .SalesAmount = 1234567.89, .CreditsAmount = 10})
        Assert.Equal("42", summary.BatchID)
        Assert.Equal(7, summary.TransactionCount)
        Assert.Equal("Open", summary.Status)
        Assert.Equal(1234567.89D, summary.Total)
    End Sub

    <Fact>
    Public Sub SetDataRejectsAnEmptyTransactionCount()
        Dim summary As New CyvaDex.BatchStatus()
        Assert.Throws(Of InvalidCastException)(
            Sub() summary.SetData(New CyvaDex.com.jallator.www.BatchStatus With {.TransactionCount = ""}))
    End Sub
End Class
