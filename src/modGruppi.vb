' Valori delle opzioni a gruppo di scelte (radio) salvate come numero nelle opzioni.
Public Module modGruppi

    ''' <summary>
    ''' Come mostrare la percentuale del P/L (opzione Generale.tipo_perc_pl): 1 sulla perdita
    ''' massima del mercato, 2 sul saldo attuale dell'account.
    ''' </summary>
    Public Enum TipoMostraPlEnum
        PERUNGHIERE = 1
        PERCENTUALESALDOATTUALE = 2
    End Enum

End Module
