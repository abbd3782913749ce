''' <summary>
''' Classe che rappresenta ciascun Market Processor. Contiene tutte le sue proprietà.
''' </summary>
''' <remarks></remarks>
<Serializable()>
Public Class clMKTProcessor

    ''' <summary>
    ''' Temporary ID taken at construction, used above all by the market processor options form.
    ''' </summary>
    Public id As Long = staccaID()                          ' ID invece solo temporaneo, che servirà sopratutto al form opzioni marketprocessor

    Public name As String                           ' nome del market processor

    Private m_status As Boolean

    Public idSport As String                        ' applica a questo filtro
    Public idFiltro As String                       ' applica a questo filtro
    Public percorsostrategia As String              ' applica questa strategia
    Public nomestrategia As String
    ''' <summary>
    ''' Default 300 seconds, so the market is recalculated every five minutes.
    ''' </summary>
    Public refreshrateSeconds As Integer = 300                ' ogni quanto ricalcola il market
    Public maxmarketsinreftime As Integer = 0          ' Massimo numero di strategie applicabile in un refresh time
    Public refTimeSeconds As Integer = 0           ' valore calcolato automaticamente (Rateo)
    Public ESEC_MarketAddedInRefTime As Integer             ' conta quante strategie sono state aggiunte nel refreshtime corrente
    Public datestartreftime As Date = Date.MinValue              ' data inizio del refreshtime & reset di <ESEC_marketsAddedInRefTime>
    Public iniziotraore As Integer = 2
    Public iniziodaore As Integer = 0

    Public sostituisciStratFerme As Boolean         ' può sostituire strategie ferme?

    Public datestarted As Date = Date.MinValue                 ' data start del processor
    Public datelastrun As Date = Date.MinValue                 ' data l'ultimo loop del processor

    Public listalog As New List(Of clMKTProcLogElement)

    Public listamkttypes As New List(Of String) '  NomeEventoMKT.NomeMarket,

#Region "Proprietà provenienti da segnali"

    Public usasegnali As Boolean
    Public provider As String = ""
#End Region


    ''' <summary>
    ''' Aggiunge un elemento al log del processor, e lancia l'evento per informare tutti quelli in ascolto.
    ''' </summary>
    ''' <param name="dataora">Data dell'evento da loggare.</param>
    ''' <param name="descr">Descrizione da aggiungere al log.</param>
    ''' <remarks></remarks>
    Public Sub creaElementoLog(ByVal dataora As DateTime, ByVal descr As String)

        Dim newlogel As New clMKTProcLogElement()

        newlogel.dataora = dataora
        newlogel.descrizione = descr
        ' The element is added before the event is raised, so listeners already see it in
        ' listalog.
        listalog.Add(newlogel)

        RaiseEvent LogAggiunto(Me)

    End Sub

    Public Sub New()

    End Sub

    Public Property status As Boolean
        Get
            Return m_status
        End Get
        Set(ByVal value As Boolean)
            ' Acts only on a real transition. Setting status to its current value changes nothing.
            If Not m_status And value = True Then
                datestarted = Now                          ' aggiorno la data di start
                ' A new list replaces the old one instead of clearing it, so anyone holding the
                ' old list keeps the previous run's entries. The new log starts with the start
                ' entry.
                listalog = New List(Of clMKTProcLogElement)        ' se il processor viene startato, allora inizializziamo da zero il log
                creaElementoLog(Now, name & " | " & My.Resources.RisorseBT.Processor_avviato)

                ' The per-reference-time counter and its start are reset, so maxmarketsinreftime
                ' counts from the restart.
                ESEC_MarketAddedInRefTime = 0                '2019/07/20 , reset num strategie
                datestartreftime = Now              '2019/07/20 , reset reftime

                listaidmktapplicati = New List(Of String)

            ElseIf m_status And value = False Then
                datelastrun = Date.MinValue
                creaElementoLog(Now, name & " | " & My.Resources.RisorseBT.Processor_arrestato)

                listaidmktapplicati = New List(Of String)

            End If

            ' Assigned last, so LogAggiunto handlers raised during the transition still read the
            ' old status.
            m_status = value

        End Set
    End Property

    ''' <summary>
    ''' No initializer, so it is Nothing on a new instance until status first changes.
    ''' </summary>
    Public listaidmktapplicati As List(Of String)

    Public Event LogAggiunto(ByRef sender As Object)

End Class
