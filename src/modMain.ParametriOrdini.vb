Imports System.Net.Http.Headers
Imports Betfair.ESAClient.Cache
Imports Betfair.ESAClient.Protocol
Imports ScottPlot
Imports SyriRen.modMain
Imports System.Reflection

Partial Public Module modMain

    ''' <summary>
    ''' Tutti i dati associati a ogni riga prepartita dell'elenco prepartita
    ''' </summary>
    ''' <remarks></remarks>
    Class ParametriPiazzaOrdine
        Implements ICloneable
        Public Property id As String             'ID PIAZZATURA, SERVE PER RIFERIMENTI FUTURI
        Public Property tipoOrdine As ModApiBetfair.OrderType 'BOG, LIMIT, ETC. QUESTA INFO CI DETERMINA TUTTE LE ALTRE NEL PROCESSO DI PIAZZATURA.
        Public Property selectionID As Long    'SORGENTECAMPOSELECTIONID
        Public Property handicap As Double     'SORGENTECAMPOHANDICAP
        ''' <summary>
        ''' Prices and stakes use Decimal, so euro amounts and odds add and compare without binary
        ''' rounding. Only handicap is a Double.
        ''' </summary>
        Public Property quota As Decimal
        Public Property betside As ModApiBetfair.Side 'Back o Lay
        Public Property Size As Decimal        'IN EURO
        Public Property liability As Decimal         'In euro
        Public Property persistenza As ModApiBetfair.PersistenceType 'LAPSE, PERSIST, MARKET_ON_CLOSE
        Public Property fillOrKill As Boolean '***************************************************FILL OR KILL SLITTATO SPECIFICA 099
        Public Property fokseconds As Integer
        Public Property eventualepending As pendingOrder 'If appropriato, contiene i parametri del pending da piaazare
        Public Property deltaticks As Long 'Se pending: inteso come scarto quote con lo stesso segno della giocata (tradottosudisplay come 0 se Aggrega). Se StopLoss: inteso come in display. In pratica se Stop tradua a inverso dello scarto display.
        Public Property eventualestop As clStopLoss 'If appropriato, contiene i parametri dello stop da piaazare
        Public Property customerOrderRef As String
        Public Property customerStrategyRef As String = ""
        Public Property SCDaRipetere As Boolean
        Public Property NRORipetizioni As Integer
        Public Property fokistantaneo As Boolean 'è true quando non c'è da aspettare la fine del Fill or kill per spostare il pending (Spiegazione: se le quote vanno troppo forte e c'è un ordine fok attivo, si può procedere a togliere subito comunque il SL per evitare di avere il doppio delle strategie sul book e salti imprevisti)
        Public Property tagAutomazione As String
        ''' <summary>
        ''' Initialised to "" so readers get an empty string rather than Nothing when it is never
        ''' set.
        ''' </summary>
        Public Property idSegnale As String = "" 'attualmente non valorizzato ma previsto solo in fase di piazzamento datastream
        ''' <summary>
        ''' Shallow copy: eventualepending and eventualestop stay the same objects in the clone, so
        ''' changing one order's pending or stop also changes the other's. The constructor does not
        ''' run, so the clone keeps the source's id.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Return Me.MemberwiseClone()
        End Function

        ''' <summary>
        ''' Every new instance starts as a LIMIT order with an id from staccaID. Other enum
        ''' properties such as betside and persistenza are not set here and keep their enum's zero
        ''' value until assigned. Booleans start False, numbers 0 and strings Nothing, except
        ''' idSegnale.
        ''' </summary>
        Public Sub New()
            Me.tipoOrdine = ModApiBetfair.OrderType.LIMIT
            Me.id = staccaID()
        End Sub
    End Class

    ''' <summary>
    ''' Tutti i dati associati a ogni cancella
    ''' </summary>
    ''' <remarks></remarks>
    Class ParametriCancellaOrdine

        Public Property id As String             'ID CANCELLAZIONE, SERVE PER RIFERIMENTI FUTURI
        ''' <summary>
        ''' Starts as Nothing, so a list must be assigned before any id is added.
        ''' </summary>
        Public Property listaidgiocate As List(Of String)     'LISTA DI ID DELLE GIOCATE CHE VANNO CANCELLATE
        Public Property idMercato As String
        Public Property qtaDaCancellare As Decimal
        Public Property tagAggiuntivoLog As String 'Valorizzare in modo da poter staccare gli ordini cancellati per failure da quelli cancellati per motivi strategici
        Public Property daFineFOK As Boolean   'Se è true, significa che la cancellazione è stata generata da una fine FillOrKill al timeout. In tal caso anzi tutto si azzererà l'ultimo fok, tanto il suo pending verrà comunque killato (da quelli con stessa tradingid in gioca caricata)
        Public Property tagStrategia As String   'Se la cancellazione è dovuta, per esempio, a strategia slot multipli; cmq diversa dallo stacco tag cancellazione
        ''' <summary>
        ''' Only id is set here. qtaDaCancellare stays 0 and the flags stay False unless the caller
        ''' fills them.
        ''' </summary>
        Public Sub New()
            Me.id = staccaID()
        End Sub
    End Class

    ''' <summary>
    ''' No constructor: until assigned, tempopiazz is Date.MinValue, the strings are Nothing, and
    ''' the numbers and latoback are 0 and False.
    ''' </summary>
    Class ScommessaTemporizzata
        Public Property idmercato As String
        Public Property indicerunner_iBTR1 As Integer
        Public Property latoback As Boolean
        Public Property quotariga As Integer
        Public Property idscommessa As String
        Public Property temposec As Integer
        Public Property tempopiazz As Date
        Public Property descrizione As String

    End Class

    ''' <summary>
    ''' Tutti i dati associati a ogni pending
    ''' </summary>
    ''' <remarks></remarks>
    Class pendingOrder

        Public Property id As String            'ID DEL PENDING
        Public Property DataCreazione As Date    'SORGENTECAMPODATA
        Public Property iBTR As Integer                  'SORGENTEICAMPOIBTR
        ''' <summary>
        ''' Starts as "" rather than Nothing, so a pending with no parent recorded yet reads as an
        ''' empty string. The same holds for the reference, strategy and rule strings below, but not
        ''' for id and TriggerIdFuturo, which start as Nothing.
        ''' </summary>
        Public Property idOrdinePadre As String = ""    'ID ULTIMO ORDINE PIAZZATO A MERCATO
        Public Property qtaAncoraDaOrdinare As Decimal 'VALORIZZABILE AL MOMENTO STESSO DELLA CREAZIONE. Diminuisce quando arriva un ordine di piazzamento.
        Public Property OrdinePadreSize As Decimal 'valorizzabile solo se smart
        Public Property qtaoriginaleordinata As Decimal 'Valorizzabile solo se aggrega (sarà quanto verrà ordinato al cambio quota)
        Public Property OrdinePadreQuota As Decimal
        Public Property QuotaPending As Decimal
        Public Property QuotaPendingRiga As Long
        Public Property lato As ModApiBetfair.Side
        Public Property smart As Boolean   'AGGREGA O SMART? TRUE SE SMART
        Public Property OrdinePadreComparso As Boolean
        Public Property ScommessaPadreInSpostamento As Boolean
        Public Property TriggerIdFuturo As String
        Public Property persistenza As ModApiBetfair.PersistenceType
        Public Property customerOrderRef As String = ""
        Public Property customerStrategyRef As String = ""
        Public Property idmercatostrategia As String = ""
        Public Property slot1a5strategia As Integer
        Public Property nomeregola As String = ""
        Public Property statusTrig As String = ""   'stato del trigger: le pending eseguite escono dalla lista, quindi non vale mai EXECUTION_COMPLETE
    End Class

    Partial Class clStopLoss   'classe opzionale di parametri in piazzaordine per eventuale stop loss da piazzare


        Public Property id As String             'ID DEL SL
        Public Property DataCreazione As Date    'PER USARLO COME IDENTIFICATIVO NESTED SL NONCHE SUFFISSO ID
        '***************************************************NUOVO TRADIZIONALE CONDIZIONATO SPECIFICA 103
        Public Property ScommessaCondizionata As Boolean 'PER SABOTAGGI SU LATO BACK EBAY
        Public Property SCCond_MantieniSeSospeso As Boolean 'PER SABOTAGGI SU LATO BACK EBAY
        '***************************************************NUOVO TRADIZIONALE CONDIZIONATO SPECIFICA 103
        Public Property iBTR As Integer                  'SORGENTEICAMPOIBTR
        Public Property idOrdinePadre As String = ""    'ID ULTIMO ORDINE PIAZZATO A MERCATO DAL QUALE DIPENDE L'SL
        Public Property stakeOrigPadre As Decimal             'VALORIZZO AL MOMENTO DELLA CREAZIONE INUTILE E SBAGLIATO
        Public Property stakeEseguitoPadre As Decimal         'VALORIZZO QUANTO ACCUMULATO SOLO ALL'USCIRE DI SCENA DELL'SL Cioè la somma delle qty delle piazzature stacccate sul posto sl!
        Public Property stakeInAttesa As Decimal              'TOLGO DAL POOL QUELLO CHE VÀ A MERCATO E AGGIUNGO L'ACCUMULATO SE MAI VENISSE DISATTIVATO
        Public Property stakeCaricato As Decimal              'VERRÀ DECURTATO IN PROPORZIONE A MANO CHE VANNO FUORI
        Public Property prezzooriginale As Decimal         'PREZZO AL MOMENTO DELLA CREAZIONE, SARÀ QUELLO CHE DARÀ TICK DI DELTA
        Public Property prezzoattivazione As Decimal       'PREZZO AL MOMENTO DELL'ATTIVAZIONE (QUANDO IL PADRE SI MATERIALIZZA SE NON SMART), SERVIRÀ A PORTARLO IN GIRO CALCOLANDO IL DELTA
        Public Property prezzoesecuzione As Decimal        'PREZZO AL MOMENTO DELL'ESECUZIONE (COIMODITÀ)
        Public Property QuotaAvailableRif As Decimal
        Public Property rigaattivazione As Long
        Public Property rigaesecuzione As Long
        Public Property deltatickattiva As Integer         'PER SL STANDARD NON SMART DOVUTO A SEGUIREUROQUOTE, 0
        Public Property deltatickpiazza As Integer        'SÀ LI MA QUANTO SCATTA MERCATO
        Public Property lato As ModApiBetfair.Side         'PROVVISORIO, L'ESATTO LO SI CALCOLA AL MOMENTO OPPOSTO ALL'ORDINE PADRE AL MOMENTO DELL'ATTIVAZIONE
        Public Property smart As Boolean
        Public Property insegui As Boolean        'NON CI SI DEVE MAI SPOSTARE DOPO ATTIVAZIONE. SPOSTABILE LIBERAMENTE FINO ALLA SERIE INTERA
        Public Property ScommessaMasterESulBook As Boolean   'METTO TRUE UNA VOLTA ATTESI TUTTI I SOTTOPENDING E POI PIAZZATA SCMASTER
        '***************************************************SPOSTAMENTO STOP COME PER PENDING FEATURE
        Public Property SLspostamentopadre As Boolean 'Questo è l'unico SL (al momento) che rappresenta uno spostamento del PL
        Public Property TriggerIdFuturo As String
        Public Property Persistenza As ModApiBetfair.PersistenceType
        '***************************************************SPOSTAMENTO STOP COME PER PENDING FEATURE

        Public Property idUltimoOrdineChiusuraTrading As String 'serve come ultima tradingid utilizzata, anche per registrare chi ha chiuso se poi non è come si era deciso
    End Class

End Module
