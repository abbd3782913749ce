' modApiBetfairVendor: servizi venditore di Betfair (AccountAPING) per l'abbonamento al programma:
' id cliente venditore, storico delle sottoscrizioni e attivazione di un token di sottoscrizione.
' È il controllo di licenza del login: ogni risposta mancante o di errore vale come rifiuto.
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Module modApiBetfairVendor

    ''' <summary>
    ''' Stato dell'abbonamento letto dallo storico. Oltre a questi, getApplicationSubscriptionHistory
    ''' restituisce -1 (nessuna sottoscrizione: va attivata) e 0 (richiesta rifiutata).
    ''' </summary>
    Public Enum StatoUtenteBTObjectEnum
        active = 1
        noinvoice = 2
        subexpired = 3
    End Enum

    ''' <summary>Id cliente venditore; se inizia con "#" contiene il codice dell'errore.</summary>
    Public vendorClientid As String = ""
    Public giornitotali As Integer
    Public giornirimanenti As Integer

    ''' <summary>
    ''' Codice di errore APING di una risposta JSON-RPC, o "" se non presente.
    ''' </summary>
    Private Function CodiceErrore(risposta As JObject) As String
        Dim codice As JToken = risposta?.SelectToken("error.data.APINGException.errorCode")
        If codice Is Nothing Then codice = risposta?.SelectToken("error.message")
        Return If(codice Is Nothing, "", CStr(codice))
    End Function

    ''' <summary>
    ''' Id cliente venditore dell'utente collegato; "#" seguito dal codice di errore se rifiutato,
    ''' "" se il servizio non risponde.
    ''' </summary>
    Public Async Function getVendorCliendId() As Task(Of String)
        Dim risposta As JObject = Await PostAccount("getVendorClientId", "{}")
        If risposta Is Nothing Then Return ""
        If risposta("result") Is Nothing OrElse risposta("result").Type <> JTokenType.String Then Return "#" & CodiceErrore(risposta)
        Return CStr(risposta("result"))
    End Function

    ''' <summary>
    ''' Stato dell'abbonamento dallo storico delle sottoscrizioni: aggiorna giornitotali,
    ''' giornirimanenti e BFScadenza dell'ultima sottoscrizione.
    ''' </summary>
    Public Async Function getApplicationSubscriptionHistory() As Task(Of Integer)
        Dim risposta As JObject = Await PostAccount("getApplicationSubscriptionHistory", JsonConvert.SerializeObject(New With {.vendorClientId = vendorClientid}))
        If risposta Is Nothing OrElse risposta("result") Is Nothing Then Return 0
        Dim storico As ApplSubsHistRootobject = JsonConvert.DeserializeObject(Of ApplSubsHistRootobject)(risposta.ToString)
        If storico.result Is Nothing OrElse storico.result.Count = 0 Then Return -1
        Dim ultima As ClientHistoryResult = storico.result.OrderBy(Function(s) s.expiryDateTime).Last
        BFScadenza = ultima.expiryDateTime.ToLocalTime
        giornitotali = CInt((ultima.expiryDateTime - ultima.activationDateTime).TotalDays)
        giornirimanenti = Math.Max(0, CInt(Math.Floor((ultima.expiryDateTime.ToUniversalTime - Date.UtcNow).TotalDays)))
        If ultima.subscriptionStatus = "ACTIVATED" AndAlso ultima.expiryDateTime.ToUniversalTime > Date.UtcNow Then Return StatoUtenteBTObjectEnum.active
        If ultima.subscriptionStatus = "UNACTIVATED" Then Return -1
        ' una prova (meno di 30 giorni) scaduta non ha fattura
        If giornitotali < 30 Then Return StatoUtenteBTObjectEnum.noinvoice
        Return StatoUtenteBTObjectEnum.subexpired
    End Function

    ''' <summary>
    ''' Attiva sull'account il token di sottoscrizione; True solo se il servizio risponde SUCCESS.
    ''' </summary>
    Public Async Function activateApplicationSubscription(token As String) As Task(Of Boolean)
        Dim risposta As JObject = Await PostAccount("activateApplicationSubscription", JsonConvert.SerializeObject(New With {.subscriptionToken = token}))
        Return risposta IsNot Nothing AndAlso risposta("result") IsNot Nothing AndAlso CStr(risposta("result")) = "SUCCESS"
    End Function

End Module
