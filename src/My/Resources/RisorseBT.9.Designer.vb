Namespace My.Resources

    Partial Public Class RisorseBT

        Public Shared ReadOnly Property STRTG_Messaggio_Mostrato_Output() As String
            Get
                Return ResourceManager.GetString("STRTG_Messaggio_Mostrato_Output", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_N_Esec_Illimitato() As String
            Get
                Return ResourceManager.GetString("STRTG_N_Esec_Illimitato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_N_Esec_Rich() As String
            Get
                Return ResourceManager.GetString("STRTG_N_Esec_Rich", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_NMaxScMkt() As String
            Get
                Return ResourceManager.GetString("STRTG_NMaxScMkt", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_NMaxScMkt_Dutching() As String
            Get
                Return ResourceManager.GetString("STRTG_NMaxScMkt_Dutching", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_NMaxScSel() As String
            Get
                Return ResourceManager.GetString("STRTG_NMaxScSel", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_No_Vincolo_Mercato() As String
            Get
                Return ResourceManager.GetString("STRTG_No_Vincolo_Mercato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_No_Vincolo_Nazioni() As String
            Get
                Return ResourceManager.GetString("STRTG_No_Vincolo_Nazioni", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_NoAzioni() As String
            Get
                Return ResourceManager.GetString("STRTG_NoAzioni", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_Nodo_Condizioni() As String
            Get
                Return ResourceManager.GetString("STRTG_Nodo_Condizioni", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_Nodo_Condizioni_Base() As String
            Get
                Return ResourceManager.GetString("STRTG_Nodo_Condizioni_Base", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_Nodo_Condizioni_No_Attive() As String
            Get
                Return ResourceManager.GetString("STRTG_Nodo_Condizioni_No_Attive", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_NodoCondizioni() As String
            Get
                Return ResourceManager.GetString("STRTG_NodoCondizioni", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_Nome() As String
            Get
                Return ResourceManager.GetString("STRTG_Nome", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_non_assegnata() As String
            Get
                Return ResourceManager.GetString("STRTG_non_assegnata", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_NON_ATTIVA() As String
            Get
                Return ResourceManager.GetString("STRTG_NON_ATTIVA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_NON_ATTIVO() As String
            Get
                Return ResourceManager.GetString("STRTG_NON_ATTIVO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_NRO_Azioni_Tot() As String
            Get
                Return ResourceManager.GetString("STRTG_NRO_Azioni_Tot", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_NRO_Condizioni_Tot() As String
            Get
                Return ResourceManager.GetString("STRTG_NRO_Condizioni_Tot", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_NRO_Regole() As String
            Get
                Return ResourceManager.GetString("STRTG_NRO_Regole", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_NuovaAz() As String
            Get
                Return ResourceManager.GetString("STRTG_NuovaAz", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_NuovaCond() As String
            Get
                Return ResourceManager.GetString("STRTG_NuovaCond", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_Orario_Fisso() As String
            Get
                Return ResourceManager.GetString("STRTG_Orario_Fisso", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_Parametri() As String
            Get
                Return ResourceManager.GetString("STRTG_Parametri", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_prima_di() As String
            Get
                Return ResourceManager.GetString("STRTG_prima_di", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_Priorita() As String
            Get
                Return ResourceManager.GetString("STRTG_Priorita", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_Reg_Cond_Stop_No() As String
            Get
                Return ResourceManager.GetString("STRTG_Reg_Cond_Stop_No", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_Reg_Cond_Stop_Si() As String
            Get
                Return ResourceManager.GetString("STRTG_Reg_Cond_Stop_Si", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_Reg_Disclaimer_Stop() As String
            Get
                Return ResourceManager.GetString("STRTG_Reg_Disclaimer_Stop", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_RegContieneAzioni() As String
            Get
                Return ResourceManager.GetString("STRTG_RegContieneAzioni", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_RegContieneCondizioni() As String
            Get
                Return ResourceManager.GetString("STRTG_RegContieneCondizioni", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_Regola() As String
            Get
                Return ResourceManager.GetString("STRTG_Regola", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_Regola_Attiva() As String
            Get
                Return ResourceManager.GetString("STRTG_Regola_Attiva", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_Regola_Disattiva() As String
            Get
                Return ResourceManager.GetString("STRTG_Regola_Disattiva", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_regola_immediatamente() As String
            Get
                Return ResourceManager.GetString("STRTG_regola_immediatamente", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_Relativoinizioevento() As String
            Get
                Return ResourceManager.GetString("STRTG_Relativoinizioevento", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_RifScPrec_PiurecAbb() As String
            Get
                Return ResourceManager.GetString("STRTG_RifScPrec_PiurecAbb", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_RifScPrec_PiurecPiaz() As String
            Get
                Return ResourceManager.GetString("STRTG_RifScPrec_PiurecPiaz", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_RifScPrec_PrimaPiaz() As String
            Get
                Return ResourceManager.GetString("STRTG_RifScPrec_PrimaPiaz", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_RifScPrec_QuotaMax() As String
            Get
                Return ResourceManager.GetString("STRTG_RifScPrec_QuotaMax", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_RifScPrec_QuotaMin() As String
            Get
                Return ResourceManager.GetString("STRTG_RifScPrec_QuotaMin", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_RIS_ND_Arresta() As String
            Get
                Return ResourceManager.GetString("STRTG_RIS_ND_Arresta", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_RIS_ND_Cond_False() As String
            Get
                Return ResourceManager.GetString("STRTG_RIS_ND_Cond_False", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_Selezionare_Una_Strategia() As String
            Get
                Return ResourceManager.GetString("STRTG_Selezionare_Una_Strategia", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_Stesso_Mercato() As String
            Get
                Return ResourceManager.GetString("STRTG_Stesso_Mercato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_Tipo_Azione() As String
            Get
                Return ResourceManager.GetString("STRTG_Tipo_Azione", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_Tipo_condizione() As String
            Get
                Return ResourceManager.GetString("STRTG_Tipo_condizione", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_tipoDutching_ProfittoRichiesto() As String
            Get
                Return ResourceManager.GetString("STRTG_tipoDutching_ProfittoRichiesto", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_tipoDutching_StakeDisponibile() As String
            Get
                Return ResourceManager.GetString("STRTG_tipoDutching_StakeDisponibile", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_tipoLato_BANCA() As String
            Get
                Return ResourceManager.GetString("STRTG_tipoLato_BANCA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_tipoLato_PUNTA() As String
            Get
                Return ResourceManager.GetString("STRTG_tipoLato_PUNTA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_tipoLato_PUNTA_E_BANCA() As String
            Get
                Return ResourceManager.GetString("STRTG_tipoLato_PUNTA_E_BANCA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_tipoRangeQuote_Qualsiasi() As String
            Get
                Return ResourceManager.GetString("STRTG_tipoRangeQuote_Qualsiasi", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_tipoRangeQuote_Range() As String
            Get
                Return ResourceManager.GetString("STRTG_tipoRangeQuote_Range", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_tipoRangeQuote_Singola() As String
            Get
                Return ResourceManager.GetString("STRTG_tipoRangeQuote_Singola", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_tipoStake_0_Fisso() As String
            Get
                Return ResourceManager.GetString("STRTG_tipoStake_0_Fisso", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_tipoStake_1_PercCassa() As String
            Get
                Return ResourceManager.GetString("STRTG_tipoStake_1_PercCassa", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_tipoStake_2_PercSaldo() As String
            Get
                Return ResourceManager.GetString("STRTG_tipoStake_2_PercSaldo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_tipoStake_3_VP() As String
            Get
                Return ResourceManager.GetString("STRTG_tipoStake_3_VP", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_tipoStake_4_Formula() As String
            Get
                Return ResourceManager.GetString("STRTG_tipoStake_4_Formula", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_tipoStake_5_Formula_QM() As String
            Get
                Return ResourceManager.GetString("STRTG_tipoStake_5_Formula_QM", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_tipoStake_6_ValoreMem() As String
            Get
                Return ResourceManager.GetString("STRTG_tipoStake_6_ValoreMem", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_tipoValorePredef_Quota() As String
            Get
                Return ResourceManager.GetString("STRTG_tipoValorePredef_Quota", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_tipoValorePredef_Stake() As String
            Get
                Return ResourceManager.GetString("STRTG_tipoValorePredef_Stake", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_Trading_Sc_Banca() As String
            Get
                Return ResourceManager.GetString("STRTG_Trading_Sc_Banca", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_Trading_Sc_Punta() As String
            Get
                Return ResourceManager.GetString("STRTG_Trading_Sc_Punta", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_Valori_mem_dell_applicazione() As String
            Get
                Return ResourceManager.GetString("STRTG_Valori_mem_dell_applicazione", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STRTG_Valori_mem_della_strategia() As String
            Get
                Return ResourceManager.GetString("STRTG_Valori_mem_della_strategia", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property su_quota() As String
            Get
                Return ResourceManager.GetString("su_quota", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property su_quota_meno_1() As String
            Get
                Return ResourceManager.GetString("su_quota_meno_1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Successo() As String
            Get
                Return ResourceManager.GetString("Successo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SUSPENDREASON_LiveUpdatesUnavailable() As String
            Get
                Return ResourceManager.GetString("SUSPENDREASON_LiveUpdatesUnavailable", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SUSPENDREASON_NonInPlayMarket() As String
            Get
                Return ResourceManager.GetString("SUSPENDREASON_NonInPlayMarket", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SUSPENDREASON_Penalty() As String
            Get
                Return ResourceManager.GetString("SUSPENDREASON_Penalty", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SUSPENDREASON_PossiblePenalty() As String
            Get
                Return ResourceManager.GetString("SUSPENDREASON_PossiblePenalty", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SUSPENDREASON_PossibleRedCard() As String
            Get
                Return ResourceManager.GetString("SUSPENDREASON_PossibleRedCard", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SUSPENDREASON_RedCard() As String
            Get
                Return ResourceManager.GetString("SUSPENDREASON_RedCard", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Tab_Mercato_In_Attesa() As String
            Get
                Return ResourceManager.GetString("Tab_Mercato_In_Attesa", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Tabellone_Mercati_Titolo() As String
            Get
                Return ResourceManager.GetString("Tabellone_Mercati_Titolo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Tabellone_Mercati_Warning_Ladder_Fine() As String
            Get
                Return ResourceManager.GetString("Tabellone_Mercati_Warning_Ladder_Fine", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Tempo_corsa_stimato() As String
            Get
                Return ResourceManager.GetString("Tempo_corsa_stimato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Tempo_sessione_MSG() As String
            Get
                Return ResourceManager.GetString("Tempo_sessione_MSG", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Tempo_Sessione_MSG_Titolo() As String
            Get
                Return ResourceManager.GetString("Tempo_Sessione_MSG_Titolo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Tempo_sessione_rimanente() As String
            Get
                Return ResourceManager.GetString("Tempo_sessione_rimanente", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Tempo_sessione_scaduto() As String
            Get
                Return ResourceManager.GetString("Tempo_sessione_scaduto", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TempoDiConnessione() As String
            Get
                Return ResourceManager.GetString("TempoDiConnessione", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TempoPartita1T() As String
            Get
                Return ResourceManager.GetString("TempoPartita1T", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TempoPartita1To2T() As String
            Get
                Return ResourceManager.GetString("TempoPartita1To2T", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TempoPartita2T() As String
            Get
                Return ResourceManager.GetString("TempoPartita2T", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TempoPartitaIntervallo() As String
            Get
                Return ResourceManager.GetString("TempoPartitaIntervallo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TempoPartitaMinuto() As String
            Get
                Return ResourceManager.GetString("TempoPartitaMinuto", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TempoPreMatch() As String
            Get
                Return ResourceManager.GetString("TempoPreMatch", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Temporizzata() As String
            Get
                Return ResourceManager.GetString("Temporizzata", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Tennis_Games() As String
            Get
                Return ResourceManager.GetString("Tennis_Games", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Tennis_Giocatore_Serve() As String
            Get
                Return ResourceManager.GetString("Tennis_Giocatore_Serve", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Tennis_Giochi_Vinti() As String
            Get
                Return ResourceManager.GetString("Tennis_Giochi_Vinti", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Tennis_Punti() As String
            Get
                Return ResourceManager.GetString("Tennis_Punti", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Tennis_Risultati() As String
            Get
                Return ResourceManager.GetString("Tennis_Risultati", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Tennis_Set_Vinti() As String
            Get
                Return ResourceManager.GetString("Tennis_Set_Vinti", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TENNIS_Sospesa_per_pioggia() As String
            Get
                Return ResourceManager.GetString("TENNIS_Sospesa_per_pioggia", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Tennis_Vantaggio() As String
            Get
                Return ResourceManager.GetString("Tennis_Vantaggio", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TEST_PING_ACCESSO() As String
            Get
                Return ResourceManager.GetString("TEST_PING_ACCESSO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TEST_PING_DATI() As String
            Get
                Return ResourceManager.GetString("TEST_PING_DATI", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TEST_PING_DATI_STREAM() As String
            Get
                Return ResourceManager.GetString("TEST_PING_DATI_STREAM", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TEST_PING_RISULTATI() As String
            Get
                Return ResourceManager.GetString("TEST_PING_RISULTATI", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TEST_SERVIZI_SYRIREN() As String
            Get
                Return ResourceManager.GetString("TEST_SERVIZI_SYRIREN", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TestCond_Condizione_Non_Testabile() As String
            Get
                Return ResourceManager.GetString("TestCond_Condizione_Non_Testabile", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TestCond_No_Mercati() As String
            Get
                Return ResourceManager.GetString("TestCond_No_Mercati", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TestCond_NON_VERIFICATA() As String
            Get
                Return ResourceManager.GetString("TestCond_NON_VERIFICATA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TestCond_Selezionare_Mercato() As String
            Get
                Return ResourceManager.GetString("TestCond_Selezionare_Mercato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TestCond_Sport_Non_Corretto() As String
            Get
                Return ResourceManager.GetString("TestCond_Sport_Non_Corretto", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TestCond_VERIFICATA() As String
            Get
                Return ResourceManager.GetString("TestCond_VERIFICATA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TIME_Minuti() As String
            Get
                Return ResourceManager.GetString("TIME_Minuti", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TIME_Ore() As String
            Get
                Return ResourceManager.GetString("TIME_Ore", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TIME_Secondi() As String
            Get
                Return ResourceManager.GetString("TIME_Secondi", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Tipi_Evento() As String
            Get
                Return ResourceManager.GetString("Tipi_Evento", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Tipi_Mercato() As String
            Get
                Return ResourceManager.GetString("Tipi_Mercato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Tipo() As String
            Get
                Return ResourceManager.GetString("Tipo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Tipo_Quota() As String
            Get
                Return ResourceManager.GetString("Tipo_Quota", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Tipo_Quota_Cash_Out() As String
            Get
                Return ResourceManager.GetString("Tipo_Quota_Cash_Out", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TipoValore_UVS() As String
            Get
                Return ResourceManager.GetString("TipoValore_UVS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TipoValore_VSA() As String
            Get
                Return ResourceManager.GetString("TipoValore_VSA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TIPSTER_Attacco() As String
            Get
                Return ResourceManager.GetString("TIPSTER_Attacco", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TIPSTER_Difesa() As String
            Get
                Return ResourceManager.GetString("TIPSTER_Difesa", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TIPSTER_Forma() As String
            Get
                Return ResourceManager.GetString("TIPSTER_Forma", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TIPSTER_Goals_Fatti() As String
            Get
                Return ResourceManager.GetString("TIPSTER_Goals_Fatti", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TIPSTER_Goals_Subiti() As String
            Get
                Return ResourceManager.GetString("TIPSTER_Goals_Subiti", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TIPSTER_Pareggiate() As String
            Get
                Return ResourceManager.GetString("TIPSTER_Pareggiate", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TIPSTER_Partite_Fuori_Casa() As String
            Get
                Return ResourceManager.GetString("TIPSTER_Partite_Fuori_Casa", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TIPSTER_Partite_In_Casa() As String
            Get
                Return ResourceManager.GetString("TIPSTER_Partite_In_Casa", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TIPSTER_Partite_Totali() As String
            Get
                Return ResourceManager.GetString("TIPSTER_Partite_Totali", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TIPSTER_Perse() As String
            Get
                Return ResourceManager.GetString("TIPSTER_Perse", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TIPSTER_Prob_Sel_Vincente() As String
            Get
                Return ResourceManager.GetString("TIPSTER_Prob_Sel_Vincente", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TIPSTER_Vinte() As String
            Get
                Return ResourceManager.GetString("TIPSTER_Vinte", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Titolo_chiusura() As String
            Get
                Return ResourceManager.GetString("Titolo_chiusura", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TITOLO_F_Monitor_Mercati() As String
            Get
                Return ResourceManager.GetString("TITOLO_F_Monitor_Mercati", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Titolo_Modifica_Sc_SP() As String
            Get
                Return ResourceManager.GetString("Titolo_Modifica_Sc_SP", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Tooltip_Se_Vince() As String
            Get
                Return ResourceManager.GetString("Tooltip_Se_Vince", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Tooltip_Ultimo_Scambio() As String
            Get
                Return ResourceManager.GetString("Tooltip_Ultimo_Scambio", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Totale_Abbinate() As String
            Get
                Return ResourceManager.GetString("Totale_Abbinate", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Totali_della_Partita() As String
            Get
                Return ResourceManager.GetString("Totali_della_Partita", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Trading_attivo() As String
            Get
                Return ResourceManager.GetString("Trading_attivo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property trascorso_minuti_fa() As String
            Get
                Return ResourceManager.GetString("trascorso_minuti_fa", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property trascorso_ore_fa() As String
            Get
                Return ResourceManager.GetString("trascorso_ore_fa", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property trascorso_secondi_fa() As String
            Get
                Return ResourceManager.GetString("trascorso_secondi_fa", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Trasferta() As String
            Get
                Return ResourceManager.GetString("Trasferta", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TT_Ancora() As String
            Get
                Return ResourceManager.GetString("TT_Ancora", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TT_Cassa_Attuale() As String
            Get
                Return ResourceManager.GetString("TT_Cassa_Attuale", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TT_Cassa_Iniziale() As String
            Get
                Return ResourceManager.GetString("TT_Cassa_Iniziale", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TT_Cassa_Target() As String
            Get
                Return ResourceManager.GetString("TT_Cassa_Target", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TT_Chart_Negative() As String
            Get
                Return ResourceManager.GetString("TT_Chart_Negative", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TT_Chart_Neutre() As String
            Get
                Return ResourceManager.GetString("TT_Chart_Neutre", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TT_Chart_No_Dati() As String
            Get
                Return ResourceManager.GetString("TT_Chart_No_Dati", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TT_Chart_Positive() As String
            Get
                Return ResourceManager.GetString("TT_Chart_Positive", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TT_Conferma_Rimozione_GG() As String
            Get
                Return ResourceManager.GetString("TT_Conferma_Rimozione_GG", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TT_Err_G_Esiste() As String
            Get
                Return ResourceManager.GetString("TT_Err_G_Esiste", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TT_Err_GG_Esistono() As String
            Get
                Return ResourceManager.GetString("TT_Err_GG_Esistono", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TT_Importare_Betfair() As String
            Get
                Return ResourceManager.GetString("TT_Importare_Betfair", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TT_Importo_Iniziale() As String
            Get
                Return ResourceManager.GetString("TT_Importo_Iniziale", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TT_New_File() As String
            Get
                Return ResourceManager.GetString("TT_New_File", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TT_Nome_Funz() As String
            Get
                Return ResourceManager.GetString("TT_Nome_Funz", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TT_Non_Salvata() As String
            Get
                Return ResourceManager.GetString("TT_Non_Salvata", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TT_Nuova() As String
            Get
                Return ResourceManager.GetString("TT_Nuova", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TT_Raggiunto() As String
            Get
                Return ResourceManager.GetString("TT_Raggiunto", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TT_Sessioni_Del_Giorno() As String
            Get
                Return ResourceManager.GetString("TT_Sessioni_Del_Giorno", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TT_Sessioni_Elencate() As String
            Get
                Return ResourceManager.GetString("TT_Sessioni_Elencate", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TT_Stat() As String
            Get
                Return ResourceManager.GetString("TT_Stat", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TT_Stat_Migliore() As String
            Get
                Return ResourceManager.GetString("TT_Stat_Migliore", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TT_Stat_Negative() As String
            Get
                Return ResourceManager.GetString("TT_Stat_Negative", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TT_Stat_Peggiore() As String
            Get
                Return ResourceManager.GetString("TT_Stat_Peggiore", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TT_Stat_Positive() As String
            Get
                Return ResourceManager.GetString("TT_Stat_Positive", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TT_Valuta_Incompatibile() As String
            Get
                Return ResourceManager.GetString("TT_Valuta_Incompatibile", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Tutte() As String
            Get
                Return ResourceManager.GetString("Tutte", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Tutte_Le_Selezioni() As String
            Get
                Return ResourceManager.GetString("Tutte_Le_Selezioni", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Tutte_Le_Selezioni_Tranne_Indicate() As String
            Get
                Return ResourceManager.GetString("Tutte_Le_Selezioni_Tranne_Indicate", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Tutti_gli_eventi() As String
            Get
                Return ResourceManager.GetString("Tutti_gli_eventi", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Tutti_I_Mercati_Monitorati() As String
            Get
                Return ResourceManager.GetString("Tutti_I_Mercati_Monitorati", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Tutti_Mercati_Gia_Tabellone() As String
            Get
                Return ResourceManager.GetString("Tutti_Mercati_Gia_Tabellone", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Tutti_Tipi_Evento() As String
            Get
                Return ResourceManager.GetString("Tutti_Tipi_Evento", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Tutto_Il_Mercato() As String
            Get
                Return ResourceManager.GetString("Tutto_Il_Mercato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Ultima_Quota_Scambiata() As String
            Get
                Return ResourceManager.GetString("Ultima_Quota_Scambiata", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Ultima_Quota_Scambiata_Abbr() As String
            Get
                Return ResourceManager.GetString("Ultima_Quota_Scambiata_Abbr", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Ultime_X_ore() As String
            Get
                Return ResourceManager.GetString("Ultime_X_ore", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Ultimi_X_minuti() As String
            Get
                Return ResourceManager.GetString("Ultimi_X_minuti", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Ultimo_accesso_precedente() As String
            Get
                Return ResourceManager.GetString("Ultimo_accesso_precedente", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Ultimo_aggiornamento() As String
            Get
                Return ResourceManager.GetString("Ultimo_aggiornamento", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Una_O_Piu_Quote_ND() As String
            Get
                Return ResourceManager.GetString("Una_O_Piu_Quote_ND", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Under_DescrMercato() As String
            Get
                Return ResourceManager.GetString("Under_DescrMercato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property up_icon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("up_icon", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Public Shared ReadOnly Property UQS_UVS() As String
            Get
                Return ResourceManager.GetString("UQS_UVS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Usa_quota_segnale() As String
            Get
                Return ResourceManager.GetString("Usa_quota_segnale", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property utlime_1000_scommesse() As String
            Get
                Return ResourceManager.GetString("utlime_1000_scommesse", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Valore() As String
            Get
                Return ResourceManager.GetString("Valore", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property valore_soglia() As String
            Get
                Return ResourceManager.GetString("valore_soglia", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Valore_stake_non_valido() As String
            Get
                Return ResourceManager.GetString("Valore_stake_non_valido", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Valori_Predefiniti() As String
            Get
                Return ResourceManager.GetString("Valori_Predefiniti", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Valuta_condizione_su_mkt() As String
            Get
                Return ResourceManager.GetString("Valuta_condizione_su_mkt", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Valuta_condizione_su_stesso_mkt() As String
            Get
                Return ResourceManager.GetString("Valuta_condizione_su_stesso_mkt", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Valutata() As String
            Get
                Return ResourceManager.GetString("Valutata", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VARIABILI_EMAIL_CASHOUT_SELEZIONE() As String
            Get
                Return ResourceManager.GetString("VARIABILI_EMAIL_CASHOUT_SELEZIONE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VARIABILI_EMAIL_DATA_ATTUALE() As String
            Get
                Return ResourceManager.GetString("VARIABILI_EMAIL_DATA_ATTUALE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VARIABILI_EMAIL_DATA_INIZIO_MERCATO() As String
            Get
                Return ResourceManager.GetString("VARIABILI_EMAIL_DATA_INIZIO_MERCATO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VARIABILI_EMAIL_ID_EVENTO() As String
            Get
                Return ResourceManager.GetString("VARIABILI_EMAIL_ID_EVENTO", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
