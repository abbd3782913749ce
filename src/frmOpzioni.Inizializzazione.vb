' Sets up the options form: the constructor styles the form, fills the language, time-unit and
' market-type combos, shares button images, drops tabs that do not apply to the jurisdiction or
' loaded sports, picks the help namespace and finally calls LeggiConfigurazioni. Inizializza must
' be called separately; it fills the numeric combos and builds the colour list views, where
' subitem 0 of each row is the colour swatch and subitem 1 is its label. Rows carry no key, so
' only their position identifies them. The two handlers edit swatches or sound options and raise
' the editati_colori or editati_suoni flags.
Imports System.Globalization
Imports System.ComponentModel
Imports Betfair.ESAClient
Imports Newtonsoft.Json
Imports System.Threading

Partial Public Class frmOpzioni
    Inherits Form

#Region "Costructor e eventi chiamati subito dopo il costruttore"

    ''' <summary>
    ''' InitializeComponent has to run before anything else here, because every later line reads or
    ''' changes controls that the designer creates.
    ''' </summary>
    Public Sub New()

        ' This method is required by the Windows Form Designer.
        InitializeComponent()

        ' Defaults
        Me.BackColor = temaSelezionato.genericBG
        ' With OwnerDrawFixed the tab headers are no longer drawn by the system; the TabControl
        ' raises DrawItem so that they can be painted in the theme colours.
        TabOpzioni.DrawMode = TabDrawMode.OwnerDrawFixed

        With CmbLingua.Items
            .Add(My.Resources.RisorseBT.Lingua_Inglese)
            .Add(My.Resources.RisorseBT.Lingua_Italiano)
            .Add(My.Resources.RisorseBT.Lingua_Spagnolo)
        End With
        ' Index 0 is the first entry added, the English resource string, so it is the starting
        ' selection.
        CmbLingua.SelectedIndex = 0

        ' All four currency labels show the same symbol, taken from BTNUMBERFORMAT.
        lblValuta.Text = BTNUMBERFORMAT.CurrencySymbol

        lblvaluta1.Text = BTNUMBERFORMAT.CurrencySymbol
        lblvaluta2.Text = BTNUMBERFORMAT.CurrencySymbol
        lblValuta3.Text = BTNUMBERFORMAT.CurrencySymbol

        ' The designer sets an image only on the first beep, male and female default buttons; the
        ' rest copy it (11 beep, 9 male, 9 female buttons).
        BtnDefaultBeep2.Image = BtnDefaultBeep1.Image
        BtnDefaultBeep3.Image = BtnDefaultBeep1.Image
        BtnDefaultBeep4.Image = BtnDefaultBeep1.Image
        BtnDefaultBeep5.Image = BtnDefaultBeep1.Image
        BtnDefaultBeep6.Image = BtnDefaultBeep1.Image
        BtnDefaultBeep7.Image = BtnDefaultBeep1.Image
        BtnDefaultBeep8.Image = BtnDefaultBeep1.Image
        BtnDefaultBeep9.Image = BtnDefaultBeep1.Image
        BtnDefaultBeep10.Image = BtnDefaultBeep1.Image
        BtnDefaultBeep11.Image = BtnDefaultBeep1.Image
        BtnDefaultBeep12.Image = BtnDefaultBeep1.Image
        BtnDefaultMale2.Image = BtnDefaultMale1.Image
        BtnDefaultMale3.Image = BtnDefaultMale1.Image
        BtnDefaultMale4.Image = BtnDefaultMale1.Image
        BtnDefaultMale5.Image = BtnDefaultMale1.Image
        BtnDefaultMale6.Image = BtnDefaultMale1.Image
        BtnDefaultMale7.Image = BtnDefaultMale1.Image
        BtnDefaultMale8.Image = BtnDefaultMale1.Image
        BtnDefaultMale9.Image = BtnDefaultMale1.Image
        BtnDefaultMale10.Image = BtnDefaultMale1.Image
        BtnDefaultFemale2.Image = BtnDefaultFemale1.Image
        BtnDefaultFemale3.Image = BtnDefaultFemale1.Image
        BtnDefaultFemale4.Image = BtnDefaultFemale1.Image
        BtnDefaultFemale5.Image = BtnDefaultFemale1.Image
        BtnDefaultFemale6.Image = BtnDefaultFemale1.Image
        BtnDefaultFemale7.Image = BtnDefaultFemale1.Image
        BtnDefaultFemale8.Image = BtnDefaultFemale1.Image
        BtnDefaultFemale9.Image = BtnDefaultFemale1.Image
        BtnDefaultFemale10.Image = BtnDefaultFemale1.Image

        BtnUpColSR.Image = My.Resources.RisorseBT._12_up
        BtnDownColSR.Image = My.Resources.RisorseBT._12_down

        lblNomeStrat.Text = My.Resources.RisorseBT.STRTG_Selezionare_Una_Strategia
        ' --------------------------

        With CmbUnitaTempo
            .Items.Add(My.Resources.RisorseBT.TIME_Secondi)
            .Items.Add(My.Resources.RisorseBT.TIME_Minuti)
            .Items.Add(My.Resources.RisorseBT.TIME_Ore)
            .SelectedIndex = 0
        End With
        ' The first entry is a placeholder whose value is the description of NONSELEZIONATO. Every
        ' other entry takes the enum name as its value and shows it as "NAME (translation)". The
        ' loop skips NONSELEZIONATO so the placeholder does not appear twice.
        Dim lstTipoMercato As New List(Of ElementoComboConTag)
        lstTipoMercato.Add(New ElementoComboConTag("<" & My.Resources.RisorseBT.SEL_TIPO_MKT & ">", GetEnumDescription(STRTG_tipoMercato.NONSELEZIONATO)))
        For Each Item As String In System.Enum.GetNames(GetType(STRTG_tipoMercato)).OrderBy(Function(x) x.ToString)
            If Item = "NONSELEZIONATO" Then Continue For
            lstTipoMercato.Add(New ElementoComboConTag(Item & " (" & TraduciMarketType(Item) & ")", Item))
        Next
        With CmbTipoMercato
            ' DisplayMember and ValueMember must match property names of ElementoComboConTag for
            ' binding to work. SelectedIndex is set last, once the bound list has filled the
            ' items.
            .DataSource = lstTipoMercato
            .DisplayMember = "Description"
            .ValueMember = "idSelezione"
            .SelectedIndex = 0
        End With

        ' Regulator available settings (for now, only UKGC)
        If ExchangeJurisdiction = "COM" Then
            ' The regulator checkbox is hidden only for the COM jurisdiction; every other value
            ' leaves it visible.
            chkRegulatorNotAvailable.Visible = False
        End If


        If GLOB_ISTEMASCURO = True Then
            ' Reading Me.Handle makes the form create its window handle if none exists yet, so the
            ' dark title bar can be set before the form is shown.
            UseImmersiveDarkMode(Me.Handle, True)
            ApplicaSchemaColori(Me, Me.Controls)
        End If

        ' The race-times tab stays only if some loaded sport has event type id "7". The IT and ES
        ' branches below remove it again.
        If listasports.Find(Function(s) s.eventType.id = "7") Is Nothing Then
            TabOpzioni.TabPages.Remove(Page_RaceTimes)
        End If

        BtnCFGSave.Image = My.Resources.RisorseBT._16_save
        BtnCFGRename.Image = My.Resources.RisorseBT._16_rename
        ' One image serves every default button; the dark theme inverts it and the bin once.
        Dim imgDefault As Image = My.Resources.RisorseBT._16_restore_default
        Dim imgCestino As Image = My.Resources.RisorseBT._16_trash
        If GLOB_ISTEMASCURO = True Then
            imgDefault = InvertImageColors(imgDefault)
            imgCestino = InvertImageColors(imgCestino)
        End If
        ' All twelve default buttons get the same image object, which is inverted only once for
        ' the dark theme.
        For Each pulsante As Button In {BtnDefaultColors, BtnSC_Default, BtnDefaultRaceTimes, BtnDefaultMkt, BtnDefaultGen, BtnDefaultLive, BtnDefaultBF, BtnDefaultGrid, BtnDefaultTrading, BtnDefaultCO, BtnDefaultGrafici, BtnDefaultLadder}
            pulsante.Image = imgDefault
        Next
        BtnCFGDelete.Image = imgCestino

        ' MODOXTRADER is checked before the jurisdiction, so in that mode the jurisdiction
        ' branches never run. If no branch matches, HelpNamespace keeps its designer value. Each
        ' address is decoded by AESD with API_KEY.
        If MODOXTRADER Then
            Me.HelpProvider1.HelpNamespace =
                AESD("ZQtF4vgKhMDVo2/+aPv32g==rbHxvAuEYH2hyCDv41wTIXlKm8R8U55GIaBTMPuPJ/qkzHzBbhpfg8AJaBlb1efRKeLsNuy0bSFa1SHLgIFbwQderqIfl5wGLfY8oOZbcrLBs5MPRfeELGipquvBVgLk", API_KEY)
        ElseIf ExchangeJurisdiction = "IT" Then
            TabOpzioni.TabPages.Remove(Page_RaceTimes)
            Me.HelpProvider1.HelpNamespace =
                AESD("eHyNRF087HT3F70a7HH61x==L36U81ViMrTcdY+xB2122RKr4cLAQv/Sm/smpfFWDDtabmPo6Wg0xK8Ag4L77J2sGWRZvT1TDoph51PcfsJhzkssnc1JrccVDi1tmP3H5whjXrl77rLSCo4zMGR99Ksf", API_KEY)
        ElseIf ExchangeJurisdiction = "COM" Then
            Me.HelpProvider1.HelpNamespace =
                AESD("Q4DRsSEUV8b38hfgRqAEOl==wi1J0BKpmYAiwB2yPM6movjSUEtHfpBxEkTZ0GRcc/xB/0PRM4i/IFtWG7Ej0jrWk/jMI0K55AjRaDJiPqY/ujoR0Nq3hoPdyg4R6ErgsvbPQh9T0gcbji4/L39T+Fyb", API_KEY)
        ElseIf ExchangeJurisdiction = "ES" Then
            TabOpzioni.TabPages.Remove(Page_RaceTimes)
            Me.HelpProvider1.HelpNamespace =
                AESD("SSToAkaoVPMX/TNum/sTfS==JJYy8xDXyl5sgf881lmmQoytO7R2qo4+PJC2oqmdcPDm46bU0Z8zfOCGNPaM2Al220ip0TKcImt2BakEBh1hcguxPtbKtvm73wVQnlQeD3w3s8XKGyS1a02Y0Pb2KlJm", API_KEY)
        End If

        ' This runs after the combos and tabs above are in place. The combos that Inizializza
        ' fills are still empty at this point unless a caller has already run it.
        Call LeggiConfigurazioni()

    End Sub


    ''' <summary>
    ''' Only adds items and never clears them, so a second call would put duplicate rows and combo
    ''' entries in every list.
    ''' </summary>
    Public Sub Inizializza()

        Me.BtnAnnulla.Image = My.Resources.RisorseBT._16_cancel
        Me.BtnOk.Image = My.Resources.RisorseBT._16_ok


        ' Riempie i cbo
        For n As Integer = 20 To 600 Step 10
            ' 20 to 600 in steps of 10 gives 59 items, and 700 to 3600 in steps of 100 adds 30
            ' more, 89 in total. The items are boxed Integers, so SelectedItem = 60 finds a match,
            ' whereas a string "60" would not.
            CBTimeSaldo.Items.Add(n)
        Next n

        For n As Integer = 700 To 3600 Step 100
            CBTimeSaldo.Items.Add(n)
        Next n
        CBTimeSaldo.SelectedItem = 60
        '________________________________
        '   LISTVIEW COLORI (Generali per LadderView,  betslip e altro)

        Dim i As ListViewItem

        'banca
        i = lvColoriGL.Items.Add("")
        ' With UseItemStyleForSubItems off, subitem 0 can keep its own BackColor as the swatch,
        ' independent of the label's style.
        i.UseItemStyleForSubItems = False
        i.SubItems.Add(My.Resources.RisorseBT.Opzioni_Colori_Sfondo_Banca)

        'lato punta
        i = lvColoriGL.Items.Add("") 'quota_punta's background
        i.UseItemStyleForSubItems = False
        i.SubItems.Add(My.Resources.RisorseBT.Opzioni_Colori_Sfondo_Punta)


        i = lvColoriGL.Items.Add("") 'miglior quota punta
        i.UseItemStyleForSubItems = False
        i.SubItems.Add(My.Resources.RisorseBT.Opzioni_Colori_MiglioreQuotaLP)


        i = lvColoriGL.Items.Add("") 'miglior quota banca
        i.UseItemStyleForSubItems = False
        i.SubItems.Add(My.Resources.RisorseBT.Opzioni_Colori_MiglioreQuotaLB)

        i = lvColoriGL.Items.Add("") 'Spread
        i.UseItemStyleForSubItems = False
        ' This label is a literal rather than a resource, so it stays the same in every language.
        i.SubItems.Add("Spread")

        i = lvColoriGL.Items.Add("") 'matched bets
        i.UseItemStyleForSubItems = False
        i.SubItems.Add(My.Resources.RisorseBT.Opzioni_Colori_Ordini_Inseriti)

        i = lvColoriGL.Items.Add("") 'pending accettance
        i.UseItemStyleForSubItems = False
        i.SubItems.Add(My.Resources.RisorseBT.Opzioni_Colori_Ordini_PA)

        i = lvColoriGL.Items.Add("") ' colore volume aggredito
        i.UseItemStyleForSubItems = False
        i.SubItems.Add(My.Resources.RisorseBT.Opzioni_Colori_Ordini_CA)

        i = lvColoriGL.Items.Add("")
        i.UseItemStyleForSubItems = False
        i.SubItems.Add(My.Resources.RisorseBT.Opzioni_Colori_Ordini_Trading_In_Attesa)

        i = lvColoriGL.Items.Add("") 'Istogramma volumi
        i.UseItemStyleForSubItems = False
        i.SubItems.Add(My.Resources.RisorseBT.Opzioni_Colori_Istogramma_Volumi)

        i = lvColoriGL.Items.Add("")
        i.UseItemStyleForSubItems = False
        i.SubItems.Add(My.Resources.RisorseBT.Opzioni_Colori_Volumi_Recenti)


        i = lvColoriGL.Items.Add("") 'stoploss
        i.UseItemStyleForSubItems = False
        i.SubItems.Add(My.Resources.RisorseBT.Opzioni_Colori_Ordini_SL)

        i = lvColoriGL.Items.Add("")
        i.UseItemStyleForSubItems = False
        i.SubItems.Add(My.Resources.RisorseBT.Opzioni_Colori_Ordini_ScCond)

        i = lvColoriGL.Items.Add("") 'cqa
        i.UseItemStyleForSubItems = False
        i.SubItems.Add(My.Resources.RisorseBT.Opzioni_Colori_Sfondo_CQ)

        i = lvColoriGL.Items.Add("") 'cqa
        i.UseItemStyleForSubItems = False
        i.SubItems.Add(My.Resources.RisorseBT.Opzioni_Colori_Testo_CQ)

        i = lvColoriGL.Items.Add("") 'Mouse Over
        i.UseItemStyleForSubItems = False
        i.SubItems.Add(My.Resources.RisorseBT.Opzioni_Colori_Sfondo_Mouse)

        i = lvColoriGL.Items.Add("")
        i.UseItemStyleForSubItems = False
        i.SubItems.Add(My.Resources.RisorseBT.Opzioni_Colori_Sfondo_PIQ)


        i = lvColoriGL.Items.Add("")
        i.UseItemStyleForSubItems = False
        i.SubItems.Add(My.Resources.RisorseBT.Opzioni_Colori_GraficoVC)

        i = lvColoriGL.Items.Add("")
        i.UseItemStyleForSubItems = False
        i.SubItems.Add(My.Resources.RisorseBT.Opzioni_Colori_GraficoVD)


        i = lvColoriGL.Items.Add("")
        i.UseItemStyleForSubItems = False
        i.SubItems.Add(My.Resources.RisorseBT.Opzioni_Colori_GraficoVcost)

        i = lvColoriGL.Items.Add("") 'Blink colore
        i.UseItemStyleForSubItems = False
        i.SubItems.Add(My.Resources.RisorseBT.Opzioni_Colori_BlinkColoreCost)


        i = lvColoriGL.Items.Add("") 'Blink colore
        i.UseItemStyleForSubItems = False
        i.SubItems.Add(My.Resources.RisorseBT.Opzioni_Colori_BlinkColoreCresc)


        i = lvColoriGL.Items.Add("") 'Blink colore
        i.UseItemStyleForSubItems = False
        i.SubItems.Add(My.Resources.RisorseBT.Opzioni_Colori_BlinkColoreDecresc)
        'Selezione favorita
        i = lvColoriGL.Items.Add("")
        i.UseItemStyleForSubItems = False
        i.SubItems.Add(My.Resources.RisorseBT.Opzioni_Colori_SelFavorita)

        'predictor back
        i = lvColoriGL.Items.Add("")
        i.UseItemStyleForSubItems = False
        i.SubItems.Add(My.Resources.RisorseBT.Opzioni_Colori_PredictorBack)

        'predictor back FORE color
        i = lvColoriGL.Items.Add("")
        i.UseItemStyleForSubItems = False
        i.SubItems.Add(My.Resources.RisorseBT.Opzioni_Colori_PredictorFore)

        i = lvColoriGL.Items.Add("") 'Inplay Best Prices
        i.UseItemStyleForSubItems = False
        i.SubItems.Add(My.Resources.RisorseBT.Opzioni_Colori_InplayBestPrices)

        i = lvColoriGL.Items.Add("") 'TICK CHANGE
        i.UseItemStyleForSubItems = False
        i.SubItems.Add(My.Resources.RisorseBT.Opzioni_Colori_TickChange)

        i = lvColoriGL.Items.Add("") 'selezione scambiata con l'ultima quota eseguita
        i.UseItemStyleForSubItems = False
        i.SubItems.Add(My.Resources.RisorseBT.Ultima_Quota_Scambiata)

        i = lvColoriGL.Items.Add("") 'Stoploss eseguito
        i.UseItemStyleForSubItems = False
        i.SubItems.Add(My.Resources.RisorseBT.Opzioni_Colori_SfondoExecSL)

        i = lvColoriGL.Items.Add("")
        i.UseItemStyleForSubItems = False
        i.SubItems.Add(My.Resources.RisorseBT.Opzioni_Colori_WOM_UP)

        i = lvColoriGL.Items.Add("")
        i.UseItemStyleForSubItems = False
        ' The general list now has 32 rows, indexes 0 to 31, in the order added above; inserting
        ' or moving a row changes which colour each index refers to.
        i.SubItems.Add(My.Resources.RisorseBT.Opzioni_Colori_WOM_DOWN)

        '_________________________________
        'Progress colors
        For n As Integer = 1 To 45
            ' Adds 45 rows labelled "Selezione 1" to "Selezione 45", so selection n is at row
            ' index n - 1.
            i = lvColoriSel.Items.Add("")
            i.UseItemStyleForSubItems = False
            i.SubItems.Add(My.Resources.RisorseBT.Selezione & " " & n.ToString)
        Next n

        ' lvAltriColori gets 11 rows in a fixed order: the winner, placed and loser rows with
        ' their text rows, then suspended, closed, and the current, next and impossible result
        ' rows.
        i = lvAltriColori.Items.Add("")
        i.UseItemStyleForSubItems = False
        i.SubItems.Add(My.Resources.RisorseBT.Selezione_vincente)
        '_________________

        i = lvAltriColori.Items.Add("")
        i.UseItemStyleForSubItems = False
        i.SubItems.Add(My.Resources.RisorseBT.Selezione_Vincente_Testo)
        '_________________

        i = lvAltriColori.Items.Add("")
        i.UseItemStyleForSubItems = False
        i.SubItems.Add(My.Resources.RisorseBT.Selezione_Placed)

        '________________
        i = lvAltriColori.Items.Add("")
        i.UseItemStyleForSubItems = False
        i.SubItems.Add(My.Resources.RisorseBT.Selezione_Placed_Testo)

        i = lvAltriColori.Items.Add("")
        i.UseItemStyleForSubItems = False
        i.SubItems.Add(My.Resources.RisorseBT.Selezione_perdente)
        '___________________________
        i = lvAltriColori.Items.Add("")
        i.UseItemStyleForSubItems = False
        i.SubItems.Add(My.Resources.RisorseBT.Selezione_Perdente_Testo)
        '___________________________
        i = lvAltriColori.Items.Add("")
        i.UseItemStyleForSubItems = False
        ' ToTitleCase leaves words that are entirely upper case unchanged, so the text is lowered
        ' first. For example, "ABC DEF" becomes "abc def" and then "Abc Def".
        i.SubItems.Add(Thread.CurrentThread.CurrentCulture.TextInfo.ToTitleCase(My.Resources.RisorseBT.MERCATO_SOSPESO.ToLower()))
        '________________________________
        i = lvAltriColori.Items.Add("") 'mercato chiuso
        i.UseItemStyleForSubItems = False
        i.SubItems.Add(Thread.CurrentThread.CurrentCulture.TextInfo.ToTitleCase(My.Resources.RisorseBT.MERCATO_CHIUSO.ToLower()))
        '____________________________
        i = lvAltriColori.Items.Add("")
        i.UseItemStyleForSubItems = False
        i.SubItems.Add(My.Resources.RisorseBT.Risultato_attuale)

        i = lvAltriColori.Items.Add("")
        i.UseItemStyleForSubItems = False
        i.SubItems.Add(My.Resources.RisorseBT.Risultato_prossimo)

        i = lvAltriColori.Items.Add("")
        i.UseItemStyleForSubItems = False
        i.SubItems.Add(My.Resources.RisorseBT.Risultato_impossibile)

        '___________________

        'Combo per ciclo labels
        For n As Integer = 50 To 500 Step 50
            ' Ten width entries, from 50 to 500, added as strings. No default is selected here.
            cmbLargGraf.Items.Add(n.ToString)
        Next n

        For n As Integer = 25 To 60 Step 1
            ' 25 to 60 gives 36 string items. The default "36" must be a string to match, because
            ' the items are strings and not Integers.
            Me.cmblargcelle.Items.Add(n.ToString)
        Next n
        Me.cmblargcelle.SelectedItem = "36"

        For n As Integer = 12 To 30 Step 1
            ' 12 to 30 gives 19 string items, with "16" as the default.
            cmbAltCelle.Items.Add(n.ToString)
        Next
        cmbAltCelle.SelectedItem = "16"

        With cmbquoteTendenza.Items
            ' The resource string is a format with one placeholder, filled with 3, 5 and 10; the
            ' fourth entry is the "all" option. No selection is set here.
            .Add(String.Format(My.Resources.RisorseBT.CFG_Quote_Per_Tendenza, "3"))
            .Add(String.Format(My.Resources.RisorseBT.CFG_Quote_Per_Tendenza, "5"))
            .Add(String.Format(My.Resources.RisorseBT.CFG_Quote_Per_Tendenza, "10"))
            .Add(My.Resources.RisorseBT.CFG_Quote_Per_Tendenza_tutte)
        End With

    End Sub

#End Region


    ''' <summary>
    ''' One handler serves all four colour lists and does something only when exactly one row is
    ''' selected. The row's current swatch colour is passed as the single custom colour, in Win32
    ''' COLORREF form from ToWin32, and becomes the dialog's starting colour. The swatch changes
    ''' only on OK.
    ''' </summary>
    Private Sub lvColori_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lvAltriColori.MouseDoubleClick, lvColoriSel.MouseDoubleClick, lvColoriGL.MouseDoubleClick, lvColoriTipoMercato.MouseDoubleClick
        Dim ColoriCustom(0 To 0) As Integer
        If CType(sender, ListView).SelectedItems.Count = 1 Then
            ColoriCustom(0) = ColorTranslator.ToWin32(CType(sender, ListView).SelectedItems(0).SubItems(0).BackColor)
            ColorDialog1.CustomColors = ColoriCustom
            ColorDialog1.FullOpen = True
            ColorDialog1.Color = CType(sender, ListView).SelectedItems(0).SubItems(0).BackColor
            If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                CType(sender, ListView).SelectedItems(0).SubItems(0).BackColor = ColorDialog1.Color
            End If
        End If
        ' The flag is set on every double-click, even when the dialog is cancelled or no row is
        ' selected.
        editati_colori = True
    End Sub

    Private Sub chkSuonaMatched_CheckedChanged(sender As Object, e As EventArgs) Handles chkSuonaMatched.CheckedChanged
        ' The WAV picker follows the checkbox. The change flag is set on any CheckedChanged event,
        ' including when the value is changed from code.
        BtnSelFileWav1.Enabled = chkSuonaMatched.Checked
        editati_suoni = True
    End Sub


End Class
