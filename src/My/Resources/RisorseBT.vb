Namespace My.Resources
Partial Public Class RisorseBT

    ''' <summary>
    ''' The string literal passed to GetString selects the entry, not the property name. Renaming a
    ''' property leaves the lookup unchanged. Changing a literal without renaming the matching
    ''' resource entry makes the lookup miss.
    ''' </summary>
    Public Shared ReadOnly Property AZIONE_PiazzaSuSegnali() As String
        Get
            ' The text is looked up again on every Get and no copy is kept here. If
            ' resourceCulture changes between two reads, the same property can return different
            ' text.
            Return ResourceManager.GetString("AZIONE_PiazzaSuSegnali", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' This key, and CONDIZIONE_NumeroEsecRegola further down, keep the Esec spelling. Each literal
    ''' must match its resource entry exactly as it is spelled.
    ''' </summary>
    Public Shared ReadOnly Property AZIONE_ResettaEsecRegola() As String
        Get
            ' An entry that exists only in the neutral resources still serves any culture through
            ' fallback. For example, a request for it-IT tries it-IT, then it, then the neutral
            ' set, and returns the first match.
            Return ResourceManager.GetString("AZIONE_ResettaEsecRegola", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' Shared and ReadOnly, so callers read it without an instance and cannot replace the text from
    ''' code. Changing what it returns means changing the resource entry itself.
    ''' </summary>
    Public Shared ReadOnly Property AZIONE_RiproduciSuono() As String
        Get
            ' When no entry with this name exists in the requested culture or in any of its
            ' fallbacks, GetString returns Nothing rather than throwing.
            Return ResourceManager.GetString("AZIONE_RiproduciSuono", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' AZIONE_Selezionare and CONDIZIONE_Selezionare are separate entries. Editing the text of one
    ''' leaves the other unchanged, even if both are meant to read alike.
    ''' </summary>
    Public Shared ReadOnly Property AZIONE_Selezionare() As String
        Get
            ' Passing resourceCulture lets one shared value choose the language for all these
            ' properties at once. If that value is Nothing, GetString uses the CurrentUICulture of
            ' the calling thread instead.
            Return ResourceManager.GetString("AZIONE_Selezionare", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property AZIONE_SospendiRegola() As String
        Get
            ' Because the culture can come from CurrentUICulture, two threads with different UI
            ' cultures can read different text from this property at the same moment.
            Return ResourceManager.GetString("AZIONE_SospendiRegola", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property AZIONE_SpostaScommesse() As String
        Get
            ' ResourceManager keeps the resource sets it has already loaded. Repeated reads of
            ' this property reuse them rather than loading the resources again.
            Return ResourceManager.GetString("AZIONE_SpostaScommesse", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property AZIONE_VoidSelezione() As String
        Get
            ' If an entry with this name holds a value that is not a string, GetString throws
            ' InvalidOperationException instead of returning it.
            Return ResourceManager.GetString("AZIONE_VoidSelezione", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property AzzeraFiltroCompetizioni() As String
        Get
            ' AzzeraFiltroCompetizioni and AzzeraFiltroLuoghi are independent lookups. A missing
            ' entry for one does not affect the other.
            Return ResourceManager.GetString("AzzeraFiltroCompetizioni", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property AzzeraFiltroLuoghi() As String
        Get
            ' If this returns Nothing and a caller joins it to other text with the & operator, VB
            ' treats it as an empty string. The missing entry then shows up as blank text rather
            ' than as an error.
            Return ResourceManager.GetString("AzzeraFiltroLuoghi", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' Book_Banca, Book_non_disponibile and Book_Punta mix capitalised and lower-case words after
    ''' the prefix. Each literal has to keep the case of its own entry.
    ''' </summary>
    Public Shared ReadOnly Property Book_Banca() As String
        Get
            ' Book_Banca and Book_Punta are read the same way with different literals. Swapping
            ' the two literals between these getters would swap the returned texts without raising
            ' any error.
            Return ResourceManager.GetString("Book_Banca", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Book_non_disponibile() As String
        Get
            ' A missing entry in a specific culture does not blank this text when a parent or
            ' neutral entry exists, because GetString walks up the culture chain before it gives
            ' up.
            Return ResourceManager.GetString("Book_non_disponibile", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Book_Punta() As String
        Get
            ' The value comes back exactly as stored. Nothing in this getter trims, pads or
            ' changes its case.
            Return ResourceManager.GetString("Book_Punta", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property bytes_scaricati() As String
        Get
            ' This literal must match the entry character for character, including the lower-case
            ' first letter of bytes_scaricati.
            Return ResourceManager.GetString("bytes_scaricati", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' Cancella, CANCELLA_SCOMMESSA and CANCELLA_SCOMMESSE are three independent entries. Neither
    ''' the singular nor the plural text is derived from another, so a wording change has to be made
    ''' in each one.
    ''' </summary>
    Public Shared ReadOnly Property Cancella() As String
        Get
            ' Cancella is returned unchanged. Any capitalisation or punctuation a caller needs has
            ' to be in the entry or added by the caller.
            Return ResourceManager.GetString("Cancella", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CANCELLA_SCOMMESSA() As String
        Get
            ' CANCELLA_SCOMMESSA and CANCELLA_SCOMMESSE differ by one final letter. Typing one
            ' literal as the other still resolves, but to the wrong entry, and nothing signals the
            ' mistake.
            Return ResourceManager.GetString("CANCELLA_SCOMMESSA", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CANCELLA_SCOMMESSE() As String
        Get
            ' This is the plural counterpart of the lookup above. Its own entry supplies the text
            ' for every culture it covers.
            Return ResourceManager.GetString("CANCELLA_SCOMMESSE", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Cancella_scommesse_in_attesa() As String
        Get
            ' A culture that lacks Cancella_scommesse_in_attesa falls back to the neutral entry,
            ' so that culture shows the neutral wording instead of Nothing.
            Return ResourceManager.GetString("Cancella_scommesse_in_attesa", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' Cancellate_N_Scommesse is read as a plain string like every other text here. Any value
    ''' placed into it is the caller's work, not this property's.
    ''' </summary>
    Public Shared ReadOnly Property Cancellate_N_Scommesse() As String
        Get
            ' If this lookup ever returns Nothing, a String.Format call on the result throws
            ' ArgumentNullException, unlike & concatenation, which tolerates Nothing.
            Return ResourceManager.GetString("Cancellate_N_Scommesse", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' Six Cancellazione_ properties start here. Each one makes its own lookup, and their keys mix
    ''' capitalised and lower-case words after the prefix.
    ''' </summary>
    Public Shared ReadOnly Property Cancellazione_chiusura_trade() As String
        Get
            ' The lower-case chiusura_trade in this literal is part of the entry name. Matching
            ' CHIUSURA_TRADE further down does not satisfy this lookup.
            Return ResourceManager.GetString("Cancellazione_chiusura_trade", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Cancellazione_scommessa_condizionata() As String
        Get
            ' Cancellazione_scommessa_condizionata keeps lower-case words after the prefix, and
            ' its literal has to keep them too.
            Return ResourceManager.GetString("Cancellazione_scommessa_condizionata", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Cancellazione_Scommesse_F_Scomm() As String
        Get
            ' The literal must keep the short F_Scomm ending exactly as the entry spells it.
            Return ResourceManager.GetString("Cancellazione_Scommesse_F_Scomm", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Cancellazione_Scommesse_In_Corso() As String
        Get
            ' Cancellazione_Scommesse_In_Corso and Cancellazione_Scommesse_Mercato share a prefix
            ' but resolve to separate entries.
            Return ResourceManager.GetString("Cancellazione_Scommesse_In_Corso", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Cancellazione_Scommesse_Mercato() As String
        Get
            ' Like its neighbours, this getter holds no fallback text of its own. A lookup that
            ' misses returns Nothing.
            Return ResourceManager.GetString("Cancellazione_Scommesse_Mercato", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Cancellazione_Stop_Loss_trading() As String
        Get
            ' Stop_Loss is capitalised but trading is not. The literal keeps the entry's mixed
            ' case.
            Return ResourceManager.GetString("Cancellazione_Stop_Loss_trading", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Caricamento() As String
        Get
            ' All these properties read through the same ResourceManager. If no usable resources
            ' can be found at all, every one of them, this one included, fails with
            ' MissingManifestResourceException.
            Return ResourceManager.GetString("Caricamento", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Cartellini_Gialli() As String
        Get
            ' Cartellini_Gialli and Cartellini_Rossi are parallel lookups with no shared text.
            Return ResourceManager.GetString("Cartellini_Gialli", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Cartellini_Rossi() As String
        Get
            ' This is read separately from Cartellini_Gialli, so a translation added for one
            ' culture has to be added to both entries.
            Return ResourceManager.GetString("Cartellini_Rossi", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Casa() As String
        Get
            ' Casa is a single-word key and is read like any other. Its result depends only on
            ' this literal and on resourceCulture.
            Return ResourceManager.GetString("Casa", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' The cash out texts from here to CashOutSelezione are all separate entries with similar
    ''' names. Cash_Out_Automatico, Cash_Out_Totale_Automatico and CashOut_Esec_Auto do not share
    ''' text, so consistent wording has to be kept by hand.
    ''' </summary>
    Public Shared ReadOnly Property Cash_Out_Auto_Mercato() As String
        Get
            ' Cash_Out_Auto_Mercato and Cash_Out_Auto_Selezione differ only in their last word. A
            ' literal typed with the wrong ending finds the other entry silently.
            Return ResourceManager.GetString("Cash_Out_Auto_Mercato", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Cash_Out_Auto_Selezione() As String
        Get
            ' The property reads the selection-level entry and returns it unchanged.
            Return ResourceManager.GetString("Cash_Out_Auto_Selezione", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Cash_Out_Automatico() As String
        Get
            ' Cash_Out_Automatico stands on its own. Neither of the Auto_ keys above it feeds into
            ' this text.
            Return ResourceManager.GetString("Cash_Out_Automatico", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Cash_Out_Globale() As String
        Get
            ' Cash_Out_Globale is looked up with the same culture as the other cash out texts, so
            ' they all switch language together when resourceCulture changes.
            Return ResourceManager.GetString("Cash_Out_Globale", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' Cash_out_totale and Cash_Out_Totale_Automatico differ in case as well as in suffix. Each
    ''' literal must keep its own case to find its entry.
    ''' </summary>
    Public Shared ReadOnly Property Cash_out_totale() As String
        Get
            ' Because the literal keeps the lower-case out and totale, a lookup written as
            ' Cash_Out_Totale would miss. The shown class has no entry by that spelling.
            Return ResourceManager.GetString("Cash_out_totale", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Cash_Out_Totale_Automatico() As String
        Get
            ' This lookup finds only the exactly spelled Cash_Out_Totale_Automatico entry, not the
            ' Cash_out_totale one.
            Return ResourceManager.GetString("Cash_Out_Totale_Automatico", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Cash_Out_Totale_Non_Disponibile() As String
        Get
            ' When the chosen culture has no Cash_Out_Totale_Non_Disponibile entry, fallback
            ' supplies the parent or neutral text if one exists.
            Return ResourceManager.GetString("Cash_Out_Totale_Non_Disponibile", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CashOut_Esec_Auto() As String
        Get
            ' CashOut_Esec_Auto joins CashOut without an underscore and then adds underscores
            ' before Esec and Auto. The literal keeps that mix.
            Return ResourceManager.GetString("CashOut_Esec_Auto", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' CashOutRunnerOppostoDisclaimer and CashOutSelezione drop the underscores used by the
    ''' Cash_Out_ keys. The literal must follow the entry name, not the pattern of its neighbours.
    ''' </summary>
    Public Shared ReadOnly Property CashOutRunnerOppostoDisclaimer() As String
        Get
            ' The text may be long, but GetString returns it whole, with any line breaks stored in
            ' the entry left in place.
            Return ResourceManager.GetString("CashOutRunnerOppostoDisclaimer", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CashOutSelezione() As String
        Get
            ' CashOutSelezione is read with no underscores at all, matching its entry.
            Return ResourceManager.GetString("CashOutSelezione", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' centra_tutte_le_ladders starts in lower case. Its literal must keep that case to match its
    ''' entry.
    ''' </summary>
    Public Shared ReadOnly Property centra_tutte_le_ladders() As String
        Get
            ' This resolves only centra_tutte_le_ladders in that exact form.
            Return ResourceManager.GetString("centra_tutte_le_ladders", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' The CFG_ keys from here to CFG_Quote_Per_Tendenza_tutte are read one by one. No CFG_ key
    ''' name is assembled at run time.
    ''' </summary>
    Public Shared ReadOnly Property CFG_Intervallo_Agg_Book() As String
        Get
            ' CFG_Intervallo_Agg_Book and CFG_Intervallo_Agg_Saldo differ only in their last word,
            ' so each needs its own entry in every culture that translates them.
            Return ResourceManager.GetString("CFG_Intervallo_Agg_Book", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CFG_Intervallo_Agg_Saldo() As String
        Get
            ' This reads the Saldo entry, not the Book one above. A literal typed with the wrong
            ' last word would return the other text without any error.
            Return ResourceManager.GetString("CFG_Intervallo_Agg_Saldo", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CFG_Quote_Per_Tendenza() As String
        Get
            ' CFG_Quote_Per_Tendenza is the shorter of two keys that share this stem. Its entry
            ' does not change when the _tutte entry changes.
            Return ResourceManager.GetString("CFG_Quote_Per_Tendenza", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' CFG_Quote_Per_Tendenza and CFG_Quote_Per_Tendenza_tutte are two entries. The longer key is
    ''' not built by adding a suffix to the shorter one's text.
    ''' </summary>
    Public Shared ReadOnly Property CFG_Quote_Per_Tendenza_tutte() As String
        Get
            ' The lower-case _tutte ending is part of the entry name.
            Return ResourceManager.GetString("CFG_Quote_Per_Tendenza_tutte", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' Chiusi_Stato is read independently. Culture fallback applies to it as to the rest.
    ''' </summary>
    Public Shared ReadOnly Property Chiusi_Stato() As String
        Get
            Return ResourceManager.GetString("Chiusi_Stato", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' CHIUSURA_TRADE is all upper case and is a separate entry from Cancellazione_chiusura_trade.
    ''' </summary>
    Public Shared ReadOnly Property CHIUSURA_TRADE() As String
        Get
            ' The lookup returns the stored text for the chosen culture, or Nothing if no culture
            ' in the fallback chain has the entry.
            Return ResourceManager.GetString("CHIUSURA_TRADE", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property ChiusuraFMercatoOrdiniPending() As String
        Get
            ' ChiusuraFMercatoOrdiniPending and ChiusuraFMercatoStrategia share the
            ' ChiusuraFMercato stem but look up separate entries.
            Return ResourceManager.GetString("ChiusuraFMercatoOrdiniPending", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property ChiusuraFMercatoStrategia() As String
        Get
            ' This reads the Strategia variant of the ChiusuraFMercato pair.
            Return ResourceManager.GetString("ChiusuraFMercatoStrategia", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Colore() As String
        Get
            ' Colore returns text only. It carries no colour value that the program could use
            ' directly.
            Return ResourceManager.GetString("Colore", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Commissione_sulle_vincite() As String
        Get
            ' The entry is read as text. Any number a caller needs has to be parsed or formatted
            ' outside this getter.
            Return ResourceManager.GetString("Commissione_sulle_vincite", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' Cond_Calcio_Goal_A, Cond_Calcio_Goal_H and Cond_Calcio_Goal_HA each have their own entry.
    ''' The suffix is only part of the key name, and nothing here combines the A and H texts into
    ''' the HA one.
    ''' </summary>
    Public Shared ReadOnly Property Cond_Calcio_Goal_A() As String
        Get
            ' The A, H and HA goal texts are three lookups. Changing the A entry leaves the HA
            ' entry as it was.
            Return ResourceManager.GetString("Cond_Calcio_Goal_A", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Cond_Calcio_Goal_H() As String
        Get
            ' A literal with H instead of A still resolves, to the neighbouring entry, so a slip
            ' between these two shows no error.
            Return ResourceManager.GetString("Cond_Calcio_Goal_H", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Cond_Calcio_Goal_HA() As String
        Get
            ' HA is a separate key, not a lookup of H followed by A.
            Return ResourceManager.GetString("Cond_Calcio_Goal_HA", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' Keys in this class use COND_, Cond_ and CONDIZIONE_ as prefixes, in differing case. The
    ''' prefix is part of the entry name and cannot be normalised in the literal alone.
    ''' </summary>
    Public Shared ReadOnly Property COND_Prima_B() As String
        Get
            ' COND_Prima_B and COND_Prima_P differ by one final letter. Each literal must carry
            ' its own letter to reach the right entry.
            Return ResourceManager.GetString("COND_Prima_B", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property COND_Prima_P() As String
        Get
            ' This reads the P variant of the COND_Prima pair.
            Return ResourceManager.GetString("COND_Prima_P", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Cond_RIS_ND() As String
        Get
            ' Cond_RIS_ND mixes Cond_ with upper-case parts. The lookup needs all of that case
            ' kept as it is.
            Return ResourceManager.GetString("Cond_RIS_ND", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' Cond_Tennis_Punto_A and Cond_Tennis_Punto_B are separate texts. Changing one does not change
    ''' the other.
    ''' </summary>
    Public Shared ReadOnly Property Cond_Tennis_Punto_A() As String
        Get
            ' The A point text is read here. The B text below comes from its own entry.
            Return ResourceManager.GetString("Cond_Tennis_Punto_A", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Cond_Tennis_Punto_B() As String
        Get
            ' This is looked up independently of Cond_Tennis_Punto_A, so a culture can have one of
            ' the pair translated and not the other.
            Return ResourceManager.GetString("Cond_Tennis_Punto_B", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Condizione() As String
        Get
            ' Condizione is the single-word key. The CONDIZIONE_ and Condizione_ keys that follow
            ' are all different entries.
            Return ResourceManager.GetString("Condizione", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' Condizione_Attivazione_Banca and Condizione_Attivazione_Punta are paired texts kept as two
    ''' entries. Both have to be edited if the wording of the pair changes.
    ''' </summary>
    Public Shared ReadOnly Property Condizione_Attivazione_Banca() As String
        Get
            ' The Banca half of the activation pair is read here, with the same culture handling
            ' as the Punta half.
            Return ResourceManager.GetString("Condizione_Attivazione_Banca", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Condizione_Attivazione_Punta() As String
        Get
            ' This reads only the Punta half. A missing Punta entry returns Nothing even if the
            ' Banca entry exists.
            Return ResourceManager.GetString("Condizione_Attivazione_Punta", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_CalcioGoalSegnato() As String
        Get
            ' From here the CONDIZIONE_ keys use an upper-case prefix followed by joined words
            ' with no underscores, with a few exceptions such as CONDIZIONE_PL_Conto.
            Return ResourceManager.GetString("CONDIZIONE_CalcioGoalSegnato", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' The two Condizione_Cashout_riferimento texts differ only in their last word. A typo in
    ''' either literal would silently point at nothing rather than at the other entry.
    ''' </summary>
    Public Shared ReadOnly Property Condizione_Cashout_riferimento_perc_cassa() As String
        Get
            ' The perc_cassa entry is read here, and perc_esposizione is read in the next
            ' property.
            Return ResourceManager.GetString("Condizione_Cashout_riferimento_perc_cassa", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Condizione_Cashout_riferimento_perc_esposizione() As String
        Get
            ' This is the esposizione variant. Its literal is the longest in this group, and each
            ' character has to match the entry.
            Return ResourceManager.GetString("Condizione_Cashout_riferimento_perc_esposizione", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_CashoutDisponibile() As String
        Get
            ' CONDIZIONE_CashoutDisponibile is unrelated to the Cash_Out_ keys above, even though
            ' the names overlap.
            Return ResourceManager.GetString("CONDIZIONE_CashoutDisponibile", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_ConfrontaQuoteSelezioni() As String
        Get
            ' CONDIZIONE_ConfrontaQuoteSelezioni and CONDIZIONE_ConfrontaVolumeSelezioni are read
            ' through separate literals that differ in one word.
            Return ResourceManager.GetString("CONDIZIONE_ConfrontaQuoteSelezioni", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_ConfrontaVolumeSelezioni() As String
        Get
            Return ResourceManager.GetString("CONDIZIONE_ConfrontaVolumeSelezioni", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_ConfrontoQuoteStorico() As String
        Get
            ' Confronto in this key is spelled differently from Confronta in the two keys above.
            ' Each literal follows its own entry.
            Return ResourceManager.GetString("CONDIZIONE_ConfrontoQuoteStorico", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_ContaScommesse() As String
        Get
            ' Like the other CONDIZIONE_ lookups, this returns the stored text without changes, or
            ' Nothing when no matching entry is found.
            Return ResourceManager.GetString("CONDIZIONE_ContaScommesse", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_ErisultatoImpossibile() As String
        Get
            ' The Erisultato part of this key is read as it stands. The lookup does not separate
            ' words, so the joined spelling has to match.
            Return ResourceManager.GetString("CONDIZIONE_ErisultatoImpossibile", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_EventiSquadra() As String
        Get
            Return ResourceManager.GetString("CONDIZIONE_EventiSquadra", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_Formula() As String
        Get
            ' Any formula text in this entry is returned as plain text. This getter does not
            ' evaluate it.
            Return ResourceManager.GetString("CONDIZIONE_Formula", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_LiquiditaDisponibile() As String
        Get
            ' The lookup uses the name exactly as written, with no accent, so the entry has to use
            ' the same spelling.
            Return ResourceManager.GetString("CONDIZIONE_LiquiditaDisponibile", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_MercatoInGioco() As String
        Get
            Return ResourceManager.GetString("CONDIZIONE_MercatoInGioco", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_NumeroEsecRegola() As String
        Get
            ' The Esec spelling noted at AZIONE_ResettaEsecRegola applies here as well.
            Return ResourceManager.GetString("CONDIZIONE_NumeroEsecRegola", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_NumeroGoalsPartita() As String
        Get
            ' Goals in this key ends in s. The literal and the entry must agree on that plural.
            Return ResourceManager.GetString("CONDIZIONE_NumeroGoalsPartita", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_NumeroSelezioniMercato() As String
        Get
            Return ResourceManager.GetString("CONDIZIONE_NumeroSelezioniMercato", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_PercentualeBookMKT() As String
        Get
            ' The MKT suffix is upper case, and the lookup depends on that case.
            Return ResourceManager.GetString("CONDIZIONE_PercentualeBookMKT", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_PL_Conto() As String
        Get
            ' PL_Conto keeps underscores inside a CONDIZIONE_ key, unlike most of the others in
            ' this group.
            Return ResourceManager.GetString("CONDIZIONE_PL_Conto", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_PosizioneMieScommesse() As String
        Get
            Return ResourceManager.GetString("CONDIZIONE_PosizioneMieScommesse", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_PosizioneTradingSelezione() As String
        Get
            Return ResourceManager.GetString("CONDIZIONE_PosizioneTradingSelezione", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_PosSelOrd() As String
        Get
            ' CONDIZIONE_PosSelOrd is read as it stands.
            Return ResourceManager.GetString("CONDIZIONE_PosSelOrd", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_ProfittoPerdita() As String
        Get
            Return ResourceManager.GetString("CONDIZIONE_ProfittoPerdita", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_QuotaPrimoLivBook() As String
        Get
            ' QuotaPrimoLivBook is one joined word in the key. Splitting it with underscores would
            ' miss the entry.
            Return ResourceManager.GetString("CONDIZIONE_QuotaPrimoLivBook", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_RaceStatus() As String
        Get
            ' CONDIZIONE_RaceStatus and CONDIZIONE_RaceTimer share the Race stem but look up
            ' separate entries.
            Return ResourceManager.GetString("CONDIZIONE_RaceStatus", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_RaceTimer() As String
        Get
            ' This reads the Timer variant, independently of RaceStatus.
            Return ResourceManager.GetString("CONDIZIONE_RaceTimer", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_RelazioneGoals() As String
        Get
            Return ResourceManager.GetString("CONDIZIONE_RelazioneGoals", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_RisultatoPartita() As String
        Get
            ' CONDIZIONE_RisultatoPartita is not the same entry as
            ' CONDIZIONE_ErisultatoImpossibile, which has a different stem and case.
            Return ResourceManager.GetString("CONDIZIONE_RisultatoPartita", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' Only this key's literal holds the exchange name. The text it returns comes entirely from the
    ''' resource entry.
    ''' </summary>
    Public Shared ReadOnly Property CONDIZIONE_SaldoContoBetfair() As String
        Get
            ' The text is read with resourceCulture like all the others, so translating it takes a
            ' culture-specific entry under the same name.
            Return ResourceManager.GetString("CONDIZIONE_SaldoContoBetfair", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_ScommessaInPiazzamento() As String
        Get
            Return ResourceManager.GetString("CONDIZIONE_ScommessaInPiazzamento", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_Selezionare() As String
        Get
            ' This is the CONDIZIONE_ counterpart described at AZIONE_Selezionare. Its lookup is
            ' independent of that one.
            Return ResourceManager.GetString("CONDIZIONE_Selezionare", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_SpreadPuntaBancaSelezione() As String
        Get
            Return ResourceManager.GetString("CONDIZIONE_SpreadPuntaBancaSelezione", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_StatoMercato() As String
        Get
            ' StatoMercato and StatoSelezione, in the next property, differ only in their last
            ' word.
            Return ResourceManager.GetString("CONDIZIONE_StatoMercato", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_StatoSelezione() As String
        Get
            ' This reads the Selezione variant of the Stato pair.
            Return ResourceManager.GetString("CONDIZIONE_StatoSelezione", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_StrategiaApplicata() As String
        Get
            Return ResourceManager.GetString("CONDIZIONE_StrategiaApplicata", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_TempoDaUltimoAbbinamento() As String
        Get
            ' The lookup returns only the stored text. Any time value shown beside it comes from
            ' the caller.
            Return ResourceManager.GetString("CONDIZIONE_TempoDaUltimoAbbinamento", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_TempoNonSospesoMKT() As String
        Get
            ' TempoNonSospesoMKT keeps MKT in upper case, as CONDIZIONE_PercentualeBookMKT does.
            Return ResourceManager.GetString("CONDIZIONE_TempoNonSospesoMKT", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_TempoPartita() As String
        Get
            Return ResourceManager.GetString("CONDIZIONE_TempoPartita", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_TennisPunteggio() As String
        Get
            ' CONDIZIONE_TennisPunteggio and CONDIZIONE_TennisPunteggioRel are two entries. The
            ' Rel key is not built from the shorter one.
            Return ResourceManager.GetString("CONDIZIONE_TennisPunteggio", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_TennisPunteggioRel() As String
        Get
            ' This reads the Rel variant. Its literal ends in Rel exactly as the entry does.
            Return ResourceManager.GetString("CONDIZIONE_TennisPunteggioRel", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_TennisPuntoVinto() As String
        Get
            Return ResourceManager.GetString("CONDIZIONE_TennisPuntoVinto", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_TennisServizio() As String
        Get
            ' The four CONDIZIONE_Tennis keys are read separately. None of them shares text with
            ' the Cond_Tennis_ keys above.
            Return ResourceManager.GetString("CONDIZIONE_TennisServizio", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_TipoMercato() As String
        Get
            Return ResourceManager.GetString("CONDIZIONE_TipoMercato", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_ValoreMemorizzato() As String
        Get
            ' CONDIZIONE_ValoreMemorizzato returns label text only. Any stored value it refers to
            ' is kept elsewhere.
            Return ResourceManager.GetString("CONDIZIONE_ValoreMemorizzato", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_ValoreScambiatoSelezione() As String
        Get
            ' CONDIZIONE_ValoreScambiatoSelezione and CONDIZIONE_VolumeScambiato are different
            ' entries with different stems.
            Return ResourceManager.GetString("CONDIZIONE_ValoreScambiatoSelezione", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_VolumePercentuale() As String
        Get
            ' VolumePercentuale and VolumeScambiato share the Volume stem but look up separate
            ' entries.
            Return ResourceManager.GetString("CONDIZIONE_VolumePercentuale", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CONDIZIONE_VolumeScambiato() As String
        Get
            ' This is the last CONDIZIONE_ lookup. Its text is resolved with the same fallback
            ' rules as the rest.
            Return ResourceManager.GetString("CONDIZIONE_VolumeScambiato", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' Condizioni, Condizioni_Non_Verificate and Condizioni_Verificate are three unrelated entries.
    ''' The negative text is not derived from the positive one.
    ''' </summary>
    Public Shared ReadOnly Property Condizioni() As String
        Get
            ' Condizioni is the plural single-word key. It is a different entry from Condizione
            ' above.
            Return ResourceManager.GetString("Condizioni", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Condizioni_Non_Verificate() As String
        Get
            ' This negative text comes from its own entry. A culture missing it falls back on its
            ' own, independently of Condizioni_Verificate.
            Return ResourceManager.GetString("Condizioni_Non_Verificate", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Condizioni_Verificate() As String
        Get
            ' Condizioni_Verificate has to be translated alongside Condizioni_Non_Verificate for
            ' the pair to match in a given culture.
            Return ResourceManager.GetString("Condizioni_Verificate", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' The confirmation texts from here on come in pairs of a message and a _Titolo caption. Each
    ''' half is a separate entry, so a dialog that shows both needs both keys to resolve.
    ''' </summary>
    Public Shared ReadOnly Property Conferma_Canc_Cartella() As String
        Get
            ' This is the message half of the folder deletion pair.
            Return ResourceManager.GetString("Conferma_Canc_Cartella", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Conferma_Canc_Cartella_Titolo() As String
        Get
            ' This is the caption half. If this entry is missing but the message entry exists, the
            ' caption comes back as Nothing while the message still resolves.
            Return ResourceManager.GetString("Conferma_Canc_Cartella_Titolo", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Conferma_Cash_Out_Selezione() As String
        Get
            ' Conferma_Cash_Out_Selezione has no _Titolo partner among the shown keys, so only a
            ' message text is read here.
            Return ResourceManager.GetString("Conferma_Cash_Out_Selezione", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Conferma_Chiusura() As String
        Get
            Return ResourceManager.GetString("Conferma_Chiusura", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Conferma_disconnessione() As String
        Get
            ' The lower-case disconnessione is part of the entry name.
            Return ResourceManager.GetString("Conferma_disconnessione", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Conferma_eliminazione_azione() As String
        Get
            ' The three Conferma_eliminazione_ keys for azione, condizione and nodo_condizioni
            ' look up separate entries, each with its own wording.
            Return ResourceManager.GetString("Conferma_eliminazione_azione", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Conferma_eliminazione_condizione() As String
        Get
            Return ResourceManager.GetString("Conferma_eliminazione_condizione", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Conferma_eliminazione_nodo_condizioni() As String
        Get
            ' nodo_condizioni makes this the longest of the eliminazione keys. The literal must
            ' match it character for character.
            Return ResourceManager.GetString("Conferma_eliminazione_nodo_condizioni", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Conferma_eliminazione_regola() As String
        Get
            ' The rule deletion text is read here and is independent of the other eliminazione
            ' entries.
            Return ResourceManager.GetString("Conferma_eliminazione_regola", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' The Configuraz_Colonne_Monitor texts follow the same message and _Titolo pairing for the
    ''' delete, new, rename and save prompts.
    ''' </summary>
    Public Shared ReadOnly Property Configuraz_Colonne_Monitor_Elimina() As String
        Get
            ' This is the message for the delete prompt. Its caption comes from the _Titolo lookup
            ' in the next property.
            Return ResourceManager.GetString("Configuraz_Colonne_Monitor_Elimina", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Configuraz_Colonne_Monitor_Elimina_Titolo() As String
        Get
            ' The caption key is the message key plus _Titolo. That match holds only in the names,
            ' since each entry is looked up separately.
            Return ResourceManager.GetString("Configuraz_Colonne_Monitor_Elimina_Titolo", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Configuraz_Colonne_Monitor_Nuova() As String
        Get
            ' This is the message for the new configuration prompt.
            Return ResourceManager.GetString("Configuraz_Colonne_Monitor_Nuova", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Configuraz_Colonne_Monitor_Nuova_Titolo() As String
        Get
            ' The caption for the new configuration prompt is resolved on its own.
            Return ResourceManager.GetString("Configuraz_Colonne_Monitor_Nuova_Titolo", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Configuraz_Colonne_Monitor_Rinomina() As String
        Get
            ' This is the message for the rename prompt.
            Return ResourceManager.GetString("Configuraz_Colonne_Monitor_Rinomina", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Configuraz_Colonne_Monitor_Rinomina_Titolo() As String
        Get
            ' The caption for the rename prompt is looked up independently of its message.
            Return ResourceManager.GetString("Configuraz_Colonne_Monitor_Rinomina_Titolo", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Configuraz_Colonne_Monitor_Salva() As String
        Get
            ' This is the message for the save prompt.
            Return ResourceManager.GetString("Configuraz_Colonne_Monitor_Salva", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Configuraz_Colonne_Monitor_Salva_Titolo() As String
        Get
            ' This is the caption for the save prompt. It is the last of the four message and
            ' _Titolo pairs for this group.
            Return ResourceManager.GetString("Configuraz_Colonne_Monitor_Salva_Titolo", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' This key is spelled Monitr, unlike the Monitor keys above it. The literal and the resource
    ''' entry must keep that spelling together, or the lookup returns Nothing.
    ''' </summary>
    Public Shared ReadOnly Property Configuraz_Colonne_Monitr_EsisteGia() As String
        Get
            ' EsisteGia joins two words with no underscore, and the literal keeps that form too.
            Return ResourceManager.GetString("Configuraz_Colonne_Monitr_EsisteGia", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' Connessione_Assente and Connessione_Assente_Ripristinare are two entries. The longer text is
    ''' not the shorter one with words appended.
    ''' </summary>
    Public Shared ReadOnly Property Connessione_Assente() As String
        Get
            ' This is the shorter of the two Connessione_Assente keys.
            Return ResourceManager.GetString("Connessione_Assente", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Connessione_Assente_Ripristinare() As String
        Get
            ' The Ripristinare variant is read as a separate entry.
            Return ResourceManager.GetString("Connessione_Assente_Ripristinare", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Connessione_Presente() As String
        Get
            ' Connessione_Presente and Connessione_Assente are read independently, so a culture
            ' may translate one and fall back for the other.
            Return ResourceManager.GetString("Connessione_Presente", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Connesso() As String
        Get
            ' Connesso is a single-word key and is a separate entry from the Connessione_ texts.
            Return ResourceManager.GetString("Connesso", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Considera_sport() As String
        Get
            ' The lower-case sport in this key is part of the entry name.
            Return ResourceManager.GetString("Considera_sport", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Conteggio_Attive() As String
        Get
            ' Conteggio_Attive returns label text. Any count shown with it comes from the caller.
            Return ResourceManager.GetString("Conteggio_Attive", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Copia_di() As String
        Get
            ' The Copia_di text is returned as stored. Any name that follows it is added by the
            ' caller.
            Return ResourceManager.GetString("Copia_di", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Criterio_Ordinamento_Selezioni() As String
        Get
            ' Criterio_Ordinamento_Selezioni and Criterio_Qualsiasi_Selezione_Non_Ammesso share
            ' only the Criterio prefix.
            Return ResourceManager.GetString("Criterio_Ordinamento_Selezioni", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Criterio_Qualsiasi_Selezione_Non_Ammesso() As String
        Get
            ' The Non_Ammesso text is read from its own entry. This getter does not check the
            ' criterion it describes.
            Return ResourceManager.GetString("Criterio_Qualsiasi_Selezione_Non_Ammesso", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Da_da_a() As String
        Get
            ' Da_da_a is read as it stands. Its repeated da is part of the entry name.
            Return ResourceManager.GetString("Da_da_a", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Dal_data() As String
        Get
            ' Dal_data and Dalla_quota are separate short entries. Any date or number that follows
            ' them is added by the caller.
            Return ResourceManager.GetString("Dal_data", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Dalla_quota() As String
        Get
            ' This reads the Dalla_quota entry, unchanged.
            Return ResourceManager.GetString("Dalla_quota", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Data_Ora() As String
        Get
            ' Data_Ora returns label text only. This getter formats no date or time.
            Return ResourceManager.GetString("Data_Ora", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Dati_Login_Incompleti() As String
        Get
            ' Dati_Login_Incompleti is read like the other message texts, with culture fallback
            ' applying to it.
            Return ResourceManager.GetString("Dati_Login_Incompleti", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Dati_mkt_nd() As String
        Get
            ' Dati_mkt_nd and Dato_Non_Disponibile, in the next property, are different entries
            ' with different spellings and case.
            Return ResourceManager.GetString("Dati_mkt_nd", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Dato_Non_Disponibile() As String
        Get
            ' This lookup uses the singular Dato. A literal written as Dati would not reach this
            ' entry.
            Return ResourceManager.GetString("Dato_Non_Disponibile", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property del_mercato() As String
        Get
            ' del_mercato and della_selezione start in lower case, and their literals keep that
            ' case.
            Return ResourceManager.GetString("del_mercato", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property della_selezione() As String
        Get
            ' The text is returned as stored. This getter adds no spacing before or after it.
            Return ResourceManager.GetString("della_selezione", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' The four DeltaQuota texts carry a numeric position in their keys. That number is only part
    ''' of the name and is not read or ordered by anything in this class.
    ''' </summary>
    Public Shared ReadOnly Property DeltaQuota1_Ticks() As String
        Get
            ' This is the first of the DeltaQuota texts, read by its full name, including the
            ' Ticks suffix.
            Return ResourceManager.GetString("DeltaQuota1_Ticks", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DeltaQuota2_VariazQuota() As String
        Get
            ' VariazQuota follows the digit 2 with no separator. The literal has to keep that
            ' joined form.
            Return ResourceManager.GetString("DeltaQuota2_VariazQuota", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DeltaQuota3_PercQuota() As String
        Get
            ' The PercQuota variant is a separate lookup from the PercQuotaMeno1 one below.
            Return ResourceManager.GetString("DeltaQuota3_PercQuota", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DeltaQuota4_PercQuotaMeno1() As String
        Get
            ' Meno1 ends the key. A literal that drops it would resolve to nothing, because this
            ' class shows no DeltaQuota4_PercQuota entry.
            Return ResourceManager.GetString("DeltaQuota4_PercQuotaMeno1", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Descrizione() As String
        Get
            ' Descrizione is the single-word key, separate from the upper-case
            ' DESCRIZIONE_MERCATO_ keys that follow.
            Return ResourceManager.GetString("Descrizione", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' The DESCRIZIONE_MERCATO_ texts are looked up one property each. Supporting another market
    ''' description takes a new entry and a new property, because no key is built from a variable
    ''' here.
    ''' </summary>
    Public Shared ReadOnly Property DESCRIZIONE_MERCATO_ALT_TOTAL_GOALS() As String
        Get
            ' The DESCRIZIONE_MERCATO_ keys are all upper case with underscores. A literal typed
            ' in a different case would miss its entry.
            Return ResourceManager.GetString("DESCRIZIONE_MERCATO_ALT_TOTAL_GOALS", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DESCRIZIONE_MERCATO_ANYTIME_ASSIST() As String
        Get
            Return ResourceManager.GetString("DESCRIZIONE_MERCATO_ANYTIME_ASSIST", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DESCRIZIONE_MERCATO_ASIAN_HANDICAP() As String
        Get
            ' DESCRIZIONE_MERCATO_ASIAN_HANDICAP and DESCRIZIONE_MERCATO_HANDICAP, further down,
            ' are separate entries.
            Return ResourceManager.GetString("DESCRIZIONE_MERCATO_ASIAN_HANDICAP", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DESCRIZIONE_MERCATO_BOOKING_ODDS() As String
        Get
            Return ResourceManager.GetString("DESCRIZIONE_MERCATO_BOOKING_ODDS", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DESCRIZIONE_MERCATO_BOTH_TEAMS_TO_SCORE() As String
        Get
            ' The full key is read as one name, and its words are not split or recombined.
            Return ResourceManager.GetString("DESCRIZIONE_MERCATO_BOTH_TEAMS_TO_SCORE", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DESCRIZIONE_MERCATO_CLEAN_SHEET() As String
        Get
            Return ResourceManager.GetString("DESCRIZIONE_MERCATO_CLEAN_SHEET", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DESCRIZIONE_MERCATO_COMBINED_TOTAL() As String
        Get
            ' Like every DESCRIZIONE_MERCATO_ lookup, this returns Nothing if no entry by this
            ' name exists in the chosen culture or its fallbacks.
            Return ResourceManager.GetString("DESCRIZIONE_MERCATO_COMBINED_TOTAL", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DESCRIZIONE_MERCATO_CORNER_ODDS() As String
        Get
            Return ResourceManager.GetString("DESCRIZIONE_MERCATO_CORNER_ODDS", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DESCRIZIONE_MERCATO_CORRECT_SCORE() As String
        Get
            ' This is the base CORRECT_SCORE text. The _IT entry in the next property is looked up
            ' separately.
            Return ResourceManager.GetString("DESCRIZIONE_MERCATO_CORRECT_SCORE", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' DESCRIZIONE_MERCATO_CORRECT_SCORE_IT is a separate entry from
    ''' DESCRIZIONE_MERCATO_CORRECT_SCORE. Editing one leaves the other as it was.
    ''' </summary>
    Public Shared ReadOnly Property DESCRIZIONE_MERCATO_CORRECT_SCORE_IT() As String
        Get
            ' The _IT suffix is part of the key only. This lookup still uses resourceCulture like
            ' the others.
            Return ResourceManager.GetString("DESCRIZIONE_MERCATO_CORRECT_SCORE_IT", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DESCRIZIONE_MERCATO_DOUBLE_CHANCE() As String
        Get
            Return ResourceManager.GetString("DESCRIZIONE_MERCATO_DOUBLE_CHANCE", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DESCRIZIONE_MERCATO_DRAW_NO_BET() As String
        Get
            ' DRAW_NO_BET keeps the underscores between all three words.
            Return ResourceManager.GetString("DESCRIZIONE_MERCATO_DRAW_NO_BET", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DESCRIZIONE_MERCATO_EACH_WAY() As String
        Get
            Return ResourceManager.GetString("DESCRIZIONE_MERCATO_EACH_WAY", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DESCRIZIONE_MERCATO_EXTRA_TIME() As String
        Get
            ' The EXTRA_TIME text is read here. It is unrelated to the HALF_TIME keys further
            ' down.
            Return ResourceManager.GetString("DESCRIZIONE_MERCATO_EXTRA_TIME", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DESCRIZIONE_MERCATO_FIRST_GOAL_SCORER() As String
        Get
            ' FIRST_GOAL_SCORER is read by its full name, with no shortened form in this class.
            Return ResourceManager.GetString("DESCRIZIONE_MERCATO_FIRST_GOAL_SCORER", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' The first half goal texts for 05, 15 and 25 are three fixed entries. Nothing here formats a
    ''' goal line into a shared text, so each line needs its own entry.
    ''' </summary>
    Public Shared ReadOnly Property DESCRIZIONE_MERCATO_FIRST_HALF_GOALS_05() As String
        Get
            ' This is the 05 line of the first half goal texts.
            Return ResourceManager.GetString("DESCRIZIONE_MERCATO_FIRST_HALF_GOALS_05", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DESCRIZIONE_MERCATO_FIRST_HALF_GOALS_15() As String
        Get
            ' This is the 15 line. A literal typed with 05 or 25 would resolve to a neighbouring
            ' entry without any error.
            Return ResourceManager.GetString("DESCRIZIONE_MERCATO_FIRST_HALF_GOALS_15", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DESCRIZIONE_MERCATO_FIRST_HALF_GOALS_25() As String
        Get
            ' This is the 25 line, the last of the three.
            Return ResourceManager.GetString("DESCRIZIONE_MERCATO_FIRST_HALF_GOALS_25", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DESCRIZIONE_MERCATO_FIRST_HALF_TIME_SCORE() As String
        Get
            ' FIRST_HALF_TIME_SCORE and HALF_TIME_SCORE share most of their names but look up
            ' separate entries.
            Return ResourceManager.GetString("DESCRIZIONE_MERCATO_FIRST_HALF_TIME_SCORE", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DESCRIZIONE_MERCATO_HALF_TIME() As String
        Get
            ' HALF_TIME, HALF_TIME_FULL_TIME and HALF_TIME_SCORE are three lookups. None of them
            ' is built from another.
            Return ResourceManager.GetString("DESCRIZIONE_MERCATO_HALF_TIME", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DESCRIZIONE_MERCATO_HALF_TIME_FULL_TIME() As String
        Get
            ' The longest of the HALF_TIME keys is read as one literal.
            Return ResourceManager.GetString("DESCRIZIONE_MERCATO_HALF_TIME_FULL_TIME", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DESCRIZIONE_MERCATO_HALF_TIME_SCORE() As String
        Get
            ' This is the score variant of HALF_TIME, read from its own entry.
            Return ResourceManager.GetString("DESCRIZIONE_MERCATO_HALF_TIME_SCORE", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DESCRIZIONE_MERCATO_HANDICAP() As String
        Get
            ' This is the plain HANDICAP entry, distinct from ASIAN_HANDICAP.
            Return ResourceManager.GetString("DESCRIZIONE_MERCATO_HANDICAP", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DESCRIZIONE_MERCATO_MATCH_ODDS() As String
        Get
            ' MATCH_ODDS is read here, and the MATCH_SHOTS keys that follow are unrelated entries.
            Return ResourceManager.GetString("DESCRIZIONE_MERCATO_MATCH_ODDS", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DESCRIZIONE_MERCATO_MATCH_SHOTS() As String
        Get
            Return ResourceManager.GetString("DESCRIZIONE_MERCATO_MATCH_SHOTS", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DESCRIZIONE_MERCATO_MATCH_SHOTS_TARGET() As String
        Get
            ' MATCH_SHOTS_TARGET is a separate entry from MATCH_SHOTS, not that text with words
            ' appended.
            Return ResourceManager.GetString("DESCRIZIONE_MERCATO_MATCH_SHOTS_TARGET", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DESCRIZIONE_MERCATO_MOST_180S() As String
        Get
            ' The digits in MOST_180S are part of the key name and are not read as a number.
            Return ResourceManager.GetString("DESCRIZIONE_MERCATO_MOST_180S", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DESCRIZIONE_MERCATO_NONSPORT() As String
        Get
            ' NONSPORT has no underscore between its two parts, and the literal keeps that form.
            Return ResourceManager.GetString("DESCRIZIONE_MERCATO_NONSPORT", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DESCRIZIONE_MERCATO_ODD_OR_EVEN() As String
        Get
            ' ODD_OR_EVEN is read by its full name like the other market descriptions.
            Return ResourceManager.GetString("DESCRIZIONE_MERCATO_ODD_OR_EVEN", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DESCRIZIONE_MERCATO_OTHER_PLACE() As String
        Get
            ' OTHER_PLACE and OUTRIGHT_WINNER, in the next property, are unrelated entries.
            Return ResourceManager.GetString("DESCRIZIONE_MERCATO_OTHER_PLACE", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DESCRIZIONE_MERCATO_OUTRIGHT_WINNER() As String
        Get
            ' This is the last market description before the over/under text.
            Return ResourceManager.GetString("DESCRIZIONE_MERCATO_OUTRIGHT_WINNER", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' DESCRIZIONE_MERCATO_OVER_UNDER_05 is the only over/under text in this part of the class.
    ''' Another goal line would need its own entry and property alongside it.
    ''' </summary>
    Public Shared ReadOnly Property DESCRIZIONE_MERCATO_OVER_UNDER_05() As String
        Get
            ' The 05 suffix is part of the key. The returned text comes entirely from the entry.
            Return ResourceManager.GetString("DESCRIZIONE_MERCATO_OVER_UNDER_05", resourceCulture)
        End Get
    End Property

End Class
End Namespace
