' Debounces refreshes of the selector list: every request restarts one shared timer, and
' AggiornaListaSelettore runs only when the timer ticks with no newer request and
' m_blocca_aggLista is false.
Partial Public Class frmSelettore
    Inherits System.Windows.Forms.Form

    Private WithEvents tmrAggiornamentoSelettore As Timer

    'DEBOUNCE
    'DEBOUNCE
    Private Sub InitAggiornaDebounce()
        If tmrAggiornamentoSelettore Is Nothing Then
            tmrAggiornamentoSelettore = New Timer()
            tmrAggiornamentoSelettore.Interval = DefaultAggiornaDelayMs
        End If
    End Sub

    Private Sub RequestAggiornaListaSelettore(Optional delayMs As Integer = DefaultAggiornaDelayMs)
        Try
            If tmrAggiornamentoSelettore Is Nothing Then InitAggiornaDebounce()
            tmrAggiornamentoSelettore.Interval = delayMs
            ' Stopping before starting resets the countdown, so a burst of requests collapses into
            ' one refresh after the last one.
            tmrAggiornamentoSelettore.Stop()
            tmrAggiornamentoSelettore.Start()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub tmrAggiornamentoSelettore_Tick(sender As Object, e As EventArgs) Handles tmrAggiornamentoSelettore.Tick
        Try
            ' Stopped first so each burst yields one refresh instead of one per interval.
            tmrAggiornamentoSelettore.Stop()
            If m_blocca_aggLista Then
                ' While updates are blocked, the timer re-arms itself, so the refresh is postponed
                ' rather than dropped.
                tmrAggiornamentoSelettore.Start()
                Return
            End If
            AggiornaListaSelettore()

        Catch ex As Exception
            Dim currentMethodReflection As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            LogError(ex, currentMethodReflection)
        End Try
    End Sub

End Class
