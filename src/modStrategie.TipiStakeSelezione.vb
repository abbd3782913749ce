' Declares the enumerations the strategy code uses to choose a stake type, a selection method, the
' market or selection value a rule reads, and rule timing and time units. Each member has an
' explicit integer value. Every enum except the last is marked Serializable, and each of its
' members has a Description string. In several of these enums the Description string embeds the
' member's number. Because the module is Partial, these types sit alongside the module's other
' parts and can be used unqualified across the project.
Imports System.ComponentModel

Partial Public Module modStrategie

#Region "Enumeratori"
    ''' <summary>
    ''' ENUM STRTG_tipoStake
    ''' </summary>
    <Serializable()>
    Public Enum STRTG_tipoStake

        ''' <summary>
        ''' Visual Basic initializes enum variables and fields to 0, so fisso is the value any
        ''' STRTG_tipoStake holds until it is explicitly set.
        ''' </summary>
        <Description("STRTG_tipoStake_0_Fisso")>
        fisso = 0

        <Description("STRTG_tipoStake_1_PercCassa")>
        perccassa = 1

        <Description("STRTG_tipoStake_2_PercSaldo")>
        percsaldo = 2

        <Description("STRTG_tipoStake_3_VP")>
        valorepredefinito = 3

        <Description("STRTG_tipoStake_4_Formula")>
        formula = 4

        <Description("STRTG_tipoStake_5_FormulaQM")>
        formulaQM = 5

        <Description("STRTG_tipoStake_6_ValoreMem")>
        valoreMem = 6
    End Enum


    ''' <summary>
    ''' Each Description here is a numbered string ending in _N, where N equals the member's value
    ''' (Qualsiasi_VM is 14 and its string ends in _14). Code that maps a Description back to a
    ''' member depends on these numbers staying aligned.
    ''' </summary>
    <Serializable()>
    Public Enum STRTG_tipoSelezione
        ''' <summary>
        ''' NonDefinito at 0 keeps the unset state apart from every real choice, so an uninitialized
        ''' field reads as NonDefinito rather than PosBetfair.
        ''' </summary>
        <Description("ENUM_STRTG_tipoSelezione_0")>
        NonDefinito = 0

        <Description("ENUM_STRTG_tipoSelezione_1")>
        PosBetfair = 1

        <Description("ENUM_STRTG_tipoSelezione_2")>
        PosQuoteP = 2

        <Description("ENUM_STRTG_tipoSelezione_3")>
        PosQuoteB = 3

        <Description("ENUM_STRTG_tipoSelezione_4")>
        PosVolume = 4

        <Description("ENUM_STRTG_tipoSelezione_5")>
        PosUQS = 5

        <Description("ENUM_STRTG_tipoSelezione_6")>
        NomeContiene = 6

        <Description("ENUM_STRTG_tipoSelezione_7")>
        PLSeVince = 7

        <Description("ENUM_STRTG_tipoSelezione_8")>
        NomeEsatto = 8

        <Description("ENUM_STRTG_tipoSelezione_9")>
        SaddleClothNumber = 9

        <Description("ENUM_STRTG_tipoSelezione_10")>
        StallNumber = 10

        <Description("ENUM_STRTG_tipoSelezione_11")>
        SceltaManuale = 11

        <Description("ENUM_STRTG_tipoSelezione_12")>
        SelezioneApplStratPredef = 12

        <Description("ENUM_STRTG_tipoSelezione_13")>
        DaUltimaGiocata = 13

        <Description("ENUM_STRTG_tipoSelezione_14")>
        Qualsiasi_VM = 14

    End Enum

    ''' <summary>
    ''' With only Quota at 0 and Stake at 1, an unset field of this type reads as Quota.
    ''' </summary>
    <Serializable()>
    Public Enum STRTG_tipoValorePredef
        <Description("STRTG_tipoValorePredef_Quota")>
        Quota = 0

        <Description("STRTG_tipoValorePredef_Stake")>
        Stake = 1
    End Enum


    ''' <summary>
    ''' Values run from 0 to 30 with no gaps, so any integer outside that range cast to this type is
    ''' not a named member. The label after the number does not always repeat the member name:
    ''' CashOutMercato uses _13_CashOut, AccountSaldo uses _16_Saldo and NumSelVincenti uses
    ''' _29_WinnersNo.
    ''' </summary>
    <Serializable()>
    Public Enum STRTG_tipoSV_Mercato
        <Description("ENUM_STRTG_tipoSV_Mercato_0")>
        NonDefinito = 0

        <Description("ENUM_STRTG_tipoSV_Mercato_1_Fisso")>
        Fisso = 1

        <Description("ENUM_STRTG_tipoSV_Mercato_2_Formula")>
        Formula = 2

        <Description("ENUM_STRTG_tipoSV_Mercato_3_PercBackBook")>
        PercBackBook = 3

        <Description("ENUM_STRTG_tipoSV_Mercato_4_PercLayBook")>
        PercLayBook = 4

        ''' <summary>
        ''' TotalMatched is 5 here but 4 in STRTG_tipoSV_Selezione, and Liquidita is 8 here but 6
        ''' there. An integer stored from one of the two enums must therefore be cast back to that
        ''' same enum, not the other.
        ''' </summary>
        <Description("ENUM_STRTG_tipoSV_Mercato_5_TotalMatched")>
        TotalMatched = 5


        <Description("ENUM_STRTG_tipoSV_Mercato_6_RunnersCount")>
        RunnersCount = 6

        <Description("ENUM_STRTG_tipoSV_Mercato_7_ActiveRunnersCount")>
        ActiveRunnersCount = 7

        <Description("ENUM_STRTG_tipoSV_Mercato_8_Liquidita")>
        Liquidita = 8

        <Description("ENUM_STRTG_tipoSV_Mercato_9_LiquiditaBack")>
        LiquiditaBack = 9

        <Description("ENUM_STRTG_tipoSV_Mercato_10_LiquiditaLay")>
        LiquiditaLay = 10


        <Description("ENUM_STRTG_tipoSV_Mercato_11_MinPL")>
        MinPL = 11

        <Description("ENUM_STRTG_tipoSV_Mercato_12_MaxPL")>
        MaxPL = 12

        <Description("ENUM_STRTG_tipoSV_Mercato_13_CashOut")>
        CashOutMercato = 13

        <Description("ENUM_STRTG_tipoSV_Mercato_14_Sigla_Nazione")>
        SiglaNazione = 14

        <Description("ENUM_STRTG_tipoSV_Mercato_15_Contatore")>
        Contatore = 15

        <Description("ENUM_STRTG_tipoSV_Mercato_16_Saldo")>
        AccountSaldo = 16

        <Description("ENUM_STRTG_tipoSV_Mercato_17_Esposizione")>
        AccountEsposizione = 17

        <Description("ENUM_STRTG_tipoSV_Mercato_18_NESECREG_VER")>
        NEsecRegolaVerificate = 18

        <Description("ENUM_STRTG_tipoSV_Mercato_19_NESECREG_NONVER")>
        NEsecRegolaNonVerificate = 19

        <Description("ENUM_STRTG_tipoSV_Mercato_20_NESECREG_TOT")>
        NEsecRegolaTot = 20

        <Description("ENUM_STRTG_tipoSV_Mercato_21_PL_NETTO_CHIUSO")>
        PLNettoChiuso = 21

        <Description("ENUM_STRTG_tipoSV_Mercato_22_DATAORA_INIZIO")>
        DataOraInizio = 22

        <Description("ENUM_STRTG_tipoSV_Mercato_23_DATAORA_ULTIMOABB")>
        DataOraUltimoAbb = 23

        <Description("ENUM_STRTG_tipoSV_Mercato_24_DATAORA_ADESSO")>
        DataOraAdesso = 24

        <Description("ENUM_STRTG_tipoSV_Mercato_25_NOMEMERCATO")>
        NomeMercato = 25

        <Description("ENUM_STRTG_tipoSV_Mercato_26_NOMEEVENTO")>
        NomeEvento = 26

        <Description("ENUM_STRTG_tipoSV_Mercato_27_NOMECOMPETIZIONE")>
        NomeCompetizione = 27

        <Description("ENUM_STRTG_tipoSV_Mercato_28_RISULTATO")>
        Risultato = 28

        <Description("ENUM_STRTG_tipoSV_Mercato_29_WinnersNo")>
        NumSelVincenti = 29

        <Description("ENUM_STRTG_tipoSV_Mercato_30_PercCommissioni")>
        PercCommissioni = 30
    End Enum

    ''' <summary>
    ''' Values run without gaps from 0 to 35. NonDefinito at 0 is the default for an unset field.
    ''' </summary>
    <Serializable()>
    Public Enum STRTG_tipoSV_Selezione
        <Description("ENUM_STRTG_tipoSV_Selezione_0")>
        NonDefinito = 0

        <Description("ENUM_STRTG_tipoSV_Selezione_1_Fisso")>
        Fisso = 1

        <Description("ENUM_STRTG_tipoSV_Selezione_2_MQP")>
        MigliorePunta = 2

        <Description("ENUM_STRTG_tipoSV_Selezione_3_MQB")>
        MiglioreBanca = 3

        <Description("ENUM_STRTG_tipoSV_Selezione_4_TotalMatched")>
        TotalMatched = 4

        <Description("ENUM_STRTG_tipoSV_Selezione_5_NomeSel")>
        NomeSel = 5

        <Description("ENUM_STRTG_tipoSV_Selezione_6_Liquidita")>
        Liquidita = 6

        <Description("ENUM_STRTG_tipoSV_Selezione_7_LiquiditaBack")>
        LiquiditaBack = 7

        <Description("ENUM_STRTG_tipoSV_Selezione_8_LiquiditaLay")>
        LiquiditaLay = 8

        <Description("ENUM_STRTG_tipoSV_Selezione_9_QuotaMin")>
        QuotaMin = 9

        <Description("ENUM_STRTG_tipoSV_Selezione_10_QuotaMax")>
        QuotaMax = 10

        <Description("ENUM_STRTG_tipoSV_Selezione_11_LTP")>
        LTP = 11

        <Description("ENUM_STRTG_tipoSV_Selezione_12_LTA")>
        LTA = 12

        <Description("ENUM_STRTG_tipoSV_Selezione_13_WOM")>
        WOM = 13

        ''' <summary>
        ''' scommAttesa, scommParz and scpmmEsec are 14 to 16, while their _P and _B counterparts
        ''' sit at 24 to 29. A range test such as 14 to 16 therefore does not cover the suffixed
        ''' members.
        ''' </summary>
        <Description("ENUM_STRTG_tipoSV_Selezione_14_ScAttesa")>
        scommAttesa = 14

        <Description("ENUM_STRTG_tipoSV_Selezione_15_ScParz")>
        scommParz = 15

        <Description("ENUM_STRTG_tipoSV_Selezione_16_ScEsec")>
        scpmmEsec = 16

        <Description("ENUM_STRTG_tipoSV_Selezione_17_VincitaPotenziale")>
        VincitaPotenziale = 17

        <Description("ENUM_STRTG_tipoSV_Selezione_18_PosizioneBetfair")>
        PosizioneBetfair = 18

        <Description("ENUM_STRTG_tipoSV_Selezione_19_CashOut")>
        CashOutSelezione = 19

        <Description("ENUM_STRTG_tipoSV_Selezione_20_StakeRimPunta")>
        StakeRimPunta = 20

        <Description("ENUM_STRTG_tipoSV_Selezione_21_StakeRimBanca")>
        StakeRimBanca = 21

        ''' <summary>
        ''' DataOraUltimoAbb and DataOraAdesso are 22 and 23 here but 23 and 24 in
        ''' STRTG_tipoSV_Mercato, so the shared names do not imply shared values.
        ''' </summary>
        <Description("ENUM_STRTG_tipoSV_Selezione_22_DataUltAbb")>
        DataOraUltimoAbb = 22

        <Description("ENUM_STRTG_tipoSV_Selezione_23_DATAORA_ADESSO")>
        DataOraAdesso = 23

        <Description("ENUM_STRTG_tipoSV_Selezione_24_ScAttesa_P")>
        scommAttesa_P = 24

        <Description("ENUM_STRTG_tipoSV_Selezione_25_ScAttesa_B")>
        scommAttesa_B = 25

        <Description("ENUM_STRTG_tipoSV_Selezione_26_ScParz_P")>
        scommParz_P = 26

        <Description("ENUM_STRTG_tipoSV_Selezione_27_ScParz_B")>
        scommParz_B = 27

        <Description("ENUM_STRTG_tipoSV_Selezione_28_ScEsec_P")>
        scommEsec_P = 28

        <Description("ENUM_STRTG_tipoSV_Selezione_29_ScEsec_B")>
        scommEsec_B = 29

        ''' <summary>
        ''' LTP_MyBets (30) is a separate member from LTP (11) and is not placed next to it.
        ''' </summary>
        <Description("ENUM_STRTG_tipoSV_Selezione_30_LTP_MyBets")>
        LTP_MyBets = 30


        <Description("ENUM_STRTG_tipoSV_Selezione_31_QPS")>
        Quota_Piu_Scambiata = 31

        <Description("ENUM_STRTG_tipoSV_Selezione_32_VQPS")>
        Volume_Quota_Piu_Scambiata = 32

        <Description("ENUM_STRTG_tipoSV_Selezione_33_HorseRating")>
        HorseOfficialRating = 33

        <Description("ENUM_STRTG_tipoSV_Selezione_34_HorseAge")>
        HorseAge = 34

        <Description("ENUM_STRTG_tipoSV_Selezione_35_HorseDaysSinceLastRun")>
        HorseDaysSinceLastRun = 35

    End Enum

    ''' <summary>
    ''' These Descriptions carry a lowercase label with no number, so the numeric value exists only
    ''' on the member. orario at 0 is the default.
    ''' </summary>
    <Serializable()>
    Public Enum STRTG_tipoTempoRegola
        <Description("ENUM_STRTG_tipoTempoRegola_orario")>
        orario = 0

        <Description("ENUM_STRTG_tipoTempoRegola_inizioevento")>
        inizioEvento = 1

        <Description("ENUM_STRTG_tipoTempoRegola_ingioco")>
        inGioco = 2

        <Description("ENUM_STRTG_tipoTempoRegola_primaEsecRegola")>
        primaEsecuzioneRegola = 3

        <Description("ENUM_STRTG_tipoTempoRegola_avvioStrategia")>
        avvioStrategia = 4

        <Description("ENUM_STRTG_tipoTempoRegola_TornaAperto")>
        tornaAperto = 5
    End Enum

    ''' <summary>
    ''' Members are numbered by increasing unit size: secondi 0, minuti 1, ore 2. Their Description
    ''' strings share a TIME_ prefix and do not include the enum's name.
    ''' </summary>
    <Serializable()>
    Public Enum STRTG_tipoUnitaTempo
        <Description("TIME_Secondi")>
        secondi = 0

        <Description("TIME_Minuti")>
        minuti = 1

        <Description("TIME_Ore")>
        ore = 2
    End Enum

    ''' <summary>
    ''' Unlike the other enums in this module, this one has neither Serializable nor any Description
    ''' attribute, so a DescriptionAttribute lookup on its members returns Nothing. arrestata at 0
    ''' is its default value.
    ''' </summary>
    Public Enum eventiVariazioneStrategia
        arrestata = 0
        avviata = 1
        annullata = 2
        caricata = 3
    End Enum

#End Region

End Module
