' Toolstrip handlers for the market grid: one opens a chart window for a single runner of
' m_mercato_book, reusing an open window for the same runner; the other opens a market window for
' the same sport, event and market. Exceptions in both are caught and passed to LogError rather
' than rethrown.
Imports System.Runtime.InteropServices
Imports System.Text.Json
Imports System.Windows.Forms

Imports Betfair.ESAClient.Cache
Imports Newtonsoft.Json
Imports ScottPlot
Imports ScottPlot.Plottable

Partial Public Class ctlMarketGrid

#Region " TOOLSTRIP-BUTTONS "

    Private Async Sub ApriGraficoBF(ibtr As Integer)

        Try
            ' A window matches only if market id, selection id and handicap all agree, so the same
            ' selection with another handicap gets its own window.
            For Each finestra As SyriRen.frmDetached In Application.OpenForms().OfType(Of SyriRen.frmDetached)()
                If finestra.grafico_idmercato = m_mercato_book.idMercato AndAlso finestra.grafico_idsel = m_mercato_book.BTRunner(ibtr).selectionId.ToString AndAlso finestra.grafico_handicapsel = m_mercato_book.BTRunner(ibtr).handicap.ToString Then
                    finestra.Show()
                    finestra.BringToFront()
                    Exit Sub
                End If
            Next

            Dim Frm As New SyriRen.frmDetached
            With Frm
                .StartPosition = FormStartPosition.CenterScreen
                .Text = m_mercato_book.BTRunner(ibtr).selectionNameWH & " | " & m_mercato_book.getTitoloMercato(False)
                .MinimumSize = New System.Drawing.Size(200, 200)
                .Width = 340
                .Height = 300
                ' These three keys are what the loop above compares, so they must be set the same
                ' way.
                .grafico_idmercato = m_mercato_book.idMercato
                .grafico_handicapsel = m_mercato_book.BTRunner(ibtr).handicap.ToString
                .grafico_idsel = m_mercato_book.BTRunner(ibtr).selectionId.ToString
                .rifCTLMarketGrid = Me
                .Show()
                .BringToFront()
                .TopMost = True
                .tipo = tipoFinestraStaccata.graficoBF
                ' The timer is started only after the first image load has completed.
                Await .LoadImageGrafico
                .Timer1.Start()
            End With
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            LogError(ex, metodo)
        End Try

    End Sub

    Private Async Sub TSB_ApriFrmMkt_Click(sender As Object, e As EventArgs) Handles TSB_ApriFrmMkt.Click
        Try
            Await frmMain.creaFinestraMercato(m_mercato_book.idSport, m_mercato_book.idEvento, m_mercato_book.idMercato, "", "", modoFinMercato.indefinito)
            ' After the market window is created, the form hosting this grid is brought back in
            ' front.
            Me.ParentForm.BringToFront()
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            LogError(ex, metodo)
        End Try
    End Sub

#End Region

End Class
