' Holds one event record read by Newtonsoft.Json, binding each property to its JSON key; openDate
' is parsed into a Date.
Imports Newtonsoft.Json

Public Class Evento
    <JsonProperty(PropertyName:="id")>
    Public Property id As String
    <JsonProperty(PropertyName:="name")>
    Public Property name As String
    <JsonProperty(PropertyName:="countryCode")>
    Public Property countryCode As String
    <JsonProperty(PropertyName:="timezone")>
    Public Property timezone As String
    <JsonProperty(PropertyName:="venue")>
    Public Property venue As String
    <JsonProperty(PropertyName:="openDate")>
    Public Property openDate As Date
End Class
