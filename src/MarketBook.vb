' Maps a market-book JSON reply onto a tree of classes for Newtonsoft.Json. Each MarketBook holds
' market-wide state and a Runner list, and each Runner nests its exchange ladder, starting-price
' data, orders and matches. Price ladders are lists of PriceSize pairs. Most properties bind
' through JsonProperty to their camelCase keys, while BookOrder binds by property name alone.
Imports Newtonsoft.Json

Public Class MarketBook
    <JsonProperty(PropertyName:="marketId")>
    Public Property marketId As String
    <JsonProperty(PropertyName:="isMarketDataDelayed")>
    Public Property isMarketDataDelayed As Boolean
    <JsonProperty(PropertyName:="status")>
    Public Property status As MarketStatus
    <JsonProperty(PropertyName:="betDelay")>
    Public Property betDelay As Integer
    <JsonProperty(PropertyName:="bspReconciled")>
    Public Property bspReconciled As Boolean
    <JsonProperty(PropertyName:="complete")>
    Public Property complete As Boolean
    <JsonProperty(PropertyName:="inplay")>
    Public Property inplay As Boolean
    <JsonProperty(PropertyName:="numberOfWinners")>
    Public Property numberOfWinners As Integer
    <JsonProperty(PropertyName:="numberOfRunners")>
    Public Property numberOfRunners As Integer
    <JsonProperty(PropertyName:="numberOfActiveRunners")>
    Public Property numberOfActiveRunners As Integer
    ''' <summary>
    ''' Nullable, so a JSON null or a missing key leaves Nothing; a plain Date would make Newtonsoft
    ''' throw on null.
    ''' </summary>
    <JsonProperty(PropertyName:="lastMatchTime")>
    Public Property LastMatchTime As Date?
    <JsonProperty(PropertyName:="totalMatched")>
    Public Property totalMatched As Double
    ''' <summary>
    ''' Single holds about seven significant digits, unlike the Double totalMatched, so 12345678.9
    ''' is stored as 12345679.
    ''' </summary>
    <JsonProperty(PropertyName:="totalAvailable")>
    Public Property totalAvailable As Single
    <JsonProperty(PropertyName:="crossMatching")>
    Public Property crossMatching As Boolean
    <JsonProperty(PropertyName:="runnersVoidable")>
    Public Property runnersVoidable As Boolean
    <JsonProperty(PropertyName:="version")>
    Public Property version As Long
    ''' <summary>
    ''' Lists left out of the JSON stay Nothing rather than empty, so check runners, orders, matches
    ''' and the ladders before iterating.
    ''' </summary>
    <JsonProperty(PropertyName:="runners")>
    Public Property runners As List(Of Runner)
    <JsonProperty(PropertyName:="betDelayModels")>
    Public Property betDelayModels As List(Of BetDelayModel)
    <JsonProperty(PropertyName:="suspendReason")>
    Public Property suspendReason As String
End Class

Public Class Runner
    <JsonProperty(PropertyName:="selectionId")>
    Public Property selectionId As Long
    <JsonProperty(PropertyName:="handicap")>
    Public Property handicap As Double
    <JsonProperty(PropertyName:="status")>
    Public Property status As RunnerStatus
    <JsonProperty(PropertyName:="adjustmentFactor")>
    Public Property AdjustmentFactor As Double
    <JsonProperty(PropertyName:="lastPriceTraded")>
    Public Property lastPriceTraded As Double
    <JsonProperty(PropertyName:="totalMatched")>
    Public Property totalMatched As Double
    ''' <summary>
    ''' Nullable for the same reason as LastMatchTime: a null removal date yields Nothing instead of
    ''' a deserialization error.
    ''' </summary>
    <JsonProperty(PropertyName:="removalDate")>
    Public Property RemovalDate As Date?
    <JsonProperty(PropertyName:="ex")>
    Public Property ex As ExchangePrices
    <JsonProperty(PropertyName:="sp")>
    Public Property sp As StartingPrices
    <JsonProperty(PropertyName:="orders")>
    Public Property orders As List(Of BookOrder)
    <JsonProperty(PropertyName:="matches")>
    Public Property matches As List(Of Match)
    <JsonProperty(PropertyName:="matchesByStrategy")>
    Public Property matchesByStrategy As Dictionary(Of String, List(Of Match))
End Class

Public Class StartingPrices
    <JsonProperty(PropertyName:="nearPrice")>
    Public Property nearPrice As Double
    <JsonProperty(PropertyName:="farPrice")>
    Public Property farPrice As Double
    <JsonProperty(PropertyName:="backStakeTaken")>
    Public Property backStakeTaken As List(Of PriceSize)
    <JsonProperty(PropertyName:="layLiabilityTaken")>
    Public Property layLiabilityTaken As List(Of PriceSize)
    <JsonProperty(PropertyName:="actualSp")>
    Public Property ActualSp As Double
End Class

Public Class Match
    <JsonProperty(PropertyName:="betId")>
    Public Property BetId As String
    <JsonProperty(PropertyName:="matchId")>
    Public Property MatchId As String
    ''' <summary>
    ''' Typed with the ModApiBetfair Side enum that BookOrder.side also uses, so both deserialize
    ''' from the same JSON values.
    ''' </summary>
    <JsonProperty(PropertyName:="side")>
    Public Property Side As ModApiBetfair.Side
    <JsonProperty(PropertyName:="price")>
    Public Property Price As Double
    <JsonProperty(PropertyName:="size")>
    Public Property Size As Double
    <JsonProperty(PropertyName:="matchDate")>
    Public Property MatchDate As Date
End Class

Public Class ExchangePrices
    ''' <summary>
    ''' Each ladder is a list of PriceSize levels, kept in the order the JSON gives them.
    ''' </summary>
    <JsonProperty(PropertyName:="availableToBack")>
    Public Property availableToBack As List(Of PriceSize)
    <JsonProperty(PropertyName:="availableToLay")>
    Public Property availableToLay As List(Of PriceSize)
    <JsonProperty(PropertyName:="tradedVolume")>
    Public Property tradedVolume As List(Of PriceSize)
End Class

''' <summary>
''' Single price and size keep about seven digits, so a price such as 1.01 is held approximately;
''' compare with a tolerance rather than =.
''' </summary>
Public Class PriceSize
    <JsonProperty(PropertyName:="price")>
    Public Property price As Single
    <JsonProperty(PropertyName:="size")>
    Public Property size As Single
End Class

Partial Public Module ModApiBetfair

''' <summary>
''' Has no JsonProperty attributes. By default Newtonsoft matches JSON names to property names
''' case-insensitively, so customerOrderRef still fills CustomerOrderRef. Because it is declared
''' inside the module, Runner.orders can name it unqualified.
''' </summary>
Public Class BookOrder
    Public Property betId As String
    Public Property orderType As ModApiBetfair.OrderType
    Public Property status As ModApiBetfair.OrderStatus
    Public Property persistenceType As ModApiBetfair.PersistenceType
    Public Property side As ModApiBetfair.Side
    Public Property price As Single
    Public Property size As Single
    Public Property bspLiability As Single
    ''' <summary>
    ''' Plain Date: an absent placedDate or lastMatchedDate stays Date.MinValue, and a JSON null
    ''' raises an error.
    ''' </summary>
    Public Property placedDate As Date
    Public Property avgPriceMatched As Single
    Public Property sizeMatched As Single
    Public Property sizeRemaining As Single
    Public Property sizeLapsed As Single
    Public Property sizeCancelled As Single
    Public Property sizeVoided As Single
    Public Property CustomerOrderRef As String
    Public Property CustomerStrategyRef As String
    Public Property lastMatchedDate As Date
End Class

End Module
