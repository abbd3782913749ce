' Part of frmMercato in which lvOrdini losing focus re-runs ValutaPulsantiAttivi, so button states
' are recomputed whenever focus leaves the list.
Imports SyriRen.FormattazioneNumeri
Imports SyriRen.Dicersi
Imports SyriRen.Piazzamento
Imports SyriRen.Trading
Imports SyriRen.Competizioni
Imports Newtonsoft.Json
Imports ScottPlot

Partial Public Class frmMercato
    Inherits Form

    Private Sub lvOrdini_LostFocus(sender As Object, e As EventArgs)
        ValutaPulsantiAttivi()
    End Sub

End Class
