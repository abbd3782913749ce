' Limiti delle strategie applicabili a un mercato, sottotipi delle scommesse non abbinate da
' cancellare, modo di individuare le scommesse da spostare e squadra di riferimento delle condizioni.
Partial Public Module modStrategie

    ''' <summary>
    ''' Esecutori di strategia di ogni mercato (clsBTMercato ne crea cinque).
    ''' </summary>
    Public Const MAX_NRO_STRATEGIE_CONTEMP As Integer = 5

    ''' <summary>
    ''' Strategie predefinite avviabili con un clic (GLOB_strategieImmediate da 1 a 5).
    ''' </summary>
    Public Const MAX_NRO_STRATEGIE_PREDEF As Integer = 5

    ''' <summary>
    ''' Quali scommesse non abbinate cancellare (clPA_CancellaScommessa.SottoTipoNonAbb): tutte, solo
    ''' quelle non abbinate per nulla, solo quelle parzialmente abbinate.
    ''' </summary>
    Public Enum STRTG_SottoTipoScNonAbb
        Tutte = 0
        Integre = 1
        ParzialmenteAbbinate = 2
    End Enum

    ''' <summary>
    ''' Come l'azione sposta scommessa trova le scommesse (clPA_*.modoIndScommessa): 0 per quota
    ''' attuale, 1 per tag.
    ''' </summary>
    Public Enum STRTG_ModoIndScommessa
        ByQuotaAttuale = 0
        ByTag = 1
    End Enum

    ''' <summary>
    ''' Squadra a cui si riferisce una condizione sugli eventi della partita
    ''' (clPC_RiferimentoValore.RiferimentoLng, scelta casa/ospite/totale dell'editor).
    ''' </summary>
    Public Enum RisultatoPuntata
        Casa = 0
        Ospite = 1
        Totale = 2
    End Enum

End Module
