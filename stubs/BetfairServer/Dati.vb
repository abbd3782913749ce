' Sostituto dei server di Betfair: i dati dell'exchange (conto, sport, eventi, mercati, quote,
' ordini, e la sezione del server risultati) letti da dati.json accanto al programma, e lo stato
' che cambia con le richieste.
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Class DatiExchange
    Public Property utente As String
    Public Property password As String
    Public Property nome As String
    Public Property cognome As String
    Public Property paese As String
    Public Property valuta As String
    Public Property saldo As Decimal
    Public Property commissione As Decimal
    Public Property cambi As Dictionary(Of String, Decimal)
    Public Property sport As List(Of Sport)
    Public Property competizioni As List(Of Competizione)
    Public Property eventi As List(Of Evento)
    Public Property mercati As List(Of Mercato)
    Public Property risultati As JObject
End Class

Public Class Sport
    Public Property id As String
    Public Property nome As String
End Class

Public Class Competizione
    Public Property id As String
    Public Property nome As String
    Public Property regione As String
End Class

Public Class Evento
    Public Property id As String
    Public Property nome As String
    Public Property sport As String
    Public Property competizione As String
    Public Property paese As String
    Public Property fuso As String
    Public Property luogo As String
    Public Property inizioMinuti As Integer
    <JsonIgnore> Public Property inizio As Date
End Class

Public Class Mercato
    Public Property id As String
    Public Property nome As String
    Public Property evento As String
    Public Property tipo As String
    Public Property vincitori As Integer
    Public Property inGioco As Boolean
    Public Property bsp As Boolean
    Public Property inizioMinuti As Integer
    Public Property chiusuraMinuti As Double?
    Public Property vincitore As Long
    Public Property runners As List(Of Selezione)
    <JsonIgnore> Public Property Ev As Evento
    <JsonIgnore> Public Property inizio As Date
    <JsonIgnore> Public Property chiusura As Date?
    <JsonIgnore> Public Property stato As String = "OPEN"
    <JsonIgnore> Public Property versione As Long = 1
    <JsonIgnore> Public Property ultimoAbbinamento As Date?

    Public ReadOnly Property InCorso As Boolean
        Get
            Return inGioco AndAlso stato = "OPEN" AndAlso Date.UtcNow >= inizio
        End Get
    End Property

    Public ReadOnly Property Abbinato As Decimal
        Get
            Return runners.Sum(Function(r) r.tv)
        End Get
    End Property
End Class

Public Class Selezione
    Public Property id As Long
    Public Property nome As String
    Public Property ordine As Integer
    Public Property punta As List(Of Decimal())
    Public Property banca As List(Of Decimal())
    Public Property scambiato As List(Of Decimal())
    Public Property ultima As Decimal
    Public Property sp As Decimal
    Public Property metadati As JObject
    ' Offerte degli altri utenti: disponibili per puntare (punta) e per bancare (banca), prezzo -> importo.
    <JsonIgnore> Public Property dispPunta As New SortedDictionary(Of Decimal, Decimal)
    <JsonIgnore> Public Property dispBanca As New SortedDictionary(Of Decimal, Decimal)
    <JsonIgnore> Public Property trd As New SortedDictionary(Of Decimal, Decimal)
    <JsonIgnore> Public Property stato As String = "ACTIVE"

    Public ReadOnly Property tv As Decimal
        Get
            Return trd.Values.Sum()
        End Get
    End Property
End Class

Public Class Abbinamento
    Public Property matchId As String
    Public Property prezzo As Decimal
    Public Property importo As Decimal
    Public Property data As Date
End Class

Public Class Ordine
    Public Property betId As String
    Public Property M As Mercato
    Public Property selezione As Long
    Public Property handicap As Decimal
    Public Property lato As String
    Public Property tipo As String = "LIMIT"
    Public Property prezzo As Decimal
    Public Property importo As Decimal
    Public Property responsabilita As Decimal
    Public Property persistenza As String = "LAPSE"
    Public Property piazzato As Date
    Public Property annullato As Decimal
    Public Property scaduto As Decimal
    Public Property annullatoIl As Date?
    Public Property rifOrdine As String = ""
    Public Property rifStrategia As String = ""
    Public Property abbinamenti As New List(Of Abbinamento)
    Public Property liquidato As Boolean
    Public Property liquidatoIl As Date?
    Public Property profitto As Decimal
    Public Property esito As String

    Public ReadOnly Property Abbinato As Decimal
        Get
            Return abbinamenti.Sum(Function(a) a.importo)
        End Get
    End Property

    Public ReadOnly Property PrezzoMedio As Decimal
        Get
            If Abbinato = 0 Then Return 0
            Return Math.Round(abbinamenti.Sum(Function(a) a.importo * a.prezzo) / Abbinato, 2)
        End Get
    End Property

    Public ReadOnly Property Rimanente As Decimal
        Get
            If liquidato Then Return 0
            If tipo <> "LIMIT" Then Return If(abbinamenti.Count = 0 AndAlso scaduto = 0, importo, 0)
            Return importo - Abbinato - annullato - scaduto
        End Get
    End Property

    Public ReadOnly Property Stato As String
        Get
            Return If(Rimanente > 0, "EXECUTABLE", "EXECUTION_COMPLETE")
        End Get
    End Property

    Public ReadOnly Property UltimoAbbinamento As Date?
        Get
            If abbinamenti.Count = 0 Then Return Nothing
            Return abbinamenti.Max(Function(a) a.data)
        End Get
    End Property

    ''' <summary>Esito dell'ordine abbinato se vince la selezione vincente.</summary>
    Public Function Risultato(vincente As Long) As Decimal
        Dim r As Decimal = 0
        For Each a In abbinamenti
            Dim vinta As Decimal = a.importo * (a.prezzo - 1)
            If lato = "BACK" Then
                r += If(selezione = vincente, vinta, -a.importo)
            Else
                r += If(selezione = vincente, -vinta, a.importo)
            End If
        Next
        Return r
    End Function
End Class

Public Module Dati

    Public Blocco As New Object
    Public D As DatiExchange
    Public Ordini As New List(Of Ordine)
    Public Sessioni As New HashSet(Of String)
    Public UltimoAccesso As Date?
    ''' <summary>
    ''' Bet and match ids restart from these fixed values every time the program starts, so the
    ''' first bet is always 300000000002 and ids repeat across runs, unlike Betfair's, which stay
    ''' unique.
    ''' </summary>
    Private ProssimoBetId As Long = 300000000001
    Private ProssimoMatchId As Long = 500000001

    Public Sub Carica(percorso As String)
        D = JsonConvert.DeserializeObject(Of DatiExchange)(IO.File.ReadAllText(percorso))
        Dim adesso As Date = Date.UtcNow
        For Each e In D.eventi
            e.inizio = adesso.AddMinutes(e.inizioMinuti)
        Next
        For Each m In D.mercati
            m.Ev = D.eventi.First(Function(e) e.id = m.evento)
            m.inizio = adesso.AddMinutes(m.inizioMinuti)
            If m.chiusuraMinuti.HasValue Then m.chiusura = adesso.AddMinutes(m.chiusuraMinuti.Value)
            For Each r In m.runners
                For Each l In If(r.punta, New List(Of Decimal()))
                    r.dispPunta(l(0)) = l(1)
                Next
                For Each l In If(r.banca, New List(Of Decimal()))
                    r.dispBanca(l(0)) = l(1)
                Next
                For Each l In If(r.scambiato, New List(Of Decimal()))
                    r.trd(l(0)) = l(1)
                Next
            Next
        Next
    End Sub

    Public Function Mercato(id As String) As Mercato
        Return D.mercati.Find(Function(m) m.id = id)
    End Function

    Public Function NuovoBetId() As String
        ProssimoBetId += 1
        Return ProssimoBetId.ToString()
    End Function

    Public Function NuovoMatchId() As String
        ProssimoMatchId += 1
        Return ProssimoMatchId.ToString()
    End Function

    ''' <summary>
    ''' Quote del libro come le vede l'utente: le offerte degli altri più gli ordini non abbinati
    ''' del conto (un ordine di banca non abbinato si offre a chi punta, e viceversa).
    ''' </summary>
    Public Function Libro(m As Mercato, r As Selezione, perPuntare As Boolean) As SortedDictionary(Of Decimal, Decimal)
        Dim l As New SortedDictionary(Of Decimal, Decimal)(If(perPuntare, r.dispPunta, r.dispBanca))
        For Each o In Ordini.Where(Function(x) x.M Is m AndAlso x.selezione = r.id AndAlso x.tipo = "LIMIT" AndAlso x.Rimanente > 0 AndAlso x.lato = If(perPuntare, "LAY", "BACK"))
            l(o.prezzo) = If(l.ContainsKey(o.prezzo), l(o.prezzo), 0) + o.Rimanente
        Next
        Return l
    End Function

    ''' <summary>Livelli migliori prima: per puntare le quote più alte, per bancare le più basse.</summary>
    Public Function Migliori(l As SortedDictionary(Of Decimal, Decimal), perPuntare As Boolean) As List(Of KeyValuePair(Of Decimal, Decimal))
        Dim v = l.Where(Function(x) x.Value > 0).ToList()
        If perPuntare Then v.Reverse()
        Return v
    End Function

    ''' <summary>
    ''' Abbina un ordine LIMIT contro il libro: prima gli ordini opposti del conto a quel prezzo,
    ''' poi le offerte degli altri. Con un minimo (FILL_OR_KILL) abbina solo se il libro lo copre.
    ''' </summary>
    Public Sub Abbina(o As Ordine, Optional minimo As Decimal = 0)
        Dim r As Selezione = o.M.runners.First(Function(x) x.id = o.selezione)
        Dim punta As Boolean = o.lato = "BACK"
        Dim livelli = Migliori(Libro(o.M, r, punta), punta).Where(Function(x) If(punta, x.Key >= o.prezzo, x.Key <= o.prezzo)).ToList()
        If minimo > 0 AndAlso livelli.Sum(Function(x) x.Value) < minimo Then Return
        Dim adesso As Date = Date.UtcNow
        For Each liv In livelli
            Dim q As Decimal = liv.Key
            For Each opp In Ordini.Where(Function(x) x IsNot o AndAlso x.M Is o.M AndAlso x.selezione = r.id AndAlso x.tipo = "LIMIT" AndAlso x.lato <> o.lato AndAlso x.prezzo = q AndAlso x.Rimanente > 0).OrderBy(Function(x) x.piazzato).ToList()
                Dim s As Decimal = Math.Min(o.Rimanente, opp.Rimanente)
                If s <= 0 Then Exit For
                Dim idm As String = NuovoMatchId()
                opp.abbinamenti.Add(New Abbinamento With {.matchId = idm, .prezzo = q, .importo = s, .data = adesso})
                o.abbinamenti.Add(New Abbinamento With {.matchId = idm, .prezzo = q, .importo = s, .data = adesso})
                Scambia(o.M, r, q, s, adesso)
            Next
            Dim altri = If(punta, r.dispPunta, r.dispBanca)
            If o.Rimanente > 0 AndAlso altri.ContainsKey(q) AndAlso altri(q) > 0 Then
                Dim s As Decimal = Math.Min(o.Rimanente, altri(q))
                ' Liquidity taken from other users' offers is subtracted, and the level is dropped
                ' when it reaches zero. Unlike the live exchange, no other users arrive to refill
                ' it or to take the account's own resting offers.
                altri(q) -= s
                If altri(q) = 0 Then altri.Remove(q)
                o.abbinamenti.Add(New Abbinamento With {.matchId = NuovoMatchId(), .prezzo = q, .importo = s, .data = adesso})
                Scambia(o.M, r, q, s, adesso)
            End If
            If o.Rimanente <= 0 Then Exit For
        Next
    End Sub

    Private Sub Scambia(m As Mercato, r As Selezione, q As Decimal, s As Decimal, adesso As Date)
        r.trd(q) = If(r.trd.ContainsKey(q), r.trd(q), 0) + s
        r.ultima = q
        m.ultimoAbbinamento = adesso
    End Sub

    ''' <summary>
    ''' Esposizione del conto: per ogni mercato la perdita peggiore degli ordini abbinati, più la
    ''' responsabilità degli ordini non ancora abbinati.
    ''' </summary>
    Public Function Esposizione() As Decimal
        Dim totale As Decimal = 0
        For Each gruppo In Ordini.Where(Function(o) Not o.liquidato).GroupBy(Function(o) o.M)
            Dim peggiore As Decimal = gruppo.Key.runners.Min(Function(r) gruppo.Sum(Function(o) o.Risultato(r.id)))
            totale += Math.Max(0, -peggiore)
            For Each o In gruppo.Where(Function(x) x.Rimanente > 0)
                If o.tipo <> "LIMIT" Then
                    totale += o.responsabilita
                Else
                    totale += If(o.lato = "BACK", o.Rimanente, o.Rimanente * (o.prezzo - 1))
                End If
            Next
        Next
        Return Math.Round(totale, 2)
    End Function

    ''' <summary>
    ''' Chiude e liquida un mercato: gli ordini SP si abbinano alla quota di partenza, il non
    ''' abbinato scade, ogni ordine prende il suo esito e il saldo cambia del netto meno la
    ''' commissione.
    ''' </summary>
    Public Sub Liquida(m As Mercato)
        Dim adesso As Date = Date.UtcNow
        For Each o In Ordini.Where(Function(x) x.M Is m AndAlso Not x.liquidato)
            Dim r As Selezione = m.runners.First(Function(x) x.id = o.selezione)
            ' The starting price is the fixed sp from the data file, or the last traded price when
            ' sp is 0. Betfair instead works the starting price out when it reconciles the market
            ' at the off.
            Dim sp As Decimal = If(r.sp > 0, r.sp, r.ultima)
            If o.tipo <> "LIMIT" AndAlso o.abbinamenti.Count = 0 Then
                Dim entro As Boolean = o.tipo = "MARKET_ON_CLOSE" OrElse If(o.lato = "BACK", sp >= o.prezzo, sp <= o.prezzo)
                If entro AndAlso sp > 1 Then
                    Dim s As Decimal = If(o.lato = "BACK", o.responsabilita, Math.Round(o.responsabilita / (sp - 1), 2))
                    o.abbinamenti.Add(New Abbinamento With {.matchId = NuovoMatchId(), .prezzo = sp, .importo = s, .data = adesso})
                Else
                    o.scaduto = o.importo
                End If
            End If
            If o.tipo = "LIMIT" Then o.scaduto += o.Rimanente
            o.profitto = o.Risultato(m.vincitore)
            o.esito = If(o.profitto >= 0 AndAlso o.Abbinato > 0, "WON", "LOST")
            o.liquidato = True
            o.liquidatoIl = adesso
        Next
        Dim netto As Decimal = Ordini.Where(Function(x) x.M Is m).Sum(Function(x) x.profitto)
        Dim comm As Decimal = If(netto > 0, Math.Round(netto * D.commissione / 100, 2), 0)
        D.saldo += netto - comm
        m.stato = "CLOSED"
        m.versione += 1
        For Each r In m.runners
            ' Only one selection can win, because vincitore is a single id even when vincitori is
            ' greater than 1. Every other runner becomes LOSER with no PLACED status, unlike
            ' Betfair markets that settle several winners.
            r.stato = If(r.id = m.vincitore, "WINNER", "LOSER")
        Next
    End Sub

    ''' <summary>Commissione pagata sul mercato liquidato (sul netto vinto).</summary>
    Public Function Commissione(m As Mercato) As Decimal
        Dim netto As Decimal = Ordini.Where(Function(x) x.M Is m AndAlso x.liquidato).Sum(Function(x) x.profitto)
        Return If(netto > 0, Math.Round(netto * D.commissione / 100, 2), 0)
    End Function

End Module
