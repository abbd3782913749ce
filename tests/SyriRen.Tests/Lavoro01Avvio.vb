' Lavoro 1: l'avvio. La finestra principale si apre con l'elenco eventi (frmEventi) agganciato nel
' pannello di sinistra.
Imports SyriRen

<Collection("Betfair")>
Public Class Lavoro01Avvio

    <Fact>
    Public Sub FinestraPrincipaleConElencoEventiAgganciato()
        Dim f As frmMain = AmbienteProva.FormPrincipale()
        AmbienteProva.SuUI(Sub()
                               Assert.True(f.Visible)
                               Assert.Same(f, GLOB_MAINFORM)
                               Assert.NotNull(GLOB_frmeventi)
                               Assert.False(GLOB_frmeventi.TopLevel)
                               Assert.Same(f.SplitContainerMain.Panel1, GLOB_frmeventi.Parent)
                               Assert.Equal(DockStyle.Fill, GLOB_frmeventi.Dock)
                           End Sub)
    End Sub

End Class
