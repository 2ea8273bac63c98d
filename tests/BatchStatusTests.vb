' Checks that CyvaDex.BatchStatus.SetData rejects an empty TransactionCount by throwing
' InvalidCastException.
Imports Xunit

Public Class BatchStatusTests
    <Fact>
    Public Sub SetDataRejectsAnEmptyTransactionCount()
        Dim summary As New CyvaDex.BatchStatus()
        Assert.Throws(Of InvalidCastException)(
            Sub() summary.SetData(New CyvaDex.com.jallator.www.BatchStatus With {.TransactionCount = ""}))
    End Sub
End Class
