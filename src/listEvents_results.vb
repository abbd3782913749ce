' Data classes that Json.NET fills from a JSON-RPC event-list reply, pairing each Evento with its
' market count.
Imports Newtonsoft.Json

Public Class listEvents_results
    Public Property jsonrpc As String
    Public Property result As List(Of EventResult)
    Public Property id As Int32

End Class
Public Class EventResult
    <JsonProperty(PropertyName:="event")>
    Public Property [event] As Evento
    <JsonProperty(PropertyName:="marketCount")>
    Public Property marketCount As Int32
End Class
