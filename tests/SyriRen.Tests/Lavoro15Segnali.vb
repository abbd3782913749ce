' Lavoro 15, segnali (modSegnali): righe CSV importate nel gestore dei segnali (campi tra virgolette,
' lato in italiano o inglese, quote fuori intervallo, doppioni), poi convalidate sui mercati del
' sostituto di Betfair: i segnali riconosciuti prendono nomi di evento e selezione, quelli di mercati
' inesistenti vengono tolti.
Imports SyriRen

<Collection("Betfair")>
Public Class Lavoro15Segnali

    Private ReadOnly amb As AmbienteProva

    Public Sub New(a As AmbienteProva)
        amb = a
    End Sub

    <Fact>
    Public Sub ImportaEConvalidaDaCSV()
        amb.Accedi()
        Principale()
        Dim g = AmbienteProva.SuUI(Function() New clGestoreSegnali())
        Dim fonte As New cl_Segnali_Fonte With {.id = IDFONTEIMPORTATI, .nomeservizio = "prova"}
        Dim righe As New List(Of String) From {
            "provider,marketId,selectionId,betType,price",
            "tipster,1.200000001,44790,PUNTA,2.1",
            """tip, ster"",1.200000001,44787,contra,1001",
            "tipster,1.200000001,44790,BACK,2.2",
            "altro,1.200000001,58805,boh,3",
            "tipster,1.299999999,1,BACK,2",
            "riga,corta"}
        AmbienteProva.SuUI(Sub() g.ImportaDaRigheCSV(righe, fonte))
        Dim segnali = g.getListaSegnali()
        ' il doppione (stesso fornitore, mercato, selezione e lato) e la riga corta non entrano
        Assert.Equal(4, segnali.Count)
        Assert.Equal({"BACK", "LAY", "", "BACK"}, segnali.Select(Function(s) s.betType).ToArray())
        Assert.Equal("tip, ster", segnali(1).provider)
        Assert.Equal(2.1D, segnali(0).Price)
        Assert.Equal(-1D, segnali(1).Price)

        AmbienteProva.SuUIAttendi(Function() g.ValidaListasegnali(""))
        segnali = g.getListaSegnali()
        Assert.Equal(2, g.ContaSegnaliValidiMercato("1.200000001"))
        Dim inter = segnali.Find(Function(s) s.selectionID = 44790)
        Assert.True(inter.valido)
        Assert.Equal("Inter v Milan", inter.eventName)
        Assert.Equal("Inter", inter.selectionName)
        ' il segnale su un mercato che il sostituto non conosce è tolto, quello senza lato resta non valido
        Assert.Null(segnali.Find(Function(s) s.marketID = "1.299999999"))
        Assert.False(segnali.Find(Function(s) s.provider = "altro").valido)
        AmbienteProva.SuUI(Sub() g.Dispose())
    End Sub

    <Fact>
    Public Sub SelezioneNonNumericaEFonteCheTieneINonValidati()
        amb.Accedi()
        Principale()
        Dim g = AmbienteProva.SuUI(Function() New clGestoreSegnali())
        Dim fonte As New cl_Segnali_Fonte With {.nomeservizio = "prova2", .url = "", .nomefile = "", .validonly = False}
        g.getListaFonti().Add(fonte)
        Dim righe As New List(Of String) From {
            "provider,marketId,selectionId,betType",
            "lettere,1.200000001,x44790,BACK",
            "lettere,1.200000001,44787,LAY"}
        AmbienteProva.SuUI(Sub() g.ImportaDaRigheCSV(righe, fonte))
        ' la selezione non numerica vale 0 e non ferma l'importazione delle righe seguenti
        Assert.Equal({0L, 44787L}, g.getListaSegnali().FindAll(Function(s) s.sourceid = fonte.id).Select(Function(s) s.selectionID).ToArray())
        AmbienteProva.SuUIAttendi(Function() g.ValidaListasegnali(""))
        ' non riconosciuto, quindi senza ora di inizio: la fonte tiene i non convalidati e resta
        Dim ignoto = g.getListaSegnali().Find(Function(s) s.sourceid = fonte.id AndAlso s.selectionID = 0)
        Assert.NotNull(ignoto)
        Assert.False(ignoto.valido)
        AmbienteProva.SuUI(Sub()
                               g.getListaSegnali().RemoveAll(Function(s) s.sourceid = fonte.id)
                               g.getListaFonti().Remove(fonte)
                               g.Dispose()
                           End Sub)
    End Sub

    <Fact>
    Public Sub VerificaEsistenzaPerBlocchi()
        amb.Accedi()
        Principale()
        Dim g = AmbienteProva.SuUI(Function() New clGestoreSegnali())
        ' 200 segnali validi su mercati inesistenti riempiono il primo blocco di id, quello sul mercato vero va nel secondo
        Dim finti = Enumerable.Range(1, 200).Select(Function(n) New cl_Segnale With {.provider = "blocchi", .marketID = "1.9" & n.ToString("00000000"), .valido = True}).ToList()
        Dim vero As New cl_Segnale With {.provider = "blocchi", .marketID = "1.200000002", .valido = True}
        AmbienteProva.SuUI(Sub()
                               g.getListaSegnali().AddRange(finti)
                               g.getListaSegnali().Add(vero)
                           End Sub)
        AmbienteProva.SuUIAttendi(Function() g.VerificaEsistenzaValidi())
        Assert.Equal({vero}, g.getListaSegnali().FindAll(Function(s) s.provider = "blocchi").ToArray())
        AmbienteProva.SuUI(Sub()
                               g.getListaSegnali().Remove(vero)
                               g.Dispose()
                           End Sub)
    End Sub

End Class
