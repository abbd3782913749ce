' Holds the program's shared global state and a few small helpers in one module. The state
' includes settings folders and the INI file name, references to the open forms, market and order
' lists, error codes, log tags and groups of market type codes. Every INI read and write goes
' through leggiChiaveINI or scriviChiaveINI, which join GLOBAL_cartellafilescomuni and
' GLOBAL_nomefileini into one path, so both must be set before any settings access. The typed
' wrappers store booleans as "1"/"0" and decimals in Italian culture, so a decimal written by
' scriviChiaveINIDec reads back unchanged through leggiChiaveINIDec. Most functions catch any
' exception and fall back to 0, an empty string or Nothing rather than propagating it.
Imports Betfair.ESAClient.Protocol
Imports ModApiBetfair
Imports Newtonsoft.Json

Partial Public Module modMain

    Public ExchangeJurisdiction As String = "ES"
    Public SIMULclearedOrders As List(Of ClearedOrderSummary)
    Public MODOXTRADER As Boolean = False
    Public BFLAG_userid As String = ""   'id utente restituito dall'accesso BFLAG (frmBFLAGLogin)
    Public UPDATEBOOKFREQUENCYNGMONITOR As Decimal = 1
    Public NMercatiAttivi As Integer = 0

    Public GLOB_TOPMOSTFORM As Form
    Public GLOB_APPNAME As String

    Public GLOB_MAINFORM As frmMain
    Public GLOB_ISTEMASCURO As Boolean
    Public listaQuoteValideClassicLadder As List(Of Decimal)
    Public GLOB_DisabilitaSuoni As Boolean
    Public Const ApplicationNameIT As String = "SyriRen Italia"
    Public Const ApplicationNameES As String = "SyriRen España"
    Public Const ApplicationNameCOM As String = "SyriRen"
    Public Const ApplicationNameXT As String = "XTrader"
    Public Const ApplicationNameXF As String = "XFlag"

    'error code
    'codice 100 Utente disconnesso dal server
    Public Const ERR_BT_ESA_DISCONNECTED As Integer = 100

    'codice 101 Utente disconnesso per inattività
    Public Const ERR_BT_INACTIVITY20MIN As Integer = 101

    'codice 102 Utente disconnesso per problemi di connessione
    Public Const ERR_BT_NOCONNECTION As Integer = 102

    ' codice 103 Settings cancellati
    Public Const ERR_BT_SETUPDELETE As Integer = 103

    ' codice 104 Keep Alive Non Riuscito
    Public Const ERR_BT_KEEPALIVEFAILED As Integer = 104

    ' codice 105 Invalid Session on Keep Alive
    Public Const ERR_BT_INVALIDSESSIONONKEEPALIVE As Integer = 105


    Public GLOB_ExcelApp As Microsoft.Office.Interop.Excel.Application

    ''' <summary>
    ''' Italian culture uses a comma as decimal separator and a period for grouping, so 1234.5
    ''' formats as "1.234,5"; passing False ignores the user's regional overrides, keeping the
    ''' format the same on every machine.
    ''' </summary>
    Public BTNUMBERFORMAT As System.Globalization.NumberFormatInfo = New System.Globalization.CultureInfo("it-IT", False).NumberFormat
    ''' <summary>
    ''' Built the same way as BTNUMBERFORMAT, so dates follow fixed Italian patterns whatever the
    ''' machine's regional settings are.
    ''' </summary>
    Public BTDATEFORMAT As System.Globalization.DateTimeFormatInfo = New System.Globalization.CultureInfo("it-IT", False).DateTimeFormat

    Public idUnivoco As Long
    Public NoSimulationDetails As Boolean
    Public IDENTITYSSO As String
    Public XTExpiry As Date
    Public XTExpiryMode As Integer  ' 1 = ogni giorno a mezzanotte, 2 = quando chiudo XT
    Public BTListaMercati As List(Of clsBTMercato)
    Public ListaMKTMonitorati As List(Of String)
    Public GLOBAL_cartellafilescomuni As String
    Public GLOBAL_nomefileini As String
    Public GLOB_STRATEGIES_FOLDER_NAME As String
    Public GLOB_Cartella_TT_FOLDER_NAME As String
    Public GLOB_SETTINGS_FOLDER_NAME As String
    Public GLOB_SOUNDS_FOLDER_NAME As String
    Public RATEVERSUSGBP As Decimal

    Public LASTHOUR_CURRENCYRATE As Integer
    ''' <summary>
    ''' Starts at Date.MinValue, which is earlier than any real timestamp, so any comparison against
    ''' an actual time sees it as older.
    ''' </summary>
    Public BTListaordinichiusi_last As Date = Date.MinValue
    Public GLOB_frmwatchlist As frmWatchList
    Public GLOB_frmeventi As frmEventi
    Public GLOB_frmmonitor As frmMonitorMercati
    Public GLOB_frmselettore As frmSelettore
    Public GLOB_frmordini As frmOrdini
    Public GLOB_frmterminate As frmTerminate
    Public GLOB_frmdatilive As frmdatilive
    Public GLOB_frmpreferiti As frmPreferiti
    Public GLOB_frmchat As frmVideo

    Public GLOB_frmTT As frmTT
    Public GLOB_frmMM As frmMM

    Public GLOB_Log_Debug As frmLogStrategia
    Public GLOB_frmSegnaliLista As frmSegnaliLista
    Public GLOB_mymarkets As frmMyMarkets
    Public GLOB_APICalls As frmApiCalls
    Public NomeFileLog As String = ""
    Public ModoSIMULAZIONE As Boolean = False
    ''' <summary>
    ''' Date.MinValue here likewise sits before any real date until a value is assigned.
    ''' </summary>
    Public dataCAMBIOSIMULAZIONE As Date = Date.MinValue
    Public StatoConnessioneInternet As Boolean = True
    Public URLBASE As String
    Public Const URL_GRAFICO As String = "k42AAAj221D4XpWv0O4ikA==YMwVRl3DA62zm+jN16yGPlXP/jQZRWYv3aR/M2VYaEymyehXDZ8NuUZEy8a26e8jopT+z5F25ykje8eUg5uuBkRBX9m/clIMEkUKQfHdxmp3UMnGiu8p/TbWXLmH2E1I"
    Public Const URL_GRAFICO_PROB As String = "vsPg4SRSliTbAQdh9FCUVA==1kfwaKvQcEdpI5qKHMdQRcXCsbwa6JNQ4DxeV1/93ZXPmUWDFJL1Acsi6m6dF3piGWcIgb288ie0iJTk5JbFSvli9CqIm2J+EdvYYwwZljKN2tkXahNG4NZuxNUK3StbBnsB/oRumqS4cU2xwdLDrg=="
    Public Const URL_GUIDA_EXCHANGE As String = "https://exchange-guide.example"
    Public Const URL_INFO_BF As String = "https://exchange-info.example"
    Public Const URL_GIOCO_RESP As String = "https://www.betfair.it/aboutUs/giocoresponsabile/"
    Public Const TGURL As String = "85QuRkRBemg5L6CapCSv8g==7oUR9PiyNZBWTBaFaUZliY4sriEtAmdVcmMl3M5gOXlcME2tR5DFnCCkCrIZzhPGN/EfwzntYXKnfSKJUNTO0BbQwTVRCnQVOPDjo5fnXWtMaxSL1IEbHqDYDW5ku6gF5Pi3hDW3wKidnHVfGJywjA=="
    Public Const TGURLXT As String = "RzdrIM/CKapbzxpCWp6T9Q==C+aJ8hQNo15XnL4EDmkJseBpmK+kUtTgZVkUglNCjCDynkpRsCsoyyKgEnxX7BJPe9BlBMve7oY4skQdf0hU8qjKJ7aNwTzYlGOn9HG5ccNuyKXMWkIStRzYHnbA77uQqvGEfsFyXstq5Bd7cb+iTw=="
    Public Const ENPW As String = "<ENCRYPTION_PASSWORD>"
    Public ACCOUNTCURRENCY As String = "EUR"

    Public GLOB_Output As frmOutput

    ''' <summary>
    ''' Has the same element type as SIMULclearedOrders, so settled orders from real and simulated
    ''' trading share one shape.
    ''' </summary>
    Public BTlistaOrdiniChiusi As List(Of ClearedOrderSummary)

    'controllo auto-login
    Public listaIDFinestreMercato As List(Of String)
    Public listaIDLadderTabellone As List(Of String)

    'log tag
    Public Const LOGTAG_LOGIN As String = "Login"
    Public Const LOGTAG_TRADING As String = "Trading"
    Public Const LOGTAG_ERROR As String = "Error"
    Public Const LOGTAG_AUTOMAZIONE As String = "Automation"
    Public Const LOGTAG_UI As String = "UI"

    'mercati dove e' impossibile il risultato
    Public mercati_ris_impossibili As String() = {"SET_BETTING", "SET_CORRECT_SCORE", "CORRECT_SCORE", "CORRECT_SCORE_IT", "HALF_TIME_FULL_TIME"}

    ''' <summary>
    ''' Market type codes kept as plain strings; they are compared as given, so the spelling and
    ''' upper case here must match the codes received.
    ''' </summary>
    Public mercati_reindicizz As String() = {"WINNER", "DAILY_SPECIALS", "NAME_THE_FINALISTS", "STAGE_OF_ELIMINATION", "TO_REACH_QUARTERS", "TO_REACH_SEMS", "TO_REACH_FINAL", "UNDIFFERENTIATED", "TOP_CONCACAF_TEAM", "TOP_CONMEBOL_TEAM", "TOP_EURO_TEAM", "YOUNG_PLAYER", "COMPETITION_SPECIALS", "SPECIAL", "GOLDEN_GLOVE", "GOLDEN_BOOT", "WINNING_REGION"}

    ''' <summary>
    ''' Counts the markets in BTListaMercati whose monitor flag is True; if the list is Nothing the
    ''' query throws and the function returns 0, so callers cannot tell an empty list from an
    ''' uncreated one.
    ''' </summary>
    Public Function BTMercatiMonitorConta() As Integer
        Try
            Return (From elem In BTListaMercati Where elem.monitor = True).Count
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return 0
        End Try
    End Function

    Public StatoRilogin As Integer


    ''' <summary>
    ''' Evaluates an arithmetic or logical expression with DataTable.Compute and returns the result
    ''' as text, for example "2*3+1" gives "7" and "5&gt;3" gives "True"; any expression Compute
    ''' rejects yields an empty string.
    ''' </summary>
    Public Function ValutaEspressione(ByVal espressione As String) As String
        Try
            Dim dt As New DataTable
            Return dt.Compute(espressione, Nothing).ToString
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Shared text-alignment formats named by position (centre, top, bottom, left, right); they
    ''' hold Nothing until instances are assigned, so drawing code must not use them before that.
    ''' </summary>
    Public GLOB_sf_centrato As StringFormat
    Public GLOB_sf_centrosx As StringFormat
    Public GLOB_sf_centrodx As StringFormat
    Public GLOB_sf_altosx As StringFormat
    Public GLOB_sf_altocentro As StringFormat
    Public GLOB_sf_bassocentro As StringFormat
    Public GLOB_sf_bassodx As StringFormat
    Public GLOB_sf_bassosx As StringFormat
    Public GLOB_sf_altodx As StringFormat

    Public GLOB_MKTProcessor As frmMarketProcessor

    Public GLOB_listaProcessori As List(Of clMKTProcessor)

    Public GLOB_VM As frmValoriMemorizzati

    ''' <summary>
    ''' Read and written across calls, so its value carries from one run of the booking-order
    ''' handler to the next.
    ''' </summary>
    Public PRENOTA_AggOrdiniAttuali As Boolean 'variabile di stato per il gestore degli ordini di prenotazione

    ''' <summary>
    ''' Gives the stake whose liability at the given odds equals responsabilita, as liability /
    ''' (odds - 1) rounded to two decimals: odds 3.00 with liability 10 gives 10 / 2 = 5.00, and
    ''' odds 1.50 with liability 10 gives 20.00. Odds of exactly 1 make Decimal division throw
    ''' DivideByZeroException, so the result is 0.
    ''' </summary>
    Public Function getStakeXResponsabilita(quota As Decimal, responsabilita As Decimal) As Decimal
        Try
            Return Math.Round(responsabilita / (quota - 1), 2)
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Reads a key through leggiChiaveINI and parses it as Italian-culture decimal; a missing or
    ''' empty key returns defaultSeNonTrovato.
    ''' </summary>
    Public Function leggiChiaveINIDec(ByVal sezione As String, ByVal chiave As String, ByVal defaultSeNonTrovato As Decimal) As Decimal
        Try
            Dim v As String = leggiChiaveINI(sezione, chiave)
            If v = "" Then
                Return defaultSeNonTrovato
            End If
            Dim n As Decimal
            ' AllowDecimalPoint alone permits digits and a comma decimal only, so "1,5" parses to
            ' 1.5 while "-1,5", "1.000,5" or a value with surrounding spaces fails. A failed
            ' TryParse leaves n at 0 and its return value is not checked, so such text yields 0
            ' and not the default.
            Decimal.TryParse(v, Globalization.NumberStyles.AllowDecimalPoint, System.Globalization.CultureInfo.GetCultureInfo("it"), n)
            Return n
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' The file path is the plain concatenation of folder and file name, so
    ''' GLOBAL_cartellafilescomuni must end with a path separator.
    ''' </summary>
    Public Function leggiChiaveINI(ByVal sezione As String, ByVal chiave As String, Optional defaultSeNonTrovato As String = "") As String
        Try
            Dim v As String = INIWrapper.GetINIValue(GLOBAL_cartellafilescomuni & GLOBAL_nomefileini, sezione, chiave)
            ' An empty stored value is treated the same as a missing key, so a key saved as empty
            ' text always comes back as defaultSeNonTrovato.
            If v = "" Then Return defaultSeNonTrovato
            Return v
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns the first item whose Tag equals tag, or Nothing when none matches or lv throws.
    ''' Equals here is the shared Object.Equals, so an item with a Nothing Tag matches only a
    ''' Nothing tag, and a Tag of another type, such as an Integer 5, never equals the string "5".
    ''' The query does not test the items' Visible state.
    ''' </summary>
    Public Function GetOnlyVisibleLVItembyTag(ByRef lv As ListView, ByVal tag As String) As ListViewItem
        Try
            'raggruppo le discipline e i mercati
            Dim collection = From item As ListViewItem In lv.Items.Cast(Of ListViewItem) Where Equals(item.Tag, tag) Select item

            If collection.Any Then
                Return collection.FirstOrDefault

            Else
                Return Nothing
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Appends text to the output form's TextBox one line at a time. With condata True, the first
    ''' line is prefixed with a millisecond timestamp and a tab, and later lines are indented to
    ''' line up under it.
    ''' </summary>
    Public Sub AddOutputStrategia(testo As String, condata As Boolean)
        Try
            ' The output form is created on first use, so callers can log before the window has
            ' ever been shown.
            If GLOB_Output Is Nothing Then GLOB_Output = New frmOutput
            Dim lcount As Long
            For Each t As String In testo.Split(vbCrLf)
                lcount += 1
                If condata Then
                    If lcount = 1 Then
                        t = Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & vbTab & t
                    Else
                        ' The padding is 23 spaces, the same width as a "yyyy-MM-dd HH:mm:ss.fff"
                        ' timestamp, so after the tab, continuation lines start in the same column
                        ' as the first line's text.
                        t = "                       " & vbTab & t
                    End If

                End If
                ' Each piece gets its own line break, so the output always ends with a newline,
                ' including when testo is empty.
                GLOB_Output.TextBox1.AppendText(t & vbCrLf)
            Next

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    ''' <summary>
    ''' Uses the same matching as GetOnlyVisibleLVItembyTag: the first item whose Tag equals tag
    ''' under Object.Equals, or Nothing.
    ''' </summary>
    Public Function GetLVItembyTag(ByRef lv As ListView, ByVal tag As String) As ListViewItem
        Try
            'raggruppo le discipline e i mercati
            Dim collection = From item As ListViewItem In lv.Items.Cast(Of ListViewItem) Where Equals(item.Tag, tag) Select item

            If collection.Any Then
                Return collection.FirstOrDefault

            Else
                Return Nothing
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Stores True as "1" and False as "0" through scriviChiaveINI, so whatever reads the key back
    ''' must test for those two strings.
    ''' </summary>
    Public Sub scriviChiaveINIBool(ByVal sezione As String, ByVal chiave As String, ByVal valore As Boolean)
        Try
            If valore Then
                scriviChiaveINI(sezione, chiave, "1")
            Else
                scriviChiaveINI(sezione, chiave, "0")
            End If

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Public Sub scriviChiaveINIDec(ByVal sezione As String, ByVal chiave As String, ByVal valore As Decimal)
        Try
            ' Formats with the "it" culture, so 2.5 is written as "2,5", the form
            ' leggiChiaveINIDec expects when parsing.
            Dim s As String = valore.ToString(System.Globalization.CultureInfo.GetCultureInfo("it"))
            scriviChiaveINI(sezione, chiave, s)
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Public Sub scriviChiaveINI(ByVal sezione As String, ByVal chiave As String, ByVal valore As String)
        Try
            ' Writes to the same joined path that leggiChiaveINI reads, so a key written here can
            ' be read straight back by section and key name.
            INIWrapper.WriteINIValue(GLOBAL_cartellafilescomuni & GLOBAL_nomefileini, sezione, chiave, valore)

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


    Public todayscard_horse As List(Of MarketCatalogue)
    Public todayscard_horsedate As Date
    Public todayscard_greyhounds As List(Of MarketCatalogue)
    Public todayscard_greyhoundsdate As Date

    Public LASTACTIVITYTIME As Date
    Public MSGELAPSEDTIME As Boolean
    Public Const SESSIONTIMEMIN As Integer = 20


    Public listaRegistroSuoni As List(Of registrosuono)
    Public listaGaglEventiCalcio As List(Of clGaglEventoCalcio)
    Public UltimaPosEDimDAnimazione As New Rectangle(100, 100, 624, 520)   'posizione e dimensioni dell'ultima finestra animazione chiusa, riprese dalla prossima
    Public listaCFGMonitor As List(Of cl_Configurazione_Monitor)
    Public MappaColonneMonitor As Dictionary(Of String, String)
    Public ValoriMemorizzatiApplicazione As List(Of clBT_StoredValue)

    Public ListaFiltriMercati As List(Of clFiltroMercati)
    Public listaTSMarker As List(Of cl_TradescropeMarker)

    Public ScommesseTemporizzate As List(Of ScommessaTemporizzata)

End Module
