' Sostituto della libreria client dello stream Exchange di Betfair: enumerazioni e modelli dei
' messaggi (Betfair.ESAClient.Protocol, .Enums, Betfair.ESASwagger.Model, .Enums), solo quelli
' che il programma nomina o che servono a leggere i messaggi. Gli ordini dei valori seguono gli
' enum del programma (MarketStatus, RunnerStatus, PriceLadderType) e i codici che modBetFairESA
' legge per numero.
Imports System.Text.RegularExpressions

Namespace Betfair.ESAClient.Protocol

    Public Enum ConnectionStatus
        STOPPED
        CONNECTED
        AUTHENTICATED
        SUBSCRIBED
        DISCONNECTED
    End Enum

    Public Enum MarketStatus
        INACTIVE
        OPEN
        SUSPENDED
        CLOSED
    End Enum

    Public Class PriceSize
        Public Property Price As Double
        Public Property Size As Double

        Public Sub New(price As Double, size As Double)
            Me.Price = price
            Me.Size = size
        End Sub
    End Class

End Namespace

Namespace Betfair.ESAClient.Enums

    Public Enum MarketStatus
        INACTIVE
        OPEN
        SUSPENDED
        CLOSED
    End Enum

    Public Enum RunnerStatus
        ACTIVE
        WINNER
        LOSER
        PLACED
        REMOVED_VACANT
        REMOVED
        HIDDEN
    End Enum

    Public Enum PriceLadderType
        CLASSIC
        FINEST
        LINE_RANGE
    End Enum

End Namespace

Namespace Betfair.ESASwagger.Enums

    Public Enum MarketStatus
        INACTIVE
        OPEN
        SUSPENDED
        CLOSED
    End Enum

End Namespace

Namespace Betfair.ESASwagger.Model

    Public Enum MarketStatus
        INACTIVE
        OPEN
        SUSPENDED
        CLOSED
    End Enum

    Public Enum RunnerStatus
        ACTIVE
        WINNER
        LOSER
        PLACED
        REMOVED_VACANT
        REMOVED
        HIDDEN
    End Enum

    ''' <summary>Campi e profondità dei prezzi chiesti nella sottoscrizione dei mercati.</summary>
    Public Class MarketDataFilter
        ''' <summary>
        ''' The stream's fields filter also accepts EX_BEST_OFFERS and SP_TRADED, which this enum
        ''' has no member for, so a subscription built from it can never ask for them.
        ''' </summary>
        Public Enum FieldsEnum
            ExBestOffersDisp
            ExAllOffers
            ExTraded
            ExTradedVol
            ExLtp
            ExMarketDef
            SpProjected
        End Enum

        Public Property Fields As List(Of FieldsEnum?)
        Public Property LadderLevels As Integer?

        ''' <summary>Forma del filtro nel messaggio: ExBestOffersDisp diventa "EX_BEST_OFFERS_DISP".</summary>
        Friend Function PerMessaggio() As Object
            Return New With {.fields = Fields.Select(Function(f) Regex.Replace(f.ToString, "(?<=[a-z])([A-Z])", "_$1").ToUpper).ToList,
                             .ladderLevels = LadderLevels}
        End Function
    End Class

    ''' <summary>Definizione del mercato come arriva nello stream (marketDefinition).</summary>
    Public Class MarketDefinition
        ''' <summary>
        ''' Only the marketDefinition fields listed in this class are kept when a message is
        ''' deserialized. The rest, such as eventId, marketType or marketTime, are dropped silently
        ''' by Newtonsoft's default handling, whereas the library's model carries them.
        ''' </summary>
        Public Enum StatusEnum
            INACTIVE
            OPEN
            SUSPENDED
            CLOSED
        End Enum

        Public Property Status As StatusEnum
        Public Property InPlay As Boolean
        Public Property BetDelay As Integer
        Public Property BspReconciled As Boolean
        Public Property Complete As Boolean
        Public Property Version As Long
        Public Property NumberOfActiveRunners As Integer
        Public Property SuspendReason As String
        Public Property BetDelayModels As List(Of String)
        Public Property Runners As List(Of RunnerDefinition)
    End Class

    ''' <summary>Definizione di un runner nella marketDefinition; Status nell'ordine dello stream.</summary>
    Public Class RunnerDefinition
        Public Enum StatusEnum
            ACTIVE
            WINNER
            LOSER
            REMOVED
            REMOVED_VACANT
            HIDDEN
            PLACED
        End Enum

        Public Property Id As Long
        Public Property Hc As Double
        Public Property Status As StatusEnum
        Public Property Bsp As Double?
    End Class

    ''' <summary>Ordine non abbinato come arriva nello stream (uo).</summary>
    Public Class Order
        Public Enum StatusEnum
            E
            EC
        End Enum
        Public Enum SideEnum
            B
            L
        End Enum
        Public Enum PtEnum
            L
            P
            MOC
        End Enum
        Public Enum OtEnum
            L
            LOC
            MOC
        End Enum

        Public Property Id As String
        Public Property P As Double
        Public Property S As Double
        Public Property Side As SideEnum
        Public Property Status As StatusEnum
        Public Property Pt As PtEnum
        Public Property Ot As OtEnum
        Public Property Pd As Long
        Public Property Sm As Double
        Public Property Sr As Double
        Public Property Sl As Double
        Public Property Sc As Double
        Public Property Sv As Double
        Public Property Avp As Double?
        Public Property Bsp As Double?
        Public Property Cd As Long?
    End Class

    ''' <summary>Messaggio ricevuto dallo stream: connection, status, mcm oppure ocm.</summary>
    Friend Class ChangeMessage
        Public Property Op As String
        Public Property Id As Integer?
        Public Property Ct As String
        Public Property StatusCode As String
        Public Property ErrorCode As String
        Public Property ConnectionClosed As Boolean
        Public Property Mc As List(Of MarketChange)
        Public Property Oc As List(Of OrderMarketChange)
    End Class

    Friend Class MarketChange
        Public Property Id As String
        Public Property Img As Boolean
        Public Property Tv As Double?
        Public Property MarketDefinition As MarketDefinition
        Public Property Rc As List(Of RunnerChange)
    End Class

    ''' <summary>Variazioni di un runner: atb/atl/trd [prezzo, importo]; batb/batl/bdatb/bdatl [livello, prezzo, importo].</summary>
    Friend Class RunnerChange
        Public Property Id As Long
        Public Property Hc As Double
        Public Property Atb As List(Of List(Of Double))
        Public Property Atl As List(Of List(Of Double))
        Public Property Trd As List(Of List(Of Double))
        Public Property Batb As List(Of List(Of Double))
        Public Property Batl As List(Of List(Of Double))
        Public Property Bdatb As List(Of List(Of Double))
        Public Property Bdatl As List(Of List(Of Double))
        Public Property Ltp As Double?
        Public Property Tv As Double?
        Public Property Spn As Double?
        Public Property Spf As Double?
    End Class

    Friend Class OrderMarketChange
        Public Property Id As String
        Public Property FullImage As Boolean
        Public Property Orc As List(Of OrderRunnerChange)
    End Class

    Friend Class OrderRunnerChange
        Public Property Id As Long
        Public Property Hc As Double
        Public Property FullImage As Boolean
        Public Property Uo As List(Of Order)
    End Class

End Namespace
