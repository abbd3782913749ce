' Lavoro 2: login, keep-alive e logout su Betfair (il sostituto, via ServerLocale) e il controllo
' dell'abbonamento dopo il login, che il sostituto rifiuta sempre.
Imports SyriRen

<Collection("Betfair")>
Public Class Lavoro02Login
    Private ReadOnly amb As AmbienteProva

    Public Sub New(a As AmbienteProva)
        amb = a
    End Sub

    <Fact>
    Public Sub LoginKeepAliveLogout()
        Dim errore As String = ""
        sessToken = ""
        Assert.True(BFSessionLogin("demo", "demo", errore), errore)
        Assert.NotEqual("", sessToken)
        Assert.Equal("127.0.0.1:" & AmbienteProva.Porta, IDENTITYSSO)
        Assert.True(KeepAlive(errore), errore)
        Assert.True(LogoutSessione(errore), errore)
        ' dopo il logout la sessione non vale più
        Assert.False(KeepAlive(errore))
        Assert.Equal("NO_SESSION", errore)
    End Sub

    <Fact>
    Public Sub PasswordErrataRifiutata()
        Dim errore As String = ""
        Assert.False(BFSessionLogin("demo", "sbagliata", errore))
        Assert.Equal(SyriRen.My.Resources.RisorseBT.ERR_LOGIN_INVALID_USERNAME_OR_PASSWORD, errore)
    End Sub

    <Fact>
    Public Sub AbbonamentoRifiutatoDopoIlLogin()
        amb.Accedi()
        ' come DoLogin: l'id cliente del venditore torna come errore ("#" + codice) e va a invalidLogin
        Dim id As String = AmbienteProva.SuUIAttendi(Function() modApiBetfairVendor.getVendorCliendId())
        Assert.StartsWith("#", id)
        Assert.True(id.Length > 1)
        ' e lo storico delle sottoscrizioni non dà mai uno stato attivo
        Dim stato As Integer = AmbienteProva.SuUIAttendi(Function() modApiBetfairVendor.getApplicationSubscriptionHistory())
        Assert.NotEqual(CInt(modApiBetfairVendor.StatoUtenteBTObjectEnum.active), stato)
    End Sub

    <Fact>
    Public Sub DialogoLogin_PasswordNascosta()
        ' come da Accedi > "Login Betfair": il dialogo si apre con "Show PW" spento e la password mascherata
        Dim f = Principale()
        AmbienteProva.SuUI(Sub() f.BeginInvoke(Sub() f.TSMI_Login.PerformClick()))
        Assert.True(AmbienteProva.Attendi(Function() Application.OpenForms.OfType(Of frmLogin).Any(Function(d) d.Visible)))
        Dim carattere As Char = AmbienteProva.SuUI(Function()
                                                       Dim d = Application.OpenForms.OfType(Of frmLogin).First(Function(x) x.Visible)
                                                       Dim c As Char = d.txtPassword.PasswordChar
                                                       d.BtnAnnulla.PerformClick()
                                                       Return c
                                                   End Function)
        Assert.Equal("*"c, carattere)
        Assert.True(AmbienteProva.Attendi(Function() Not Application.OpenForms.OfType(Of frmLogin).Any(Function(d) d.Visible)))
    End Sub

End Class
