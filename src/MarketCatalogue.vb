Imports Newtonsoft.Json

''' <summary>
''' Envelope of a JSON-RPC response. Newtonsoft matches JSON keys to property names without regard
''' to case, so these lower-case names bind without attributes.
''' </summary>
Public Class MarketCatalogueRoot
    Property jsonrpc As String
    ''' <summary>
    ''' Under JSON-RPC a failed call carries an error member instead of a result. This class has no
    ''' error property, so such a reply leaves this Nothing rather than throwing.
    ''' </summary>
    Property result As List(Of MarketCatalogue)
    ''' <summary>
    ''' Echoes the id of the request it answers.
    ''' </summary>
    Property id As Integer

End Class

''' <summary>
''' Each JsonProperty pins the wire name, so a VB property can be renamed without breaking binding
''' as long as the attribute is kept.
''' </summary>
Public Class MarketCatalogue
    <JsonProperty(PropertyName:="marketId")>
    Property marketId As String
    ''' <summary>
    ''' A key missing from the JSON leaves a Date property at Date.MinValue, not Nothing. Check for
    ''' that before comparing start times.
    ''' </summary>
    <JsonProperty(PropertyName:="marketName")>
    Property marketName As String
    ''' <summary>
    ''' The scheduled start time of the market. This is when the market will go in to play. 
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty(PropertyName:="marketStartTime")>
    Property marketStartTime As Date
    ''' <summary>
    ''' Metadata about the event. Contains metadata for the different runners 
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty(PropertyName:="description")>
    Property description As Description
    ''' <summary>
    ''' The total amount matched on this market. 
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty(PropertyName:="totalMatched")>
    Property totalMatched As Single
    ''' <summary>
    ''' A set of metadata values relating to the runners (selections) associated with the market. Only the fields specified within the marketProjection are returned. This object is returned only if RUNNER_METADATA is specified in the marketProjection. 
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty(PropertyName:="runners")>
    Property runners As List(Of RunnerCatalog)
    ''' <summary>
    ''' The event type contains all markets grouped by a sporting event 
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty(PropertyName:="eventType")>
    Property eventType As Eventtype

    ''' <summary>
    ''' Optional competition ID returned when using marketProjection COMPETITION. 
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty(PropertyName:="competition")>
    Property competition As ModApiBetfair.Competition

    ''' <summary>
    ''' The actual event (a market grouped by event ID) 
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty(PropertyName:="event")>
    Property [event] As [Event]

End Class

Public Class Description
    ''' <summary>
    ''' If set to true then any orders on this market will be persisted to the database in the event of a failure and hence should be replaced on services restart. 
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty(PropertyName:="persistenceEnabled")>
    Property persistenceEnabled As Boolean
    ''' <summary>
    ''' True if this is a bsp market 
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty(PropertyName:="bspMarket")>
    Property bspMarket As Boolean
    ''' <summary>
    ''' The scheduled start time of the market. This is when the market will go in to play. 
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty(PropertyName:="marketTime")>
    Property marketTime As Date
    ''' <summary>
    ''' The scheduled suspend time of the market. 
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty(PropertyName:="suspendTime")>
    Property suspendTime As Date
    ''' <summary>
    ''' The settlement time of the market. 
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty(PropertyName:="settleTime")>
    Property SettleTime As Date?
    ''' <summary>
    ''' The betting type. Always ODDS for Exchange markets. 
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty(PropertyName:="bettingType")>
    Property bettingType As String
    ''' <summary>
    ''' True if this market supports in-play betting 
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty(PropertyName:="turnInPlayEnabled")>
    Property turnInPlayEnabled As Boolean
    ''' <summary>
    ''' The type of market. 
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty(PropertyName:="marketType")>
    Property marketType As String
    ''' <summary>
    ''' The regulator for this market. 
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty(PropertyName:="regulator")>
    Property regulator As String
    ''' <summary>
    ''' The commission rate applicable for this market 
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty(PropertyName:="marketBaseRate")>
    Property marketBaseRate As Single
    ''' <summary>
    ''' True if this market has been marked as having a discount applicable to the runners 
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty(PropertyName:="discountAllowed")>
    Property discountAllowed As Boolean
    ''' <summary>
    ''' The currency these market amounts are in 
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty(PropertyName:="wallet")>
    Property wallet As String
    ''' <summary>
    ''' The market rules. 
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty(PropertyName:="rules")>
    Property rules As String
    ''' <summary>
    ''' True if a rules update is available. 
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty(PropertyName:="rulesHasDate")>
    Property rulesHasDate As Boolean
    ''' <summary>
    ''' The number of places races are each way divided into. This is passed on from an equivalent API field. 
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty(PropertyName:="eachWayDivisor")>
    Property eachWayDivisor As Double?
    ''' <summary>
    ''' The Clarifications 
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty(PropertyName:="clarifications")>
    Property Clarifications As String

    ''' <summary>
    ''' The market's price ladder. Stays Nothing when the response carries no such object.
    ''' </summary>
    <JsonProperty(PropertyName:="priceLadderDescription")>
    Property priceLadderDescription As Priceladderdescription

    <JsonProperty(PropertyName:="raceType")>
    Property raceType As String
    ''' <summary>
    ''' Stays Nothing when the key is absent. Callers must not assume an empty list.
    ''' </summary>
    <JsonProperty(PropertyName:="betDelayModels")>
    Property betDelayModels As List(Of BetDelayModel)
End Class
''' <summary>
''' Needs no attribute because the JSON key matches the property name apart from case.
''' </summary>
Public Class Priceladderdescription
    Property type As PriceLadderType
End Class
Public Class Eventtype
    <JsonProperty(PropertyName:="id")>
    Property [Id] As String
    <JsonProperty(PropertyName:="name")>
    Property [Name] As String
End Class

''' <summary>
''' Brackets are needed because Event is a VB keyword.
''' </summary>
Public Class [Event]
    ''' <summary>
    ''' The unique id for the event 
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty(PropertyName:="id")>
    Property id As String
    ''' <summary>
    ''' The name of the event 
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty(PropertyName:="name")>
    Property name As String
    ''' <summary>
    ''' The ISO-2 code. 
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty(PropertyName:="countryCode")>
    Property countryCode As String
    ''' <summary>
    ''' The timezone in which the event is taking place 
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty(PropertyName:="timezone")>
    Property timezone As String
    ''' <summary>
    ''' The venue of the event. This is often only set for Horse Racing events 
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty(PropertyName:="venue")>
    Property venue As String
    ''' <summary>
    ''' The scheduled start date and time of the Event. This is the same as the Market start date/time. Will be returned in the users locale. 
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty(PropertyName:="openDate")>
    Property openDate As Date
End Class

''' <summary>
''' Only selectionId has an attribute. The other keys bind by case-insensitive name matching.
''' </summary>
Public Class RunnerCatalog
    <JsonProperty(PropertyName:="selectionId")>
    Property selectionId As Long
    Property runnerName As String
    ''' <summary>
    ''' A Double property missing from the JSON stays 0, so a zero handicap and an absent one look
    ''' the same.
    ''' </summary>
    Property handicap As Double
    Property sortPriority As Integer
    ''' <summary>
    ''' Stays Nothing when the response has no metadata object for this runner.
    ''' </summary>
    Property metadata As Metadata
End Class

''' <summary>
''' Every value is a String, numeric ones included, so callers parse them and must allow for Nothing
''' or text that does not parse. Names match the upper-case wire keys. Changing the spelling of one
''' silently stops it binding.
''' </summary>
Public Class Metadata
        Property SIRE_NAME As String
        Property CLOTH_NUMBER_ALPHA As String
        Property OFFICIAL_RATING As String
        Property COLOURS_DESCRIPTION As String
        Property COLOURS_FILENAME As String
        Property COLOURS_FILENAME_URL As String
        ''' <summary>
        ''' Read it together with FORECASTPRICE_NUMERATOR as a fraction: numerator "5" over
        ''' denominator "2" is 5/2.
        ''' </summary>
        Property FORECASTPRICE_DENOMINATOR As String
        Property DAMSIRE_NAME As String
        ''' <summary>
        ''' The number alone has no meaning without WEIGHT_UNITS.
        ''' </summary>
        Property WEIGHT_VALUE As String
        Property SEX_TYPE As String
        Property DAYS_SINCE_LAST_RUN As String
        Property WEARING As String
        Property OWNER_NAME As String
        Property ADJUSTED_RATING As String
        Property CLOTH_NUMBER As String
        Property SIRE_YEAR_BORN As String
        Property TRAINER_NAME As String
        Property COLOUR_TYPE As String
        Property AGE As String
        Property DAMSIRE_BRED As String
        Property JOCKEY_CLAIM As String
        Property FORM As String
        Property FORECASTPRICE_NUMERATOR As String
        Property BRED As String
        Property DAM_NAME As String
        Property DAMSIRE_YEAR_BORN As String
        Property STALL_DRAW As String
        Property WEIGHT_UNITS As String
        Property runnerId As String
        Property DAM_BRED As String
        Property DAM_YEAR_BORN As String
        Property JOCKEY_NAME As String
    Property SIRE_BRED As String
End Class
