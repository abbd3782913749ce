Namespace My.Resources

    Partial Public Class RisorseBT

        Public Shared ReadOnly Property MSGERR_NESSUNA_RISPOSTA() As String
            Get
                Return ResourceManager.GetString("MSGERR_NESSUNA_RISPOSTA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MSGERR_RegolaNonTrovata() As String
            Get
                Return ResourceManager.GetString("MSGERR_RegolaNonTrovata", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MSGERR_RisultatiNonDisponibili() As String
            Get
                Return ResourceManager.GetString("MSGERR_RisultatiNonDisponibili", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MSGERR_ValoreMemorizzato_NomeNonT() As String
            Get
                Return ResourceManager.GetString("MSGERR_ValoreMemorizzato_NomeNonT", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property N_Colonne() As String
            Get
                Return ResourceManager.GetString("N_Colonne", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NASCOSTA() As String
            Get
                Return ResourceManager.GetString("NASCOSTA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Nessun_mercato_disp_evento() As String
            Get
                Return ResourceManager.GetString("Nessun_mercato_disp_evento", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Nessuna() As String
            Get
                Return ResourceManager.GetString("Nessuna", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Nessuna_mia_scommessa() As String
            Get
                Return ResourceManager.GetString("Nessuna_mia_scommessa", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Nessuna_mia_scommessa_abbinata() As String
            Get
                Return ResourceManager.GetString("Nessuna_mia_scommessa_abbinata", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Nessuna_Ripetizione() As String
            Get
                Return ResourceManager.GetString("Nessuna_Ripetizione", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Nessuna_Scommessa_Cancellata() As String
            Get
                Return ResourceManager.GetString("Nessuna_Scommessa_Cancellata", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Nessuna_Selezione_Ricerca() As String
            Get
                Return ResourceManager.GetString("Nessuna_Selezione_Ricerca", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Nessuna_Sessione() As String
            Get
                Return ResourceManager.GetString("Nessuna_Sessione", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Nessuna_Strategia_Applicata() As String
            Get
                Return ResourceManager.GetString("Nessuna_Strategia_Applicata", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Netto_Attuale() As String
            Get
                Return ResourceManager.GetString("Netto_Attuale", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Netto_Se_Vince() As String
            Get
                Return ResourceManager.GetString("Netto_Se_Vince", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Netto_Totale() As String
            Get
                Return ResourceManager.GetString("Netto_Totale", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NMAX_Scomm_Mkt() As String
            Get
                Return ResourceManager.GetString("NMAX_Scomm_Mkt", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NMAX_Scomm_Sel() As String
            Get
                Return ResourceManager.GetString("NMAX_Scomm_Sel", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NO() As String
            Get
                Return ResourceManager.GetString("NO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property No_Nuovi_Preferiti() As String
            Get
                Return ResourceManager.GetString("No_Nuovi_Preferiti", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Nome() As String
            Get
                Return ResourceManager.GetString("Nome", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property nome_contiene() As String
            Get
                Return ResourceManager.GetString("nome_contiene", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property nome_contiene_str() As String
            Get
                Return ResourceManager.GetString("nome_contiene_str", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NomeFileWav_CancOrdineRiuscita() As String
            Get
                Return ResourceManager.GetString("NomeFileWav_CancOrdineRiuscita", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NomeFileWav_Evento_Sta_Per_Iniziare() As String
            Get
                Return ResourceManager.GetString("NomeFileWav_Evento_Sta_Per_Iniziare", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NomeFileWav_Goal() As String
            Get
                Return ResourceManager.GetString("NomeFileWav_Goal", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NomeFileWav_GoalAnn() As String
            Get
                Return ResourceManager.GetString("NomeFileWav_GoalAnn", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NomeFileWav_InGioco() As String
            Get
                Return ResourceManager.GetString("NomeFileWav_InGioco", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NomeFileWav_Mercato_Chiuso() As String
            Get
                Return ResourceManager.GetString("NomeFileWav_Mercato_Chiuso", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NomeFileWav_Mercato_Sospeso() As String
            Get
                Return ResourceManager.GetString("NomeFileWav_Mercato_Sospeso", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NomeFileWav_Ordine_Compl_Abb() As String
            Get
                Return ResourceManager.GetString("NomeFileWav_Ordine_Compl_Abb", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NomeFileWav_Ordine_Parz_Abb() As String
            Get
                Return ResourceManager.GetString("NomeFileWav_Ordine_Parz_Abb", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NomeFileWav_Piazzamento() As String
            Get
                Return ResourceManager.GetString("NomeFileWav_Piazzamento", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOMESPORT_Athletics() As String
            Get
                Return ResourceManager.GetString("NOMESPORT_Athletics", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOMESPORT_Australian_Rules() As String
            Get
                Return ResourceManager.GetString("NOMESPORT_Australian_Rules", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOMESPORT_Badminton() As String
            Get
                Return ResourceManager.GetString("NOMESPORT_Badminton", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOMESPORT_Baseball() As String
            Get
                Return ResourceManager.GetString("NOMESPORT_Baseball", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOMESPORT_Basket() As String
            Get
                Return ResourceManager.GetString("NOMESPORT_Basket", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOMESPORT_BeachVolleyball() As String
            Get
                Return ResourceManager.GetString("NOMESPORT_BeachVolleyball", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOMESPORT_Boxing() As String
            Get
                Return ResourceManager.GetString("NOMESPORT_Boxing", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOMESPORT_Calcio() As String
            Get
                Return ResourceManager.GetString("NOMESPORT_Calcio", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOMESPORT_Chess() As String
            Get
                Return ResourceManager.GetString("NOMESPORT_Chess", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOMESPORT_CorseCavalli() As String
            Get
                Return ResourceManager.GetString("NOMESPORT_CorseCavalli", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOMESPORT_Cricket() As String
            Get
                Return ResourceManager.GetString("NOMESPORT_Cricket", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOMESPORT_CurrentAffairs() As String
            Get
                Return ResourceManager.GetString("NOMESPORT_CurrentAffairs", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOMESPORT_Cycling() As String
            Get
                Return ResourceManager.GetString("NOMESPORT_Cycling", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOMESPORT_Darts() As String
            Get
                Return ResourceManager.GetString("NOMESPORT_Darts", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOMESPORT_Esports() As String
            Get
                Return ResourceManager.GetString("NOMESPORT_Esports", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOMESPORT_Football_Am() As String
            Get
                Return ResourceManager.GetString("NOMESPORT_Football_Am", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOMESPORT_Gaelic_Games() As String
            Get
                Return ResourceManager.GetString("NOMESPORT_Gaelic_Games", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOMESPORT_Golf() As String
            Get
                Return ResourceManager.GetString("NOMESPORT_Golf", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOMESPORT_Greyhound() As String
            Get
                Return ResourceManager.GetString("NOMESPORT_Greyhound", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOMESPORT_Handball() As String
            Get
                Return ResourceManager.GetString("NOMESPORT_Handball", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOMESPORT_Hockey() As String
            Get
                Return ResourceManager.GetString("NOMESPORT_Hockey", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOMESPORT_IceHockey() As String
            Get
                Return ResourceManager.GetString("NOMESPORT_IceHockey", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOMESPORT_MixMartArts() As String
            Get
                Return ResourceManager.GetString("NOMESPORT_MixMartArts", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOMESPORT_Motor() As String
            Get
                Return ResourceManager.GetString("NOMESPORT_Motor", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOMESPORT_Olympics() As String
            Get
                Return ResourceManager.GetString("NOMESPORT_Olympics", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOMESPORT_Politics() As String
            Get
                Return ResourceManager.GetString("NOMESPORT_Politics", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOMESPORT_Pool() As String
            Get
                Return ResourceManager.GetString("NOMESPORT_Pool", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOMESPORT_Rugby_League() As String
            Get
                Return ResourceManager.GetString("NOMESPORT_Rugby_League", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOMESPORT_Rugby_Union() As String
            Get
                Return ResourceManager.GetString("NOMESPORT_Rugby_Union", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOMESPORT_Snooker() As String
            Get
                Return ResourceManager.GetString("NOMESPORT_Snooker", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOMESPORT_SpecialBets() As String
            Get
                Return ResourceManager.GetString("NOMESPORT_SpecialBets", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOMESPORT_Surfing() As String
            Get
                Return ResourceManager.GetString("NOMESPORT_Surfing", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOMESPORT_Swimming() As String
            Get
                Return ResourceManager.GetString("NOMESPORT_Swimming", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOMESPORT_TableTennis() As String
            Get
                Return ResourceManager.GetString("NOMESPORT_TableTennis", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOMESPORT_Tennis() As String
            Get
                Return ResourceManager.GetString("NOMESPORT_Tennis", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOMESPORT_Volleyball() As String
            Get
                Return ResourceManager.GetString("NOMESPORT_Volleyball", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOMESPORT_WaterPolo() As String
            Get
                Return ResourceManager.GetString("NOMESPORT_WaterPolo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOMESPORT_Winter() As String
            Get
                Return ResourceManager.GetString("NOMESPORT_Winter", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOMESPORT_Yachting() As String
            Get
                Return ResourceManager.GetString("NOMESPORT_Yachting", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NON() As String
            Get
                Return ResourceManager.GetString("NON", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Non_assegnata() As String
            Get
                Return ResourceManager.GetString("Non_assegnata", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Non_Ci_Sono_Strat_In_Esec() As String
            Get
                Return ResourceManager.GetString("Non_Ci_Sono_Strat_In_Esec", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Non_Disp_Abbr() As String
            Get
                Return ResourceManager.GetString("Non_Disp_Abbr", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NON_IN_GIOCO() As String
            Get
                Return ResourceManager.GetString("NON_IN_GIOCO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Non_Sarà_in_gioco() As String
            Get
                Return ResourceManager.GetString("Non_Sarà_in_gioco", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Nota() As String
            Get
                Return ResourceManager.GetString("Nota", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Nota_Mercato() As String
            Get
                Return ResourceManager.GetString("Nota_Mercato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Nota_Mercato_Indicare() As String
            Get
                Return ResourceManager.GetString("Nota_Mercato_Indicare", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Nota_PL_Selezioni() As String
            Get
                Return ResourceManager.GetString("Nota_PL_Selezioni", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Numero_esecuzioni_raggiunto() As String
            Get
                Return ResourceManager.GetString("Numero_esecuzioni_raggiunto", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Numero_esiti_possibili() As String
            Get
                Return ResourceManager.GetString("Numero_esiti_possibili", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Numero_eventi_live_con_risultati() As String
            Get
                Return ResourceManager.GetString("Numero_eventi_live_con_risultati", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Numero_eventi_terminati() As String
            Get
                Return ResourceManager.GetString("Numero_eventi_terminati", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Numero_Scommesse() As String
            Get
                Return ResourceManager.GetString("Numero_Scommesse", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Numero_Selezioni_Variato() As String
            Get
                Return ResourceManager.GetString("Numero_Selezioni_Variato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Numero_ticks() As String
            Get
                Return ResourceManager.GetString("Numero_ticks", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Numero_Valori_Predefiniti() As String
            Get
                Return ResourceManager.GetString("Numero_Valori_Predefiniti", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Nuova_Azione() As String
            Get
                Return ResourceManager.GetString("Nuova_Azione", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Nuova_Cartella() As String
            Get
                Return ResourceManager.GetString("Nuova_Cartella", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Nuova_Condizione() As String
            Get
                Return ResourceManager.GetString("Nuova_Condizione", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Nuova_Quota() As String
            Get
                Return ResourceManager.GetString("Nuova_Quota", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Nuova_Regola() As String
            Get
                Return ResourceManager.GetString("Nuova_Regola", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Nuova_Scommessa_Condizionata() As String
            Get
                Return ResourceManager.GetString("Nuova_Scommessa_Condizionata", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Nuova_Strategia() As String
            Get
                Return ResourceManager.GetString("Nuova_Strategia", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Nuovo_Nodo_Condizioni() As String
            Get
                Return ResourceManager.GetString("Nuovo_Nodo_Condizioni", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Nuovo_Nome_Strategia() As String
            Get
                Return ResourceManager.GetString("Nuovo_Nome_Strategia", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Nuovo_VP() As String
            Get
                Return ResourceManager.GetString("Nuovo_VP", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property oggi() As String
            Get
                Return ResourceManager.GetString("oggi", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Operativita() As String
            Get
                Return ResourceManager.GetString("Operativita", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Operativita_1() As String
            Get
                Return ResourceManager.GetString("Operativita_1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Operativita_2() As String
            Get
                Return ResourceManager.GetString("Operativita_2", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Operativita_3() As String
            Get
                Return ResourceManager.GetString("Operativita_3", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Operazione_completata() As String
            Get
                Return ResourceManager.GetString("Operazione_completata", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Opzioni_Colori_BlinkColoreCost() As String
            Get
                Return ResourceManager.GetString("Opzioni_Colori_BlinkColoreCost", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Opzioni_Colori_BlinkColoreCresc() As String
            Get
                Return ResourceManager.GetString("Opzioni_Colori_BlinkColoreCresc", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Opzioni_Colori_BlinkColoreDecresc() As String
            Get
                Return ResourceManager.GetString("Opzioni_Colori_BlinkColoreDecresc", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Opzioni_Colori_GraficoVC() As String
            Get
                Return ResourceManager.GetString("Opzioni_Colori_GraficoVC", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Opzioni_Colori_GraficoVcost() As String
            Get
                Return ResourceManager.GetString("Opzioni_Colori_GraficoVcost", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Opzioni_Colori_GraficoVD() As String
            Get
                Return ResourceManager.GetString("Opzioni_Colori_GraficoVD", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Opzioni_Colori_InplayBestPrices() As String
            Get
                Return ResourceManager.GetString("Opzioni_Colori_InplayBestPrices", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Opzioni_Colori_Istogramma_Volumi() As String
            Get
                Return ResourceManager.GetString("Opzioni_Colori_Istogramma_Volumi", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Opzioni_Colori_MiglioreQuotaLB() As String
            Get
                Return ResourceManager.GetString("Opzioni_Colori_MiglioreQuotaLB", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Opzioni_Colori_MiglioreQuotaLP() As String
            Get
                Return ResourceManager.GetString("Opzioni_Colori_MiglioreQuotaLP", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Opzioni_Colori_Ordini_CA() As String
            Get
                Return ResourceManager.GetString("Opzioni_Colori_Ordini_CA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Opzioni_Colori_Ordini_Inseriti() As String
            Get
                Return ResourceManager.GetString("Opzioni_Colori_Ordini_Inseriti", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Opzioni_Colori_Ordini_PA() As String
            Get
                Return ResourceManager.GetString("Opzioni_Colori_Ordini_PA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Opzioni_Colori_Ordini_ScCond() As String
            Get
                Return ResourceManager.GetString("Opzioni_Colori_Ordini_ScCond", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Opzioni_Colori_Ordini_SL() As String
            Get
                Return ResourceManager.GetString("Opzioni_Colori_Ordini_SL", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Opzioni_Colori_Ordini_Trading_In_Attesa() As String
            Get
                Return ResourceManager.GetString("Opzioni_Colori_Ordini_Trading_In_Attesa", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Opzioni_Colori_PredictorBack() As String
            Get
                Return ResourceManager.GetString("Opzioni_Colori_PredictorBack", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Opzioni_Colori_PredictorFore() As String
            Get
                Return ResourceManager.GetString("Opzioni_Colori_PredictorFore", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Opzioni_Colori_SelFavorita() As String
            Get
                Return ResourceManager.GetString("Opzioni_Colori_SelFavorita", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Opzioni_Colori_Sfondo_Banca() As String
            Get
                Return ResourceManager.GetString("Opzioni_Colori_Sfondo_Banca", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Opzioni_Colori_Sfondo_CQ() As String
            Get
                Return ResourceManager.GetString("Opzioni_Colori_Sfondo_CQ", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Opzioni_Colori_Sfondo_Mouse() As String
            Get
                Return ResourceManager.GetString("Opzioni_Colori_Sfondo_Mouse", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Opzioni_Colori_Sfondo_PIQ() As String
            Get
                Return ResourceManager.GetString("Opzioni_Colori_Sfondo_PIQ", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Opzioni_Colori_Sfondo_Punta() As String
            Get
                Return ResourceManager.GetString("Opzioni_Colori_Sfondo_Punta", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Opzioni_Colori_SfondoExecSL() As String
            Get
                Return ResourceManager.GetString("Opzioni_Colori_SfondoExecSL", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Opzioni_Colori_Testo_CQ() As String
            Get
                Return ResourceManager.GetString("Opzioni_Colori_Testo_CQ", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Opzioni_Colori_TickChange() As String
            Get
                Return ResourceManager.GetString("Opzioni_Colori_TickChange", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Opzioni_Colori_Volumi_Recenti() As String
            Get
                Return ResourceManager.GetString("Opzioni_Colori_Volumi_Recenti", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Opzioni_Colori_WOM_DOWN() As String
            Get
                Return ResourceManager.GetString("Opzioni_Colori_WOM_DOWN", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Opzioni_Colori_WOM_UP() As String
            Get
                Return ResourceManager.GetString("Opzioni_Colori_WOM_UP", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property OPZIONI_Descr_Colonne_A() As String
            Get
                Return ResourceManager.GetString("OPZIONI_Descr_Colonne_A", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property OPZIONI_Descr_Colonne_E() As String
            Get
                Return ResourceManager.GetString("OPZIONI_Descr_Colonne_E", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property OPZIONI_Descr_Colonne_Liquidita() As String
            Get
                Return ResourceManager.GetString("OPZIONI_Descr_Colonne_Liquidita", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property OPZIONI_Descr_Colonne_MarketBettingType() As String
            Get
                Return ResourceManager.GetString("OPZIONI_Descr_Colonne_MarketBettingType", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property OPZIONI_Descr_Colonne_NomeSelV() As String
            Get
                Return ResourceManager.GetString("OPZIONI_Descr_Colonne_NomeSelV", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property OPZIONI_Descr_Colonne_NSel() As String
            Get
                Return ResourceManager.GetString("OPZIONI_Descr_Colonne_NSel", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property OPZIONI_Descr_Colonne_P() As String
            Get
                Return ResourceManager.GetString("OPZIONI_Descr_Colonne_P", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property OPZIONI_Descr_Colonne_PercB() As String
            Get
                Return ResourceManager.GetString("OPZIONI_Descr_Colonne_PercB", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property OPZIONI_Descr_Colonne_PercP() As String
            Get
                Return ResourceManager.GetString("OPZIONI_Descr_Colonne_PercP", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property OPZIONI_Descr_Colonne_PL() As String
            Get
                Return ResourceManager.GetString("OPZIONI_Descr_Colonne_PL", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property OPZIONI_Descr_Colonne_QBSV() As String
            Get
                Return ResourceManager.GetString("OPZIONI_Descr_Colonne_QBSV", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property OPZIONI_Descr_Colonne_QPSV() As String
            Get
                Return ResourceManager.GetString("OPZIONI_Descr_Colonne_QPSV", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property OPZIONI_Descr_Colonne_SR_EventName() As String
            Get
                Return ResourceManager.GetString("OPZIONI_Descr_Colonne_SR_EventName", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property OPZIONI_Descr_Colonne_SR_InGioco() As String
            Get
                Return ResourceManager.GetString("OPZIONI_Descr_Colonne_SR_InGioco", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property OPZIONI_Descr_Colonne_SR_MatchTime() As String
            Get
                Return ResourceManager.GetString("OPZIONI_Descr_Colonne_SR_MatchTime", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property OPZIONI_Descr_Colonne_SR_Score() As String
            Get
                Return ResourceManager.GetString("OPZIONI_Descr_Colonne_SR_Score", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property OPZIONI_Descr_Colonne_SR_StartTime() As String
            Get
                Return ResourceManager.GetString("OPZIONI_Descr_Colonne_SR_StartTime", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property OPZIONI_Descr_Colonne_Volume() As String
            Get
                Return ResourceManager.GetString("OPZIONI_Descr_Colonne_Volume", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Ora() As String
            Get
                Return ResourceManager.GetString("Ora", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Orario_inizio() As String
            Get
                Return ResourceManager.GetString("Orario_inizio", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property OrderStatus_EXECUTABLE() As String
            Get
                Return ResourceManager.GetString("OrderStatus_EXECUTABLE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property OrderStatus_EXECUTABLE_PM() As String
            Get
                Return ResourceManager.GetString("OrderStatus_EXECUTABLE_PM", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property OrderStatus_EXPIRED() As String
            Get
                Return ResourceManager.GetString("OrderStatus_EXPIRED", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property OrderStatus_PENDING() As String
            Get
                Return ResourceManager.GetString("OrderStatus_PENDING", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Ordinamento_Crescente() As String
            Get
                Return ResourceManager.GetString("Ordinamento_Crescente", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Ordinamento_Decrescente() As String
            Get
                Return ResourceManager.GetString("Ordinamento_Decrescente", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Ordine_Completamente_Abb() As String
            Get
                Return ResourceManager.GetString("Ordine_Completamente_Abb", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Ordine_Invertito() As String
            Get
                Return ResourceManager.GetString("Ordine_Invertito", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Ordine_Parzialmente_Abb() As String
            Get
                Return ResourceManager.GetString("Ordine_Parzialmente_Abb", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ORDINEESEGUITO() As String
            Get
                Return ResourceManager.GetString("ORDINEESEGUITO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ORDINEESEGUITOPARZIALE() As String
            Get
                Return ResourceManager.GetString("ORDINEESEGUITOPARZIALE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ORDINESULMERCATO() As String
            Get
                Return ResourceManager.GetString("ORDINESULMERCATO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Ordini_Grafico_No_Dati() As String
            Get
                Return ResourceManager.GetString("Ordini_Grafico_No_Dati", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Ordini_Performance_Generale() As String
            Get
                Return ResourceManager.GetString("Ordini_Performance_Generale", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Ospite() As String
            Get
                Return ResourceManager.GetString("Ospite", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Output_Strat_Conferma_Pulisci() As String
            Get
                Return ResourceManager.GetString("Output_Strat_Conferma_Pulisci", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Over_DescrMercato() As String
            Get
                Return ResourceManager.GetString("Over_DescrMercato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property P_L_Prec() As String
            Get
                Return ResourceManager.GetString("P_L_Prec", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property P_L_Questa_Sc() As String
            Get
                Return ResourceManager.GetString("P_L_Questa_Sc", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property P_L_Totale() As String
            Get
                Return ResourceManager.GetString("P_L_Totale", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Paese() As String
            Get
                Return ResourceManager.GetString("Paese", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Pagina_Fmkt() As String
            Get
                Return ResourceManager.GetString("Pagina_Fmkt", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Pagina_griglia() As String
            Get
                Return ResourceManager.GetString("Pagina_griglia", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Pagina_traderscopio() As String
            Get
                Return ResourceManager.GetString("Pagina_traderscopio", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Pannello_Scommesse() As String
            Get
                Return ResourceManager.GetString("Pannello_Scommesse", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Pareggio() As String
            Get
                Return ResourceManager.GetString("Pareggio", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Payout_Stake() As String
            Get
                Return ResourceManager.GetString("Payout_Stake", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Per_Nazione() As String
            Get
                Return ResourceManager.GetString("Per_Nazione", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Per_Orario() As String
            Get
                Return ResourceManager.GetString("Per_Orario", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Percentuale() As String
            Get
                Return ResourceManager.GetString("Percentuale", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Percentuale_book() As String
            Get
                Return ResourceManager.GetString("Percentuale_book", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Percentuale_book_banca() As String
            Get
                Return ResourceManager.GetString("Percentuale_book_banca", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Percentuale_book_punta() As String
            Get
                Return ResourceManager.GetString("Percentuale_book_punta", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property perde() As String
            Get
                Return ResourceManager.GetString("perde", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property PERDENTE() As String
            Get
                Return ResourceManager.GetString("PERDENTE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property PERSIST() As String
            Get
                Return ResourceManager.GetString("PERSIST", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Persistenza() As String
            Get
                Return ResourceManager.GetString("Persistenza", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property PersistenzaLAPSE() As String
            Get
                Return ResourceManager.GetString("PersistenzaLAPSE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property PersistenzaPERSIST() As String
            Get
                Return ResourceManager.GetString("PersistenzaPERSIST", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Peso() As String
            Get
                Return ResourceManager.GetString("Peso", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Piazza() As String
            Get
                Return ResourceManager.GetString("Piazza", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Piazza_a() As String
            Get
                Return ResourceManager.GetString("Piazza_a", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property PIAZZA_SCOMMESSA() As String
            Get
                Return ResourceManager.GetString("PIAZZA_SCOMMESSA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property PIAZZA_SCOMMESSA_MULTIPLA() As String
            Get
                Return ResourceManager.GetString("PIAZZA_SCOMMESSA_MULTIPLA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Piazzata() As String
            Get
                Return ResourceManager.GetString("Piazzata", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property PIAZZATO() As String
            Get
                Return ResourceManager.GetString("PIAZZATO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property più() As String
            Get
                Return ResourceManager.GetString("più", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
