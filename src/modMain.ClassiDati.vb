Partial Public Module modMain

    '''''''''''''''''''''classe che si occupa lel caricamento dei gagliardetti'''''''''''''''
    Partial Class clGaglEventoCalcio

        ''' <summary>
        ''' Criterio per ListaBTRis.Find: il risultato live di questo evento.
        ''' </summary>
        Private Function FindByeventIDeMarketType(ris As mod_RisultatiBT.cls_BTRis) As Boolean
            Return ris.idevento = eventId
        End Function

        ''' <summary>
        ''' Fills imageaway and imagehome from the badge URLs of the first ListaBTRis item matched
        ''' by FindByeventIDeMarketType. If no item matches, both images stay as they are.
        ''' </summary>
        Public Async Function caricaIMGgagliardetti() As Task
            Dim imgBT As mod_RisultatiBT.cls_BTRis = ListaBTRis.Find(AddressOf FindByeventIDeMarketType)
            If imgBT Is Nothing Then Exit Function
            ' The away badge is downloaded only when its URL is non-empty and no image is loaded
            ' yet. A later call therefore never replaces an image that is already set.
            If (imgBT.urlgagliardettoa IsNot Nothing) AndAlso (imgBT.urlgagliardettoa.Length > 0) AndAlso (imageaway Is Nothing) Then
                ' Any download or decode error is swallowed, which leaves imageaway as Nothing, so
                ' the next call tries again.
                Try
                    Using client As New System.Net.Http.HttpClient()
                        'lo scarica solo se ce in url
                        Using s = Await client.GetStreamAsync(imgBT.urlgagliardettoa)
                            Using img = Image.FromStream(s)
                                imageaway = New Bitmap(img)
                            End Using
                        End Using
                    End Using
                Catch ex As Exception

                End Try
            End If
            ' This is the same rule for the home badge. It runs after the away download has
            ' finished, so a failure on one side never stops the other.
            If (imgBT.urlgagliardettoh IsNot Nothing) AndAlso (imgBT.urlgagliardettoh.Length > 0) AndAlso (imagehome Is Nothing) Then
                Try
                    Using client As New System.Net.Http.HttpClient()
                        'lo scarica solo se ce in url
                        Using s = Await client.GetStreamAsync(imgBT.urlgagliardettoh)
                            Using img = Image.FromStream(s)
                                imagehome = New Bitmap(img)
                            End Using
                        End Using
                    End Using
                Catch ex As Exception

                End Try
            End If
        End Function

    End Class

    ''' <summary>
    ''' informazioni sullo storico di un runner
    ''' </summary>
    Public Class clHistoryRunnerData
        ''' <summary>
        ''' Every series below has numerovalori elements once Addvalore has been called. Before the
        ''' first call all the arrays are Nothing.
        ''' </summary>
        Public numerovalori As Long
        Public lastprices() As Double
        Public batb() As Double
        Public batl() As Double
        Public woms() As Double
        Public cumvolumes() As Double
        Public istvolumes() As Double
        Public datix() As Double

        ''' <summary>
        ''' Appends one sample to every series. All eight arrays are resized together, so they
        ''' always have numerovalori elements and index i refers to the same instant in each. Each
        ''' call reallocates and copies every array, so the cost grows with the length of the
        ''' history.
        ''' </summary>
        Public Sub Addvalore(questadata As Date, lp As Double, batb_val As Double, batl_val As Double, wom_val As Double, volume As Double)
            numerovalori += 1
            ReDim Preserve datix(numerovalori - 1)
            ReDim Preserve lastprices(numerovalori - 1)
            ReDim Preserve batb(numerovalori - 1)
            ReDim Preserve batl(numerovalori - 1)
            ReDim Preserve woms(numerovalori - 1)
            ReDim Preserve cumvolumes(numerovalori - 1)
            ReDim Preserve istvolumes(numerovalori - 1)
            ' A price of zero or below is stored as NaN rather than 0, so the chart leaves a gap
            ' there instead of a drop to zero. The same applies to batb, batl and woms below.
            lastprices(numerovalori - 1) = IIf(lp > 0, lp, Double.NaN)
            batb(numerovalori - 1) = IIf(batb_val > 0, batb_val, Double.NaN)
            batl(numerovalori - 1) = IIf(batl_val > 0, batl_val, Double.NaN)
            woms(numerovalori - 1) = IIf(wom_val > 0, wom_val, Double.NaN)
            cumvolumes(numerovalori - 1) = volume
            If numerovalori > 1 Then
                ' The volume argument is cumulative, and the per-sample volume is its difference
                ' from the previous sample. For example, cumulative volumes 100, 150 and 180 give
                ' 0, 50 and 30. A cumulative value lower than the previous one gives a negative
                ' entry.
                istvolumes(numerovalori - 1) = volume - cumvolumes(numerovalori - 2)
            Else
                ' The first sample has no earlier total to subtract from, so its instantaneous
                ' volume is 0 rather than the whole cumulative volume.
                istvolumes(numerovalori - 1) = 0
            End If
            ' The time is stored as an OLE Automation date (days as a Double), the same X unit as
            ' the other series, so they can be plotted directly against datix.
            datix(numerovalori - 1) = questadata.ToOADate
        End Sub
    End Class

    Public Class clHistoryMarketData
        ''' <summary>
        ''' Before the first Addvalore call the arrays are Nothing and numerovalori is 0.
        ''' </summary>
        Public numerovalori As Long
        Public percpunta() As Double
        Public percbanca() As Double
        Public datix() As Double

        ''' <summary>
        ''' Keeps the three arrays the same length as numerovalori. Unlike the runner history, zero
        ''' or negative percentages are stored as they are, not turned into NaN.
        ''' </summary>
        Public Sub Addvalore(questadata As Date, percp As Double, percb As Double)
            numerovalori += 1
            ReDim Preserve datix(numerovalori - 1)
            ReDim Preserve percpunta(numerovalori - 1)
            ReDim Preserve percbanca(numerovalori - 1)
            percpunta(numerovalori - 1) = percp
            percbanca(numerovalori - 1) = percb
            datix(numerovalori - 1) = questadata.ToOADate
        End Sub
    End Class

    ''' <summary>
    ''' configurazione del monitor
    ''' </summary>
    <System.Serializable()>
    Public Class cl_Configurazione_Monitor

        Public nome As String
        Public listaColVis As New List(Of String)
        Public titoloFormula1 As String
        Public titoloFormula2 As String
        Public titoloFormula3 As String
        Public formule As New List(Of cl_FormulaMonitor)
        ''' <summary>
        ''' Each new instance gets its own id from staccaID when it is created.
        ''' </summary>
        Public id As String = staccaID()

    End Class

    ''' <summary>
    ''' formuala del monitor
    ''' </summary>
    <System.Serializable()>
    Public Class cl_FormulaMonitor
        ''' <summary>
        ''' Links a formula to a monitor column and a market type.
        ''' </summary>
        Public colonna As Integer
        Public formula As String
        Public tipomercato As String
    End Class

    ''' <summary>
    ''' A single line of the market log. BetIdBF and DataOraDiConferma belong to the exchange bet
    ''' that the line refers to.
    ''' </summary>
    Public Class cl_ElementoLogMercato
        Public idOperazione As String
        Public data As DateTime
        Public descrizione As String
        Public coloreTesto As Color
        Public BetIdBF As String
        Public DataOraDiConferma As DateTime
        Public tagDescrittivo As String
    End Class

    ''' <summary>
    ''' classe relativa al runner
    ''' </summary>
    Public Class clBT_Runner
        Public selectionId As Long
        Public handicap As Double
        Public selectionNameWH As String    'nome senza handicap
        Public idB0SuMarketBook As Integer
        Public idB0SuMarketCat As Integer
        Public ATLSimul As List(Of PriceSize) 'pennellate sul bookraccolte dalle ultime 330 msec
        Public ATBSimul As List(Of PriceSize) 'pennellate sul bookraccolte dalle ultime 330 msec
        Public BestAvToBack As Decimal  'miglior prezzo disponibile da potere andare a prendere in BACK
        Public BestAvToLay As Decimal
        Public TOTVAvtoBack As Decimal  'totale disponibile correntemente in back considerando tutti i validi indipendentemente dal prezzo
        Public TOTVAvtoLay As Decimal
        Public PosSelezioneQP As Integer
        Public PosSelezioneQB As Integer
        ''' <summary>
        ''' posizione all'interno del dictionary della selezione voto
        ''' </summary>
        Public PosSelezione_V As Integer
        ''' <summary>
        ''' identifica la posizione del campo UQS nel dictionary dei dati addizionali
        ''' </summary>
        Public PosSelezione_UQS As Integer
        ''' <summary>
        ''' identifica la posizione del campo SaddleClothN nel dictionary dei dati addizionali.
        ''' Il dato viene passato per l'api betfair streaming solo se ESAClient è stato modificato
        ''' </summary>
        Public PosSelezione_SaddleClothN As Integer
        ''' <summary>
        ''' identifica la posizione del campo StallN nel dictionary dei dati addizionali.
        ''' Il dato viene passato per l'api betfair streaming solo se ESAClient è stato modificato
        ''' </summary>
        Public PosSelezione_StallN As Integer
        ''' <summary>
        ''' identifica la posizione del campo PL nel dictionary dei dati addizionali
        ''' </summary>
        Public PosSelezione_PL As Integer

        Public ImportoTotaleOrdiniBRim As Decimal  'totale in puntate di scommesse in back accettate ancora valide
        Public ImportoTotaleOrdiniBExec As Decimal
        Public ImportoTotaleOrdiniLRim As Decimal
        Public ImportoTotaleOrdiniLExec As Decimal
        Public ExecBStakeXAvgP As Decimal ' = media ponderata dello stake eseguito in BACK... prezzo medio
        Public ExecLStakeXAvgP As Decimal
        Public BestRowToBack As Long  'numero della migliore riga modificata
        Public BestRowToLay As Long
        Public totaleavtobackPRIME As Decimal  'totale disponibile all'inizio nelle prime 3 righe in back (usato per dimensionare le scommesse)
        Public totaleavtolayPRIME As Decimal

        Public DateTimeLastParzAbb As Date = Date.MinValue
        Public DateTimeLastTotAbb As Date = Date.MinValue
        Public PriceLastAbb As Decimal = 0
        Public WOM As Decimal = 0  'worth of money ... quanto vale un nostro soldo oggi a pari profitto (wom=matchedB/(matchedB+(matchedL/L)))
        Public LastTradedAmount As Decimal  'incremento nelle ultime negoziature rispetto al valore precedente
        Public ActualTradedAmount As Decimal 'nel momento attuale il runner su TOTALMATCHED quanto segna
        Public ThisTradedAmount As Decimal  'incremento nella quantità negoziata in questa ondata
        ''' <summary>
        ''' P&L vero alla chiusura del mercato senza la deduzione delle spese... per avere la perdita o il guadagno finale con le spese moltiplicare per percentuale market fee
        ''' </summary>
        Public MKT_Chiuso_PL_Lordo As Decimal 'tiene traccia del PL alla fine del mercato
        Public RIGAMAX As Long = 350  'indica l'ultima riga in cui vi è una quantità disponibile maggiore di zero (da eliminare)
        ''' <summary>
        ''' Starts at -1, which is outside the valid row range 0..349.
        ''' </summary>
        Public RIGAMIN As Long = -1
        Public RIGAVOLMAX As Integer
        Public VolumeMax As Decimal
        Public TotalMatched As Decimal 'quantità negoziata totale sul runner
        Public NroScAbbinateTotalmente As Integer = 0  'numero di scommesse abbinate totalmente
        Public NroScAbbinateTotalmente_P As Integer = 0  'numero di scommesse abbinate in PUNTATA totalmente
        Public NroScAbbinateTotalmente_B As Integer = 0  'numero di scommesse abbinate in BACK totalmente
        Public NroScAbbinateParzialmente As Integer = 0
        Public NroScAbbinateParzialmente_P As Integer = 0  'numero di scommesse abbinate in PUNTATA parzialmente
        Public NroScAbbinateParzialmente_B As Integer = 0  'numero di scommesse abbinate in BACK parzialmente
        Public NroScNonAbbinate As Integer = 0
        Public NroScNonAbbinate_P As Integer = 0  'numero di scommesse non abbinate in PUNTATA 
        Public NroScNonAbbinate_B As Integer = 0  'numero di number di scommesse non abbinate in BACK 
        ''' <summary>
        ''' Starting at 10000 lets the first traded price, which is lower, replace it as the
        ''' minimum.
        ''' </summary>
        Public minTradedPrice As Decimal = 10000  'minimo prezzo negoziato sul runner
        Public maxTradedPrice As Decimal         'massimo prezzo negoziato sul runner
        Public minTradedPriceTime As Date = Date.MinValue   'tempo in cui è stato trovato il minimo
        Public maxTradedPriceTime As Date = Date.MaxValue  'tempo in cui è stato trovato il massimo
        Public LastTradeTime As Date = Date.MinValue       'tempo in cui è stata negoziata l'ultima scommessa
        Public LastTradedSide As modStrategie.STRTG_tipoLato 'lato a cui è stata negoziata l'utlima scommessa
        Public PLSeVince As Decimal = 0.0 'stima del profitto in prospettiva nel caso dovesse vincere la cavalla in modo netto
        Public PLSeVinceMin As Decimal = 0.0 'stima del profitto minimo possibile in prospettiva nel caso dovesse vincere la cavalla in modo netto
        ''' <summary>
        ''' esito L prevedibile massimo al momento... tiene conto di tutte le scommesse effettuate fino ad ora e dei lati su cui sono state effettuate
        ''' </summary>
        Public PREV_esitoLMaxCompleto As Decimal = 0
        ''' <summary>
        ''' esito L prevedibile minimoal momento... tiene conto di tutte le scommesse effettuate fino ad ora e dei lati su cui sono state effettuate
        ''' </summary>
        Public PREV_esitoLMinCompleto As Decimal
        ''' <summary>
        ''' esito L prevedibile massimo al momento... che si ottiene dalla prossima scommessa effettuata
        ''' </summary>
        Public PREV_esitoLMaxThisBet As Decimal
        ''' <summary>
        ''' esito L prevedibile minimo al momento... che si ottiene dalla prossima scommessa effettuata
        ''' </summary>
        Public PREV_esitoLMinThisBet As Decimal
        ''' <summary>
        ''' Has three elements, indices 0 to 2.
        ''' </summary>
        Public FLUSSICASHOUT(2) As Decimal
        Public StartingBATB As Decimal = 0  'stake inziale da utilizzare per le scommesse in auto back
        Public StartingBATL As Decimal = 0  'stake inziale da utilizzare per le scommesse in auto back
        Public MaxAvailabletoBack As Decimal = 0 'conserva la migliore quota disponibile in back e quanto disponibile alla quota
        Public MaxAvailabletoLay As Decimal = 0 'conserva la migliore quota disponibile in lay e quanto disponibile alla quota
        ''' <summary>
        ''' indica se è attivo un auto cashout che tiene conto delle ultime scommesse inviate al runner
        ''' </summary>
        Public CashoutSELautomaticoON As Boolean
        ''' <summary>
        ''' indica se è attivo un auto cashout che tiene conto delle ultime scommesse inviate al runner
        ''' </summary>
        Public CashoutSELautomaticoNetto As Boolean
        Public CashoutSELautomaticoVAL As Decimal = 0
        Public CashoutSELautomaticoCancella As Boolean
        Public CashoutSELautomaticoDisattivaSosp As Boolean
        ''' <summary>
        ''' cashotu disponibile
        ''' </summary>
        Public CASHOUTDISPONIBILE As clCashout
        Public lastpriceVarPerc As Decimal   'last price variato in percentuale rispetto al precedente
        Public lastpriceVarTicks As Integer  'last price variato in ticks rispetto al precedente
        Public LastPricePrec As Decimal = 0   'valore dell'ultimo prezzo al ciclo precedente (serve per gestire gli ordini abbinati a prezzi precedenti)
        Public PrecTotalMatched As Decimal = 0 'registra il totalmaTCHED PRECEDENTE PER DETERMINARE LE quote abbinate costituenti il grafico   
        ''' <summary>
        ''' Starts at -1, which is a value no real matched total can have.
        ''' </summary>
        Public Prec_abbinate_runner_grafico As Decimal = -1   'registra il totalmatched delle quote abbinate del runner nel ciclo precedente (è sempre una media ponderata)
        Public MaxPuntoGrafico As Decimal = 0                'coordinata massima in y delle quote abbinate del runner nel grafico prezzi
        ''' <summary>
        ''' Starting at 10000 lets the first plotted point become the minimum. MaxPuntoGrafico
        ''' starts at 0 for the same reason in the other direction.
        ''' </summary>
        Public MinPuntoGrafico As Decimal = 10000
        Public TIMERS_NROAttiviBack As Integer = 0  'numero di timers di scommesse attivi in back
        Public TIMERS_NROAttiviLay As Integer = 0  'numero di timers di scommesse attivi in lay
        '''''''valori della mappa,la mappa viene popolata con le Map_OrdiniB dopo il verificamercatoaperto, sulla base delle quote ed esclusivamente alla creazione di un runnner
        Public Map_OrdiniB(349) As Decimal   'prezzo corrispondente alla riga x
        Public Map_OrdiniL(349) As Decimal   'prezzo corrispondente alla riga x
        Public Map_OrdiniBQ(349) As Integer 'quantità ordini BACK alla riga x
        Public Map_OrdiniLQ(349) As Integer 'quantità ordini LAY alla riga x
        Public Map_OrdiniB_Mant(349) As Integer  'flag che indica se occorre mantenere l'ultima quantità visibile
        Public Map_OrdiniL_Mant(349) As Integer  'flag che indica se occorre mantenere l'ultima quantità visibile
        Public MappaTimersB(349) As Integer  'numero di timers attivi alla riga x
        Public MappaTimersL(349) As Integer  'numero di timers attivi alla riga x
        Public MappaPendingB(349) As Decimal   'Per ciascuna riga indica quanto stake vi è nella coda delle scommesse pendenti in back
        Public MappaPendingBQ(349) As Integer  'Per ciascuna riga indica quante scommesse vi sono nella coda delle scommesse pendenti in back
        Public MappaPendingL(349) As Decimal   'Per ciascuna riga indica quanto stake vi è nella coda delle scommesse pendenti in lay
        Public MappaPendingLQ(349) As Integer   'Per ciascuna riga indica quante  scommesse vi sono nella coda delle scommesse pendenti in lay
        Public MappaSL_B(349) As Decimal   'Per ciascuna riga indica quanto stake vi è nella coda SL delle scommesse pendenti in back 
        Public MappaSL_L(349) As Decimal   'Per ciascuna riga indica quanto stake vi è nella coda SL delle scommesse pendenti in lay  
        Public MappaPEx_B(349) As Decimal   'Per ciascuna riga indica quanto stake vi è nella coda PEx delle scommesse pendenti in back 
        Public MappaPEx_L(349) As Decimal   'Per ciascuna riga indica quanto stake vi è nella coda PEx delle scommesse pendenti in lay  
        Public MappaSL_BQ(349) As Integer   'Per ciascuna riga indica quante scommesse vi sono nella coda SL delle scommesse pendenti in back 
        Public MappaSC_BQ(349) As Integer   'Per ciascuna riga indica quante scommesse vi sono nella coda SC delle scommesse pendenti in back
        Public MappaSL_LQ(349) As Integer   'Per ciascuna riga indica quante scommesse vi sono nella coda SL delle scommesse pendenti in lay
        Public MappaSC_LQ(349) As Integer   'Per ciascuna riga indica quante scommesse vi sono nella coda SC delle scommesse pendenti in lay
        Public MappaPEx_BQ(349) As Integer   'Per ciascuna riga indica quante scommesse vi sono nella coda PEx delle scommesse pendenti in back
        Public MappaPEx_LQ(349) As Integer   'Per ciascuna riga indica quante scommesse vi sono nella coda PEx delle scommesse pendenti in lay

        Public availabletoback(349) As Decimal  'per ciascun livello di prezzo corrisponde il totale disponibile da mettere in back 
        Public availabletolay(349) As Decimal  'per ciascun livello di prezzo corrispone il totale disponibile da mettere in lay
        Public migliori3RigheBack As List(Of Long)  'le migliori 3 righe con totale stake maggiore 
        Public migliori3RigheLay As List(Of Long)  'le migliori 3 righe con totale stake maggiore 
        Public Volumi(349) As Decimal
        Public VolumiPrec(349) As Decimal
        Public VR As gestoreVolumiRec
        Public PIQ(349) As Decimal
        ''' <summary>
        ''' Has 201 elements, indices 0 to 200.
        ''' </summary>
        Public QuotePredictor(200) As Decimal
        Public puntigrafico As List(Of PuntoGrafico)
        Public OrdiniSIMULAZIONE As List(Of BookOrder)
        Public OrdiniPrec As List(Of BookOrder)
        Public listaOHLC As List(Of BT_OHLC)
        Public listaVolumiOHLC As List(Of Double)
        Public Runner_Stored_Values As List(Of modStrategie.clBT_StoredValue)
        Public listapins As List(Of cl_pin)
        '''''''''''''''parametri per la visualizzazione
        Public EVIDENZIA_Attivo As Boolean                ' indica se evidenziare la riga 
        Public EVIDENZIA_Brush As Brush                   'colore
        Public EVIDENZIA_Data As Date                     'data del brush usata come riferimento per la dissolvenza
        Public EVIDENZIA_DURATASEC As Integer             'valore del brush usata come riferimento per la dissolvenza
        '''''''''''''''''''''''''
        Public SCN_Sfondo As Brush
        Public SCN_Bordo As Pen

        ''' <summary>
        ''' The field initializers run before this constructor, so RIGAMAX ends up at -1 here and
        ''' not at 350. It stays -1 until a row is set.
        ''' </summary>
        Sub New()
            ' -1 in both positions means no index has been assigned yet.
            idB0SuMarketBook = -1
            idB0SuMarketCat = -1
            RIGAMAX = -1
            ' Every list is created here so callers can add to it without a null check. OrdiniPrec
            ' and CASHOUTDISPONIBILE are not created here and stay Nothing until they are
            ' assigned.
            puntigrafico = New List(Of PuntoGrafico)
            OrdiniSIMULAZIONE = New List(Of BookOrder)
            listaOHLC = New List(Of BT_OHLC)
            listaVolumiOHLC = New List(Of Double)
            ' The starting auto cash-out value comes from the options when the runner is created.
            ' Later changes to the option do not reach runners that already exist.
            CashoutSELautomaticoVAL = modOpzioni.BTOptions.CashOut.ValoreDefaultCashOutSelezione
            ATLSimul = New List(Of PriceSize)
            ATBSimul = New List(Of PriceSize)
            migliori3RigheBack = New List(Of Long)
            migliori3RigheLay = New List(Of Long)
            Runner_Stored_Values = New List(Of modStrategie.clBT_StoredValue)
            listapins = New List(Of cl_pin)
            VR = New gestoreVolumiRec
        End Sub

    End Class

    ''' <summary>
    ''' tipologia di filtro, serve a stabilire quali mercati visualizzare e quali non visualizzare
    ''' </summary>
    <System.Serializable()>
    Public Class clFiltroMercati
        Implements System.ICloneable
        ''' <summary>
        ''' A new filter receives a fresh id. A clone made through Clone keeps the source's id
        ''' instead.
        ''' </summary>
        Public id As String = staccaID()
        Public nomeFiltro As String
        Public tiposport As String
        Public listanazioni As New List(Of String)
        Public listacompetizioni As New List(Of String)
        Public listamarkettypes As New List(Of String)
        Public listabetdelaymodels As New List(Of String)
        Public listaRaceTypes As New List(Of String)
        Public attivafiltrodate As Boolean
        Public tipoorario As Integer '0= Ultimi 30 minuti, 1=ultima ora, 2 = ultimo periodo, 3= oggi, 4= oltre
        Public ingioco As Integer   '0 = tutti, 1 = solo live, 2 = solo non live
        Public miescommesse As Boolean  ' indica se vi sono crittografie
        Public segnali As Boolean    ' indica se vi sono segnali
        Public operativita As Integer 'indica se mercati aperti o mercati chiusi o non si vuole tenere conto dell'operatività (-1 chiusi, 0 tutti, 1 Aperti)
        Public inordineabb As Boolean 'indica se ordinare per commesse abbinate
        Public nomeevento As String  'indica il nome dell'evento
        Public minimoabb As Decimal 'indica se ci deve essere un minimo abbinato
        Public liveVideo As Boolean  'indica se è attivo un live
        Public listaFiltriSelezioni As New List(Of clFiltroSelezioni)
        ''' <summary>
        ''' This counter is kept separately from listaFiltriSelezioni.Count. Nothing in this class
        ''' keeps the two equal.
        ''' </summary>
        Public contatoreFiltriSelezioni As Long = 0  'indica quante selezioni ci sono nel filtro
        Public BSP As Integer '0 = no filtro, 1=solo mercati in cui sono disponibili... 0 = solo mercati BSP 
        Public operatorelogicofiltrisel As Integer   'ogni volta che vi è un elemento nella lista mette in and o in or o in xor

        'Un controllo del tipo AND mostrerà solamente i mercati che soddisfano il controllo (cioè mercati che soddisfano incessantemente tutti i criteri inseriti nel filtro).
        'Un controllo effettuato tramite la funzione OR mostrerà tutti i mercati che indifferentemente soddisfano almeno uno dei separati criteri nel filtro.
        'Un controllo effettuato tramite la funzione XOR mostrerà tutti i mercati che soddisfano un solo criterio dell’insieme utilizzato nel filtro.

        Public Function Clone() As Object Implements System.ICloneable.Clone
            ' This is a deep copy made through a JSON round trip, so the lists in the copy,
            ' including listaFiltriSelezioni, are new objects and are not shared with the
            ' original. The id is carried over, so the copy has the same id as the source. If
            ' serialization or deserialization throws, the exception is swallowed and Clone
            ' returns Nothing.
            Try
                Dim MyTesto As String = Newtonsoft.Json.JsonConvert.SerializeObject(Me)

                Dim myobj As clFiltroMercati = New clFiltroMercati
                myobj = Newtonsoft.Json.JsonConvert.DeserializeObject(Of clFiltroMercati)(MyTesto)
                Return myobj

            Catch ex As Exception

            End Try

        End Function

    End Class

    ''' <summary>
    ''' serve per tenere traccia dei filtri per selezioni ossia i filtri che filtrano i mercati in base alla presenza in mercato di selezioni che rispondono determinati valori
    ''' </summary>
    <System.Serializable()>
    Public Class clFiltroSelezioni
        Implements System.ICloneable
        Public id As String = staccaID()
        Public nome As String
        Public SEL_sceltaSelezione As FiltroSel_TipoSelezione
        ''' <summary>
        ''' The default position is 1.
        ''' </summary>
        Public SEL_valorepos As Integer = 1
        Public SEL_nomecontiene As String
        Public SEL_invertipos As Boolean
        ''''''''''''''''''''''''''''''''''''''''''''''''''''
        Public bAVTOBACK As Boolean
        Public minAVTOBACK As Decimal
        Public maxAVTOBACK As Decimal
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Public bAVTOLAY As Boolean
        Public minAVTOLAY As Decimal
        Public maxAVTOLAY As Decimal
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Public bLTP As Boolean
        Public minLTP As Decimal
        Public maxLTP As Decimal
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Public bAbbinate As Boolean
        ''' <summary>
        ''' The default range runs from 0 to 100000000.
        ''' </summary>
        Public minAbbinate As Decimal = 0
        Public maxAbbinate As Decimal = 100000000
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Public nega As Boolean

        ''' <summary>
        ''' This is a shallow copy: value fields and strings are copied, while any reference-type
        ''' field still points to the same object as the original. The id is copied as well, so the
        ''' clone keeps the original's id.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Return Me.MemberwiseClone()
        End Function
    End Class

    ''' <summary>
    ''' informazioni sul marker del cronologia mercato
    ''' </summary>
    <System.Serializable()>
    Public Class cl_TradescropeMarker
        ''' <summary>
        ''' A marker on the market history chart, placed at a price with a percentage, a colour and
        ''' a market type.
        ''' </summary>
        Public quota As Decimal
        Public percent As Decimal
        Public colore As Color
        Public tipomercato As String
    End Class

    ''' <summary>
    ''' contiene il dato di prezzo OHLC
    ''' </summary>
    Public Class BT_OHLC
        Implements ScottPlot.IOHLC
        Private m_open As Double
        Public Property Open As Double Implements ScottPlot.IOHLC.Open
            Get
                Return m_open
            End Get
            Set(value As Double)
                m_open = value
            End Set
        End Property
        Private m_high As Double
        Public Property High As Double Implements ScottPlot.IOHLC.High
            Get
                Return m_high
            End Get
            Set(value As Double)
                m_high = value
            End Set
        End Property
        Private m_close As Double
        ''' <summary>
        ''' The backing fields are declared in a different order from the properties. Each property
        ''' still reads and writes its own field, so Low uses m_low and Close uses m_close.
        ''' </summary>
        Public Property Low As Double Implements ScottPlot.IOHLC.Low
            Get
                Return m_low
            End Get
            Set(value As Double)
                m_low = value
            End Set
        End Property
        Private m_low As Double
        Public Property Close As Double Implements ScottPlot.IOHLC.Close
            Get
                Return m_close
            End Get
            Set(value As Double)
                m_close = value
            End Set
        End Property
        Private m_datetime As DateTime
        Public Property DateTime As DateTime Implements ScottPlot.IOHLC.DateTime
            Get
                Return m_datetime
            End Get
            Set(value As DateTime)
                m_datetime = value
            End Set
        End Property
        Private m_timespan As TimeSpan
        Public Property TimeSpan As TimeSpan Implements ScottPlot.IOHLC.TimeSpan
            Get
                Return m_timespan
            End Get
            Set(value As TimeSpan)
                m_timespan = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' è utilizzata per tagggare il contenutp combo con un prodotto simile al Tag
    ''' </summary>
    Public Class ElementoComboConTag


        ''' <summary>
        ''' The combo displays Description and keeps idSelezione as the value of the item. The
        ''' constructor sets both.
        ''' </summary>
        Private m_descrizione As String
        Public Property Description() As String
            Get
                Return m_descrizione
            End Get
            Set(value As String)
                m_descrizione = value
            End Set
        End Property

        Private m_id As String
        Public Property idSelezione() As String
            Get
                Return m_id
            End Get
            Set(value As String)
                m_id = value
            End Set
        End Property

        Sub New(desc As String, idselezione As String)
            Me.m_descrizione = desc
            Me.m_id = idselezione
        End Sub
    End Class

    ''' <summary>
    ''' è utilizzata per tagggare il contenutp combo con un prodotto simile al Tag.
    ''' il tag è associato ad un oggetto che può contenere qualsiasi valore
    ''' </summary>
    Public Class ElementoComboConTagOggetto
        Private m_descrizione As String
        Public Property Description() As String
            Get
                Return m_descrizione
            End Get
            Set(value As String)
                m_descrizione = value
            End Set
        End Property

        ''' <summary>
        ''' The tag is an Object, so reading it back needs a cast to whatever type was stored.
        ''' </summary>
        Private m_id As Object
        Public Property idSelezione() As Object
            Get
                Return m_id
            End Get
            Set(value As Object)
                m_id = value
            End Set
        End Property

        Sub New(desc As String, idselezione As Object)
            Me.m_descrizione = desc
            Me.m_id = idselezione
        End Sub
    End Class

    ''' <summary>
    ''' contiene le informazioni relative al cashout
    ''' </summary>
    Public Class clCashout
        Public iBTR As Integer 'indice del cavallo su cui inviare l'ordine
        Public lato As ModApiBetfair.Side 'indica il lato su cui va inserita la scommessa
        Public stake As Decimal 'importo su cui effettuare la scommessa
        Public quota As Decimal  'quota su cui effettuare la scommessa
        Public valoreCashOut As Decimal
        Public f1 As Decimal 'da utilizzare in market su
        Public f2 As Decimal
        Public f1Aggiuntivo As Decimal 'cashout che trova profitto minimo se vince sui runner diversi dal cavallo
        Public f2Aggiuntivo As Decimal 'cashout che trova profitto minimo se vince sui runner diversi dal cavallo
        ''' <summary>
        ''' Starts as Nessuno, so a cash-out that is never evaluated reports no error.
        ''' </summary>
        Public errore As BTErrorCode = BTErrorCode.Nessuno
    End Class

    ''' <summary>
    ''' informazioni necessarie per potere ripetere una scommessa in caso di bet non abbinata
    ''' </summary>
    Public Class clScommessaDaRipetere
        Public idOrdine As String 'indica l'id dell'ordine con cui è collegta la scommessa da ripetere
        Public idTrigger As String  'contiene l'id della scommessa che ha riempito la coda delle scommesse sullo stesso scheduler quando si entra nella logica gerarchica
        Public RipetizioniRichieste As Integer  'indica quante volte occorre ripetere la scommessa
        ''' <summary>
        ''' Counts up toward RipetizioniRequested. Both values are plain counters and are not
        ''' checked against each other here.
        ''' </summary>
        Public RipetizioniEseguite As Integer 'indica quante ripetizioni sono gia state eseguite
        Public sizeScommessa As Decimal     'stake scommessa da ripretere
        Public quotaScommessa As Decimal    'quota scommessa da ripetere
        Public lato As ModApiBetfair.Side
        Public iBTR As Integer
        Public persistenza As ModApiBetfair.PersistenceType
        Public isSmart As Boolean
        Public deltaTicks As Long
        Public StopLoss As Boolean
        Public SLAttivaATicks As Long 'distanza in ticks dalla quota iniziale a cui attivare lo stop loss
        Public SLPiazzaATicks As Long  'distanza in ticks dalla quota attuale a cui piazzare lo stop loss
        Public SLSmart As Boolean  'indica se lo stop loss deve essere smart
        Public SLInsegui As Boolean  'indica se lo stop loss deve essere inseguito
        Public inseguimentoRip As Boolean  'indica se la scommessa ripetuta deve essere inseguita
        Public deltaTicksInseguimentoRip As Long  'distanza in ticks dalla quota attuale a cui pigiare la scommessa ripetuta
    End Class

    ''' <summary>
    ''' contiene le informazioni relative al collegmaento tra ordine betbot ed ordine betfair
    ''' </summary>
    Public Class clOrdineScommessa
        ''' <summary>
        ''' Links the tool's own order id to the exchange bet id. iBTR identifies the runner the
        ''' order was placed on.
        ''' </summary>
        Public idBT As String  'ID BETBOT
        Public idBF As String 'ID BETFAIR
        Public iBTR As Integer 'indice del cavallo su cui è piazzata l'ordine
        Public placedate As DateTime 'DATA DI PIAZZAMENTO
    End Class

    ''' <summary>
    ''' One point of the price chart. tipoPunto and statoingioco are recorded per point, so points
    ''' taken before and during play can be told apart.
    ''' </summary>
    Public Class PuntoGrafico
        Public datatempo As DateTime
        Public quota As Decimal 'contiene l'appoggio momentaneo del valore
        Public volume As Decimal
        Public statoingioco As Boolean
        Public tipoPunto As tipoPuntoGrafico
    End Class


End Module
