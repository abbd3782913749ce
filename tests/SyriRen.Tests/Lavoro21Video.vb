' Lavoro 21, video: sotto Mono WebView2 non ha motore. La finestra frmVideo deve dirsi pronta
' (inizializzato: le finestre che la aprono la attendono in un ciclo senza limite), poi si apre
' dal pulsante dell'animazione della finestra del mercato, senza pagina e senza cadere.
Imports SyriRen

<Collection("Betfair")>
Public Class Lavoro21Video
    Private ReadOnly amb As AmbienteProva

    Public Sub New(a As AmbienteProva)
        amb = a
    End Sub

    <Fact>
    Public Sub AnimazioneSiApreSenzaPagina()
        amb.Mercato("1", "33000001", "1.200000001")
        ' prima una finestra a parte, attesa con un limite: se non si dice pronta il pulsante del
        ' mercato resterebbe bloccato per sempre
        Dim pronta = AmbienteProva.SuUI(Function()
                                            Dim v As New frmVideo
                                            Dim limite = Now.AddSeconds(10)
                                            Do While Not v.inizializzato AndAlso Now < limite
                                                Application.DoEvents()
                                                Threading.Thread.Sleep(20)
                                            Loop
                                            v.Dispose()
                                            Return v.inizializzato
                                        End Function)
        Assert.True(pronta, "frmVideo non si dice mai pronta senza il motore di WebView2")

        Dim esito = AmbienteProva.SuUI(Function()
                                           Dim fm = Application.OpenForms.OfType(Of frmMercato).First(Function(f) f.FRMMKT_idMercato = "1.200000001")
                                           Chiama(fm, "TSB_Animazione_Click", Nothing, EventArgs.Empty)
                                           Application.DoEvents()
                                           Dim v As frmVideo = Campo(fm, "myfrmanimazione")
                                           Dim r = (v.Visible, v.ClientSize.Width)
                                           v.Close()
                                           Return (r, v.Visible)
                                       End Function)
        Assert.True(esito.Item1.Visible)
        ' dimensione media del riquadro (600 + 8)
        Assert.Equal(608, esito.Item1.Width)
        ' la chiusura nasconde soltanto, per riusarla
        Assert.False(esito.Item2)
    End Sub

End Class
