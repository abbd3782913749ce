' Declares the class's events, each typed by a named delegate whose signature fixes the arguments
' its handlers receive. Because RaiseEvent is allowed only in the declaring type, only code within
' this class can raise these events, while outside code can subscribe with AddHandler or with
' WithEvents and Handles.
Partial Public Class clsBTMercato



#Region "Eventi Verso QuickTrader"

    ''' <summary>
    ''' A RaiseEvent on any of these events with no attached handlers does nothing, so raising code
    ''' needs no null check before firing them.
    ''' </summary>
    Public Event EV_AUTOM_CambiatoRunnersSpecificiStrategia As EV_AUTOM_CambiatoRunnersSpecificiStrategiaEventHandler
    Public Event AggiornamentoTimers As AggiornamentoTimersEventHandler
    Public Event EventoCambiateScommesseMercato As EventoCambiateScommesseMercatoEventHandler
    Public Event EventoVariatiPendingSLMercato As EventoVariatiPendingSLMercatoEventHandler
    Public Event GotWinnersNumber As GotWinnersNumberEventHandler
    Public Event EventoOrdineConfermato As EventoOrdineConfermatoEventHandler
    Public Event EventoNuovoLog As EventoNuovoLogEventHandler

    Public Event EventoINOUTMonitor As EventoINOUTMonitorEventHandler
    Public Event EventoESADisconnesso As EventoESADisconnessoEventHandler

    Public Event EventoResetModoSimulazione As EventoResetModoSimulazioneEventHandler

    Public Event EventoAddOHLC As EventoAddOHLCEventHandler
    Public Event EventoRicreaOHLC As EventoRicreaOHLCEventHandler
    Public Event EventoVariatoPLMaxMin As EventoVariatoPLMaxMinEventHandler

    Public Event EventoAbbinamentoAvvenuto As EventoAbbinamentoAvvenutoEventHandler
    Public Event HistoryDataAdded As HistoryDataAddedEventHandler
    Public Event EventoBSP_Reconciled As EventoBSP_ReconciledEventHandler


    Public Event CambiataPrevisioneVincita As CambiataPrevisioneVincitaEventHandler

    Public Event EventoSuonoStaPerIniziare As EventoSuonoStaPerIniziareEventHandler

    Public Event EventoSuonoGoalSegnatoCalcio As EventoSuonoGoalSegnatoCalcioEventHandler
    Public Event EventoSuonoGoalAnnullatoCalcio As EventoSuonoGoalAnnullatoCalcioEventHandler
#End Region



End Class
