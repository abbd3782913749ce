''' <summary>
''' Maps a JSON score feed onto plain classes for Newtonsoft.Json. A root object holds a list of
''' per-event results, and each result nests a score with home and away details plus a split elapsed
''' time. The classes hold no logic, and all filling happens during deserialization. Any field
''' absent from the JSON keeps its type default (0, False or Nothing), so callers must check
''' references such as score, home, away or fullTimeElapsed for Nothing before reading them.
''' </summary>
Module modBFSoccerScores

    ''' <summary>
    ''' Root of the deserialized payload. The JSON key is matched to BFCalcioResults by name, which
    ''' Newtonsoft compares without regard to case. If the key is missing, the list stays Nothing
    ''' rather than empty.
    ''' </summary>
    Public Class CalcioResultsRootobject
        Public Property BFCalcioResults As List(Of BFCalcioResult)
    End Class

    ''' <summary>
    ''' One result per event, bound by property name because these members carry no JsonProperty
    ''' attribute. Unlike the attributed classes below, a JSON null here is not skipped, so an
    ''' Integer member only tolerates a missing key, not an explicit null.
    ''' </summary>
    Public Class BFCalcioResult
        Public Property eventTypeId As Integer
        Public Property eventId As Integer
        Public Property score As BFCalcioScore
        Public Property timeElapsed As Integer
        Public Property elapsedRegularTime As Integer
        Public Property timeElapsedSeconds As Integer
        Public Property fullTimeElapsed As Fulltimeelapsed
        ''' <summary>
        ''' Both status fields stay raw text with no mapping to an enum, so any test on them is a
        ''' string comparison.
        ''' </summary>
        Public Property status As String
        Public Property matchStatus As String
        Public Property hasSets As Boolean
        Public Property elapsedAddedTime As Integer
    End Class

    ''' <summary>
    ''' Each attribute pins the JSON key to the written name, so renaming a VB property does not
    ''' change which key it reads. NullValueHandling.Ignore makes a JSON null leave an Integer at 0
    ''' instead of failing. On serialization it drops only members that are Nothing, so zero counts
    ''' are still written.
    ''' </summary>
    Public Class BFCalcioScore
        ''' <summary>
        ''' Home and away carry no Ignore setting: a JSON null simply leaves them Nothing, and
        ''' serializing writes them back as null.
        ''' </summary>
        <Newtonsoft.Json.JsonProperty(PropertyName:="home")>
        Public Property home As BFCalcioScoreDetails

        <Newtonsoft.Json.JsonProperty(PropertyName:="away")>
        Public Property away As BFCalcioScoreDetails

        <Newtonsoft.Json.JsonProperty(PropertyName:="numberOfYellowCards", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property numberOfYellowCards As Integer

        <Newtonsoft.Json.JsonProperty(PropertyName:="numberOfRedCards", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property numberOfRedCards As Integer

        <Newtonsoft.Json.JsonProperty(PropertyName:="numberOfCards", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property numberOfCards As Integer

        <Newtonsoft.Json.JsonProperty(PropertyName:="numberOfCorners", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property numberOfCorners As Integer

        <Newtonsoft.Json.JsonProperty(PropertyName:="numberOfCornersFirstHalf", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property numberOfCornersFirstHalf As Integer

        <Newtonsoft.Json.JsonProperty(PropertyName:="bookingPoints", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property bookingPoints As Integer

        <Newtonsoft.Json.JsonProperty(PropertyName:="numberOfCornersSecondHalf", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property numberOfCornersSecondHalf As Integer

    End Class

    Public Class BFCalcioScoreDetails
        <Newtonsoft.Json.JsonProperty(PropertyName:="name", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property name As String

        ''' <summary>
        ''' Scores are kept as text, not numbers, so callers must parse them; an absent or null
        ''' value leaves Nothing.
        ''' </summary>
        <Newtonsoft.Json.JsonProperty(PropertyName:="score", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property score As String

        <Newtonsoft.Json.JsonProperty(PropertyName:="halfTimeScore", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property halfTimeScore As String

        <Newtonsoft.Json.JsonProperty(PropertyName:="fullTimeScore", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property fullTimeScore As String

        <Newtonsoft.Json.JsonProperty(PropertyName:="penaltiesScore", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property penaltiesScore As String

        ''' <summary>
        ''' Elements stay untyped: Newtonsoft fills them with primitive values or JToken objects, so
        ''' callers must inspect each element's type before use.
        ''' </summary>
        <Newtonsoft.Json.JsonProperty(PropertyName:="penaltiesSequence", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property penaltiesSequence As List(Of Object)

        <Newtonsoft.Json.JsonProperty(PropertyName:="games", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property games As String

        <Newtonsoft.Json.JsonProperty(PropertyName:="sets", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property sets As String

        <Newtonsoft.Json.JsonProperty(PropertyName:="numberOfYellowCards", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property numberOfYellowCards As Integer

        <Newtonsoft.Json.JsonProperty(PropertyName:="numberOfRedCards", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property numberOfRedCards As Integer

        <Newtonsoft.Json.JsonProperty(PropertyName:="numberOfCards", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property numberOfCards As Integer

        <Newtonsoft.Json.JsonProperty(PropertyName:="numberOfCorners", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property numberOfCorners As Integer

        <Newtonsoft.Json.JsonProperty(PropertyName:="numberOfCornersFirstHalf", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property numberOfCornersFirstHalf As Integer

        <Newtonsoft.Json.JsonProperty(PropertyName:="bookingPoints", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property bookingPoints As Integer

        ''' <summary>
        ''' Defaults to False when the key is absent or null.
        ''' </summary>
        <Newtonsoft.Json.JsonProperty(PropertyName:="highlight", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property highlight As Boolean

        <Newtonsoft.Json.JsonProperty(PropertyName:="numberOfCornersSecondHalf", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property numberOfCornersSecondHalf As Integer
    End Class

    ''' <summary>
    ''' Elapsed time arrives split into hour, min and sec; any part that is missing or null reads as
    ''' 0, so the object is still usable.
    ''' </summary>
    Public Class Fulltimeelapsed
        <Newtonsoft.Json.JsonProperty(PropertyName:="hour", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property hour As Integer

        <Newtonsoft.Json.JsonProperty(PropertyName:="min", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property min As Integer

        <Newtonsoft.Json.JsonProperty(PropertyName:="sec", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property sec As Integer
    End Class

End Module
