' Declares the JSON-RPC envelopes for replaceOrders and listClearedOrders responses and the report
' types they wrap. ReplaceExecutionReport lists ReplaceInstructionreport entries, and
' ClearedOrderSummaryReport lists ClearedOrderSummary records. CancelInstruction is the payload
' repeated inside cancel reports.
Imports System.Net.Http.Headers
Imports System.Runtime.CompilerServices
Imports Betfair.ESAClient.Cache
Imports Betfair.ESAClient.Protocol
Imports Newtonsoft.Json

Partial Public Module ModApiBetfair

    Public Class replaceExecutionReport_Root
        Property jsonrpc As String
        Property result As ReplaceExecutionReport
        Property id As Integer
    End Class

    Public Class ReplaceExecutionReport
        Property status As ExecutionReportStatus
        Property errorCode As ExecutionReportErrorCode
        Property marketId As String
        Property instructionReports As List(Of ReplaceInstructionreport)
        Property customerRef As String
    End Class
    
    Public Class listClearedOrders_Root
        Property jsonrpc As String
        Property result As ClearedOrderSummaryReport
        Property id As Integer
    End Class

    Public Class ClearedOrderSummaryReport
        Property clearedOrders As List(Of ClearedOrderSummary)
        ''' <summary>
        ''' Read from the response, this flag signals that more cleared records remain beyond the
        ''' ones in this list.
        ''' </summary>
        Property moreAvailable As Boolean
    End Class

    Public Class CancelInstruction
        Property betId As String
        Property sizeReduction As Double
    End Class

End Module
