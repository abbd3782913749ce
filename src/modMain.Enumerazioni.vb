' Declares shared enumerations for selection-filter kinds, chart point kinds, error codes,
' message-box icons, detachable windows and market display modes, plus small data holders for
' order references and market identifiers. gestoreVolumiRec keeps a rolling recent-volume total
' for each of 350 rows. addVolume queues a timestamped amount and adds it to the row total, and
' Ricalcola removes entries older than IntervalloSec and subtracts them. Totals only shrink when
' Ricalcola runs, so it has to be called repeatedly.
Imports System.Net.Mime.MediaTypeNames
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Web
Imports SyriRen.modOpzioni.BTOptions
Imports Betfair.ESAClient.Protocol
Imports Betfair.ESAClient.Protocols
Imports Microsoft.Web.WebView2.Core
Imports Microsoft.Web.WebView2.WinForms
Imports ScottPlot
Imports ScottPlot.Plottables
Imports ScottPlot.WinForms

Partial Public Module modMain


#Region "classi"

    ''' <summary>
    ''' Each Description holds a key made from the enum name and the member's number. Serialized
    ''' data stores the number, so changing a value would change the meaning of saved filters.
    ''' </summary>
    <Serializable()>
    Public Enum FiltroSel_TipoSelezione
        <System.ComponentModel.Description("ENUM_FiltroSel_TipoSelezione_0")>
        NonDefinito = 0
        <System.ComponentModel.Description("ENUM_FiltroSel_TipoSelezione_1")>
        PosizioneBF = 1
        <System.ComponentModel.Description("ENUM_FiltroSel_TipoSelezione_2")>
        NomeContiene = 2
        <System.ComponentModel.Description("ENUM_FiltroSel_TipoSelezione_3")>
        QualsiasiSelezione = 3
        <System.ComponentModel.Description("ENUM_FiltroSel_TipoSelezione_4")>
        PosizioneQP = 4
        <System.ComponentModel.Description("ENUM_FiltroSel_TipoSelezione_5")>
        PosizioneQB = 5
        <System.ComponentModel.Description("ENUM_FiltroSel_TipoSelezione_6")>
        PosizioneUQS = 6
        <System.ComponentModel.Description("ENUM_FiltroSel_TipoSelezione_7")>
        PosizioneVolumi = 7
    End Enum

    Public Enum tipoPuntoGrafico
        QUOTA = 0
        INIZIOSOSP = 1
        FINESOSP = 2
        CHIUSURA = 3
    End Enum

    Partial Public Class clStopLoss
        ''' <summary>
        ''' Initialized at declaration, so the list is never Nothing on a new instance.
        ''' </summary>
        Public listaIdPendingLanciati As New List(Of String)
        Public Property customerOrderRef As String = ""
        Public Property customerStrategyRef As String = ""
        Public Property idmercatostrategia As String = ""
        Public Property slot1a5strategia As Integer
        Public Property nomeregola As String = ""
        Public Property tagAutomazione As String = ""
    End Class


    ''' <summary>
    ''' The three identifiers have no initializer and start as Nothing, while the two descriptions
    ''' start as empty strings.
    ''' </summary>
    Public Class clSimpleMarketIDS
        Public idmercato As String
        Public idevento As String
        Public idSport As String
        Public descr_mercato As String = ""
        Public descr_evento As String = ""
    End Class

    ''' <summary>
    ''' Nessuno is 0, which is also the default of an unassigned variable of this type.
    ''' </summary>
    Public Enum BTErrorCode
        Nessuno = 0
        StakeTroppoBasso = 1
        IPR = 2
        EsitiGiaEqualizzati = 3
        VincitaTroppoAlta = 4
        NoQuotePerBancare = 5
        NoQuotePerPuntare = 6
    End Enum

    ''' <summary>
    ''' enumerativo che identifica le possibili icone di una MessageBox BT
    ''' </summary>
    Public Enum BTMSGBoxIcon
        ''' <summary>
        ''' Values are implicit (0 to 3) in declaration order, so reordering the members renumbers
        ''' them.
        ''' </summary>
        info
        warning
        question
        errore
    End Enum

    Public Class gestoreVolumiRec

        Private Class clVolumeRec
            Public Volume As Decimal
            Public DataVol As DateTime
        End Class

        ''' <summary>
        ''' Has 350 slots, indexed 0 to 349. Each slot equals the sum of the volumes still queued in
        ''' the same row of listaVolumiRec.
        ''' </summary>
        Public VolumeRecTotale(349) As Decimal
        ''' <summary>
        ''' Read from the options once, in the constructor. Changing the option later does not
        ''' affect an existing instance.
        ''' </summary>
        Public IntervalloSec As Integer

        ''' <summary>
        ''' One FIFO per row. Entries are stamped with Now as they are added, so the oldest entry is
        ''' always at the front.
        ''' </summary>
        Private listaVolumiRec(349) As Queue(Of clVolumeRec)


        Public Sub New()
            Dim a As Integer
            ' Every queue is created here, so addVolume and Ricalcola never meet a Nothing queue.
            For a = 0 To 349
                listaVolumiRec(a) = New Queue(Of clVolumeRec)
            Next
            IntervalloSec = BTOptions.Ladder.VolRecentisecondi
        End Sub


        Public Sub addVolume(volumerec As Decimal, riga As Integer)
            Try
                Dim newgV = New clVolumeRec With {.Volume = volumerec, .DataVol = Now}
                ' An riga outside 0 to 349 throws before the total changes, and the catch drops
                ' that volume.
                listaVolumiRec(riga).Enqueue(newgV)
                VolumeRecTotale(riga) += volumerec
            Catch ex As Exception
                Dim metodo As MethodBase = MethodBase.GetCurrentMethod
                Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
            End Try
        End Sub

        Public Sub Ricalcola()
            Try
                Dim riga As Integer
                For riga = 0 To 349
                    Dim first As Boolean = True
                    ' Stops at the first entry that is still young, because every later entry is
                    ' younger. Example: IntervalloSec 10, ages 12s, 11s, 4s with volumes 5, 3, 2.
                    ' The total goes from 10 to 2, and the loop ends at the 4s entry.
                    While first And listaVolumiRec(riga).Count > 0
                        Dim newgV = listaVolumiRec(riga).Peek
                        ' Uses >=, so an entry exactly IntervalloSec old expires. With
                        ' IntervalloSec 0, every entry expires on the next call.
                        If (Now - newgV.DataVol).TotalSeconds >= IntervalloSec Then
                            VolumeRecTotale(riga) -= newgV.Volume
                            listaVolumiRec(riga).Dequeue()
                        Else
                            first = False
                        End If
                    End While
                Next
            Catch ex As Exception
                Dim metodo As MethodBase = MethodBase.GetCurrentMethod
                Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
            End Try
        End Sub

    End Class


    Public Enum tipoFinestraStaccata
        bookladder
        graficoladder
        lvordini
        graficoBF
        tab_ladder
        tab_log
        tab_griglia
        tab_casi
        tab_inattesa
        tab_predictor
        tab_storedvalues
        tab_statistiche
        tab_traderscopio
        tab_quoteEQ
    End Enum

    Public Enum modoFinMercato
        ''' <summary>
        ''' -1 keeps "undefined" apart from normale, which is 0 and is the default of an unassigned
        ''' variable.
        ''' </summary>
        indefinito = -1
        normale = 0
        sologriglia = 1
        sololadder = 2
        solotraderscopio = 3
    End Enum
#End Region


End Module
