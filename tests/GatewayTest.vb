Imports System.Net
Imports System.Net.Sockets
Imports CyvaDex.com.jallator.www

''' <summary>Starts the stand-in gateway on a free loopback port for each test, with the
''' library's client pointed at it.</summary>
Public MustInherit Class GatewayTest
    Implements IDisposable

    Protected Const Visa As String = "4111111111111111"
    Protected ReadOnly Gateway As JallatorGateway.JallatorGateway
    Protected ReadOnly Client As New jallatorService()
    Protected ReadOnly Token As New ueSecurityToken With {.SourceKey = "test-key", .ClientIP = "10.1.2.3"}

    Protected Sub New()
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Client.Url = "http://127.0.0.1:" & CType(probe.LocalEndpoint, IPEndPoint).Port & "/"
        probe.Stop()
        Gateway = New JallatorGateway.JallatorGateway(Client.Url)
        Gateway.Start()
    End Sub

    ''' <summary>FieldValues from "Field=Value" texts.</summary>
    Protected Shared Function Fields(ParamArray pairs As String()) As FieldValue()
        Return pairs.Select(Function(p) New FieldValue With {.Field = p.Split("="c)(0), .Value = p.Substring(p.IndexOf("="c) + 1)}).ToArray()
    End Function

    Protected Function Sale(amount As String, Optional card As String = Visa) As TransactionResponse
        Return Client.runSale(Token, Fields("Amount=" & amount, "CardNumber=" & card))
    End Function

    ''' <summary>A search for every transaction, for its counts and totals.</summary>
    Protected Function Everything() As TransactionSearchResult
        Return Client.searchTransactions(Token, New SearchParam() {}, True, "0", "100")
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Gateway.Stop()
    End Sub
End Class
