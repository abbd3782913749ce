' Sostituto dei server di Betfair: le chiamate JSON-RPC (SportsAPING, AccountAPING, HeartbeatAPING,
' ScoresAPING) e il menu di navigazione, con le forme delle richieste e delle risposte di Betfair.
' Il servizio abbonamenti del fornitore (la licenza del programma) rifiuta sempre.
Imports System.Globalization
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Class ErroreApi
    Inherits Exception
    Public codice As Integer
    Public Sub New(errorCode As String, Optional codice As Integer = -32099)
        MyBase.New(errorCode)
        Me.codice = codice
    End Sub
End Class

Public Module Scambio

    Public ScadenzaHeartbeat As Date?
    Public AzioneHeartbeat As String = "NONE"

#Region "lettura dei parametri"

    Public Function Campo(o As JToken, nome As String) As JToken
        Dim j = TryCast(o, JObject)
        If j Is Nothing Then Return Nothing
        Return j.GetValue(nome, StringComparison.OrdinalIgnoreCase)
    End Function

    Public Function Testo(t As JToken) As String
        If t Is Nothing OrElse t.Type = JTokenType.Null Then Return ""
        If t.Type = JTokenType.String Then Return CStr(t)
        Return t.ToString(Formatting.None)
    End Function

    Public Function Num(t As JToken) As Decimal
        Dim s As String = Testo(t)
        If s = "" Then Return 0
        Return Decimal.Parse(s, NumberStyles.Float, CultureInfo.InvariantCulture)
    End Function

    Public Function Vero(t As JToken) As Boolean
        Return Testo(t).ToLower() = "true"
    End Function

    ''' <summary>Nothing se il campo manca o la lista è vuota o ha solo voci vuote (nessun filtro).</summary>
    Public Function Lista(o As JToken, nome As String) As List(Of String)
        Dim a = TryCast(Campo(o, nome), JArray)
        If a Is Nothing OrElse a.All(Function(x) Testo(x) = "") Then Return Nothing
        Return a.Select(Function(x) Testo(x)).ToList()
    End Function

    Public Function DataDa(t As JToken) As Date?
        Dim s As String = Testo(t)
        If s = "" Then Return Nothing
        Return Date.Parse(s, CultureInfo.InvariantCulture, DateTimeStyles.AdjustToUniversal Or DateTimeStyles.AssumeUniversal)
    End Function

    Private Function InIntervallo(d As Date?, intervallo As JToken) As Boolean
        If intervallo Is Nothing Then Return True
        If Not d.HasValue Then Return False
        Dim da = DataDa(Campo(intervallo, "from")), a = DataDa(Campo(intervallo, "to"))
        Return (Not da.HasValue OrElse d.Value >= da.Value) AndAlso (Not a.HasValue OrElse d.Value <= a.Value)
    End Function

#End Region

    Public Function JsonRpc(corpo As String, token As String) As String
        Dim richiesta As JToken
        Try
            richiesta = JsonConvert.DeserializeObject(Of JToken)(corpo, New JsonSerializerSettings With {.DateParseHandling = DateParseHandling.None})
        Catch ex As JsonException
            Return "{""jsonrpc"":""2.0"",""error"":{""code"":-32700,""message"":""DSC-0008""},""id"":null}"
        End Try
        If TypeOf richiesta Is JArray Then
            Return New JArray(richiesta.Select(Function(r) Una(r, token))).ToString(Formatting.None)
        End If
        Return Una(richiesta, token).ToString(Formatting.None)
    End Function

    Private Function Una(r As JToken, token As String) As JObject
        Dim risposta As New JObject From {{"jsonrpc", "2.0"}}
        Try
            risposta("result") = Esegui(Testo(Campo(r, "method")), If(TryCast(Campo(r, "params"), JObject), New JObject), token)
        Catch ex As ErroreApi
            risposta("error") = New JObject From {{"code", ex.codice}, {"message", ex.Message},
                {"data", New JObject From {{"APINGException", New JObject From {{"errorCode", ex.Message}, {"errorDetails", ""}, {"requestUUID", Guid.NewGuid().ToString()}}}, {"exceptionname", "APINGException"}}}}
        Catch ex As Exception
            risposta("error") = New JObject From {{"code", -32602}, {"message", "INVALID_INPUT_DATA"}}
        End Try
        risposta("id") = If(Campo(r, "id"), New JValue(1))
        Return risposta
    End Function

    Private Function Esegui(metodo As String, p As JObject, token As String) As JToken
        ' Only the session token is checked, and the X-Application key is never looked at. Betfair
        ' rejects calls with a missing or unknown application key.
        If token = "" Then Throw New ErroreApi("NO_SESSION")
        If Not Dati.Sessioni.Contains(token) Then Throw New ErroreApi("INVALID_SESSION_INFORMATION")
        Select Case metodo
            Case "SportsAPING/v1.0/listEventTypes"
                Return Conta(p, Function(m) m.Ev.sport, Function(k, n) New JObject From {{"eventType", New JObject From {{"id", k}, {"name", Dati.D.sport.First(Function(s) s.id = k).nome}}}, {"marketCount", n}})
            Case "SportsAPING/v1.0/listCompetitions"
                Return Conta(p, Function(m) m.Ev.competizione, Function(k, n) New JObject From {{"competition", New JObject From {{"id", k}, {"name", Competizione(k).nome}}}, {"marketCount", n}, {"competitionRegion", Competizione(k).regione}})
            Case "SportsAPING/v1.0/listCountries"
                Return Conta(p, Function(m) m.Ev.paese, Function(k, n) New JObject From {{"countryCode", k}, {"marketCount", n}})
            Case "SportsAPING/v1.0/listVenues"
                Return Conta(p, Function(m) m.Ev.luogo, Function(k, n) New JObject From {{"venue", k}, {"marketCount", n}})
            Case "SportsAPING/v1.0/listMarketTypes"
                Return Conta(p, Function(m) m.tipo, Function(k, n) New JObject From {{"marketType", k}, {"marketCount", n}})
            Case "SportsAPING/v1.0/listEvents"
                Return Conta(p, Function(m) m.evento, Function(k, n) New JObject From {{"event", EventoJson(Dati.D.eventi.First(Function(e) e.id = k))}, {"marketCount", n}})
            Case "SportsAPING/v1.0/listMarketCatalogue" : Return Catalogo(p)
            Case "SportsAPING/v1.0/listMarketBook" : Return Libri(p)
            Case "SportsAPING/v1.0/listCurrentOrders" : Return OrdiniCorrenti(p)
            Case "SportsAPING/v1.0/listClearedOrders" : Return OrdiniChiusi(p)
            Case "SportsAPING/v1.0/placeOrders" : Return Piazza(p)
            Case "SportsAPING/v1.0/cancelOrders" : Return Annulla(p)
            Case "SportsAPING/v1.0/replaceOrders" : Return Sostituisci(p)
            Case "SportsAPING/v1.0/updateOrders" : Return Aggiorna(p)
            Case "AccountAPING/v1.0/getAccountFunds"
                Dim espo As Decimal = Dati.Esposizione()
                ' retainedCommission, exposureLimit and wallet are fixed values here. Betfair
                ' returns the values of the logged-in account.
                Return New JObject From {{"availableToBetBalance", Dati.D.saldo - espo}, {"exposure", -espo}, {"retainedCommission", 0}, {"exposureLimit", -10000},
                    {"discountRate", 0}, {"pointsBalance", 0}, {"wallet", "UK"}}
            Case "AccountAPING/v1.0/getAccountDetails"
                ' Locale, region and timezone are fixed strings here instead of the account's own
                ' settings as on Betfair.
                Return New JObject From {{"currencyCode", Dati.D.valuta}, {"firstName", Dati.D.nome}, {"lastName", Dati.D.cognome}, {"localeCode", "it"},
                    {"region", "GBR"}, {"timezone", "Europe/Rome"}, {"discountRate", 0}, {"pointsBalance", 0}, {"countryCode", Dati.D.paese}}
            Case "AccountAPING/v1.0/listCurrencyRates"
                Return New JArray(Dati.D.cambi.Select(Function(c) New JObject From {{"currencyCode", c.Key}, {"rate", c.Value}}))
            Case "HeartbeatAPING/v1.0/heartbeat"
                Dim secondi As Integer = CInt(Num(Campo(p, "preferredTimeoutSeconds")))
                If secondi > 0 Then secondi = Math.Min(300, Math.Max(10, secondi))
                ScadenzaHeartbeat = If(secondi > 0, Date.UtcNow.AddSeconds(secondi), CType(Nothing, Date?))
                Dim azione As String = AzioneHeartbeat
                AzioneHeartbeat = "NONE"
                Return New JObject From {{"actualTimeoutSeconds", secondi}, {"actionPerformed", azione}}
            Case "ScoresAPING/v1.0/listRaceDetails" : Return Corse(p)
        End Select
        If metodo.StartsWith("AccountAPING/") Then
            ' Servizio abbonamenti del fornitore: nessun abbonamento attivo, nessuna attivazione.
            Select Case metodo.Substring(metodo.LastIndexOf("/"c) + 1)
                Case "getApplicationSubscriptionHistory", "getApplicationSubscriptionToken" : Throw New ErroreApi("SUBSCRIPTION_EXPIRED")
                Case "activateApplicationSubscription", "updateApplicationSubscription" : Throw New ErroreApi("INVALID_SUBSCRIPTION_TOKEN")
                Case Else : Throw New ErroreApi("UNAUTHORISED")
            End Select
        End If
        Throw New ErroreApi("NO_SUCH_OPERATION", -32601)
    End Function

#Region "navigazione"

    Private Function Competizione(id As String) As Competizione
        Return Dati.D.competizioni.First(Function(c) c.id = id)
    End Function

    Private Function Sport(id As String) As String
        Return Dati.D.sport.First(Function(s) s.id = id).nome
    End Function

    Public Function Passa(m As Mercato, f As JToken) As Boolean
        If m.stato = "CLOSED" Then Return False
        If f Is Nothing Then Return True
        Dim fuori = Function(nome As String, valore As String) Lista(f, nome) IsNot Nothing AndAlso Not Lista(f, nome).Contains(valore)
        If fuori("eventTypeIds", m.Ev.sport) OrElse fuori("eventIds", m.evento) OrElse fuori("competitionIds", m.Ev.competizione) OrElse
           fuori("marketIds", m.id) OrElse fuori("venues", m.Ev.luogo) OrElse fuori("marketCountries", m.Ev.paese) OrElse
           fuori("marketTypeCodes", m.tipo) OrElse fuori("marketBettingTypes", "ODDS") Then Return False
        Dim q As String = Testo(Campo(f, "textQuery")).ToLower()
        If q <> "" AndAlso Not (m.Ev.nome & " " & m.nome).ToLower().Contains(q) Then Return False
        If Campo(f, "bspOnly") IsNot Nothing AndAlso Vero(Campo(f, "bspOnly")) <> m.bsp Then Return False
        If Campo(f, "turnInPlayEnabled") IsNot Nothing AndAlso Vero(Campo(f, "turnInPlayEnabled")) <> m.inGioco Then Return False
        If Campo(f, "inPlayOnly") IsNot Nothing AndAlso Vero(Campo(f, "inPlayOnly")) <> m.InCorso Then Return False
        If Not InIntervallo(m.inizio, Campo(f, "marketStartTime")) Then Return False
        Dim conOrdini = Lista(f, "withOrders")
        If conOrdini IsNot Nothing AndAlso Not Dati.Ordini.Any(Function(o) o.M Is m AndAlso Visibile(o) AndAlso conOrdini.Contains(o.Stato)) Then Return False
        Return True
    End Function

    Private Function Visibile(o As Ordine) As Boolean
        Return Not o.liquidato AndAlso (o.Abbinato > 0 OrElse o.Rimanente > 0)
    End Function

    Private Function Conta(p As JObject, chiave As Func(Of Mercato, String), voce As Func(Of String, Integer, JObject)) As JArray
        Dim gruppi = Dati.D.mercati.Where(Function(m) Passa(m, Campo(p, "filter"))).GroupBy(chiave).Where(Function(g) g.Key IsNot Nothing AndAlso g.Key <> "")
        Return New JArray(gruppi.Select(Function(g) voce(g.Key, g.Count())))
    End Function

    Private Function EventoJson(e As Evento) As JObject
        Dim j As New JObject From {{"id", e.id}, {"name", e.nome}, {"countryCode", e.paese}, {"timezone", e.fuso}, {"openDate", e.inizio}}
        If e.luogo IsNot Nothing Then j("venue") = e.luogo
        Return j
    End Function

    Private Function Catalogo(p As JObject) As JArray
        Dim proiezione = If(Lista(p, "marketProjection"), New List(Of String))
        Dim mercati = Dati.D.mercati.Where(Function(m) Passa(m, Campo(p, "filter")))
        If Testo(Campo(p, "sort")) = "MAXIMUM_TRADED" Then mercati = mercati.OrderByDescending(Function(m) m.Abbinato)
        If Testo(Campo(p, "sort")) = "FIRST_TO_START" Then mercati = mercati.OrderBy(Function(m) m.inizio)
        ' A missing maxResults falls back to 1000 here. On Betfair, maxResults is required for
        ' listMarketCatalogue, and a request over the data limit fails with TOO_MUCH_DATA, which
        ' this stub never returns.
        Dim massimo As Integer = If(Campo(p, "maxResults") Is Nothing, 1000, CInt(Num(Campo(p, "maxResults"))))
        Dim risultato As New JArray
        For Each m In mercati.Take(massimo)
            Dim j As New JObject From {{"marketId", m.id}, {"marketName", m.nome}, {"totalMatched", m.Abbinato}}
            If proiezione.Contains("MARKET_START_TIME") Then j("marketStartTime") = m.inizio
            If proiezione.Contains("RUNNER_DESCRIPTION") OrElse proiezione.Contains("RUNNER_METADATA") Then
                j("runners") = New JArray(m.runners.Select(Function(r)
                                                               Dim jr As New JObject From {{"selectionId", r.id}, {"runnerName", r.nome}, {"handicap", 0}, {"sortPriority", r.ordine}}
                                                               If proiezione.Contains("RUNNER_METADATA") AndAlso r.metadati IsNot Nothing Then
                                                                   jr("metadata") = r.metadati.DeepClone()
                                                                   jr("metadata")("runnerId") = r.id.ToString()
                                                               End If
                                                               Return jr
                                                           End Function))
            End If
            If proiezione.Contains("EVENT_TYPE") Then j("eventType") = New JObject From {{"id", m.Ev.sport}, {"name", Sport(m.Ev.sport)}}
            If proiezione.Contains("COMPETITION") AndAlso m.Ev.competizione <> "" Then j("competition") = New JObject From {{"id", m.Ev.competizione}, {"name", Competizione(m.Ev.competizione).nome}}
            If proiezione.Contains("EVENT") Then j("event") = EventoJson(m.Ev)
            If proiezione.Contains("MARKET_DESCRIPTION") Then
                ' Regulator, wallet and rules are fixed for every market here, whereas Betfair
                ' describes each market with its own values.
                j("description") = New JObject From {{"persistenceEnabled", True}, {"bspMarket", m.bsp}, {"marketTime", m.inizio}, {"suspendTime", m.inizio},
                    {"bettingType", "ODDS"}, {"turnInPlayEnabled", m.inGioco}, {"marketType", m.tipo}, {"regulator", "MALTA LOTTERIES AND GAMBLING AUTHORITY"},
                    {"marketBaseRate", Dati.D.commissione}, {"discountAllowed", True}, {"wallet", "UK wallet"}, {"rules", ""}, {"rulesHasDate", False},
                    {"priceLadderDescription", New JObject From {{"type", "CLASSIC"}}}}
            End If
            risultato.Add(j)
        Next
        Return risultato
    End Function

    ''' <summary>Menu di navigazione: sport, gruppi (competizioni o paesi per le corse), eventi, corse, mercati.</summary>
    Public Function Menu() As JObject
        Dim nodoMercato As Func(Of Mercato, JObject) = Function(m) New JObject From {{"type", "MARKET"}, {"name", m.nome}, {"id", m.id}, {"exchangeId", "1"},
                                                                   {"marketType", m.tipo}, {"marketStartTime", m.inizio}, {"numberOfWinners", m.vincitori}}
        Dim sport As New JArray
        For Each s In Dati.D.sport
            Dim corse As Boolean = s.id = "7" OrElse s.id = "4339"
            Dim gruppi As New JArray
            Dim aperti = Dati.D.mercati.Where(Function(m) m.stato <> "CLOSED" AndAlso m.Ev.sport = s.id)
            For Each g In aperti.GroupBy(Function(m) If(corse, m.Ev.paese, m.Ev.competizione))
                Dim eventi As New JArray
                For Each ge In g.GroupBy(Function(m) m.Ev)
                    Dim figli As JArray
                    If corse Then
                        ' Every race node here gets raceNumber "R1", where Betfair gives the
                        ' race's actual number in the meeting.
                        figli = New JArray(ge.Select(Function(m) New JObject From {{"type", "RACE"}, {"name", m.inizio.ToString("HH:mm") & " " & m.nome},
                            {"id", m.evento & "." & m.inizio.ToString("HHmm")}, {"startTime", m.inizio}, {"venue", ge.Key.luogo}, {"raceNumber", "R1"},
                            {"countryCode", ge.Key.paese}, {"children", New JArray(nodoMercato(m))}}))
                    Else
                        figli = New JArray(ge.Select(nodoMercato))
                    End If
                    eventi.Add(New JObject From {{"type", "EVENT"}, {"name", ge.Key.nome}, {"id", ge.Key.id}, {"countryCode", ge.Key.paese}, {"children", figli}})
                Next
                gruppi.Add(New JObject From {{"type", "GROUP"}, {"name", If(corse, g.Key, Competizione(g.Key).nome)}, {"id", g.Key}, {"children", eventi}})
            Next
            sport.Add(New JObject From {{"type", "EVENT_TYPE"}, {"name", s.nome}, {"id", s.id}, {"children", gruppi}})
        Next
        Return New JObject From {{"type", "GROUP"}, {"name", "ROOT"}, {"id", 0}, {"children", sport}}
    End Function

    Private Function Corse(p As JObject) As JArray
        Dim riunioni = Lista(p, "meetingIds"), idCorse = Lista(p, "raceIds")
        Dim r As New JArray
        For Each m In Dati.D.mercati.Where(Function(x) x.Ev.sport = "7" OrElse x.Ev.sport = "4339")
            Dim idCorsa As String = m.evento & "." & m.inizio.ToString("HHmm")
            If (riunioni IsNot Nothing AndAlso Not riunioni.Contains(m.evento)) OrElse (idCorse IsNot Nothing AndAlso Not idCorse.Contains(idCorsa)) Then Continue For
            Dim stato As String = If(m.stato = "CLOSED", "RESULT", If(Date.UtcNow >= m.inizio, "OFF", "DORMANT"))
            r.Add(New JObject From {{"meetingId", m.evento}, {"raceId", idCorsa}, {"raceStatus", stato}, {"lastUpdated", Date.UtcNow}, {"responseCode", "OK"}})
        Next
        Return r
    End Function

#End Region

#Region "libro del mercato"

    Private Function Livelli(l As IEnumerable(Of KeyValuePair(Of Decimal, Decimal))) As JArray
        Return New JArray(l.Select(Function(x) New JObject From {{"price", x.Key}, {"size", x.Value}}))
    End Function

    Private Function Libri(p As JObject) As JArray
        Dim prezzi = If(Lista(Campo(p, "priceProjection"), "priceData"), New List(Of String))
        Dim profondita As Integer = Integer.MaxValue
        If prezzi.Contains("EX_BEST_OFFERS") Then
            Dim n As Decimal = Num(Campo(Campo(Campo(p, "priceProjection"), "exBestOffersOverrides"), "bestPricesDepth"))
            profondita = If(n > 0, CInt(n), 3)
        ElseIf Not prezzi.Contains("EX_ALL_OFFERS") Then
            profondita = 0
        End If
        Dim proiezioneOrdini As String = Testo(Campo(p, "orderProjection"))
        Dim proiezioneAbbinamenti As String = Testo(Campo(p, "matchProjection"))
        Dim risultato As New JArray
        For Each id In If(Lista(p, "marketIds"), New List(Of String))
            Dim m As Mercato = Dati.Mercato(id)
            If m Is Nothing Then Continue For
            Dim corridori As New JArray
            For Each r In m.runners
                Dim jr As New JObject From {{"selectionId", r.id}, {"handicap", 0}, {"status", r.stato}, {"totalMatched", r.tv}}
                If r.ultima > 0 Then jr("lastPriceTraded") = r.ultima
                jr("ex") = New JObject From {
                    {"availableToBack", Livelli(Dati.Migliori(Dati.Libro(m, r, True), True).Take(profondita))},
                    {"availableToLay", Livelli(Dati.Migliori(Dati.Libro(m, r, False), False).Take(profondita))},
                    {"tradedVolume", Livelli(If(prezzi.Contains("EX_TRADED"), r.trd.ToList(), New List(Of KeyValuePair(Of Decimal, Decimal))))}}
                If prezzi.Contains("SP_AVAILABLE") OrElse prezzi.Contains("SP_TRADED") Then
                    ' Near and far price here are both the runner's single sp value, and the taken
                    ' stake and liability lists are always empty. Betfair fills these from the
                    ' starting-price book and its matched amounts.
                    jr("sp") = New JObject From {{"nearPrice", r.sp}, {"farPrice", r.sp}, {"backStakeTaken", New JArray}, {"layLiabilityTaken", New JArray}}
                End If
                Dim suoi = Dati.Ordini.Where(Function(o) o.M Is m AndAlso o.selezione = r.id AndAlso Visibile(o)).ToList()
                If proiezioneOrdini <> "" Then
                    jr("orders") = New JArray(suoi.Where(Function(o) proiezioneOrdini = "ALL" OrElse o.Stato = proiezioneOrdini).Select(Function(o) OrdineLibro(o)))
                End If
                If proiezioneAbbinamenti <> "" Then jr("matches") = Abbinamenti(suoi, proiezioneAbbinamenti)
                corridori.Add(jr)
            Next
            ' betDelay is always 0 and numberOfActiveRunners counts every runner, whatever its
            ' status. Betfair applies a bet delay to in-play markets and counts only ACTIVE
            ' runners.
            Dim jm As New JObject From {{"marketId", m.id}, {"isMarketDataDelayed", False}, {"status", m.stato}, {"betDelay", 0}, {"bspReconciled", m.stato = "CLOSED"},
                {"complete", True}, {"inplay", m.InCorso}, {"numberOfWinners", m.vincitori}, {"numberOfRunners", m.runners.Count},
                {"numberOfActiveRunners", m.runners.Count}, {"totalMatched", m.Abbinato},
                {"totalAvailable", m.runners.Sum(Function(r) r.dispPunta.Values.Sum() + r.dispBanca.Values.Sum())},
                {"crossMatching", False}, {"runnersVoidable", False}, {"version", m.versione}, {"betDelayModels", New JArray}, {"runners", corridori}}
            If m.ultimoAbbinamento.HasValue Then jm("lastMatchTime") = m.ultimoAbbinamento.Value
            risultato.Add(jm)
        Next
        Return risultato
    End Function

    Private Function OrdineLibro(o As Ordine) As JObject
        Dim j As New JObject From {{"betId", o.betId}, {"orderType", o.tipo}, {"status", o.Stato}, {"persistenceType", o.persistenza}, {"side", o.lato},
            {"price", o.prezzo}, {"size", o.importo}, {"bspLiability", o.responsabilita}, {"placedDate", o.piazzato}, {"avgPriceMatched", o.PrezzoMedio},
            {"sizeMatched", o.Abbinato}, {"sizeRemaining", o.Rimanente}, {"sizeLapsed", o.scaduto}, {"sizeCancelled", o.annullato}, {"sizeVoided", 0},
            {"customerOrderRef", o.rifOrdine}, {"customerStrategyRef", o.rifStrategia}}
        If o.UltimoAbbinamento.HasValue Then j("lastMatchedDate") = o.UltimoAbbinamento.Value
        Return j
    End Function

    Private Function Abbinamenti(ordini As List(Of Ordine), proiezione As String) As JArray
        Dim tutti = ordini.SelectMany(Function(o) o.abbinamenti.Select(Function(a) New With {o.betId, o.lato, a.matchId, a.prezzo, a.importo, a.data})).ToList()
        If proiezione = "NO_ROLLUP" Then
            Return New JArray(tutti.Select(Function(a) New JObject From {{"betId", a.betId}, {"matchId", a.matchId}, {"side", a.lato}, {"price", a.prezzo}, {"size", a.importo}, {"matchDate", a.data}}))
        End If
        ' ROLLED_UP_BY_PRICE per lato e prezzo, ROLLED_UP_BY_AVG_PRICE per lato al prezzo medio.
        Return New JArray(tutti.GroupBy(Function(a) a.lato & If(proiezione = "ROLLED_UP_BY_PRICE", "|" & a.prezzo.ToString(CultureInfo.InvariantCulture), "")).Select(
            Function(g) New JObject From {{"side", g.First().lato}, {"price", Math.Round(g.Sum(Function(a) a.prezzo * a.importo) / g.Sum(Function(a) a.importo), 2)},
                                          {"size", g.Sum(Function(a) a.importo)}}))
    End Function

#End Region

#Region "ordini"

    Private Function OrdiniCorrenti(p As JObject) As JObject
        Dim betIds = Lista(p, "betIds"), mercati = Lista(p, "marketIds"), strategie = Lista(p, "customerStrategyRefs")
        Dim proiezione As String = Testo(Campo(p, "orderProjection"))
        Dim ordini = Dati.Ordini.Where(Function(o) Visibile(o) AndAlso (betIds Is Nothing OrElse betIds.Contains(o.betId)) AndAlso
                                           (mercati Is Nothing OrElse mercati.Contains(o.M.id)) AndAlso (strategie Is Nothing OrElse strategie.Contains(o.rifStrategia)) AndAlso
                                           (proiezione = "" OrElse proiezione = "ALL" OrElse o.Stato = proiezione) AndAlso InIntervallo(o.piazzato, Campo(p, "dateRange")))
        Select Case Testo(Campo(p, "orderBy"))
            Case "BY_MARKET" : ordini = ordini.OrderBy(Function(o) o.M.id).ThenBy(Function(o) o.piazzato)
            Case "BY_MATCH_TIME" : ordini = ordini.OrderBy(Function(o) If(o.UltimoAbbinamento, Date.MaxValue))
            Case Else : ordini = ordini.OrderBy(Function(o) o.piazzato)
        End Select
        If Testo(Campo(p, "sortDir")) = "LATEST_TO_EARLIEST" Then ordini = ordini.Reverse()
        Dim pagina = ordini.Skip(CInt(Num(Campo(p, "fromRecord")))).ToList()
        Dim quanti As Integer = CInt(Num(Campo(p, "recordCount")))
        Dim altri As Boolean = quanti > 0 AndAlso pagina.Count > quanti
        If altri Then pagina = pagina.Take(quanti).ToList()
        Return New JObject From {{"currentOrders", New JArray(pagina.Select(Function(o)
                                                                            Dim j As New JObject From {{"betId", o.betId}, {"marketId", o.M.id}, {"selectionId", o.selezione}, {"handicap", o.handicap},
                                                                                {"priceSize", New JObject From {{"price", o.prezzo}, {"size", o.importo}}}, {"bspLiability", o.responsabilita},
                                                                                {"side", o.lato}, {"status", o.Stato}, {"persistenceType", o.persistenza}, {"orderType", o.tipo},
                                                                                {"placedDate", o.piazzato}, {"averagePriceMatched", o.PrezzoMedio}, {"sizeMatched", o.Abbinato},
                                                                                {"sizeRemaining", o.Rimanente}, {"sizeLapsed", o.scaduto}, {"sizeCancelled", o.annullato}, {"sizeVoided", 0},
                                                                                {"regulatorCode", "MALTA LOTTERIES AND GAMBLING AUTHORITY"}, {"customerOrderRef", o.rifOrdine}, {"customerStrategyRef", o.rifStrategia}}
                                                                            If o.UltimoAbbinamento.HasValue Then j("matchedDate") = o.UltimoAbbinamento.Value
                                                                            Return j
                                                                        End Function))}, {"moreAvailable", altri}}
    End Function

    Private Function Descrizione(o As Ordine, livello As String) As JObject
        Dim j As New JObject From {{"eventTypeDesc", Sport(o.M.Ev.sport)}}
        If livello <> "EVENT_TYPE" Then j("eventDesc") = o.M.Ev.nome
        If livello <> "EVENT_TYPE" AndAlso livello <> "EVENT" Then
            j("marketDesc") = o.M.nome : j("marketType") = o.M.tipo : j("marketStartTime") = o.M.inizio : j("numberOfWinners") = o.M.vincitori
        End If
        If livello = "BET" Then j("runnerDesc") = o.M.runners.First(Function(r) r.id = o.selezione).nome
        Return j
    End Function

    Private Function OrdiniChiusi(p As JObject) As JObject
        Dim stato As String = Testo(Campo(p, "betStatus"))
        Dim sport = Lista(p, "eventTypeIds"), eventi = Lista(p, "eventIds"), mercati = Lista(p, "marketIds"), selezioni = Lista(p, "runnerIds")
        Dim betIds = Lista(p, "betIds"), strategie = Lista(p, "customerStrategyRefs")
        Dim lato As String = Testo(Campo(p, "side"))
        Dim conDescrizione As Boolean = Vero(Campo(p, "includeItemDescription"))
        Dim ordini = Dati.Ordini.Where(Function(o)
                                           Dim chiuso As Boolean
                                           Select Case stato
                                               Case "SETTLED" : chiuso = o.liquidato AndAlso o.Abbinato > 0
                                               Case "LAPSED" : chiuso = o.liquidato AndAlso o.Abbinato = 0 AndAlso o.scaduto > 0
                                               Case "CANCELLED" : chiuso = Not o.liquidato AndAlso o.Abbinato = 0 AndAlso o.Rimanente = 0 AndAlso o.annullato > 0
                                           End Select
                                           Return chiuso AndAlso (sport Is Nothing OrElse sport.Contains(o.M.Ev.sport)) AndAlso (eventi Is Nothing OrElse eventi.Contains(o.M.evento)) AndAlso
                                               (mercati Is Nothing OrElse mercati.Contains(o.M.id)) AndAlso (selezioni Is Nothing OrElse selezioni.Contains(o.selezione.ToString())) AndAlso
                                               (betIds Is Nothing OrElse betIds.Contains(o.betId)) AndAlso (strategie Is Nothing OrElse strategie.Contains(o.rifStrategia)) AndAlso
                                               (lato = "" OrElse lato = o.lato) AndAlso InIntervallo(If(o.liquidatoIl, o.annullatoIl), Campo(p, "settledDateRange"))
                                       End Function).OrderBy(Function(o) If(o.liquidatoIl, o.annullatoIl)).ToList()
        Dim gruppo As String = Testo(Campo(p, "groupBy"))
        If gruppo = "" OrElse gruppo = "SIDE" Then gruppo = "BET"
        Dim righe As New List(Of JObject)
        For Each g In ordini.GroupBy(Function(o) If(gruppo = "MARKET", o.M.id, If(gruppo = "EVENT", o.M.evento, If(gruppo = "EVENT_TYPE", o.M.Ev.sport, o.betId))))
            Dim o As Ordine = g.First()
            Dim j As New JObject From {{"eventTypeId", o.M.Ev.sport}}
            If gruppo <> "EVENT_TYPE" Then j("eventId") = o.M.evento
            If gruppo = "MARKET" OrElse gruppo = "BET" Then j("marketId") = o.M.id
            If gruppo = "BET" Then
                j.Merge(New JObject From {{"selectionId", o.selezione}, {"handicap", o.handicap}, {"betId", o.betId}, {"persistenceType", o.persistenza},
                                                 {"orderType", o.tipo}, {"side", o.lato}, {"priceRequested", o.prezzo}, {"priceMatched", o.PrezzoMedio}, {"priceReduced", False},
                                                 {"sizeCancelled", o.annullato}, {"customerOrderRef", o.rifOrdine}, {"customerStrategyRef", o.rifStrategia}})
            Else
                j("commission") = g.Select(Function(x) x.M).Distinct().Sum(Function(m) Dati.Commissione(m))
            End If
            j("placedDate") = g.Min(Function(x) x.piazzato)
            j("settledDate") = g.Max(Function(x) If(x.liquidatoIl, x.annullatoIl).Value)
            If g.Any(Function(x) x.UltimoAbbinamento.HasValue) Then j("lastMatchedDate") = g.Max(Function(x) x.UltimoAbbinamento).Value
            j("betCount") = g.Count()
            j("sizeSettled") = g.Sum(Function(x) x.Abbinato)
            j("profit") = g.Sum(Function(x) x.profitto)
            If stato = "SETTLED" Then j("betOutcome") = If(g.Sum(Function(x) x.profitto) >= 0, "WON", "LOST")
            If conDescrizione Then j("itemDescription") = Descrizione(o, gruppo)
            righe.Add(j)
        Next
        Dim pagina = righe.Skip(CInt(Num(Campo(p, "fromRecord")))).ToList()
        Dim quanti As Integer = CInt(Num(Campo(p, "recordCount")))
        Dim altri As Boolean = quanti > 0 AndAlso pagina.Count > quanti
        If altri Then pagina = pagina.Take(quanti).ToList()
        Return New JObject From {{"clearedOrders", New JArray(pagina)}, {"moreAvailable", altri}}
    End Function

    Private Function QuotaValida(q As Decimal) As Boolean
        If q < 1.01D OrElse q > 1000D Then Return False
        Dim passo As Decimal = If(q < 2, 0.01D, If(q < 3, 0.02D, If(q < 4, 0.05D, If(q < 6, 0.1D, If(q < 10, 0.2D, If(q < 20, 0.5D, If(q < 30, 1D, If(q < 50, 2D, If(q < 100, 5D, 10D)))))))))
        Return q Mod passo = 0
    End Function

    Private Function Esito(ok As Integer, totale As Integer, errore As String) As JObject
        Dim j As New JObject From {{"status", If(ok = totale, "SUCCESS", If(ok = 0, "FAILURE", "PROCESSED_WITH_ERRORS"))}}
        If ok < totale Then j("errorCode") = If(ok = 0, errore, "PROCESSED_WITH_ERRORS")
        Return j
    End Function

    ''' <summary>Fa l'ordine di un'istruzione di placeOrders; errore resta Nothing se l'istruzione è valida.</summary>
    Private Function NuovoOrdine(m As Mercato, i As JToken, rifStrategia As String, ByRef errore As String) As Ordine
        Dim limite = Campo(i, "limitOrder"), chiusura = If(Campo(i, "limitOnCloseOrder"), Campo(i, "marketOnCloseOrder"))
        Dim o As New Ordine With {.betId = Dati.NuovoBetId(), .M = m, .selezione = CLng(Num(Campo(i, "selectionId"))), .handicap = Num(Campo(i, "handicap")),
            .lato = Testo(Campo(i, "side")), .tipo = Testo(Campo(i, "orderType")), .piazzato = Date.UtcNow, .rifOrdine = Testo(Campo(i, "customerOrderRef")), .rifStrategia = rifStrategia}
        If m.stato <> "OPEN" Then errore = "MARKET_NOT_OPEN_FOR_BETTING" : Return o
        If Not m.runners.Any(Function(r) r.id = o.selezione AndAlso r.stato = "ACTIVE") Then errore = "INVALID_RUNNER" : Return o
        If o.lato <> "BACK" AndAlso o.lato <> "LAY" Then errore = "INVALID_BACK_LAY_COMBINATION" : Return o
        If o.tipo = "LIMIT" Then
            o.importo = Math.Round(Num(Campo(limite, "size")), 2)
            o.prezzo = Num(Campo(limite, "price"))
            o.persistenza = If(Testo(Campo(limite, "persistenceType")), "LAPSE")
            If o.persistenza = "" Then o.persistenza = "LAPSE"
            If o.importo <= 0 Then errore = "INVALID_BET_SIZE" : Return o
            If Not QuotaValida(o.prezzo) Then errore = "INVALID_ODDS" : Return o
            If o.persistenza = "MARKET_ON_CLOSE" AndAlso Not m.bsp Then errore = "INVALID_PERSISTENCE_TYPE" : Return o
        ElseIf o.tipo = "LIMIT_ON_CLOSE" OrElse o.tipo = "MARKET_ON_CLOSE" Then
            If Not m.bsp Then errore = "MARKET_NOT_OPEN_FOR_BSP_BETTING" : Return o
            o.responsabilita = Math.Round(Num(Campo(chiusura, "liability")), 2)
            o.importo = o.responsabilita
            o.prezzo = Num(Campo(chiusura, "price"))
            o.persistenza = "MARKET_ON_CLOSE"
            If o.responsabilita <= 0 Then errore = "INVALID_BET_SIZE" : Return o
            If o.tipo = "LIMIT_ON_CLOSE" AndAlso Not QuotaValida(o.prezzo) Then errore = "INVALID_ODDS" : Return o
        Else
            errore = "INVALID_BID_TYPE" : Return o
        End If
        Return o
    End Function

    Private Function ReportPiazzato(o As Ordine, istruzione As JToken) As JObject
        Return New JObject From {{"status", "SUCCESS"}, {"instruction", istruzione}, {"betId", o.betId}, {"placedDate", o.piazzato},
            {"averagePriceMatched", o.PrezzoMedio}, {"sizeMatched", o.Abbinato}, {"orderStatus", o.Stato}}
    End Function

    Private Function IstruzioneJson(o As Ordine) As JObject
        Dim j As New JObject From {{"selectionId", o.selezione}, {"handicap", o.handicap}, {"side", o.lato}, {"orderType", o.tipo}}
        If o.tipo = "LIMIT" Then
            j("limitOrder") = New JObject From {{"size", o.importo}, {"price", o.prezzo}, {"persistenceType", o.persistenza}}
        Else
            j(If(o.tipo = "LIMIT_ON_CLOSE", "limitOnCloseOrder", "marketOnCloseOrder")) = New JObject From {{"liability", o.responsabilita}, {"price", o.prezzo}}
        End If
        If o.rifOrdine <> "" Then j("customerOrderRef") = o.rifOrdine
        Return j
    End Function

    Private Function Piazza(p As JObject) As JObject
        Dim m As Mercato = Dati.Mercato(Testo(Campo(p, "marketId")))
        Dim istruzioni = If(TryCast(Campo(p, "instructions"), JArray), New JArray)
        Dim risultato As New JObject From {{"marketId", Testo(Campo(p, "marketId"))}}
        If Testo(Campo(p, "customerRef")) <> "" Then risultato("customerRef") = Testo(Campo(p, "customerRef"))
        Dim nuovi As New List(Of Ordine), errori As New List(Of String), errore As String = Nothing
        For Each i In istruzioni
            errore = If(m Is Nothing, "INVALID_RUNNER", Nothing)
            Dim o As Ordine = If(m Is Nothing, Nothing, NuovoOrdine(m, i, Testo(Campo(p, "customerStrategyRef")), errore))
            nuovi.Add(o)
            errori.Add(errore)
        Next
        Dim generale As String = If(m Is Nothing, "INVALID_MARKET_ID", If(errori.Contains("MARKET_NOT_OPEN_FOR_BETTING"), "MARKET_NOT_OPEN_FOR_BETTING", "BET_ACTION_ERROR"))
        If istruzioni.Count = 0 Then generale = "INVALID_ORDER" : errori.Add("ERROR_IN_ORDER")
        If errori.All(Function(e) e Is Nothing) Then
            ' Fondi: l'esposizione con i nuovi ordini non può superare il saldo.
            Dati.Ordini.AddRange(nuovi)
            If Dati.Esposizione() > Dati.D.saldo Then
                Dati.Ordini.RemoveAll(Function(o) nuovi.Contains(o))
                generale = "INSUFFICIENT_FUNDS"
                errori = nuovi.Select(Function(o) "INSUFFICIENT_FUNDS").ToList()
            End If
        End If
        If errori.Any(Function(e) e IsNot Nothing) Then
            ' placeOrders è atomico: se un'istruzione fallisce non si piazza nessun ordine.
            risultato.Merge(Esito(0, 1, generale))
            risultato("instructionReports") = New JArray(istruzioni.Select(Function(i, k) New JObject From {{"status", "FAILURE"},
                {"errorCode", If(errori(k), "RELATED_ACTION_FAILED")}, {"instruction", If(nuovi(k) Is Nothing, i, IstruzioneJson(nuovi(k)))}}))
            Return risultato
        End If
        For k As Integer = 0 To nuovi.Count - 1
            Dim o As Ordine = nuovi(k), lim = Campo(istruzioni(k), "limitOrder")
            If o.tipo <> "LIMIT" Then Continue For
            If Testo(Campo(lim, "timeInForce")) = "FILL_OR_KILL" Then
                Dim minimo As Decimal = Num(Campo(lim, "minFillSize"))
                Dati.Abbina(o, If(minimo > 0, minimo, o.importo))
                o.scaduto += o.Rimanente
            Else
                Dati.Abbina(o)
            End If
        Next
        risultato.Merge(Esito(1, 1, Nothing))
        risultato("instructionReports") = New JArray(nuovi.Select(Function(o) ReportPiazzato(o, IstruzioneJson(o))))
        Flusso.Cambiato(m)
        Return risultato
    End Function

    Private Function Annulla(p As JObject) As JObject
        Dim idMercato As String = Testo(Campo(p, "marketId"))
        Dim istruzioni = If(TryCast(Campo(p, "instructions"), JArray), New JArray)
        Dim adesso As Date = Date.UtcNow
        Dim reports As New JArray
        Dim toccati As New HashSet(Of Mercato)
        If istruzioni.Count = 0 Then
            ' Senza istruzioni si annulla tutto il non abbinato del mercato (o di tutti i mercati).
            istruzioni = New JArray(Dati.Ordini.Where(Function(o) o.Rimanente > 0 AndAlso o.tipo = "LIMIT" AndAlso (idMercato = "" OrElse o.M.id = idMercato)).Select(Function(o) New JObject From {{"betId", o.betId}}))
        End If
        Dim ok As Integer = 0
        For Each i In istruzioni
            Dim o As Ordine = Dati.Ordini.Find(Function(x) x.betId = Testo(Campo(i, "betId")) AndAlso (idMercato = "" OrElse x.M.id = idMercato))
            Dim r As New JObject
            If o Is Nothing OrElse o.Rimanente <= 0 OrElse o.tipo <> "LIMIT" Then
                r("status") = "FAILURE" : r("errorCode") = If(o Is Nothing, "INVALID_BET_ID", "BET_TAKEN_OR_LAPSED")
            Else
                Dim riduzione As Decimal = Num(Campo(i, "sizeReduction"))
                Dim quanto As Decimal = If(riduzione > 0, Math.Min(riduzione, o.Rimanente), o.Rimanente)
                o.annullato += quanto
                o.annullatoIl = adesso
                r("status") = "SUCCESS" : r("sizeCancelled") = quanto : r("cancelledDate") = adesso
                toccati.Add(o.M)
                ok += 1
            End If
            r("instruction") = i
            reports.Add(r)
        Next
        Dim risultato As JObject = Esito(ok, istruzioni.Count, "BET_ACTION_ERROR")
        risultato("marketId") = idMercato
        risultato("instructionReports") = reports
        For Each m In toccati
            Flusso.Cambiato(m)
        Next
        Return risultato
    End Function

    Private Function Sostituisci(p As JObject) As JObject
        Dim m As Mercato = Dati.Mercato(Testo(Campo(p, "marketId")))
        Dim istruzioni = If(TryCast(Campo(p, "instructions"), JArray), New JArray)
        Dim adesso As Date = Date.UtcNow
        Dim reports As New JArray
        Dim ok As Integer = 0
        For Each i In istruzioni
            Dim vecchio As Ordine = Dati.Ordini.Find(Function(x) x.betId = Testo(Campo(i, "betId")) AndAlso x.M Is m)
            Dim nuovaQuota As Decimal = Num(Campo(i, "newPrice"))
            Dim r As New JObject
            If vecchio Is Nothing OrElse vecchio.Rimanente <= 0 OrElse vecchio.tipo <> "LIMIT" OrElse m.stato <> "OPEN" OrElse Not QuotaValida(nuovaQuota) Then
                r("status") = "FAILURE"
                r("errorCode") = If(vecchio Is Nothing, "INVALID_BET_ID", If(vecchio.Rimanente <= 0, "BET_TAKEN_OR_LAPSED", If(m.stato <> "OPEN", "MARKET_NOT_OPEN_FOR_BETTING", "INVALID_ODDS")))
            Else
                Dim resto As Decimal = vecchio.Rimanente
                vecchio.annullato += resto
                vecchio.annullatoIl = adesso
                Dim nuovo As New Ordine With {.betId = Dati.NuovoBetId(), .M = m, .selezione = vecchio.selezione, .handicap = vecchio.handicap, .lato = vecchio.lato,
                    .prezzo = nuovaQuota, .importo = resto, .persistenza = vecchio.persistenza, .piazzato = adesso, .rifOrdine = vecchio.rifOrdine, .rifStrategia = vecchio.rifStrategia}
                Dati.Ordini.Add(nuovo)
                Dati.Abbina(nuovo)
                r("status") = "SUCCESS"
                r("cancelInstructionReport") = New JObject From {{"status", "SUCCESS"}, {"instruction", New JObject From {{"betId", vecchio.betId}}}, {"sizeCancelled", resto}, {"cancelledDate", adesso}}
                r("placeInstructionReport") = ReportPiazzato(nuovo, IstruzioneJson(nuovo))
                ok += 1
            End If
            reports.Add(r)
        Next
        Dim risultato As JObject = Esito(ok, istruzioni.Count, "BET_ACTION_ERROR")
        risultato("marketId") = Testo(Campo(p, "marketId"))
        risultato("instructionReports") = reports
        If ok > 0 Then Flusso.Cambiato(m)
        Return risultato
    End Function

    Private Function Aggiorna(p As JObject) As JObject
        Dim idMercato As String = Testo(Campo(p, "marketId"))
        Dim istruzioni = If(TryCast(Campo(p, "instructions"), JArray), New JArray)
        Dim reports As New JArray
        Dim ok As Integer = 0
        For Each i In istruzioni
            Dim o As Ordine = Dati.Ordini.Find(Function(x) x.betId = Testo(Campo(i, "betId")) AndAlso x.M.id = idMercato)
            Dim nuova As String = Testo(Campo(i, "newPersistenceType"))
            Dim r As New JObject
            If o Is Nothing OrElse o.Rimanente <= 0 OrElse o.tipo <> "LIMIT" Then
                r("status") = "FAILURE" : r("errorCode") = If(o Is Nothing, "INVALID_BET_ID", "BET_TAKEN_OR_LAPSED")
            ElseIf (nuova <> "LAPSE" AndAlso nuova <> "PERSIST" AndAlso nuova <> "MARKET_ON_CLOSE") OrElse (nuova = "MARKET_ON_CLOSE" AndAlso Not o.M.bsp) Then
                r("status") = "FAILURE" : r("errorCode") = "INVALID_PERSISTENCE_TYPE"
            ElseIf nuova = o.persistenza Then
                r("status") = "FAILURE" : r("errorCode") = "NO_ACTION_REQUIRED"
            Else
                o.persistenza = nuova
                r("status") = "SUCCESS"
                ok += 1
                Flusso.Cambiato(o.M)
            End If
            r("instruction") = i
            reports.Add(r)
        Next
        Dim risultato As JObject = Esito(ok, istruzioni.Count, "BET_ACTION_ERROR")
        risultato("marketId") = idMercato
        risultato("instructionReports") = reports
        Return risultato
    End Function

#End Region

End Module
