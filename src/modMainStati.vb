' Stati dell'utente dopo il controllo dell'abbonamento al login e stato del rilogin automatico.
Partial Public Module modMain

    ''' <summary>
    ''' Esito del controllo abbonamento letto in m_StatoUtente: 1 abbonamento attivo, poi abbonamento
    ''' mai pagato e abbonamento scaduto.
    ''' </summary>
    Public Enum StatoUtenteBTObjectEnum
        active = 1
        noinvoice = 2
        subexpired = 3
    End Enum

    ''' <summary>
    ''' Valori di StatoRilogin: 0 nessun rilogin in corso.
    ''' </summary>
    Public Enum StatoRiloginEnum
        nologin = 0
    End Enum

End Module
