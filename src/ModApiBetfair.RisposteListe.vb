' Declares the data classes that Newtonsoft.Json fills from JSON-RPC responses. Each listing or
' report class is an envelope of jsonrpc, result and id, where result holds either a list of items
' or a single report object. ErrorBF, ErrorData and Apingexception nest to carry an error payload
' instead. The classes hold no logic: a caller deserializes the response text into the envelope
' that matches its request, then reads result. Any key the JSON omits leaves its property at the
' type default (Nothing, 0, False or Date.MinValue), so absence and a real zero look the same
' unless the type is nullable.
Partial Module ModApiBetfair

#Region "ESASwaggerUp"

#Region "Error Daten"

    Public Partial Class ErrorBF
        ''' <summary>
        ''' Backing field for data, returned and stored unchanged by the property, so it stays
        ''' Nothing until the deserializer or a caller sets it.
        ''' </summary>
        Private _data As ErrorData

        Public Property data As ErrorData
            Get
                Return _data
            End Get
            Set(value As ErrorData)
                _data = value
            End Set
        End Property
    End Class

    Public Class ErrorData
        ''' <summary>
        ''' The key is matched to this property by Newtonsoft's default name lookup, which falls
        ''' back to a case-insensitive match, so both "APINGException" and "apingexception" land
        ''' here.
        ''' </summary>
        Public Property APINGException As Apingexception
        Public Property exceptionname As String

    End Class

    Public Class Apingexception
        Public Property requestUUID As String
        ''' <summary>
        ''' Kept as plain text, unlike the ExecutionReportErrorCode type used in
        ''' CancelExecutionReport, so any code string deserializes as is.
        ''' </summary>
        Public Property errorCode As String
        Public Property errorDetails As String
    End Class

#End Region

#Region "APPKeys"
    Public Class ApplSubsHistRootobject
        Public Property jsonrpc As String
        ''' <summary>
        ''' Nothing if the response has no result key or it is null, so check before iterating.
        ''' </summary>
        Public Property result As List(Of ClientHistoryResult)
        Public Property id As Integer
    End Class

    Public Class ClientHistoryResult

        ''' <summary>
        ''' Ignore only affects JSON nulls; for a String a skipped null and an assigned null both
        ''' leave Nothing.
        ''' </summary>
        <Newtonsoft.Json.JsonProperty(PropertyName:="subscriptionToken", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property subscriptionToken As String

        ''' <summary>
        ''' NullValueHandling.Ignore skips a JSON null instead of trying to convert it into this
        ''' non-nullable Date, so a null or missing timestamp reads as Date.MinValue and should be
        ''' compared against that before use.
        ''' </summary>
        <Newtonsoft.Json.JsonProperty(PropertyName:="expiryDateTime", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property expiryDateTime As Date

        <Newtonsoft.Json.JsonProperty(PropertyName:="createdDateTime", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property createdDateTime As Date

        <Newtonsoft.Json.JsonProperty(PropertyName:="activationDateTime", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property activationDateTime As Date


        <Newtonsoft.Json.JsonProperty(PropertyName:="subscriptionStatus", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property subscriptionStatus As String

        <Newtonsoft.Json.JsonProperty(PropertyName:="expiredDateTime", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property expiredDateTime As Date

        <Newtonsoft.Json.JsonProperty(PropertyName:="cancellationDateTime", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property cancellationDateTime As Date

        <Newtonsoft.Json.JsonProperty(PropertyName:="clientReference", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property clientReference As String

    End Class

#End Region

#Region "COUNTRY DATEN"

    Public Class listCountriesResult
        Public Property jsonrpc As String
        Public Property result As List(Of CountryCodeResult)
        Public Property id As Integer
    End Class

    Public Class CountryCodeResult

        <Newtonsoft.Json.JsonProperty(PropertyName:="countryCode", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property countryCode As String

        <Newtonsoft.Json.JsonProperty(PropertyName:="marketCount", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property marketCount As Integer?

    End Class

#End Region

#Region "COMPETITION DATEN"

    Public Class listCompetitionsResult
        Public Property jsonrpc As String
        Public Property result As List(Of CompetitionResult)
        Public Property id As Integer

    End Class

    Public Class CompetitionResult

        <Newtonsoft.Json.JsonProperty(PropertyName:="competition", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property competition As Competition

        ''' <summary>
        ''' A null count is skipped by Ignore and reads as 0, the same as a competition reported
        ''' with zero markets.
        ''' </summary>
        <Newtonsoft.Json.JsonProperty(PropertyName:="marketCount", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property marketCount As Integer

        <Newtonsoft.Json.JsonProperty(PropertyName:="competitionRegion", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property competitionRegion As String

    End Class

    Public Class Competition

        ''' <summary>
        ''' Without NullValueHandling a JSON null is assigned straight through, which for these
        ''' String members simply gives Nothing.
        ''' </summary>
        <Newtonsoft.Json.JsonProperty(PropertyName:="id")>
        Public Property id As String

        <Newtonsoft.Json.JsonProperty(PropertyName:="name")>
        Public Property name As String

    End Class

#End Region

#Region "RACECARD DATEN"
    Public Class listVenuesResult
        Public Property jsonrpc As String
        Public Property result As List(Of VenueResult)
        Public Property id As Integer
    End Class

    Public Class VenueResult

        <Newtonsoft.Json.JsonProperty(PropertyName:="venue", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property venue As String

        <Newtonsoft.Json.JsonProperty(PropertyName:="marketCount", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property marketCount As Integer

    End Class

#End Region

#Region "marketType DATEN"
    Public Class listMarketTypes_Root
        Public Property jsonrpc As String
        Public Property result As List(Of MarketTypeResult)
        Public Property id As Integer
    End Class

    Public Class MarketTypeResult
        Public Property marketType As String
        Public Property marketCount As Integer
    End Class
#End Region

#Region "UnitMatched DATEN"
    Public Class listCurrentOrders_results
        Public Property jsonrpc As String
        Public Property result As CurrentOrderSummaryReport
        Public Property id As Integer
    End Class

    Public Class CurrentOrderSummaryReport
        Public Property currentOrders As List(Of CurrentOrderSummary)
        ''' <summary>
        ''' False both when the response says so and when the key is absent, since Boolean has no
        ''' null state.
        ''' </summary>
        Public Property moreAvailable As Boolean
    End Class

    Public Class CurrentOrderSummary

        ''' <summary>
        ''' Kept as String, so bet identifiers are compared and stored as text rather than numbers.
        ''' </summary>
        <Newtonsoft.Json.JsonProperty(PropertyName:="betId")>
        Public Property betId As String

        Public Property marketId As String
        ''' <summary>
        ''' Long rather than Integer, so identifiers above 2147483647 still deserialize without
        ''' overflow.
        ''' </summary>
        Public Property selectionId As Long
        Public Property handicap As Double
        Public Property priceSize As PriceSize

        <Newtonsoft.Json.JsonProperty(PropertyName:="bspLiability")>
        Public Property bspLiability As Double

        <Newtonsoft.Json.JsonProperty(PropertyName:="side")>
        Public Property side As Side

        <Newtonsoft.Json.JsonProperty(PropertyName:="status")>
        Public Property status As OrderStatus

        Public Property persistenceType As PersistenceType

        <Newtonsoft.Json.JsonProperty(PropertyName:="orderType")>
        Public Property orderType As OrderType

        ''' <summary>
        ''' With no NullValueHandling, an absent key leaves Date.MinValue, but an explicit JSON null
        ''' cannot be converted to Date and makes deserialization throw.
        ''' </summary>
        Public Property placedDate As Date
        Public Property matchedDate As Date
        Public Property averagePriceMatched As Double
        Public Property sizeMatched As Double
        Public Property sizeRemaining As Double
        Public Property sizeLapsed As Double

        <Newtonsoft.Json.JsonProperty(PropertyName:="sizeCancelled")>
        Public Property sizeCancelled As Double

        Public Property sizeVoided As Double
        Public Property regulatorAuthCode As String
        Public Property regulatorCode As String
        Public Property customerStrategyRef As String
        Public Property customerOrderRef As String

    End Class

#End Region

#Region "CancelOrderData"

    Public Class CancelExecutionReportRoot
        Public Property jsonrpc As String
        ''' <summary>
        ''' Holds a single report object rather than a list, unlike the listing envelopes above.
        ''' </summary>
        Public Property result As CancelExecutionReport
        Public Property id As Integer
    End Class

    Public Class CancelExecutionReport
        Public Property status As ExecutionReportStatus
        Public Property marketId As String
        Public Property errorCode As ExecutionReportErrorCode
        ''' <summary>
        ''' Nothing when the key is absent or null; otherwise one Cancelinstructionreport per JSON
        ''' array element, in array order.
        ''' </summary>
        Public Property instructionReports As List(Of Cancelinstructionreport)
        Public Property customerRef As String
    End Class

    Public Partial Class Cancelinstructionreport
    End Class

#End Region

#End Region

End Module
