Option Strict On
Option Explicit On

Imports System

Namespace My.Resources

    Partial Public Class RisorseBT

        Public Shared ReadOnly Property POS_TRADING_Ammesse() As String
            Get
                Return ResourceManager.GetString("POS_TRADING_Ammesse", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Pos_Trading_B() As String
            Get
                Return ResourceManager.GetString("Pos_Trading_B", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Pos_Trading_E() As String
            Get
                Return ResourceManager.GetString("Pos_Trading_E", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property POS_TRADING_EQUALIZZATA() As String
            Get
                Return ResourceManager.GetString("POS_TRADING_EQUALIZZATA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Pos_Trading_P() As String
            Get
                Return ResourceManager.GetString("Pos_Trading_P", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Posizione_Betfair() As String
            Get
                Return ResourceManager.GetString("Posizione_Betfair", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Posizione_mie_scommesse() As String
            Get
                Return ResourceManager.GetString("Posizione_mie_scommesse", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Posizione_Trading_Abbr() As String
            Get
                Return ResourceManager.GetString("Posizione_Trading_Abbr", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Posizioni_Selezioni() As String
            Get
                Return ResourceManager.GetString("Posizioni_Selezioni", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Possesso_palla() As String
            Get
                Return ResourceManager.GetString("Possesso_palla", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Prec_L_Sel() As String
            Get
                Return ResourceManager.GetString("Prec_L_Sel", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Prec_L_Tot() As String
            Get
                Return ResourceManager.GetString("Prec_L_Tot", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Prec_N_Tot() As String
            Get
                Return ResourceManager.GetString("Prec_N_Tot", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Preferiti() As String
            Get
                Return ResourceManager.GetString("Preferiti", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Preferiti_Aggiunta() As String
            Get
                Return ResourceManager.GetString("Preferiti_Aggiunta", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Preferiti_Aggiunta_Nro() As String
            Get
                Return ResourceManager.GetString("Preferiti_Aggiunta_Nro", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Preferiti_Aggiunta_Rimozione() As String
            Get
                Return ResourceManager.GetString("Preferiti_Aggiunta_Rimozione", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Preferiti_Elim_Conferma_Titolo() As String
            Get
                Return ResourceManager.GetString("Preferiti_Elim_Conferma_Titolo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Preferiti_Gia_Presente() As String
            Get
                Return ResourceManager.GetString("Preferiti_Gia_Presente", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Preferiti_Gia_Presenti() As String
            Get
                Return ResourceManager.GetString("Preferiti_Gia_Presenti", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Preferiti_Nota_Mercato() As String
            Get
                Return ResourceManager.GetString("Preferiti_Nota_Mercato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Preferiti_Notifica() As String
            Get
                Return ResourceManager.GetString("Preferiti_Notifica", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Preferiti_Rimossi() As String
            Get
                Return ResourceManager.GetString("Preferiti_Rimossi", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Preferiti_Rimozione() As String
            Get
                Return ResourceManager.GetString("Preferiti_Rimozione", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Preferiti_Stato() As String
            Get
                Return ResourceManager.GetString("Preferiti_Stato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Presto_In_Gioco() As String
            Get
                Return ResourceManager.GetString("Presto_In_Gioco", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Prob_Bar_NC() As String
            Get
                Return ResourceManager.GetString("Prob_Bar_NC", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Procedura_Due_Minuti() As String
            Get
                Return ResourceManager.GetString("Procedura_Due_Minuti", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Processor_Applicazione_Fallita() As String
            Get
                Return ResourceManager.GetString("Processor_Applicazione_Fallita", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Processor_arrestato() As String
            Get
                Return ResourceManager.GetString("Processor_arrestato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Processor_avviato() As String
            Get
                Return ResourceManager.GetString("Processor_avviato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Processor_elimina_in_esec() As String
            Get
                Return ResourceManager.GetString("Processor_elimina_in_esec", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Processor_esecuzione() As String
            Get
                Return ResourceManager.GetString("Processor_esecuzione", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Processor_filtro_non_disp() As String
            Get
                Return ResourceManager.GetString("Processor_filtro_non_disp", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Processor_gia_strategia() As String
            Get
                Return ResourceManager.GetString("Processor_gia_strategia", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Processor_In_Attesa() As String
            Get
                Return ResourceManager.GetString("Processor_In_Attesa", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Processor_Limite_Mkt() As String
            Get
                Return ResourceManager.GetString("Processor_Limite_Mkt", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Processor_Mercati_Trovati() As String
            Get
                Return ResourceManager.GetString("Processor_Mercati_Trovati", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Processor_Mercato_Aggiunto() As String
            Get
                Return ResourceManager.GetString("Processor_Mercato_Aggiunto", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Processor_Nessun_Segnale() As String
            Get
                Return ResourceManager.GetString("Processor_Nessun_Segnale", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Processor_Nome_Filtro() As String
            Get
                Return ResourceManager.GetString("Processor_Nome_Filtro", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Processor_non_definito() As String
            Get
                Return ResourceManager.GetString("Processor_non_definito", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Processors_contatore() As String
            Get
                Return ResourceManager.GetString("Processors_contatore", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Processors_Operativi() As String
            Get
                Return ResourceManager.GetString("Processors_Operativi", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Profitto() As String
            Get
                Return ResourceManager.GetString("Profitto", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Profitto_Max() As String
            Get
                Return ResourceManager.GetString("Profitto_Max", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Profitto_Min() As String
            Get
                Return ResourceManager.GetString("Profitto_Min", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Profitto_Selezione() As String
            Get
                Return ResourceManager.GetString("Profitto_Selezione", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Profitto1tick() As String
            Get
                Return ResourceManager.GetString("Profitto1tick", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Proporzione() As String
            Get
                Return ResourceManager.GetString("Proporzione", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Proprieta_Strategia() As String
            Get
                Return ResourceManager.GetString("Proprieta_Strategia", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Proprieta_Strategia_nome() As String
            Get
                Return ResourceManager.GetString("Proprieta_Strategia_nome", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Protetta() As String
            Get
                Return ResourceManager.GetString("Protetta", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Protezione_Rimossa() As String
            Get
                Return ResourceManager.GetString("Protezione_Rimossa", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property PW_Applicata() As String
            Get
                Return ResourceManager.GetString("PW_Applicata", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property PW_Strategia_Disabled() As String
            Get
                Return ResourceManager.GetString("PW_Strategia_Disabled", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property PW_Strategia_Nascosta() As String
            Get
                Return ResourceManager.GetString("PW_Strategia_Nascosta", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property PW_Strategia_Non_Accessibile() As String
            Get
                Return ResourceManager.GetString("PW_Strategia_Non_Accessibile", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property QST_Aggiunta_Monitor() As String
            Get
                Return ResourceManager.GetString("QST_Aggiunta_Monitor", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property QST_Aprire_Monitor() As String
            Get
                Return ResourceManager.GetString("QST_Aprire_Monitor", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property QST_Cash_out_Globale() As String
            Get
                Return ResourceManager.GetString("QST_Cash_out_Globale", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property QST_Cash_out_Globale_titolo() As String
            Get
                Return ResourceManager.GetString("QST_Cash_out_Globale_titolo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property QST_Conferma_Elim_Strategia() As String
            Get
                Return ResourceManager.GetString("QST_Conferma_Elim_Strategia", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property QST_disconnessione() As String
            Get
                Return ResourceManager.GetString("QST_disconnessione", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property QST_Elimin_Mercati_Monitor() As String
            Get
                Return ResourceManager.GetString("QST_Elimin_Mercati_Monitor", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property QST_Elimina_Azione() As String
            Get
                Return ResourceManager.GetString("QST_Elimina_Azione", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property QST_Elimina_Condizione() As String
            Get
                Return ResourceManager.GetString("QST_Elimina_Condizione", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property QST_Elimina_Nodo_Cond() As String
            Get
                Return ResourceManager.GetString("QST_Elimina_Nodo_Cond", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property QST_Elimina_Regola() As String
            Get
                Return ResourceManager.GetString("QST_Elimina_Regola", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property QST_Elimina_Tutti_Chiusi_Titolo() As String
            Get
                Return ResourceManager.GetString("QST_Elimina_Tutti_Chiusi_Titolo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property QST_Eliminare_Tutti_Chiusi() As String
            Get
                Return ResourceManager.GetString("QST_Eliminare_Tutti_Chiusi", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property QST_EliminaVP() As String
            Get
                Return ResourceManager.GetString("QST_EliminaVP", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property QST_Modifica_Persistenza() As String
            Get
                Return ResourceManager.GetString("QST_Modifica_Persistenza", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property QST_Preferiti_Elim() As String
            Get
                Return ResourceManager.GetString("QST_Preferiti_Elim", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property QST_Proseguire_senza_salvare() As String
            Get
                Return ResourceManager.GetString("QST_Proseguire_senza_salvare", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Qst_Rimuovi_Tutti_Da_Tabellone() As String
            Get
                Return ResourceManager.GetString("Qst_Rimuovi_Tutti_Da_Tabellone", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Qualsiasi() As String
            Get
                Return ResourceManager.GetString("Qualsiasi", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Quando_Abbinata_Banca() As String
            Get
                Return ResourceManager.GetString("Quando_Abbinata_Banca", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Quando_Abbinata_Punta() As String
            Get
                Return ResourceManager.GetString("Quando_Abbinata_Punta", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Questa_Regola() As String
            Get
                Return ResourceManager.GetString("Questa_Regola", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Questa_Scommessa() As String
            Get
                Return ResourceManager.GetString("Questa_Scommessa", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property QuestionDeleteSV() As String
            Get
                Return ResourceManager.GetString("QuestionDeleteSV", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Questo_mercato() As String
            Get
                Return ResourceManager.GetString("Questo_mercato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Quota() As String
            Get
                Return ResourceManager.GetString("Quota", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Quota_Attivazione() As String
            Get
                Return ResourceManager.GetString("Quota_Attivazione", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Quota_Attuale() As String
            Get
                Return ResourceManager.GetString("Quota_Attuale", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Quota_bancata() As String
            Get
                Return ResourceManager.GetString("Quota_bancata", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Quota_Max() As String
            Get
                Return ResourceManager.GetString("Quota_Max", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Quota_Min() As String
            Get
                Return ResourceManager.GetString("Quota_Min", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Quota_Non_Valida() As String
            Get
                Return ResourceManager.GetString("Quota_Non_Valida", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Quota_Piazzamento() As String
            Get
                Return ResourceManager.GetString("Quota_Piazzamento", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Quota_puntata() As String
            Get
                Return ResourceManager.GetString("Quota_puntata", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Quota_Sc() As String
            Get
                Return ResourceManager.GetString("Quota_Sc", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Quota_Scommessa() As String
            Get
                Return ResourceManager.GetString("Quota_Scommessa", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Quote_da_cancellare() As String
            Get
                Return ResourceManager.GetString("Quote_da_cancellare", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Quote_Da_Considerare() As String
            Get
                Return ResourceManager.GetString("Quote_Da_Considerare", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Quote_Live() As String
            Get
                Return ResourceManager.GetString("Quote_Live", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Quote_reali() As String
            Get
                Return ResourceManager.GetString("Quote_reali", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Quote_virtuali() As String
            Get
                Return ResourceManager.GetString("Quote_virtuali", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Race_Durata_Stimata() As String
            Get
                Return ResourceManager.GetString("Race_Durata_Stimata", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Radar_Risultati() As String
            Get
                Return ResourceManager.GetString("Radar_Risultati", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Regola_Non_Trovata() As String
            Get
                Return ResourceManager.GetString("Regola_Non_Trovata", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Regola_X_Sospesa_Per_Y_Secondi() As String
            Get
                Return ResourceManager.GetString("Regola_X_Sospesa_Per_Y_Secondi", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Resettate_esecuzioni() As String
            Get
                Return ResourceManager.GetString("Resettate_esecuzioni", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Responsabilità() As String
            Get
                Return ResourceManager.GetString("Responsabilità", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Ricerca_Aggiornamenti() As String
            Get
                Return ResourceManager.GetString("Ricerca_Aggiornamenti", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Ricerca_Selezione() As String
            Get
                Return ResourceManager.GetString("Ricerca_Selezione", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Ricerca_Selezione_richiesta() As String
            Get
                Return ResourceManager.GetString("Ricerca_Selezione_richiesta", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property RIDUCI_STAKE_SCOMMESSA() As String
            Get
                Return ResourceManager.GetString("RIDUCI_STAKE_SCOMMESSA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Riepilogo() As String
            Get
                Return ResourceManager.GetString("Riepilogo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property RIMOSSA() As String
            Get
                Return ResourceManager.GetString("RIMOSSA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Rimozione_Automatica_Mkt_Chiusi() As String
            Get
                Return ResourceManager.GetString("Rimozione_Automatica_Mkt_Chiusi", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Rimuovi_Tutti() As String
            Get
                Return ResourceManager.GetString("Rimuovi Tutti", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Rinomina_Cartella() As String
            Get
                Return ResourceManager.GetString("Rinomina_Cartella", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Rinomina_Strategia() As String
            Get
                Return ResourceManager.GetString("Rinomina_Strategia", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Ripeti_su_successo() As String
            Get
                Return ResourceManager.GetString("Ripeti_su_successo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Ripetizione_Scommessa_Nro() As String
            Get
                Return ResourceManager.GetString("Ripetizione_Scommessa_Nro", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Riproduzione_suono() As String
            Get
                Return ResourceManager.GetString("Riproduzione_suono", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property RIS_Match_Status_1T() As String
            Get
                Return ResourceManager.GetString("RIS_Match_Status_1T", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property RIS_Match_Status_2T() As String
            Get
                Return ResourceManager.GetString("RIS_Match_Status_2T", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property RIS_Match_Status_2TS() As String
            Get
                Return ResourceManager.GetString("RIS_Match_Status_2TS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property RIS_Match_Status_Abandoned() As String
            Get
                Return ResourceManager.GetString("RIS_Match_Status_Abandoned", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property RIS_Match_Status_AET() As String
            Get
                Return ResourceManager.GetString("RIS_Match_Status_AET", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property RIS_Match_Status_AWD() As String
            Get
                Return ResourceManager.GetString("RIS_Match_Status_AWD", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property RIS_Match_Status_BT() As String
            Get
                Return ResourceManager.GetString("RIS_Match_Status_BT", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property RIS_Match_Status_Cancelled() As String
            Get
                Return ResourceManager.GetString("RIS_Match_Status_Cancelled", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property RIS_Match_Status_Fine1Meta_Basket() As String
            Get
                Return ResourceManager.GetString("RIS_Match_Status_Fine1Meta_Basket", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property RIS_Match_Status_Fine1T() As String
            Get
                Return ResourceManager.GetString("RIS_Match_Status_Fine1T", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property RIS_Match_Status_Fine1TS() As String
            Get
                Return ResourceManager.GetString("RIS_Match_Status_Fine1TS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property RIS_Match_Status_P() As String
            Get
                Return ResourceManager.GetString("RIS_Match_Status_P", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property RIS_Match_Status_PausaPeriodo_Basket() As String
            Get
                Return ResourceManager.GetString("RIS_Match_Status_PausaPeriodo_Basket", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property RIS_Match_Status_PST() As String
            Get
                Return ResourceManager.GetString("RIS_Match_Status_PST", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property RIS_Match_Status_Sospesa() As String
            Get
                Return ResourceManager.GetString("RIS_Match_Status_Sospesa", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property RIS_Match_Status_TempiSuppl() As String
            Get
                Return ResourceManager.GetString("RIS_Match_Status_TempiSuppl", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property RIS_Match_Status_Terminata() As String
            Get
                Return ResourceManager.GetString("RIS_Match_Status_Terminata", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property RIS_Match_Status_Terminata_Dopo_CDR() As String
            Get
                Return ResourceManager.GetString("RIS_Match_Status_Terminata_Dopo_CDR", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Risultati_disponibili() As String
            Get
                Return ResourceManager.GetString("Risultati_disponibili", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Risultato_attuale() As String
            Get
                Return ResourceManager.GetString("Risultato_attuale", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Risultato_attuale_Abbr() As String
            Get
                Return ResourceManager.GetString("Risultato_attuale_Abbr", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Risultato_Economico_N_Vincitori() As String
            Get
                Return ResourceManager.GetString("Risultato_Economico_N_Vincitori", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Risultato_impossibile() As String
            Get
                Return ResourceManager.GetString("Risultato_impossibile", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Risultato_impossibile_Abbr() As String
            Get
                Return ResourceManager.GetString("Risultato_impossibile_Abbr", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Risultato_Lordo_Finale() As String
            Get
                Return ResourceManager.GetString("Risultato_Lordo_Finale", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Risultato_prossimo() As String
            Get
                Return ResourceManager.GetString("Risultato_prossimo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Risultato_Prossimo_Abbr() As String
            Get
                Return ResourceManager.GetString("Risultato_Prossimo_Abbr", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Rit_scommesse() As String
            Get
                Return ResourceManager.GetString("Rit_scommesse", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Saddle_Cloth_Number() As String
            Get
                Return ResourceManager.GetString("Saddle_Cloth_Number", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Saldo() As String
            Get
                Return ResourceManager.GetString("Saldo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Saldo_Account() As String
            Get
                Return ResourceManager.GetString("Saldo_Account", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Salva_Log_mercato() As String
            Get
                Return ResourceManager.GetString("Salva_Log_mercato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Salvataggio_Configurazione() As String
            Get
                Return ResourceManager.GetString("Salvataggio_Configurazione", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Abbinate_Parzialmente() As String
            Get
                Return ResourceManager.GetString("SC_Abbinate_Parzialmente", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Abbinate_totalmente() As String
            Get
                Return ResourceManager.GetString("SC_Abbinate_totalmente", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_ERROR() As String
            Get
                Return ResourceManager.GetString("SC_ERROR", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Main_Automation() As String
            Get
                Return ResourceManager.GetString("SC_Main_Automation", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Main_Bankroll() As String
            Get
                Return ResourceManager.GetString("SC_Main_Bankroll", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Main_BankrollChart() As String
            Get
                Return ResourceManager.GetString("SC_Main_BankrollChart", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Main_BetsStatus() As String
            Get
                Return ResourceManager.GetString("SC_Main_BetsStatus", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Main_Calculator() As String
            Get
                Return ResourceManager.GetString("SC_Main_Calculator", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Main_Chats() As String
            Get
                Return ResourceManager.GetString("SC_Main_Chats", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Main_ClosedEvents() As String
            Get
                Return ResourceManager.GetString("SC_Main_ClosedEvents", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Main_Delete_All_Orders() As String
            Get
                Return ResourceManager.GetString("SC_Main_Delete_All_Orders", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Main_DisableAllSounds() As String
            Get
                Return ResourceManager.GetString("SC_Main_DisableAllSounds", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Main_Favourites() As String
            Get
                Return ResourceManager.GetString("SC_Main_Favourites", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Main_Help() As String
            Get
                Return ResourceManager.GetString("SC_Main_Help", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Main_Login() As String
            Get
                Return ResourceManager.GetString("SC_Main_Login", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Main_Logout() As String
            Get
                Return ResourceManager.GetString("SC_Main_Logout", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Main_MarketFilter() As String
            Get
                Return ResourceManager.GetString("SC_Main_MarketFilter", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Main_MarketProcessors() As String
            Get
                Return ResourceManager.GetString("SC_Main_MarketProcessors", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Main_MM() As String
            Get
                Return ResourceManager.GetString("SC_Main_MM", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Main_Monitor() As String
            Get
                Return ResourceManager.GetString("SC_Main_Monitor", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Main_MonitorDetails() As String
            Get
                Return ResourceManager.GetString("SC_Main_MonitorDetails", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Main_MyMarkets() As String
            Get
                Return ResourceManager.GetString("SC_Main_MyMarkets", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Main_Options() As String
            Get
                Return ResourceManager.GetString("SC_Main_Options", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Main_Signals() As String
            Get
                Return ResourceManager.GetString("SC_Main_Signals", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Main_SimulationMode() As String
            Get
                Return ResourceManager.GetString("SC_Main_SimulationMode", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Main_Stat_Betfair() As String
            Get
                Return ResourceManager.GetString("SC_Main_Stat_Betfair", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Main_Stored_Values() As String
            Get
                Return ResourceManager.GetString("SC_Main_Stored_Values", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Main_StrategiesOutput() As String
            Get
                Return ResourceManager.GetString("SC_Main_StrategiesOutput", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Main_TT() As String
            Get
                Return ResourceManager.GetString("SC_Main_TT", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Mkt_AddMarketToFav() As String
            Get
                Return ResourceManager.GetString("SC_Mkt_AddMarketToFav", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Mkt_AddMarketToMonitor() As String
            Get
                Return ResourceManager.GetString("SC_Mkt_AddMarketToMonitor", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Mkt_BackDutching() As String
            Get
                Return ResourceManager.GetString("SC_Mkt_BackDutching", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Mkt_CancelAllBets() As String
            Get
                Return ResourceManager.GetString("SC_Mkt_CancelAllBets", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Mkt_CancelAllTradeBets() As String
            Get
                Return ResourceManager.GetString("SC_Mkt_CancelAllTradeBets", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Mkt_CandleStickChart() As String
            Get
                Return ResourceManager.GetString("SC_Mkt_CandleStickChart", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Mkt_CashoutTot() As String
            Get
                Return ResourceManager.GetString("SC_Mkt_CashoutTot", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Mkt_Chart() As String
            Get
                Return ResourceManager.GetString("SC_Mkt_Chart", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Mkt_Detach() As String
            Get
                Return ResourceManager.GetString("SC_Mkt_Detach", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Mkt_GoToEvent() As String
            Get
                Return ResourceManager.GetString("SC_Mkt_GoToEvent", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Mkt_LadderCenter() As String
            Get
                Return ResourceManager.GetString("SC_Mkt_LadderCenter", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Mkt_Ladders_Footer_OFF() As String
            Get
                Return ResourceManager.GetString("SC_Mkt_Ladders_Footer_OFF", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Mkt_Ladders_Footer_ON() As String
            Get
                Return ResourceManager.GetString("SC_Mkt_Ladders_Footer_ON", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Mkt_LayDutching() As String
            Get
                Return ResourceManager.GetString("SC_Mkt_LayDutching", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Mkt_MultiBack() As String
            Get
                Return ResourceManager.GetString("SC_Mkt_MultiBack", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Mkt_MultiLay() As String
            Get
                Return ResourceManager.GetString("SC_Mkt_MultiLay", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Mkt_MyBets() As String
            Get
                Return ResourceManager.GetString("SC_Mkt_MyBets", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Mkt_SaveLog() As String
            Get
                Return ResourceManager.GetString("SC_Mkt_SaveLog", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_Non_Abbinate() As String
            Get
                Return ResourceManager.GetString("SC_Non_Abbinate", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_QP_RemoveMarketFav() As String
            Get
                Return ResourceManager.GetString("SC_QP_RemoveMarketFav", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_tipo() As String
            Get
                Return ResourceManager.GetString("SC_tipo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SC_tot_o_parz() As String
            Get
                Return ResourceManager.GetString("SC_tot_o_parz", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Scalp_All() As String
            Get
                Return ResourceManager.GetString("Scalp_All", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Scommessa() As String
            Get
                Return ResourceManager.GetString("Scommessa", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SCOMMESSA_CONDIZIONATA() As String
            Get
                Return ResourceManager.GetString("SCOMMESSA_CONDIZIONATA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Scommessa_Multipla() As String
            Get
                Return ResourceManager.GetString("Scommessa_Multipla", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Scommessa_Strategia_Esp_MKT_Superata() As String
            Get
                Return ResourceManager.GetString("Scommessa_Strategia_Esp_MKT_Superata", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Scommessa_Strategia_Esposizione_Superata() As String
            Get
                Return ResourceManager.GetString("Scommessa_Strategia_Esposizione_Superata", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Scommesse() As String
            Get
                Return ResourceManager.GetString("Scommesse", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Scommesse_Banca() As String
            Get
                Return ResourceManager.GetString("Scommesse_Banca", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Scommesse_Elencate() As String
            Get
                Return ResourceManager.GetString("Scommesse_Elencate", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Scommesse_Punta() As String
            Get
                Return ResourceManager.GetString("Scommesse_Punta", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Scommesse_Totali() As String
            Get
                Return ResourceManager.GetString("Scommesse_Totali", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Scontri_Diretti() As String
            Get
                Return ResourceManager.GetString("Scontri_Diretti", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Se_perde() As String
            Get
                Return ResourceManager.GetString("Se_perde", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
