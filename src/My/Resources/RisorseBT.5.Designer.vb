Option Strict On
Option Explicit On

Imports System

Namespace My.Resources

    Partial Public Class RisorseBT

        Public Shared ReadOnly Property File_non_trovato() As String
            Get
                Return ResourceManager.GetString("File_non_trovato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property File_Opzioni_Esiste_Gia() As String
            Get
                Return ResourceManager.GetString("File_Opzioni_Esiste_Gia", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property File_PNG_Filter() As String
            Get
                Return ResourceManager.GetString("File_PNG_Filter", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property File_Preferiti_Filter() As String
            Get
                Return ResourceManager.GetString("File_Preferiti_Filter", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property File_Salvato_In_Data() As String
            Get
                Return ResourceManager.GetString("File_Salvato_In_Data", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property File_SetOpzioni_Filter() As String
            Get
                Return ResourceManager.GetString("File_SetOpzioni_Filter", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property File_strategia() As String
            Get
                Return ResourceManager.GetString("File_strategia", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property File_Strategia_Filter() As String
            Get
                Return ResourceManager.GetString("File_Strategia_Filter", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property File_Strategia_Non_Trovato() As String
            Get
                Return ResourceManager.GetString("File_Strategia_Non_Trovato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property File_Tabella_Trader() As String
            Get
                Return ResourceManager.GetString("File_Tabella_Trader", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property FiltraEventiPerQuestaCompetizione() As String
            Get
                Return ResourceManager.GetString("FiltraEventiPerQuestaCompetizione", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property FiltraEventiPerQuestoLuogo() As String
            Get
                Return ResourceManager.GetString("FiltraEventiPerQuestoLuogo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Filtri_Salvati() As String
            Get
                Return ResourceManager.GetString("Filtri_Salvati", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Filtri_Salvati_Aggiorna_Richiesta() As String
            Get
                Return ResourceManager.GetString("Filtri_Salvati_Aggiorna_Richiesta", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Filtri_Salvati_Aggiorna_Titolo() As String
            Get
                Return ResourceManager.GetString("Filtri_Salvati_Aggiorna_Titolo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Filtri_Salvati_Elimina_Richiesta() As String
            Get
                Return ResourceManager.GetString("Filtri_Salvati_Elimina_Richiesta", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Filtri_Salvati_Elimina_Titolo() As String
            Get
                Return ResourceManager.GetString("Filtri_Salvati_Elimina_Titolo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Filtri_Salvati_Nuovo_Richiesta() As String
            Get
                Return ResourceManager.GetString("Filtri_Salvati_Nuovo_Richiesta", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Filtri_Salvati_Nuovo_Titolo() As String
            Get
                Return ResourceManager.GetString("Filtri_Salvati_Nuovo_Titolo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Filtri_Salvati_Rinomina_Richiesta() As String
            Get
                Return ResourceManager.GetString("Filtri_Salvati_Rinomina_Richiesta", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Filtri_Salvati_Rinomina_Titolo() As String
            Get
                Return ResourceManager.GetString("Filtri_Salvati_Rinomina_Titolo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Filtro_Competizioni() As String
            Get
                Return ResourceManager.GetString("Filtro_Competizioni", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Filtro_Luoghi() As String
            Get
                Return ResourceManager.GetString("Filtro_Luoghi", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Filtro_Mercati() As String
            Get
                Return ResourceManager.GetString("Filtro_Mercati", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Filtro_Nazioni() As String
            Get
                Return ResourceManager.GetString("Filtro_Nazioni", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Fine_Primo_Tempo() As String
            Get
                Return ResourceManager.GetString("Fine_Primo_Tempo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Firma_Strategia() As String
            Get
                Return ResourceManager.GetString("Firma_Strategia", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property FMKT_Quota_Prevista() As String
            Get
                Return ResourceManager.GetString("FMKT_Quota_Prevista", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property FOK_Istantaneo() As String
            Get
                Return ResourceManager.GetString("FOK_Istantaneo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Football_Americano() As String
            Get
                Return ResourceManager.GetString("Football_Americano", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Footer_Email() As String
            Get
                Return ResourceManager.GetString("Footer_Email", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Formaz_A_disposizione() As String
            Get
                Return ResourceManager.GetString("Formaz_A_disposizione", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property FORZATO_LOGOUT() As String
            Get
                Return ResourceManager.GetString("FORZATO_LOGOUT", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property FRM_ATT_Riga1() As String
            Get
                Return ResourceManager.GetString("FRM_ATT_Riga1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property FRM_ATT_Riga2() As String
            Get
                Return ResourceManager.GetString("FRM_ATT_Riga2", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property FRM_ATT_Titolo() As String
            Get
                Return ResourceManager.GetString("FRM_ATT_Titolo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property frmEventi_Eventi_Elencati() As String
            Get
                Return ResourceManager.GetString("frmEventi_Eventi_Elencati", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property frmEventi_Evento_Elencato() As String
            Get
                Return ResourceManager.GetString("frmEventi_Evento_Elencato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property frmEventi_Filtro_Nazioni_Attivo() As String
            Get
                Return ResourceManager.GetString("frmEventi_Filtro_Nazioni_Attivo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property frmEventi_Mercati_Evento() As String
            Get
                Return ResourceManager.GetString("frmEventi_Mercati_Evento", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property FS_Almeno_Una_Condizione() As String
            Get
                Return ResourceManager.GetString("FS_Almeno_Una_Condizione", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property FS_Criterio_Selezione_Mancante() As String
            Get
                Return ResourceManager.GetString("FS_Criterio_Selezione_Mancante", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property FS_Dati_Mancanti() As String
            Get
                Return ResourceManager.GetString("FS_Dati_Mancanti", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property FS_Eliminare_Selezionato() As String
            Get
                Return ResourceManager.GetString("FS_Eliminare_Selezionato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property FS_Eliminare_Tutti() As String
            Get
                Return ResourceManager.GetString("FS_Eliminare_Tutti", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property FS_Nome_Mancante() As String
            Get
                Return ResourceManager.GetString("FS_Nome_Mancante", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property FS_Nome_Nuovo() As String
            Get
                Return ResourceManager.GetString("FS_Nome_Nuovo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Giocatore() As String
            Get
                Return ResourceManager.GetString("Giocatore", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Giochi() As String
            Get
                Return ResourceManager.GetString("Giochi", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Giorni() As String
            Get
                Return ResourceManager.GetString("Giorni", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Giorni_dall_ultima_corsa() As String
            Get
                Return ResourceManager.GetString("Giorni_dall_ultima_corsa", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Giorni_rimanenti() As String
            Get
                Return ResourceManager.GetString("Giorni_rimanenti", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property GRAFICO() As String
            Get
                Return ResourceManager.GetString("GRAFICO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Grafico_Saldo_Saldo_Tot() As String
            Get
                Return ResourceManager.GetString("Grafico_Saldo_Saldo_Tot", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Handicap_Esiti_Mezza_Perdita() As String
            Get
                Return ResourceManager.GetString("Handicap_Esiti_Mezza_Perdita", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Handicap_Esiti_Mezza_Vincita() As String
            Get
                Return ResourceManager.GetString("Handicap_Esiti_Mezza_Vincita", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Handicap_Esiti_Perde_Per() As String
            Get
                Return ResourceManager.GetString("Handicap_Esiti_Perde_Per", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Handicap_Esiti_Perdita() As String
            Get
                Return ResourceManager.GetString("Handicap_Esiti_Perdita", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Handicap_Esiti_Rimborsato() As String
            Get
                Return ResourceManager.GetString("Handicap_Esiti_Rimborsato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Handicap_Esiti_Vince_Per() As String
            Get
                Return ResourceManager.GetString("Handicap_Esiti_Vince_Per", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Handicap_Esiti_Vincita() As String
            Get
                Return ResourceManager.GetString("Handicap_Esiti_Vincita", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Handicap_Esito_Scommessa() As String
            Get
                Return ResourceManager.GetString("Handicap_Esito_Scommessa", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Handicap_Risultato_Squadra() As String
            Get
                Return ResourceManager.GetString("Handicap_Risultato_Squadra", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ieri() As String
            Get
                Return ResourceManager.GetString("ieri", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Ignora_limiti_quote_banca() As String
            Get
                Return ResourceManager.GetString("Ignora_limiti_quote_banca", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Ignora_limiti_quote_punta() As String
            Get
                Return ResourceManager.GetString("Ignora_limiti_quote_punta", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Il_mercato_e_aperto() As String
            Get
                Return ResourceManager.GetString("Il_mercato_e_aperto", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Il_mercato_risulta_in_gioco() As String
            Get
                Return ResourceManager.GetString("Il_mercato_risulta_in_gioco", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property importazione_pl_bf() As String
            Get
                Return ResourceManager.GetString("importazione_pl_bf", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Importazione_Preferiti() As String
            Get
                Return ResourceManager.GetString("Importazione_Preferiti", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Importo_pulsante_stake() As String
            Get
                Return ResourceManager.GetString("Importo_pulsante_stake", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Importo_Scommesse() As String
            Get
                Return ResourceManager.GetString("Importo_Scommesse", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Impossibile_Azzerare() As String
            Get
                Return ResourceManager.GetString("Impossibile_Azzerare", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Impostazione_pulsante_stake() As String
            Get
                Return ResourceManager.GetString("Impostazione_pulsante_stake", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property In_Attesa_SP() As String
            Get
                Return ResourceManager.GetString("In_Attesa_SP", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property In_Attesa_Stato() As String
            Get
                Return ResourceManager.GetString("In_Attesa_Stato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property IN_GIOCO() As String
            Get
                Return ResourceManager.GetString("IN_GIOCO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Indicare_importo_valido() As String
            Get
                Return ResourceManager.GetString("Indicare_importo_valido", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Informazioni_mercato() As String
            Get
                Return ResourceManager.GetString("Informazioni_mercato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Inizializzazione_In_Corso() As String
            Get
                Return ResourceManager.GetString("Inizializzazione_In_Corso", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Iniziata_da() As String
            Get
                Return ResourceManager.GetString("Iniziata_da", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property inizio_previsto() As String
            Get
                Return ResourceManager.GetString("inizio_previsto", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Insegui() As String
            Get
                Return ResourceManager.GetString("Insegui", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Insegui_miglior_quota() As String
            Get
                Return ResourceManager.GetString("Insegui_miglior_quota", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Intervallo_temporale() As String
            Get
                Return ResourceManager.GetString("Intervallo_temporale", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Inverti_Ordine_Selezioni() As String
            Get
                Return ResourceManager.GetString("Inverti_Ordine_Selezioni", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Inviata_a_Mercato() As String
            Get
                Return ResourceManager.GetString("Inviata_a_Mercato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Invito_Rinnovo() As String
            Get
                Return ResourceManager.GetString("Invito_Rinnovo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Ladder_Non_Disponibile() As String
            Get
                Return ResourceManager.GetString("Ladder_Non_Disponibile", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property LAPSE() As String
            Get
                Return ResourceManager.GetString("LAPSE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Lato() As String
            Get
                Return ResourceManager.GetString("Lato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Lettura_Configurazione() As String
            Get
                Return ResourceManager.GetString("Lettura_Configurazione", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property LiabilityPerc_Stake() As String
            Get
                Return ResourceManager.GetString("LiabilityPerc_Stake", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Lingua_Inglese() As String
            Get
                Return ResourceManager.GetString("Lingua_Inglese", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Lingua_Italiano() As String
            Get
                Return ResourceManager.GetString("Lingua_Italiano", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Lingua_Spagnolo() As String
            Get
                Return ResourceManager.GetString("Lingua_Spagnolo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Liq_mercato() As String
            Get
                Return ResourceManager.GetString("Liq_mercato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Lista_Sel_Da_Condizione() As String
            Get
                Return ResourceManager.GetString("Lista_Sel_Da_Condizione", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ListMarketCatalogue_TooMuchData() As String
            Get
                Return ResourceManager.GetString("ListMarketCatalogue_TooMuchData", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Loading_Agg_Mercati() As String
            Get
                Return ResourceManager.GetString("Loading_Agg_Mercati", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Loading_Dati_Scommesse() As String
            Get
                Return ResourceManager.GetString("Loading_Dati_Scommesse", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Loading_File_Agg() As String
            Get
                Return ResourceManager.GetString("Loading_File_Agg", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Log_Apertura_FrmMkt() As String
            Get
                Return ResourceManager.GetString("Log_Apertura_FrmMkt", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property LOG_Applicazione_Strategia() As String
            Get
                Return ResourceManager.GetString("LOG_Applicazione_Strategia", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Log_Chiusura_FrmMkt() As String
            Get
                Return ResourceManager.GetString("Log_Chiusura_FrmMkt", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property LOG_Completamente_abb() As String
            Get
                Return ResourceManager.GetString("LOG_Completamente_abb", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property LOG_edit_scommessa_condizionata() As String
            Get
                Return ResourceManager.GetString("LOG_edit_scommessa_condizionata", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Log_Eventi() As String
            Get
                Return ResourceManager.GetString("Log_Eventi", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property LOG_FINESESSIONE() As String
            Get
                Return ResourceManager.GetString("LOG_FINESESSIONE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Log_Goal_Annullato() As String
            Get
                Return ResourceManager.GetString("Log_Goal_Annullato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Log_Goal_Segnato() As String
            Get
                Return ResourceManager.GetString("Log_Goal_Segnato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property LOG_Mercato_Monitor_Add() As String
            Get
                Return ResourceManager.GetString("LOG_Mercato_Monitor_Add", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property LOG_Mercato_Monitor_Remove() As String
            Get
                Return ResourceManager.GetString("LOG_Mercato_Monitor_Remove", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property LOG_NUOVASESSIONE() As String
            Get
                Return ResourceManager.GetString("LOG_NUOVASESSIONE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property LOG_Parzialmente_abb() As String
            Get
                Return ResourceManager.GetString("LOG_Parzialmente_abb", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property LOG_Sc_Multipla() As String
            Get
                Return ResourceManager.GetString("LOG_Sc_Multipla", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property LOG_Sessione() As String
            Get
                Return ResourceManager.GetString("LOG_Sessione", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Log_Strategia() As String
            Get
                Return ResourceManager.GetString("Log_Strategia", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property LOG_Strategia_Agg_Da_File() As String
            Get
                Return ResourceManager.GetString("LOG_Strategia_Agg_Da_File", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property LOG_Strategia_Annullata() As String
            Get
                Return ResourceManager.GetString("LOG_Strategia_Annullata", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property LOG_Strategia_Applicata() As String
            Get
                Return ResourceManager.GetString("LOG_Strategia_Applicata", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Login_Eseguito() As String
            Get
                Return ResourceManager.GetString("Login_Eseguito", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Logout_Connessione_Assente() As String
            Get
                Return ResourceManager.GetString("Logout_Connessione_Assente", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Logout_eseguito() As String
            Get
                Return ResourceManager.GetString("Logout_eseguito", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Logout_fallito() As String
            Get
                Return ResourceManager.GetString("Logout_fallito", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Lordo_Attuale() As String
            Get
                Return ResourceManager.GetString("Lordo_Attuale", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Lordo_Cashout() As String
            Get
                Return ResourceManager.GetString("Lordo_Cashout", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Lordo_Se_Vince() As String
            Get
                Return ResourceManager.GetString("Lordo_Se_Vince", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Lordo_Selez() As String
            Get
                Return ResourceManager.GetString("Lordo_Selez", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Lordo_Totale() As String
            Get
                Return ResourceManager.GetString("Lordo_Totale", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property LVCASI_Col_Titolo_SV() As String
            Get
                Return ResourceManager.GetString("LVCASI_Col_Titolo_SV", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Mantieni_Se_Sospeso() As String
            Get
                Return ResourceManager.GetString("Mantieni_Se_Sospeso", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MARKET_ON_CLOSE() As String
            Get
                Return ResourceManager.GetString("MARKET_ON_CLOSE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Max_20_strategie() As String
            Get
                Return ResourceManager.GetString("Max_20_strategie", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Max_5_strategie_per_markettype() As String
            Get
                Return ResourceManager.GetString("Max_5_strategie_per_markettype", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Max_PL() As String
            Get
                Return ResourceManager.GetString("Max_PL", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Media_GOAL() As String
            Get
                Return ResourceManager.GetString("Media_GOAL", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Memorizzazione_Non_Attiva() As String
            Get
                Return ResourceManager.GetString("Memorizzazione_Non_Attiva", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property meno() As String
            Get
                Return ResourceManager.GetString("meno", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Mercati() As String
            Get
                Return ResourceManager.GetString("Mercati", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Mercati_attivi() As String
            Get
                Return ResourceManager.GetString("Mercati_attivi", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Mercati_Eliminati() As String
            Get
                Return ResourceManager.GetString("Mercati_Eliminati", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Mercato() As String
            Get
                Return ResourceManager.GetString("Mercato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MERCATO_CHIUSO() As String
            Get
                Return ResourceManager.GetString("MERCATO_CHIUSO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Mercato_Dettagli_Coinvolgimento_In_Strategia_Titolo() As String
            Get
                Return ResourceManager.GetString("Mercato_Dettagli_Coinvolgimento_In_Strategia_Titolo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Mercato_Non_Disponibile() As String
            Get
                Return ResourceManager.GetString("Mercato_Non_Disponibile", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Mercato_Non_Disponibile_Strategia() As String
            Get
                Return ResourceManager.GetString("Mercato_Non_Disponibile_Strategia", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MERCATO_SOSPESO() As String
            Get
                Return ResourceManager.GetString("MERCATO_SOSPESO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Messaggio_da_mostrare() As String
            Get
                Return ResourceManager.GetString("Messaggio_da_mostrare", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Messaggio_File() As String
            Get
                Return ResourceManager.GetString("Messaggio_File", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Messaggio_Finestra() As String
            Get
                Return ResourceManager.GetString("Messaggio_Finestra", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Messaggio_Heartbeat() As String
            Get
                Return ResourceManager.GetString("Messaggio_Heartbeat", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Messaggio_Log() As String
            Get
                Return ResourceManager.GetString("Messaggio_Log", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Messaggio_Telegram_Inviato() As String
            Get
                Return ResourceManager.GetString("Messaggio_Telegram_Inviato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Miglior_Quota_Banca_Abbr() As String
            Get
                Return ResourceManager.GetString("Miglior_Quota_Banca_Abbr", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Miglior_Quota_Punta_Abbr() As String
            Get
                Return ResourceManager.GetString("Miglior_Quota_Punta_Abbr", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Min_PL() As String
            Get
                Return ResourceManager.GetString("Min_PL", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Mkt_Processor_Limite_Rif() As String
            Get
                Return ResourceManager.GetString("Mkt_Processor_Limite_Rif", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MM_Esito_Errore() As String
            Get
                Return ResourceManager.GetString("MM_Esito_Errore", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MM_Esito_Indefinito() As String
            Get
                Return ResourceManager.GetString("MM_Esito_Indefinito", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MM_Esito_Negativo() As String
            Get
                Return ResourceManager.GetString("MM_Esito_Negativo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MM_Esito_Positivo() As String
            Get
                Return ResourceManager.GetString("MM_Esito_Positivo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MM_Indovinati_totali() As String
            Get
                Return ResourceManager.GetString("MM_Indovinati_totali", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MM_New_File() As String
            Get
                Return ResourceManager.GetString("MM_New_File", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MM_Non_Salvata() As String
            Get
                Return ResourceManager.GetString("MM_Non_Salvata", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MM_NumeroPos_NumeroTot() As String
            Get
                Return ResourceManager.GetString("MM_NumeroPos_NumeroTot", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MM_Piano_In_Corso() As String
            Get
                Return ResourceManager.GetString("MM_Piano_In_Corso", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MM_Piano_Perdita() As String
            Get
                Return ResourceManager.GetString("MM_Piano_Perdita", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MM_Piano_Successo() As String
            Get
                Return ResourceManager.GetString("MM_Piano_Successo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MM_Resa_Max() As String
            Get
                Return ResourceManager.GetString("MM_Resa_Max", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MM_Selezionare_Tipo_PIano() As String
            Get
                Return ResourceManager.GetString("MM_Selezionare_Tipo_PIano", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MM_StakeBasso() As String
            Get
                Return ResourceManager.GetString("MM_StakeBasso", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MM_Tipo_EsitiPosEsitiTot() As String
            Get
                Return ResourceManager.GetString("MM_Tipo_EsitiPosEsitiTot", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MM_Tipo_Indefinito() As String
            Get
                Return ResourceManager.GetString("MM_Tipo_Indefinito", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MM_Tipo_PercCassaDivisoQuota() As String
            Get
                Return ResourceManager.GetString("MM_Tipo_PercCassaDivisoQuota", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MM_Tipo_PercFissaCassa() As String
            Get
                Return ResourceManager.GetString("MM_Tipo_PercFissaCassa", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MM_Tipo_RecuperoPerdite() As String
            Get
                Return ResourceManager.GetString("MM_Tipo_RecuperoPerdite", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Modalita_Simulazione_Off() As String
            Get
                Return ResourceManager.GetString("Modalita_Simulazione_Off", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Modifica_Azione() As String
            Get
                Return ResourceManager.GetString("Modifica_Azione", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Modifica_Condizione() As String
            Get
                Return ResourceManager.GetString("Modifica_Condizione", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Modifica_ESA() As String
            Get
                Return ResourceManager.GetString("Modifica_ESA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Modifica_Persistenza_Sc() As String
            Get
                Return ResourceManager.GetString("Modifica_Persistenza_Sc", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Modifica_Regola() As String
            Get
                Return ResourceManager.GetString("Modifica_Regola", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Modifica_scommessa() As String
            Get
                Return ResourceManager.GetString("Modifica_scommessa", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Modifica_Valore_Predefinito() As String
            Get
                Return ResourceManager.GetString("Modifica_Valore_Predefinito", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Mondo() As String
            Get
                Return ResourceManager.GetString("Mondo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Monitor_Aggiunta() As String
            Get
                Return ResourceManager.GetString("Monitor_Aggiunta", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Monitor_Aggiunta_Gia_Pres() As String
            Get
                Return ResourceManager.GetString("Monitor_Aggiunta_Gia_Pres", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Monitor_Aggiunta_Interrotta() As String
            Get
                Return ResourceManager.GetString("Monitor_Aggiunta_Interrotta", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Monitor_Aggiunta_Non_Disp() As String
            Get
                Return ResourceManager.GetString("Monitor_Aggiunta_Non_Disp", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Monitor_freq() As String
            Get
                Return ResourceManager.GetString("Monitor_freq", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Monitor_Gia_Presente() As String
            Get
                Return ResourceManager.GetString("Monitor_Gia_Presente", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Monitor_Massimo_Numero() As String
            Get
                Return ResourceManager.GetString("Monitor_Massimo_Numero", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Monitor_Mercati_Chiusi() As String
            Get
                Return ResourceManager.GetString("Monitor_Mercati_Chiusi", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Monitor_Mercati_Non_elim() As String
            Get
                Return ResourceManager.GetString("Monitor_Mercati_Non_elim", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Monitor_Nessun_Mercato() As String
            Get
                Return ResourceManager.GetString("Monitor_Nessun_Mercato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Monitor_No_Aggiunti() As String
            Get
                Return ResourceManager.GetString("Monitor_No_Aggiunti", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Monitor_Non_Eliminabile_AltroMercatoStrat() As String
            Get
                Return ResourceManager.GetString("Monitor_Non_Eliminabile_AltroMercatoStrat", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Monitor_Nro_Mercati() As String
            Get
                Return ResourceManager.GetString("Monitor_Nro_Mercati", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Monitor_Numero_Warning_Strategia() As String
            Get
                Return ResourceManager.GetString("Monitor_Numero_Warning_Strategia", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Monitor_Sintesi() As String
            Get
                Return ResourceManager.GetString("Monitor_Sintesi", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MonitorFormule_Conflitto() As String
            Get
                Return ResourceManager.GetString("MonitorFormule_Conflitto", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MonitorFormule_MaxNumero() As String
            Get
                Return ResourceManager.GetString("MonitorFormule_MaxNumero", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Mostra_Grafico() As String
            Get
                Return ResourceManager.GetString("Mostra_Grafico", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Mostra_Sintesi_Val_Regola() As String
            Get
                Return ResourceManager.GetString("Mostra_Sintesi_Val_Regola", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MSG_Cartella_Files_Comuni() As String
            Get
                Return ResourceManager.GetString("MSG_Cartella_Files_Comuni", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MSG_Reinstallare() As String
            Get
                Return ResourceManager.GetString("MSG_Reinstallare", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MSGERR_INDIVIDMERCATO() As String
            Get
                Return ResourceManager.GetString("MSGERR_INDIVIDMERCATO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MSGERR_INDIVIDMERCATO_INIBISCI() As String
            Get
                Return ResourceManager.GetString("MSGERR_INDIVIDMERCATO_INIBISCI", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MSGERR_INDIVIDSELEZ() As String
            Get
                Return ResourceManager.GetString("MSGERR_INDIVIDSELEZ", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
