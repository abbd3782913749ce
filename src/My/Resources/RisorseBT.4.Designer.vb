Namespace My.Resources

    Partial Public Class RisorseBT

        Public Shared ReadOnly Property ENUM_STRTG_tipoQuoteCashoutGlob_davantibook_Abbr() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoQuoteCashoutGlob_davantibook_Abbr", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoQuoteCashoutGlob_Disp_pm1() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoQuoteCashoutGlob_Disp_pm1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoQuoteCashoutGlob_Disp_pm1_Abbr() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoQuoteCashoutGlob_Disp_pm1_Abbr", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoQuoteCashoutGlob_QPR() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoQuoteCashoutGlob_QPR", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoQuoteCashoutGlob_QPR_Abbr() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoQuoteCashoutGlob_QPR_Abbr", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoQuoteCashoutGlob_quotadisp() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoQuoteCashoutGlob_quotadisp", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoQuoteCashoutGlob_quotadisp_Abbr() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoQuoteCashoutGlob_quotadisp_Abbr", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSelezione_0() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSelezione_0", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSelezione_1() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSelezione_1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSelezione_10() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSelezione_10", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSelezione_11() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSelezione_11", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSelezione_12() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSelezione_12", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSelezione_13() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSelezione_13", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSelezione_14() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSelezione_14", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSelezione_2() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSelezione_2", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSelezione_3() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSelezione_3", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSelezione_4() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSelezione_4", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSelezione_5() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSelezione_5", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSelezione_6() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSelezione_6", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSelezione_7() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSelezione_7", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSelezione_8() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSelezione_8", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSelezione_9() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSelezione_9", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Mercato_0() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Mercato_0", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Mercato_1_Costante() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Mercato_1_Costante", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Mercato_10_LiquiditaLay() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Mercato_10_LiquiditaLay", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Mercato_11_MinPL() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Mercato_11_MinPL", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Mercato_12_MaxPL() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Mercato_12_MaxPL", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Mercato_13_CashOut() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Mercato_13_CashOut", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Mercato_14_Sigla_Nazione() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Mercato_14_Sigla_Nazione", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Mercato_15_Contatore() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Mercato_15_Contatore", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Mercato_16_Saldo() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Mercato_16_Saldo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Mercato_17_Esposizione() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Mercato_17_Esposizione", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Mercato_18_NESECREG_VER() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Mercato_18_NESECREG_VER", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Mercato_19_NESECREG_NONVER() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Mercato_19_NESECREG_NONVER", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Mercato_2_Formula() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Mercato_2_Formula", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Mercato_20_NESECREG_TOT() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Mercato_20_NESECREG_TOT", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Mercato_21_PL_NETTO_CHIUSO() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Mercato_21_PL_NETTO_CHIUSO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Mercato_22_DATAORA_INIZIO() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Mercato_22_DATAORA_INIZIO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Mercato_23_DATAORA_ULTIMOABB() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Mercato_23_DATAORA_ULTIMOABB", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Mercato_24_DATAORA_ADESSO() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Mercato_24_DATAORA_ADESSO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Mercato_25_NOMEMERCATO() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Mercato_25_NOMEMERCATO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Mercato_26_NOMEEVENTO() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Mercato_26_NOMEEVENTO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Mercato_27_NOMECOMPETIZIONE() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Mercato_27_NOMECOMPETIZIONE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Mercato_28_RISULTATO() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Mercato_28_RISULTATO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Mercato_29_WinnersNo() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Mercato_29_WinnersNo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Mercato_3_PercBackBook() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Mercato_3_PercBackBook", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Mercato_30_PercCommissioni() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Mercato_30_PercCommissioni", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Mercato_4_PercLaykBook() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Mercato_4_PercLaykBook", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Mercato_5_TotalMatched() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Mercato_5_TotalMatched", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Mercato_6_RunnersCount() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Mercato_6_RunnersCount", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Mercato_7_ActiveRunnersCount() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Mercato_7_ActiveRunnersCount", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Mercato_8_Liquidita() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Mercato_8_Liquidita", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Mercato_9_LiquiditaBack() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Mercato_9_LiquiditaBack", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Selezione_0() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Selezione_0", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Selezione_1_Costante() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Selezione_1_Costante", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Selezione_10_QuotaMax() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Selezione_10_QuotaMax", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Selezione_11_LTP() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Selezione_11_LTP", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Selezione_12_LTA() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Selezione_12_LTA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Selezione_13_WOM() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Selezione_13_WOM", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Selezione_14_ScAttesa() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Selezione_14_ScAttesa", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Selezione_15_ScParz() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Selezione_15_ScParz", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Selezione_16_ScEsec() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Selezione_16_ScEsec", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Selezione_17_VincitaPotenziale() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Selezione_17_VincitaPotenziale", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Selezione_18_PosizioneBetfair() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Selezione_18_PosizioneBetfair", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Selezione_19_CashOut() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Selezione_19_CashOut", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Selezione_2_MQP() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Selezione_2_MQP", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Selezione_20_StakeRimPunta() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Selezione_20_StakeRimPunta", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Selezione_21_StakeRimBanca() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Selezione_21_StakeRimBanca", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Selezione_22_DataUltAbb() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Selezione_22_DataUltAbb", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Selezione_23_DATAORA_ADESSO() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Selezione_23_DATAORA_ADESSO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Selezione_24_ScAttesa_P() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Selezione_24_ScAttesa_P", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Selezione_25_ScAttesa_B() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Selezione_25_ScAttesa_B", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Selezione_26_ScParz_P() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Selezione_26_ScParz_P", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Selezione_27_ScParz_B() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Selezione_27_ScParz_B", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Selezione_28_ScEsec_P() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Selezione_28_ScEsec_P", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Selezione_29_ScEsec_B() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Selezione_29_ScEsec_B", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Selezione_3_MQB() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Selezione_3_MQB", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Selezione_30_LTP_MyBets() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Selezione_30_LTP_MyBets", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Selezione_31_QPS() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Selezione_31_QPS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Selezione_32_VQPS() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Selezione_32_VQPS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Selezione_33_HorseRating() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Selezione_33_HorseRating", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Selezione_34_HorseAge() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Selezione_34_HorseAge", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Selezione_35_HorseDaysSinceLastRun() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Selezione_35_HorseDaysSinceLastRun", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Selezione_4_TotalMatched() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Selezione_4_TotalMatched", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Selezione_5_NomeSel() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Selezione_5_NomeSel", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Selezione_6_Liquidita() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Selezione_6_Liquidita", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Selezione_7_LiquiditaBack() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Selezione_7_LiquiditaBack", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Selezione_8_LiquiditaLay() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Selezione_8_LiquiditaLay", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoSV_Selezione_9_QuotaMin() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoSV_Selezione_9_QuotaMin", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoTempoRegola_avvioStrategia() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoTempoRegola_avvioStrategia", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoTempoRegola_ingioco() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoTempoRegola_ingioco", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoTempoRegola_inizioevento() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoTempoRegola_inizioevento", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoTempoRegola_orario() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoTempoRegola_orario", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoTempoRegola_primaEsecRegola() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoTempoRegola_primaEsecRegola", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoTempoRegola_TornaAperto() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoTempoRegola_TornaAperto", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ERR_CO_SEL_AUTOMAZIONE_IPR() As String
            Get
                Return ResourceManager.GetString("ERR_CO_SEL_AUTOMAZIONE_IPR", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ERR_CO_SEL_AUTOMAZIONE_STAKE() As String
            Get
                Return ResourceManager.GetString("ERR_CO_SEL_AUTOMAZIONE_STAKE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ERR_CO_SEL_GIAEQ() As String
            Get
                Return ResourceManager.GetString("ERR_CO_SEL_GIAEQ", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ERR_CO_TOT_AUTOMAZIONE_STAKES() As String
            Get
                Return ResourceManager.GetString("ERR_CO_TOT_AUTOMAZIONE_STAKES", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ERR_CO_TOT_MKT_AUTOMAZIONE_IPR() As String
            Get
                Return ResourceManager.GetString("ERR_CO_TOT_MKT_AUTOMAZIONE_IPR", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ERR_Cond_Min_Max() As String
            Get
                Return ResourceManager.GetString("ERR_Cond_Min_Max", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ERR_EsaNonDisp() As String
            Get
                Return ResourceManager.GetString("ERR_EsaNonDisp", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Err_IDTelegram() As String
            Get
                Return ResourceManager.GetString("Err_IDTelegram", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ERR_LOGIN_CLOSED() As String
            Get
                Return ResourceManager.GetString("ERR_LOGIN_CLOSED", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ERR_LOGIN_INVALID_USERNAME_OR_PASSWORD() As String
            Get
                Return ResourceManager.GetString("ERR_LOGIN_INVALID_USERNAME_OR_PASSWORD", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Err_MaxFRMMKT_NG() As String
            Get
                Return ResourceManager.GetString("Err_MaxFRMMKT_NG", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Err_Mercato_Non_Disp() As String
            Get
                Return ResourceManager.GetString("Err_Mercato_Non_Disp", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ERR_NoQuotePerBancare() As String
            Get
                Return ResourceManager.GetString("ERR_NoQuotePerBancare", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ERR_NoQuotePerPuntare() As String
            Get
                Return ResourceManager.GetString("ERR_NoQuotePerPuntare", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Errore() As String
            Get
                Return ResourceManager.GetString("Errore", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Errore_Azione_Sposta() As String
            Get
                Return ResourceManager.GetString("Errore_Azione_Sposta", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Errore_Azione_Sposta_Tag_Mancante() As String
            Get
                Return ResourceManager.GetString("Errore_Azione_Sposta_Tag_Mancante", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Errore_Cancellazione_Files_Setup() As String
            Get
                Return ResourceManager.GetString("Errore_Cancellazione_Files_Setup", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Errore_File_Filtro_Mercati() As String
            Get
                Return ResourceManager.GetString("Errore_File_Filtro_Mercati", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Errore_Login() As String
            Get
                Return ResourceManager.GetString("Errore_Login", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Errore_Mercato_Strategia() As String
            Get
                Return ResourceManager.GetString("Errore_Mercato_Strategia", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Errore_Modifica_Sc_SP_QuotaAlta() As String
            Get
                Return ResourceManager.GetString("Errore_Modifica_Sc_SP_QuotaAlta", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Errore_Modifica_Sc_SP_QuotaBassa() As String
            Get
                Return ResourceManager.GetString("Errore_Modifica_Sc_SP_QuotaBassa", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Errore_Parametri_Azione() As String
            Get
                Return ResourceManager.GetString("Errore_Parametri_Azione", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Errore_PW_8ch() As String
            Get
                Return ResourceManager.GetString("Errore_PW_8ch", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Errore_PW_Diverse() As String
            Get
                Return ResourceManager.GetString("Errore_PW_Diverse", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Errore_PW_NonCorretta() As String
            Get
                Return ResourceManager.GetString("Errore_PW_NonCorretta", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Errore_quota() As String
            Get
                Return ResourceManager.GetString("Errore_quota", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Errore_Separatore_Decimale() As String
            Get
                Return ResourceManager.GetString("Errore_Separatore_Decimale", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Errore_Sport_Strategia() As String
            Get
                Return ResourceManager.GetString("Errore_Sport_Strategia", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Errore_Strategia_Dutching_Quota() As String
            Get
                Return ResourceManager.GetString("Errore_Strategia_Dutching_Quota", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Errore_Strategia_Dutching_Selezione() As String
            Get
                Return ResourceManager.GetString("Errore_Strategia_Dutching_Selezione", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Errore_Strategia_Nazioni() As String
            Get
                Return ResourceManager.GetString("Errore_Strategia_Nazioni", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Errore_Strategia_Tipo_Mercato() As String
            Get
                Return ResourceManager.GetString("Errore_Strategia_Tipo_Mercato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Errore_Tasso_Cambio() As String
            Get
                Return ResourceManager.GetString("Errore_Tasso_Cambio", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ErrorePuntaImpossibile() As String
            Get
                Return ResourceManager.GetString("ErrorePuntaImpossibile", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Esatte() As String
            Get
                Return ResourceManager.GetString("Esatte", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Eseguire_Accesso() As String
            Get
                Return ResourceManager.GetString("Eseguire_Accesso", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property EseguitaNo() As String
            Get
                Return ResourceManager.GetString("EseguitaNo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property EseguitaSI() As String
            Get
                Return ResourceManager.GetString("EseguitaSI", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Esito_Se_Vince() As String
            Get
                Return ResourceManager.GetString("Esito_Se_Vince", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Esportazione_Preferiti() As String
            Get
                Return ResourceManager.GetString("Esportazione_Preferiti", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Esposizione() As String
            Get
                Return ResourceManager.GetString("Esposizione", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Età() As String
            Get
                Return ResourceManager.GetString("Età", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Eventi() As String
            Get
                Return ResourceManager.GetString("Eventi", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Eventi_Err_elenco_eventi() As String
            Get
                Return ResourceManager.GetString("Eventi_Err_elenco_eventi", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Eventi_Live_No_Disp() As String
            Get
                Return ResourceManager.GetString("Eventi_Live_No_Disp", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Eventi_Nessun_Evento() As String
            Get
                Return ResourceManager.GetString("Eventi_Nessun_Evento", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Eventi_Nessun_Evento_Hot() As String
            Get
                Return ResourceManager.GetString("Eventi_Nessun_Evento_Hot", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Eventi_Recenti_Terminati() As String
            Get
                Return ResourceManager.GetString("Eventi_Recenti_Terminati", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Eventi_Selezionare() As String
            Get
                Return ResourceManager.GetString("Eventi_Selezionare", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Eventi_Terminata() As String
            Get
                Return ResourceManager.GetString("Eventi_Terminata", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Excel_Attivazione_Testo() As String
            Get
                Return ResourceManager.GetString("Excel_Attivazione_Testo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Excel_Attivazione_Titolo() As String
            Get
                Return ResourceManager.GetString("Excel_Attivazione_Titolo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Excel_Disconnetti() As String
            Get
                Return ResourceManager.GetString("Excel_Disconnetti", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Excel_Errore_Creazione() As String
            Get
                Return ResourceManager.GetString("Excel_Errore_Creazione", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Excel_Scelta_File_Esistente() As String
            Get
                Return ResourceManager.GetString("Excel_Scelta_File_Esistente", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Excel_Scelta_Nuovo_File() As String
            Get
                Return ResourceManager.GetString("Excel_Scelta_Nuovo_File", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Fallita_Lettura_PL_Finale() As String
            Get
                Return ResourceManager.GetString("Fallita_Lettura_PL_Finale", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Fallito() As String
            Get
                Return ResourceManager.GetString("Fallito", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property File_Audio_Filter() As String
            Get
                Return ResourceManager.GetString("File_Audio_Filter", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property File_CSV_Filter() As String
            Get
                Return ResourceManager.GetString("File_CSV_Filter", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property File_Di_Testo() As String
            Get
                Return ResourceManager.GetString("File_Di_Testo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property File_Excel_Filter() As String
            Get
                Return ResourceManager.GetString("File_Excel_Filter", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property File_Money_Management() As String
            Get
                Return ResourceManager.GetString("File_Money_Management", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property File_non_salvato() As String
            Get
                Return ResourceManager.GetString("File_non_salvato", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
