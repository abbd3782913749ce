' Refreshes the ladder chart image and opens a market window from this ladder control. The chart
' refresh is guarded by a shared flag, so overlapping calls, such as timer ticks arriving during
' an awaited load, exit at once. The market button acts only in board mode and passes the current
' market's sport, event and market ids.
Imports System.Collections.Concurrent
Imports SyriRen.modMain

Partial Public Class bookladder
    Inherits UserControl

    Private Async Sub AggiornaGraficoLadder(ByVal chiamataDaTimer As Boolean)

        Try

            If m_aggiornandograficiladders Then
                Exit Sub
            End If
            m_aggiornandograficiladders = True

            ' Timer-driven refreshes run only when the lower panel is active with the chart tab
            ' selected, or when the panel is detached; non-timer calls always load.
            If (BL_PannelloInfAttivo AndAlso Me.TabGrafico.SelectedTab Is TP_Grafico) Or Not chiamataDaTimer Or Me.pannelloInfStaccato Then

                ' A False result gets exactly one retry, and the second result is not checked.
                If Await LoadImageGrafico() = False Then
                    Await LoadImageGrafico()
                End If

            End If

            ' The flag is cleared only after the awaited load finishes, so new calls are turned
            ' away for the whole load.
            m_aggiornandograficiladders = False

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim methodName As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    Private Async Sub TSB_ApriFrmMkt_Click(sender As Object, e As EventArgs) Handles TSB_ApriFrmMkt.Click

        Try

            If m_modotabellone Then

                Await modMain.GLOB_MAINFORM.creaFinestraMercato(BL_BTmercato.idSport, BL_BTmercato.idEvento, BL_BTmercato.idMercato, "", "", modMain.modoFinMercato.indefinito)
                ' Brings the parent form back to the front after the market window is created.
                CType(Me.ParentForm, Form).BringToFront()

            End If

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim methodName As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub
End Class
