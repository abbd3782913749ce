' Declares the public events of the class, which other code subscribes to with AddHandler or
' WithEvents. Each event takes its parameters from its named delegate type. Only code inside this
' class, in any of its partial parts, can fire these events with RaiseEvent.
Partial Public Class clsBTMercato

#Region "Eventi"
    ''' <summary>
    ''' RaiseEvent does nothing when no handler is attached, so the code that raises these events
    ''' needs no null check.
    ''' </summary>
    Public Event DivieneAperto As DivieneApertoEventHandler
    Public Event MKTPassaInGioco As MKTPassaInGiocoEventHandler
    Public Event MKTEsceDaInGioco As MKTEsceDaInGiocoEventHandler
    Public Event VariatoCOAutoSel As VariatoCOAutoSelEventHandler
    Public Event IncrementoAbbinate As IncrementoAbbinateEventHandler
    Public Event OrdineParzialmenteAbbinato As OrdineParzialmenteAbbinatoEventHandler
    Public Event OrdineCompletamenteAbbinato As OrdineCompletamenteAbbinatoEventHandler
    Public Event OttenutiPLFinali As OttenutiPLFinaliEventHandler
    Public Event FallitoPLFinali As FallitoPLFinaliEventHandler
    Public Event CambiatoTipoQuotaCashout As CambiatoTipoQuotaCashoutEventHandler
    Public Event cambiatoStatoWL As cambiatoStatoWLEventHandler
    ''' <summary>
    ''' Handlers run synchronously on the raising thread, in the order they were attached. An
    ''' exception in a handler reaches the code that called RaiseEvent and skips the handlers after
    ''' it.
    ''' </summary>
    Public Event EV_AUTOM_Log As EV_AUTOM_LogEventHandler
    Public Event EV_AUTOM_VariataStrategia As EV_AUTOM_VariataStrategiaEventHandler
    Public Event EV_AUTOM_ElaborataRegola As EV_AUTOM_ElaborataRegolaEventHandler
    Public Event EV_AUTOM_EseguitaAzione As EV_AUTOM_EseguitaAzioneEventHandler
    Public Event EV_AUTOM_VariatoSV_MKT_SEL_FMKT As EV_AUTOM_VariatoSV_MKT_SEL_FMKTEventHandler
    Public Event EV_AUTOM_VariatoSV_STRAT As EV_AUTOM_VariatoSV_STRATEventHandler
    Public Event EV_AUTOM_VariatoIDSEL_STRAT As EV_AUTOM_VariatoIDSEL_STRATEventHandler
    Public Event EV_AUTOM_ElaborataCondizione As EV_AUTOM_ElaborataCondizioneEventHandler
#End Region

End Class
