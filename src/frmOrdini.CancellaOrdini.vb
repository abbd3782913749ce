' Cancels open bets from the orders form, either all at once from a button or one at a time by
' clicking the cancel column of the open-orders list. Both paths end by calling
' LeggiScommesseAperte to refresh the list of open bets. A single-bet click is mapped to its order
' through indiceListView, which ties each entry of DatiOrdiniAperti to a list row. In simulation
' mode the market object in BTListaMercati cancels the bet locally. Otherwise SCOMM_CancellaAsync
' sends the cancel request, and on success a log entry is written to the market and a sound may be
' played.
Imports System.IO
Imports System.Net.Http
Imports System.Numerics
Imports System.Web.HttpUtility
Imports Betfair.ESASwagger.Model
Imports Betfair.ESAClient.Cache
Imports Newtonsoft.Json
Imports System.Math
Imports MimeKit
Imports ScottPlot

Partial Public Class frmOrdini
    Inherits Form

    Private Async Sub BtnCancTutte_Click(sender As Object, e As EventArgs) Handles BtnCancTutte.Click
        Try
            BtnCancTutte.Image = My.Resources.RisorseBT._24_ani_cancel
            ' cancellatutteincorso stays True for the whole awaited CancellaTutte call, and the
            ' button shows an animated icon until the call completes.
            cancellatutteincorso = True
            Dim totalemercati As Integer = Await CancellaTutte()
            If totalemercati > 0 Then
                ' The count returned by CancellaTutte fills the placeholder of the "cancelled N
                ' bets" message, so a return of 3 shows 3.
                MessaggioErroreTemporizzato(String.Format(My.Resources.RisorseBT.Cancellate_N_Scommesse, totalemercati.ToString), 300, 220, 10000, -1, -1, True)
            Else
                MessaggioErroreTemporizzato(My.Resources.RisorseBT.Nessuna_Scommessa_Cancellata, 300, 220, 10000, -1, -1, False)
            End If
            ' The flag is cleared before the refresh so that LeggiScommesseAperte runs after the
            ' cancel-all has ended.
            cancellatutteincorso = False
            LeggiScommesseAperte()
            BtnCancTutte.Image = My.Resources.RisorseBT._16_cancel
        Catch ex As Exception
            ' Both the flag and the icon are reset here as well, so a failure does not leave the
            ' form marked as cancelling.
            cancellatutteincorso = False
            BtnCancTutte.Image = My.Resources.RisorseBT._16_cancel
            LogError(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

    Private Async Sub listAttuali_MouseUp(sender As Object, e As MouseEventArgs) Handles listAttuali.MouseUp
        Try
            With listAttuali.HitTest(e.X, e.Y)
                If .Item Is Nothing Then Exit Sub
                If .SubItem Is Nothing Then Exit Sub
                ' A click counts only when it lands on a non-empty cell of the cancel column of a
                ' real row.
                If .Item.Index > -1 AndAlso .SubItem Is .Item.SubItems(COLONNAAP_CANCELLA) AndAlso
                        .SubItem.Text <> "" Then
                    ' In simulation the bet is cancelled by its market object, with no remote
                    ' request and no list refresh.
                    If ModoSIMULAZIONE Then
                        ' cancella scommessa in simulazione
                        Dim op As clDatiOrdine = DatiOrdiniAperti.Find(Function(q) q.indiceListView = .Item.Index)
                        If op Is Nothing Then Exit Sub
                        Dim mk As clsBTMercato = BTListaMercati.Find(Function(m) m.idMercato = op.idMercato)
                        If mk Is Nothing Then Exit Sub
                        mk.CancellaScommesseConID("", New List(Of String) From {op.betId}, "", False)
                        Exit Sub
                    End If
                    For Each ordine In DatiOrdiniAperti
                        If ordine.indiceListView = .Item.Index Then
                            Dim prmC As New ParametriCancellaOrdine()
                            prmC.tagStrategia = BTOptions.Trading.BetTag
                            prmC.idMercato = ordine.idMercato
                            prmC.listaidgiocate = New List(Of String) From {ordine.betId}
                            ' The first order whose row index matches is sent, with the trading
                            ' bet tag. If that cancel returns False, the loop goes on to any later
                            ' order with the same index.
                            If Await SCOMM_CancellaAsync(prmC) Then
                                ' Scrittura log nel mercato 
                                For Each mk In BTListaMercati
                                    If mk.idMercato = ordine.idMercato Then
                                        ' The market log entry is keyed by prmC.id, which is read
                                        ' after the cancel call.
                                        mk.AddLogMercato(prmC.id, String.Format(My.Resources.RisorseBT.Cancellazione_Scommesse_F_Scomm, ordine.betId), temaSelezionato.testoLVverde, True, BTOptions.Trading.BetTag, "")
                                        Exit For
                                    End If
                                Next
                                ' Placeholder prefixes in the sound path are replaced with the
                                ' application folder or the common data folder, and the sound
                                ' plays only if that file exists.
                                If GLOB_DisabilitaSuoni = False AndAlso BTOptions.Suoni.Suono3_cancelled_MKT AndAlso
                                   System.IO.File.Exists(BTOptions.Suoni.FileWav3.Replace("[APPLICATION]\", System.Windows.Forms.Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni)) Then
                                    ' Any sound that is already playing is stopped first.
                                    My.Computer.Audio.Stop()
                                    My.Computer.Audio.Play(BTOptions.Suoni.FileWav3.Replace("[APPLICATION]\", System.Windows.Forms.Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni), AudioPlayMode.Background)
                                End If
                                LeggiScommesseAperte()
                                ' The loop stops after the first successful cancel, so one click
                                ' cancels at most one bet.
                                Exit For
                            End If
                        End If
                    Next
                End If
            End With
        Catch ex As Exception
            Dim methodInfo = System.Reflection.MethodBase.GetCurrentMethod()
            ' Builds the handler's signature text in the form Type.Method(ParamType name,...).
            Dim msg = $"{methodInfo.ReflectedType.FullName}.{methodInfo.Name}({String.Join(",", methodInfo.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())})"
        End Try
    End Sub


End Class
