' Declares the delegate types that fix the handler signatures for clsBTMercato's events, with no
' state or logic of their own. Nearly every signature passes the raising object as a ByRef Object
' sender. A handler therefore receives the caller's own variable, and assigning a new value to it
' changes that variable after the call returns. Only two signatures have no sender at all.
Partial Public Class clsBTMercato

    Public Delegate Sub AggiornamentoTimersEventHandler(ByRef sender As Object)
    Public Delegate Sub CambiataPrevisioneVincitaEventHandler(ByRef sender As Object)
    Public Delegate Sub CambiatoTipoQuotaCashoutEventHandler(ByRef sender As Object)
    ''' <summary>
    ''' These three signatures share one shape: a sender plus a single Boolean. Any handler method
    ''' written for one of them can therefore be attached to the others as well.
    ''' </summary>
    Public Delegate Sub DivieneApertoEventHandler(ByRef sender As Object, dastatoprecedente As Boolean)
    Public Delegate Sub DivieneChiusoEventHandler(ByRef sender As Object, dastatoprecedente As Boolean)
    Public Delegate Sub DivieneSospesoEventHandler(ByRef sender As Object, dastatoprecedente As Boolean)
    ''' <summary>
    ''' Most EV_AUTOM_ signatures take a second ByRef Object, esecutore, right after sender. Both
    ''' parameters are typed Object, so a handler has to cast them to reach any members.
    ''' </summary>
    Public Delegate Sub EV_AUTOM_CambiatoRunnersSpecificiStrategiaEventHandler(ByRef sender As Object, ByRef esecutore As Object, indice1a5sel As Integer, iBTR As Integer)
    Public Delegate Sub EV_AUTOM_ElaborataCondizioneEventHandler(ByRef sender As Object, ByRef esecutore As Object, idcondizione As Long, nomecondizione As String, verificata As Boolean, sintesi As String)
    ''' <summary>
    ''' The regola parameter is ByRef, so a handler that assigns a different clRegola to it replaces
    ''' the reference held by the code that raised the event.
    ''' </summary>
    Public Delegate Sub EV_AUTOM_ElaborataRegolaEventHandler(ByRef sender As Object, ByRef esecutore As Object, ByRef regola As modStrategie.clRegola, colore As Color, testo As String)
    Public Delegate Sub EV_AUTOM_EseguitaAzioneEventHandler(ByRef sender As Object, ByRef esecutore As Object, idazione As Long, nomeazione As String, esito As Boolean, sintesi As String, perCondTrue As Boolean)
    Public Delegate Sub EV_AUTOM_LogEventHandler(ByRef sender As Object, ByRef esecutore As Object, nomeregola As String, testo As String)
    ''' <summary>
    ''' This is the one EV_AUTOM_ signature without esecutore. Instead it identifies what changed
    ''' through an Integer index and a modStrategie.eventiVariazioneStrategia value.
    ''' </summary>
    Public Delegate Sub EV_AUTOM_VariataStrategiaEventHandler(ByRef sender As Object, indice1to5 As Integer, tipovariazione As modStrategie.eventiVariazioneStrategia)
    Public Delegate Sub EV_AUTOM_VariatoIDSEL_STRATEventHandler(ByRef sender As Object, ByRef esecutore As Object)
    ''' <summary>
    ''' The extra soloaggiornato Boolean is shared with the signature that follows. This signature
    ''' also carries the stored value object and an Integer selection index.
    ''' </summary>
    Public Delegate Sub EV_AUTOM_VariatoSV_MKT_SEL_FMKTEventHandler(ByRef sender As Object, ByRef esecutore As Object, soloaggiornato As Boolean, valorestored As modStrategie.clBT_StoredValue, selindex As Integer)
    Public Delegate Sub EV_AUTOM_VariatoSV_STRATEventHandler(ByRef sender As Object, ByRef esecutore As Object, soloaggiornato As Boolean)
    Public Delegate Sub ElaboratoBookEventHandler(ByRef sender As Object)
    Public Delegate Sub EventoAbbinamentoAvvenutoEventHandler(ByRef sender As Object)
    Public Delegate Sub EventoAddOHLCEventHandler(ByRef sender As Object)
    Public Delegate Sub EventoBSP_ReconciledEventHandler(ByRef sender As Object)
    ''' <summary>
    ''' This signature takes no arguments, so a handler cannot learn from its parameters which
    ''' instance raised the event.
    ''' </summary>
    Public Delegate Sub EventoCambiateScommesseMercatoEventHandler()
    Public Delegate Sub EventoESADisconnessoEventHandler(ByRef sender As Object)
    Public Delegate Sub EventoINOUTMonitorEventHandler(ByRef sender As Object, monitorstatusDopo As Boolean)
    Public Delegate Sub EventoNuovoLogEventHandler(ByRef sender As Object, elementolog As modMain.cl_ElementoLogMercato)
    ''' <summary>
    ''' Carries two String identifiers and a Boolean outcome, so one handler can deal with both
    ''' successful and unsuccessful confirmations.
    ''' </summary>
    Public Delegate Sub EventoOrdineConfermatoEventHandler(ByRef sender As Object, id As String, buonfine As Boolean, idBF As String)
    Public Delegate Sub EventoResetModoSimulazioneEventHandler(ByRef sender As Object)
    Public Delegate Sub EventoRicreaOHLCEventHandler(ByRef sender As Object)
    Public Delegate Sub EventoSuonoGoalAnnullatoCalcioEventHandler(ByRef sender As Object)
    Public Delegate Sub EventoSuonoGoalSegnatoCalcioEventHandler(ByRef sender As Object)
    Public Delegate Sub EventoSuonoStaPerIniziareEventHandler(ByRef sender As Object)
    Public Delegate Sub EventoVariatiPendingSLMercatoEventHandler(ByRef sender As Object)
    Public Delegate Sub EventoVariatoPLMaxMinEventHandler(ByRef sender As Object)
    Public Delegate Sub FallitoPLFinaliEventHandler(ByRef sender As Object)
    Public Delegate Sub GotWinnersNumberEventHandler(ByRef sender As Object)
    Public Delegate Sub HistoryDataAddedEventHandler(ByRef sender As Object)
    ''' <summary>
    ''' The second signature with no sender: it passes only a Date and a Decimal amount.
    ''' </summary>
    Public Delegate Sub IncrementoAbbinateEventHandler(oraincremento As Date, valoreincremento As Decimal)
    Public Delegate Sub MKTEsceDaInGiocoEventHandler(ByRef sender As Object)
    Public Delegate Sub MKTPassaInGiocoEventHandler(ByRef sender As Object, proprio_ora As Boolean)
    ''' <summary>
    ''' This signature and the next end with the same quota, idrunner and latoback parameters. The
    ''' partial variant adds quantitaeseguitaOra and quantitarimanente in place of the single
    ''' quantitaeseguita.
    ''' </summary>
    Public Delegate Sub OrdineCompletamenteAbbinatoEventHandler(ByRef sender As Object, idScommessa As String, quantitaeseguita As Decimal, quota As Decimal, idrunner As Integer, latoback As Boolean)
    Public Delegate Sub OrdineParzialmenteAbbinatoEventHandler(ByRef sender As Object, idScommessa As String, quantitaeseguitaOra As Decimal, quantitarimanente As Decimal, quota As Decimal, idrunner As Integer, latoback As Boolean)
    Public Delegate Sub OttenutiPLFinaliEventHandler(ByRef sender As Object)
    Public Delegate Sub RaceStatusChangedEventHandler(ByRef sender As Object)
    Public Delegate Sub RaceTimerTickEventHandler(ByRef sender As Object, racestop As Boolean, racestart As Boolean)
    ''' <summary>
    ''' Mixes trade data (side, price, amount, row and index) with a Brush object. A handler
    ''' receives display styling together with the numbers it applies to.
    ''' </summary>
    Public Delegate Sub ScambioAvvenutoEventHandler(ByRef sender As Object, isLast As Boolean, side As modStrategie.STRTG_tipoLato, quota As Decimal, riga As Integer, importo As Decimal, iBTr As Integer, brushblink As Brush)
    Public Delegate Sub VariatoCOAutoSelEventHandler(ByRef sender As Object, iBTR As Integer)
    Public Delegate Sub VariazioneActiveRunnersEventHandler(ByRef sender As Object)
    Public Delegate Sub cambiatoStatoWLEventHandler(ByRef sender As Object)

End Class
