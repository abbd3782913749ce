' Sostituto dello stream Exchange di Betfair (Exchange Stream API): righe JSON terminate da CRLF,
' autenticazione, sottoscrizioni a mercati e ordini, immagini iniziali, variazioni e heartbeat.
' Anche l'orologio del server: mercati che vanno in gioco o si chiudono, heartbeat delle API.
Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Class Sottoscrizione
    Public id As JToken
    Public filtro As JToken
    Public heartbeatMs As Integer = 5000
    Public ultimo As Date = Date.UtcNow
End Class

Public Class ClienteFlusso
    Public canale As NetworkStream
    Public idConnessione As String
    Public autenticato As Boolean
    Public mercati As Sottoscrizione
    Public ordini As Sottoscrizione
    Public chiuso As Boolean
End Class

' Ultimo stato di una selezione mandato agli iscritti, per calcolare le variazioni.
Public Class Foto
    Public atb, atl, trd As Dictionary(Of Decimal, Decimal)
    Public ltp, tv As Decimal
End Class

Public Module Flusso

    Private Clienti As New List(Of ClienteFlusso)
    Private Fotografie As New Dictionary(Of String, Foto)
    Private FotoMercato As New Dictionary(Of String, String)
    Private Clk As Long = 1000

    Public Sub Servi(c As TcpClient, s As NetworkStream)
        Dim cl As New ClienteFlusso With {.canale = s, .idConnessione = "002-" & Guid.NewGuid().ToString("N").Substring(0, 12)}
        Dim lettore As New StreamReader(s, New UTF8Encoding(False))
        SyncLock Dati.Blocco
            Clienti.Add(cl)
            Invia(cl, New JObject From {{"op", "connection"}, {"connectionId", cl.idConnessione}})
        End SyncLock
        Dim riga As String = "{" & lettore.ReadLine()
        Do While riga IsNot Nothing AndAlso Not cl.chiuso
            If riga.Trim() <> "" Then
                Console.WriteLine("stream " & riga)
                SyncLock Dati.Blocco
                    Messaggio(cl, JObject.Parse(riga))
                End SyncLock
            End If
            riga = lettore.ReadLine()
        Loop
        SyncLock Dati.Blocco
            Clienti.Remove(cl)
        End SyncLock
    End Sub

    Private Sub Invia(cl As ClienteFlusso, j As JObject)
        Try
            Dim b() As Byte = Encoding.UTF8.GetBytes(j.ToString(Formatting.None) & vbCrLf)
            cl.canale.Write(b, 0, b.Length)
            cl.canale.Flush()
        Catch ex As Exception
            cl.chiuso = True
        End Try
    End Sub

    Private Sub Stato(cl As ClienteFlusso, id As JToken, Optional errore As String = Nothing)
        Dim j As New JObject From {{"op", "status"}, {"id", id}, {"statusCode", If(errore Is Nothing, "SUCCESS", "FAILURE")}, {"connectionClosed", errore IsNot Nothing}, {"connectionId", cl.idConnessione}}
        If errore IsNot Nothing Then j("errorCode") = errore : j("errorMessage") = errore
        Invia(cl, j)
        If errore IsNot Nothing Then cl.chiuso = True : cl.canale.Close()
    End Sub

    Private Sub Messaggio(cl As ClienteFlusso, j As JObject)
        Dim op As String = Scambio.Testo(j("op"))
        Dim id As JToken = If(j("id"), New JValue(0))
        If op = "authentication" Then
            Dim sessione As String = Scambio.Testo(j("session"))
            ' Only the session token is checked against the logged-in sessions and the appKey is
            ' never looked at, whereas the stream also rejects an unknown app key.
            cl.autenticato = Dati.Sessioni.Contains(sessione)
            Stato(cl, id, If(cl.autenticato, Nothing, If(sessione = "", "NO_SESSION", "INVALID_SESSION_INFORMATION")))
        ElseIf Not cl.autenticato Then
            Stato(cl, id, "NOT_AUTHORIZED")
        ElseIf op = "heartbeat" Then
            Stato(cl, id)
        ElseIf op = "marketSubscription" Then
            ' The marketDataFilter and conflateMs sent with the subscription are ignored. Images
            ' and changes always carry every ladder, traded and projected field at up to 10
            ' levels, while the stream sends only the requested fields and depth.
            cl.mercati = New Sottoscrizione With {.id = id, .filtro = j("marketFilter"), .heartbeatMs = HeartbeatMs(j)}
            Stato(cl, id)
            Dim mc As New JArray(Dati.D.mercati.Where(Function(m) PassaFlusso(m, cl.mercati.filtro)).Select(Function(m) ImmagineMercato(m)))
            Invia(cl, Cambio("mcm", cl.mercati, "SUB_IMAGE", "mc", mc))
        ElseIf op = "orderSubscription" Then
            ' Everything in the order subscription except heartbeatMs is ignored, including
            ' orderFilter and segmentationEnabled. The image covers every market that has
            ' unsettled orders of the account.
            cl.ordini = New Sottoscrizione With {.id = id, .heartbeatMs = HeartbeatMs(j)}
            Stato(cl, id)
            Dim oc As New JArray(Dati.Ordini.Where(Function(o) Not o.liquidato).Select(Function(o) o.M).Distinct().Select(Function(m) OrdiniMercato(m)))
            Invia(cl, Cambio("ocm", cl.ordini, "SUB_IMAGE", "oc", oc))
        Else
            Stato(cl, id, "INVALID_REQUEST")
        End If
    End Sub

    Private Function HeartbeatMs(j As JObject) As Integer
        Dim n As Decimal = Scambio.Num(j("heartbeatMs"))
        Return If(n > 0, CInt(n), 5000)
    End Function

    Private Function Epoca(d As Date) As Long
        Return CLng((d - New Date(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)).TotalMilliseconds)
    End Function

    Private Function Cambio(op As String, s As Sottoscrizione, ct As String, chiave As String, elenco As JArray) As JObject
        Clk += 1
        s.ultimo = Date.UtcNow
        ' One clk counter serves every subscription of every client, and no initialClk goes with
        ' the image. A client therefore cannot resume a subscription from a clk as it can on the
        ' real stream.
        Dim j As New JObject From {{"op", op}, {"id", s.id}, {"clk", Clk.ToString()}, {"pt", Epoca(Date.UtcNow)}}
        If ct IsNot Nothing Then j("ct") = ct
        If elenco IsNot Nothing Then j(chiave) = elenco
        Return j
    End Function

    Private Function PassaFlusso(m As Mercato, f As JToken) As Boolean
        Dim fuori = Function(nome As String, valore As String) Scambio.Lista(f, nome) IsNot Nothing AndAlso Not Scambio.Lista(f, nome).Contains(valore)
        If fuori("marketIds", m.id) OrElse fuori("eventTypeIds", m.Ev.sport) OrElse fuori("eventIds", m.evento) OrElse fuori("marketTypes", m.tipo) OrElse
           fuori("countryCodes", m.Ev.paese) OrElse fuori("venues", m.Ev.luogo) Then Return False
        If Scambio.Campo(f, "bspMarket") IsNot Nothing AndAlso Scambio.Vero(Scambio.Campo(f, "bspMarket")) <> m.bsp Then Return False
        If Scambio.Campo(f, "turnInPlayEnabled") IsNot Nothing AndAlso Scambio.Vero(Scambio.Campo(f, "turnInPlayEnabled")) <> m.inGioco Then Return False
        Return True
    End Function

#Region "mercati"

    Private Function Definizione(m As Mercato) As JObject
        ' betDelay stays 0 even once InCorso is true, whereas Betfair sets a delay on in-play
        ' markets. numberOfActiveRunners counts every runner whatever its status, and hc and
        ' adjustmentFactor are always 0.
        Dim j As New JObject From {{"status", m.stato}, {"inPlay", m.InCorso}, {"betDelay", 0}, {"bspMarket", m.bsp}, {"bspReconciled", m.stato = "CLOSED"},
            {"complete", True}, {"crossMatching", False}, {"runnersVoidable", False}, {"persistenceEnabled", True}, {"turnInPlayEnabled", m.inGioco},
            {"discountAllowed", True}, {"marketBaseRate", Dati.D.commissione}, {"eventId", m.evento}, {"eventTypeId", m.Ev.sport}, {"marketType", m.tipo},
            {"marketTime", m.inizio}, {"openDate", m.Ev.inizio}, {"suspendTime", m.inizio}, {"bettingType", "ODDS"}, {"numberOfActiveRunners", m.runners.Count},
            {"numberOfWinners", m.vincitori}, {"countryCode", m.Ev.paese}, {"timezone", m.Ev.fuso}, {"regulators", New JArray("MR_INT")}, {"version", m.versione},
            {"runners", New JArray(m.runners.Select(Function(r) New JObject From {{"id", r.id}, {"sortPriority", r.ordine}, {"status", r.stato}, {"hc", 0}, {"adjustmentFactor", 0}}))}}
        If m.Ev.luogo IsNot Nothing Then j("venue") = m.Ev.luogo
        Return j
    End Function

    Private Function FotoAttuale(m As Mercato, r As Selezione) As Foto
        Return New Foto With {.atb = New Dictionary(Of Decimal, Decimal)(Dati.Libro(m, r, True)), .atl = New Dictionary(Of Decimal, Decimal)(Dati.Libro(m, r, False)),
                              .trd = New Dictionary(Of Decimal, Decimal)(r.trd), .ltp = r.ultima, .tv = r.tv}
    End Function

    Private Function Coppie(d As Dictionary(Of Decimal, Decimal)) As JArray
        Return New JArray(d.Select(Function(x) New JArray(x.Key, x.Value)))
    End Function

    Private Function Posizioni(d As Dictionary(Of Decimal, Decimal), perPuntare As Boolean) As List(Of Decimal())
        ' Depth is fixed at 10 levels whatever ladderLevels was asked for. bdatb and bdatl are
        ' copies of batb and batl, so no virtual prices appear.
        Dim l = d.Where(Function(x) x.Value > 0).OrderBy(Function(x) If(perPuntare, -x.Key, x.Key)).Take(10)
        Return l.Select(Function(x, i) New Decimal() {i, x.Key, x.Value}).ToList()
    End Function

    Private Function ImmagineMercato(m As Mercato) As JObject
        Dim rc As New JArray
        For Each r In m.runners
            Dim f As Foto = FotoAttuale(m, r)
            Dim batb As New JArray(Posizioni(f.atb, True).Select(Function(x) New JArray(CInt(x(0)), x(1), x(2)))), batl As New JArray(Posizioni(f.atl, False).Select(Function(x) New JArray(CInt(x(0)), x(1), x(2))))
            Dim j As New JObject From {{"id", r.id}, {"atb", Coppie(f.atb)}, {"atl", Coppie(f.atl)}, {"batb", batb}, {"batl", batl}, {"bdatb", batb.DeepClone()},
                {"bdatl", batl.DeepClone()}, {"trd", Coppie(f.trd)}, {"tv", f.tv}}
            If f.ltp > 0 Then j("ltp") = f.ltp
            ' Near and far projected prices both get the one fixed sp from the data, whereas the
            ' stream sends them as two separately computed values.
            If m.bsp Then j("spn") = r.sp : j("spf") = r.sp
            rc.Add(j)
        Next
        Return New JObject From {{"id", m.id}, {"img", True}, {"tv", m.Abbinato}, {"marketDefinition", Definizione(m)}, {"rc", rc}}
    End Function

    Private Function Differenza(vecchio As Dictionary(Of Decimal, Decimal), nuovo As Dictionary(Of Decimal, Decimal)) As JArray
        Dim d As New JArray
        For Each x In nuovo
            If Not vecchio.ContainsKey(x.Key) OrElse vecchio(x.Key) <> x.Value Then d.Add(New JArray(x.Key, x.Value))
        Next
        For Each x In vecchio.Where(Function(v) Not nuovo.ContainsKey(v.Key))
            d.Add(New JArray(x.Key, 0))
        Next
        Return d
    End Function

    Private Function DifferenzaPosizioni(vecchio As List(Of Decimal()), nuovo As List(Of Decimal())) As JArray
        Dim d As New JArray
        For i As Integer = 0 To Math.Max(vecchio.Count, nuovo.Count) - 1
            If i >= nuovo.Count Then
                d.Add(New JArray(i, 0, 0))
            ElseIf i >= vecchio.Count OrElse vecchio(i)(1) <> nuovo(i)(1) OrElse vecchio(i)(2) <> nuovo(i)(2) Then
                d.Add(New JArray(i, nuovo(i)(1), nuovo(i)(2)))
            End If
        Next
        Return d
    End Function

    Private Function ChiaveDefinizione(m As Mercato) As String
        Return m.stato & "|" & m.InCorso & "|" & m.versione
    End Function

    ''' <summary>Fissa lo stato di partenza di ogni mercato, da cui si calcolano le variazioni.</summary>
    Public Sub Inizializza()
        For Each m In Dati.D.mercati
            FotoMercato(m.id) = ChiaveDefinizione(m)
            For Each r In m.runners
                Fotografie(m.id & "|" & r.id) = FotoAttuale(m, r)
            Next
        Next
    End Sub

    ''' <summary>Manda agli iscritti le variazioni del mercato (quote, scambiato, definizione) e dei suoi ordini.</summary>
    Public Sub Cambiato(m As Mercato)
        Dim rc As New JArray
        For Each r In m.runners
            Dim chiave As String = m.id & "|" & r.id
            Dim v As Foto = Fotografie(chiave), n As Foto = FotoAttuale(m, r)
            Dim j As New JObject From {{"id", r.id}}
            Dim atb = Differenza(v.atb, n.atb), atl = Differenza(v.atl, n.atl), trd = Differenza(v.trd, n.trd)
            If atb.Count > 0 Then j("atb") = atb : j("batb") = DifferenzaPosizioni(Posizioni(v.atb, True), Posizioni(n.atb, True)) : j("bdatb") = j("batb").DeepClone()
            If atl.Count > 0 Then j("atl") = atl : j("batl") = DifferenzaPosizioni(Posizioni(v.atl, False), Posizioni(n.atl, False)) : j("bdatl") = j("batl").DeepClone()
            If trd.Count > 0 Then j("trd") = trd : j("tv") = n.tv
            If n.ltp <> v.ltp Then j("ltp") = n.ltp
            If j.Count > 1 Then rc.Add(j)
            Fotografie(chiave) = n
        Next
        Dim mc As New JObject From {{"id", m.id}}
        If FotoMercato(m.id) <> ChiaveDefinizione(m) Then mc("marketDefinition") = Definizione(m)
        FotoMercato(m.id) = ChiaveDefinizione(m)
        If rc.Count > 0 Then mc("tv") = m.Abbinato : mc("rc") = rc
        Dim conOrdini As Boolean = Dati.Ordini.Any(Function(o) o.M Is m)
        For Each cl In Clienti.ToList()
            If cl.mercati IsNot Nothing AndAlso mc.Count > 1 AndAlso PassaFlusso(m, cl.mercati.filtro) Then
                Invia(cl, Cambio("mcm", cl.mercati, Nothing, "mc", New JArray(mc.DeepClone())))
            End If
            If cl.ordini IsNot Nothing AndAlso conOrdini Then Invia(cl, Cambio("ocm", cl.ordini, Nothing, "oc", New JArray(OrdiniMercato(m))))
        Next
    End Sub

#End Region

#Region "ordini"

    Private Function OrdiniMercato(m As Mercato) As JObject
        Dim orc As New JArray
        For Each g In Dati.Ordini.Where(Function(o) o.M Is m).GroupBy(Function(o) o.selezione)
            Dim visibili = g.Where(Function(o) Not o.liquidato).ToList()
            Dim abbinati = Function(lato As String) New JArray(visibili.Where(Function(o) o.lato = lato).SelectMany(Function(o) o.abbinamenti).GroupBy(Function(a) a.prezzo).Select(
                Function(p) New JArray(p.Key, p.Sum(Function(a) a.importo))))
            ' Every orc entry is sent with fullImage true and all unsettled orders of that
            ' selection, even in change messages from Cambiato. The stream normally sends only the
            ' orders that changed.
            orc.Add(New JObject From {{"id", g.Key}, {"fullImage", True}, {"uo", New JArray(visibili.Select(Function(o) OrdineFlusso(o)))},
                                      {"mb", abbinati("BACK")}, {"ml", abbinati("LAY")}})
        Next
        Dim j As New JObject From {{"id", m.id}, {"fullImage", True}, {"orc", orc}}
        If m.stato = "CLOSED" Then j("closed") = True
        Return j
    End Function

    Private Function OrdineFlusso(o As Ordine) As JObject
        Dim j As New JObject From {{"id", o.betId}, {"p", o.prezzo}, {"s", o.importo}, {"side", If(o.lato = "BACK", "B", "L")},
            {"status", If(o.Stato = "EXECUTABLE", "E", "EC")}, {"pt", If(o.persistenza = "PERSIST", "P", If(o.persistenza = "LAPSE", "L", "MOC"))},
            {"ot", If(o.tipo = "LIMIT", "L", If(o.tipo = "LIMIT_ON_CLOSE", "LOC", "MOC"))}, {"pd", Epoca(o.piazzato)}, {"avp", o.PrezzoMedio},
            {"sm", o.Abbinato}, {"sr", o.Rimanente}, {"sl", o.scaduto}, {"sc", o.annullato}, {"sv", 0}, {"rfo", o.rifOrdine}, {"rfs", o.rifStrategia}, {"rc", "REG_GGC"}, {"rac", ""}}
        If o.UltimoAbbinamento.HasValue Then j("md") = Epoca(o.UltimoAbbinamento.Value)
        If o.annullatoIl.HasValue Then j("cd") = Epoca(o.annullatoIl.Value)
        If o.tipo <> "LIMIT" Then j("bsp") = o.responsabilita
        Return j
    End Function

#End Region

    ''' <summary>
    ''' Ogni secondo: mercati che vanno in gioco o si liquidano, heartbeat delle API scaduto (si
    ''' annulla il non abbinato), heartbeat dello stream verso gli iscritti fermi da heartbeatMs.
    ''' </summary>
    Public Sub Orologio()
        Do
            Threading.Thread.Sleep(1000)
            Try
                Passo()
            Catch ex As Exception
                Console.WriteLine(ex.ToString())
            End Try
        Loop
    End Sub

    Private Sub Passo()
        SyncLock Dati.Blocco
            Dim adesso As Date = Date.UtcNow
            For Each m In Dati.D.mercati
                If m.stato <> "CLOSED" AndAlso m.chiusura.HasValue AndAlso m.chiusura.Value <= adesso Then
                    Dati.Liquida(m)
                    Cambiato(m)
                ElseIf FotoMercato(m.id) <> ChiaveDefinizione(m) Then
                    ' Il mercato va in gioco: il non abbinato con persistenza LAPSE scade.
                    For Each o In Dati.Ordini.Where(Function(x) x.M Is m AndAlso m.InCorso AndAlso x.tipo = "LIMIT" AndAlso x.persistenza = "LAPSE" AndAlso x.Rimanente > 0)
                        o.scaduto += o.Rimanente
                    Next
                    ' Only LAPSE orders change at the turn in play. Orders with persistence
                    ' MARKET_ON_CLOSE stay as unmatched LIMIT bets here, whereas Betfair turns
                    ' them into starting-price bets when the market goes in play.
                    m.versione += 1
                    Cambiato(m)
                End If
            Next
            If Scambio.ScadenzaHeartbeat.HasValue AndAlso Scambio.ScadenzaHeartbeat.Value <= adesso Then
                Scambio.ScadenzaHeartbeat = Nothing
                Dim aperti = Dati.Ordini.Where(Function(o) o.tipo = "LIMIT" AndAlso o.Rimanente > 0).ToList()
                For Each o In aperti
                    o.annullato += o.Rimanente
                    o.annullatoIl = adesso
                Next
                If aperti.Count > 0 Then Scambio.AzioneHeartbeat = "ALL_BETS_CANCELLED"
                For Each m In aperti.Select(Function(o) o.M).Distinct()
                    Cambiato(m)
                Next
            End If
            For Each cl In Clienti.ToList()
                For Each s In {cl.mercati, cl.ordini}
                    If s IsNot Nothing AndAlso (adesso - s.ultimo).TotalMilliseconds >= s.heartbeatMs Then
                        Invia(cl, Cambio(If(s Is cl.mercati, "mcm", "ocm"), s, "HEARTBEAT", Nothing, Nothing))
                    End If
                Next
            Next
        End SyncLock
    End Sub

End Module
