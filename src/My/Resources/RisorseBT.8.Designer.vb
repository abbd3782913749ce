Namespace My.Resources
    
    '''<summary>
    '''  Classe di risorse fortemente tipizzata per la ricerca di stringhe localizzate e così via.
    '''</summary>
    Partial Public Class RisorseBT
        
        Public Shared ReadOnly Property Se_vince() As String
            Get
                Return ResourceManager.GetString("Se_vince", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property SecondoTentativoRegulatorError() As String
            Get
                Return ResourceManager.GetString("SecondoTentativoRegulatorError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Segnali_AddMktMonitor_Failed() As String
            Get
                Return ResourceManager.GetString("Segnali_AddMktMonitor_Failed", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Segnali_Aggiorna_Fonti() As String
            Get
                Return ResourceManager.GetString("Segnali_Aggiorna_Fonti", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Segnali_Aggiornamento() As String
            Get
                Return ResourceManager.GetString("Segnali_Aggiornamento", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Segnali_Contatore() As String
            Get
                Return ResourceManager.GetString("Segnali_Contatore", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Segnali_Contatore_Totali() As String
            Get
                Return ResourceManager.GetString("Segnali_Contatore_Totali", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Segnali_Creati() As String
            Get
                Return ResourceManager.GetString("Segnali_Creati", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Segnali_Duplica_Esiste() As String
            Get
                Return ResourceManager.GetString("Segnali_Duplica_Esiste", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Segnali_Duplica_Titolo() As String
            Get
                Return ResourceManager.GetString("Segnali_Duplica_Titolo", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Segnali_Elimina_Conferma() As String
            Get
                Return ResourceManager.GetString("Segnali_Elimina_Conferma", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Segnali_Elimina_NV() As String
            Get
                Return ResourceManager.GetString("Segnali_Elimina_NV", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Segnali_Elimina_Selezionati() As String
            Get
                Return ResourceManager.GetString("Segnali_Elimina_Selezionati", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Segnali_Elimina_Tutti() As String
            Get
                Return ResourceManager.GetString("Segnali_Elimina_Tutti", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Segnali_Fonte_Non_Eliminabile() As String
            Get
                Return ResourceManager.GetString("Segnali_Fonte_Non_Eliminabile", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Segnali_Fonti_Eliminazione() As String
            Get
                Return ResourceManager.GetString("Segnali_Fonti_Eliminazione", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Segnali_Fonti_Eliminazione_Titolo() As String
            Get
                Return ResourceManager.GetString("Segnali_Fonti_Eliminazione_Titolo", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Segnali_Importati() As String
            Get
                Return ResourceManager.GetString("Segnali_Importati", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Segnali_Manca_Ev() As String
            Get
                Return ResourceManager.GetString("Segnali_Manca_Ev", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Segnali_Manca_Mkt() As String
            Get
                Return ResourceManager.GetString("Segnali_Manca_Mkt", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Segnali_Manca_Sel() As String
            Get
                Return ResourceManager.GetString("Segnali_Manca_Sel", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Segnali_Modifica_Segnale() As String
            Get
                Return ResourceManager.GetString("Segnali_Modifica_Segnale", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Segnali_Modula_Stake() As String
            Get
                Return ResourceManager.GetString("Segnali_Modula_Stake", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Segnali_Nessun_Segnale() As String
            Get
                Return ResourceManager.GetString("Segnali_Nessun_Segnale", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Segnali_Non_Trovati_Mkt() As String
            Get
                Return ResourceManager.GetString("Segnali_Non_Trovati_Mkt", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Segnali_Tempo_Agg() As String
            Get
                Return ResourceManager.GetString("Segnali_Tempo_Agg", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property SEL_TIPO_MKT() As String
            Get
                Return ResourceManager.GetString("SEL_TIPO_MKT", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property SEL_TIPO_QUOTA() As String
            Get
                Return ResourceManager.GetString("SEL_TIPO_QUOTA", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Selettore_Stato() As String
            Get
                Return ResourceManager.GetString("Selettore_Stato", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Selettore_Stato2() As String
            Get
                Return ResourceManager.GetString("Selettore_Stato2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Seleziona_Tutti() As String
            Get
                Return ResourceManager.GetString("Seleziona_Tutti", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Seleziona_Tutti_Over_Under() As String
            Get
                Return ResourceManager.GetString("Seleziona_Tutti_Over_Under", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Selezionare() As String
            Get
                Return ResourceManager.GetString("Selezionare", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Selezionare_Esiti() As String
            Get
                Return ResourceManager.GetString("Selezionare_Esiti", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Selezionare_la_regola() As String
            Get
                Return ResourceManager.GetString("Selezionare_la_regola", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Selezionare_Lingua() As String
            Get
                Return ResourceManager.GetString("Selezionare_Lingua", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Selezionare_Nodo() As String
            Get
                Return ResourceManager.GetString("Selezionare_Nodo", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Selezionate_Competizioni() As String
            Get
                Return ResourceManager.GetString("Selezionate_Competizioni", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Selezionate_Nazioni() As String
            Get
                Return ResourceManager.GetString("Selezionate_Nazioni", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Selezionate_Tipi_Mercato() As String
            Get
                Return ResourceManager.GetString("Selezionate_Tipi_Mercato", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Selezionate_Venues() As String
            Get
                Return ResourceManager.GetString("Selezionate_Venues", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Selezione() As String
            Get
                Return ResourceManager.GetString("Selezione", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Selezione_In_Esecuzione() As String
            Get
                Return ResourceManager.GetString("Selezione_In_Esecuzione", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Selezione_perdente() As String
            Get
                Return ResourceManager.GetString("Selezione_perdente", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Selezione_Perdente_Testo() As String
            Get
                Return ResourceManager.GetString("Selezione_Perdente_Testo", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Selezione_Placed() As String
            Get
                Return ResourceManager.GetString("Selezione_Placed", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Selezione_Placed_Testo() As String
            Get
                Return ResourceManager.GetString("Selezione_Placed_Testo", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Selezione_vincente() As String
            Get
                Return ResourceManager.GetString("Selezione_vincente", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property selezione_vincente_non_disponibile() As String
            Get
                Return ResourceManager.GetString("selezione_vincente_non_disponibile", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Selezione_Vincente_Testo() As String
            Get
                Return ResourceManager.GetString("Selezione_Vincente_Testo", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property SELEZIONI() As String
            Get
                Return ResourceManager.GetString("SELEZIONI", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property SELEZIONI_ATTIVE() As String
            Get
                Return ResourceManager.GetString("SELEZIONI_ATTIVE", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Servizio_Giocatore_A() As String
            Get
                Return ResourceManager.GetString("Servizio_Giocatore_A", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Servizio_Giocatore_B() As String
            Get
                Return ResourceManager.GetString("Servizio_Giocatore_B", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Sessione_terminata() As String
            Get
                Return ResourceManager.GetString("Sessione_terminata", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Set_Opzioni_Creazione() As String
            Get
                Return ResourceManager.GetString("Set_Opzioni_Creazione", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Set_Opzioni_Elimina() As String
            Get
                Return ResourceManager.GetString("Set_Opzioni_Elimina", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Set_Opzioni_Eliminare_Richiesta() As String
            Get
                Return ResourceManager.GetString("Set_Opzioni_Eliminare_Richiesta", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Set_Opzioni_Indicare_Nome() As String
            Get
                Return ResourceManager.GetString("Set_Opzioni_Indicare_Nome", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Set_Opzioni_Leggi() As String
            Get
                Return ResourceManager.GetString("Set_Opzioni_Leggi", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Set_Opzioni_Rinomina() As String
            Get
                Return ResourceManager.GetString("Set_Opzioni_Rinomina", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Set_Opzioni_Rinomina_Nuovo_Nome() As String
            Get
                Return ResourceManager.GetString("Set_Opzioni_Rinomina_Nuovo_Nome", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Set_Opzioni_Sovrascrivere() As String
            Get
                Return ResourceManager.GetString("Set_Opzioni_Sovrascrivere", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Set_Opzioni_Sovrascrivere_Conferma() As String
            Get
                Return ResourceManager.GetString("Set_Opzioni_Sovrascrivere_Conferma", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Set_Opzioni_Sovrascrivi() As String
            Get
                Return ResourceManager.GetString("Set_Opzioni_Sovrascrivi", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property SI() As String
            Get
                Return ResourceManager.GetString("SI", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Si_Nuovi_Preferiti() As String
            Get
                Return ResourceManager.GetString("Si_Nuovi_Preferiti", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Simul_Attivata() As String
            Get
                Return ResourceManager.GetString("Simul_Attivata", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Simul_Disattivata() As String
            Get
                Return ResourceManager.GetString("Simul_Disattivata", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property SL_Attivo() As String
            Get
                Return ResourceManager.GetString("SL_Attivo", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Smart_Trading_Attivo() As String
            Get
                Return ResourceManager.GetString("Smart_Trading_Attivo", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Soglia() As String
            Get
                Return ResourceManager.GetString("Soglia", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Solo_Segnali_Mai_Piazzati() As String
            Get
                Return ResourceManager.GetString("Solo_Segnali_Mai_Piazzati", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Solo_selezioni_attive() As String
            Get
                Return ResourceManager.GetString("Solo_selezioni_attive", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Sono_trascorsi_X_secondi_da() As String
            Get
                Return ResourceManager.GetString("Sono_trascorsi_X_secondi_da", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Sospendi_Per_X_Secondi() As String
            Get
                Return ResourceManager.GetString("Sospendi_Per_X_Secondi", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property SOUNDS_FEMALE_VOICES_FOLDER() As String
            Get
                Return ResourceManager.GetString("SOUNDS_FEMALE_VOICES_FOLDER", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property SOUNDS_MALE_VOICES_FOLDER() As String
            Get
                Return ResourceManager.GetString("SOUNDS_MALE_VOICES_FOLDER", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property SPOSTA_ESEC_SC_COND() As String
            Get
                Return ResourceManager.GetString("SPOSTA_ESEC_SC_COND", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property SPOSTA_ESEC_STOP_LOSS() As String
            Get
                Return ResourceManager.GetString("SPOSTA_ESEC_STOP_LOSS", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property SPOSTA_PENDING_ORDER() As String
            Get
                Return ResourceManager.GetString("SPOSTA_PENDING_ORDER", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property SPOSTA_SC_COND() As String
            Get
                Return ResourceManager.GetString("SPOSTA_SC_COND", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property SPOSTA_SCOMMESSA() As String
            Get
                Return ResourceManager.GetString("SPOSTA_SCOMMESSA", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property SPOSTA_STOP_LOSS() As String
            Get
                Return ResourceManager.GetString("SPOSTA_STOP_LOSS", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property SR_Over100() As String
            Get
                Return ResourceManager.GetString("SR_Over100", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Stacca_la_finestra() As String
            Get
                Return ResourceManager.GetString("Stacca_la_finestra", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Stadio_non_disponibile() As String
            Get
                Return ResourceManager.GetString("Stadio_non_disponibile", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Stake_Totale() As String
            Get
                Return ResourceManager.GetString("Stake_Totale", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property StakeBasso() As String
            Get
                Return ResourceManager.GetString("StakeBasso", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Stall_Number() As String
            Get
                Return ResourceManager.GetString("Stall_Number", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Statistiche_calci_d_angolo() As String
            Get
                Return ResourceManager.GetString("Statistiche_calci_d_angolo", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Statistiche_Cart_Gialli() As String
            Get
                Return ResourceManager.GetString("Statistiche_Cart_Gialli", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Statistiche_Cart_Rossi() As String
            Get
                Return ResourceManager.GetString("Statistiche_Cart_Rossi", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Statistiche_Falli() As String
            Get
                Return ResourceManager.GetString("Statistiche_Falli", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Statistiche_Fuorigioco() As String
            Get
                Return ResourceManager.GetString("Statistiche_Fuorigioco", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Statistiche_Goals_Previsti() As String
            Get
                Return ResourceManager.GetString("Statistiche_Goals_Previsti", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Statistiche_Parate_Portiere() As String
            Get
                Return ResourceManager.GetString("Statistiche_Parate_Portiere", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Statistiche_Passaggi() As String
            Get
                Return ResourceManager.GetString("Statistiche_Passaggi", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Statistiche_Passaggi_Accurati() As String
            Get
                Return ResourceManager.GetString("Statistiche_Passaggi_Accurati", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Statistiche_Tiri_Fuori() As String
            Get
                Return ResourceManager.GetString("Statistiche_Tiri_Fuori", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Statistiche_Tiri_In_Porta() As String
            Get
                Return ResourceManager.GetString("Statistiche_Tiri_In_Porta", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Statistiche_Tiri_Totali() As String
            Get
                Return ResourceManager.GetString("Statistiche_Tiri_Totali", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Stato() As String
            Get
                Return ResourceManager.GetString("Stato", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Stato_Abbinamento() As String
            Get
                Return ResourceManager.GetString("Stato_Abbinamento", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STATO_MERCATO_APERTO() As String
            Get
                Return ResourceManager.GetString("STATO_MERCATO_APERTO", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STATO_MERCATO_CHIUSO() As String
            Get
                Return ResourceManager.GetString("STATO_MERCATO_CHIUSO", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STATO_MERCATO_SOSPESO() As String
            Get
                Return ResourceManager.GetString("STATO_MERCATO_SOSPESO", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Stato_Partita_CDR() As String
            Get
                Return ResourceManager.GetString("Stato_Partita_CDR", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property StatoStrat_Arrestata() As String
            Get
                Return ResourceManager.GetString("StatoStrat_Arrestata", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property StatoStrat_InEsecuzione() As String
            Get
                Return ResourceManager.GetString("StatoStrat_InEsecuzione", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STOP_LOSS() As String
            Get
                Return ResourceManager.GetString("STOP_LOSS", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Stop_Loss_Attivo() As String
            Get
                Return ResourceManager.GetString("Stop_Loss_Attivo", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STOP_LOSS_TRADE() As String
            Get
                Return ResourceManager.GetString("STOP_LOSS_TRADE", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRAT_Arresto_Mercato_Chiuso() As String
            Get
                Return ResourceManager.GetString("STRAT_Arresto_Mercato_Chiuso", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRAT_Disapplicata_All_Arresto() As String
            Get
                Return ResourceManager.GetString("STRAT_Disapplicata_All_Arresto", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Strategia() As String
            Get
                Return ResourceManager.GetString("Strategia", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Strategia_arrestata() As String
            Get
                Return ResourceManager.GetString("Strategia_arrestata", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Strategia_avviata() As String
            Get
                Return ResourceManager.GetString("Strategia_avviata", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Strategia_Creata() As String
            Get
                Return ResourceManager.GetString("Strategia_Creata", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Strategia_Gia_Applicata() As String
            Get
                Return ResourceManager.GetString("Strategia_Gia_Applicata", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Strategia_In_Esecuzione() As String
            Get
                Return ResourceManager.GetString("Strategia_In_Esecuzione", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Strategia_Indicare_Descrizione() As String
            Get
                Return ResourceManager.GetString("Strategia_Indicare_Descrizione", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Strategia_Tipo_Mercato() As String
            Get
                Return ResourceManager.GetString("Strategia_Tipo_Mercato", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Strategie_Applicete_Al_Mercato() As String
            Get
                Return ResourceManager.GetString("Strategie_Applicete_Al_Mercato", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Strategie_Arrestate() As String
            Get
                Return ResourceManager.GetString("Strategie_Arrestate", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Strategie_Mercato_PLAY() As String
            Get
                Return ResourceManager.GetString("Strategie_Mercato_PLAY", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Strategie_Mercato_STOP() As String
            Get
                Return ResourceManager.GetString("Strategie_Mercato_STOP", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Strategie_non_salvate() As String
            Get
                Return ResourceManager.GetString("Strategie_non_salvate", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Strategie_Predefinite() As String
            Get
                Return ResourceManager.GetString("Strategie_Predefinite", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Strategie_Selezione() As String
            Get
                Return ResourceManager.GetString("Strategie_Selezione", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Strategie_Slot_In_Esecuzione() As String
            Get
                Return ResourceManager.GetString("Strategie_Slot_In_Esecuzione", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Strategie_Slot_Occupati() As String
            Get
                Return ResourceManager.GetString("Strategie_Slot_Occupati", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRG_Apri_FileEsiste() As String
            Get
                Return ResourceManager.GetString("STRG_Apri_FileEsiste", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRG_AttesaEsec() As String
            Get
                Return ResourceManager.GetString("STRG_AttesaEsec", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRG_Cond_Errore_MinMax() As String
            Get
                Return ResourceManager.GetString("STRG_Cond_Errore_MinMax", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRG_NoCond() As String
            Get
                Return ResourceManager.GetString("STRG_NoCond", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRG_NodoSempreVer() As String
            Get
                Return ResourceManager.GetString("STRG_NodoSempreVer", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_Altro_Mercato() As String
            Get
                Return ResourceManager.GetString("STRTG_Altro_Mercato", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_Apri_Esterno() As String
            Get
                Return ResourceManager.GetString("STRTG_Apri_Esterno", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_ApriEditor() As String
            Get
                Return ResourceManager.GetString("STRTG_ApriEditor", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_ATTIVA() As String
            Get
                Return ResourceManager.GetString("STRTG_ATTIVA", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_ATTIVO() As String
            Get
                Return ResourceManager.GetString("STRTG_ATTIVO", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_AZ_Canc_Tipo_ChiusureTrade() As String
            Get
                Return ResourceManager.GetString("STRTG_AZ_Canc_Tipo_ChiusureTrade", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_AZ_Canc_Tipo_NonAbb() As String
            Get
                Return ResourceManager.GetString("STRTG_AZ_Canc_Tipo_NonAbb", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_AZ_Canc_Tipo_SC_Cond() As String
            Get
                Return ResourceManager.GetString("STRTG_AZ_Canc_Tipo_SC_Cond", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_AZ_Canc_Tipo_SL_Trade() As String
            Get
                Return ResourceManager.GetString("STRTG_AZ_Canc_Tipo_SL_Trade", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_AZ_PIAZZA_Prec() As String
            Get
                Return ResourceManager.GetString("STRTG_AZ_PIAZZA_Prec", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_Azione() As String
            Get
                Return ResourceManager.GetString("STRTG_Azione", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_Azione_Tutti_MKT_Monitor() As String
            Get
                Return ResourceManager.GetString("STRTG_Azione_Tutti_MKT_Monitor", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_Azioni() As String
            Get
                Return ResourceManager.GetString("STRTG_Azioni", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_Azioni_della_regola_Cond_NONVerificate() As String
            Get
                Return ResourceManager.GetString("STRTG_Azioni_della_regola_Cond_NONVerificate", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_Azioni_della_regola_Cond_Verificate() As String
            Get
                Return ResourceManager.GetString("STRTG_Azioni_della_regola_Cond_Verificate", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_Cond_Avvio_No() As String
            Get
                Return ResourceManager.GetString("STRTG_Cond_Avvio_No", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_Cond_Avvio_Si() As String
            Get
                Return ResourceManager.GetString("STRTG_Cond_Avvio_Si", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_Cond_Esatte() As String
            Get
                Return ResourceManager.GetString("STRTG_Cond_Esatte", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_COND_EVENTI_GIALLI() As String
            Get
                Return ResourceManager.GetString("STRTG_COND_EVENTI_GIALLI", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_COND_EVENTI_ROSSI() As String
            Get
                Return ResourceManager.GetString("STRTG_COND_EVENTI_ROSSI", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_Condiz_AND() As String
            Get
                Return ResourceManager.GetString("STRTG_Condiz_AND", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_Condiz_MAX() As String
            Get
                Return ResourceManager.GetString("STRTG_Condiz_MAX", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_Condiz_MIN() As String
            Get
                Return ResourceManager.GetString("STRTG_Condiz_MIN", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_Condiz_OR() As String
            Get
                Return ResourceManager.GetString("STRTG_Condiz_OR", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_CONDIZIONE_NEGATA() As String
            Get
                Return ResourceManager.GetString("STRTG_CONDIZIONE_NEGATA", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_Condizione_Negata_Descr() As String
            Get
                Return ResourceManager.GetString("STRTG_Condizione_Negata_Descr", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_Conteggio_Azioni_Falso() As String
            Get
                Return ResourceManager.GetString("STRTG_Conteggio_Azioni_Falso", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_Conteggio_Azioni_Vero() As String
            Get
                Return ResourceManager.GetString("STRTG_Conteggio_Azioni_Vero", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_DescrGuida() As String
            Get
                Return ResourceManager.GetString("STRTG_DescrGuida", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_Descrizione() As String
            Get
                Return ResourceManager.GetString("STRTG_Descrizione", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_DescrNodoCond() As String
            Get
                Return ResourceManager.GetString("STRTG_DescrNodoCond", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_dopo() As String
            Get
                Return ResourceManager.GetString("STRTG_dopo", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_dopo_avvioStrategia() As String
            Get
                Return ResourceManager.GetString("STRTG_dopo_avvioStrategia", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_Dopo_Esec_Regola() As String
            Get
                Return ResourceManager.GetString("STRTG_Dopo_Esec_Regola", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_Dopo_Ritorna_Aperto() As String
            Get
                Return ResourceManager.GetString("STRTG_Dopo_Ritorna_Aperto", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_dopo_ritorna_gioco() As String
            Get
                Return ResourceManager.GetString("STRTG_dopo_ritorna_gioco", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_ENUM_TipoRaceTimer1() As String
            Get
                Return ResourceManager.GetString("STRTG_ENUM_TipoRaceTimer1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_ENUM_TipoRaceTimer2() As String
            Get
                Return ResourceManager.GetString("STRTG_ENUM_TipoRaceTimer2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_ENUM_TipoRaceTimer3() As String
            Get
                Return ResourceManager.GetString("STRTG_ENUM_TipoRaceTimer3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_ENUM_TipoRaceTimer4() As String
            Get
                Return ResourceManager.GetString("STRTG_ENUM_TipoRaceTimer4", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_Errore_File() As String
            Get
                Return ResourceManager.GetString("STRTG_Errore_File", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_ERRORE_MERCATO() As String
            Get
                Return ResourceManager.GetString("STRTG_ERRORE_MERCATO", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_ERRORE_MKT_CHIUSO() As String
            Get
                Return ResourceManager.GetString("STRTG_ERRORE_MKT_CHIUSO", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_ERRORE_MKT_SOSPESO() As String
            Get
                Return ResourceManager.GetString("STRTG_ERRORE_MKT_SOSPESO", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_ERRORE_QNC() As String
            Get
                Return ResourceManager.GetString("STRTG_ERRORE_QNC", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_ERRORE_SELEZIONE() As String
            Get
                Return ResourceManager.GetString("STRTG_ERRORE_SELEZIONE", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_ERRORE_SELEZIONE_MANUALE() As String
            Get
                Return ResourceManager.GetString("STRTG_ERRORE_SELEZIONE_MANUALE", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_ERRORE_SELEZIONE_MANUALE_PIU() As String
            Get
                Return ResourceManager.GetString("STRTG_ERRORE_SELEZIONE_MANUALE_PIU", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_Escludi_Mie_Scomm() As String
            Get
                Return ResourceManager.GetString("STRTG_Escludi_Mie_Scomm", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_Escludi_Mie_Scomm_Spread() As String
            Get
                Return ResourceManager.GetString("STRTG_Escludi_Mie_Scomm_Spread", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_EVENTI_SQ_CASA() As String
            Get
                Return ResourceManager.GetString("STRTG_EVENTI_SQ_CASA", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_EVENTI_SQ_OSPITE() As String
            Get
                Return ResourceManager.GetString("STRTG_EVENTI_SQ_OSPITE", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_EVENTI_TOT_PARTITA() As String
            Get
                Return ResourceManager.GetString("STRTG_EVENTI_TOT_PARTITA", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_GOAL_AWAY() As String
            Get
                Return ResourceManager.GetString("STRTG_GOAL_AWAY", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_Goal_Casa() As String
            Get
                Return ResourceManager.GetString("STRTG_Goal_Casa", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_GOAL_HOME() As String
            Get
                Return ResourceManager.GetString("STRTG_GOAL_HOME", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_Goal_Ospite() As String
            Get
                Return ResourceManager.GetString("STRTG_Goal_Ospite", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_inizio_evento() As String
            Get
                Return ResourceManager.GetString("STRTG_inizio_evento", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_LegameCond() As String
            Get
                Return ResourceManager.GetString("STRTG_LegameCond", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_LIV_Prof() As String
            Get
                Return ResourceManager.GetString("STRTG_LIV_Prof", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_Mem_Valore_Su_Applicazione() As String
            Get
                Return ResourceManager.GetString("STRTG_Mem_Valore_Su_Applicazione", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_Mem_Valore_Su_Strategia() As String
            Get
                Return ResourceManager.GetString("STRTG_Mem_Valore_Su_Strategia", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property STRTG_Messaggio_Mostrato_Nota() As String
            Get
                Return ResourceManager.GetString("STRTG_Messaggio_Mostrato_Nota", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
