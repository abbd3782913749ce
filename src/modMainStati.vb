' Stato del rilogin automatico, variante personalizzata del programma e costanti dei filtri e
' delle cancellazioni.
Partial Public Module modMain

    ''' <summary>
    ''' Variante personalizzata per un rivenditore (aiuto delle strategie dedicato); falsa nella
    ''' versione normale, come MODOXTRADER.
    ''' </summary>
    Public MODBRIMETIA As Boolean = False

    ''' <summary>
    ''' Valori di StatoRilogin: 0 nessun rilogin in corso.
    ''' </summary>
    Public Enum StatoRiloginEnum
        nologin = 0
    End Enum

    ''' <summary>
    ''' Operatore che unisce i filtri selezioni di un filtro mercati (clFiltroMercati.operatorelogicofiltrisel,
    ''' indice della scelta AND/OR in frmFiltroSelezioni).
    ''' </summary>
    Public Enum FiltriComboLogicOp
        FILTROCOMBOOP_AND = 0
        FILTROCOMBOOP_OR = 1
    End Enum

    ''' <summary>
    ''' Primo parametro di GestisciCancellaScommesse: 0 cancella su tutte le selezioni.
    ''' </summary>
    Public Enum GESTORE_CANCELLA_ORDINI
        CANCELLA_TUTTI = 0
    End Enum

End Module
