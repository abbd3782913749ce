Namespace My.Resources

    Partial Public Class RisorseBT

        Public Shared ReadOnly Property DESCRIZIONE_MERCATO_OVER_UNDER_15() As String
            Get
                Return ResourceManager.GetString("DESCRIZIONE_MERCATO_OVER_UNDER_15", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DESCRIZIONE_MERCATO_OVER_UNDER_25() As String
            Get
                Return ResourceManager.GetString("DESCRIZIONE_MERCATO_OVER_UNDER_25", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DESCRIZIONE_MERCATO_OVER_UNDER_35() As String
            Get
                Return ResourceManager.GetString("DESCRIZIONE_MERCATO_OVER_UNDER_35", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DESCRIZIONE_MERCATO_OVER_UNDER_45() As String
            Get
                Return ResourceManager.GetString("DESCRIZIONE_MERCATO_OVER_UNDER_45", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DESCRIZIONE_MERCATO_OVER_UNDER_55() As String
            Get
                Return ResourceManager.GetString("DESCRIZIONE_MERCATO_OVER_UNDER_55", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DESCRIZIONE_MERCATO_OVER_UNDER_65() As String
            Get
                Return ResourceManager.GetString("DESCRIZIONE_MERCATO_OVER_UNDER_65", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DESCRIZIONE_MERCATO_OVER_UNDER_75() As String
            Get
                Return ResourceManager.GetString("DESCRIZIONE_MERCATO_OVER_UNDER_75", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DESCRIZIONE_MERCATO_OVER_UNDER_85() As String
            Get
                Return ResourceManager.GetString("DESCRIZIONE_MERCATO_OVER_UNDER_85", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DESCRIZIONE_MERCATO_PLACE() As String
            Get
                Return ResourceManager.GetString("DESCRIZIONE_MERCATO_PLACE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DESCRIZIONE_MERCATO_PLAYER_FOULS_1() As String
            Get
                Return ResourceManager.GetString("DESCRIZIONE_MERCATO_PLAYER_FOULS_1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DESCRIZIONE_MERCATO_PLAYER_FOULS_2() As String
            Get
                Return ResourceManager.GetString("DESCRIZIONE_MERCATO_PLAYER_FOULS_2", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DESCRIZIONE_MERCATO_RACE_WIN_DIST() As String
            Get
                Return ResourceManager.GetString("DESCRIZIONE_MERCATO_RACE_WIN_DIST", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DESCRIZIONE_MERCATO_RELEGATION() As String
            Get
                Return ResourceManager.GetString("DESCRIZIONE_MERCATO_RELEGATION", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DESCRIZIONE_MERCATO_SCORE_CAST() As String
            Get
                Return ResourceManager.GetString("DESCRIZIONE_MERCATO_SCORE_CAST", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DESCRIZIONE_MERCATO_SENDING_OFF() As String
            Get
                Return ResourceManager.GetString("DESCRIZIONE_MERCATO_SENDING_OFF", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DESCRIZIONE_MERCATO_SET_BETTING() As String
            Get
                Return ResourceManager.GetString("DESCRIZIONE_MERCATO_SET_BETTING", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DESCRIZIONE_MERCATO_SHOTS_ON_TARGET_P1() As String
            Get
                Return ResourceManager.GetString("DESCRIZIONE_MERCATO_SHOTS_ON_TARGET_P1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DESCRIZIONE_MERCATO_SHOTS_ON_TARGET_P2() As String
            Get
                Return ResourceManager.GetString("DESCRIZIONE_MERCATO_SHOTS_ON_TARGET_P2", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DESCRIZIONE_MERCATO_SHOTS_ON_TARGET_P3() As String
            Get
                Return ResourceManager.GetString("DESCRIZIONE_MERCATO_SHOTS_ON_TARGET_P3", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DESCRIZIONE_MERCATO_TEAM_A_1() As String
            Get
                Return ResourceManager.GetString("DESCRIZIONE_MERCATO_TEAM_A_1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DESCRIZIONE_MERCATO_TEAM_A_TO_SCORE() As String
            Get
                Return ResourceManager.GetString("DESCRIZIONE_MERCATO_TEAM_A_TO_SCORE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DESCRIZIONE_MERCATO_TEAM_B_1() As String
            Get
                Return ResourceManager.GetString("DESCRIZIONE_MERCATO_TEAM_B_1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DESCRIZIONE_MERCATO_TEAM_B_TO_SCORE() As String
            Get
                Return ResourceManager.GetString("DESCRIZIONE_MERCATO_TEAM_B_TO_SCORE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DESCRIZIONE_MERCATO_TO_QUALIFY() As String
            Get
                Return ResourceManager.GetString("DESCRIZIONE_MERCATO_TO_QUALIFY", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DESCRIZIONE_MERCATO_TO_REACH_FINAL() As String
            Get
                Return ResourceManager.GetString("DESCRIZIONE_MERCATO_TO_REACH_FINAL", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DESCRIZIONE_MERCATO_TO_REACH_QUARTERS() As String
            Get
                Return ResourceManager.GetString("DESCRIZIONE_MERCATO_TO_REACH_QUARTERS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DESCRIZIONE_MERCATO_TO_REACH_SEMIS() As String
            Get
                Return ResourceManager.GetString("DESCRIZIONE_MERCATO_TO_REACH_SEMIS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DESCRIZIONE_MERCATO_TO_SCORE() As String
            Get
                Return ResourceManager.GetString("DESCRIZIONE_MERCATO_TO_SCORE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DESCRIZIONE_MERCATO_TO_SCORE_2_OR_MORE() As String
            Get
                Return ResourceManager.GetString("DESCRIZIONE_MERCATO_TO_SCORE_2_OR_MORE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DESCRIZIONE_MERCATO_TO_SCORE_HATTRICK() As String
            Get
                Return ResourceManager.GetString("DESCRIZIONE_MERCATO_TO_SCORE_HATTRICK", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DESCRIZIONE_MERCATO_TOTAL_GOALS() As String
            Get
                Return ResourceManager.GetString("DESCRIZIONE_MERCATO_TOTAL_GOALS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DESCRIZIONE_MERCATO_TOTAL_MATCH_POINTS() As String
            Get
                Return ResourceManager.GetString("DESCRIZIONE_MERCATO_TOTAL_MATCH_POINTS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DESCRIZIONE_MERCATO_WIN() As String
            Get
                Return ResourceManager.GetString("DESCRIZIONE_MERCATO_WIN", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DESCRIZIONE_MERCATO_WINNER() As String
            Get
                Return ResourceManager.GetString("DESCRIZIONE_MERCATO_WINNER", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DESCRIZIONE_MERCATO_WINNING_MARGIN() As String
            Get
                Return ResourceManager.GetString("DESCRIZIONE_MERCATO_WINNING_MARGIN", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DESCRIZIONE_MERCATO_WITHOUT_FAV() As String
            Get
                Return ResourceManager.GetString("DESCRIZIONE_MERCATO_WITHOUT_FAV", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DIALOG_Apri() As String
            Get
                Return ResourceManager.GetString("DIALOG_Apri", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DIALOG_Salva() As String
            Get
                Return ResourceManager.GetString("DIALOG_Salva", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Digitare_Nome_Cartella() As String
            Get
                Return ResourceManager.GetString("Digitare_Nome_Cartella", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Disclaimer_Asian_Handicap() As String
            Get
                Return ResourceManager.GetString("Disclaimer_Asian_Handicap", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Disclaimer_Elim_Strategia() As String
            Get
                Return ResourceManager.GetString("Disclaimer_Elim_Strategia", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Disclaimer_Multiple_Winners() As String
            Get
                Return ResourceManager.GetString("Disclaimer_Multiple_Winners", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Disclaimer_Orrdini_Simul() As String
            Get
                Return ResourceManager.GetString("Disclaimer_Orrdini_Simul", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Disclaimer_Sovrascrivi_Quote_Griglia() As String
            Get
                Return ResourceManager.GetString("Disclaimer_Sovrascrivi_Quote_Griglia", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Disconnesso() As String
            Get
                Return ResourceManager.GetString("Disconnesso", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Disp_Bancare_Abbr() As String
            Get
                Return ResourceManager.GetString("Disp_Bancare_Abbr", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Disp_Puntare_Abbr() As String
            Get
                Return ResourceManager.GetString("Disp_Puntare_Abbr", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Distribuito() As String
            Get
                Return ResourceManager.GetString("Distribuito", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_Criterio_Ordinamento_Sel() As String
            Get
                Return ResourceManager.GetString("DM_Criterio_Ordinamento_Sel", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_Criterio_Selezione() As String
            Get
                Return ResourceManager.GetString("DM_Criterio_Selezione", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_Criterio_Selezione_Tutte() As String
            Get
                Return ResourceManager.GetString("DM_Criterio_Selezione_Tutte", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_Dato_Mancante() As String
            Get
                Return ResourceManager.GetString("DM_Dato_Mancante", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_Dutching_Sel() As String
            Get
                Return ResourceManager.GetString("DM_Dutching_Sel", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_File_WAV() As String
            Get
                Return ResourceManager.GetString("DM_File_WAV", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_Filtro_Non_Specificato() As String
            Get
                Return ResourceManager.GetString("DM_Filtro_Non_Specificato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_Filtro_Non_Trovato() As String
            Get
                Return ResourceManager.GetString("DM_Filtro_Non_Trovato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_Fok_TIme() As String
            Get
                Return ResourceManager.GetString("DM_Fok_TIme", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_Formula_Errata() As String
            Get
                Return ResourceManager.GetString("DM_Formula_Errata", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_FormulaQuota() As String
            Get
                Return ResourceManager.GetString("DM_FormulaQuota", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_FormulaQuota_Errata() As String
            Get
                Return ResourceManager.GetString("DM_FormulaQuota_Errata", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_FormulaStake() As String
            Get
                Return ResourceManager.GetString("DM_FormulaStake", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_FormulaStake_Errata() As String
            Get
                Return ResourceManager.GetString("DM_FormulaStake_Errata", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_ID_Lista_Sel() As String
            Get
                Return ResourceManager.GetString("DM_ID_Lista_Sel", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_ID_Lista_Sel_Azioni() As String
            Get
                Return ResourceManager.GetString("DM_ID_Lista_Sel_Azioni", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_LatoValoriScambiati() As String
            Get
                Return ResourceManager.GetString("DM_LatoValoriScambiati", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_MercatoAzione() As String
            Get
                Return ResourceManager.GetString("DM_MercatoAzione", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_MercatoCondizione() As String
            Get
                Return ResourceManager.GetString("DM_MercatoCondizione", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_Nome_Selezione() As String
            Get
                Return ResourceManager.GetString("DM_Nome_Selezione", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_NomeFile() As String
            Get
                Return ResourceManager.GetString("DM_NomeFile", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_Offset() As String
            Get
                Return ResourceManager.GetString("DM_Offset", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_PiazzaSegnali_almeno_una_punta_banca() As String
            Get
                Return ResourceManager.GetString("DM_PiazzaSegnali_almeno_una_punta_banca", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_Processor_File_Strategia() As String
            Get
                Return ResourceManager.GetString("DM_Processor_File_Strategia", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_Processor_MaxMkt() As String
            Get
                Return ResourceManager.GetString("DM_Processor_MaxMkt", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_Processor_RefPeriod() As String
            Get
                Return ResourceManager.GetString("DM_Processor_RefPeriod", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_Processor_RefreshRate() As String
            Get
                Return ResourceManager.GetString("DM_Processor_RefreshRate", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_Processor_Sport() As String
            Get
                Return ResourceManager.GetString("DM_Processor_Sport", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_Processor_Strategia() As String
            Get
                Return ResourceManager.GetString("DM_Processor_Strategia", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_Processor_TipiMercato() As String
            Get
                Return ResourceManager.GetString("DM_Processor_TipiMercato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_Quota() As String
            Get
                Return ResourceManager.GetString("DM_Quota", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_QuotaDA_QuotaA() As String
            Get
                Return ResourceManager.GetString("DM_QuotaDA_QuotaA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_QuotaRif() As String
            Get
                Return ResourceManager.GetString("DM_QuotaRif", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_Range_Quote() As String
            Get
                Return ResourceManager.GetString("DM_Range_Quote", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_RangeQuoteCancTutteSel() As String
            Get
                Return ResourceManager.GetString("DM_RangeQuoteCancTutteSel", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_Regola_Rif() As String
            Get
                Return ResourceManager.GetString("DM_Regola_Rif", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_Regola_Rif_Condizioni() As String
            Get
                Return ResourceManager.GetString("DM_Regola_Rif_Condizioni", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_Selezionare_il_valore_predefinito() As String
            Get
                Return ResourceManager.GetString("DM_Selezionare_il_valore_predefinito", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_SelezioneManuale_SoloQuestoMercato() As String
            Get
                Return ResourceManager.GetString("DM_SelezioneManuale_SoloQuestoMercato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_Stake() As String
            Get
                Return ResourceManager.GetString("DM_Stake", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_Stato_Pos_Trading() As String
            Get
                Return ResourceManager.GetString("DM_Stato_Pos_Trading", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_StatoAbbinamento() As String
            Get
                Return ResourceManager.GetString("DM_StatoAbbinamento", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_SV_Invalid_Name() As String
            Get
                Return ResourceManager.GetString("DM_SV_Invalid_Name", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_SVNome() As String
            Get
                Return ResourceManager.GetString("DM_SVNome", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_Tennis_Punteggio() As String
            Get
                Return ResourceManager.GetString("DM_Tennis_Punteggio", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_Testo_Messaggio() As String
            Get
                Return ResourceManager.GetString("DM_Testo_Messaggio", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_Tipi_Mercato() As String
            Get
                Return ResourceManager.GetString("DM_Tipi_Mercato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_Tipi_Sport() As String
            Get
                Return ResourceManager.GetString("DM_Tipi_Sport", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_Tipo_Cancella_Sc() As String
            Get
                Return ResourceManager.GetString("DM_Tipo_Cancella_Sc", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_Tipo_Evento_Live() As String
            Get
                Return ResourceManager.GetString("DM_Tipo_Evento_Live", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_Tipo_Quota_Cashout_No_Custom() As String
            Get
                Return ResourceManager.GetString("DM_Tipo_Quota_Cashout_No_Custom", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_Tipologia_Scommesse() As String
            Get
                Return ResourceManager.GetString("DM_Tipologia_Scommesse", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_TipoValoreMemorizzato() As String
            Get
                Return ResourceManager.GetString("DM_TipoValoreMemorizzato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_ValoreRifTxt() As String
            Get
                Return ResourceManager.GetString("DM_ValoreRifTxt", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DM_VP() As String
            Get
                Return ResourceManager.GetString("DM_VP", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Doppio_Click_Mercato() As String
            Get
                Return ResourceManager.GetString("Doppio_Click_Mercato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Download_completato() As String
            Get
                Return ResourceManager.GetString("Download_completato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Durata_x_secondi() As String
            Get
                Return ResourceManager.GetString("Durata_x_secondi", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Dutching_Guida_Profitto() As String
            Get
                Return ResourceManager.GetString("Dutching_Guida_Profitto", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Dutching_Guida_ProfVar_Banca() As String
            Get
                Return ResourceManager.GetString("Dutching_Guida_ProfVar_Banca", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Dutching_Guida_ProfVar_Punta() As String
            Get
                Return ResourceManager.GetString("Dutching_Guida_ProfVar_Punta", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Dutching_Guida_ProfVarProp_Banca() As String
            Get
                Return ResourceManager.GetString("Dutching_Guida_ProfVarProp_Banca", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Dutching_Guida_ProfVarProp_Punta() As String
            Get
                Return ResourceManager.GetString("Dutching_Guida_ProfVarProp_Punta", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Dutching_Guida_StakeDisp() As String
            Get
                Return ResourceManager.GetString("Dutching_Guida_StakeDisp", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Dutching_IPR() As String
            Get
                Return ResourceManager.GetString("Dutching_IPR", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Dutching_profitto_Diff() As String
            Get
                Return ResourceManager.GetString("Dutching_profitto_Diff", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Dutching_profitto_Diff_Prop() As String
            Get
                Return ResourceManager.GetString("Dutching_profitto_Diff_Prop", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Dutching_profitto_rich() As String
            Get
                Return ResourceManager.GetString("Dutching_profitto_rich", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Dutching_Quote_Nulle() As String
            Get
                Return ResourceManager.GetString("Dutching_Quote_Nulle", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Dutching_Resp_Diff() As String
            Get
                Return ResourceManager.GetString("Dutching_Resp_Diff", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Dutching_Resp_Diff_Prop() As String
            Get
                Return ResourceManager.GetString("Dutching_Resp_Diff_Prop", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Dutching_Selezioni_Valide() As String
            Get
                Return ResourceManager.GetString("Dutching_Selezioni_Valide", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Dutching_Stake_Disp() As String
            Get
                Return ResourceManager.GetString("Dutching_Stake_Disp", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Dutching_Stake_Disp2() As String
            Get
                Return ResourceManager.GetString("Dutching_Stake_Disp2", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Dutching_Tipo1_Stake_Disponibile() As String
            Get
                Return ResourceManager.GetString("Dutching_Tipo1_Stake_Disponibile", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Dutching_Tipo2_Profitto_Richiesto() As String
            Get
                Return ResourceManager.GetString("Dutching_Tipo2_Profitto_Richiesto", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Dutching_Tipo3_Profitto_Differenziato() As String
            Get
                Return ResourceManager.GetString("Dutching_Tipo3_Profitto_Differenziato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Dutching_Tipo4_Profitto_Differenziato_Proporzionale() As String
            Get
                Return ResourceManager.GetString("Dutching_Tipo4_Profitto_Differenziato_Proporzionale", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Dutching_Warning_Banca() As String
            Get
                Return ResourceManager.GetString("Dutching_Warning_Banca", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Dutching_Warning_Punta() As String
            Get
                Return ResourceManager.GetString("Dutching_Warning_Punta", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ECCEZ_NON_GESTITA_DISCONN() As String
            Get
                Return ResourceManager.GetString("ECCEZ_NON_GESTITA_DISCONN", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ECCEZ_NON_GESTITA_NOSESS() As String
            Get
                Return ResourceManager.GetString("ECCEZ_NON_GESTITA_NOSESS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Edita() As String
            Get
                Return ResourceManager.GetString("Edita", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Edita_Scommessa_Condizionata() As String
            Get
                Return ResourceManager.GetString("Edita_Scommessa_Condizionata", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Edita_Stop_Loss() As String
            Get
                Return ResourceManager.GetString("Edita_Stop_Loss", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Editor_Cond_ERR_Formula() As String
            Get
                Return ResourceManager.GetString("Editor_Cond_ERR_Formula", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Editor_Cond_ERR_FormulaNonIndicata() As String
            Get
                Return ResourceManager.GetString("Editor_Cond_ERR_FormulaNonIndicata", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property EditStrategia_NAZIONI1() As String
            Get
                Return ResourceManager.GetString("EditStrategia_NAZIONI1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property EditStrategia_NAZIONI2() As String
            Get
                Return ResourceManager.GetString("EditStrategia_NAZIONI2", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property EditStrategia_TipiMKT1() As String
            Get
                Return ResourceManager.GetString("EditStrategia_TipiMKT1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property EditStrategia_TipiMKT2() As String
            Get
                Return ResourceManager.GetString("EditStrategia_TipiMKT2", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Elenco_Novita_Non_Disponibile() As String
            Get
                Return ResourceManager.GetString("Elenco_Novita_Non_Disponibile", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Elim_Conferma_Titolo() As String
            Get
                Return ResourceManager.GetString("Elim_Conferma_Titolo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Eliminazione_Cartella() As String
            Get
                Return ResourceManager.GetString("Eliminazione_Cartella", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property EliminazioneMercatoMonitorOrdiniPending() As String
            Get
                Return ResourceManager.GetString("EliminazioneMercatoMonitorOrdiniPending", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Email_Inviata_A() As String
            Get
                Return ResourceManager.GetString("Email_Inviata_A", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Ente_Regolatore() As String
            Get
                Return ResourceManager.GetString("Ente_Regolatore", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Entrambi() As String
            Get
                Return ResourceManager.GetString("Entrambi", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoOpConfTesto_Contiene() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoOpConfTesto_Contiene", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoOpConfTesto_IniziaPer() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoOpConfTesto_IniziaPer", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoOpConfTesto_Uguale() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoOpConfTesto_Uguale", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoQuotaScommessa_0() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoQuotaScommessa_0", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoQuotaScommessa_10QMEDIASCBANCA() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoQuotaScommessa_10QMEDIASCBANCA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoQuotaScommessa_11VALOREPREDEF() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoQuotaScommessa_11VALOREPREDEF", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoQuotaScommessa_12FORMULA() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoQuotaScommessa_12FORMULA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoQuotaScommessa_13FORMULA_QM() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoQuotaScommessa_13FORMULA_QM", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoQuotaScommessa_14VALOREMEM() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoQuotaScommessa_14VALOREMEM", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoQuotaScommessa_1QF() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoQuotaScommessa_1QF", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoQuotaScommessa_2MQP() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoQuotaScommessa_2MQP", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoQuotaScommessa_3MQB() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoQuotaScommessa_3MQB", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoQuotaScommessa_4UQS() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoQuotaScommessa_4UQS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoQuotaScommessa_5QMAXS() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoQuotaScommessa_5QMAXS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoQuotaScommessa_6QMINS() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoQuotaScommessa_6QMINS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoQuotaScommessa_7QPIUS() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoQuotaScommessa_7QPIUS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoQuotaScommessa_8SCPREC() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoQuotaScommessa_8SCPREC", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoQuotaScommessa_9QMEDIASCPUNTA() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoQuotaScommessa_9QMEDIASCPUNTA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoQuotaVB_0() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoQuotaVB_0", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoQuotaVB_1MQP() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoQuotaVB_1MQP", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoQuotaVB_2MQB() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoQuotaVB_2MQB", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoQuotaVB_3UQS() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoQuotaVB_3UQS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoQuotaVB_4QMAXS() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoQuotaVB_4QMAXS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoQuotaVB_5QMINS() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoQuotaVB_5QMINS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoQuotaVB_6QPIUS() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoQuotaVB_6QPIUS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoQuotaVB_7QMEDIASCPUNTA() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoQuotaVB_7QMEDIASCPUNTA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoQuotaVB_8QMEDIASCBANCA() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoQuotaVB_8QMEDIASCBANCA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoQuoteCashoutGlob_Custom() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoQuoteCashoutGlob_Custom", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENUM_STRTG_tipoQuoteCashoutGlob_davantibook() As String
            Get
                Return ResourceManager.GetString("ENUM_STRTG_tipoQuoteCashoutGlob_davantibook", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
