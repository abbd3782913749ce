' Lavoro 4: il conto. Saldo ed esposizione e dati dell'account letti dal sostituto.
Imports SyriRen

<Collection("Betfair")>
Public Class Lavoro04Conto
    Private ReadOnly amb As AmbienteProva

    Public Sub New(a As AmbienteProva)
        amb = a
    End Sub

    <Fact>
    Public Sub SaldoEdEsposizioneDalServer()
        amb.Accedi()
        ' Set to -1 first, so the range checks below prove that getAccountFunds wrote fresh values
        ' rather than leftovers from earlier tests.
        GLOB_AccountSaldo = -1
        GLOB_AccountEsposizione = -1
        Assert.True(AmbienteProva.SuUIAttendi(Function() modApiBetfairAccount.getAccountFunds()))
        ' saldo iniziale 1000 (dati.json), ridotto solo dalle esposizioni di altri test
        Assert.InRange(GLOB_AccountSaldo, 500D, 1000D)
        Assert.InRange(GLOB_AccountEsposizione, 0D, 500D)
        Assert.True(AmbienteProva.SuUIAttendi(Function() modApiBetfairAccount.getAccountDetails()))
        Assert.Equal("Mario", BFnome)
        Assert.Equal("EUR", ACCOUNTCURRENCY)
    End Sub

    <Fact>
    Public Sub SenzaSessioneNessunSaldo()
        amb.Accedi()
        Dim vecchio As String = sessToken
        Try
            sessToken = "sessionenonvalida"
            ' The account client is rebuilt right after sessToken changes, so the funds call runs
            ' with the invalid token just set.
            CreateClientBFAccount()
            Assert.False(AmbienteProva.SuUIAttendi(Function() modApiBetfairAccount.getAccountFunds()))
        Finally
            ' The real token and its client are restored even on failure, because later tests
            ' share this session.
            sessToken = vecchio
            CreateClientBFAccount()
        End Try
    End Sub

End Class
