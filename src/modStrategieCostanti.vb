' Limiti delle strategie applicabili a un mercato e sottotipi delle scommesse non abbinate da
' cancellare.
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

End Module
