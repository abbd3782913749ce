' Declares the enumerations that describe strategy rules: the condition a rule tests, how
' conditions are linked and compared, where a quote comes from, which side a bet is on, which
' action runs, how a cashout quote is picked, the unit of a quote shift, the dutching mode and the
' market type. Most members carry a System.ComponentModel DescriptionAttribute. Its text is either
' an identifier-like key or, for operators and links, the literal symbol. Every enum is
' Serializable and, apart from explicit zeros, uses implicit sequential values, so each member's
' number depends on its position. Three enums list overlapping quote sources under different
' numbers, so values must be mapped between them by name, never by integer cast.
Imports System.ComponentModel
Imports SyriRen.BFLib
Imports SyriRen.DBManager

Partial Public Module modStrategie

    ''' <summary>
    ''' Kinds of condition a strategy rule can test. Indefinita is pinned to 0, so a field of this
    ''' type that was never assigned reads as Indefinita, which separates an unchosen condition from
    ''' a real one. The other members count up from 1 and end with PosSelOrd at 43. Inserting a
    ''' member anywhere but the end renumbers everything after it and changes the meaning of any
    ''' condition kind stored as a number.
    ''' </summary>
    <Serializable()>
    Public Enum STRTG_tipoCondizione
        <Description("CONDIZIONE_Selezionare")> Indefinita = 0
        <Description("CONDIZIONE_QuotaPrimoLivBook")> QuotaPrimoLivBook
        <Description("CONDIZIONE_SpreadPuntaBancaSelezione")> SpreadPuntaBancaSelezione
        <Description("CONDIZIONE_TempoNonSospesoMKT")> TempoNonSospesoMKT
        <Description("CONDIZIONE_PercentualeBookMKT")> PercentualeBookMKT
        <Description("CONDIZIONE_RisultatoPartita")> RisultatoPartita
        <Description("CONDIZIONE_StatoMercato")> StatoMercato
        <Description("CONDIZIONE_MercatoInGioco")> MercatoInGioco
        <Description("CONDIZIONE_TipoMercato")> TipoMercato
        <Description("CONDIZIONE_NumeroSelezioniMercato")> NumeroSelezioniMercato
        <Description("CONDIZIONE_VolumeScambiato")> VolumeScambiato
        <Description("CONDIZIONE_CashoutDisponibile")> CashoutDisponibile
        <Description("CONDIZIONE_ContaScommesse")> ContaScommesse
        <Description("CONDIZIONE_NumeroEsecRegola")> NumeroEsecRegola
        <Description("CONDIZIONE_NumeroGoalsPartita")> NumeroGoalsPartita
        <Description("CONDIZIONE_RelazioneGoals")> RelazioneGoals
        <Description("CONDIZIONE_ProfittoPerdita")> ProfittoPerdita
        <Description("CONDIZIONE_PosizioneTradingSelezione")> PosizioneTradingSelezione
        <Description("CONDIZIONE_EventiSquadra")> EventiSquadra
        <Description("CONDIZIONE_PosizioneMieScommesse")> PosizioneMieScommesse
        <Description("CONDIZIONE_ErisultatoImpossibile")> ErisultatoImpossibile
        <Description("CONDIZIONE_SaldoContoBetfair")> SaldoContoBetfair
        <Description("CONDIZIONE_ConfrontaQuoteSelezioni")> ConfrontaQuoteSelezioni
        <Description("CONDIZIONE_ConfrontaVolumeSelezioni")> ConfrontaVolumeSelezioni
        <Description("CONDIZIONE_Formula")> Formula
        <Description("CONDIZIONE_TempoPartita")> TempoPartita
        ''' <summary>
        ''' The member name and its Description key differ here: TempoUltimoAbbin against
        ''' TempoDaUltimoAbbinamento. Text read through the attribute therefore cannot be rebuilt
        ''' from the member name. The same holds for Racestatus, whose key spells RaceStatus.
        ''' </summary>
        <Description("CONDIZIONE_TempoDaUltimoAbbinamento")> TempoUltimoAbbin
        <Description("CONDIZIONE_TennisPunteggio")> TennisPunteggio
        <Description("CONDIZIONE_TennisServizio")> TennisServizio
        <Description("CONDIZIONE_TennisPuntoVinto")> TennisPuntoVinto
        <Description("CONDIZIONE_TennisPunteggioRel")> TennisPunteggioRel
        <Description("CONDIZIONE_CalcioGoalSegnato")> CalcioGoalSegnato
        <Description("CONDIZIONE_PL_Conto")> PL_Conto
        <Description("CONDIZIONE_LiquiditaDisponibile")> LiquiditaDisponibile
        <Description("CONDIZIONE_VolumePercentuale")> VolumePercentuale
        <Description("CONDIZIONE_ConfrontoQuoteStorico")> ConfrontoQuoteStorico
        <Description("CONDIZIONE_ValoreScambiatoSelezione")> ValoreScambiatoSelezione
        <Description("CONDIZIONE_ValoreMemorizzato")> ValoreMemorizzato
        <Description("CONDIZIONE_ScommessaInPiazzamento")> ScommessaInPiazzamento
        <Description("CONDIZIONE_RaceStatus")> Racestatus
        <Description("CONDIZIONE_RaceTimer")> RaceTimer
        <Description("CONDIZIONE_StatoSelezione")> StatoSelezione
        <Description("CONDIZIONE_StrategiaApplicata")> StrategiaApplicata
        ''' <summary>
        ''' PosSelOrd holds the highest value, 43. New condition kinds belong after it so that
        ''' values 0 to 43 keep their meaning.
        ''' </summary>
        <Description("CONDIZIONE_PosSelOrd")> PosSelOrd
    End Enum

    ''' <summary>
    ''' Text comparison modes numbered 0 to 2. With no unset member, a field that is never assigned
    ''' already selects Uguale.
    ''' </summary>
    <Serializable()>
    Public Enum STRTG_tipoOperatoreConfrontoTesto
        <Description("ENUM_STRTG_tipoOpConfTesto_Uguale")> Uguale
        <Description("ENUM_STRTG_tipoOpConfTesto_IniziaPer")> IniziaPer
        <Description("ENUM_STRTG_tipoOpConfTesto_Contiene")> Contiene
    End Enum

    ''' <summary>
    ''' Ways of combining a rule's conditions: legameAND 0, legameOR 1, legameMINMAX 2. The
    ''' Description holds the plain label (AND, OR, MINMAX) rather than a key, and a field that is
    ''' never assigned holds legameAND.
    ''' </summary>
    <Serializable()>
    Public Enum STRTG_tipoLegameCond
        <Description("AND")> legameAND
        <Description("OR")> legameOR
        <Description("MINMAX")> legameMINMAX
    End Enum

    ''' <summary>
    ''' Numeric comparison operators. Each Description is the operator's own symbol, so reading the
    ''' attribute of Maggiore yields "&gt;". Minore through Maggiore (0 to 4) run in order from &lt;
    ''' to &gt;, and Diverso follows at 5 rather than sitting inside that sequence.
    ''' </summary>
    <Serializable()>
    Public Enum STRTG_tipoOperatoreConfronto
        <Description("<")> Minore
        <Description("<=")> MinoreUguale
        <Description("=")> Uguale
        <Description(">=")> MaggioreUguale
        <Description(">")> Maggiore
        <Description("<>")> Diverso
    End Enum

    ''' <summary>
    ''' Quote range filter: Qualsiasi 0, SingolaQuota 1, RangeQuote 2. A field that is never
    ''' assigned is Qualsiasi.
    ''' </summary>
    <Serializable()>
    Public Enum STRTG_tipoRangeQuote
        <Description("STRTG_tipoRangeQuote_Qualsiasi")> Qualsiasi
        <Description("STRTG_tipoRangeQuote_Singola")> SingolaQuota
        <Description("STRTG_tipoRangeQuote_Range")> RangeQuote
    End Enum

    <Serializable()>
    Public Enum STRTG_tipoQuotaConfronto
        ''' <summary>
        ''' Quote sources for comparisons, numbered 0 to 7. There is no NonDefinito slot and no
        ''' Description attribute, so a field that is never assigned already selects
        ''' Migl_Quota_Punta. Each member has a counterpart one number higher in
        ''' STRTG_tipoQuotaValoreBook. For example, UQS is 2 here, 3 there and 4 in
        ''' STRTG_tipoQuotaScommessa, so casting the integer from one enum to another would pick a
        ''' different source.
        ''' </summary>
        Migl_Quota_Punta
        Migl_Quota_Banca
        UQS
        QMAXS
        QMINS
        QPIUS
        QMEDIASCPUNTA
        QMEDIASCBANCA
    End Enum

    <Serializable()>
    Public Enum STRTG_tipoLato
        ''' <summary>
        ''' Bet side: Punta 0, Banca 1, and Entrambi 2 for both sides together. A field that is
        ''' never assigned means Punta.
        ''' </summary>
        <Description("STRTG_tipoLato_PUNTA")> Punta
        <Description("STRTG_tipoLato_BANCA")> Banca
        <Description("STRTG_tipoLato_PUNTA_E_BANCA")> Entrambi
    End Enum


    ''' <summary>
    ''' Actions a rule can run. As in STRTG_tipoCondizione, Indefinita is pinned to 0 as the unset
    ''' state, and the list ends with SospendiRegola at 20. Description keys do not always echo the
    ''' member name: AggiungiMercatoAPreferiti uses AZIONE_AddPreferiti and PiazzaScommessa uses
    ''' AZIONE_Piazza_scommessa.
    ''' </summary>
    <Serializable()>
    Public Enum STRTG_tipoAzione
        <Description("AZIONE_Selezionare")> Indefinita = 0
        <Description("AZIONE_Piazza_scommessa")> PiazzaScommessa
        <Description("AZIONE_CancellaScommessa")> CancellaScommessa
        <Description("AZIONE_MostraMessaggio")> MostraMessaggio
        <Description("AZIONE_ResettaEsecRegola")> ResettaEsecRegola
        <Description("AZIONE_Cashout")> Cashout
        <Description("AZIONE_RiproduciSuono")> RiproduciSuono
        <Description("AZIONE_InviaEmail")> InviaEmail
        <Description("AZIONE_VoidSelezione")> VoidSelezione
        <Description("AZIONE_PiazzaScCondizionata")> PiazzaScCondizionata
        <Description("AZIONE_ArrestaStrategia")> ArrestaStrategia
        <Description("AZIONE_MessaggioTelegram")> MessaggioTelegram
        <Description("AZIONE_Dutching")> Dutching
        <Description("AZIONE_AddPreferiti")> AggiungiMercatoAPreferiti
        <Description("AZIONE_AttivaDisattivaRegola")> AttivaDisattivaRegola
        <Description("AZIONE_MemorizzaValore")> MemorizzaValore
        <Description("AZIONE_ApriFinestraMercato")> ApriFinestraMercato
        <Description("AZIONE_EvidenziaSelezione")> EvidenziaSelezione
        <Description("AZIONE_SpostaScommesse")> SpostaScommesse
        <Description("AZIONE_PiazzaSuSegnali")> PiazzaSuSegnali
        <Description("AZIONE_SospendiRegola")> SospendiRegola
    End Enum


    ''' <summary>
    ''' Quote sources for placing a bet, with NonDefinito at 0 as the unset state. Each Description
    ''' key embeds the member's own number followed by a tag, such as _4UQS for UQS at 4 and
    ''' _14VALOREMEM for ValoreMemorizzato at 14. Reordering or inserting members would leave keys
    ''' whose digits no longer match their values. QuotaFissa (1) and RifScommessaPrec (8) have no
    ''' value-book counterpart, so the shared members sit higher here. For example, MigliorePunta is
    ''' 2 here against 1 there, and QuotaMediaScPunta is 9 here against 7 there.
    ''' </summary>
    <Serializable()>
    Public Enum STRTG_tipoQuotaScommessa
        <Description("ENUM_STRTG_tipoQuotaScommessa_0")> NonDefinito
        <Description("ENUM_STRTG_tipoQuotaScommessa_1QF")> QuotaFissa
        <Description("ENUM_STRTG_tipoQuotaScommessa_2MQP")> MigliorePunta
        <Description("ENUM_STRTG_tipoQuotaScommessa_3MQB")> MiglioreBanca
        <Description("ENUM_STRTG_tipoQuotaScommessa_4UQS")> UQS
        <Description("ENUM_STRTG_tipoQuotaScommessa_5QMAXS")> QuotaMaxScambiata
        <Description("ENUM_STRTG_tipoQuotaScommessa_6QMINS")> QuotaMinScambiata
        <Description("ENUM_STRTG_tipoQuotaScommessa_7QPIUS")> QuotaPiuScambiata
        <Description("ENUM_STRTG_tipoQuotaScommessa_8SCPREC")> RifScommessaPrec
        <Description("ENUM_STRTG_tipoQuotaScommessa_9QMEDIASCPUNTA")> QuotaMediaScPunta
        <Description("ENUM_STRTG_tipoQuotaScommessa_10QMEDIASCBANCA")> QuotaMediaScBanca
        <Description("ENUM_STRTG_tipoQuotaScommessa_11VALOREPREDEF")> ValorePredefinito
        <Description("ENUM_STRTG_tipoQuotaScommessa_12FORMULA")> Formula
        <Description("ENUM_STRTG_tipoQuotaScommessa_13FORMULA_QM")> FormulaQM
        <Description("ENUM_STRTG_tipoQuotaScommessa_14VALOREMEM")> ValoreMemorizzato
    End Enum

    ''' <summary>Tipologia di calcolo della quota dall'analisi dei valori nel market book. Come quota scommessa, ma esclude la quota fissa e il riferimento alla scommessa precedente.</summary>
    <Serializable()>
    Public Enum STRTG_tipoQuotaValoreBook
        ''' <summary>
        ''' Numbered 0 to 8, with keys whose digits again match the value, such as _3UQS for UQS at
        ''' 3. Besides the two members the summary names, ValorePredefinito, Formula, FormulaQM and
        ''' ValoreMemorizzato (11 to 14 in STRTG_tipoQuotaScommessa) also have no member here.
        ''' Converting from that enum therefore needs a rule for six source values, not two.
        ''' </summary>
        <Description("ENUM_STRTG_tipoQuotaVB_0")> NonDefinito
        <Description("ENUM_STRTG_tipoQuotaVB_1MQP")> MigliorePunta
        <Description("ENUM_STRTG_tipoQuotaVB_2MQB")> MiglioreBanca
        <Description("ENUM_STRTG_tipoQuotaVB_3UQS")> UQS
        <Description("ENUM_STRTG_tipoQuotaVB_4QMAXS")> QuotaMaxScambiata
        <Description("ENUM_STRTG_tipoQuotaVB_5QMINS")> QuotaMinScambiata
        <Description("ENUM_STRTG_tipoQuotaVB_6QPIUS")> QuotaPiuScambiata
        <Description("ENUM_STRTG_tipoQuotaVB_7QMEDIASCPUNTA")> QuotaMediaScPunta
        <Description("ENUM_STRTG_tipoQuotaVB_8QMEDIASCBANCA")> QuotaMediaScBanca
    End Enum

    ''' <summary>Definizione della quota di cashout globale (unica per tutte le scommesse delle selezioni).</summary>
    ''' <remarks>Le scommesse standard usano la quota della selezione, invece quella di cashout è condivisa da tutte le scommesse (anche banca).</remarks>
    <Serializable()>
    Public Enum STRTG_tipoQuoteCashoutGlob
        ''' <summary>
        ''' Cashout quote policies numbered 0 to 4. There is no unset member, so a field that is
        ''' never assigned selects quotadisponibile instead of signalling that no choice was made.
        ''' </summary>
        <Description("ENUM_STRTG_tipoQuoteCashoutGlob_quotadisp")> quotadisponibile         'Usa la quota con più liquidità in base alla StakeShare (ignora la quota personalizzata)
        <Description("ENUM_STRTG_tipoQuoteCashoutGlob_Disp_pm1")> quotadisponibilepiumeno1  'Usa la quota disponibile piazzata in base alla StakeShare, oppure, se questa non esiste, la prima verso il pronto
        <Description("ENUM_STRTG_tipoQuoteCashoutGlob_davantibook")> davantialbook         'Usa la quota proposta basandosi anche sulle altre scommesse in essere
        <Description("ENUM_STRTG_tipoQuoteCashoutGlob_QPR")> piuredditizia                  'Ipotizza un numero di scambi per chiudere la posizione e usa la quota della desiderata (piazzando le quote "peggiori")
        <Description("ENUM_STRTG_tipoQuoteCashoutGlob_Custom")> quotapersonalizzata         'Usa la quota della posizione aperta (se questa non esiste, usa la quota disp.)
    End Enum

    <Serializable()>
    Public Enum STRTG_tipoDeltaQuota
        ''' <summary>
        ''' Units for a quote shift. This enum has no Description attributes, so any text derived
        ''' from it must come from the member names. The value ticks is 0 and is what a field that
        ''' is never assigned holds.
        ''' </summary>
        ticks
        quota
        perc_quota                'percentuale di quota del livello attuale
        perc_quota_meno_uno     'percentuale di quota rispetto ad un tick in meno del livello attuale
    End Enum

    <Serializable()>
    Public Enum STRTG_tipoDutching
        ''' <summary>
        ''' Dutching modes: StakeDisponibile 0 and ProfittoRichiesto 1. A field that is never
        ''' assigned is StakeDisponibile.
        ''' </summary>
        <Description("STRTG_tipoDutching_StakeDisponibile")> StakeDisponibile
        <Description("STRTG_tipoDutching_ProfittoRichiesto")> ProfittoRichiesto
    End Enum

    <Serializable()>
    Public Enum STRTG_tipoMercato
        ''' <summary>
        ''' Market types. NONSELEZIONATO is pinned to 0 as the unset state, and its key SEL_TIPO_MKT
        ''' is the only Description that differs from its member name. For every other member, the
        ''' attribute text and the name returned by ToString are identical.
        ''' </summary>
        <Description("SEL_TIPO_MKT")> NONSELEZIONATO = 0
        <Description("OVER_UNDER_05")> OVER_UNDER_05
        <Description("OVER_UNDER_15")> OVER_UNDER_15
        <Description("OVER_UNDER_25")> OVER_UNDER_25
        <Description("OVER_UNDER_35")> OVER_UNDER_35
        <Description("OVER_UNDER_45")> OVER_UNDER_45
        <Description("OVER_UNDER_55")> OVER_UNDER_55
        <Description("OVER_UNDER_65")> OVER_UNDER_65
        <Description("FIRST_HALF_GOALS_05")> FIRST_HALF_GOALS_05
        <Description("FIRST_HALF_GOALS_15")> FIRST_HALF_GOALS_15
        <Description("FIRST_HALF_GOALS_25")> FIRST_HALF_GOALS_25
        <Description("CORRECT_SCORE")> CORRECT_SCORE
        <Description("CORRECT_SCORE_IT")> CORRECT_SCORE_IT
        <Description("BOTH_TEAMS_TO_SCORE")> BOTH_TEAMS_TO_SCORE
        <Description("MATCH_ODDS")> MATCH_ODDS
        <Description("HALF_TIME")> HALF_TIME
        <Description("HALF_TIME_SCORE")> HALF_TIME_SCORE
        <Description("TEAM_A_TO_SCORE")> TEAM_A_TO_SCORE
        <Description("TEAM_B_TO_SCORE")> TEAM_B_TO_SCORE
        <Description("HALF_TIME_FULL_TIME")> HALF_TIME_FULL_TIME
        <Description("EXTRA_TIME")> EXTRA_TIME
        <Description("SET_BETTING")> SET_BETTING
        <Description("TO_QUALIFY")> TO_QUALIFY
        <Description("PLACE")> PLACE
        <Description("WIN")> WIN
        <Description("EACH_WAY")> EACH_WAY
        <Description("OTHER_PLACE")> OTHER_PLACE
        <Description("RACE_WIN_DIST")> RACE_WIN_DIST
        <Description("WITHOUT_FAV")> WITHOUT_FAV
        <Description("MOST_180S")> MOST_180S
        <Description("OUTRIGHT_WINNER")> OUTRIGHT_WINNER
        <Description("TO_REACH_FINAL")> TO_REACH_FINAL
        <Description("HANDICAP")> HANDICAP
        <Description("WINNING_MARGIN")> WINNING_MARGIN
        <Description("NONSPORT")> NONSPORT
        ''' <summary>
        ''' Members are not grouped by kind. OVER_UNDER_75 is 35, directly after NONSPORT at 34,
        ''' while OVER_UNDER_65 is 7. Moving it beside the other OVER_UNDER members would shift
        ''' every value from 8 upward and change the meaning of any market type stored as a number.
        ''' </summary>
        <Description("OVER_UNDER_75")> OVER_UNDER_75
        <Description("OVER_UNDER_85")> OVER_UNDER_85
        <Description("DRAW_NO_BET")> DRAW_NO_BET
        <Description("SCORE_CAST")> SCORE_CAST
        <Description("ALT_TOTAL_GOALS")> ALT_TOTAL_GOALS
        <Description("DOUBLE_CHANCE")> DOUBLE_CHANCE
        <Description("ASIAN_HANDICAP")> ASIAN_HANDICAP
        <Description("COMBINED_TOTAL")> COMBINED_TOTAL
        <Description("TEAM_A_1")> TEAM_A_1
        <Description("TEAM_B_1")> TEAM_B_1
        <Description("SPECIALS_NEXT_MGR")> SPECIALS_NEXT_MGR
        <Description("WINNER")> WINNER
        <Description("UNDIFFERENTIATED")> UNDIFFERENTIATED
        <Description("PROMOTION")> PROMOTION
        <Description("TOP_N_FINISH")> TOP_N_FINISH
        <Description("TOP_6_FINISH")> TOP_6_FINISH
        <Description("TOP_7_FINISH")> TOP_7_FINISH
        <Description("RELEGATION")> RELEGATION
        <Description("PROMOTION_FOOTBALL")> PROMOTION_FOOTBALL
        <Description("NUMBER_OF_TROPHIES")> NUMBER_OF_TROPHIES
        <Description("TOP_4_FINISH_FT")> TOP_4_FINISH_FT
        <Description("TOP_GOALSCORER")> TOP_GOALSCORER
        <Description("ROCK_BOTTOM")> ROCK_BOTTOM
        <Description("TOP_2_FINISH")> TOP_2_FINISH
        <Description("TOP_4_FINISH")> TOP_4_FINISH
        <Description("TOP_10_FINISH")> TOP_10_FINISH
        <Description("TEAM_A_2")> TEAM_A_2
        <Description("TEAM_B_2")> TEAM_B_2
        <Description("TEAM_A_3")> TEAM_A_3
        <Description("TEAM_B_3")> TEAM_B_3
        <Description("TEAM_A_WIN_TO_NIL")> TEAM_A_WIN_TO_NIL
        <Description("TEAM_B_WIN_TO_NIL")> TEAM_B_WIN_TO_NIL
        <Description("ODD_OR_EVEN")> ODD_OR_EVEN
        <Description("SENDING_OFF")> SENDING_OFF
        <Description("PENALTY_TAKEN")> PENALTY_TAKEN
        <Description("MATCH_SHOTS")> MATCH_SHOTS
        <Description("CLEAN_SHEET")> CLEAN_SHEET
        <Description("ANYTIME_ASSIST")> ANYTIME_ASSIST
        <Description("TOTAL_GOALS")> TOTAL_GOALS
        <Description("MONEY_LINE")> MONEY_LINE
        <Description("TO_BE_CLASSIFIED")> TO_BE_CLASSIFIED
        <Description("QUALIFYING_WINNER")> QUALIFYING_WINNER
        <Description("POINTS_FINISH")> POINTS_FINISH
        <Description("TOP_3_FINISH")> TOP_3_FINISH
        <Description("FASTEST_LAP")> FASTEST_LAP
        <Description("WINNER_WITHOUT")> WINNER_WITHOUT
        <Description("TEAM_WINNER_WITHOUT")> TEAM_WINNER_WITHOUT
        <Description("WEEK_WINNER")> WEEK_WINNER
        <Description("FRAME_BY_FRAME_9")> FRAME_BY_FRAME_9
        <Description("FRAME_BY_FRAME_10")> FRAME_BY_FRAME_10
        <Description("FRAME_BY_FRAME_11")> FRAME_BY_FRAME_11
        <Description("FRAME_BY_FRAME_12")> FRAME_BY_FRAME_12
        <Description("FRAME_BY_FRAME_13")> FRAME_BY_FRAME_13
        <Description("FRAME_BY_FRAME_14")> FRAME_BY_FRAME_14
        <Description("FRAME_BY_FRAME_15")> FRAME_BY_FRAME_15
        <Description("FRAME_BY_FRAME_16")> FRAME_BY_FRAME_16
        <Description("FRAME_BY_FRAME_17")> FRAME_BY_FRAME_17
        <Description("FRAME_BY_FRAME_18")> FRAME_BY_FRAME_18
        <Description("TOTAL_MATCH_POINTS")> TOTAL_MATCH_POINTS
        <Description("METHOD_OF_VICTORY")> METHOD_OF_VICTORY
        <Description("ROUND_BETTING")> ROUND_BETTING
        <Description("MAP_WINNER")> MAP_WINNER
        <Description("TO_SCORE")> TO_SCORE
        <Description("TO_SCORE_2_OR_MORE")> TO_SCORE_2_OR_MORE
        <Description("TO_REACH_SEMIS")> TO_REACH_SEMIS
        <Description("TO_REACH_QUARTERS")> TO_REACH_QUARTERS
        <Description("TO_SCORE_HATTRICK")> TO_SCORE_HATTRICK
        <Description("MATCH_SHOTS_TARGET")> MATCH_SHOTS_TARGET
        <Description("PLAYER_FOULS_1")> PLAYER_FOULS_1
        <Description("PLAYER_FOULS_2")> PLAYER_FOULS_2
        <Description("CORNER_ODDS")> CORNER_ODDS
        <Description("FIRST_GOAL_SCORER")> FIRST_GOAL_SCORER
        <Description("GROUP_A_TO_QUALIFY")> GROUP_A_TO_QUALIFY
        <Description("GROUP_B_TO_QUALIFY")> GROUP_B_TO_QUALIFY
        <Description("GROUP_C_TO_QUALIFY")> GROUP_C_TO_QUALIFY
        <Description("GROUP_D_TO_QUALIFY")> GROUP_D_TO_QUALIFY
        <Description("GROUP_E_TO_QUALIFY")> GROUP_E_TO_QUALIFY
        <Description("GROUP_F_TO_QUALIFY")> GROUP_F_TO_QUALIFY
        <Description("GROUP_A_WINNER")> GROUP_A_WINNER
        <Description("GROUP_B_WINNER")> GROUP_B_WINNER
        <Description("GROUP_C_WINNER")> GROUP_C_WINNER
        <Description("GROUP_D_WINNER")> GROUP_D_WINNER
        <Description("GROUP_E_WINNER")> GROUP_E_WINNER
        <Description("GROUP_F_WINNER")> GROUP_F_WINNER
        <Description("MATCH_ODDS_AND_BTTS")> MATCH_ODDS_AND_BTTS
        <Description("SHOTS_ON_TARGET_P1")> SHOTS_ON_TARGET_P1
        <Description("SHOTS_ON_TARGET_P2")> SHOTS_ON_TARGET_P2
        <Description("SHOTS_ON_TARGET_P3")> SHOTS_ON_TARGET_P3
        <Description("ROUND_LEADER")> ROUND_LEADER
        <Description("TOP_5_FINISH")> TOP_5_FINISH
        <Description("TOP_20_FINISH")> TOP_20_FINISH
        <Description("FORECAST")> FORECAST
        <Description("ANTEPOST_WIN")> ANTEPOST_WIN
        <Description("TIED_MATCH")> TIED_MATCH
        <Description("SPECIAL")> SPECIAL
        <Description("DAILY_WIN_DIST")> DAILY_WIN_DIST
        <Description("REV_FORECAST")> REV_FORECAST
        <Description("DAILY_SPECIALS")> DAILY_SPECIALS
        <Description("STAGE_OF_ELIMINATION")> STAGE_OF_ELIMINATION
        <Description("NAME_THE_FINALISTS")> NAME_THE_FINALISTS
        <Description("TOP_CONCACAF_TEAM")> TOP_CONCACAF_TEAM
        <Description("TOP_CONMEBOL_TEAM")> TOP_CONMEBOL_TEAM
        <Description("TOP_EURO_TEAM")> TOP_EURO_TEAM
        <Description("YOUNG_PLAYER")> YOUNG_PLAYER
        <Description("COMPETITION_SPECIALS")> COMPETITION_SPECIALS
        <Description("GOLDEN_GLOVE")> GOLDEN_GLOVE
        <Description("GOLDEN_BOOT")> GOLDEN_BOOT
        ''' <summary>
        ''' WINNING_REGION is 142, the highest value. New market types belong after it so that
        ''' values 0 to 142 stay as they are.
        ''' </summary>
        <Description("WINNING_REGION")> WINNING_REGION
    End Enum

End Module
