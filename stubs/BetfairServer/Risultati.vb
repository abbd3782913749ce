' Sostituto del server risultati del programma (risultati live, tipster, classifiche, eventi
' terminati), come risposta in più del sostituto dei server di Betfair: a GET / risponde il Base64
' del gzip di "intestazione#####[lista]", costruito a ogni richiesta dalla sezione "risultati" di
' dati.json. Senza la chiave il programma chiede ogni flusso allo stesso indirizzo, quindi ogni voce
' della lista porta i campi di tutti e quattro: la voce k unisce l'evento k (tipster, classifica
' della sua competizione e, da quando è iniziato, il risultato live) e l'evento terminato k:
' "terminate" ha almeno tante voci quante "eventi", perché ogni voce porta l'id di un evento terminato.
Imports System.IO
Imports System.IO.Compression
Imports System.Text
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Module Risultati

    Public Function Documento() As String
        Dim r As JObject = Dati.D.risultati
        Dim eventi = r("eventi").Children(Of JObject)().ToList()
        Dim terminate = r("terminate").Children(Of JObject)().ToList()
        Dim lista As New JArray()
        For i As Integer = 0 To Math.Max(eventi.Count, terminate.Count) - 1
            Dim voce As New JObject()
            If i < eventi.Count Then voce = VoceEvento(eventi(i), CType(r("classifiche"), JObject))
            If i < terminate.Count Then
                voce.Merge(terminate(i))
                voce("data") = Date.Now.AddMinutes(CDbl(terminate(i)("inizioMinuti")))
            End If
            lista.Add(voce)
        Next
        Dim testa As String = JsonConvert.SerializeObject(New With {.dataris = Date.Now, .aggfreqsec = CInt(r("aggfreqsec"))})
        Dim b() As Byte = Encoding.UTF8.GetBytes(testa & "#####" & lista.ToString(Formatting.None))
        Using ms As New MemoryStream()
            Using gz As New GZipStream(ms, CompressionMode.Compress, True)
                gz.Write(b, 0, b.Length)
            End Using
            Return Convert.ToBase64String(ms.ToArray())
        End Using
    End Function

    ''' <summary>
    ''' Tipster e classifica di un evento del file e, da quando è iniziato, il risultato live: 45' di
    ''' primo tempo, 15' d'intervallo, 45' di secondo tempo, poi terminato; goal e cartellini contano
    ''' fino al minuto raggiunto.
    ''' </summary>
    Private Function VoceEvento(x As JObject, classifiche As JObject) As JObject
        Dim e As Evento = Dati.D.eventi.First(Function(ev) ev.id = CStr(x("evento")))
        Dim v As JObject = If(CType(x("tipster"), JObject), New JObject()).DeepClone()
        v("idevento") = e.id
        v("leagueID") = e.competizione
        v("leagueName") = Dati.D.competizioni.First(Function(c) c.id = e.competizione).nome
        v("dati") = classifiche(e.competizione)
        Dim minuti As Integer = CInt(Math.Floor((Date.UtcNow - e.inizio).TotalMinutes))
        If minuti < 0 Then Return v
        Dim fase As Integer = If(minuti < 45, 1, If(minuti < 60, 3, If(minuti < 105, 2, 4)))
        Dim minuto As Integer = {0, minuti, minuti - 15, 45, 90}(fase)
        Dim accaduti = If(x("accaduti"), New JArray()).Where(Function(a) CInt(a("tempo")) <= minuto).ToList()
        v("elaborato") = True
        v("tempopartita") = fase
        v("MinutoBarra") = minuto
        v("MinutoVero") = minuto
        v("StatoPartita") = {"", "1°T, " & minuto & "'", "2°T, " & minuto & "'", "HT", "FT"}(fase)
        ' goal di casa o ospiti fino al minuto dato
        Dim goal = Function(home As Boolean, finoA As Integer) accaduti.Where(Function(a) CInt(a("tipo")) = 0 AndAlso CBool(a("home")) = home AndAlso CInt(a("tempo")) <= finoA).Count()
        v("GoalAtt_H") = goal(True, minuto)
        v("GoalAtt_A") = goal(False, minuto)
        v("GoalF1T_H") = goal(True, 45)
        v("GoalF1T_A") = goal(False, 45)
        v("eventi") = New JArray(accaduti)
        Return v
    End Function

End Module
