' Represents the outcome of one replace instruction by pairing the report for its cancel step with
' the report for its new placement.
Imports System.Web
Imports Newtonsoft.Json
Imports System.Net.Http
Imports Betfair.ESAClient.Protocol

Partial Public Module ModApiBetfair

    Public Class ReplaceInstructionreport
        ''' <summary>
        ''' Status and errorCode are plain strings here, unlike the enum-typed fields in the place
        ''' and cancel reports.
        ''' </summary>
        <JsonProperty(PropertyName:="status")>
        Property status As String
        <JsonProperty(PropertyName:="errorCode", NullValueHandling:=NullValueHandling.Ignore)>
        Property errorCode As String
        <JsonProperty(PropertyName:="cancelInstructionReport", NullValueHandling:=NullValueHandling.Ignore)>
        Property cancelInstructionReport As Cancelinstructionreport
        <JsonProperty(PropertyName:="placeInstructionReport", NullValueHandling:=NullValueHandling.Ignore)>
        Property placeInstructionReport As PlaceInstructionReport
    End Class
End Module
