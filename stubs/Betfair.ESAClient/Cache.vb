' Sostituto della libreria client dello stream Exchange di Betfair: cache dei mercati e degli
' ordini tenute aggiornate dai messaggi mcm e ocm (Betfair.ESAClient.Cache), con gli eventi e le
' istantanee che il programma legge.
Imports Betfair.ESAClient.Protocol
Imports Betfair.ESASwagger.Model

Namespace Betfair.ESAClient.Cache

    ''' <summary>Chiave di un runner: selezione e handicap (0 se assente).</summary>
    Public Structure RunnerId
        Public ReadOnly Property SelectionId As Long
        Public ReadOnly Property Handicap As Double

        Public Sub New(selectionId As Long, handicap As Double)
            Me.SelectionId = selectionId
            Me.Handicap = handicap
        End Sub
    End Structure

#Region "Mercati"

    Public Class MarketRunnerPrices
        Public Property AvailableToBack As List(Of PriceSize)
        Public Property AvailableToLay As List(Of PriceSize)
        Public Property BestDisplayAvailableToBack As List(Of PriceSize)
        Public Property BestDisplayAvailableToLay As List(Of PriceSize)
        Public Property Traded As List(Of PriceSize)
        Public Property LastTradedPrice As Double
        Public Property TradedVolume As Double
        Public Property StartingPriceNear As Double
        Public Property StartingPriceFar As Double
    End Class

    Public Class MarketRunnerSnap
        Public Property RunnerId As RunnerId
        Public Property Definition As RunnerDefinition
        Public Property Prices As MarketRunnerPrices
    End Class

    Public Class MarketSnap
        Public Property MarketId As String
        Public Property MarketDefinition As MarketDefinition
        Public Property MarketRunners As List(Of MarketRunnerSnap)
        Public Property TradedVolume As Double
    End Class

    Public Class MarketChangedEventArgs
        Inherits EventArgs
        Public Property Snap As MarketSnap
    End Class

    ''' <summary>Stato di un runner: scale per prezzo (atb, atl, trd) e per livello (bdatb, bdatl).</summary>
    Friend Class RunnerInCache
        Public Definizione As New RunnerDefinition
        Public Atb As New Dictionary(Of Double, Double)
        Public Atl As New Dictionary(Of Double, Double)
        Public Trd As New Dictionary(Of Double, Double)
        Public Bdatb As New Dictionary(Of Double, PriceSize)
        Public Bdatl As New Dictionary(Of Double, PriceSize)
        Public Ltp, Tv, Spn, Spf As Double

        ''' <summary>Applica una variazione: importo 0 toglie il prezzo o il livello.</summary>
        Public Sub Applica(rc As RunnerChange)
            AggiornaPerPrezzo(Atb, rc.Atb)
            AggiornaPerPrezzo(Atl, rc.Atl)
            AggiornaPerPrezzo(Trd, rc.Trd)
            AggiornaPerLivello(Bdatb, rc.Bdatb)
            AggiornaPerLivello(Bdatl, rc.Bdatl)
            If rc.Ltp.HasValue Then Ltp = rc.Ltp.Value
            If rc.Tv.HasValue Then Tv = rc.Tv.Value
            If rc.Spn.HasValue Then Spn = rc.Spn.Value
            If rc.Spf.HasValue Then Spf = rc.Spf.Value
        End Sub

        Private Shared Sub AggiornaPerPrezzo(scala As Dictionary(Of Double, Double), righe As List(Of List(Of Double)))
            If righe Is Nothing Then Exit Sub
            For Each r In righe
                If r(1) = 0 Then scala.Remove(r(0)) Else scala(r(0)) = r(1)
            Next
        End Sub

        Private Shared Sub AggiornaPerLivello(scala As Dictionary(Of Double, PriceSize), righe As List(Of List(Of Double)))
            If righe Is Nothing Then Exit Sub
            For Each r In righe
                If r(2) = 0 Then scala.Remove(r(0)) Else scala(r(0)) = New PriceSize(r(1), r(2))
            Next
        End Sub

        Public Function Prezzi() As MarketRunnerPrices
            Return New MarketRunnerPrices With {
                .AvailableToBack = Atb.OrderByDescending(Function(k) k.Key).Select(Function(k) New PriceSize(k.Key, k.Value)).ToList,
                .AvailableToLay = Atl.OrderBy(Function(k) k.Key).Select(Function(k) New PriceSize(k.Key, k.Value)).ToList,
                .Traded = Trd.OrderBy(Function(k) k.Key).Select(Function(k) New PriceSize(k.Key, k.Value)).ToList,
                .BestDisplayAvailableToBack = Bdatb.OrderBy(Function(k) k.Key).Select(Function(k) k.Value).ToList,
                .BestDisplayAvailableToLay = Bdatl.OrderBy(Function(k) k.Key).Select(Function(k) k.Value).ToList,
                .LastTradedPrice = Ltp, .TradedVolume = Tv, .StartingPriceNear = Spn, .StartingPriceFar = Spf}
        End Function
    End Class

    Friend Class MercatoInCache
        Public Definizione As MarketDefinition
        Public Tv As Double
        Public Runners As New Dictionary(Of RunnerId, RunnerInCache)

        Public Function Runner(id As RunnerId) As RunnerInCache
            If Not Runners.ContainsKey(id) Then Runners(id) = New RunnerInCache
            Return Runners(id)
        End Function
    End Class

    ''' <summary>Mercati sottoscritti, aggiornati da ogni mcm; MarketChanged esce per ogni mercato variato.</summary>
    Public Class MarketCache
        Private ReadOnly m_mercati As New Dictionary(Of String, MercatoInCache)

        Public Event MarketChanged As EventHandler(Of MarketChangedEventArgs)

        ''' <summary>
        ''' In this stub a market is never removed, not even when its definition turns closed. The
        ''' library's market cache removes closed markets by default.
        ''' </summary>
        Friend Sub OnMarketChange(mc As MarketChange)
            If mc.Img OrElse Not m_mercati.ContainsKey(mc.Id) Then m_mercati(mc.Id) = New MercatoInCache
            Dim m = m_mercati(mc.Id)
            If mc.MarketDefinition IsNot Nothing Then
                m.Definizione = mc.MarketDefinition
                For Each rd In If(mc.MarketDefinition.Runners, New List(Of RunnerDefinition))
                    m.Runner(New RunnerId(rd.Id, rd.Hc)).Definizione = rd
                Next
            End If
            If mc.Tv.HasValue Then m.Tv = mc.Tv.Value
            For Each rc In If(mc.Rc, New List(Of RunnerChange))
                m.Runner(New RunnerId(rc.Id, rc.Hc)).Applica(rc)
            Next
            Dim snap As New MarketSnap With {.MarketId = mc.Id, .MarketDefinition = m.Definizione, .TradedVolume = m.Tv,
                .MarketRunners = m.Runners.Select(Function(r) New MarketRunnerSnap With {.RunnerId = r.Key, .Definition = r.Value.Definizione, .Prices = r.Value.Prezzi}).ToList}
            RaiseEvent MarketChanged(Me, New MarketChangedEventArgs With {.Snap = snap})
        End Sub
    End Class

#End Region

#Region "Ordini"

    Public Class OrderMarketRunnerSnap
        Public Property RunnerId As RunnerId
        Public Property UnmatchedOrders As Dictionary(Of String, Order)
    End Class

    Public Class OrderMarketSnap
        Public Property MarketId As String
        Public Property OrderMarketRunners As List(Of OrderMarketRunnerSnap)
    End Class

    ''' <summary>Ordini di un mercato per runner (id ordine -> ultimo stato ricevuto).</summary>
    Public Class OrderMarket
        Friend ReadOnly Runners As New Dictionary(Of RunnerId, Dictionary(Of String, Order))
        Friend MarketId As String

        Public ReadOnly Property Snap As OrderMarketSnap
            Get
                Return New OrderMarketSnap With {.MarketId = MarketId,
                    .OrderMarketRunners = Runners.Select(Function(r) New OrderMarketRunnerSnap With {.RunnerId = r.Key, .UnmatchedOrders = New Dictionary(Of String, Order)(r.Value)}).ToList}
            End Get
        End Property
    End Class

    Public Class OrderMarketChangedEventArgs
        Inherits EventArgs
        Public Property OrderMarket As OrderMarket

        Public ReadOnly Property Snap As OrderMarketSnap
            Get
                Return OrderMarket.Snap
            End Get
        End Property
    End Class

    ''' <summary>Ordini dei mercati, aggiornati da ogni ocm; OrderMarketChanged esce per ogni mercato variato.</summary>
    Public Class OrderCache
        Private ReadOnly m_mercati As New Dictionary(Of String, OrderMarket)

        Public Event OrderMarketChanged As EventHandler(Of OrderMarketChangedEventArgs)

        Friend Sub OnOrderChange(oc As OrderMarketChange)
            If oc.FullImage OrElse Not m_mercati.ContainsKey(oc.Id) Then m_mercati(oc.Id) = New OrderMarket With {.MarketId = oc.Id}
            Dim om = m_mercati(oc.Id)
            For Each orc In If(oc.Orc, New List(Of OrderRunnerChange))
                Dim id As New RunnerId(orc.Id, orc.Hc)
                If orc.FullImage OrElse Not om.Runners.ContainsKey(id) Then om.Runners(id) = New Dictionary(Of String, Order)
                ' This stub keeps only the unmatched orders (uo). The change's matched back and
                ' lay ladders (mb, ml) are ignored, while the library's order cache tracks them.
                For Each o In If(orc.Uo, New List(Of Order))
                    om.Runners(id)(o.Id) = o
                Next
            Next
            RaiseEvent OrderMarketChanged(Me, New OrderMarketChangedEventArgs With {.OrderMarket = om})
        End Sub
    End Class

#End Region

End Namespace
