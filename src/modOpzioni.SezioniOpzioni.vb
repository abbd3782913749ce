' Holds user settings as plain data classes nested in the shared module: grid, general,
' connection, sound and ladder options, each a Serializable set of public fields with no logic or
' validation, plus a colour scheme that also owns drawing resources. Callers read and write the
' fields directly, so any range checking must happen in the code that fills them. The colour
' scheme is the only class here with behaviour. Its Color fields must be set first; then
' initializeGraphicResourses turns eighteen of them into SolidBrush objects, and
' disposeGraphicResourses releases that same set. Brush and Pen fields the initializer does not
' create are assigned elsewhere and are left alone by disposal.
Imports Betfair.ESAClient.Protocol
Imports SyriRen.modMain
Imports SyriRen.modOpzioni
Imports System.Net.Mail
Imports System.Net.Security
Imports System.Reflection
Imports System.Security.Cryptography.X509Certificates
Imports System.Text.Json
Imports System.Text.Json.Serialization
Imports System.Web

Partial Public Module modOpzioni

    ''' <summary>
    ''' Classe che raccoglie le opzioni relative alla griglia primaria (trading grid)
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()>
    Public Class clOPT_TradingGrid
        ''' <summary>
        ''' No field in this class has an initializer, so an instance made with New starts with
        ''' every flag False and every number 0. Because the class is Serializable, field names and
        ''' types shape its runtime-serialized form, so renaming or retyping one can stop previously
        ''' saved data from loading.
        ''' </summary>
        Public AbbinaInApertura As Boolean
        ''' <summary>
        ''' The column counts are plain integers with no lower or upper bound enforced here, and
        ''' they are 0 right after construction.
        ''' </summary>
        Public NUMCOLONNEPUNTA As Integer
        Public NUMCOLONNEBANCA As Integer
        Public MostraScomm As Boolean
        Public Colonna_Volumi As Boolean
        Public Colonna_WOM As Boolean
        Public Colonna_Grafico As Boolean
        Public Colonna_Automazione As Boolean
        Public Colonna_UVS As Boolean
        Public Colonna_CandleStickBtn As Boolean
        Public Colonna_Scalper As Boolean
        ''' <summary>
        ''' Both scalper offsets accept any sign and start at 0; any limits must be applied by the
        ''' code that sets or reads them.
        ''' </summary>
        Public Scalper_Offset_Back As Integer
        Public Scalper_Offset_Lay As Integer
        Public ProgressivoBetfair As Boolean
        Public GRAFICO_Tipo As Integer
        Public GRAFICO_Time As Integer
        Public PulsStake As Boolean
        Public coloraCellaNome As Boolean
        Public abilitaNascondiSel As Boolean
        Public mostraTitoliColonne As Boolean
        Public mostraPrevisioneScommessa As Boolean
        Public BlinkCelle As Boolean
    End Class
    ''' <summary>
    ''' Classe che raccoglie le opzioni generali
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()>
    Public Class clOPT_Generale
        ''' <summary>
        ''' language and ColSelOrder have no initializer, so they start as Nothing rather than as a
        ''' string, and readers should allow for that.
        ''' </summary>
        Public language As String
        Public tipo_perc_pl As Integer
        Public ModoTimerStake As Boolean
        Public PLNETTO As Boolean
        Public ConfermaChiusura As Boolean
        ''' <summary>
        ''' FormulaWom, idTelegram and FavEventTypeIds are the fields here given initial values.
        ''' Those values apply to instances made with New; a serializer that bypasses constructors
        ''' leaves them at their type defaults unless the stored data supplies them.
        ''' </summary>
        Public FormulaWom As Integer = 1
        Public idTelegram As String = ""
        Public AutomazioneMessaggiErrore As Boolean
        Public NMAXmktMonitor As Integer
        ''' <summary>
        ''' The ColSelR_ flags and ColSelOrder are independent fields; nothing in this class keeps
        ''' the order string consistent with which flags are switched on.
        ''' </summary>
        Public ColSelR_EventName As Boolean
        Public ColSelR_StartTime As Boolean
        Public ColSelR_Score As Boolean
        Public ColSelR_MatchTime As Boolean
        Public ColSelR_Live As Boolean
        Public ColSelR_BT As Boolean
        Public ColSelR_OrdA As Boolean
        Public ColSelR_OrdP As Boolean
        Public ColSelR_OrdE As Boolean
        Public ColSelR_PL As Boolean
        Public ColSelR_VolAbb As Boolean
        Public ColSelR_Liq As Boolean
        Public ColSelR_NroSel As Boolean
        Public ColSelR_SF As Boolean
        Public ColSelR_QP As Boolean
        Public ColSelR_QB As Boolean
        Public ColSelR_PercBookP As Boolean
        Public ColSelR_PercBookB As Boolean
        Public ColSelOrder As String
        Public AttivaDettagliMercati As Boolean
        Public MemorizzaDatiStorici As Boolean
        Public CompattaBarraPulsanti As Boolean
        Public MostraConfermaAddMon As Boolean
        Public MostraConfermaAddPref As Boolean
        Public TabellaOverUnderCalcio As Boolean
        Public ShowLicenseReminder As Boolean

        ''' <summary>
        ''' Created empty at construction, so callers can add to it or enumerate it without a null
        ''' check; duplicates are not prevented here.
        ''' </summary>
        Public FavEventTypeIds As New List(Of String)
    End Class

    ''' <summary>
    ''' Classe che raccoglie le opzioni relative a Betfair
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()>
    Public Class clOPT_Betfair
        ''' <summary>
        ''' modoESA starts True and modoESAResubscribeIfLost starts False. These are the only
        ''' initializers in this class, so every other field begins at False, 0 or 0D.
        ''' </summary>
        Public modoESA As Boolean = True
        Public modoESAResubscribeIfLost As Boolean = False
        Public ESA_ConflateMS As Integer
        Public AttivaHeartBeat As Boolean
        Public NascondiSaldo As Boolean
        Public MostraIDUtente As Boolean
        Public AccountAutoUpdate As Boolean
        Public AccountFreq As Integer
        Public QUOTEVIRTUALIBOOK As Boolean
        Public MaxRichiesteSecNG As Integer
        Public Gestione_Sessione As Boolean
        ''' <summary>
        ''' The two update-frequency fields are Decimal while the class's other numeric settings are
        ''' Integer, so fractional values survive only here. Both start at 0D and nothing in the
        ''' class stops them from staying zero.
        ''' </summary>
        Public UPDATEBOOKFREQUENCYNG As Decimal
        Public UPDATEBOOKFREQUENCYSTREAM As Decimal
        Public RegulatorNotAvailableTrick As Boolean
        Public DefaultIntEnpoint As Integer
        Public UsaMarketVersion As Boolean

    End Class
    ''' <summary>
    ''' Classe che raccoglie le opzioni relative ai suoni
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()>
    Public Class clOPT_Suoni
        ''' <summary>
        ''' Events one to ten each have a flag suffixed MKT and one suffixed MON, followed by a
        ''' FileWav string. The two account events have a single flag each, and the goal events
        ''' seven and ten carry an extra NotClosed flag. Every FileWav path is Nothing after
        ''' construction.
        ''' </summary>
        Public Suono1_matched_MKT As Boolean
        Public Suono1_matched_MON As Boolean
        Public FileWav1 As String
        Public Suono2_placed_MKT As Boolean
        Public Suono2_placed_MON As Boolean
        Public FileWav2 As String
        Public Suono3_cancelled_MKT As Boolean
        Public Suono3_cancelled_MON As Boolean
        Public FileWav3 As String
        Public Suono4_marketsuspended_MKT As Boolean
        Public Suono4_marketsuspended_MON As Boolean
        Public FileWav4 As String
        Public Suono5_marketinplay_MKT As Boolean
        Public Suono5_marketinplay_MON As Boolean
        Public FileWav5 As String
        Public Suono6_marketclosed_MON As Boolean
        Public Suono6_marketclosed_MKT As Boolean
        Public FileWav6 As String
        Public Suono7_goal_MKT As Boolean
        Public Suono7_goal_MON As Boolean
        Public FileWav7 As String
        Public Suono7_goal_NotClosed As Boolean
        Public Suono8_partmatched_MKT As Boolean
        Public Suono8_partmatched_MON As Boolean
        Public FileWav8 As String
        Public Suono9_prossimoinizio_MKT As Boolean
        Public Suono9_prossimoinizio_MON As Boolean
        Public FileWav9 As String
        Public Suono9_UnitaMisuraTempo As modStrategie.STRTG_tipoUnitaTempo 'variabile interna
        Public Suono9_QtaTempo As Integer 'variabile interna
        Public Suono10_goalann_MKT As Boolean
        Public Suono10_goalann_MON As Boolean
        Public FileWav10 As String
        Public Suono10_goalann_NotClosed As Boolean
        Public Suono11_Account_Up As Boolean
        Public FileWav11 As String
        Public Suono12_Account_Down As Boolean
        Public FileWav12 As String
    End Class
    ''' <summary>
    ''' Classe che raccoglie le opzioni del ladder
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()>
    Public Class clOPT_Ladder
        Public VolumiPerc As Boolean
        Public GRAFICOSX As Boolean
        Public GRAFICOSX_Tipo As Integer
        Public GRAFICOSX_Time As Integer
        ''' <summary>
        ''' Together with NUMEROMAXLADDERS and VELOCITAREAZIONECLICK, this is one of the three
        ''' Integer fields in this class given an initial value: 150, 3 and 3. Every other Integer
        ''' field starts at 0.
        ''' </summary>
        Public GRAFICOSX_Spazio As Integer = 150
        Public MostraScomm As Boolean
        Public NUMEROMAXLADDERS As Integer = 3
        Public PuntaASX As Boolean
        Public ColonnaVolumiAttiva As Boolean
        Public ScommesseSuColPrezzo As Boolean
        Public TrackingMouse As Boolean
        Public Auto_Centra As Boolean
        Public Auto_Centra_Sec As Integer
        Public Auto_Centra_Dopo_Sosp As Boolean
        Public LarghCelle As Integer
        Public AltCelle As Integer
        Public ColonnaCashoutAttiva As Boolean
        Public ColonnaPIQAttiva As Boolean
        Public ShowStartingPrices As Boolean
        Public MostraSintesiSc As Boolean
        Public OrdineSelezioni As Integer
        Public GraficoBFAttivo As Boolean
        Public MostraQuotaPiazzaSL As Boolean
        Public MostraUQSInTitolo As Boolean
        Public AttivaPulsStake As Boolean
        Public MostraVolumiRecenti As Boolean
        Public MostraProgressivoBetfair As Boolean
        Public VolRecentisecondi As Integer
        Public NUMEROQUOTE_TENDENZ As Integer
        Public GRAFICO_PROB As Boolean
        Public MODOCOLORAZIONECELLEPUNTABANCA As Integer
        Public MostraUVSinRigaUQS As Boolean
        Public ShowClassicScrollBar As Boolean
        Public preselTab As Integer
        Public RealTimeChartVolumes As Boolean
        Public RealTimeChartSeconds As Integer
        Public MostraPanel1R As Boolean
        Public MostraPanel3R As Boolean
        Public Panel1ROrder As String
        ''' <summary>
        ''' Declared with an upper bound of 4, so the array has five elements, indexed 0 to 4, each
        ''' 0 after construction. Using index 5 throws IndexOutOfRangeException.
        ''' </summary>
        Public AltezzaSchede(4) As Integer
        Public VELOCITAREAZIONECLICK As Integer = 3   'decimi di secondo per cui resta evidenziata la cella cliccata sul ladder

    End Class
    ''' <summary>
    ''' Classe che raccoglie le informazioni da salvare relative ad un cambio di schema colori (modifica 04/08/2015)
    ''' </summary>
    ''' <remarks>
    ''' Brush and Pen fields hold references shared by every user of the theme. Entries taken from
    ''' Brushes, Pens or SystemBrushes are framework-owned and must not be disposed.
    ''' </remarks>
    Public Class clSchemaColori
        ''' <summary>
        ''' Unlike the option classes, this class is not marked Serializable. Many Color fields are
        ''' paired with a brush_ field that is valid only after initializeGraphicResourses has run.
        ''' That brush keeps the colour it had at that moment, even if the Color field changes
        ''' later.
        ''' </summary>
        Public txtboxFG As Color
        Public txtboxBG As Color
        Public buttonFG As Color
        Public brush_buttonFG As Brush
        Public buttonBG As Color
        Public buttonBGchecked As Color
        Public brush_buttonBGchecked As Brush

        Public genericBG As Color
        Public brush_genericBG As Brush
        Public genericFG As Color
        Public brush_genericFG As Brush
        Public genericDisabledFG As Color
        ''' <summary>
        ''' genericDisabledFGBrush, listviewTestoBrush, SfondoGraficoladder, TabControlBG,
        ''' TabControlBGSel, menuitemFGDisabled and both Pen fields are neither created nor disposed
        ''' by this class. Whoever assigns them manages their lifetime.
        ''' </summary>
        Public genericDisabledFGBrush As Brush
        Public labelBG As Color
        Public labelFG As Color
        Public brush_labelFG As Brush

        Public comboFG As Color
        Public comboBG As Color
        Public UpDownBG As Color

        Public listvwSfondo As Color
        Public brush_listvwSfondo As Brush
        Public listviewTesto As Color
        Public brush_listviewtesto As Brush
        Public listviewTestoGrayed As Color
        Public listviewSfondoIntestazione As Color
        Public brush_listviewSfondoIntestazione As Brush

        Public listvwdarkerBG As Color
        Public brush_listvwdarkerBG As Brush

        Public listvwlighterBG As Color
        Public brush_listvwlighterBG As Brush

        'color for disabled listview
        Public listvwdisabledBG As Color
        Public brush_listvwdisabledBG As Brush

        Public listvwPrecCOBG As Color
        Public listviewTestoBrush As Brush

        Public DatagridCellBG As Color
        Public brush_DataGridCellBG As Brush
        Public DatagridCellFG As Color

        Public SfondoCelleLadder As Color
        Public brush_SfondoCelleLadder As Brush
        Public SfondoGraficoladder As Brush
        'colori listview colonne singole scommesse
        Public testoLVblu As Color
        Public brush_testoLVblu As Brush
        Public testoLVverde As Color
        Public brush_testoLVverde As Brush
        Public testoLVrosso As Color
        Public brush_testoLVrosso As Brush

        Public testoLVrossoScuro As Color
        Public treeviewBG As Color
        Public treeviewFG As Color
        'colore callout toolstrip
        Public StatusStripBG As Color

        Public TabControlBG As Brush
        Public TabControlBGSel As Brush
        'colore di backgound pagine TAb control
        Public tabPagesBG As Color
        Public brush_tabPagesBG As Brush
        'colori menu items
        Public menuItemBG As Color
        Public brush_menuItemBG As Brush
        Public menuItemFG As Color
        Public menuitemFGDisabled As Brush
        Public menuItemSeparator As Pen
        'colori griglia strumenti
        Public pennaGriglia As Pen

        ''' <summary>
        ''' Builds a new SolidBrush from the current value of each Color that has a brush_
        ''' counterpart, eighteen in all. For example, if genericFG is Color.White when this runs,
        ''' brush_genericFG keeps painting white after genericFG is set to Color.Black, until this
        ''' method runs again. Call disposeGraphicResourses before calling this again so the
        ''' previous brushes are released.
        ''' </summary>
        Public Sub initializeGraphicResourses()
            brush_listvwdarkerBG = New SolidBrush(listvwdarkerBG)
            brush_genericFG = New SolidBrush(genericFG)
            brush_genericBG = New SolidBrush(genericBG)
            brush_DataGridCellBG = New SolidBrush(DatagridCellBG)
            brush_listvwlighterBG = New SolidBrush(listvwlighterBG)
            brush_listvwdisabledBG = New SolidBrush(listvwdisabledBG)
            brush_labelFG = New SolidBrush(labelFG)
            brush_SfondoCelleLadder = New SolidBrush(SfondoCelleLadder)
            brush_listviewSfondoIntestazione = New SolidBrush(listviewSfondoIntestazione)
            brush_menuItemBG = New SolidBrush(menuItemBG)
            brush_listviewtesto = New SolidBrush(listviewTesto)
            brush_buttonBGchecked = New SolidBrush(buttonBGchecked)
            brush_buttonFG = New SolidBrush(buttonFG)
            brush_testoLVblu = New SolidBrush(testoLVblu)
            brush_listvwSfondo = New SolidBrush(listvwSfondo)
            brush_testoLVverde = New SolidBrush(testoLVverde)
            brush_testoLVrosso = New SolidBrush(testoLVrosso)

            ' tabPagesBG is the last brush built here; TabControlBG and TabControlBGSel are
            ' separate Brush fields that this method does not derive from any Color.
            brush_tabPagesBG = New SolidBrush(tabPagesBG)

        End Sub

        ''' <summary>
        ''' Releases the same eighteen brushes the initializer creates and skips any that are still
        ''' Nothing, so it can run before the first initialization. The fields are not reset, so
        ''' they point at disposed brushes until initializeGraphicResourses runs again. Painting
        ''' with one in between raises an exception.
        ''' </summary>
        Public Sub disposeGraphicResourses()
            If brush_listvwdarkerBG IsNot Nothing Then brush_listvwdarkerBG.Dispose()
            If brush_genericFG IsNot Nothing Then brush_genericFG.Dispose()
            If brush_genericBG IsNot Nothing Then brush_genericBG.Dispose()
            If brush_DataGridCellBG IsNot Nothing Then brush_DataGridCellBG.Dispose()
            If brush_listvwlighterBG IsNot Nothing Then brush_listvwlighterBG.Dispose()
            If brush_listvwdisabledBG IsNot Nothing Then brush_listvwdisabledBG.Dispose()
            If brush_labelFG IsNot Nothing Then brush_labelFG.Dispose()
            If brush_SfondoCelleLadder IsNot Nothing Then brush_SfondoCelleLadder.Dispose()
            If brush_listviewSfondoIntestazione IsNot Nothing Then brush_listviewSfondoIntestazione.Dispose()

            If brush_menuItemBG IsNot Nothing Then brush_menuItemBG.Dispose()
            If brush_listviewtesto IsNot Nothing Then brush_listviewtesto.Dispose()
            If brush_buttonBGchecked IsNot Nothing Then brush_buttonBGchecked.Dispose()
            If brush_buttonFG IsNot Nothing Then brush_buttonFG.Dispose()
            If brush_testoLVblu IsNot Nothing Then brush_testoLVblu.Dispose()
            If brush_listvwSfondo IsNot Nothing Then brush_listvwSfondo.Dispose()
            If brush_testoLVverde IsNot Nothing Then brush_testoLVverde.Dispose()
            If brush_testoLVrosso IsNot Nothing Then brush_testoLVrosso.Dispose()

            If brush_tabPagesBG IsNot Nothing Then brush_tabPagesBG.Dispose()

        End Sub

    End Class

End Module
