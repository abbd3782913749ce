' Holds the state of one betting market as a partial class: the MarketBook and MarketCatalogue
' from the Betfair.ESAClient cache, the runner array, and the logs, orders, stop-losses, cashout
' settings and timers tied to that market. Most members are public fields that other code reads
' and writes directly. Only a few property setters do work of their own. The monitor setter is the
' main control path: it updates the shared list of monitored market ids, can stop the market's
' four timers, raises EventoINOUTMonitor and, in ESA mode, books a new stream subscription.
' Watch-list and cashout-quote changes are announced through events.
Imports System.Data.Common
Imports System.Net.Mail
Imports Betfair.ESAClient
Imports Betfair.ESAClient.Cache


Partial Public Class clsBTMercato
    Dim m_mercatoCHIUSO As Boolean
    Dim m_mappeSLVuote As Boolean
    Dim m_mappePendingVuote As Boolean
    Dim m_mappeTimersVuote As Boolean
    Private m_ordiniStratTaggati As List(Of clPiazzateStrat)

    Public ordinamentoPLDisp As Boolean
    Public ordinamentoSaddleClothDisp As Boolean
    Public ordinamentoStallNDisp As Boolean
    Public ordinamentoUQSDisp As Boolean
    Public ordinamentoVolumiDisp As Boolean

    Public BTR1_FROM_CAT1 As Integer()


    Public Property btMarketbook As MarketBook

    Public Property btMarketcatalogue As MarketCatalogue

    Public listaMarketCatalogueEvento As List(Of MarketCatalogue)

    Public idMercato As String ' In NetApi.Bet.MarketId questo è un double, invece qui è una stringa
    Public idEvento As String ' In NetApi.Bet.EventId questo è un double, invece qui è una stringa
    Public idSport As String
    Public numero_runners_AWLP As Integer

    Private m_active_runners As Integer
    Private m_lastmktversion As Long

    Public Property m_statomercato_prec As MarketStatus
    Public Property MKT_ingioco As Boolean
    Public Property MKT_totalmatched As Decimal
    Public maxVolRunner As Decimal
    Public pettorine() As System.Drawing.Image

    Public ListaLog As List(Of cl_ElementoLogMercato)
    Public ListaIBTRScommesseInCorso As List(Of Integer)
    Public ImportoScommesseInCorso As Decimal

    Public BSP_Reconciled As Boolean

    Private m_MainMarketTimer As Timer

    ''' <summary>
    ''' Every assignment raises cambiatoStatoWL, even when the value does not change, so switching
    ''' monitoring off (which sets this to False) also raises it.
    ''' </summary>
    Public Property wl As Boolean ' Watch List
        Get
            Return m_wl
        End Get
        Set(value As Boolean)
            m_wl = value
            RaiseEvent cambiatoStatoWL(Me)
        End Set
    End Property

    Private m_wl As Boolean
    Private m_HistoryTimer As Timer
    Private m_TimersTimer As Timer

    Public EsecutoriStrategia As List(Of clsEsecutoreStrat)
    Public ChartActiveOnMkt As Boolean

    Public RigaLadderMax As Long
    Private m_prenotaAGGVincitePot As Boolean
    Private m_DiTipoOver_Under As Boolean
    Private m_DiTipoRisultatoEsatto As Boolean

    Private m_DataCreazione As Date
    Public numero_runners As Integer


    Public BTRunner As clBT_Runner()


    Private m_monitor As Boolean
    Public PrimaNGStreaming As Boolean
    Public TIMELABEL_colore As Drawing.Color

    Private m_leggiPLchiuso As Boolean
    ''' <summary>
    ''' Two time limits in seconds, 10 and 400, declared as constants.
    ''' </summary>
    Private Const LETTURAPLFINALEDELTATSEC As Integer = 10
    Private Const LETTURAPLFINALEMAXTSEC As Integer = 400
    Public LettiPLFinali As Boolean
    Public FallitaLetturaPLFinali As Boolean
    Public lastindex_matched_btr1 As Integer

    Private m_RaceTimer As Timer
    ''' <summary>
    ''' The race length is held twice, as a Decimal in miles and as an Integer in meters.
    ''' </summary>
    Private RACE_LenghtMiles As Decimal
    Private RACE_LenghtMeters As Integer
    Public RACE_timeelapsed As TimeSpan
    Public RACE_timeleft As TimeSpan

    Dim m_ForzaEvCambScommSimulChanged As Boolean
    Public MoltiplicatoreCommissioni As Decimal

    Public mkt_ordinidaripetere As List(Of clScommessaDaRipetere)

    ''' <summary>
    ''' The order timers of this market, paired with a running total amount in TIMERS_ImportoTot.
    ''' </summary>
    Private m_timersOrdini As List(Of timerOrdine)
    Public TIMERS_ImportoTot As Decimal


    Public MarketStoredValues As List(Of clBT_StoredValue)

    Public ultimoAggBook As Date

    ''' <summary>
    ''' Orders that went through are kept as clOrdineScommessa objects, while failed orders and
    ''' orders awaiting confirmation are kept only as strings.
    ''' </summary>
    Private m_OrdiniBuonFine As List(Of clOrdineScommessa)
    Private m_OrdiniFalliti As List(Of String)
    Private m_OrdiniDaConfermare As List(Of String)


    Public mkt_pendingOrders As List(Of pendingOrder)
    Public mkt_stopLosses As List(Of clStopLoss)
    Public m_listaOrdParzAbb As List(Of OrdParzAbb)
    Public m_listaOrdComplAbb As List(Of OrdTotAbb)

    Public Property NomeHome As String
    Public Property NomeAway As String
    Public Property MKT_dataingioco As Date
    Public Property MKT_datachiusura As Date
    Public Property MKT_datasospeso As Date
    Public Property MKT_dataNuovamenteAperto As Date
    Public NumeroVincitori As Integer
    Public MKT_EvidenziaTotalMatched As Boolean


    Public Property MKT_PercentualePunta As Decimal
    Public Property MKT_PercentualeBanca As Decimal

    Public Property PercPuntaNonCalcolabile As Boolean
    Public Property PercBancaNonCalcolabile As Boolean
    Public MKT_MinPL As Decimal
    Public MKT_MaxPL As Decimal

    Public MKT_Chiuso_PL_Lordo As Decimal
    Public MKT_TotMyBetsMatched As Decimal


    Public cashoutAutoTOT_ON As Boolean

    Public cashoutAutoTOT_Netto As Boolean

    Public cashoutAutoTOT_VAL As Decimal

    Public cashoutAutoTOT_Canc As Boolean

    Public cashoutAutoTOT_DisSosp As Boolean

    ''' <summary>
    ''' As with wl, every assignment raises CambiatoTipoQuotaCashout, whether or not the value
    ''' changed.
    ''' </summary>
    Public Property TipoQuotaCashout As STRTG_tipoQuoteCashoutGlob
        Get
            Return m_TipoQuotaCashout
        End Get
        Set(value As STRTG_tipoQuoteCashoutGlob)
            m_TipoQuotaCashout = value
            RaiseEvent CambiatoTipoQuotaCashout(Me)
        End Set
    End Property
    Private m_TipoQuotaCashout As STRTG_tipoQuoteCashoutGlob

    Public MKT_cashoutTOT_disponibile As Boolean

    Private m_VR_IniziatoVR As Boolean

    Public lambda1 As Decimal
    Public lambda2 As Decimal


    ''' <summary>
    ''' Each assignment calls OHLC_Ricalcola, so setting the same value again still repeats the
    ''' recalculation.
    ''' </summary>
    Public Property TimeFrameGraficiSec As Integer
        Get
            Return m_timeframegraficisec
        End Get
        Set(value As Integer)
            m_timeframegraficisec = value
            OHLC_Ricalcola()
        End Set
    End Property

    Public Property monitor As Boolean
        Get
            Return m_monitor
        End Get
        Set(value As Boolean)
            ' prenotaSottoscrizione stays False unless a branch below decides that the stream
            ' subscription must be renewed.
            Dim prenotaSottoscrizione As Boolean
            Dim variatoMonitor As Boolean = False
            ' Turning monitoring off. If the value is assigned unchanged, neither branch runs, no
            ' event is raised and nothing is booked.
            If m_monitor And Not value Then
                ' Timers are stopped and NMercatiAttivi is lowered only when no window shows this
                ' market and the main timer is still running. Checking Enabled keeps the counter
                ' from being lowered twice for a market whose timers are already stopped.
                If Not listaIDFinestreMercato.Contains(idMercato) AndAlso m_MainMarketTimer.Enabled Then
                    NMercatiAttivi -= 1
                    m_MainMarketTimer.Stop()
                    m_HistoryTimer.Stop()
                    m_TimersTimer.Stop()
                    m_RaceTimer.Stop()
                    prenotaSottoscrizione = True
                End If
                ScriviLogFile("Trading", My.Resources.RisorseBT.LOG_Mercato_Monitor_Remove & " : " & getTitoloMercato(False), idMercato)
                AddLogMercato("", My.Resources.RisorseBT.LOG_Mercato_Monitor_Remove, temaSelezionato.testoLVblu, False, "", "")
                If ListaMKTMonitorati.Contains(idMercato) Then
                    ListaMKTMonitorati.Remove(idMercato)
                End If
                ' The monitor index is reset to -1. Clearing wl also raises cambiatoStatoWL.
                indiceMonitor = -1
                wl = False
                variatoMonitor = True
            ElseIf Not m_monitor And value Then
                If ValutaStartMercato() Then
                    prenotaSottoscrizione = True
                End If
                ' BTMercatiMonitorConta is read before m_monitor is assigned, and one is added to
                ' its result in the log text.
                ScriviLogFile("Trading", My.Resources.RisorseBT.LOG_Mercato_Monitor_Add & " [" & (BTMercatiMonitorConta() + 1).ToString() & "] :  " & getTitoloMercato(False), idMercato)
                AddLogMercato("", My.Resources.RisorseBT.LOG_Mercato_Monitor_Add, temaSelezionato.testoLVblu, False, "", "")
                variatoMonitor = True
                If Not ListaMKTMonitorati.Contains(idMercato) Then
                    ListaMKTMonitorati.Add(idMercato)
                End If
            End If
            ' The field is assigned only after both branches, so the checks above compare against
            ' the old state.
            m_monitor = value
            If variatoMonitor Then
                RaiseEvent EventoINOUTMonitor(Me, m_monitor)
            End If
            ' The flag is global and is set only in ESA mode. For example, a market switched off
            ' while it is shown in a window stops no timers and books nothing.
            If prenotaSottoscrizione AndAlso BTOptions.Betfair.modoESA Then
                GLOB_PrenotaSottoscrizioneESA = True
            End If
        End Set
    End Property


#Region "Struttura e Funzioni offline"
    ''' <summary>
    ''' Six events that other code can subscribe to, each typed by its matching EventHandler
    ''' delegate.
    ''' </summary>
    Public Event ElaboratoBook As ElaboratoBookEventHandler
    Public Event RaceTimerTick As RaceTimerTickEventHandler
    Public Event VariazioneActiveRunners As VariazioneActiveRunnersEventHandler
    Public Event ScambioAvvenuto As ScambioAvvenutoEventHandler
    Public Event DivieneSospeso As DivieneSospesoEventHandler
    Public Event DivieneChiuso As DivieneChiusoEventHandler
#End Region


    Private m_statoprevisionevincita As Boolean
    Private m_suono_sta_per_ini_suonato As Boolean

    ''' <summary>
    ''' History is kept once for the whole market and as a list for the runners.
    ''' </summary>
    Public HistoryMarketData As clHistoryMarketData
    Public HistoryRunnerData As List(Of clHistoryRunnerData)



End Class
