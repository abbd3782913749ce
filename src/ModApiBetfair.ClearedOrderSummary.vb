' Models one cleared bet as read from a JSON response, with the event, market and description text
' carried in Itemdescription. ClearedOrderSummaryReport holds a list of these records. Only the
' members with attributes use NullValueHandling.Ignore; the rest rely on Newtonsoft's default name
' matching, which ignores case.
Imports Newtonsoft.Json

Partial Public Module ModApiBetfair

    Public Class ClearedOrderSummary
        <JsonProperty(PropertyName:="eventTypeId", NullValueHandling:=NullValueHandling.Ignore)>
        Property eventTypeId As String
        <JsonProperty(PropertyName:="eventId", NullValueHandling:=NullValueHandling.Ignore)>
        Property eventId As String
        <JsonProperty(PropertyName:="marketId", NullValueHandling:=NullValueHandling.Ignore)>
        Property marketId As String
        ''' <summary>
        ''' With NullValueHandling.Ignore, a JSON null for this Long is skipped during
        ''' deserialization and leaves 0 instead of raising a conversion error.
        ''' </summary>
        <JsonProperty(PropertyName:="selectionId", NullValueHandling:=NullValueHandling.Ignore)>
        Property selectionId As Long
        Property handicap As Single
        Property betId As String
        Property placedDate As Date
        Property persistenceType As PersistenceType
        Property orderType As OrderType
        Property side As Side
        ''' <summary>
        ''' Nullable, so an absent or null commission stays Nothing rather than 0.
        ''' </summary>
        Property commission As Nullable(Of Double)
        Property itemDescription As Itemdescription
        Property betOutcome As String
        Property priceRequested As Double
        Property settledDate As DateTime
        Property lastMatchedDate As DateTime
        Property betCount As Integer
        Property priceMatched As Double
        Property priceReduced As Boolean
        Property sizeSettled As Double
        Property profit As Double
        ''' <summary>
        ''' The attribute binds the lower-case JSON key to this capitalised property, and a null
        ''' leaves it at 0.
        ''' </summary>
        <JsonProperty(PropertyName:="sizeCancelled", NullValueHandling:=NullValueHandling.Ignore)>
        Property SizeCancelled As Double
        Property customerStrategyRef As String
        Property customerOrderRef As String
        Property sourceIdKey As String
        Property sourceIdDescription As String
    End Class


    Partial Public Class Itemdescription

        Property eventTypeDesc As String
        Property eventDesc As String
        Property marketDesc As String
    End Class

End Module
