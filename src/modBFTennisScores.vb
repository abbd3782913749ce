' Turns live tennis and basketball score data from JSON into display strings, and decides whether
' a runner can still win given the current score. The nested classes mirror the JSON shape: a root
' list of results, each result holding a home/away score pair and elapsed time.
' BTTennisBasketResults holds the shared result list that getTBResultsByEventID searches by event.
' getTennisBasketRis formats a result chosen by eventTypeId, and ErisultatoTennisImpossibile
' checks a runner of a set-based market against the sets or games already won.
Imports Newtonsoft.Json
Imports System.Math
Public Module modBFTennisScores

    ''' <summary>
    ''' Shared list searched by getTBResultsByEventID; while it is Nothing, every lookup returns
    ''' Nothing.
    ''' </summary>
    Public BTTennisBasketResults As List(Of BFTennisResult)

    ''' <summary>
    ''' Root of the JSON payload: the results arrive as one list under TennisResults.
    ''' </summary>
    Public Class TennisResultsRootobject
        Public Property TennisResults As List(Of BFTennisResult)
    End Class
    ''' <summary>
    ''' One event's live state. getTennisBasketRis picks a format from eventTypeId: 2 gives the
    ''' tennis layout, 7522 the basketball layout, and any other value an empty string.
    ''' </summary>
    Public Class BFTennisResult
        Public Property eventTypeId As Integer

        Public Property eventId As Integer

        ''' <summary>
        ''' JSON names such as "Score" and "fulltimeelapsed" are mapped onto these properties
        ''' explicitly.
        ''' </summary>
        <JsonProperty(PropertyName:="Score")>
        Public Property score As TennisScore

        Public Property currentSet As Integer

        Public Property currentGame As Integer

        <JsonProperty(PropertyName:="fulltimeelapsed")>
        Public Property fullTimeElapsed As TennisFulltimeelapsed

        Public Property matchStatus As String

        Public Property status As String

        Public Property timeElapsed As Integer

        Public Property elapsedRegularTime As Integer

        Public Property timeElapsedSeconds As Integer

    End Class

    Public Class TennisScore
        <JsonProperty(PropertyName:="home")>
        Public Property home As TennisHomeAway

        <JsonProperty(PropertyName:="away")>
        Public Property away As TennisHomeAway

    End Class

    ''' <summary>
    ''' One side's scores. sets, games and score are strings, so the numeric comparisons in
    ''' ErisultatoTennisImpossibile depend on Visual Basic converting the text to numbers.
    ''' </summary>
    Public Class TennisHomeAway

        Public Property score As String

        Public Property halfTimeScore As String

        Public Property fullTimeScore As String

        Public Property penaltiesScore As String

        Public Property penaltiesSequence As List(Of String)

        Public Property games As String

        Public Property sets As String

        Public Property gameSequence As List(Of String)

        Public Property isServing As Boolean

        Public Property highlight As Boolean

        Public Property serviceBreaks As Integer

        Public Property name As String

        Public Property quarterByQuarter As List(Of Integer)

    End Class

    Public Class TennisFulltimeelapsed
        Public Property hour As Integer
        Public Property min As Integer
        Public Property sec As Integer
    End Class

    ''' <summary>
    ''' The string argument is converted to a number for comparison with the Integer eventId. Find
    ''' returns the first match or Nothing, and ?. gives Nothing when the list itself is Nothing.
    ''' </summary>
    Public Function getTBResultsByEventID(ByVal eventid As String) As BFTennisResult
        Return BTTennisBasketResults?.Find(Function(t) t.eventId = eventid)
    End Function

    ''' <summary>
    ''' Builds a score line for display. Any exception, including one from a missing score or side,
    ''' makes the result an empty string.
    ''' </summary>
    Function getTennisBasketRis(ByRef ris As BFTennisResult, Optional nomehome As String = "",
                                Optional nomeaway As String = "") As String

        Try
            '**** TENNISADDRESS **********
            If ris.eventTypeId = "2" Then
                ' Example: sets 1 and 0, games 3 and 2, home serving, points 15 and 30 give "[1-0]
                ' 3-2 | ° 15-30". When matchStatus is set, only the "[1-0] " part is returned.
                getTennisBasketRis = "[" & ris.score.home.sets.ToString & "-" & ris.score.away.sets.ToString & "] "
                If ris.matchStatus Is Nothing Then
                    getTennisBasketRis &= ris.score.home.games.ToString & "-" & ris.score.away.games.ToString & " | "

                    ' The ° marker sits next to whichever side is serving: before the home points
                    ' or after the away points.
                    getTennisBasketRis &= IIf(ris.score.home.isServing, "° ", "") & ris.score.home.score & "-" & ris.score.away.score & IIf(ris.score.away.isServing, " °", "")

                End If

            ElseIf ris.eventTypeId = "7522" Then
                '*** BASKET ADDRESS **********

                If ris.score IsNot Nothing And ris.score.home.score IsNot Nothing AndAlso ris.score.away.score IsNot Nothing Then
                    ' The comparison ignores case. If nomeaway matches the away name, the order is
                    ' home - away; otherwise the two are swapped. With the default empty nomeaway
                    ' and a named away side, 80 home and 75 away give "75 - 80".
                    If nomeaway.ToLower = ris.score.away.name.ToLower Then
                        getTennisBasketRis = ris.score.home.score.ToString & " - " & ris.score.away.score.ToString

                    Else
                        getTennisBasketRis = ris.score.away.score.ToString & " - " & ris.score.home.score.ToString

                    End If

                Else
                    getTennisBasketRis = ""

                End If


            Else
                getTennisBasketRis = ""

            End If

        Catch ex As Exception
            getTennisBasketRis = ""

        End Try

    End Function


    ''' <summary>
    ''' Returns True when the current score already rules out runner idrunnercatb1. SET_BETTING
    ''' checks sets won, and SET_CORRECT_SCORE checks games won. Any other market, runner count or
    ''' runner id leaves the default False.
    ''' </summary>
    Function ErisultatoTennisImpossibile(ByRef mioris As BFTennisResult, ByVal tipomercato As String, ByVal idrunnercatb1 As Integer, ByVal numerorunner As Integer) As Boolean
        Try
            If tipomercato = "SET_BETTING" Then
                ' Four runners: runner 1 is ruled out once away has any set and runner 3 once home
                ' has any set. Runners 2 and 4 are never ruled out.
                If numerorunner = 4 Then
                    Select Case idrunnercatb1
                        Case 1 'home
                            ErisultatoTennisImpossibile = mioris.score.away.sets > 0
                        Case 2 'away
                            ErisultatoTennisImpossibile = False

                        Case 3 'home and away 
                            ErisultatoTennisImpossibile = mioris.score.home.sets > 0

                        Case 4 'nessuno
                            ErisultatoTennisImpossibile = False

                    End Select

                ElseIf numerorunner = 6 Then
                    ' Six runners: runners 1 and 2 are ruled out once away has more than 0 and
                    ' more than 1 sets. Runners 4 and 5 test home sets the same way, and runners 3
                    ' and 6 are never ruled out.
                    Select Case idrunnercatb1
                        Case 1 'home
                            ErisultatoTennisImpossibile = mioris.score.away.sets > 0

                        Case 2    '0 - 2
                            ErisultatoTennisImpossibile = mioris.score.away.sets > 1

                        Case 3 'les autres
                            ErisultatoTennisImpossibile = False

                        Case 4 'away 
                            ErisultatoTennisImpossibile = mioris.score.home.sets > 0

                        Case 5 'away 
                            ErisultatoTennisImpossibile = mioris.score.home.sets > 1

                        Case 6 'less others
                            ErisultatoTennisImpossibile = False

                    End Select
                End If


            ElseIf tipomercato = "SET_CORRECT_SCORE" Then
                ' Runner n from 1 to 7 is ruled out when away games exceed n-1; runner n from 8 to
                ' 14 when home games exceed n-8. Example: runner 10 is ruled out once home reaches
                ' 3 games.
                Select Case idrunnercatb1
                    Case 1 '0-1
                        ErisultatoTennisImpossibile = mioris.score.away.games > 0

                    Case 2 '0-2
                        ErisultatoTennisImpossibile = mioris.score.away.games > 1

                    Case 3 '0-3
                        ErisultatoTennisImpossibile = mioris.score.away.games > 2

                    Case 4
                        ErisultatoTennisImpossibile = mioris.score.away.games > 3

                    Case 5
                        ErisultatoTennisImpossibile = mioris.score.away.games > 4

                    Case 6 '0-6
                        ErisultatoTennisImpossibile = mioris.score.away.games > 5

                    Case 7 '0-7
                        ErisultatoTennisImpossibile = mioris.score.away.games > 6

                    Case 8 '1-0
                        ErisultatoTennisImpossibile = mioris.score.home.games > 0

                    Case 9 '2-0
                        ErisultatoTennisImpossibile = mioris.score.home.games > 1

                    Case 10 '3-0
                        ErisultatoTennisImpossibile = mioris.score.home.games > 2

                    Case 11 '4-0
                        ErisultatoTennisImpossibile = mioris.score.home.games > 3

                    Case 12
                        ErisultatoTennisImpossibile = mioris.score.home.games > 4

                    Case 13 '6-0
                        ErisultatoTennisImpossibile = mioris.score.home.games > 5

                    Case 14 '7-0
                        ErisultatoTennisImpossibile = mioris.score.home.games > 6
                End Select

            End If
            ' The result set above is returned here. Only an exception falls through to the
            ' explicit False below.
            Exit Function
        Catch ex As Exception
        End Try

        ErisultatoTennisImpossibile = False


    End Function

    ''' <summary>
    ''' Pings a host picked by ExchangeJurisdiction. A value other than "IT" or "COM" leaves the
    ''' default False, and a ping exception also yields False.
    ''' </summary>
    Private Function StatoInternet_vs_RISTennis() As Boolean

        Try
            If ExchangeJurisdiction = "IT" Then
                StatoInternet_vs_RISTennis = My.Computer.Network.Ping("ips.betfair.it")
            ElseIf ExchangeJurisdiction = "COM" Then
                StatoInternet_vs_RISTennis = My.Computer.Network.Ping("ips.betfair.com")
            End If
            Exit Function
        Catch ex As Exception
        End Try


        StatoInternet_vs_RISTennis = False

    End Function

End Module
