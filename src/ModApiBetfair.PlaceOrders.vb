' Defines the JSON shapes for a placeOrders response. placeOrders_Root is the JSON-RPC envelope,
' and its result is a PlaceExecutionReport. That report carries the overall status and a list of
' PlaceInstructionReport entries. Each entry repeats its PlaceInstruction and, through Limitorder,
' the requested size, price and persistence. PlaceInstructionReport is also reused inside
' ReplaceInstructionreport.
Imports Newtonsoft.Json
Imports System.Linq.Expressions

Partial Public Module ModApiBetfair

    Public Class placeOrders_Root
        Property jsonrpc As String
        ''' <summary>
        ''' If the response has no result member this stays Nothing, so check it before reading the
        ''' report.
        ''' </summary>
        Property result As PlaceExecutionReport
        Property id As Integer
    End Class

    Public Class PlaceExecutionReport
        Property status As ExecutionReportStatus
        Property marketId As String
        Property errorCode As ExecutionReportErrorCode
        Property instructionReports As List(Of PlaceInstructionReport)
        Property customerRef As String

    End Class

    Public Class PlaceInstructionReport
        <JsonProperty(PropertyName:="status")>
        Property status As InstructionReportStatus
        <JsonProperty(PropertyName:="errorCode", NullValueHandling:=NullValueHandling.Ignore)>
        Property errorCode As InstructionReportErrorCode
        <JsonProperty(PropertyName:="instruction", NullValueHandling:=NullValueHandling.Ignore)>
        Property instruction As PlaceInstruction
        <JsonProperty(PropertyName:="betId", NullValueHandling:=NullValueHandling.Ignore)>
        Property betId As String
        ''' <summary>
        ''' Nullable, so a report without a placed date keeps Nothing instead of DateTime.MinValue.
        ''' </summary>
        <JsonProperty(PropertyName:="placedDate", NullValueHandling:=NullValueHandling.Ignore)>
        Property placedDate As Nullable(Of Date)
        ''' <summary>
        ''' Single holds about seven significant digits, so the matched price and size are stored
        ''' with less precision than the Double fields elsewhere.
        ''' </summary>
        <JsonProperty(PropertyName:="averagePriceMatched", NullValueHandling:=NullValueHandling.Ignore)>
        Property averagePriceMatched As Nullable(Of Single)
        <JsonProperty(PropertyName:="sizeMatched", NullValueHandling:=NullValueHandling.Ignore)>
        Property sizeMatched As Nullable(Of Single)
        Property orderStatus As OrderStatus
    End Class

    Public Class PlaceInstruction
        <JsonProperty(PropertyName:="selectionId", NullValueHandling:=NullValueHandling.Ignore)>
        Property selectionId As Long
        <JsonProperty(PropertyName:="handicap", NullValueHandling:=NullValueHandling.Ignore)>
        Property handicap As Double
        <JsonProperty(PropertyName:="limitOrder", NullValueHandling:=NullValueHandling.Ignore)>
        Property limitOrder As Limitorder
        ''' <summary>
        ''' Kept as raw text rather than the OrderType enum used in ClearedOrderSummary, so compare
        ''' it as a string.
        ''' </summary>
        <JsonProperty(PropertyName:="orderType", NullValueHandling:=NullValueHandling.Ignore)>
        Property orderType As String
        <JsonProperty(PropertyName:="side")>
        Property side As Side
    End Class

    Public Class Limitorder
        Property size As Single
        Property price As Single
        Property persistenceType As PersistenceType
    End Class



End Module
