' Builds the condition-editor form by filling every dropdown, checked list and label with its
' fixed choices, mostly localized text from RisorseBT, and giving each one a default selection.
' The fasecaricamento flag is True from before InitializeComponent until the last statement, so
' code that reads it can tell set-up changes from user edits. The condition-type and market-type
' combos are data-bound to ElementoComboConTag lists whose value is an enum member name. Most
' other combos take plain items, so meaning depends only on item position. Last, the dark theme is
' applied and the help namespace is chosen by trading mode and exchange jurisdiction.
Imports SyriRen.ModApiBetfair
Imports SyriRen.modStrategie
Imports System.ComponentModel
Imports System.Threading.Thread
Imports System.Data.OleDb
Imports BF = Betfair.ESAClient.Protocol
Imports System.ComponentModel.Design.ObjectSelectorEditor


Partial Public Class frmEditCondizione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to True before InitializeComponent runs, so any event raised while designer properties
    ''' and the defaults below are assigned sees the form as still loading. Reset to False only at
    ''' the end of the constructor.
    ''' </summary>
    Dim fasecaricamento As Boolean = False

    ''' <summary>
    ''' Public brushes, one for each condition family. The Brushes.* entries are shared framework
    ''' instances. The SolidBrush entries are created for each form; for example FromArgb(255, 255,
    ''' 200) is red 255, green 255, blue 200, a pale yellow.
    ''' </summary>
    Public COLORECONDIZIONI_POSIZ_ECON As Brush = Brushes.LightGreen
    Public COLORECONDIZIONI_RIS_CALCIO As Brush = New SolidBrush(Color.FromArgb(255, 255, 200))
    Public COLORECONDIZIONI_RIS_TENNIS As Brush = New SolidBrush(Color.FromArgb(255, 255, 150))
    Public COLORECONDIZIONI_VALOREMEM As Brush = Brushes.LightBlue
    Public COLORECONDIZIONI_FORMULA As Brush = Brushes.Cyan
    Public COLORECONDIZIONI_STRAT As Brush = New SolidBrush(Color.FromArgb(255, 222, 222))
    Public COLORECONDIZIONI_CAVALLI As Brush = Brushes.LightSkyBlue


    ''' <summary>
    ''' InitializeComponent must run first, because every later statement reaches designer-created
    ''' controls that do not exist before it.
    ''' </summary>
    Public Sub New()

        ' la chiamata è richiesta dalla finestra di progettazione.
        fasecaricamento = True
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        Dim l As New List(Of ElementoComboConTag)

        ' Each entry pairs resource text for display with the enum member name as its tag. The add
        ' order is the dropdown order, and the Indefinita placeholder must stay first because
        ' SelectedIndex 0 is chosen below.
        l.Add(New ElementoComboConTag("<" + RisorseBT.CONDIZIONE_Selezionare + ">", STRTG_tipoCondizione.Indefinita.ToString))
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_QuotaPrimoLivBook, STRTG_tipoCondizione.QuotaPrimoLivBook.ToString))
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_SpreadPuntaBancaSelezione, STRTG_tipoCondizione.SpreadPuntaBancaSelezione.ToString))
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_TempoNonSospesoMKT, STRTG_tipoCondizione.TempoNonSospesoMKT.ToString))
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_PercentualeBookMKT, STRTG_tipoCondizione.PercentualeBookMKT.ToString))
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_StatoMercato, STRTG_tipoCondizione.StatoMercato.ToString))
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_StatoSelezione, STRTG_tipoCondizione.StatoSelezione.ToString))
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_MercatoInGioco, STRTG_tipoCondizione.MercatoInGioco.ToString))
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_TipoMercato, STRTG_tipoCondizione.TipoMercato.ToString))
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_NumeroSelezioniMercato, STRTG_tipoCondizione.NumeroSelezioniMercato.ToString))
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_LiquiditaDisponibile, STRTG_tipoCondizione.LiquiditaDisponibile.ToString))
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_VolumeScambiato, STRTG_tipoCondizione.VolumeScambiato.ToString))
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_VolumePercentuale, STRTG_tipoCondizione.VolumePercentuale.ToString))
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_ValoreScambiatoSelezione, STRTG_tipoCondizione.ValoreScambiatoSelezione.ToString))
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_ConfrontaQuoteSelezioni, STRTG_tipoCondizione.ConfrontaQuoteSelezioni.ToString))
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_ConfrontoQuoteStorico, STRTG_tipoCondizione.ConfrontoQuoteStorico.ToString))
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_ConfrontaVolumeSelezioni, STRTG_tipoCondizione.ConfrontaVolumeSelezioni.ToString))
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_PosSelOrd, STRTG_tipoCondizione.PosSelOrd.ToString))
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_CashoutDisponibile, STRTG_tipoCondizione.CashoutDisponibile.ToString))
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_ContaScommesse, STRTG_tipoCondizione.ContaScommesse.ToString))
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_ProfittoPerdita, STRTG_tipoCondizione.ProfittoPerdita.ToString))
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_PL_Conto, STRTG_tipoCondizione.PL_Conto.ToString))
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_ScommessaInPiazzamento, STRTG_tipoCondizione.ScommessaInPiazzamento.ToString))
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_PosizioneTradingSelezione, STRTG_tipoCondizione.PosizioneTradingSelezione.ToString))
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_SaldoContoBetfair, STRTG_tipoCondizione.SaldoContoBetfair.ToString))
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_PosizioneMieScommesse, STRTG_tipoCondizione.PosizioneMieScommesse.ToString))

        ' The stored tag is the enum name TempoUltimoAbbin, not the resource key's wording. Code
        ' matching on SelectedValue must use the enum name.
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_TempoDaUltimoAbbinamento, STRTG_tipoCondizione.TempoUltimoAbbin.ToString))
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_ErisultatoImpossibile, STRTG_tipoCondizione.ErisultatoImpossibile.ToString))
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_NumeroGoalsPartita, STRTG_tipoCondizione.NumeroGoalsPartita.ToString))
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_RisultatoPartita, STRTG_tipoCondizione.RisultatoPartita.ToString))
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_RelazioneGoals, STRTG_tipoCondizione.RelazioneGoals.ToString))
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_EventiSquadra, STRTG_tipoCondizione.EventiSquadra.ToString))
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_TempoPartita, STRTG_tipoCondizione.TempoPartita.ToString))
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_CalcioGoalSegnato, STRTG_tipoCondizione.CalcioGoalSegnato.ToString))
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_TennisPunteggio, STRTG_tipoCondizione.TennisPunteggio.ToString))
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_TennisPunteggioRel, STRTG_tipoCondizione.TennisPunteggioRel.ToString))
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_TennisServizio, STRTG_tipoCondizione.TennisServizio.ToString))
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_TennisPuntoVinto, STRTG_tipoCondizione.TennisPuntoVinto.ToString))
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_RaceStatus, STRTG_tipoCondizione.Racestatus.ToString))
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_RaceTimer, STRTG_tipoCondizione.RaceTimer.ToString))
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_NumeroEsecRegola, STRTG_tipoCondizione.NumeroEsecRegola.ToString))
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_StrategiaApplicata, STRTG_tipoCondizione.StrategiaApplicata.ToString))
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_Formula, STRTG_tipoCondizione.Formula.ToString))
        l.Add(New ElementoComboConTag(RisorseBT.CONDIZIONE_ValoreMemorizzato, STRTG_tipoCondizione.ValoreMemorizzato.ToString))
        ' These three combos get no items in this constructor, so index 0 depends on items defined
        ' in the designer. On an empty ComboBox, setting index 0 throws
        ' ArgumentOutOfRangeException.
        CmbRaceStatus.SelectedIndex = 0
        CmbTipoRaceTimer.SelectedIndex = 0
        CmbSelectionStatus.SelectedIndex = 0

        SelezioneB.lblSelezione.Text = RisorseBT.Selezione + " B"
        SelezioneS.lblSelezione.Text = RisorseBT.Selezione + " B"
        SelezioneV.lblSelezione.Text = RisorseBT.Selezione + " B"

        ' DisplayMember and ValueMember are property names of ElementoComboConTag, resolved by
        ' reflection when binding. SelectedValue therefore yields the enum name string, for
        ' example "Formula" for the second-to-last entry.
        With CmbTipoCondizione
            .DataSource = l
            .DisplayMember = "Description"
            .ValueMember = "idSelezione"
            .SelectedIndex = 0
        End With

        ' Plain items with no tag, so open, suspended and closed sit at indexes 0, 1 and 2.
        ' Reordering these lines changes the index that each state maps to.
        With CmbStatoMercato
            .Items.Add(RisorseBT.STATO_MERCATO_APERTO)
            .Items.Add(RisorseBT.STATO_MERCATO_SOSPESO)
            .Items.Add(RisorseBT.STATO_MERCATO_CHIUSO)
            .SelectedIndex = 0
        End With

        With cmbPuntaBanca2
            .Items.Add(RisorseBT.Book_Punta)
            .Items.Add(RisorseBT.Book_Banca)
            .SelectedIndex = 0
        End With

        With CmbLatoMieSc
            .Items.Add(RisorseBT.Scommesse_Punta)
            .Items.Add(RisorseBT.Scommesse_Banca)
            .SelectedIndex = 0
        End With

        ' "Goal" is a literal and is not localized, unlike its neighbours. Index 0 means any
        ' suspension reason.
        With cmbMotivoSosp
            .Items.Add(RisorseBT.Qualsiasi)
            .Items.Add("Goal")
            .Items.Add(RisorseBT.SUSPENDREASON_Penalty)
            .SelectedIndex = 0
        End With

        ' Scans each tab page's direct children, cast to Panel. A non-Panel control placed
        ' directly on a tab page would throw InvalidCastException here. Only combos that are
        ' immediate children of those panels are reached, so one inside a GroupBox within a panel
        ' would be left empty.
        For Each t In TabControl1.TabPages
            For Each item As System.Windows.Forms.Panel In t.Controls()
                ' Any combo whose name starts with CmbOperatore gets the six comparison operators.
                ' Index 2 ("=") is the default, so a new operator combo only needs the right name
                ' prefix to be filled.
                For Each c As ComboBox In (From c1 As ComboBox In item.Controls.OfType(Of ComboBox)() Order By c1.Name Where c1.Name.StartsWith("CmbOperatore")).ToList
                    With c
                        .Items.Add("<")
                        .Items.Add("<=")
                        .Items.Add("=")
                        .Items.Add(">=")
                        .Items.Add(">")
                        .Items.Add("<>")
                        .SelectedIndex = 2
                    End With
                Next

                ' Same scan for the CmbPiuOMeno prefix: index 0 is plus and index 1 is minus.
                For Each c As ComboBox In (From c1 As ComboBox In item.Controls.OfType(Of ComboBox)() Order By c1.Name Where c1.Name.StartsWith("CmbPiuOMeno")).ToList
                    With c
                        .Items.Add(RisorseBT.più)
                        .Items.Add(RisorseBT.meno)
                        .SelectedIndex = 0
                    End With
                Next

            Next

        Next

        ' Filled explicitly, apart from the panel scan above. If this combo were also an immediate
        ' child of a tab-page panel, it would receive the plus/minus pair twice.
        With CmbPiuOMenoDateSV
            .Items.Add(RisorseBT.più)
            .Items.Add(RisorseBT.meno)
            .SelectedIndex = 0
        End With

        ' Index 0 is sets, 1 is games and 2 is points. "Sets" is a literal, while the other two
        ' come from resources.
        With cmbUnitaTennisRisRel
            .Items.Add("Sets")
            .Items.Add(RisorseBT.Tennis_Games)
            .Items.Add(RisorseBT.Tennis_Punti)
            .SelectedIndex = 0
        End With

        ' One fill shared by four unit combos: index 0 is seconds, 1 is minutes and 2 is hours.
        For Each c In {CmbUnita, CmbUnita2, CmbUnitaTempoFa1, CmbUnitaTempoFa2}
            With c
                .Items.Add(RisorseBT.TIME_Secondi)
                .Items.Add(RisorseBT.TIME_Minuti)
                .Items.Add(RisorseBT.TIME_Ore)
                .SelectedIndex = 0
            End With
        Next

        ' Four ways to measure a price change, shared by the live and historical comparison
        ' panels: ticks, absolute variation, percentage, and percentage of the price minus 1.
        For Each c In {CmbDeltaTipo, CmbDeltaTipoStorico}
            With c
                .Items.Add(RisorseBT.DeltaQuota1_Ticks)
                .Items.Add(RisorseBT.DeltaQuota2_VariazQuota)
                .Items.Add(RisorseBT.DeltaQuota3_PercQuota)
                .Items.Add(RisorseBT.DeltaQuota4_PercQuotaMeno1)
                .SelectedIndex = 0
            End With
        Next

        ' Index 2 selects both teams' totals rather than a single side.
        With CmbCasaOspite
            .Items.Add(RisorseBT.Casa)
            .Items.Add(RisorseBT.Ospite)
            .Items.Add(RisorseBT.Totali_della_Partita)
            .SelectedIndex = 0
        End With

        ' Index 0 is a "select" placeholder, so a real event type starts at index 1.
        With CmbTipoEvento
            .Items.Add("<" & RisorseBT.Selezionare & ">")
            .Items.Add(RisorseBT.Cartellini_Gialli)
            .Items.Add(RisorseBT.Cartellini_Rossi)
            .Items.Add(RisorseBT.Statistiche_calci_d_angolo)
            .Items.Add(RisorseBT.Statistiche_Tiri_In_Porta)
            .Items.Add(RisorseBT.Statistiche_Tiri_Fuori)
            .Items.Add(RisorseBT.Statistiche_Tiri_Totali)
            .Items.Add(RisorseBT.Possesso_palla & " %")
            .Items.Add(RisorseBT.Statistiche_Goals_Previsti)
            .SelectedIndex = 0
        End With

        ' After the "any" entry, the loop adds 0 to 20, giving 22 items. Index n + 1 holds n
        ' goals, so index 3 means 2 goals.
        CmbGol1.Items.Add(RisorseBT.Qualsiasi)
        CmbGol2.Items.Add(RisorseBT.Qualsiasi)

        For c As Integer = 0 To 20
            CmbGol1.Items.Add(c.ToString)
            CmbGol2.Items.Add(c.ToString)
        Next

        CmbGol1.SelectedIndex = 0
        CmbGol2.SelectedIndex = 0

        ' CmbLato offers back, lay, and back-and-lay. CmbLato2 below offers only the first two, so
        ' their indexes agree for 0 and 1 only.
        With CmbLato
            .Items.Add(RisorseBT.STRTG_tipoLato_PUNTA)
            .Items.Add(RisorseBT.STRTG_tipoLato_BANCA)
            .Items.Add(RisorseBT.STRTG_tipoLato_PUNTA_E_BANCA)
            .SelectedIndex = 0
        End With

        With CmbLato2
            .Items.Add(RisorseBT.STRTG_tipoLato_PUNTA)
            .Items.Add(RisorseBT.STRTG_tipoLato_BANCA)
            .SelectedIndex = 0
        End With

        ' Only the placeholder's tag is GetEnumDescription of NONSELEZIONATO, not the enum name.
        ' Every other tag is the bare enum name. Names are sorted as strings and NONSELEZIONATO is
        ' skipped, so it appears only as the placeholder. Each label reads as the name followed by
        ' its TraduciMarketType text in brackets.
        Dim la As New List(Of ElementoComboConTag)
        la.Add(New ElementoComboConTag("<" + RisorseBT.SEL_TIPO_MKT + ">", modStrategie.GetEnumDescription(STRTG_tipoMercato.NONSELEZIONATO)))
        For Each item As String In (From x In System.Enum.GetNames(GetType(STRTG_tipoMercato)) Order By x.ToString)
            If Not item = "NONSELEZIONATO" Then
                la.Add(New ElementoComboConTag(item & " (" & TraduciMarketType(item) & ")", item))
            End If
        Next

        With CmbTipoMercato
            .DataSource = la
            .DisplayMember = "Description"
            .ValueMember = "idSelezione"
            .SelectedIndex = 0
        End With

        ' This combo is bound to a copy of the list used by CmbTipoMercato, so the two get separate
        ' CurrencyManagers through the form's BindingContext and each keeps its own selection.
        With CmbSceltaMercato
            .DataSource = New List(Of ElementoComboConTag)(la)
            .DisplayMember = "Description"
            .ValueMember = "idSelezione"
            .SelectedIndex = 0
        End With

        ' Only three price sources are offered for the A and B bet prices here.
        For Each c In {cmbTipoQuotaACS, cmbTipoQuotaBCS}
            With c
                .Items.Add(RisorseBT.ENUM_STRTG_tipoQuotaScommessa_2MQP)
                .Items.Add(RisorseBT.ENUM_STRTG_tipoQuotaScommessa_3MQB)
                .Items.Add(RisorseBT.ENUM_STRTG_tipoQuotaScommessa_4UQS)
                .SelectedIndex = 0
            End With
        Next

        ' Eight price sources. The numeric suffix in each resource name is not the index:
        ' _9QMEDIASCPUNTA sits at index 6 and _10QMEDIASCBANCA at index 7.
        For Each c In {CmbParametroA, CmbParametroB}
            With c
                .Items.Add(RisorseBT.ENUM_STRTG_tipoQuotaScommessa_2MQP)
                .Items.Add(RisorseBT.ENUM_STRTG_tipoQuotaScommessa_3MQB)
                .Items.Add(RisorseBT.ENUM_STRTG_tipoQuotaScommessa_4UQS)
                .Items.Add(RisorseBT.ENUM_STRTG_tipoQuotaScommessa_5QMAXS)
                .Items.Add(RisorseBT.ENUM_STRTG_tipoQuotaScommessa_6QMINS)
                .Items.Add(RisorseBT.ENUM_STRTG_tipoQuotaScommessa_7QPIUS)
                .Items.Add(RisorseBT.ENUM_STRTG_tipoQuotaScommessa_9QMEDIASCPUNTA)
                .Items.Add(RisorseBT.ENUM_STRTG_tipoQuotaScommessa_10QMEDIASCBANCA)
                .SelectedIndex = 0
            End With
        Next

        ' Here the suffix of each resource name equals its index, from VB_0 at 0 to VB_8 at 8.
        With cmbTipoQuotaValQuota
            .Items.Add(RisorseBT.ENUM_STRTG_tipoQuotaVB_0)
            .Items.Add(RisorseBT.ENUM_STRTG_tipoQuotaVB_1MQP)
            .Items.Add(RisorseBT.ENUM_STRTG_tipoQuotaVB_2MQB)
            .Items.Add(RisorseBT.ENUM_STRTG_tipoQuotaVB_3UQS)
            .Items.Add(RisorseBT.ENUM_STRTG_tipoQuotaVB_4QMAXS)
            .Items.Add(RisorseBT.ENUM_STRTG_tipoQuotaVB_5QMINS)
            .Items.Add(RisorseBT.ENUM_STRTG_tipoQuotaVB_6QPIUS)
            .Items.Add(RisorseBT.ENUM_STRTG_tipoQuotaVB_7QMEDIASCPUNTA)
            .Items.Add(RisorseBT.ENUM_STRTG_tipoQuotaVB_8QMEDIASCBANCA)
            .SelectedIndex = 0
        End With

        ' The up-down is filled first because setting SelectedItem to "3" only selects an entry
        ' whose text matches exactly "3" in the filled list.
        fillUPDownQuote(DUD_SVOdd, True)
        DUD_SVOdd.SelectedItem = "3"
        DUD_SVOdd.Validate()

        ' Set counts from 0 to 3, after "any" at index 0, so index k + 1 means k sets.
        For Each c In {CmbSetVinti1, CmbSetVinti2}
            With c
                .Items.Add(RisorseBT.Qualsiasi)
                .Items.Add("0")
                .Items.Add("1")
                .Items.Add("2")
                .Items.Add("3")
                .SelectedIndex = 0
            End With
        Next

        ' Game counts from 0 to 25 after "any", giving 27 items. Index 13 means 12 games.
        For Each c In {CmbGiochiVinti1, CmbGiochiVinti2}
            With c
                .Items.Add(RisorseBT.Qualsiasi)
                For i As Integer = 0 To 25
                    .Items.Add(i.ToString)
                Next
                .SelectedIndex = 0
            End With
        Next

        ' Tennis point steps by position: 0 is any, then 0, 15, 30 and 40 at indexes 1 to 4, and
        ' advantage at 5.
        For Each c In {CmbPuntiVinti1, CmbPuntiVinti2}
            With c
                .Items.Add(RisorseBT.Qualsiasi)
                .Items.Add("0")
                .Items.Add("15")
                .Items.Add("30")
                .Items.Add("40")
                .Items.Add(RisorseBT.Tennis_Vantaggio)
                .SelectedIndex = 0
            End With
        Next

        ' Uses the same sort and the same NONSELEZIONATO exclusion as the CmbTipoMercato list, but
        ' has no placeholder. Item i here is the same market type as entry i + 1 there.
        With chkListTipiMKTPLConto
            For Each p As String In
                (From x In System.Enum.GetNames(GetType(STRTG_tipoMercato)) Order By x.ToString)
                If Not p = "NONSELEZIONATO" Then
                    .Items.Add(p)
                End If
            Next

        End With

        ' Exactly 39 sports, indexes 0 to 38, listed in the order given by getOrderedSportID.
        ' Covering more sports means raising the upper bound.
        With chkListTipiSport
            For i As Integer = 0 To 38
                .Items.Add(ModSports.getSportNameById(getOrderedSportID(i)))
            Next
        End With

        ' The icon is looked up by key "C" in the main form's image list. The currency labels take
        ' the symbol from the application's number format.
        PictureBox1.Image = frmMain.imlStrategia.Images("C")
        lblvaluta1.Text = BTNUMBERFORMAT.CurrencySymbol
        lblvaluta3.Text = BTNUMBERFORMAT.CurrencySymbol
        lblvaluta4.Text = BTNUMBERFORMAT.CurrencySymbol
        With CmbOpTestoSV
            .Items.Add(RisorseBT.ENUM_STRTG_tipoOpConfTesto_Uguale)
            .Items.Add(RisorseBT.ENUM_STRTG_tipoOpConfTesto_IniziaPer)
            .Items.Add(RisorseBT.ENUM_STRTG_tipoOpConfTesto_Contiene)
            .SelectedIndex = 0
        End With

        With CmbTipoValoreScambiato
            .Items.Add(RisorseBT.TipoValore_UVS)
            .Items.Add(RisorseBT.TipoValore_VSA)
            .SelectedIndex = 0
        End With

        ' Placeholder at index 0, followed by selection kinds 1 to 5 and 7, with no kind 6. The _7
        ' entry therefore sits at index 6.
        With CmbSelOrd
            .Items.Add("<" & RisorseBT.DM_Criterio_Ordinamento_Sel & ">")
            .Items.Add(RisorseBT.ENUM_STRTG_tipoSelezione_1)
            .Items.Add(RisorseBT.ENUM_STRTG_tipoSelezione_2)
            .Items.Add(RisorseBT.ENUM_STRTG_tipoSelezione_3)
            .Items.Add(RisorseBT.ENUM_STRTG_tipoSelezione_4)
            .Items.Add(RisorseBT.ENUM_STRTG_tipoSelezione_5)
            .Items.Add(RisorseBT.ENUM_STRTG_tipoSelezione_7)
            .SelectedIndex = 0
        End With

        ' Reading Handle forces the window handle to be created so the dark title bar can be set.
        ' The colour scheme is applied only after all the items above are in place.
        If GLOB_ISTEMASCURO Then
            UseImmersiveDarkMode(Handle, True)
            ApplicaSchemaColori(Me, Controls)
        End If

        rbMercatoInGiocoNONSARA.Text = RisorseBT.Mercato + " " + RisorseBT.Non_Sarà_in_gioco.ToLower

        ' Today carries the date with a time of midnight.
        DTPickerDeltaTSV.Value = Today

        ' MODOXTRADER takes priority over jurisdiction. Otherwise the jurisdiction must equal
        ' "IT", "ES" or "COM" exactly, as a case-sensitive comparison. Any other value leaves
        ' HelpNamespace as the designer set it. Each path passes a different encoded string to
        ' AESD with mod_Cript.API_KEY.
        If MODOXTRADER Then
            '-----------------------------CaricamentoFile Help di SyriRen---------------------------------------------------
            HelpProvider1.HelpNamespace = AESD("Av4goNQ1NQmedamNyvQhCs==4nl/y+tttuqsR5K99Xal3srKJWmdJ4+8hSaytkPezLj9/gcEMiA4/g7FfLN85uZRN95wi4kmCmFFaLsKpZjciTojcEUFOWQ2uegjUqXrnhnUZRNKz0aZgSl6GkvnvJYkdEgGR0hnmLOehMV34TAUnq==", mod_Cript.API_KEY)
            '----------------------------------------------------------------------------------------------------------------
        Else
            If ExchangeJurisdiction = "IT" Then
                '-----------------------------CaricamentoFile Help di SyriRen---------------------------------------------------
                HelpProvider1.HelpNamespace = AESD("py0HtwnD6ionMx21nd2BcW==FNiQZQYbGAFJyJUVPrgkzcBrcs92UeD2RZ84rMCnwUFzQoLbe6/JnH+VqE4zn+0LwKifItLd+TWPEInQTDf+U8rnmzsJ0ARDsgefoJmol7Lzvlq/BbtO7GPZT14T2ltD4V5wlEN+9vPtxRFn6OHQVy==", mod_Cript.API_KEY)
                '----------------------------------------------------------------------------------------------------------------
            ElseIf ExchangeJurisdiction = "ES" Then
                '-----------------------------CaricamentoFile Help di SyriRen---------------------------------------------------
                HelpProvider1.HelpNamespace = AESD("CKLdnPSbCLz1W5uKUH+eUO==P/NvVMvS3OSg/TVUXN1RUcITM9wU0j7dUnago+2BLETr0JnLsV0Fi8IejxlJWO+kJlN4UQ6Z9ezGhIKVfMQmxveEl79HR85Yb7ciWm+h5JC2gpZvwn/NCZ+QnOnmZRFERpFgajZWuwu6y4sE+Ui2Gs==", mod_Cript.API_KEY)
                '----------------------------------------------------------------------------------------------------------------
            ElseIf ExchangeJurisdiction = "COM" Then
                '-----------------------------CaricamentoFile Help di SyriRen---------------------------------------------------
                HelpProvider1.HelpNamespace = AESD("UwfyCWWzqRphLRNLg6aNeM==ZQxtqYhPOOJP67pR03x5GSy1vuQZOcs71cyWse/uOUygRd9lJT/qChD1+k80dAI/DBPHaBq69hu4sxEIlbzFAVlzgAtj3joEp2i+RzZ7EbGOI0vDJRJPD7MTWs+yh10DlmnJABHu70knyC7r3tZCiX==", mod_Cript.API_KEY)
                '----------------------------------------------------------------------------------------------------------------
            End If


        End If

        ' Reached only after every step above has completed, which ends the loading phase.
        fasecaricamento = False

    End Sub

End Class
