' modApiBetfairRace: corse di cavalli e levrieri. Stato delle corse dal servizio Betfair Race Status
' (ScoresAPING/v1.0/listRaceDetails), programma delle corse del giorno, lunghezza e durata delle
' corse ricavate dal nome del mercato.
Imports System.Net.Http
Imports System.Text
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Module modApiBetfairRace

    ''' <summary>
    ''' Stati di Betfair Race Status, nell'ordine della lista delle condizioni di strategia;
    ''' DATA_UNAVAILABLE quando il servizio non ha dati per la corsa.
    ''' </summary>
    Public Enum RaceStatus
        DORMANT
        DELAYED
        PARADING
        GOINGDOWN
        GOINGBEHIND
        ATTHEPOST
        UNDERORDERS
        OFF
        FINISHED
        FALSESTART
        PHOTOGRAPH
        RESULT
        WEIGHEDIN
        RACEVOID
        ABANDONED
        APPROACHING
        GOINGINTRAPS
        HARERUNNING
        FINALRESULT
        NORACE
        RERUN
        DATA_UNAVAILABLE
    End Enum

    Public GLOB_GestoreRaceDetails As BTRaceDetails
    Friend HTTPClientRaceStatus As HttpClient

    Public Sub CreateClientRaceStatus()
        HTTPClientRaceStatus?.Dispose()
        HTTPClientRaceStatus = CreaClientJsonBF("/exchange/scores/json-rpc/v1")
    End Sub

    Public Sub destroyClientRaceStatus()
        HTTPClientRaceStatus?.Dispose()
        HTTPClientRaceStatus = Nothing
    End Sub

    ''' <summary>
    ''' Legge i mercati di oggi dello sport (7 o 4339) in todayscard_horse o todayscard_greyhounds.
    ''' </summary>
    Public Async Function OttieniTodaysRaceCard(idsport As String) As Task
        Dim filtroinizio As String = """marketStartTime"" : {""from"":""" & daDataAStringa(Now.Date) & """,""to"":""" & daDataAStringa(Now.Date.AddDays(1)) & """}"
        Dim lista As List(Of MarketCatalogue) = Await ListMarketCatalogue("", New List(Of String) From {idsport}, Nothing, Nothing, Nothing, Nothing, Nothing,
                                                                         Nothing, "", 0, "", filtroinizio, False, False, True, False)
        lista = lista?.OrderBy(Function(m) m.marketStartTime).ToList
        If idsport = "7" Then
            todayscard_horse = lista
        ElseIf idsport = "4339" Then
            todayscard_greyhounds = lista
        End If
    End Function

    ''' <summary>
    ''' Aggiorna ogni 5 secondi lo stato delle corse dei mercati di cavalli e levrieri in esecuzione.
    ''' </summary>
    Public Class BTRaceDetails
        Implements IDisposable

        Private WithEvents m_timer As New Windows.Forms.Timer With {.Interval = 5000, .Enabled = True}
        Private m_inCorso As Boolean

        Private Async Sub m_timer_Tick(sender As Object, e As EventArgs) Handles m_timer.Tick
            If m_inCorso OrElse HTTPClientRaceStatus Is Nothing OrElse BTListaMercati Is Nothing Then Exit Sub
            Dim corse As List(Of clsBTMercato) = BTListaMercati.FindAll(Function(m) (m.idSport = "7" Or m.idSport = "4339") AndAlso m.isRunning AndAlso m.btMarketcatalogue IsNot Nothing)
            If corse.Count = 0 Then Exit Sub
            m_inCorso = True
            Try
                Dim richiesta As String = JsonConvert.SerializeObject(New With {.jsonrpc = "2.0", .method = "ScoresAPING/v1.0/listRaceDetails",
                                                                               .params = New With {.meetingIds = corse.Select(Function(m) m.idEvento).Distinct.ToList}, .id = 1})
                Using contenuto As New StringContent(richiesta, Encoding.UTF8, "application/json")
                    Using risposta As HttpResponseMessage = Await HTTPClientRaceStatus.PostAsync("", contenuto)
                        Dim dettagli As JToken = JObject.Parse(Await risposta.Content.ReadAsStringAsync())("result")
                        If dettagli IsNot Nothing Then
                            For Each d As JToken In dettagli
                                Dim idcorsa As String = CStr(d("raceId"))
                                Dim esito As String = CStr(d("responseCode"))
                                If esito = "NO_NEW_UPDATES" Then Continue For
                                ' raceId = idriunione.HHmm (orario di partenza)
                                For Each m As clsBTMercato In corse.FindAll(Function(c) c.idEvento = CStr(d("meetingId")) AndAlso
                                                                              (idcorsa.EndsWith("." & c.btMarketcatalogue.marketStartTime.ToUniversalTime.ToString("HHmm")) OrElse
                                                                               idcorsa.EndsWith("." & c.btMarketcatalogue.marketStartTime.ToLocalTime.ToString("HHmm"))))
                                    Dim stato As RaceStatus
                                    If esito = "OK" AndAlso [Enum].TryParse(CStr(d("raceStatus")), stato) Then
                                        m.UpdateRaceStatus(stato, CDate(d("lastUpdated")))
                                    Else
                                        m.UpdateRaceStatus(RaceStatus.DATA_UNAVAILABLE, Date.UtcNow)
                                    End If
                                Next
                            Next
                        End If
                    End Using
                End Using
            Catch ex As Exception
            Finally
                m_inCorso = False
            End Try
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            m_timer.Stop()
            m_timer.Dispose()
        End Sub

    End Class

#Region "Lunghezza e durata delle corse"

    ''' <summary>Durata in secondi per distanza ("5f", "1m", "2m4f" ...).</summary>
    Public DefaultRaceTimes As New Dictionary(Of String, Integer)

    ''' <summary>
    ''' Distanze da 5 furlong a 4 miglia e 4 furlong, a circa 13 secondi per furlong.
    ''' </summary>
    Public Sub InizializzaDefaultRacetimes()
        DefaultRaceTimes.Clear()
        For furlong As Integer = 5 To 36
            DefaultRaceTimes.Add(ChiaveDistanza(furlong), furlong * 13)
        Next
    End Sub

    Private Function ChiaveDistanza(furlong As Integer) As String
        Dim miglia As Integer = furlong \ 8
        Dim resto As Integer = furlong Mod 8
        Return If(miglia > 0, miglia & "m", "") & If(resto > 0, resto & "f", "")
    End Function

    ''' <summary>
    ''' Distanza in furlong scritta nel nome del mercato (es. "2m4f hcap chs" = 20), 0 se assente.
    ''' </summary>
    Private Function FurlongDaNome(nomemercato As String) As Integer
        Dim m As RegularExpressions.Match = RegularExpressions.Regex.Match(nomemercato, "(?<![a-z0-9])(?:(\d+)m)?(?:(\d+)f)?(?![a-z0-9])", RegularExpressions.RegexOptions.IgnoreCase)
        Do While m.Success AndAlso m.Length = 0
            m = m.NextMatch()
        Loop
        If Not m.Success Then Return 0
        Return If(m.Groups(1).Success, CInt(m.Groups(1).Value) * 8, 0) + If(m.Groups(2).Success, CInt(m.Groups(2).Value), 0)
    End Function

    Public Function getDefaultRaceDuration(distanza As String) As Integer
        If DefaultRaceTimes.Count = 0 Then InizializzaDefaultRacetimes()
        Dim secondi As Integer
        DefaultRaceTimes.TryGetValue(distanza, secondi)
        Return secondi
    End Function

    ''' <summary>
    ''' Durata in secondi della corsa dal nome del mercato: tempi delle opzioni, poi quelli predefiniti.
    ''' </summary>
    Public Function getRaceDuration(nomemercato As String) As Integer
        Dim chiave As String = ChiaveDistanza(FurlongDaNome(nomemercato))
        If BTOptions.RaceTimes IsNot Nothing AndAlso BTOptions.RaceTimes.ContainsKey(chiave) Then Return BTOptions.RaceTimes(chiave)
        Return getDefaultRaceDuration(chiave)
    End Function

    Public Sub getRaceLenght(nomemercato As String, ByRef miglia As Decimal, ByRef metri As Integer)
        Dim furlong As Integer = FurlongDaNome(nomemercato)
        miglia = furlong / 8D
        metri = CInt(furlong * 201.168)
    End Sub

#End Region

End Module
