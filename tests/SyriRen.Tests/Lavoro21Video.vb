' Lavori 21 e 25: le finestre con il browser WebView2 (video, informazioni sul mercato, accesso
' BFLAG e XTrader). Senza il runtime di WebView2 (sotto Mono) si aprono senza pagina: il browser
' resta nascosto, e la finestra video si dichiara pronta, così chi la aspetta la mostra.
Imports SyriRen

<Collection("Betfair")>
Public Class Lavoro21Video

    Public Sub New(a As AmbienteProva)
    End Sub

    <Fact>
    Public Sub FinestreWebSiApronoSenzaPagina()
        Principale()
        Dim v As frmVideo = AmbienteProva.SuUI(Function() New frmVideo)
        ' i chiamanti del programma attendono inizializzato prima di mostrarla
        Assert.True(AmbienteProva.Attendi(Function() v.inizializzato))
        AmbienteProva.SuUI(Sub() v.Show())
        Assert.True(AmbienteProva.Attendi(Function() v.Visible AndAlso Not CType(Campo(v, "WebView21"), Control).Visible))
        AmbienteProva.SuUI(Sub() v.Dispose())

        For Each tipo In {GetType(frmInfoMercato), GetType(frmBFLAGLogin), GetType(frmXTraderLogin)}
            Dim w As Form = AmbienteProva.SuUI(Function()
                                                   Dim x As Form = Activator.CreateInstance(tipo)
                                                   x.Show()
                                                   Return x
                                               End Function)
            Threading.Thread.Sleep(2000)
            Assert.True(AmbienteProva.SuUI(Function() w.Visible AndAlso Not CType(Campo(w, "WebView21"), Control).Visible), tipo.Name)
            AmbienteProva.SuUI(Sub() w.Dispose())
        Next
    End Sub

End Class
