Imports System.IO
Imports System.Reflection
Imports System.Runtime.Serialization.Formatters.Binary

Partial Public Module modOpzioni

    ''' <summary>
    ''' Opens the file read-only and deserializes the whole object graph in one call. It returns the
    ''' SetOpzioni, or Nothing on any exception: a missing file, denied access, a damaged stream, a
    ''' type the binder will not resolve, or a root object of another type (CType then throws
    ''' InvalidCastException). Callers must test for Nothing before using the result.
    ''' </summary>
    Public Function LeggiSetOpzioniDaFile(nomefile As String) As SetOpzioni
        Try
            Dim formatter As New BinaryFormatter
            ' The formatter consults its Binder for each type name it reads from the stream, so
            ' the binder has to be assigned before Deserialize runs.
            formatter.Binder = New BinderTipiConsentiti
            ' FileMode.Open throws when the file does not exist, and that lands in the Catch
            ' below. The Using block closes the stream even though Return leaves from inside it.
            Using fs As New FileStream(nomefile, FileMode.Open, FileAccess.Read)
                Return CType(formatter.Deserialize(fs), SetOpzioni)
            End Using
        Catch ex As Exception
            ' Reflection on the running method supplies the pieces of a readable signature.
            Dim lmetodo As MethodBase = MethodBase.GetCurrentMethod()
            ' The text has the form Type.Method(ParamType name), for example
            ' "…modOpzioni.LeggiSetOpzioniDaFile(System.String nomefile)". It joins one "type
            ' name" pair per parameter with commas.
            Dim lfirma As String = String.Format("{0}.{1}({2})", lmetodo.ReflectedType.FullName, lmetodo.Name, String.Join(",", lmetodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
            ' Nothing is the only failure signal, and the exception itself goes no further than
            ' this Catch.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Writes setop as a single BinaryFormatter graph, the same format LeggiSetOpzioniDaFile reads
    ''' back. FileMode.Create replaces any existing file of that name. Serialize throws if any
    ''' object reachable from setop is not serializable, which is why every options class below
    ''' carries the Serializable attribute. That exception turns into a False result here.
    ''' </summary>
    Public Function SalvaSetOpzioniSuFile(nomefile As String, setop As SetOpzioni) As Boolean
        Try
            Dim formatter As New BinaryFormatter
            ' Unlike the reader, no Binder is set here, because a binder only takes part in
            ' resolving types during deserialization.
            Using fs As New FileStream(nomefile, FileMode.Create, FileAccess.Write)
                formatter.Serialize(fs, setop)
            End Using
            ' The Return sits after End Using, so True is reported only once the stream has been
            ' closed. An error raised while closing still reaches the Catch and yields False.
            Return True
        Catch ex As Exception
            Dim lmetodo As MethodBase = MethodBase.GetCurrentMethod()
            Dim lfirma As String = String.Format("{0}.{1}({2})", lmetodo.ReflectedType.FullName, lmetodo.Name, String.Join(",", lmetodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Disposes the same set of module-level brushes that InitializeOptionsGraphicsResources
    ''' assigns, in the same order. The IsNot Nothing checks let this run before the first
    ''' initialization. The fields are not cleared afterwards, so they still point at disposed
    ''' brushes. InitializeOptionsGraphicsResources must run again before anything draws with them.
    ''' Calling this before re-initializing, for example after colors change, releases the GDI+
    ''' brush handles of the previous set.
    ''' </summary>
    Public Sub ReleaseOptionsGraphicsResources()
        If BRUSHCOLORESFONDOSTOP IsNot Nothing Then BRUSHCOLORESFONDOSTOP.Dispose()
        If BRUSHTESTOSL IsNot Nothing Then BRUSHTESTOSL.Dispose()
        If BRUSHSFONDOSCOMMESSE IsNot Nothing Then BRUSHSFONDOSCOMMESSE.Dispose()
        If BRUSHTESTOSCOMM IsNot Nothing Then BRUSHTESTOSCOMM.Dispose()
        If BRUSHSFONDOPUNTA IsNot Nothing Then BRUSHSFONDOPUNTA.Dispose()
        If BRUSHSFONDOBANCA IsNot Nothing Then BRUSHSFONDOBANCA.Dispose()
        If BRUSHSFONDOPENDING IsNot Nothing Then BRUSHSFONDOPENDING.Dispose()
        If BRUSHTESTOPENDING IsNot Nothing Then BRUSHTESTOPENDING.Dispose()
        If BRUSHCELLAMIGLIOREBANCA IsNot Nothing Then BRUSHCELLAMIGLIOREBANCA.Dispose()
        If BRUSHCELLAMIGLIOREPUNTA IsNot Nothing Then BRUSHCELLAMIGLIOREPUNTA.Dispose()
        If BRUSHSFONDOSCOMMCOND IsNot Nothing Then BRUSHSFONDOSCOMMCOND.Dispose()
        If BRUSHTESTOSCOMMCOND IsNot Nothing Then BRUSHTESTOSCOMMCOND.Dispose()
        If BRUSHSFONDOEXECSTOP IsNot Nothing Then BRUSHSFONDOEXECSTOP.Dispose()
        If BRUSHTESTOEXECSL IsNot Nothing Then BRUSHTESTOEXECSL.Dispose()
        If BRUSHISTOGRAMMAVOLUMI IsNot Nothing Then BRUSHISTOGRAMMAVOLUMI.Dispose()
        If BRUSHSELVINCENTE IsNot Nothing Then BRUSHSELVINCENTE.Dispose()
        If BRUSHTESTOSELVINCENTE IsNot Nothing Then BRUSHTESTOSELVINCENTE.Dispose()
        If BRUSHSELPIAZZATO IsNot Nothing Then BRUSHSELPIAZZATO.Dispose()
        If BRUSHTESTOSELPIAZZATO IsNot Nothing Then BRUSHTESTOSELPIAZZATO.Dispose()
        If BRUSHSELPERDENTE IsNot Nothing Then BRUSHSELPERDENTE.Dispose()
        If BRUSHTESTOSELPERDENTE IsNot Nothing Then BRUSHTESTOSELPERDENTE.Dispose()
        If BRUSHSFONDOTRACKING IsNot Nothing Then BRUSHSFONDOTRACKING.Dispose()
        If BRUSHSFONDOSPREAD IsNot Nothing Then BRUSHSFONDOSPREAD.Dispose()
        If BRUSHSFONDOCELLAPRICE IsNot Nothing Then BRUSHSFONDOCELLAPRICE.Dispose()
        If BRUSHTESTOCELLAPRICE IsNot Nothing Then BRUSHTESTOCELLAPRICE.Dispose()
        If BRUSHLASTTRADEDPRICE IsNot Nothing Then BRUSHLASTTRADEDPRICE.Dispose()
        If BRUSHQUOTAVARIAZIONETICK IsNot Nothing Then BRUSHQUOTAVARIAZIONETICK.Dispose()
        If BRUSHRISULTATOIMPOSSIBILE IsNot Nothing Then BRUSHRISULTATOIMPOSSIBILE.Dispose()
        If BRUSHRISULTATOPROSSIMO IsNot Nothing Then BRUSHRISULTATOPROSSIMO.Dispose()
        If BRUSHRISULTATOATTUALE IsNot Nothing Then BRUSHRISULTATOATTUALE.Dispose()
        If BRUSHSFONDOPARZESEG IsNot Nothing Then BRUSHSFONDOPARZESEG.Dispose()
        If BRUSHSFONDOTOTESEG IsNot Nothing Then BRUSHSFONDOTOTESEG.Dispose()
        If BRUSHVOLUMIREC IsNot Nothing Then BRUSHVOLUMIREC.Dispose()
        If BRUSHMERCATOCHIUSO IsNot Nothing Then BRUSHMERCATOCHIUSO.Dispose()
        If BRUSHMERCATOSOSPESO IsNot Nothing Then BRUSHMERCATOSOSPESO.Dispose()
        If BRUSHSYSTEMHIGHLIGHT IsNot Nothing Then BRUSHSYSTEMHIGHLIGHT.Dispose()
    End Sub

    ''' <summary>
    ''' Rebuilds every brush from the colors in BTOptions.Colori, so BTOptions must be loaded first.
    ''' Several text brushes come from modMain.IdealTextBrush applied to their background brush. In
    ''' each such pair the background line must therefore stay above its text line, or the text
    ''' brush would be derived from the old or a Nothing brush.
    ''' </summary>
    Public Sub InitializeOptionsGraphicsResources()
        BRUSHCOLORESFONDOSTOP = New SolidBrush(BTOptions.Colori.COLORESFONDOSTOP)
        ' The stop text brush comes from the stop background brush, not from a configured text
        ' color.
        BRUSHTESTOSL = modMain.IdealTextBrush(BRUSHCOLORESFONDOSTOP)
        BRUSHSFONDOSCOMMESSE = New SolidBrush(BTOptions.Colori.COLORESFONDOSCOMMESSE)
        BRUSHTESTOSCOMM = modMain.IdealTextBrush(BRUSHSFONDOSCOMMESSE)
        BRUSHSFONDOPUNTA = New SolidBrush(BTOptions.Colori.COLORESFONDOPUNTA)
        BRUSHSFONDOBANCA = New SolidBrush(BTOptions.Colori.COLORESFONDOBANCA)
        BRUSHSFONDOPENDING = New SolidBrush(BTOptions.Colori.COLORESFONDOPENDING)
        BRUSHTESTOPENDING = modMain.IdealTextBrush(BRUSHSFONDOPENDING)
        BRUSHCELLAMIGLIOREBANCA = New SolidBrush(BTOptions.Colori.COLORECELLAMIGLIOREBANCA)
        BRUSHCELLAMIGLIOREPUNTA = New SolidBrush(BTOptions.Colori.COLORECELLAMIGLIOREPUNTA)
        BRUSHSFONDOSCOMMCOND = New SolidBrush(BTOptions.Colori.COLORESFONDOSCOMMCOND)
        BRUSHTESTOSCOMMCOND = modMain.IdealTextBrush(BRUSHSFONDOSCOMMCOND)
        BRUSHSFONDOEXECSTOP = New SolidBrush(BTOptions.Colori.COLORESFONDOEXECSTOP)
        BRUSHTESTOEXECSL = modMain.IdealTextBrush(BRUSHSFONDOEXECSTOP)
        BRUSHISTOGRAMMAVOLUMI = New SolidBrush(BTOptions.Colori.COLOREISTOGRAMMAVOLUMI)
        BRUSHSELVINCENTE = New SolidBrush(BTOptions.Colori.COLORESELVINCENTE)
        ' The winner, placed and loser selection text brushes, here and below, use their own
        ' configured colors rather than IdealTextBrush.
        BRUSHTESTOSELVINCENTE = New SolidBrush(BTOptions.Colori.COLORETESTOSELVINCENTE)
        BRUSHSELPIAZZATO = New SolidBrush(BTOptions.Colori.COLORESELPIAZZATO)
        BRUSHTESTOSELPIAZZATO = New SolidBrush(BTOptions.Colori.COLORETESTOSELPIAZZATO)
        BRUSHSELPERDENTE = New SolidBrush(BTOptions.Colori.COLORESELPERDENTE)
        BRUSHTESTOSELPERDENTE = New SolidBrush(BTOptions.Colori.COLORETESTOSELPERDENTE)
        BRUSHSFONDOTRACKING = New SolidBrush(BTOptions.Colori.COLORESFONDOTRACKING)
        BRUSHSFONDOSPREAD = New SolidBrush(BTOptions.Colori.COLORESFONDOSPREAD)
        BRUSHSFONDOCELLAPRICE = New SolidBrush(BTOptions.Colori.COLORESFONDOCELLAPRICE)
        ' The price cell text brush is derived from the price cell background brush.
        ' COLORETESTOCELLAPRICE is not read here.
        BRUSHTESTOCELLAPRICE = modMain.IdealTextBrush(BRUSHSFONDOCELLAPRICE)
        BRUSHLASTTRADEDPRICE = New SolidBrush(BTOptions.Colori.COLORELASTTRADEDPRICE)
        BRUSHQUOTAVARIAZIONETICK = New SolidBrush(BTOptions.Colori.COLOREQUOTAVARIAZIONETICK)
        BRUSHRISULTATOIMPOSSIBILE = New SolidBrush(BTOptions.Colori.COLORERISULTATOIMPOSSIBILE)
        BRUSHRISULTATOPROSSIMO = New SolidBrush(BTOptions.Colori.COLORERISULTATOPROSSIMO)
        BRUSHRISULTATOATTUALE = New SolidBrush(BTOptions.Colori.COLORERISULTATOATTUALE)
        BRUSHSFONDOPARZESEG = New SolidBrush(BTOptions.Colori.COLORESFONDOPARZESEG)
        BRUSHSFONDOTOTESEG = New SolidBrush(BTOptions.Colori.COLORESFONDOTOTESEG)
        BRUSHVOLUMIREC = New SolidBrush(BTOptions.Colori.COLOREVOLUMIREC)
        BRUSHMERCATOCHIUSO = New SolidBrush(BTOptions.Colori.COLOREMERCATOCHIUSO)
        BRUSHMERCATOSOSPESO = New SolidBrush(BTOptions.Colori.COLOREMERCATOSOSPESO)
        ' Only this brush follows the Windows system highlight color instead of the options. It is
        ' read again on every initialization, so a later call picks up the current system setting.
        BRUSHSYSTEMHIGHLIGHT = New SolidBrush(SystemColors.Highlight)
    End Sub

    ' Strutture dati delle opzioni che verranno serializzate e memorizzate su file
    <Serializable> Public Class SetOpzioni
        ''' <summary>
        ''' The initializers give a newly constructed SetOpzioni a non-Nothing instance for every
        ''' section. BinaryFormatter does not run field initializers or constructors when it
        ''' deserializes. Every field is restored from the stream, so a section stored as Nothing
        ''' comes back as Nothing.
        ''' </summary>
        Public LinearCharts As modOpzioni.clOPT_LinearCharts = New clOPT_LinearCharts
        Public CandleStickCharts As modOpzioni.clOPT_CSCharts = New clOPT_CSCharts
        Public TradingGrid As modOpzioni.clOPT_TradingGrid = New clOPT_TradingGrid
        Public Generale As modOpzioni.clOPT_Generale = New clOPT_Generale
        Public Suoni As modOpzioni.clOPT_Suoni = New clOPT_Suoni
        Public Ladder As modOpzioni.clOPT_Ladder = New clOPT_Ladder
        Public Betfair As modOpzioni.clOPT_Betfair = New clOPT_Betfair
        Public CashOut As modOpzioni.clOPT_CashOut = New clOPT_CashOut
        Public Log As modOpzioni.clOPT_Log = New clOPT_Log
        Public Trading As modOpzioni.clOPT_Trading = New clOPT_Trading
        Public Colori As modOpzioni.clOPT_Colors = New clOPT_Colors
        Public Risultati As modOpzioni.clOPT_Risultati = New clOPT_Risultati
        ''' <summary>
        ''' getShortcutByTag searches this list by tag.
        ''' </summary>
        Public ShortCuts As List(Of clOPT_ShortCut) = New List(Of clOPT_ShortCut)
        Public FinestraMercato As clOPT_MktWindow = New clOPT_MktWindow
        Public Segnali As clOPT_Segnali = New clOPT_Segnali
        ''' <summary>
        ''' The keys are strings. Dictionary.Add rejects a duplicate key, while assigning through
        ''' the indexer overwrites the existing entry.
        ''' </summary>
        Public RaceTimes As Dictionary(Of String, Integer) = New Dictionary(Of String, Integer)
        ' 2.8.3
        Function getShortcutByTag(tag As String) As clOPT_ShortCut
            ' List.Find returns the first element in list order whose tag matches, or Nothing when
            ' none does. The Try turns a Nothing list, or a Nothing element reaching s.tag, into a
            ' Nothing result instead of an exception.
            Try
                Dim lkk As clOPT_ShortCut = ShortCuts.Find(Function(s) s.tag = tag)
                Return lkk
            Catch
                Return Nothing

            End Try
        End Function

    End Class

    <Serializable> Public Class clOPT_Segnali
        Public AutoAddToMonitor As Boolean
    End Class

    ' Classe per dribblare il problema delle shortcuts
    <Serializable> Public Class clOPT_ShortCut

        ''' <summary>
        ''' The three modifiers are kept as separate flags beside key_ rather than folded into it.
        ''' getKeys and GetString combine them, and FromString splits a text form back into them.
        ''' </summary>
        Public attivo As Boolean
        Public key_ctrl As Boolean
        Public key_alt As Boolean
        Public key_shift As Boolean

        ''' <summary>
        ''' Holds the key code without modifier bits. The modifiers live only in the three Boolean
        ''' fields above.
        ''' </summary>
        Public key_ As Windows.Forms.Keys

        Public tag As String
        Public description As String
        Public menuitem As Boolean
        ' 2.4.26
        Function getKeys() As Windows.Forms.Keys
            ' Keys.Control, Keys.Shift and Keys.Alt occupy modifier bits outside the key-code
            ' range, so Or adds them without changing the key. For example, key_ = Keys.F5 with
            ' key_ctrl and key_shift set gives Keys.F5 Or Keys.Control Or Keys.Shift.
            Dim lret = key_
            If key_ctrl Then lret = lret Or Windows.Forms.Keys.Control
            If key_shift Then lret = lret Or Windows.Forms.Keys.Shift
            If key_alt Then lret = lret Or Windows.Forms.Keys.Alt
            Return lret
        End Function
        ' 2.4.35
        Function GetString() As String
            ' Prefixes always appear in the fixed order SHIFT, CTRL, ALT, followed by the enum
            ' name of key_. For example, F5 with ctrl and alt set gives "CTRL+ALT+F5". If anything
            ' throws, the text built so far is returned.
            Dim lres As String = ""
            Try
                If key_shift Then lres = lres & "SHIFT+"
                If key_ctrl Then lres = lres & "CTRL+"
                If key_alt Then lres = lres & "ALT+"

                lres = lres & key_.ToString

            Catch ex As Exception

            End Try

            Return lres

        End Function
        Sub FromString(descr As String)
            Try
                ' Strips the three uppercase prefixes and lets KeysConverter parse what remains.
                ' For example, "SHIFT+CTRL+F5" leaves "F5", so key_ = F5, shift and ctrl are True
                ' and alt is False. The strings GetString produces use the same prefixes, so its
                ' output can be fed back in here.
                Dim lkc As New KeysConverter
                ' The conversion runs before any field is written. Unparsable text, or a Nothing
                ' descr failing at Replace, therefore throws with the shortcut unchanged, and the
                ' error goes to LogError.
                Dim lkey As Windows.Forms.Keys = CType(lkc.ConvertFromString(descr.Replace("CTRL+", "").Replace("ALT+", "").Replace("SHIFT+", "")), Windows.Forms.Keys)

                ' The modifiers are tested on the original descr, since lkey was parsed from a
                ' stripped copy. A prefix in another letter case is not recognized.
                key_alt = descr.Contains("ALT+")
                key_shift = descr.Contains("SHIFT+")
                key_ctrl = descr.Contains("CTRL+")
                key_ = lkey


            Catch ex As Exception
                LogError(ex, MethodBase.GetCurrentMethod())
            End Try
        End Sub
    End Class

    ' Classe x nuovo MktWIndow
    <Serializable> Public Class clOPT_MktWindow
        ''' <summary>
        ''' Members number from 0 in declaration order: ladder is 0 and solotraderscopio is 5. Saved
        ''' files store PaginaApertura as that number, so reordering or inserting members changes
        ''' which page a stored file selects.
        ''' </summary>
        Enum PaginaFMKT
            ladder
            griglia
            traderscopio
            sololadder
            sologriglia
            solotraderscopio
        End Enum

        ''' <summary>
        ''' Boolean flags in these classes default to False when a fresh instance is constructed.
        ''' After loading, they hold whatever the file stored.
        ''' </summary>
        Public UnaFinestraMKTAllaVolta As Boolean
        Public ApriFinestraIngrandita As Boolean

        ' mettici la pagina di default

        Public PaginaApertura As PaginaFMKT

        ' metti qui tutti i campi M Status/Max minP/L: 
        '  perdita/vincita massima
        '  ritardo/tempo di attesa della richiesta debat img
        '  ultimo aggiornamento berdfair
        '  liquidità
        '  volume scambiato
        Public mostraStato As Boolean
        Public mostraMaxMinPL As Boolean
        Public mostraBetDelay As Boolean
        Public mostraLastUpdate As Boolean
        Public mostraLiquidita As Boolean
        Public mostraFreqAgg As Boolean
        Public mostraAbbinate As Boolean, mostraLastSusp As Boolean
        Public mostraBarraPulsanti As Boolean
        Public mostraBarraDiStato As Boolean
        Public mostraBarraProbabilita As Boolean

        ' metti qui tutte le pagine che l'utente può aprire
        '  traderscopio
        '  ladder
        '  statistiche
        '  log
        '  riepilogo giocate
        '  predictor intelligence
        '  pending
        Public schedaTraderscopio As Boolean
        Public schedaLadder As Boolean
        Public schedaStatistiche As Boolean
        Public schedaLog As Boolean
        Public schedaRiepilogo As Boolean
        Public schedaPredictor As Boolean, schedaPending As Boolean

        ' metti qui tutte le strategie automatizzate possibili:
        '  Aggancio
        '  Auto Cashout
        '  Auto Cashout FOK
        '  MM Bot
        '  Mirroring
        '  Trailing Stop
        '  Trend Trading
        Public strategieAuto As List(Of String) = New List(Of String)

    End Class


    ' Classe che contiene le opzioni dei grafici live a linea
    <Serializable> Public Class clOPT_LinearCharts
        Public ZoomAuto As Integer
        Public FreqAggSec As Integer
    End Class
    ' Classe che contiene le opzioni dei grafici live a candele
    <Serializable> Public Class clOPT_CSCharts
        Public Volume As Boolean
        Public ZoomAuto As Integer
        Public TimeframeSec As Integer
        Public RSIPeriod As Integer
    End Class

    ' Classe di gestione delle opzioni dei parametri di trading automatici
    <Serializable> Public Class clOPT_Trading
        Public IntercettaIPR As Boolean
        Public Maximum_Liability As Decimal
        Public Maximum_Liability_Market As Decimal                  ' Campo non utilizzato al momento
        Public CONFERMA_SCOMMESSA As Boolean
        Public TRADING_ATTIVO As Boolean
        Public TRADING_SUBITO As Boolean
        Public TRADING_SMART As Boolean
        Public TRADING_TICKS As Integer
        Public CANCELLA_NONABB_SELEZIONE As Boolean

        Public SL_SMART As Boolean = False
        Public SL_INSEGUI As Boolean = False
        Public SL_MANTIENISESOSPESO As Boolean = False

        ''' <summary>
        ''' These tick counts (2, 5, and 2 below) are only the values of a freshly constructed
        ''' instance. A loaded file overwrites them with its stored values.
        ''' </summary>
        Public SL_TICKS_ATTIVA As Integer = 2
        Public SL_TICKS_PIAZZA As Integer = 5

        Public SCCOND_TICKS_PIAZZA As Integer = 2

        ''' <summary>
        ''' VB array bounds are inclusive, so Stakes(10) has 11 elements with indices 0 to 10, all
        ''' starting at 0.
        ''' </summary>
        Public Stakes(10) As Decimal

        ''' <summary>
        ''' TEMPOSECMINAGGRIS is read when the instance is constructed. Changing that constant later
        ''' does not alter existing or deserialized instances.
        ''' </summary>
        Public FOK_TIME As Integer = TEMPOSECMINAGGRIS
        Public SL_ATTIVO As Boolean
        Public FOK_ATTIVO As Boolean

        ' inseguimento rialzisti
        ' inseguimento ribassisti
        Public RIP_INSEGUI As Boolean           ' tallonamento dei rialzisti
        Public RIP_NUMERO As Integer            ' numero massimo di tallonamenti
        Public BetTag As String                 ' tag applicato a tutte le scommesse

        Public MonitorOnBet As Boolean                  ' da rivedere su +aggiunta scommessa Monitor

        Public AutoDelMonitorClosed As Boolean
        Public AutoDelMonitorClosedMin As Integer
        ''' <summary>
        ''' Se questo campo è impostato a vero, elimina dal Monitor SOLO i mercati chiusi e che non hanno
        ''' scommesse attive o abbinate
        ''' </summary>
        ''' <remarks></remarks>
        Public AudoDelMonitorClosedOnlyNoBets As Boolean

        Public NETButton As Boolean

    End Class

    ' Classe di gestione delle Opzioni delle Funzioni di Cash Out
    <Serializable> Public Class clOPT_CashOut

        Public ConfermaVoid As Boolean

        ' Valore di Cash Out impostato di default per il cash out della selezione
        Public ValoreDefaultCashOutSelezione As Decimal
        ' Idem per il cash out globale
        Public ValoreDefaultCashOutGlobale As Decimal


        Public Conferma_Cash_Out As Boolean
        Public Cancella_Sc_Cash_Out As Boolean
        Public Cancella_Sc_Void As Boolean

        Public QuoteLiveCashout As Boolean
        ''' <summary>
        ''' The type comes from modStrategie, so changing that enum's members changes how stored
        ''' values are read back.
        ''' </summary>
        Public TipoQuotaCashout As modStrategie.STRTG_tipoQuoteCashoutGlob

        ' Min Perc Book per cui al disotto di questo valore le scommesse NON vengono
        ' accettate da un comando di cashout globale
        Public MinPercBookB As Decimal
        ''' <summary>
        ''' Decimal fields without an initializer, here and in the other classes, start at 0.
        ''' </summary>
        Public MaxPercBookP As Decimal

        Public ControllaPercBook As Boolean

        Public EscludiMieScCalcolo As Boolean

        Public ColCashOutLadderDistrib As Boolean

        Public ConsentiOrdiniAltraSel As Boolean

    End Class

    ' Classe di gestione delle opzioni di monitoraggio dei risultati live
    <Serializable> Public Class clOPT_Risultati
        Public RisultatiLiveAttivi As Boolean
        Public RisultatiImpossibili As Boolean

        'Valorizzazione dei campi sotto la barra dei risultati live
        Public TimeBar_Goals As Boolean
        Public TimeBar_Cartellini As Boolean
        Public TimeBar_Sostituzioni As Boolean
        Public TimeBar_TiriinPorta As Boolean
        Public TimeBar_Corner As Boolean
        Public TimeBar_Var As Boolean

        Public BloccaPuntaImposs As Boolean

        ' Indica se nella forma Result instant info devono essere visualizzate
        ' le tessere rosse espulsioni, comandate sempre dallaprsezione grafca
        ' risultati
        Public CartelliniInRisultato As Boolean

        Public BarraRisultato As Boolean
        Public BarraTempi As Boolean


    End Class

    ' Log
    <Serializable> Public Class clOPT_Log

        Public LogAttivo As Boolean
        Public DeleteLog As Boolean
        Public DeleteLogDays As Integer

    End Class


    <Serializable> Public Class clOPT_Colors
        ''' <summary>
        ''' Classico is 0 and Scuro is 1, and that number is what a saved file stores.
        ''' </summary>
        <Serializable> Public Enum TipiSchemaColori
            Classico
            Scuro
        End Enum
        ''' <summary>
        ''' The three-argument Color.FromArgb sets alpha to 255, so these defaults are opaque.
        ''' </summary>
        Public COLORESFONDOPUNTA As Color = Color.FromArgb(210, 225, 233)
        Public COLORESFONDOBANCA As Color = Color.FromArgb(234, 203, 219)
        Public COLORECELLAMIGLIOREPUNTA As Color = Color.FromArgb(128, 128, 255)
        Public COLORECELLAMIGLIOREBANCA As Color = Color.FromArgb(255, 128, 255)
        Public COLORESFONDOSPREAD As Color = Color.Lavender
        Public COLORESFONDOPENDING As Color = Color.FromArgb(99, 197, 99)
        Public COLORESFONDOSCOMMESSE As Color = Color.Orange
        Public COLORESFONDOPARZESEG As Color = Color.GreenYellow
        Public COLORESFONDOTOTESEG As Color = Color.LightGreen
        Public COLORESFONDOSTOP As Color = Color.Red
        Public COLORESFONDOEXECSTOP As Color = Color.LightSeaGreen
        Public COLORESFONDOSCOMMCOND As Color = Color.FromArgb(179, 87, 227)

        Public COLORESFONDOCELLAPRICE As Color = Color.FromArgb(192, 192, 192)
        Public COLORETESTOCELLAPRICE As Color = Color.FromArgb(192, 192, 192)

        ' 15.7.2015 -----------------
        ' Dettaglio di Tracking Attivo
        Public COLORESFONDOTRACKING As Color = Color.LightPink
        ' Predictor Intelligence SFONDO
        Public COLORESFONDOPIQ As Color = Color.LightYellow

        Public COLOREQUOTAVARIAZIONETICK As Color = Color.DarkBlue

        Public COLORELASTTRADEDPRICE As Color = Color.Red

        Public COLOREGRAFICOQUOTACRESCENTE As Color = Color.LightGreen
        Public COLOREGRAFICOQUOTADECRESCENTE As Color = Color.Coral
        Public COLOREGRAFICOQUOTACOSTANTE As Color = Color.Black
        ' 15.7.2015 ----------------------

        Public COLORESELVINCENTE As Color = Color.Yellow
        Public COLORESELPIAZZATO As Color = Color.GreenYellow

        Public COLORETESTOSELPIAZZATO As Color = Color.Black
        Public COLORETESTOSELVINCENTE As Color = Color.Black

        Public COLORESELPERDENTE As Color = Color.LightGray

        Public COLORETESTOSELPERDENTE As Color = Color.Red

        Public COLOREMERCATOSOSPESO As Color = Color.Orange
        Public COLOREMERCATOCHIUSO As Color = Color.LightBlue

        Public COLORERISULTATOATTUALE As Color = Color.Aqua

        Public COLORERISULTATOPROSSIMO As Color = Color.LemonChiffon

        Public COLORERISULTATOIMPOSSIBILE As Color = Color.LightGray



        ''' <summary>
        ''' These two fields have no initializer, so a new instance holds Color.Empty: all channels
        ''' are zero and alpha is 0. A brush built from them before they are set draws nothing
        ''' visible.
        ''' </summary>
        Public COLOREISTOGRAMMAVOLUMI As Color
        Public COLOREVOLUMIREC As Color

        ' 2.2.6
        Public COLOREMIGLIORIQUOTEINPLAY As Color = Color.LightGoldenrodYellow

        ' 2.5.52 - colore dello sfondo delle predictors
        Public COLOREPREDICTORSFONDO As Color = System.Drawing.Color.BlueViolet
        Public COLOREPREDICTORTESTO As Color = System.Drawing.Color.White

        Public COLOREWOMUP As Color = System.Drawing.Color.LightGreen
        Public COLOREWOMDOWN As Color = System.Drawing.Color.FromArgb(255, 150, 150)


        ' 2.7.48pp3
        Public COLOREBLINKCOST As Color = Color.Yellow

        ' 2.7.48pp3
        Public COLOREBLINKDECR As Color = Color.FromArgb(255, 170, 170)

        ' 2.7.48pp3
        Public COLOREBLINKCRESC As Color = Color.LightGreen

        ' 2.7.48pp6
        Public COLORESELEZFAVORITA As Color = Color.Blue


        ' Aggiungo l'indirizzamento ai vari colori delle selezioni (COLORE_SEL_VINCENTE ecc..) sulla base dell'indice di abbinamento
        Public ColoriSel(45) As Color
        ''' <summary>
        ''' With no initializer, a new instance starts at Classico, the enum's zero value.
        ''' </summary>
        Public SchemaColori As TipiSchemaColori

        ''' <summary>
        ''' Keyed by string. Indexer assignment replaces an existing color, while Add throws on a
        ''' duplicate key.
        ''' </summary>
        Public coloriTipiMercato As Dictionary(Of String, Color) = New Dictionary(Of String, Color)

        ''' <summary>
        ''' Holds 46 entries, indices 0 to 45, the same count as ColoriSel's 46 slots; entries 1 to
        ''' 45 are hex RGB strings. ReadOnly fixes only the array reference, and its elements can
        ''' still be reassigned.
        ''' </summary>
        Public ReadOnly coloridefault As String() = {"", "#BBD9F1", "#F6AE95", "#FBF3B5", "#E2B0BB", "#D0E2B8", "#FDCF4B", "#C7B1D7", "#98C767", "#F8E752", _
                                               "#AB8BBC", "#93C8E8", "#FBD051", "#B1AAD4", "#F08161", "#FCC512", "#82AC56", "#8A9ACE", "#F4F4F4", _
                "#E9E9FF", "#F5F5BE", "#E6E6E6", "#FFE6E6", "#C8C8B4", "#87f073", "#eb5105", "#6f63f2", "#DC9D00", _
                "#6D6552", "#B44C43", "#F4A900", "#ffff1A", "#99ff99", "#006600", "#000d1a", "#330000", "#99cc00", _
                "#999966", "#66ffcc", "#ebebe0", "#ff6699", "#ffff99", "#d9d9d9", "#40bf80", "#e6ffcc", "#ffe6e6"}

        ''' <summary>
        ''' The field initializers above run as part of this constructor before its empty body.
        ''' Deserialization skips both, so only objects built with New get these defaults.
        ''' </summary>
        Public Sub New()

        End Sub
    End Class

End Module
