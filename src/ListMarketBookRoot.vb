''' <summary>
''' Wraps a JSON-RPC reply whose result holds the returned MarketBook list.
''' </summary>
Public Class ListMarketBookRoot
    Public Property jsonrpc As String
    Public Property result As List(Of MarketBook)
    Public Property id As Integer
End Class
