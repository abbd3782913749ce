' Lavoro 19, risultati live, eventi terminati, tipster: senza la chiave [General] ServerRisultati
' il ricevitore dei risultati parte senza errori e le finestre dei dati live e degli eventi
' terminati si aprono vuote; il tipster di un evento senza dati non apre nulla.
Imports SyriRen

<Collection("Betfair")>
Public Class Lavoro19Risultati
    Private ReadOnly amb As AmbienteProva

    Public Sub New(a As AmbienteProva)
        amb = a
    End Sub

    <Fact>
    Public Sub FinestreRisultatiVuoteSenzaServer()
        amb.Accedi()
        Dim f As frmMain = Principale()
        Assert.Equal("", leggiChiaveINI("General", "ServerRisultati"))
        AmbienteProva.SuUI(Sub()
                               CreateClientRIS()
                               Dim ris As New cl_ricevitoreRIS()
                               ris.StartRisCalcio() : ris.StartRisTennis() : ris.StartTipsters() : ris.StartStandings() : ris.StartTerminate()
                               ris.Scrivifrmdatilive()
                               GLOB_frmdatilive.Show()
                               f.MostraTerminate()
                               showTipster("33000001", "Inter - Milan", False)
                           End Sub)
        Threading.Thread.Sleep(3000)
        Assert.True(AmbienteProva.SuUI(Function() GLOB_frmdatilive.Visible AndAlso GLOB_frmterminate.Visible))
        Assert.Equal(0, AmbienteProva.SuUI(Function() GLOB_frmterminate.lvTerminate.Items.Count))
        Assert.False(AmbienteProva.SuUI(Function() Application.OpenForms.OfType(Of frmTipster).Any()))
        AmbienteProva.SuUI(Sub()
                               GLOB_frmdatilive.Hide()
                               GLOB_frmterminate.Hide()
                           End Sub)
    End Sub

End Class
