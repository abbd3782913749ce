' Lavoro 12: le strategie. Le condizioni si valutano sul mercato aperto con l'esecutore del mercato
' (verificaSingolaCondizione, come il tester delle condizioni): formula con le variabili del
' mercato e con un valore memorizzato di testo, numero di selezioni, negazione. Una regola che
' punta e poi arresta la strategia invia la puntata nello stesso ciclo. Una condizionata con lo stake
' memorizzato sulla selezione non parte sulla selezione che non lo ha; memorizzare la quota più
' scambiata dà quella col volume maggiore. Una strategia salvata su file si rilegge uguale.
' Nel gestore delle strategie aperto dalla finestra principale la finestra
' dell'albero nasce nel suo pannello e, dopo "Nuova strategia", vi sta dove l'utente clicca il
' nodo delle azioni; la lista delle strategie sta nel suo pannello e vi mostra la strategia appena
' creata. Nel dialogo della regola la fine "dall'avvio della strategia" si salva come tale e alla
' riapertura torna scelta tra le opzioni della fine, non dell'avvio.
Imports SyriRen
Imports SyriRen.modStrategie

<Collection("Betfair")>
Public Class Lavoro12Strategie
    Private ReadOnly amb As AmbienteProva

    Public Sub New(a As AmbienteProva)
        amb = a
    End Sub

    Private Shared sintesi As String

    Private Shared Function Verifica(ese As clsEsecutoreStrat, co As clCondizione) As Boolean
        Return AmbienteProva.SuUI(Function() ese.verificaSingolaCondizione(co, sintesi))
    End Function

    <Fact>
    Public Sub CondizioniSulMercato()
        Dim m As clsBTMercato = amb.Mercato("1", "33000001", "1.200000001")
        Dim ese As clsEsecutoreStrat = m.EsecutoriStrategia(0)

        Dim formula As New clCondizione With {.tipo = STRTG_tipoCondizione.Formula, .ParametriCond = New clPC_Formula With {.formula = "M.N = 3"}}
        Assert.True(Verifica(ese, formula))
        Assert.Contains("3 = 3", sintesi)
        formula.nega = True
        Assert.False(Verifica(ese, formula))
        formula.nega = False
        CType(formula.ParametriCond, clPC_Formula).formula = "M.N > 3"
        Assert.False(Verifica(ese, formula))
        ' un valore memorizzato del mercato di tipo testo si confronta con un testo
        AmbienteProva.SuUI(Sub() m.MarketStoredValues.Add(New clBT_StoredValue With {.nome = "Squadra", .tipo = STRTG_TipoStoredValue.tipo_string, .valorestr = "Inter"}))
        CType(formula.ParametriCond, clPC_Formula).formula = "M.[Squadra] = 'Inter'"
        Assert.True(Verifica(ese, formula), sintesi)
        AmbienteProva.SuUI(Sub() m.deleteStoredValue("Squadra", 0))
        ' ODDSHIFT dopo un altro termine: 2 spostata di un tick vale 2,02
        CType(formula.ParametriCond, clPC_Formula).formula = "M.N > ODDSHIFT(2, 1)"
        Assert.True(Verifica(ese, formula), sintesi)

        Dim nsel As New clCondizione With {.tipo = STRTG_tipoCondizione.NumeroSelezioniMercato,
            .ParametriCond = New clPC_RiferimentoValore With {.operatore = STRTG_tipoOperatoreConfronto.Uguale, .RiferimentoInt = 3}}
        Assert.True(Verifica(ese, nsel))
        CType(nsel.ParametriCond, clPC_RiferimentoValore).operatore = STRTG_tipoOperatoreConfronto.Minore
        Assert.False(Verifica(ese, nsel))
    End Sub

    <Fact>
    Public Sub PuntataEArrestoNelloStessoCiclo()
        Dim m As clsBTMercato = amb.Mercato("1", "33000001", "1.200000001")
        Dim ese As clsEsecutoreStrat = m.EsecutoriStrategia(0)
        ' la regola punta 2 € su Inter a 5,5 (sopra la migliore quota: resta in attesa), poi arresta la strategia
        Dim r As New clRegola With {.nome = "Punta e ferma"}
        r.nodoCondizioniRegola.condizioni.Add(New clCondizione With {.tipo = STRTG_tipoCondizione.Formula, .ParametriCond = New clPC_Formula With {.formula = "1 < 2"}})
        r.azioni.Add(New clAzione With {.priorita = 1, .tipo = STRTG_tipoAzione.PiazzaScommessa, .ParametriAz = New clPA_PiazzaScommessa With {
            .sceltaSelezione = STRTG_tipoSelezione.PosBetfair, .valorepos = 1, .tipoquota = STRTG_tipoQuotaScommessa.QuotaFissa, .quota = 5.5D, .stake = 2D, .lato = STRTG_tipoLato.Punta}})
        r.azioni.Add(New clAzione With {.priorita = 2, .tipo = STRTG_tipoAzione.ArrestaStrategia, .ParametriAz = New clPA_ArrestaStrategia})
        Dim s As New clStrategia With {.nome = "Punta e ferma"}
        s.regole.Add(r)
        Try
            AmbienteProva.SuUI(Sub()
                                   ese.Strategia(False) = s
                                   ese.StatoStrategia = True
                               End Sub)
            ' un aggiornamento del libro come dal timer del mercato esegue un ciclo della strategia
            AmbienteProva.SuUIAttendi(Function() m.AggiornaMarkeBook())
            Assert.False(AmbienteProva.SuUI(Function() ese.StatoStrategia))
            Assert.True(AmbienteProva.AttendiLibro(m, Function() AmbienteProva.Ordini(m, 1).Any(Function(o) o.price = 5.5F AndAlso o.side = ModApiBetfair.Side.BACK)), AmbienteProva.UscitaServer())
        Finally
            AmbienteProva.SuUI(Sub() ese.Strategia(False) = Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub CondizionataSenzaStakeMemorizzatoSullaSelezione()
        Dim m As clsBTMercato = amb.Mercato("1", "33000001", "1.200000001")
        Dim ese As clsEsecutoreStrat = m.EsecutoriStrategia(0)
        ' condizionate di punta a 1000 su Inter e Milan con lo stake memorizzato sulla selezione, che ha solo Inter
        Dim s As New clStrategia With {.nome = "Stake memorizzato"}
        s.ESEC_dicSelIDS("Inter e Milan") = New List(Of Integer) From {1, 2}
        Dim az As New clAzione With {.ParametriAz = New clPA_PiazzaScCondizionata With {
            .sceltaSelezione = STRTG_tipoSelezione.Qualsiasi_VM, .NomeVMIDsel = "Inter e Milan", .lato = STRTG_tipoLato.Punta,
            .tipostake = STRTG_tipoStake.valoreMem, .svStakeDove = STRTG_SVDove.selezione, .svStakeNome = "Stake",
            .tipoquota_A = STRTG_tipoQuotaScommessa.QuotaFissa, .quotaattivazione = 1000D, .tipoquota_P = STRTG_tipoQuotaScommessa.QuotaFissa, .quotapiazzamento = 1000D}}
        Dim prima As List(Of clStopLoss) = AmbienteProva.SuUI(Function() m.mkt_stopLosses.ToList())
        Try
            Dim nuove As List(Of clStopLoss) = AmbienteProva.SuUI(Function()
                                                                      ese.Strategia(False) = s
                                                                      m.BTRunner(1).Runner_Stored_Values.Add(New clBT_StoredValue With {.nome = "Stake", .tipo = STRTG_TipoStoredValue.tipo_decimal, .valoredec = 2D})
                                                                      Chiama(ese, "Azione_PIazzaScCond", az, False, "", "Stake memorizzato")
                                                                      Return m.mkt_stopLosses.Except(prima).ToList()
                                                                  End Function)
            ' Milan non ha lo stake: su Milan non parte nulla
            Assert.Contains(nuove, Function(sl) sl.iBTR = 1)
            Assert.DoesNotContain(nuove, Function(sl) sl.iBTR = 2)
        Finally
            AmbienteProva.SuUI(Sub()
                                   m.mkt_stopLosses.RemoveAll(Function(sl) Not prima.Contains(sl))
                                   m.deleteStoredValue("Stake", 1)
                                   ese.Strategia(False) = Nothing
                               End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub MemorizzaLaQuotaPiuScambiata()
        Dim m As clsBTMercato = amb.Mercato("1", "33000001", "1.200000001")
        Dim ese As clsEsecutoreStrat = m.EsecutoriStrategia(0)
        ' Inter ha scambiato 5200 a 2,1 e 3100 a 2,12 (dati.json): la quota più scambiata è 2,1
        Dim az As New clAzione With {.ParametriAz = New clPA_StoredValues With {.nomeValore = "Più scambiata",
            .sceltaSelezione = STRTG_tipoSelezione.PosBetfair, .valorepos = 1, .tipoValoreSelezione = STRTG_tipoSV_Selezione.Quota_Piu_Scambiata}}
        Dim sv As clBT_StoredValue = AmbienteProva.SuUI(Function()
                                                            ese.Strategia(False) = New clStrategia With {.nome = "Memorizza"}
                                                            Chiama(ese, "Azione_MemorizzaValore", az, New clRegola, False, "")
                                                            Return m.BTRunner(1).Runner_Stored_Values.Find(Function(v) v.nome = "Più scambiata")
                                                        End Function)
        AmbienteProva.SuUI(Sub()
                               m.deleteStoredValue("Più scambiata", 1)
                               ese.Strategia(False) = Nothing
                           End Sub)
        Assert.Equal(2.1D, sv.valoreodd)
    End Sub

    <Fact>
    Public Sub StrategiaSalvataERiletta()
        Dim s As New clStrategia With {.nome = "Prova", .descrizione = "punta sotto 2"}
        Dim r As New clRegola With {.nome = "Regola 1"}
        r.nodoCondizioniRegola.condizioni.Add(New clCondizione With {.nome = "formula", .tipo = STRTG_tipoCondizione.Formula, .ParametriCond = New clPC_Formula With {.formula = "1 < 2"}})
        s.regole.Add(r)
        Dim file As String = IO.Path.Combine(AmbienteProva.Cartella, "prova.str")
        Assert.True(SalvaStrategiaSuFile(file, s))
        Dim letta As clStrategia = LeggiStrategiaDaFile(file)
        Assert.Equal("Prova", letta.nome)
        Assert.Equal("Regola 1", letta.regole.Single().nome)
        Dim co As clCondizione = letta.regole(0).nodoCondizioniRegola.condizioni.Single()
        Assert.Equal(STRTG_tipoCondizione.Formula, co.tipo)
        Assert.Equal("1 < 2", CType(co.ParametriCond, clPC_Formula).formula)
        ' un file rovinato non si legge e non resta aperto: lo si può risalvare
        IO.File.WriteAllText(file, "rovinato")
        Assert.Null(LeggiStrategiaDaFile(file))
        Assert.True(SalvaStrategiaSuFile(file, s))
        ' il nodo copiato ha id nuovi anche nei nodi figli
        Dim nodo As New clNodoCondizioni
        nodo.nodi.Add(New clNodoCondizioni)
        Dim copia As clNodoCondizioni = CType(nodo.Clone(), clNodoCondizioni)
        Assert.NotEqual(nodo.id, copia.id)
        Assert.NotEqual(nodo.nodi(0).id, copia.nodi(0).id)
    End Sub

    <Fact>
    Public Sub DescrizioniNelRiquadro()
        AmbienteProva.SuUI(Sub()
                               Using box As New RichTextBox
                                   ' una strategia senza descrizione si descrive fino in fondo
                                   ShowStrategia(New clStrategia With {.nome = "Senza descrizione", .descrizione = Nothing}, box, False)
                                   Assert.Contains(SyriRen.My.Resources.RisorseBT.STRTG_NRO_Regole, box.Text)
                                   ' il confronto con la quota di 90 secondi fa mostra 90, non 30
                                   Dim co As New clCondizione With {.tipo = STRTG_tipoCondizione.ConfrontoQuoteStorico, .ParametriCond = New clPC_ConfrontoQuoteStorico With {
                                       .deltat1 = TimeSpan.FromSeconds(90), .unitamisura1 = STRTG_tipoUnitaTempo.secondi, .adesso2 = True}}
                                   ShowCondizione(Nothing, co, box)
                                   Assert.Contains(String.Format(SyriRen.My.Resources.RisorseBT.trascorso_secondi_fa, "90"), box.Text)
                               End Using
                           End Sub)
    End Sub

    ''' <summary>Apre il gestore delle strategie dalla finestra principale, come il suo menu.</summary>
    Private Shared Function ApriGestore() As frmGestStrategie
        Dim f As frmMain = Principale()
        Return AmbienteProva.SuUI(Function()
                                      f.chiamaFinestraAutomazione("")
                                      Return Application.OpenForms.OfType(Of frmGestStrategie).First()
                                  End Function)
    End Function

    <Fact>
    Public Sub AlberoNelSuoPannello()
        Dim g As frmGestStrategie = ApriGestore()
        Try
            Dim tree As TreeView = g.tree
            ' il pannello dell'albero è chiuso all'apertura: l'albero non ha ancora una finestra fuori da esso
            Assert.False(AmbienteProva.SuUI(Function() tree.IsHandleCreated AndAlso Not tree.Parent.IsHandleCreated))
            ' più strategie di quante righe stanno nella lista, una per volta come dal menu
            For i = 1 To 20
                AmbienteProva.SuUI(Sub() g.NuovaStrategiaToolStripMenuItem.PerformClick())
            Next
            AmbienteProva.SuUI(Sub()
                                   Dim pannello As Drawing.Rectangle = tree.Parent.RectangleToScreen(tree.Parent.ClientRectangle)
                                   Assert.True(pannello.Contains(tree.RectangleToScreen(tree.ClientRectangle)))
                                   Dim nodo As TreeNode = tree.Nodes(0)
                                   Do Until CStr(nodo.Tag) = "AZ"
                                       nodo = nodo.NextVisibleNode
                                   Loop
                                   Dim r As Drawing.Rectangle = tree.RectangleToScreen(nodo.Bounds)
                                   Dim punto As New Drawing.Point(r.X + 2, r.Y + r.Height \ 2)
                                   Assert.True(pannello.Contains(punto))
                                   Assert.Same(nodo, tree.HitTest(tree.PointToClient(punto)).Node)
                                   ' la lista sta nel suo pannello e mostra l'ultima riga, quella appena creata
                                   Dim lista As ListView = g.lvfile
                                   Assert.True(DentroLaForm(lista))
                                   Assert.True(lista.ClientRectangle.Contains(lista.Items(lista.Items.Count - 1).Bounds))
                               End Sub)
        Finally
            AmbienteProva.SuUI(Sub() g.Dispose())
        End Try
    End Sub

    <Fact>
    Public Sub EditorDellaCondizione()
        AmbienteProva.SuUI(Sub()
                               Using f As New frmEditCondizione
                                   ' il tipo di mercato della condizione e l'altro mercato si scelgono ciascuno per sé
                                   f.CmbSceltaMercato.SelectedIndex = 2
                                   f.CmbTipoMercato.SelectedIndex = 5
                                   Assert.Equal(2, f.CmbSceltaMercato.SelectedIndex)
                                   ' il nome creato di una condizione negata comincia con [NON]
                                   f.CmbTipoCondizione.SelectedValue = STRTG_tipoCondizione.ContaScommesse.ToString
                                   f.chkNega.Checked = True
                                   Chiama(f, "BtnCreaNome_Click", Nothing, EventArgs.Empty)
                                   Assert.StartsWith("[" & SyriRen.My.Resources.RisorseBT.NON & "] ", f.txtNomeCondizione.Text)
                               End Using
                           End Sub)
    End Sub

    <Fact>
    Public Sub NomeAzioneConQuotaDaFormula()
        AmbienteProva.SuUI(Sub()
                               Using f As New frmEditAzione
                                   f.CmbTipoAzione.SelectedValue = STRTG_tipoAzione.PiazzaScommessa.ToString
                                   f.Quota_Scommessa.cmbTipoQuota.SelectedIndex = 12
                                   f.Quota_Scommessa.txtFormulaQuota.Text = "M.N * 2"
                                   Chiama(f, "BtnCreaNome_Click", Nothing, EventArgs.Empty)
                                   Assert.Contains(" @ [M.N * 2]", f.txtNomeAzione.Text)
                               End Using
                           End Sub)
    End Sub

    ''' <summary>Apre il dialogo della regola del nodo come da doppio clic; il dialogo è modale e lo si comanda mentre è aperto.</summary>
    Private Shared Function ApriRegola(g As frmGestStrategie, nodo As TreeNode) As frmEditRegola
        AmbienteProva.SuUI(Sub() g.BeginInvoke(Sub() Chiama(g, "EditaRegola", nodo, False, False)))
        Assert.True(AmbienteProva.Attendi(Function() Application.OpenForms.OfType(Of frmEditRegola).Any(Function(d) d.Visible)))
        Return AmbienteProva.SuUI(Function() Application.OpenForms.OfType(Of frmEditRegola).First(Function(d) d.Visible))
    End Function

    <Fact>
    Public Sub FineRegolaDallAvvioStrategia()
        Dim g As frmGestStrategie = ApriGestore()
        Try
            ' la nuova strategia ha una regola: la si ferma 5 minuti dopo l'avvio della strategia
            Dim nodo As TreeNode = AmbienteProva.SuUI(Function()
                                                          g.NuovaStrategiaToolStripMenuItem.PerformClick()
                                                          Dim n As TreeNode = g.tree.Nodes(0)
                                                          Do Until n.ImageKey = "R"
                                                              n = n.NextVisibleNode
                                                          Loop
                                                          Return n
                                                      End Function)
            Dim d As frmEditRegola = ApriRegola(g, nodo)
            AmbienteProva.SuUI(Sub()
                                   d.chkStop.Checked = True
                                   d.rbAvvioStrategiaStop.Checked = True
                                   d.NUP_UnitaTStop.Value = 5
                                   d.CmbUnita2.SelectedIndex = 1
                                   d.BtnOk.PerformClick()
                               End Sub)
            Assert.True(AmbienteProva.Attendi(Function() Not Application.OpenForms.OfType(Of frmEditRegola).Any(Function(x) x.Visible)))
            Dim r As clRegola = AmbienteProva.SuUI(Function() CType(Campo(g, "GESTSTRTG_strategia"), clStrategia).getRegolaById(CStr(nodo.Tag)))
            ' il gestore copia le scelte nella regola quando il dialogo gli torna, dopo che si è nascosto
            Assert.True(AmbienteProva.Attendi(Function() r.deltatDISATT = TimeSpan.FromMinutes(5)))
            Assert.True(r.fineimpostata)
            Assert.Equal(STRTG_tipoTempoRegola.avvioStrategia, r.tipoDisattivazione)
            ' riaperta, la regola mostra la sua fine e lascia com'era l'avvio
            d = ApriRegola(g, nodo)
            Dim scelte As Boolean() = AmbienteProva.SuUI(Function()
                                                             Dim v = {d.rbAvvioStrategiaStop.Checked, d.rbAvvioStrategia.Checked}
                                                             d.BtnAnnulla.PerformClick()
                                                             Return v
                                                         End Function)
            Assert.Equal({True, False}, scelte)
            Assert.True(AmbienteProva.Attendi(Function() Not Application.OpenForms.OfType(Of frmEditRegola).Any(Function(x) x.Visible)))
        Finally
            AmbienteProva.SuUI(Sub() g.Dispose())
        End Try
    End Sub

End Class
