' Lavoro 25, accessi XTrader e BFLAG: la finestra di accesso XTrader legge il cookie della pagina di
' login (ParseCookie, come dopo la navigazione): ssoid diventa il token di sessione, errorCode
' resta come errore e l'accesso non riesce.
Imports SyriRen

<Collection("Betfair")>
Public Class Lavoro25AccessoXTrader

    <Fact>
    Public Sub CookieDiAccessoLetto()
        Dim sessione As String = sessToken
        Try
            Dim esiti = AmbienteProva.SuUI(Function()
                                               Dim f As New frmXTraderLogin
                                               Dim r = {Chiama(f, "ParseCookie", "ssoid=AbC+1/x=; Path=/; vid=7"), (sessToken = "AbC+1/x="),
                                                        Chiama(f, "ParseCookie", "errorCode=STRONG_AUTH_CODE_REQUIRED; vid=7"), f.errorCode,
                                                        Chiama(f, "ParseCookie", "")}
                                               f.Dispose()
                                               Return r
                                           End Function)
            Assert.Equal(New Object() {True, True, False, "STRONG_AUTH_CODE_REQUIRED", False}, esiti)
        Finally
            sessToken = sessione
        End Try
    End Sub

End Class
