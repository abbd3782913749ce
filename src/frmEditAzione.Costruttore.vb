' Builds the starting state of the action-editing form. After the designer and graphic setup, it
' fills every choice list with localized texts, gives each a default selection, loads trading
' defaults from BTOptions, applies the dark scheme when enabled and picks the help namespace. It
' uses two binding styles: plain combos, where an item's position is its only meaning and is read
' back by SelectedIndex, and data-bound combos of ElementoComboConTag or
' ElementoComboConTagOggetto items, whose SelectedValue is the idSelezione of the chosen item. The
' whole fill runs while fasecaricamento is True, so any code reading that flag during these
' selection changes sees True.
Imports System.ComponentModel
Imports SyriRen.ModApiBetfair
Imports Newtonsoft.Json
Imports System.Runtime.InteropServices


Partial Public Class frmEditAzione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent must run first because every control touched below is created there.
    ''' Each later SelectedIndex or DataSource assignment can raise the combo's SelectedIndexChanged
    ''' event, so handlers wired by the designer can run during this constructor.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        initializeGraphicResources()
        ' The flag is raised only after InitializeComponent and initializeGraphicResources, so
        ' events raised inside those two calls see its earlier value. It stays True until the last
        ' statement of the constructor.
        fasecaricamento = True

        '---------------------------------------

        '2020-09-30
        rbListaSelDaCond.Text = My.Resources.RisorseBT.Lista_Sel_Da_Condizione

        ' 2020-02-20 i combo che NON hanno bisogno dell'update al changed del tipo 
        ' devono stare dentro "sub new", dove mette un selected index = 0 e cosi fa partire
        ' una sola volta l'update , quello nella load ( declrivility level e azione exec settings)
        ' e questo componente che sta come altri due nel "new" lo mantiene dentro l' 'update settings.


        Dim lDeltaTipo() As ComboBox
        ' The three combos in this array and CmbDeltaTipo get the same four texts in the same
        ' order. Index 0 is the DeltaQuota1 text through index 3 the DeltaQuota4 text, so an index
        ' means the same choice in each of them.
        lDeltaTipo = {CmbDeltaTipoTrading, CmbDeltaTipoPiazzaA, CmbDeltaTipoAttivaA}
        For Each cmbDeltaTipoX As ComboBox In lDeltaTipo
            With cmbDeltaTipoX
                .Items.Add(My.Resources.RisorseBT.DeltaQuota1_Ticks)
                .Items.Add(My.Resources.RisorseBT.DeltaQuota2_VariazQuota)
                .Items.Add(My.Resources.RisorseBT.DeltaQuota3_PercQuota)
                .Items.Add(My.Resources.RisorseBT.DeltaQuota4_PercQuotaMeno1)
                .SelectedIndex = 0
            End With
        Next

        ' This combo is filled apart from the loop above but with the identical list, so its
        ' indexes line up with those three combos; changing one list without the other breaks that
        ' match.
        With CmbDeltaTipo
            .Items.Add(My.Resources.RisorseBT.DeltaQuota1_Ticks)
            .Items.Add(My.Resources.RisorseBT.DeltaQuota2_VariazQuota)
            .Items.Add(My.Resources.RisorseBT.DeltaQuota3_PercQuota)
            .Items.Add(My.Resources.RisorseBT.DeltaQuota4_PercQuotaMeno1)
            .SelectedIndex = 0
        End With


        ' Two items only: index 0 is the più text and index 1 the meno text, with più preselected.
        With CmbPiuMeno
            .Items.Add(My.Resources.RisorseBT.più)
            .Items.Add(My.Resources.RisorseBT.meno)
            .SelectedIndex = 0
        End With

        '----------------------------------------------------------------------------------------

        '2019-05-21   tipo di azione seguita dalla singola azione

        Dim lTipoAzione As New List(Of ElementoComboConTag)

        ' The first entry is a bracketed placeholder whose value is the name of Indefinita. Every
        ' value here is an enum member name made by ToString, so picking the second entry gives
        ' SelectedValue the String "PiazzaScommessa", not the enum itself.
        lTipoAzione.Add(New ElementoComboConTag("<" & My.Resources.RisorseBT.AZIONE_Selezionare & ">", modStrategie.STRTG_tipoAzione.Indefinita.ToString))
        lTipoAzione.Add(New ElementoComboConTag(My.Resources.RisorseBT.AZIONE_Piazza_scommessa, modStrategie.STRTG_tipoAzione.PiazzaScommessa.ToString))
        lTipoAzione.Add(New ElementoComboConTag(My.Resources.RisorseBT.AZIONE_PiazzaSuSegnali, modStrategie.STRTG_tipoAzione.PiazzaSuSegnali.ToString))
        lTipoAzione.Add(New ElementoComboConTag(My.Resources.RisorseBT.AZIONE_PiazzaScCondizionata, modStrategie.STRTG_tipoAzione.PiazzaScCondizionata.ToString))
        lTipoAzione.Add(New ElementoComboConTag(My.Resources.RisorseBT.AZIONE_CancellaScommessa, modStrategie.STRTG_tipoAzione.CancellaScommessa.ToString))
        lTipoAzione.Add(New ElementoComboConTag(My.Resources.RisorseBT.AZIONE_SpostaScommesse, modStrategie.STRTG_tipoAzione.SpostaScommesse.ToString))
        lTipoAzione.Add(New ElementoComboConTag(My.Resources.RisorseBT.AZIONE_Dutching, modStrategie.STRTG_tipoAzione.Dutching.ToString))
        lTipoAzione.Add(New ElementoComboConTag(My.Resources.RisorseBT.AZIONE_Cashout, modStrategie.STRTG_tipoAzione.Cashout.ToString))
        lTipoAzione.Add(New ElementoComboConTag(My.Resources.RisorseBT.AZIONE_VoidSelezione, modStrategie.STRTG_tipoAzione.VoidSelezione.ToString))
        lTipoAzione.Add(New ElementoComboConTag(My.Resources.RisorseBT.AZIONE_MostraMessaggio, modStrategie.STRTG_tipoAzione.MostraMessaggio.ToString))
        lTipoAzione.Add(New ElementoComboConTag(My.Resources.RisorseBT.AZIONE_RiproduciSuono, modStrategie.STRTG_tipoAzione.RiproduciSuono.ToString))
        lTipoAzione.Add(New ElementoComboConTag(My.Resources.RisorseBT.AZIONE_InviaEmail, modStrategie.STRTG_tipoAzione.InviaEmail.ToString))
        lTipoAzione.Add(New ElementoComboConTag(My.Resources.RisorseBT.AZIONE_MessaggioTelegram, modStrategie.STRTG_tipoAzione.MessaggioTelegram.ToString))
        lTipoAzione.Add(New ElementoComboConTag(My.Resources.RisorseBT.AZIONE_AddPreferiti, modStrategie.STRTG_tipoAzione.AggiungiMercatoAPreferiti.ToString))
        lTipoAzione.Add(New ElementoComboConTag(My.Resources.RisorseBT.AZIONE_ApriFinestraMercato, modStrategie.STRTG_tipoAzione.ApriFinestraMercato.ToString))
        lTipoAzione.Add(New ElementoComboConTag(My.Resources.RisorseBT.AZIONE_EvidenziaSelezione, modStrategie.STRTG_tipoAzione.EvidenziaSelezione.ToString))
        lTipoAzione.Add(New ElementoComboConTag(My.Resources.RisorseBT.AZIONE_ResettaEsecRegola, modStrategie.STRTG_tipoAzione.ResettaEsecRegola.ToString))
        lTipoAzione.Add(New ElementoComboConTag(My.Resources.RisorseBT.AZIONE_AttivaDisattivaRegola, modStrategie.STRTG_tipoAzione.AttivaDisattivaRegola.ToString))
        lTipoAzione.Add(New ElementoComboConTag(My.Resources.RisorseBT.AZIONE_SospendiRegola, modStrategie.STRTG_tipoAzione.SospendiRegola.ToString))
        lTipoAzione.Add(New ElementoComboConTag(My.Resources.RisorseBT.AZIONE_ArrestaStrategia, modStrategie.STRTG_tipoAzione.ArrestaStrategia.ToString))
        lTipoAzione.Add(New ElementoComboConTag(My.Resources.RisorseBT.AZIONE_MemorizzaValore, modStrategie.STRTG_tipoAzione.MemorizzaValore.ToString))

        ' Binding resolves DisplayMember and ValueMember by name at run time, so they must match
        ' property names of the item class. SelectedIndex 0 leaves the placeholder chosen.
        With CmbTipoAzione
            .DataSource = lTipoAzione
            .DisplayMember = "Description"
            .ValueMember = "idSelezione"
            .SelectedIndex = 0
        End With


        ' Unlike the action list, these items are built from STRTG_tipoSV_Mercato values directly,
        ' with no ToString. Entries are added in display order, so an item's position says nothing
        ' about its enum value, and lookups by SelectedValue find an entry wherever it sits.
        Dim tipoSvMkt As New List(Of ElementoComboConTagOggetto)

        tipoSvMkt.Add(New ElementoComboConTagOggetto("<" & My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Mercato_0 & ">", modStrategie.STRTG_tipoSV_Mercato.NonDefinito))
        tipoSvMkt.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Mercato_1_Costante, modStrategie.STRTG_tipoSV_Mercato.Fisso))
        tipoSvMkt.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Mercato_2_Formula, modStrategie.STRTG_tipoSV_Mercato.Formula))
        tipoSvMkt.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Mercato_15_Contatore, modStrategie.STRTG_tipoSV_Mercato.Contatore))
        tipoSvMkt.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Mercato_3_PercBackBook, modStrategie.STRTG_tipoSV_Mercato.PercBackBook))
        tipoSvMkt.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Mercato_4_PercLaykBook, modStrategie.STRTG_tipoSV_Mercato.PercLayBook))
        tipoSvMkt.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Mercato_5_TotalMatched, modStrategie.STRTG_tipoSV_Mercato.TotalMatched))
        tipoSvMkt.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Mercato_6_RunnersCount, modStrategie.STRTG_tipoSV_Mercato.RunnersCount))
        tipoSvMkt.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Mercato_7_ActiveRunnersCount, modStrategie.STRTG_tipoSV_Mercato.ActiveRunnersCount))
        tipoSvMkt.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Mercato_29_WinnersNo, modStrategie.STRTG_tipoSV_Mercato.NumSelVincenti))
        tipoSvMkt.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Mercato_8_Liquidita, modStrategie.STRTG_tipoSV_Mercato.Liquidita))
        tipoSvMkt.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Mercato_9_LiquiditaBack, modStrategie.STRTG_tipoSV_Mercato.LiquiditaBack))           '2020-07-28
        tipoSvMkt.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Mercato_10_LiquiditaLay, modStrategie.STRTG_tipoSV_Mercato.LiquiditaLay))   '2019-05-03
        tipoSvMkt.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Mercato_21_PL_NETTO_CHIUSO, modStrategie.STRTG_tipoSV_Mercato.PLNettoChiuso)) '2019-05-03
        tipoSvMkt.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Mercato_11_MinPL, modStrategie.STRTG_tipoSV_Mercato.MinPL))
        tipoSvMkt.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Mercato_12_MaxPL, modStrategie.STRTG_tipoSV_Mercato.MaxPL))
        tipoSvMkt.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Mercato_13_CashOut, modStrategie.STRTG_tipoSV_Mercato.CashOutMercato))
        tipoSvMkt.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Mercato_16_Saldo, modStrategie.STRTG_tipoSV_Mercato.AccountSaldo))
        tipoSvMkt.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Mercato_17_Esposizione, modStrategie.STRTG_tipoSV_Mercato.AccountEsposizione))
        tipoSvMkt.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Mercato_30_PercCommissioni, modStrategie.STRTG_tipoSV_Mercato.PercCommissioni))
        tipoSvMkt.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Mercato_18_NESECREG_VER, modStrategie.STRTG_tipoSV_Mercato.NEsecRegolaVerificate))
        tipoSvMkt.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Mercato_19_NESECREG_NONVER, modStrategie.STRTG_tipoSV_Mercato.NEsecRegolaNonVerificate))
        tipoSvMkt.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Mercato_20_NESECREG_TOT, modStrategie.STRTG_tipoSV_Mercato.NEsecRegolaTot))
        tipoSvMkt.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Mercato_22_DATAORA_INIZIO, modStrategie.STRTG_tipoSV_Mercato.DataOraInizio))
        tipoSvMkt.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Mercato_23_DATAORA_ULTIMOABB, modStrategie.STRTG_tipoSV_Mercato.DataOraUltimoAbb))               ' 2019-08-10 aggiunto per tabella
        tipoSvMkt.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Mercato_24_DATAORA_ADESSO, modStrategie.STRTG_tipoSV_Mercato.DataOraAdesso))                     ' 2019-08-10 
        tipoSvMkt.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Mercato_25_NOMEMERCATO, modStrategie.STRTG_tipoSV_Mercato.NomeMercato))               ' 2020-01-24
        tipoSvMkt.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Mercato_26_NOMEEVENTO, modStrategie.STRTG_tipoSV_Mercato.NomeEvento))                    ' 2020-01-24
        tipoSvMkt.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Mercato_27_NOMECOMPETIZIONE, modStrategie.STRTG_tipoSV_Mercato.NomeCompetizione))        ' 2020-01-24
        tipoSvMkt.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Mercato_14_Sigla_Nazione, modStrategie.STRTG_tipoSV_Mercato.SiglaNazione))             ' 2020-09-27

        ' Risultato is added after SiglaNazione, so it shows at the bottom of the list.
        tipoSvMkt.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Mercato_28_RISULTATO, modStrategie.STRTG_tipoSV_Mercato.Risultato))                     ' 2020-11-04 29 11

        ' Bound the same way as the action list, with the NonDefinito placeholder preselected.
        With cmbTipoSVMercato
            .DataSource = tipoSvMkt
            .DisplayMember = "Description"
            .ValueMember = "idSelezione"
            .SelectedIndex = 0
        End With


        '2019-07-17
        Dim tipoSvSel As New List(Of ElementoComboConTagOggetto)

        ' The selection-level list follows the same pattern: the NonDefinito placeholder first,
        ' then STRTG_tipoSV_Selezione values passed directly, in display order rather than enum
        ' order.
        tipoSvSel.Add(New ElementoComboConTagOggetto("<" & My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Selezione_0 & ">", modStrategie.STRTG_tipoSV_Selezione.NonDefinito))
        tipoSvSel.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Selezione_1_Costante, modStrategie.STRTG_tipoSV_Selezione.Fisso))
        tipoSvSel.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Selezione_2_MQP, modStrategie.STRTG_tipoSV_Selezione.MigliorePunta))
        tipoSvSel.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Selezione_3_MQB, modStrategie.STRTG_tipoSV_Selezione.MiglioreBanca))
        tipoSvSel.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Selezione_4_TotalMatched, modStrategie.STRTG_tipoSV_Selezione.TotalMatched))
        tipoSvSel.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Selezione_5_NomeSel, modStrategie.STRTG_tipoSV_Selezione.NomeSel))
        tipoSvSel.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Selezione_6_Liquidita, modStrategie.STRTG_tipoSV_Selezione.Liquidita))
        tipoSvSel.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Selezione_7_LiquiditaBack, modStrategie.STRTG_tipoSV_Selezione.LiquiditaBack))
        tipoSvSel.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Selezione_8_LiquiditaLay, modStrategie.STRTG_tipoSV_Selezione.LiquiditaLay))
        tipoSvSel.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Selezione_9_QuotaMin, modStrategie.STRTG_tipoSV_Selezione.QuotaMin))
        tipoSvSel.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Selezione_10_QuotaMax, modStrategie.STRTG_tipoSV_Selezione.QuotaMax))
        tipoSvSel.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Selezione_31_QPS, modStrategie.STRTG_tipoSV_Selezione.Quota_Piu_Scambiata))
        tipoSvSel.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Selezione_32_VQPS, modStrategie.STRTG_tipoSV_Selezione.Volume_Quota_Piu_Scambiata))
        tipoSvSel.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Selezione_11_LTP, modStrategie.STRTG_tipoSV_Selezione.LTP))
        tipoSvSel.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Selezione_30_LTP_MyBets, modStrategie.STRTG_tipoSV_Selezione.LTP_MyBets))
        tipoSvSel.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Selezione_12_LTA, modStrategie.STRTG_tipoSV_Selezione.LTA))
        tipoSvSel.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Selezione_13_WOM, modStrategie.STRTG_tipoSV_Selezione.WOM))
        tipoSvSel.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Selezione_14_ScAttesa, modStrategie.STRTG_tipoSV_Selezione.scommAttesa))
        tipoSvSel.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Selezione_24_ScAttesa_P, modStrategie.STRTG_tipoSV_Selezione.scommAttesa_P))
        tipoSvSel.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Selezione_25_ScAttesa_B, modStrategie.STRTG_tipoSV_Selezione.scommAttesa_B))
        tipoSvSel.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Selezione_15_ScParz, modStrategie.STRTG_tipoSV_Selezione.scommParz))
        tipoSvSel.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Selezione_26_ScParz_P, modStrategie.STRTG_tipoSV_Selezione.scommParz_P))
        tipoSvSel.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Selezione_27_ScParz_B, modStrategie.STRTG_tipoSV_Selezione.scommParz_B))
        tipoSvSel.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Selezione_16_ScEsec, modStrategie.STRTG_tipoSV_Selezione.scpmmEsec))
        tipoSvSel.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Selezione_28_ScEsec_P, modStrategie.STRTG_tipoSV_Selezione.scommEsec_P))
        tipoSvSel.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Selezione_29_ScEsec_B, modStrategie.STRTG_tipoSV_Selezione.scommEsec_B))
        tipoSvSel.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Selezione_17_VincitaPotenziale, modStrategie.STRTG_tipoSV_Selezione.VincitaPotenziale))
        tipoSvSel.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Selezione_18_PosizioneBetfair, modStrategie.STRTG_tipoSV_Selezione.PosizioneBetfair))     '2020-03-29 20 18
        tipoSvSel.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Selezione_19_CashOut, modStrategie.STRTG_tipoSV_Selezione.CashOutSelezione))              ' 2019-08-10  (era:23)


        tipoSvSel.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Selezione_20_StakeRimPunta, modStrategie.STRTG_tipoSV_Selezione.StakeRimPunta))      '  rif:r510 
        tipoSvSel.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Selezione_21_StakeRimBanca, modStrategie.STRTG_tipoSV_Selezione.StakeRimBanca))    '  rif:r511     
        tipoSvSel.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Selezione_22_DataUltAbb, modStrategie.STRTG_tipoSV_Selezione.DataOraUltimoAbb))            ' 2019-08-10 aggiunto per tabella (era:27)
        tipoSvSel.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Selezione_23_DATAORA_ADESSO, modStrategie.STRTG_tipoSV_Selezione.DataOraAdesso))             ' 2019-08-10
        tipoSvSel.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Selezione_33_HorseRating, modStrategie.STRTG_tipoSV_Selezione.HorseOfficialRating))      ' 2020-03-31 2020-01-24
        tipoSvSel.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Selezione_34_HorseAge, modStrategie.STRTG_tipoSV_Selezione.HorseAge))                   ' 2020-04-06
        tipoSvSel.Add(New ElementoComboConTagOggetto(My.Resources.RisorseBT.ENUM_STRTG_tipoSV_Selezione_35_HorseDaysSinceLastRun, modStrategie.STRTG_tipoSV_Selezione.HorseDaysSinceLastRun))                   ' 2020-04-06

        ' SelectedValue comes from idSelezione of the chosen item, so it yields the
        ' STRTG_tipoSV_Selezione value stored above.
        With CmbTipoSVSelezione
            .DataSource = tipoSvSel
            .DisplayMember = "Description"
            .ValueMember = "idSelezione"
            .SelectedIndex = 0
        End With


        ' These two combos offer only two sides, index 0 PUNTA and index 1 BANCA. The move and
        ' cancel combos further down add a third item at index 2.
        Dim lstPuntaBanca() As ComboBox = {cmbPuntaBanca, CmbPuntaBancaScCond}

        For Each cmbPB As ComboBox In lstPuntaBanca
            With cmbPB
                .Items.Add(My.Resources.RisorseBT.STRTG_tipoLato_PUNTA)
                .Items.Add(My.Resources.RisorseBT.STRTG_tipoLato_BANCA)
                .SelectedIndex = 0
            End With
        Next

        ' A one-element array goes through the same loop shape as above. The third item, the
        ' Entrambi text upper-cased, exists only here and in CmbPuntaBancaCanc.
        Dim lstPuntaBancaSposta() As ComboBox = {cmbPuntaBancaSposta}

        For Each cmbPB As ComboBox In lstPuntaBancaSposta
            With cmbPB
                .Items.Add(My.Resources.RisorseBT.STRTG_tipoLato_PUNTA)
                .Items.Add(My.Resources.RisorseBT.STRTG_tipoLato_BANCA)
                .Items.Add(My.Resources.RisorseBT.Entrambi.ToUpper)
                .SelectedIndex = 0
            End With
        Next


        ' All four persistence combos share the order LAPSE at 0, then PERSIST at 1, with LAPSE
        ' preselected, so one index-to-option mapping serves each of them.
        Dim lstPersistenza() As ComboBox = {CmbPersistenza, cmbPersistenzaDutching, cmbPersistenzaCashOut, CmbPersistenzaSegnali}

        For Each cmbP As ComboBox In lstPersistenza
            With cmbP
                .Items.Add(My.Resources.RisorseBT.LAPSE)
                .Items.Add(My.Resources.RisorseBT.PERSIST)
                .SelectedIndex = 0
            End With
        Next

        ' Same three-item order as cmbPuntaBancaSposta: 0 PUNTA, 1 BANCA, 2 Entrambi upper-cased.
        With CmbPuntaBancaCanc
            .Items.Add(My.Resources.RisorseBT.STRTG_tipoLato_PUNTA)
            .Items.Add(My.Resources.RisorseBT.STRTG_tipoLato_BANCA)
            .Items.Add(My.Resources.RisorseBT.Entrambi.ToUpper)
            .SelectedIndex = 0
        End With


        ' Seven stake types sit at indexes 0 to 6, in the order of the numeric suffix of their
        ' resource names; for example, index 4 shows the STRTG_tipoStake_4_Formula text and index
        ' 6 the ValoreMem text.
        Dim lstTipoImportoDutching() As ComboBox = {CmbTipoImportoDutching}

        For Each cmbP As ComboBox In lstTipoImportoDutching
            With cmbP
                .Items.Add(My.Resources.RisorseBT.STRTG_tipoStake_0_Fisso)
                .Items.Add(My.Resources.RisorseBT.STRTG_tipoStake_1_PercCassa)
                .Items.Add(My.Resources.RisorseBT.STRTG_tipoStake_2_PercSaldo)
                .Items.Add(My.Resources.RisorseBT.STRTG_tipoStake_3_VP)
                .Items.Add(My.Resources.RisorseBT.STRTG_tipoStake_4_Formula)
                .Items.Add(My.Resources.RisorseBT.STRTG_tipoStake_5_Formula_QM)
                .Items.Add(My.Resources.RisorseBT.STRTG_tipoStake_6_ValoreMem)
                .SelectedIndex = 0
            End With
        Next


        '------------------------------    2020-12-05 da qui si parte con i codici come "STRATEGIA.GENERALE" - "APPLICAZIONE.GENERALE"      
        With CmbSVDoveImportoDut
            ' Three items: index 0 the Mercato text, 1 Strategia, 2 Applicazione, with Mercato
            ' preselected.
            .Items.Add(My.Resources.RisorseBT.Mercato)
            .Items.Add(My.Resources.RisorseBT.Strategia)
            .Items.Add(My.Resources.RisorseBT.Applicazione)

            .SelectedIndex = 0
        End With


        ' Five quote choices. The Custom text at index 4 exists only in this combo;
        ' cmbDutchingTipoQuote stops at index 3.
        With CmbTipoQuotaCashout
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuoteCashoutGlob_quotadisp)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuoteCashoutGlob_Disp_pm1)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuoteCashoutGlob_davantibook)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuoteCashoutGlob_QPR) '2020-07-19
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuoteCashoutGlob_Custom) '2020-07-21

            .SelectedIndex = 0
        End With

        StakeBancaSegnali.setbanca()

        ' fillUPDownQuote has to populate DUD_SVOdd before a default can be chosen, because
        ' SelectedItem refers to an entry of that list.
        fillUPDownQuote(DUD_SVOdd, True)

        ' The default is given as the text "3". DomainUpDown selects it only if the list just
        ' filled holds an item equal to that string; otherwise the current selection is left as it
        ' was.
        DUD_SVOdd.SelectedItem = "3"
        DUD_SVOdd.Validate()

        '2020-02-09 lista mercato
        Dim lTipoMkt As New List(Of ElementoComboConTag)

        ' The placeholder's value comes from GetEnumDescription of NONSELEZIONATO, while the loop
        ' below stores raw member names. The loop skips the name NONSELEZIONATO so that member is
        ' not listed a second time.
        lTipoMkt.Add(New ElementoComboConTag("<" & My.Resources.RisorseBT.SEL_TIPO_MKT & ">", modStrategie.GetEnumDescription(modStrategie.STRTG_tipoMercato.NONSELEZIONATO)))

        ' Member names are sorted with OrderBy using the default culture-aware string comparison,
        ' not by enum value. Each is shown as the name followed by TraduciMarketType's text in
        ' brackets, while the bare name is the stored value: a member X translated as T appears as
        ' "X (T)" with value "X".
        For Each strTitolo As String In [Enum].GetNames(GetType(modStrategie.STRTG_tipoMercato)).OrderBy(Function(x) x.ToString)
            If strTitolo <> "NONSELEZIONATO" Then
                lTipoMkt.Add(New ElementoComboConTag(strTitolo & " (" & TraduciMarketType(strTitolo) & ")", strTitolo))
            End If
        Next

        With CmbMercatoAzione
            .DataSource = lTipoMkt
            .DisplayMember = "Description"
            .ValueMember = "idSelezione"
            .SelectedIndex = 0
        End With

        '2021-02-10

        With CmbPriorita
            ' Index 0 holds the not-assigned text and indexes 1 to 10 hold "1" to "10", so the
            ' selected index equals the priority number. Choosing index 7 shows "7", and 0 means
            ' no priority.
            .Items.Add(My.Resources.RisorseBT.Non_assegnata)
            Dim valP As Integer
            For valP = 1 To 10 Step 1
                .Items.Add(valP.ToString)
            Next
            .SelectedIndex = 0
        End With


        '2021-03-24
        With cmbCriterioSelezioniDutching
            ' A bracketed placeholder sits at 0, then six criteria at 1 to 6. The last one uses
            ' the resource with suffix 7, so from there on index and suffix differ: index 6 shows
            ' the ENUM_STRTG_tipoSelezione_7 text.
            .Items.Add("<" & My.Resources.RisorseBT.DM_Criterio_Ordinamento_Sel & ">")
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoSelezione_1)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoSelezione_2)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoSelezione_3)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoSelezione_4)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoSelezione_5)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoSelezione_7)


            .SelectedIndex = 0
        End With

        '2022-11-21
        With CmbPuntaBancaDutching
            ' Two sides only, as in cmbPuntaBanca: 0 PUNTA, 1 BANCA.
            .Items.Add(My.Resources.RisorseBT.STRTG_tipoLato_PUNTA)
            .Items.Add(My.Resources.RisorseBT.STRTG_tipoLato_BANCA)
            .SelectedIndex = 0
        End With


        '2020-07-01 TIPO QUOTE per DUTCHING
        With cmbDutchingTipoQuote


            ' These four texts repeat the first four of CmbTipoQuotaCashout in the same order, so
            ' an index means the same quote kind in both. The default comes from
            ' BTOptions.CashOut.TipoQuotaCashout, which must convert to 0 through 3; a value of 4
            ' would be outside this four-item list, and setting it throws
            ' ArgumentOutOfRangeException.
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuoteCashoutGlob_quotadisp)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuoteCashoutGlob_Disp_pm1)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuoteCashoutGlob_davantibook)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuoteCashoutGlob_QPR) '2020-07-19

            .SelectedIndex = CInt(BTOptions.CashOut.TipoQuotaCashout)
        End With

        ''  2022-11-22  totalizzatore

        With CmbTipoDutching
            ' Index 0 is the StakeDisponibile text and index 1 the ProfittoRichiesto text, with
            ' the first preselected.
            .Items.Add(My.Resources.RisorseBT.STRTG_tipoDutching_StakeDisponibile)
            .Items.Add(My.Resources.RisorseBT.STRTG_tipoDutching_ProfittoRichiesto)
            .SelectedIndex = 0
        End With


        '' creating invisible width tab....
        TabControl1.ItemSize = New Size(0, 1)
        ' With fixed sizing and an item size of 0 by 1 pixel, the tab headers shrink to a strip
        ' the user can't click, so the page on show has to be set from code.
        TabControl1.SizeMode = TabSizeMode.Fixed


        '2022-09-01 incremento valore di default a 2

        NUP_TicksTrading.Value = BTOptions.Trading.TRADING_TICKS
        ' NumericUpDown.Value throws ArgumentOutOfRangeException when the stored option lies
        ' outside the Minimum to Maximum range set on the control. BTOptions.Trading values must
        ' fit those ranges, or construction fails here.
        NUP_SL_ATTIVA.Value = BTOptions.Trading.SL_TICKS_ATTIVA
        NUP_SL_PIAZZA.Value = BTOptions.Trading.SL_TICKS_PIAZZA


        '  2022-19-19 poi diventano caselle di check
        NUP_TicksTrading.Value = BTOptions.Trading.TRADING_TICKS
        NUP_SL_ATTIVA.Value = BTOptions.Trading.SL_TICKS_ATTIVA
        NUP_SL_PIAZZA.Value = BTOptions.Trading.SL_TICKS_PIAZZA
        ' The checkbox takes its starting state straight from BTOptions.Trading.SL_INSEGUI, next
        ' to the three tick values above.
        chkInseguiSL.Checked = BTOptions.Trading.SL_INSEGUI


        ' The image is looked up by the key "A" in frmMain's imlStrategia list. A lookup by a key
        ' the list doesn't hold yields Nothing, which leaves the picture box empty.
        PictureBox1.Image = frmMain.imlStrategia.Images.Item("A")

        PictureBox1.Image = frmMain.imlStrategia.Images.Item("A")

        If GLOB_ISTEMASCURO Then
            ' Reading Me.Handle forces the window handle to be created if it doesn't exist yet, so
            ' UseImmersiveDarkMode gets a real handle before the form is shown.
            ' ApplicaSchemaColori then runs after every list above is filled, over the form and
            ' its control collection.
            UseImmersiveDarkMode(Me.Handle, True)
            ApplicaSchemaColori(Me, Me.Controls)
        End If


        ' The label shows the currency symbol held by BTNUMBERFORMAT at the moment the form is
        ' built; later changes to that format aren't picked up here.
        lblValuta.Text = BTNUMBERFORMAT.CurrencySymbol

        '-----------------   2021-11-13
        For l = 1 To 45
            ' Positions 1 to 45 are added as text, so the item at index i reads i + 1: index 0 is
            ' "1" and index 44 is "45".
            chkListPosizioniDutching.Items.Add(l.ToString)

        Next


        ' A placeholder sits at index 0, then one title per market in BTListaMercati's order, so
        ' market k of that list is at combo index k + 1. The list is read once here, so markets
        ' added to BTListaMercati afterwards are not shown by this instance.
        cmbNomiMercatiDutching.Items.Add("<" & My.Resources.RisorseBT.Selezionare & ">")
        For Each mk As clsBTMercato In BTListaMercati
            cmbNomiMercatiDutching.Items.Add(mk.getTitoloMercato(False))
        Next
        cmbNomiMercatiDutching.SelectedIndex = 0


        '------------------2022-11-22


        If MODOXTRADER Then
            ' MODOXTRADER takes priority over the jurisdiction. Otherwise only "IT", "ES" and
            ' "COM" set HelpNamespace, and any other ExchangeJurisdiction leaves it untouched by
            ' this code. Each namespace is AESD's result for a fixed string and API_KEY, so
            ' API_KEY must already hold its value when the form is constructed.
            HelpProvider1.HelpNamespace = AESD("05F3Lwivl+ZWyEf50MpyTV==E8v+SjsldCOOKh7dtQpFrgl25Fly8eayRkqY4dwCJ3RgOppq2quu4QOnQXGc4QBihnl1hCq7h1sClAC0384ZDEz0zBrCpGdJAZD9BdCYT4GE/2NsF8uV6+mZf9cxEle6A8H4SwtfCu527Ko8UM7vhA==", API_KEY)

        Else

            If ExchangeJurisdiction = "IT" Then
                HelpProvider1.HelpNamespace = AESD("ipDeDMU7Acn59S02F7msFj==Nr7mHdRyqujOmsiFA8N6sRZRDn2M33FiCzwLhbPnFHXLl9k34b+MVXdoI0PG2sg+8tTDfeYqIDKJEuWeIr3+dvK/6H0Gqm4U8Lp75QdBoLDcbPE/zvAOgvDg/6CehwuCKNfDxCAr8pQ1ibCpC6ZpVP==", API_KEY)
            ElseIf ExchangeJurisdiction = "ES" Then
                HelpProvider1.HelpNamespace = AESD("Y7ZEpsEChfPQLli3ETD5nk==yY0hegs/CKZFPanRUhH3B0nWvFItGk0a7LnHwuHqOIzImgscQVkLOi/XCOgRG4nU1EN79h/uRNq1rqcA890nAbHDGmdWhq2DLX2Rv7ji1E8sKKoNRT3JJIwJOlfapeGM3hLIhP5ale+DoKH8TgmDYX==", API_KEY)
            ElseIf ExchangeJurisdiction = "COM" Then
                HelpProvider1.HelpNamespace = AESD("DyOhC2lXCvA3IZgWnwXxlg==xK5+jFyQF9+rs8KMm9uOByAZVckClPzBxMHAidA22udwcFv/uIk1XmvEpARPlU7h9u2TxCrS1LtsFcZHK9+P2dKHHo4YVIT1y1r0lcXkl8FtMZUdbJGFf1IOY72EAqobuZXzDXthFahkVEu8r1xZ3H==", API_KEY)
            End If
        End If

        ' The flag is cleared only here, after the last selection and option assignment, so every
        ' change event raised by the constructor's own work after initializeGraphicResources sees
        ' it set.
        fasecaricamento = False


    End Sub


End Class
