' Opens a floating chart window for one runner of the current market, or brings the existing one
' to the front if it is already open. Each window is keyed by market id, selection id and
' handicap, and holds a reference back to this form. Any error is logged and shown to the user as
' a warning.
Imports SyriRen.modBetfair
Imports SyriRen.CoreLogic
Imports Newtonsoft.Json
Imports System.Web
Imports System.Net.Http
Imports MailKit
Imports MimeKit
Imports System.IO.Compression
Imports SyriRen.modMain
Imports System.Drawing.Drawing2D
Imports SyriRen.modTelegram.TelegramAPI
Imports SyriRen.modTelegram.TelegramClasses
Imports SyriRen.modBetfairProxy
Imports SyriRen.goalServeClass
Imports Microsoft.Web.WebView2.Core
Imports Microsoft.Web.WebView2.WinForms
Imports System.Reflection


Partial Public Class frmMercato
    Inherits System.Windows.Forms.Form

    Private Async Sub ApriGraficoBF(ibtr As Integer)

        Try
            ' A window is reused only if market, selection and handicap all match as strings. The
            ' first match is shown and the method exits, so two windows that differ only in
            ' handicap stay separate.
            For Each frmAperto As frmDetached In Application.OpenForms.OfType(Of frmDetached)()
                If frmAperto.grafico_idmercato = m_btmercato.idMercato AndAlso frmAperto.grafico_idsel = m_btmercato.BTRunner(ibtr).selectionId.ToString AndAlso frmAperto.grafico_handicapsel = m_btmercato.BTRunner(ibtr).handicap.ToString Then
                    frmAperto.Show()
                    frmAperto.BringToFront()
                    Exit Sub
                End If
            Next

            Dim frmDetached As New frmDetached

            frmDetached.StartPosition = FormStartPosition.Manual
            frmDetached.Text = m_btmercato.BTRunner(ibtr).selectionNameWH & " | " & m_btmercato.getTitoloMercato(False)
            frmDetached.MinimumSize = New Size(200, 200)
            frmDetached.Width = 340 : frmDetached.Height = 300

            ' These are the keys the loop above compares, so a later call finds this window.
            frmDetached.grafico_idmercato = m_btmercato.idMercato
            frmDetached.grafico_handicapsel = m_btmercato.BTRunner(ibtr).handicap.ToString
            frmDetached.grafico_idsel = m_btmercato.BTRunner(ibtr).selectionId.ToString
            frmDetached.rifFRMMercato = Me

            frmDetached.Show()
            frmDetached.BringToFront()
            frmDetached.TopMost = True
            ' The window type is set before the awaited image load, and the timer starts only
            ' after that first load finishes.
            frmDetached.tipo = tipoFinestraStaccata.graficoBF
            Await frmDetached.LoadImageGrafico()
            frmDetached.Timer1.Start()
        Catch ex As Exception
            ' An Async Sub cannot be awaited by its caller, so errors from the load are caught
            ' here.
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            LogError(ex, metodo)
            ShowBT_MSGBOX(Me, ex.Message, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
        End Try

    End Sub


End Class
