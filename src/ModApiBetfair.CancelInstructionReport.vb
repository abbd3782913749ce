' Describes the result of a single cancel instruction: its status, error code, the instruction
' itself, the size cancelled and when.
Imports Newtonsoft.Json
Imports Betfair.ESAClient.Protocol

Partial Public Module ModApiBetfair

    Partial Public Class Cancelinstructionreport
        Property status As InstructionReportStatus
        Property errorCode As InstructionReportErrorCode
        Property instruction As CancelInstruction
        Property sizeCancelled As Double
        Property cancelledDate As DateTime
    End Class

End Module
