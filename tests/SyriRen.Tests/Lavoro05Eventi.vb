' Lavoro 5: l'elenco eventi (frmEventi agganciato nella finestra principale): sport, eventi letti con
' listEvents e filtro per nome, mercati dell'evento letti con listMarketCatalogue.
Imports SyriRen

<Collection("Betfair")>
Public Class Lavoro05Eventi
    Private ReadOnly amb As AmbienteProva

    Public Sub New(a As AmbienteProva)
        amb = a
    End Sub

    Private Shared Function Nomi(lv As ListView, colonna As Integer) As List(Of String)
        Return lv.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(colonna).Text).ToList()
    End Function

    <Fact>
    Public Sub EventiEMercatiDelCalcio()
        amb.Accedi()
        AmbienteProva.FormPrincipale()
        Dim ev As frmEventi = GLOB_frmeventi
        AmbienteProva.SuUI(Sub()
                               ListEventTypes()
                               ev.SR_ElencaSports(False)
                               ev.txtFiltro.Text = ""
                               ev.rbIngiocoEntrambi.Checked = True
                           End Sub)
        AmbienteProva.SuUIAttendi(Function() ev.SR_LeggiListaEventi())
        Dim eventi As List(Of String) = AmbienteProva.SuUI(Function() Nomi(ev.lvEventi, 1))
        Assert.Contains("Inter v Milan", eventi)
        Assert.Contains("Juventus v Napoli", eventi)
        Assert.DoesNotContain("Sinner - Alcaraz", eventi)

        AmbienteProva.SuUIAttendi(Function() ev.SR_LeggiCatalogoMercati(False, "33000001"))
        Dim mercati As List(Of String) = AmbienteProva.SuUI(Function() ev.lvMercati.Items.Cast(Of ListViewItem).Select(Function(i) CStr(i.Tag)).ToList())
        Assert.Contains("1.200000001", mercati)
        Assert.Contains("1.200000002", mercati)

        ' filtro per nome, senza distinzione di maiuscole
        AmbienteProva.SuUI(Sub() ev.txtFiltro.Text = "JUVE")
        AmbienteProva.SuUIAttendi(Function() ev.SR_LeggiListaEventi())
        Assert.Equal({"Juventus v Napoli"}, AmbienteProva.SuUI(Function() Nomi(ev.lvEventi, 1)))
        AmbienteProva.SuUI(Sub() ev.txtFiltro.Text = "")
    End Sub

    <Fact>
    Public Sub SenzaSessioneNessunElenco()
        AmbienteProva.FormPrincipale()
        Dim ev As frmEventi = GLOB_frmeventi
        Dim vecchio As String = sessToken
        Try
            sessToken = ""
            AmbienteProva.SuUIAttendi(Function() ev.SR_LeggiListaEventi())
            Assert.Equal(SyriRen.My.Resources.RisorseBT.Sessione_terminata, AmbienteProva.SuUI(Function() ev.lblTitoloEventi.Text))
        Finally
            sessToken = vecchio
        End Try
    End Sub

End Class
