Imports System.ComponentModel

Imports SyriRen.modStrategie

Partial Public Module modStrategie

    ''' <summary>Definisce un Fenomeno che viene attivato in presenza di un evento particolare. 
    ''' In presenza di un evento particolare vengono Attivati tutti i Fenomeni legati a tale evento, inoltre Strategia ci informa circa la motivazione per cui un Fenomeno trovato quando veniva cercato un evento, viene Attivato</summary>
    <Serializable>
    Public Class clPC_RiferimentoValore
        ''' <summary>se e' diverso da Nothing (ha senso solo per alcuni Fenomeni), ha un valore per cui il Fenomeno deve essere attivato</summary>
        Public operatore As STRTG_tipoOperatoreConfronto
        ''' <summary>
        ''' Each numeric type has its own reference field, so one class can hold Decimal, Integer
        ''' and Long thresholds without conversion. Fields that are not set keep their default of
        ''' zero.
        ''' </summary>
        Public RiferimentoDec As Decimal  ' Riferimento
        Public RiferimentoInt As Integer
        Public RiferimentoInt2 As Integer
        Public RiferimentoLng As Long
        Public RiferimentoFormula As String  ' Riferimento

        Public idrif As Long
        Public lato As STRTG_tipoLato
        Public sceltaSelezione As STRTG_tipoSelezione
        Public SelezioneManuale As Integer
        Public NomeVMIdSel As String
        ' parametri valevoli per il valore di tipo quota
        Public valorepos As Integer
        ''' <summary>
        ''' String fields in these classes start as Nothing, not as an empty string, unless they are
        ''' given a value. Check them for Nothing before calling string methods on them.
        ''' </summary>
        Public nomecontiene As String
        Public invertipos As Boolean
        Public tuttoilmercato As Boolean
        Public escludimiescommesse As Boolean
        Public TipoQuota As STRTG_tipoQuotaValoreBook
    End Class

    ''' <summary>
    ''' The Serializable attribute covers only this class's own fields. Every field added here, or
    ''' in the other classes of this module, must have a serializable type as well, or serializing a
    ''' saved rule fails at run time. Decimal, TimeSpan, List and the enums of this module meet that
    ''' rule.
    ''' </summary>
    <Serializable>
    Public Class clPC_VolumeLiquidita
        Public operatore As STRTG_tipoOperatoreConfronto
        Public RiferimentoDec As Decimal
        Public RiferimentoInt As Integer
        Public RiferimentoLng As Long

        Public idrif As Long

        Public lato As STRTG_tipoLato
        Public sceltaSelezione As STRTG_tipoSelezione
        Public SelezioneManuale As Integer
        Public valorepos As Integer
        Public nomecontiene As String
        Public invertipos As Boolean
        Public NomeVMIDsel As String
        Public tuttoilmercato As Boolean
        Public escludimiescommesse As Boolean
        Public tipoRangeQuote As STRTG_tipoRangeQuote

        ' prima scommessa
        '' quota, formula, variabile, predefinita, delta
        Public quota_1 As Decimal
        ''' <summary>
        ''' Together with quota_1 above, this group repeats the fields of STRTG_ParametriQuota one
        ''' by one with a _1 suffix, and the group below repeats them with _2. A field added to
        ''' STRTG_ParametriQuota is not picked up here. Add it to both groups so the two prices can
        ''' be set the same way.
        ''' </summary>
        Public formulaquota_1 As String
        Public svNome_1 As String
        Public svDove_1 As STRTG_SVDove
        Public idQuotaPredef_1 As Long
        Public deltaticks_1 As Integer
        Public deltaDec_1 As Decimal
        Public deltaTipo_1 As STRTG_tipoDeltaQuota
        '' tipo Quota
        Public tipoquota_1 As STRTG_tipoQuotaScommessa
        '' tipo di prezzo a cui riferirsi (riferito a scommesse precedenti)
        Public tiporifprec_1 As STRTG_RifScPrec
        Public tiporifprecPB_1 As STRTG_tipoLato
        Public escludimiescommesse_1 As Boolean
        '' tipo di scommesse precedenti a cui riferirsi
        Public RifPrecTotAbb_1 As Boolean
        Public RifPrecParzAbb_1 As Boolean
        Public RifPrecNonAbb_1 As Boolean

        ' seconda scommessa
        '' quota, formula, variabile, predefinita, delta
        Public quota_2 As Decimal
        ''' <summary>
        ''' Same fields as the _1 group. Each price is held in its own fields, and the two groups
        ''' share no object.
        ''' </summary>
        Public formulaquota_2 As String
        Public svNome_2 As String
        Public svDove_2 As STRTG_SVDove
        Public idQuotaPredef_2 As Long
        Public deltaticks_2 As Integer
        Public deltaDec_2 As Decimal
        Public deltaTipo_2 As STRTG_tipoDeltaQuota
        '' tipo Quota
        Public tipoquota_2 As STRTG_tipoQuotaScommessa
        '' tipo di prezzo a cui riferirsi (riferito a scommesse precedenti)
        Public tiporifprec_2 As STRTG_RifScPrec
        Public tiporifprecPB_2 As STRTG_tipoLato
        Public escludimiescommesse_2 As Boolean
        '' tipo di scommesse precedenti a cui riferirsi
        Public RifPrecTotAbb_2 As Boolean
        Public RifPrecParzAbb_2 As Boolean
        Public RifPrecNonAbb_2 As Boolean
    End Class
    ''' <summary>Definisce una Strategia e parametri dello stato di essa</summary>
    <Serializable>
    Public Class clPC_StrategiaApplicata
        ''' <summary>solo a titolo informativo fornisce il nome della Strategia</summary>
        Public inizionome As String
        ''' <summary>
        ''' Starts False on a new instance.
        ''' </summary>
        Public inesecuzione As Boolean
    End Class

    ''' <summary>Definisce un Fenomeno di PL del conto, ovvero un certo valore del PL</summary>
    <Serializable>
    Public Class clPC_PLConto
        Public operatore As STRTG_tipoOperatoreConfronto
        Public RiferimentoDec As Decimal
        ''' <summary>
        ''' These lists are declared without New, so they are Nothing until assigned. Check for
        ''' Nothing before iterating or adding.
        ''' </summary>
        Public listaidSport As List(Of Integer)
        Public listaidSportStr As List(Of String)
        Public listatipimercato As List(Of String)
        Public NroUltimeOre As Integer
        Public oggi As Boolean
        Public minuti As Boolean
    End Class

    ''' <summary>Definisce un Fenomeno ContaScommesse, ovvero un numero di scommesse in essere finora</summary>
    <Serializable>
    Public Class clPC_ContaScommesse
        Public operatore As STRTG_tipoOperatoreConfronto
        Public RiferimentoInt As Integer
        Public RiferimentoDec As Decimal
        Public lato As STRTG_tipoLato
        Public tuttoilmercato As Boolean
        Public sceltaSelezione As STRTG_tipoSelezione
        Public SelezioneManuale As Integer
        Public valorepos As Integer
        Public nomecontiene As String
        Public invertipos As Boolean
        Public NomeVMIdSel As String
        Public tipoNonAbb As Boolean
        Public tipoParzAbb As Boolean
        Public tipoAbb As Boolean
        Public chiusuretrading As Boolean
        Public stoplosses As Boolean
        Public scommcond As Boolean
        Public tipocalcolo As Integer
        Public tipoRangeQuote As STRTG_tipoRangeQuote
        ' prima scommessa
        '' quota, formula, variabile, predefinita, delta
        Public quota_1 As Decimal
        ''' <summary>
        ''' As in clPC_VolumeLiquidita, the _1 and _2 groups repeat STRTG_ParametriQuota as flat
        ''' fields rather than holding an instance of it. A change to one copy is not carried to the
        ''' others.
        ''' </summary>
        Public formulaquota_1 As String
        Public svNome_1 As String
        Public svDove_1 As STRTG_SVDove
        Public idQuotaPredef_1 As Long
        Public deltaticks_1 As Integer
        Public deltaDec_1 As Decimal
        Public deltaTipo_1 As STRTG_tipoDeltaQuota
        '' tipo Quota
        Public tipoquota_1 As STRTG_tipoQuotaScommessa
        '' tipo di prezzo a cui riferirsi (riferito a scommesse precedenti)
        Public tiporifprec_1 As STRTG_RifScPrec
        Public tiporifprecPB_1 As STRTG_tipoLato
        Public escludimiescommesse_1 As Boolean
        '' tipo di scommesse precedenti a cui riferirsi
        Public RifPrecTotAbb_1 As Boolean
        Public RifPrecParzAbb_1 As Boolean
        Public RifPrecNonAbb_1 As Boolean

        ' seconda scommessa
        '' quota, formula, variabile, predefinita, delta
        Public quota_2 As Decimal
        Public formulaquota_2 As String
        Public svNome_2 As String
        Public svDove_2 As STRTG_SVDove
        Public idQuotaPredef_2 As Long
        Public deltaticks_2 As Integer
        Public deltaDec_2 As Decimal
        Public deltaTipo_2 As STRTG_tipoDeltaQuota
        '' tipo Quota
        Public tipoquota_2 As STRTG_tipoQuotaScommessa
        '' tipo di prezzo a cui riferirsi (riferito a scommesse precedenti)
        Public tiporifprec_2 As STRTG_RifScPrec
        Public tiporifprecPB_2 As STRTG_tipoLato
        Public escludimiescommesse_2 As Boolean
        '' tipo di scommesse precedenti a cui riferirsi
        Public RifPrecTotAbb_2 As Boolean
        Public RifPrecParzAbb_2 As Boolean
        Public RifPrecNonAbb_2 As Boolean


    End Class

    ''' <summary>Definisce un Fenomeno partita di Tennis o Tennis da Tavolo che e' influenzata da un punteggio dato in uno qualsiasi dei 
    ''' mercati del suo evento. Inoltre regola che puo' essere attivata solo nel caso in cui esistono punteggi validi (come nei match live).</summary>
    <Serializable>
    Public Class clPC_TennisPunteggio
        ''' <summary>Contatore Set attuale (case 0 oppure trasferta 1)</summary>
        Public Nset() As Integer = New Integer(1) {}
        ''' <summary>Contatore Games attuale (case 0 oppure trasferta 1)</summary>
        Public Ngames() As Integer = New Integer(1) {}
        ''' <summary>Contatore Score attuale (case 0 oppure trasferta 1)</summary>
        Public Nscore() As Integer = New Integer(1) {}
    End Class

    ''' <summary>Definisce un Fenomeno DeltaTScommesse, ovvero un intervallo di tempo trascorso dal piazzamento 
    ''' (scommessa Abbinata interamente o parzialmente) di una scommessa che quindi deve essere rispettato nell'evento.</summary>
    <Serializable>
    Public Class clPC_DeltaTScommesse
        ''' <summary>DeltaT scelto</summary>
        Public deltat As TimeSpan
        ''' <summary>Unita di tempo prescelta</summary>
        Public unitamisura As STRTG_tipoUnitaTempo
        ''' <summary>Operatore di confronto</summary>
        Public operatore As STRTG_tipoOperatoreConfronto
        Public tuttoilmercato As Boolean
        Public sceltaSelezione As STRTG_tipoSelezione
        Public SelezioneManuale As Integer
        Public valorepos As Integer
        Public nomecontiene As String
        Public invertipos As Boolean
        Public NomeVMIdSel As String
        Public SoloCompletAbb As Boolean
    End Class

    <Serializable>
    Public Class clPC_ConfrontaSelezioni
        ''' <summary>
        ''' Each of the two selection groups, with suffixes 1 and 2, has five of the
        ''' STRTG_ParametriSelezione fields. They have no NomeVMIDsel and no all-selection flags.
        ''' </summary>
        Public sceltaSelezione1 As STRTG_tipoSelezione
        Public SelezioneManuale1 As Integer
        Public valorepos1 As Integer
        Public nomecontiene1 As String
        Public invertipos1 As Boolean

        Public sceltaSelezione2 As STRTG_tipoSelezione
        Public SelezioneManuale2 As Integer
        Public valorepos2 As Integer
        Public nomecontiene2 As String
        Public invertipos2 As Boolean

        Public operatore As STRTG_tipoOperatoreConfronto
        Public tipoquota1 As STRTG_tipoQuotaConfronto
        Public tipoquota2 As STRTG_tipoQuotaConfronto
        Public piuomeno As Integer
        Public deltaticks As Integer
        Public tipodelta As STRTG_tipoDeltaQuota
        Public deltavol As Decimal
        Public EscludiMieScommesse As Boolean

    End Class

    ''' <summary>Definisce un Fenomeno ConfrontoQuoteStorico che e' un confronto tra due quote del trend pre-match e live che deve essere 
    ''' rispettato nell'evento cui e' applicato. Le due quote possono essere della stessa selezione o di due diverse e il confronto 
    ''' e' valido se il prezzo della seconda e' maggiore o minore di quella della prima di un numero di ticks prefissato.</summary>
    <Serializable>
    Public Class clPC_ConfrontoQuoteStorico
        'PARAMETRI PER LA PRIMA SELEZIONE
        ''' <summary>Scelta della selezione</summary>
        Public sceltaSelezione1 As STRTG_tipoSelezione
        ''' <summary>Selezione scelta manualmente</summary>
        Public SelezioneManuale1 As Integer
        ''' <summary>Posizione da controllare</summary>
        Public valorepos1 As Integer
        ''' <summary>Nome da controllare</summary>
        Public nomecontiene1 As String
        ''' <summary>Confronto per valore invertito</summary>
        Public invertipos1 As Boolean

        'PARAMETRI PER LA SECONDA SELEZIONE
        ''' <summary>Scelta della selezione</summary>
        Public sceltaSelezione2 As STRTG_tipoSelezione
        ''' <summary>Selezione scelta manualmente</summary>
        Public SelezioneManuale2 As Integer
        ''' <summary>Posizione da controllare</summary>
        Public valorepos2 As Integer
        ''' <summary>Nome da controllare</summary>
        Public nomecontiene2 As String
        ''' <summary>Confronto per valore invertito</summary>
        Public invertipos2 As Boolean

        'PARAMETRI DEL TEMPO CONFRONTATO
        Public adesso1 As Boolean
        Public adesso2 As Boolean
        Public deltat1 As TimeSpan
        Public unitamisura1 As STRTG_tipoUnitaTempo
        Public deltat2 As TimeSpan
        Public unitamisura2 As STRTG_tipoUnitaTempo
        ''' <summary>Operatore di confronto tra quota del periodo Prima e quella del periodo Dopo</summary>
        ''' <remarks>di tipo STRTG_tipoOperatoreConfronto</remarks>
        Public operatore As STRTG_tipoOperatoreConfronto
        ''' <summary>Indica se valutare quote di backing o laying nei due periodi</summary>
        Public tipoquota1 As STRTG_tipoQuotaConfronto
        Public tipoquota2 As STRTG_tipoQuotaConfronto
        ''' <summary>Variabile numerica che indica il numero di ticks da sommare o sottrarre a quella del confronto</summary>
        Public piuomeno As Integer
        Public deltaticks As Integer
        ''' <summary>Scelta della unita di misura del delta (ticks, punti, percento)</summary>
        ''' <remarks>di tipo STRTG_tipoDeltaQuota</remarks>
        Public tipodelta As STRTG_tipoDeltaQuota
        Public deltavol As Decimal
    End Class

    ''' <summary>Contiene lo stato del mercato</summary>
    <Serializable>
    Public Class clPC_StatoMercato
        ''' <summary>Mercato aperto, chiuso, sospeso</summary>
        Public statomercato As STRTG_statomercato
        ''' <summary>Reason Sospensione se in gol o penalty</summary>
        Public motivososp As STRTG_MotivoSospensione
        ''' <summary>
        ''' This field is a Boolean here, while the member with the same name in clPC_DeltaT is an
        ''' obsolete String.
        ''' </summary>
        Public inibisciregola As Boolean
    End Class

    ''' <summary>Definisce lo stato della selezione in un Evento</summary>
    <Serializable>
    Public Class clPC_StatoSelezione
        Public statoselezione As STRTG_statoSelezione
        ''' <summary>
        ''' Created with New, so a freshly constructed instance holds its own
        ''' STRTG_ParametriSelezione here. It is never Nothing and never an object shared with
        ''' another instance.
        ''' </summary>
        Public ParametriSel As New STRTG_ParametriSelezione
    End Class

    ''' <summary>Contiene una formula predefinita completa su cui valutare condizioni (dei Fenomeni FenomenoCustom)</summary>
    <Serializable>
    Public Class clPC_Formula
        Public formula As String
    End Class

    <Serializable>
    Public Class clPC_DeltaT
        ''' <summary>Primo DeltaT scelto</summary>
        Public deltat As TimeSpan
        ''' <summary>Prima unita di tempo prescelta</summary>
        Public unitamisura As STRTG_tipoUnitaTempo
        Public operatore As STRTG_tipoOperatoreConfronto
        ''' <summary>Regola da inibire se confronto DeltaTempo e' True (nel Simulatore)</summary>
        <Obsolete("Deprecato, usare inibiscireg")>
        Public inibisciregola As String
        ''' <summary>
        ''' This Boolean takes the place of the obsolete String field above. Reading inibisciregola
        ''' gives a compiler warning, and nothing in this class keeps the two fields in step.
        ''' </summary>
        Public inibiscireg As Boolean
    End Class

    <Serializable>
    Public Class clPC_RisPartita
        ''' <summary>
        ''' Both goal counters start at -1, which no real goal count can take, so a freshly created
        ''' instance can be told apart from a 0-0 score. Any comparison on goals has to allow for
        ''' this starting value.
        ''' </summary>
        Public golcasa As Integer = -1
        Public golfuori As Integer = -1
        Public fineprimotempo As Boolean
    End Class

    <Serializable>
    Public Class clPC_ValoreBooleano
        Public valore As Boolean
    End Class

    <Serializable>
    Public Class clPC_ValoreInteger
        Public valore As Integer
        Public valore2 As Integer
    End Class

    <Serializable>
    Public Class clPC_TipoMercato
        Public tipomercato As STRTG_tipoMercato
    End Class

    ''' <summary>Informazioni per memorizzare dei dati su strategia o mercato</summary>
    <Serializable>
    Public Class clPA_StoredValues
        ''' <summary>Memorizza a livello di strategia</summary>
        Public MemSuStrategia As Boolean
        ''' <summary>Memorizza a livello di applicazione (indipendentemente dalla strategia)</summary>
        Public MemSuApplicazione As Boolean
        ''' <summary>Memorizza a livello di mercato</summary>
        Public ValoreDelMercato As Boolean
        ''' <summary>Crea un valore di mercato (o strategia) complesso che prende il valore delle selezioni in gioco (ovviamente solo a livello
        ''' di mercato e strategia)</summary>
        Public CreaSuTutteLeSel As Boolean
        ''' <summary>Nome dato al valore memorizzato</summary>
        Public nomeValore As String
        ''' <summary>Tipo valore da memorizzare</summary>
        Public tipovalore As STRTG_TipoStoredValue
        ''' <summary>Valore fisso di tipo Decimal</summary>
        Public valorefissoDec As Decimal
        ''' <summary>Valore fisso di tipo Integer</summary>
        Public valorefissoInt As Integer
        ''' <summary>Valore di tipo String</summary>
        Public valorefissoStr As String
        Public valorefissoOdd As Decimal
        ''' <summary>Valore fisso di tipo DateTime</summary>
        Public valorefissoDateTime As DateTime
        ''' <summary>Aggiunge valori alla lista senza rimuovere i precedenti (prende tutti i valori possibili in tutte le selezioni del mercato, mentre
        ''' senza questo a False prende solo il primo): se v = False x= Pippo, y = Pluto
        ''' se v = True x= Pippo,Pluto, y = Pluto.Pippo</summary>
        Public add_not_overwrite As Boolean
        ''' <summary>Nota sul Valore memorizzato</summary>
        Public nota As String
        ''' <summary>Formula da inserire come valore variabile. 
        ''' <br/>In essa sono previste <b>variabili</b> che contengono valori provenienti da dati dell'evento (quote, volumi, risultati parziali, ecc) che 
        ''' quindi devono essere sostituite con i relativi valori effettivamente presenti durante l'esecuzione della funzione 
        ''' (calcolo delle variabili con una funzione ad hoc) e <b>operatori</b> aritmetici, logici e di confronto come ad 
        ''' esempio ">=" ed infine <b>funzioni</b> che fanno parte di un campionario con un nome specifico e un elenco di parametri.</summary>
        Public formula As String
        ''' <summary>Tipo valore sul mercato</summary>
        Public tipoValoreMercato As STRTG_tipoSV_Mercato
        ''' <summary>Tipo valore sulla selezione</summary>
        Public tipoValoreSelezione As STRTG_tipoSV_Selezione
        ''' <summary>Selezione a cui applicare la regola</summary>
        ''' <remarks>di tipo STRTG_tipoSelezione</remarks>
        Public sceltaSelezione As STRTG_tipoSelezione
        ''' <summary>Selezione manuale alla quale applicare la regola</summary>
        Public SelezioneManuale As Integer
        ''' <summary>Posizione della scommessa su cui salvare il valore</summary>
        Public valorepos As Integer
        ''' <summary>Parte del nome che deve combaciare (se indicato) per salvare un valore (selezione corretta)</summary>
        Public nomecontiene As String
        ''' <summary>Inverte condizione su posizione se True (backing/laying -> laying/backing)</summary>
        Public invertipos As Boolean
        Public NomeVMIDsel As String
    End Class

    ''' <summary>Informazioni su dutching da attuare su più selezioni in una certa posizione (Back o Lay)</summary>
    <Serializable>
    Public Class clPA_Dutching
        ''' <summary>
        ''' listaposizioni is Nothing until assigned, so it needs a Nothing check before use.
        ''' </summary>
        Public listaposizioni As List(Of Integer)
        ''' <summary>Backing o Laying</summary>
        Public tipoDutching As STRTG_tipoDutching
        ''' <summary>Back o Lay</summary>
        Public lato As STRTG_tipoLato

        Public criterioOrdSelezioni As STRTG_tipoSelezione
        Public invertipos As Boolean

        Public modoquote As STRTG_tipoQuoteCashoutGlob
        Public piuomeno As Integer
        Public deltaticks As Integer
        Public deltaDec As Decimal
        Public deltaTipo As STRTG_tipoDeltaQuota

        ''l'importo da piazzare è espresso in formule
        Public valorestake As Decimal
        ''' <summary>
        ''' Only part of STRTG_ParametriStake is repeated here. The amount is named valorestake
        ''' instead of stake, and there are no profittoresponsabilita, profitto1tick, payoutstake or
        ''' percsaldo flags.
        ''' </summary>
        Public idStakePredef As Long
        Public tipostake As STRTG_tipoStake
        Public formulaStake As String
        Public svStakeNome As String
        Public svStakeDove As STRTG_SVDove

        ''qui la strategia ha un comportamento diverso
        Public cancellascommesse As Boolean
        Public persistenza As Integer
        Public fok_istantaneo As Boolean
        Public idPiazza As String

        Public selDaListaId As Boolean
        Public nomeListaIdSel As String
    End Class

    ''' <summary>Informazioni su stake di piazzamento, usato anche in clPA_PiazzaSuSegnali e da inserire in ogni parametro di piazzamento</summary>
    <Serializable>
    Public Class STRTG_ParametriStake
        ''' <summary>Importo stake piazzamento o stop loss se non in formula</summary>
        Public stake As Decimal
        ''' <summary>Formula scelta / nome predefinito scelto o predef.di default se formula vuota</summary>
        Public idStakePredef As Long
        ''' <summary>Tipo dello stake</summary>
        Public tipostake As STRTG_tipoStake
        ''' <summary>Formula in stake: può essere una formula o una variabile</summary>
        Public formulaStake As String
        ''' <summary>nome variabile</summary>
        Public svStakeNome As String
        ''' <summary>Dove è memorizzata la variabile</summary>
        Public svStakeDove As STRTG_SVDove
        ''' <summary>
        ''' The four flags are independent Booleans. Nothing in this class stops more than one of
        ''' them being True at the same time.
        ''' </summary>
        Public profittoresponsabilita As Boolean
        Public profitto1tick As Boolean
        Public payoutstake As Boolean
        Public percsaldo As Boolean
    End Class

    ''' <summary>Informazioni su quote di piazzamento, usato anche in clPA_PiazzaSuSegnali e da inserire in ogni parametro di piazzamento</summary>
    <Serializable>
    Public Class STRTG_ParametriQuota
        ''' <summary>Prezzo da piazzare o impostare</summary>
        Public quota As Decimal
        ''' <summary>Formula o variabile da utilizzare se quota non utilizzata</summary>
        Public formulaquota As String
        ''' <summary>nome della variabile se da utilizzare</summary>
        Public svNome As String
        ''' <summary>Dove è memorizzata la variabile</summary>
        Public svDove As STRTG_SVDove
        Public idQuotaPredef As Long

        Public deltaticks As Integer
        Public deltaDec As Decimal
        Public deltaTipo As STRTG_tipoDeltaQuota
        Public tipoquota As STRTG_tipoQuotaScommessa
        Public tiporifprec As STRTG_RifScPrec
        Public tiporifprecPB As STRTG_tipoLato
        Public escludimiescommesse As Boolean
        Public RifPrecTotAbb As Boolean
        Public RifPrecParzAbb As Boolean
        Public RifPrecNonAbb As Boolean
    End Class

    ''' <summary>Informazioni su selezione e' da inserire in ogni parametro contenente una selezione</summary>
    <Serializable>
    Public Class STRTG_ParametriSelezione
        Public TutteLeSelezioni As Boolean
        Public TutteTranneSel As Boolean
        Public sceltaSelezione As STRTG_tipoSelezione
        Public SelezioneManuale As Integer
        Public valorepos As Integer
        Public nomecontiene As String
        Public invertipos As Boolean
        Public NomeVMIDsel As String
    End Class


    ''' <summary>Informazioni sulla strategia per Spostare una scommessa da una quota ad un'altra nell'arco dell'evento</summary>
    <Serializable>
    Public Class clPA_SpostaScommessa
        ''' <summary>
        ''' Each instance gets its own selection and price objects on construction. Changing one
        ''' rule's QuotaDa or QuotaA does not touch another rule's.
        ''' </summary>
        Public ParametriSel As New STRTG_ParametriSelezione
        ''' <summary>Scelta modalita di cancellazione/piazzamento scommesse (ad una quota, a uno stesso importo, modifica importo, modifica quota)</summary>
        Public modoIndScommessa As Integer
        ''' <summary>Quota, formula, variabile o predefinita da cui spostare la scommessa</summary>
        Public QuotaDa As New STRTG_ParametriQuota
        ''' <summary>Quota, formula, variabile o predefinita a cui spostare la scommessa</summary>
        Public QuotaA As New STRTG_ParametriQuota
        Public lato As STRTG_tipoLato
        ''' <summary>
        ''' Here idPiazza starts as an empty string, while the idPiazza fields of the other action
        ''' classes start as Nothing. Code reading several of them has to handle both.
        ''' </summary>
        Public idPiazza As String = ""
        ''' <summary>Indica che tipo di spostamento da compiere</summary>
        Public spostaticks As Boolean
        Public deltaticks As Integer
    End Class

    ''' <summary>Informazioni sulla strategia per Piazzare una scommessa contro/insieme ad un segnale esterno</summary>
    <Serializable>
    Public Class clPA_PiazzaSuSegnali
        ''' <summary>Scelta di piazzare la scommessa punta</summary>
        Public piazza_punta As Boolean
        ''' <summary>Scelta di piazzare la scommessa banca (cioè contro la punta)</summary>
        Public piazza_banca As Boolean
        ''' <summary>
        ''' The stake and price objects for punta and banca are separate instances. Setting one side
        ''' leaves the other at its defaults.
        ''' </summary>
        Public stakepunta As New STRTG_ParametriStake
        Public stakebanca As New STRTG_ParametriStake
        Public quotapunta As New STRTG_ParametriQuota
        Public quotabanca As New STRTG_ParametriQuota
        Public ignorarangequotepunta As Boolean
        Public ignorarangequotebanca As Boolean
        Public solosegnalimaipiazzati As Boolean
        Public usaquotasegnale As Boolean
        Public modulastakepoints As Boolean
        Public idPiazza As String
        Public persistenza As Integer
        ''' <summary>
        ''' Starts as an empty string, not Nothing, on a new instance.
        ''' </summary>
        Public nomeprovider As String = ""
    End Class

    ''' <summary>Informazioni sulla strategia per Piazzare una scommessa</summary>
    <Serializable>
    Public Class clPA_PiazzaScommessa
        ''' <summary>
        ''' These eight fields are the same set as STRTG_ParametriSelezione, repeated flat rather
        ''' than held as an object like ParametriSel in clPA_SpostaScommessa.
        ''' </summary>
        Public TutteLeSelezioni As Boolean
        Public TutteTranneSel As Boolean
        Public sceltaSelezione As STRTG_tipoSelezione
        Public SelezioneManuale As Integer
        Public valorepos As Integer
        Public nomecontiene As String
        Public invertipos As Boolean
        Public NomeVMIDsel As String

        ''' <summary>Importo stake piazzatura o stop loss se non in formula</summary>
        Public stake As Decimal
        ''' <summary>Attiva la modalità Profitto/Responsabilita</summary>
        Public profittoresponsabilita As Boolean
        ''' <summary>
        ''' With stake and profittoresponsabilita above, the stake fields of this class are the same
        ''' set as STRTG_ParametriStake, in a different order.
        ''' </summary>
        Public profitto1tick As Boolean
        Public payoutstake As Boolean
        Public percsaldo As Boolean
        Public idStakePredef As Long
        Public tipostake As STRTG_tipoStake
        Public formulaStake As String
        Public svStakeNome As String
        Public svStakeDove As STRTG_SVDove


        Public lato As STRTG_tipoLato
        ''' <summary>
        ''' From quota to RifPrecNonAbb, these fields repeat STRTG_ParametriQuota one for one,
        ''' without a suffix.
        ''' </summary>
        Public quota As Decimal
        Public formulaquota As String
        Public svNome As String
        Public svDove As STRTG_SVDove
        Public idQuotaPredef As Long
        Public deltaticks As Integer
        Public deltaDec As Decimal
        Public deltaTipo As STRTG_tipoDeltaQuota
        Public tipoquota As STRTG_tipoQuotaScommessa
        Public tiporifprec As STRTG_RifScPrec
        Public tiporifprecPB As STRTG_tipoLato
        Public escludimiescommesse As Boolean
        Public RifPrecTotAbb As Boolean
        Public RifPrecParzAbb As Boolean
        Public RifPrecNonAbb As Boolean
        Public persistenza As Integer

        Public trading As Boolean
        Public tradingSmart As Boolean
        Public tradingNTicks As Integer
        Public tradingdeltadec As Decimal
        Public tradingdeltaTipo As STRTG_tipoDeltaQuota
        Public ripetisuccesso As Boolean
        Public NRO_Rip As Integer

        Public SL_attivo As Boolean
        Public SL_Attiva_A As Integer
        Public Attiva_A_deltadec As Decimal
        Public Attiva_A_deltaTipo As STRTG_tipoDeltaQuota
        Public SL_Piazza_A As Integer
        Public Piazza_A_deltadec As Decimal
        Public Piazza_A_deltaTipo As STRTG_tipoDeltaQuota
        Public SL_Smart As Boolean
        Public SL_Insegui As Boolean

        Public fillorkill As Boolean
        ''' <summary>
        ''' fokseconds is the only field here with an initializer, set to 10. The other fields start
        ''' at their type's default, so fillorkill stays False until it is set.
        ''' </summary>
        Public fokseconds As Integer = 10
        Public fok_istantaneo As Boolean
        Public idPiazza As String
    End Class

    <Serializable>
    Public Class clPA_AggPreferiti
        Public nota As String
    End Class

    <Serializable>
    Public Class clPA_ApriFinestraMkt
        Public pagina As Integer
    End Class


    <Serializable>
    Public Class clPA_EvidenziaSelezione
        Public sceltaSelezione As STRTG_tipoSelezione
        Public SelezioneManuale As Integer
        Public valorepos As Integer
        Public nomecontiene As String
        Public invertipos As Boolean
        Public NomeVMIDsel As String
        ''' <summary>
        ''' Color is a structure, so Colore is never Nothing. When it is not set, it equals
        ''' Color.Empty.
        ''' </summary>
        Public Colore As Color
        Public DurataSec As Integer
    End Class

    <Serializable>
    Public Class clPA_PiazzaScCondizionata
        Public lato As STRTG_tipoLato
        Public insegui As Boolean
        Public mantienisesospeso As Boolean

        ''' <summary>Importo piazzo o stop loss se non in formula</summary>
        Public stake As Decimal
        ''' <summary>
        ''' With stake above, these fields repeat STRTG_ParametriStake field for field.
        ''' </summary>
        Public idStakePredef As Long
        Public tipostake As STRTG_tipoStake
        Public formulaStake As String
        Public svStakeNome As String
        Public svStakeDove As STRTG_SVDove
        Public profittoresponsabilita As Boolean
        Public profitto1tick As Boolean
        Public payoutstake As Boolean
        Public percsaldo As Boolean


        Public sceltaSelezione As STRTG_tipoSelezione
        Public SelezioneManuale As Integer
        Public valorepos As Integer
        Public nomecontiene As String
        Public invertipos As Boolean
        Public NomeVMIDsel As String

        'Parametri se si utilizza la quota di ATTIVAZIONE
        Public quotaattivazione As Decimal
        ''' <summary>
        ''' The _A group holds the activation price and repeats the fields of STRTG_ParametriQuota
        ''' with an _A suffix. The _P group below does the same for the placing price.
        ''' </summary>
        Public formulaquota_A As String
        Public idQuotaPredef_A As Long
        Public svNome_A As String
        Public svDove_A As STRTG_SVDove
        Public deltaticks_A As Integer
        Public deltaDec_A As Decimal
        Public deltaTipo_A As STRTG_tipoDeltaQuota
        Public tipoquota_A As STRTG_tipoQuotaScommessa
        Public tiporifprec_A As STRTG_RifScPrec
        Public tiporifprecPB_A As STRTG_tipoLato
        Public escludimiescommesse_A As Boolean
        Public RifPrecTotAbb_A As Boolean
        Public RifPrecParzAbb_A As Boolean
        Public RifPrecNonAbb_A As Boolean

        'Parametri se si utilizza la quota di PIAZZAMENTO
        Public quotapiazzamento As Decimal
        ''' <summary>
        ''' The _P group has exactly the fields of the _A group. A field added to one should be
        ''' added to the other.
        ''' </summary>
        Public formulaquota_P As String
        Public idQuotaPredef_P As Long
        Public svNome_P As String
        Public svDove_P As STRTG_SVDove
        Public deltaticks_P As Integer
        Public deltaDec_P As Decimal
        Public deltaTipo_P As STRTG_tipoDeltaQuota
        Public tipoquota_P As STRTG_tipoQuotaScommessa
        Public tiporifprec_P As STRTG_RifScPrec
        Public tiporifprecPB_P As STRTG_tipoLato
        Public escludimiescommesse_P As Boolean
        Public RifPrecTotAbb_P As Boolean
        Public RifPrecParzAbb_P As Boolean
        Public RifPrecNonAbb_P As Boolean
        Public idPiazza As String
    End Class

    <Serializable>
    Public Class clPA_CancellaScommessa
        Public lato As STRTG_tipoLato
        Public sceltaSelezione As STRTG_tipoSelezione
        Public SelezioneManuale As Integer
        Public valorepos As Integer
        Public nomecontiene As String
        Public invertipos As Boolean
        Public NomeVMIDsel As String
        Public TutteLeSelezioni As Boolean
        Public tipoNonAbb As Boolean
        Public tipoPending As Boolean
        Public tipoStopLoss As Boolean
        Public tipoScCond As Boolean
        Public SottoTipoNonAbb As Integer
        Public tipoRangeQuote As STRTG_tipoRangeQuote

        ' prima quota
        Public quota_1 As Decimal
        ''' <summary>
        ''' The _1 and _2 groups repeat the fields of STRTG_ParametriQuota with a suffix. Keep them
        ''' aligned with that class and with each other.
        ''' </summary>
        Public formulaquota_1 As String
        Public idQuotaPredef_1 As Long
        Public svNome_1 As String
        Public svDove_1 As STRTG_SVDove
        Public deltaticks_1 As Integer
        Public deltaDec_1 As Decimal
        Public deltaTipo_1 As STRTG_tipoDeltaQuota
        Public tipoquota_1 As STRTG_tipoQuotaScommessa
        Public tiporifprec_1 As STRTG_RifScPrec
        Public tiporifprecPB_1 As STRTG_tipoLato
        Public escludimiescommesse_1 As Boolean
        Public RifPrecTotAbb_1 As Boolean
        Public RifPrecParzAbb_1 As Boolean
        Public RifPrecNonAbb_1 As Boolean

        ' seconda quota
        Public quota_2 As Decimal
        Public formulaquota_2 As String
        Public idQuotaPredef_2 As Long
        Public svNome_2 As String
        Public svDove_2 As STRTG_SVDove
        Public deltaticks_2 As Integer
        Public deltaDec_2 As Decimal
        Public deltaTipo_2 As STRTG_tipoDeltaQuota
        Public tipoquota_2 As STRTG_tipoQuotaScommessa
        Public tiporifprec_2 As STRTG_RifScPrec
        Public tiporifprecPB_2 As STRTG_tipoLato
        Public escludimiescommesse_2 As Boolean
        Public RifPrecTotAbb_2 As Boolean
        Public RifPrecParzAbb_2 As Boolean
        Public RifPrecNonAbb_2 As Boolean

        Public idPiazza As String
    End Class


    ''' <summary>Informazioni sulla strategia per Inviare un messaggio</summary>
    <Serializable>
    Public Class clPA_Messaggio
        Public testo As String   ' se in formula e' previsto il prefisso %F%
        Public dove As Integer
        Public sintesiregola As Boolean
        Public File_NomeFile As String
        Public File_ConOrario As Boolean
    End Class

    ''' <summary>Informazioni sulla strategia per Inviare un suono</summary>
    <Serializable>
    Public Class clPA_Suono
        Public percorso As String
    End Class

    ''' <summary>Informazioni sulla strategia per Inviare una email</summary>
    <Serializable>
    Public Class clPA_Email

        Public SMTP_Server As String
        ''' <summary>
        ''' 25 is the standard SMTP port. useSSLTLS starts False, so a new instance has no TLS
        ''' setting switched on.
        ''' </summary>
        Public SMTP_Port As Integer = 25
        Public username As String
        Public password As String
        Public fromName As String
        Public fromAddress As String
        Public useSSLTLS As Boolean
        Public toAddress As String
        Public subject As String
        Public message As String  ' se in formula e' previsto il prefisso %F%
        Public allegasintesiregola As Boolean
    End Class

    <Serializable>
    Public Class clPA_ResettaEsecRegola
        Public idregola As Long
        ''' <summary>Per ora non si utilizza. All'inizio era stato preso a modello clAbilRegola</summary>
        Public stato As Boolean
    End Class

    ''' <summary>Informazioni sulla strategia per Sospendere l'esecuzione di una regola</summary>
    <Serializable>
    Public Class clPA_SospendiRegola
        Public idregola As Long
        Public pausa_ms As Long
    End Class

    <Serializable>
    Public Class clPA_Cashout
        Public tipocashout As STRTG_tipoQuoteCashoutGlob
        Public cancellascommesse As Boolean
        Public sceltaSelezione As STRTG_tipoSelezione
        Public SelezioneManuale As Integer
        Public valorepos As Integer
        Public nomecontiene As String
        Public invertipos As Boolean
        Public NomeVMIDsel As String
        Public cashouttotale As Boolean
        Public TipoCO_Sel As Boolean
        ''' <summary>
        ''' From quota to RifPrecNonAbb, this class repeats the fields of STRTG_ParametriQuota flat
        ''' instead of holding an instance.
        ''' </summary>
        Public quota As Decimal
        Public formulaquota As String
        Public idQuotaPredef As Long
        Public svNome As String
        Public svDove As STRTG_SVDove
        Public deltaticks As Integer
        Public deltaDec As Decimal
        Public deltaTipo As STRTG_tipoDeltaQuota
        Public tipoquota As STRTG_tipoQuotaScommessa
        Public tiporifprec As STRTG_RifScPrec
        Public tiporifprecPB As STRTG_tipoLato
        Public escludimiescommesse As Boolean
        Public RifPrecTotAbb As Boolean
        Public RifPrecParzAbb As Boolean
        Public RifPrecNonAbb As Boolean
        Public persistenza As Integer
        Public percentualeCO As Decimal
        Public idPiazza As String
    End Class


    <Serializable>
    Public Class clPA_ArrestaStrategia
        Public qualemercato As Integer
    End Class

    <Serializable>
    Public Enum STRTG_MotivoSospensione As Integer
        ''' <summary>
        ''' Zero is the default of any enum field, so a new clPC_StatoMercato starts with motivososp
        ''' set to qualsiasi.
        ''' </summary>
        qualsiasi = 0
        goal = 1
        penalty = 2
    End Enum

    <Serializable>
    Public Enum STRTG_RifScPrec As Integer
        ''' <summary>
        ''' primapiazzata is 0, so every tiporifprec field in a newly created object starts with
        ''' this value. Code that reads the Description attribute gets these strings, not the member
        ''' names. Any integer already stored for this type maps back by number, so renumbering
        ''' changes its meaning.
        ''' </summary>
        <Description("STRTG_RifScPrec_PrimaPiaz")> primapiazzata = 0
        <Description("STRTG_RifScPrec_PiurecPiaz")> piurecpiazzata = 1
        <Description("STRTG_RifScPrec_QuotaMin")> quotamin = 2
        <Description("STRTG_RifScPrec_QuotaMax")> quotamax = 3
        <Description("STRTG_RifScPrec_PiurecAbb")> pirecabb = 4
    End Enum

    <Serializable>
    Public Enum STRTG_SVDove As Integer
        ''' <summary>
        ''' selezione is 0, so every svDove and svStakeDove field starts out pointing at the
        ''' selection.
        ''' </summary>
        <Description("Selezione")> selezione = 0
        <Description("Mercato")> mercato = 1
        <Description("Strategia")> strategia = 2
        <Description("Applicazione")> applicazione = 3
    End Enum

    <Serializable>
    Public Enum STRTG_TipoStoredValue As Integer
        ''' <summary>
        ''' No member uses the value 1, so an integer 1 converted to this type gives a value with no
        ''' name. A Select Case over the named members will not match it. Zero is tipo_integer, so a
        ''' new clPA_StoredValues starts with tipovalore set to tipo_integer.
        ''' </summary>
        tipo_integer = 0
        tipo_decimal = 2
        tipo_string = 3
        tipo_odd = 4
        tipo_datetime = 5
    End Enum

    ''' <summary>
    ''' Enums are serializable without the attribute, so fields of this type can still be
    ''' serialized.
    ''' </summary>
    Public Enum STRTG_protectionStatus As Integer
        Free = 0
        Locked = 1
        Unlocked = 2
        MyUnlocked = 3
    End Enum

    <Serializable>
    Public Enum STRTG_statoSelezione As Integer
        ''' <summary>
        ''' ACTIVE is 0, so a new clPC_StatoSelezione starts with statoselezione set to ACTIVE.
        ''' </summary>
        <Description("STATO_SELEZIONE_ACTIVE")> ACTIVE = 0
        <Description("STATO_SELEZIONE_WINNER")> WINNER = 1
        <Description("STATO_SELEZIONE_LOSER")> LOSER = 2
        <Description("STATO_SELEZIONE_PLACED")> PLACED = 3
        <Description("STATO_SELEZIONE_REMOVED_VACANT")> REMOVED_VACANT = 4
        <Description("STATO_SELEZIONE_REMOVED")> REMOVED = 5
        <Description("STATO_SELEZIONE_HIDDEN")> HIDDEN = 6
    End Enum

    <Serializable>
    Public Enum STRTG_statomercato As Integer
        ''' <summary>
        ''' Aperto is 0, so a new clPC_StatoMercato reports an open market until statomercato is
        ''' set.
        ''' </summary>
        <Description("STATO_MERCATO_APERTO")> Aperto = 0
        <Description("STATO_MERCATO_SOSPESO")> Sospeso = 1
        <Description("STATO_MERCATO_CHIUSO")> Chiuso = 2
    End Enum

End Module
