' Turns Betfair market-type codes into localized descriptions, shortens a few long runner names,
' and defines classes that a JSON-RPC error reply can be deserialized into with Newtonsoft.Json.
' The two functions are independent lookups with no shared state and no required call order. For
' errors, BFAPIErrorRootobject holds a list of BFAPIError, and each BFAPIError carries the
' envelope fields plus an ErrorBF with the numeric code and message. The "data" object in the
' sample reply has no matching property, and Newtonsoft ignores unmatched members by default.
Imports Betfair.ESAClient.Cache
Imports Betfair.ESAClient.Filter
Imports Betfair.ESASwagger.Model
Imports Betfair.ESAClient
Imports Newtonsoft.Json
Imports SyriRen.Betfair.ESASwagger.Model
Imports Newtonsoft.Json.Linq

Partial Public Module ModApiBetfair

#Region "classi"

    'Classi serializzabili su stringa JSON
    'per dettagli su tipi di dati:
    'https://docs.developer.betfair.com/pages/viewpage.action?pageId=46959644&Using+JSON+RPC&page=Using+JSON+RPC#UsingJSONRPC-Strings

    Public Function TraduciMarketType(markettype As String) As String

        ' Each case compares the whole code string, so a code must match a case exactly to be
        ' translated; a new market type needs both a resource entry and a Case line here.
        Select Case markettype

            ' The resource key is DESCRIZIONE_MERCATO_ followed by the code, so "OVER_UNDER_25"
            ' returns DESCRIZIONE_MERCATO_OVER_UNDER_25, localized for the current UI culture.
            Case "OVER_UNDER_05" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_OVER_UNDER_05
            Case "OVER_UNDER_15" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_OVER_UNDER_15
            Case "OVER_UNDER_25" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_OVER_UNDER_25
            Case "OVER_UNDER_35" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_OVER_UNDER_35
            Case "OVER_UNDER_45" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_OVER_UNDER_45
            Case "OVER_UNDER_55" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_OVER_UNDER_55
            Case "OVER_UNDER_65" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_OVER_UNDER_65
            Case "OVER_UNDER_75" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_OVER_UNDER_75
            Case "OVER_UNDER_85" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_OVER_UNDER_85
            Case "FIRST_HALF_GOALS_05" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_FIRST_HALF_GOALS_05
            Case "FIRST_HALF_GOALS_15" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_FIRST_HALF_GOALS_15
            Case "FIRST_HALF_GOALS_25" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_FIRST_HALF_GOALS_25
            Case "CORRECT_SCORE" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_CORRECT_SCORE
            Case "CORRECT_SCORE_IT" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_CORRECT_SCORE_IT
            Case "BOTH_TEAMS_TO_SCORE" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_BOTH_TEAMS_TO_SCORE
            Case "MATCH_ODDS" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_MATCH_ODDS
            Case "HALF_TIME" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_HALF_TIME
            ' Here the resource key does not repeat the code: "HALF_TIME_SCORE" reads the key with
            ' the FIRST_ prefix, so renaming either side needs care.
            Case "HALF_TIME_SCORE" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_FIRST_HALF_TIME_SCORE
            Case "TEAM_A_TO_SCORE" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_TEAM_A_TO_SCORE
            Case "TEAM_B_TO_SCORE" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_TEAM_B_TO_SCORE
            Case "HALF_TIME_FULL_TIME" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_HALF_TIME_FULL_TIME
            Case "TO_QUALIFY" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_TO_QUALIFY
            Case "SET_BETTING" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_SET_BETTING
            Case "EXTRA_TIME" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_EXTRA_TIME
            Case "PLACE" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_PLACE
            Case "EACH_WAY" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_EACH_WAY
            Case "OTHER_PLACE" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_OTHER_PLACE
            Case "WIN" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_WIN
            Case "RACE_WIN_DIST" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_RACE_WIN_DIST
            Case "WITHOUT_FAV" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_WITHOUT_FAV
            Case "MOST_180S" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_MOST_180S
            Case "OUTRIGHT_WINNER" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_OUTRIGHT_WINNER
            Case "TO_REACH_FINAL" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_TO_REACH_FINAL
            Case "HANDICAP" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_HANDICAP
            Case "WINNING_MARGIN" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_WINNING_MARGIN
            Case "NONSPORT" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_NONSPORT
            Case "DRAW_NO_BET" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_DRAW_NO_BET
            Case "SCORE_CAST" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_SCORE_CAST
            Case "ALT_TOTAL_GOALS" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_ALT_TOTAL_GOALS
            Case "DOUBLE_CHANCE" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_DOUBLE_CHANCE
            Case "ASIAN_HANDICAP" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_ASIAN_HANDICAP
            Case "COMBINED_TOTAL" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_COMBINED_TOTAL
            Case "TOTAL_MATCH_POINTS" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_TOTAL_MATCH_POINTS
            Case "TOTAL_GOALS" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_TOTAL_GOALS
            Case "TEAM_A_1" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_TEAM_A_1
            Case "TEAM_B_1" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_TEAM_B_1
            Case "WINNER" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_WINNER
            Case "PLAYER_FOULS_1" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_PLAYER_FOULS_1
            Case "PLAYER_FOULS_2" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_PLAYER_FOULS_2
            Case "TO_REACH_QUARTERS" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_TO_REACH_QUARTERS
            Case "TO_REACH_SEMIS" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_TO_REACH_SEMIS
            Case "TO_SCORE" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_TO_SCORE
            Case "TO_SCORE_2_OR_MORE" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_TO_SCORE_2_OR_MORE
            Case "TO_SCORE_HATTRICK" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_TO_SCORE_HATTRICK
            Case "MATCH_SHOTS" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_MATCH_SHOTS
            Case "MATCH_SHOTS_TARGET" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_MATCH_SHOTS_TARGET
            Case "ODD_OR_EVEN" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_ODD_OR_EVEN
            Case "SENDING_OFF" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_SENDING_OFF
            Case "RELEGATION" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_RELEGATION
            Case "ANYTIME_ASSIST" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_ANYTIME_ASSIST
            Case "CORNER_ODDS" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_CORNER_ODDS
            Case "FIRST_GOAL_SCORER" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_FIRST_GOAL_SCORER
            Case "SHOTS_ON_TARGET_P1" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_SHOTS_ON_TARGET_P1
            Case "SHOTS_ON_TARGET_P2" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_SHOTS_ON_TARGET_P2
            Case "SHOTS_ON_TARGET_P3" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_SHOTS_ON_TARGET_P3
            Case "CLEAN_SHEET" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_CLEAN_SHEET
            Case "BOOKING_ODDS" : Return My.Resources.RisorseBT.DESCRIZIONE_MERCATO_BOOKING_ODDS
            ' Unrecognized codes come back unchanged, so callers always get displayable text
            ' rather than an empty string; a Nothing argument compares equal to an empty string in
            ' Visual Basic, falls here, and comes back as Nothing.
            Case Else : Return markettype

        End Select

    End Function

    ''' <summary>
    ''' Accorcia i nomi dei runner quando troppo lunghi
    ''' </summary>
    Public Function AccorciaNomeRunner(nomerunnerin As String) As String
        ' Lowercasing makes the match case-insensitive against the lowercase literals below; a
        ' Nothing argument throws here because ToLower is called on it.
        Select Case nomerunnerin.ToLower
            ' For example "Qualsiasi altro risultato a favore della squadra in casa" lowers to
            ' this literal and returns the abbreviated Italian label.
            Case "qualsiasi altro risultato a favore della squadra in casa" : Return "Altro ris. a fav. Sq. in Casa"
            Case "qualsiasi altro risultato a favore della squadra in trasferta" : Return "Altro ris. a fav. Sq. in Trasferta"
            ' The Spanish runner names are handled the same way as the Italian ones above.
            Case "otro marcador con victoria local" : Return "Otro Marc. Con Vict. Local"
            Case "otro marcador con victoria visitante" : Return "Otro Marc. Con Vict. Visitante"
            ' Names with no abbreviation are returned as passed in, keeping their original casing
            ' rather than the lowered copy.
            Case Else : Return nomerunnerin
        End Select
    End Function

    'gestione errori RPC API JSON
    'esempio stringa errore:
    '{
    '        "Jsonrpc" : "2.0",
    '        "error" : {
    '                  "code" : -32602,
    '                  "message" : "INVALID_INPUT_DATA",
    '                  "data" : {
    '                          }
    '                },
    '        "id" : 11
    '}
    Public Class BFAPIErrorRootobject
        ''' <summary>
        ''' Without a JsonProperty attribute this binds only to a JSON member named ErroriBF;
        ''' Newtonsoft matches member names case-insensitively.
        ''' </summary>
        Public Property ErroriBF() As List(Of BFAPIError)
    End Class
    ''' <summary>
    ''' One JSON-RPC error reply: protocol version, the error detail and the request id it answers.
    ''' </summary>
    Public Class BFAPIError

        ''' <summary>
        ''' Case-insensitive name matching lets the "Jsonrpc" key of the sample reply bind to this
        ''' property.
        ''' </summary>
        Public Property jsonrpc As String
        ''' <summary>
        ''' The attribute maps the JSON key "error" to ErroreBF; without it the differing property
        ''' name would not bind and ErroreBF would stay Nothing.
        ''' </summary>
        <JsonProperty(PropertyName:="error")>
        Public Property ErroreBF As ErrorBF
        ''' <summary>
        ''' Echoes the id of the request that failed, 11 in the sample, so the reply can be paired
        ''' with its call.
        ''' </summary>
        Public Property id As Integer

    End Class

    Partial Public Class ErrorBF
        ''' <summary>
        ''' Numeric JSON-RPC error code, negative in the sample reply (-32602).
        ''' </summary>
        Public Property code As Integer
        ''' <summary>
        ''' Error name from the service, such as "INVALID_INPUT_DATA" in the sample.
        ''' </summary>
        Public Property message As String
    End Class

#End Region

End Module
