' modApiBetfairAccount: chiamate alle API Account di Betfair (AccountAPING): dati dell'account,
' saldo ed esposizione, tasso di cambio della valuta del conto.
Imports System.Net.Http
Imports System.Text
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Module modApiBetfairAccount

    ''' <summary>Saldo disponibile per scommettere.</summary>
    Public GLOB_AccountSaldo As Decimal
    ''' <summary>Esposizione del conto, come valore positivo.</summary>
    Public GLOB_AccountEsposizione As Decimal

    Friend HTTPClientBFAccount As HttpClient

    Public Sub CreateClientBFAccount()
        HTTPClientBFAccount?.Dispose()
        HTTPClientBFAccount = CreaClientJsonBF("/exchange/account/json-rpc/v1")
    End Sub

    Public Sub destroyClientBFAccount()
        HTTPClientBFAccount?.Dispose()
        HTTPClientBFAccount = Nothing
    End Sub

    ''' <summary>
    ''' Chiamata AccountAPING/v1.0/{metodo}: restituisce la risposta JSON-RPC ("result" o "error"),
    ''' o Nothing se la chiamata fallisce.
    ''' </summary>
    Friend Async Function PostAccount(metodo As String, parametri As String) As Task(Of JObject)
        Try
            If HTTPClientBFAccount Is Nothing Then Return Nothing
            Dim richiesta As String = "{""jsonrpc"": ""2.0"", ""method"": ""AccountAPING/v1.0/" & metodo & """, ""params"": " & parametri & ", ""id"": 1}"
            Using contenuto As New StringContent(richiesta, Encoding.UTF8, "application/json")
                Using risposta As HttpResponseMessage = Await HTTPClientBFAccount.PostAsync("", contenuto).ConfigureAwait(False)
                    Return JObject.Parse(Await risposta.Content.ReadAsStringAsync().ConfigureAwait(False))
                End Using
            End Using
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Legge nome, cognome, paese e valuta dell'account; False se l'account non risponde.
    ''' </summary>
    Public Async Function getAccountDetails() As Task(Of Boolean)
        Dim dati As JToken = (Await PostAccount("getAccountDetails", "{}"))?("result")
        If dati Is Nothing OrElse dati.Type <> JTokenType.Object Then Return False
        BFnome = CStr(dati("firstName"))
        BFcognome = CStr(dati("lastName"))
        BFAccountCountry = CStr(dati("countryCode"))
        If dati("currencyCode") IsNot Nothing Then ACCOUNTCURRENCY = CStr(dati("currencyCode"))
        Return True
    End Function

    ''' <summary>
    ''' Aggiorna GLOB_AccountSaldo (availableToBetBalance) e GLOB_AccountEsposizione (exposure).
    ''' </summary>
    Public Async Function getAccountFunds() As Task(Of Boolean)
        Dim fondi As JToken = (Await PostAccount("getAccountFunds", "{}"))?("result")
        If fondi Is Nothing OrElse fondi.Type <> JTokenType.Object Then Return False
        GLOB_AccountSaldo = CDec(fondi("availableToBetBalance"))
        GLOB_AccountEsposizione = Math.Abs(CDec(fondi("exposure")))
        Return True
    End Function

    ''' <summary>
    ''' Tasso di cambio della valuta indicata rispetto alla sterlina; -1 se non disponibile.
    ''' </summary>
    Public Async Function getAccountCurrencyRate(valuta As String) As Task(Of Decimal)
        If valuta = "GBP" Then Return 1D
        Dim tassi As JToken = (Await PostAccount("listCurrencyRates", "{""fromCurrency"": ""GBP""}"))?("result")
        If tassi Is Nothing OrElse tassi.Type <> JTokenType.Array Then Return -1D
        For Each tasso As JToken In tassi
            If CStr(tasso("currencyCode")) = valuta Then Return CDec(tasso("rate"))
        Next
        Return -1D
    End Function

End Module
