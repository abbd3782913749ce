' Owner-draws each entry of the cmbTitolo combo box and maps ladder rows to prices. For each item,
' the selection id becomes a runner index that keys BTRunner, the brush and jersey arrays, and,
' through idB0SuMarketBook, the market book runner. Drawing then proceeds in layers: background, a
' status badge or swatch with the name, an impossible-result or QP marker, the index, the last
' traded price, bet counters, a selection frame and the focus rectangle. Later layers paint over
' earlier ones, so their order sets what stays visible. Exceptions are caught in both methods, and
' the price helper then returns zero.
Imports System.Reflection
Imports Betfair.ESAClient
Imports Betfair.ESAClient.Cache
Imports Betfair.ESAClient.Protocol
Imports Betfair.ESAClientGUI

Partial Public Class bookladder
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Runs for each list row and for the edit portion. The items are read late-bound, so each item
    ''' must expose idSelezione and Description.
    ''' </summary>
    Private Sub cmbTitolo_DrawItem(sender As Object, e As DrawItemEventArgs) Handles cmbTitolo.DrawItem
        Dim colore As Brush
        Dim BL_status As RunnerStatus
        Dim EsitoNegativo As Boolean
        Dim CoreoMaglietta As Image
        Dim indexBTRunner As Integer

        Try

            ' Default brush, so colore is already set if the method leaves early.
            colore = modOpzioni.temaSelezionato.brush_listvwdarkerBG

            ' WinForms raises DrawItem with Index -1 when there is no item to draw, for example an
            ' empty edit portion, and nothing is painted then.
            If e.Index < 0 Then
                Exit Sub
            End If

            ' This index is used directly in BTRunner, brushesSelezioni, pettorine and the
            ' status-0 tests, so every per-runner lookup below depends on it.
            indexBTRunner = modMain.BTCint(CStr(CType(sender, ComboBox).Items(e.Index).idSelezione))

            If BL_BTmercato Is Nothing Then
                Exit Sub
            End If

            ' The comparisons below treat status 0 as the normal drawable row and give any other
            ' status the disabled background.
            BL_status = BL_BTmercato.btMarketbook.runners(BL_BTmercato.BTRunner(indexBTRunner).idB0SuMarketBook).status

            ' A runner highlight overrides the status-based background.
            If Me.BL_BTmercato.BTRunner(indexBTRunner).EVIDENZIA_Attivo Then
                colore = BL_BTmercato.BTRunner(indexBTRunner).EVIDENZIA_Brush
            Else
                If BL_status = 0 Then
                    colore = modOpzioni.temaSelezionato.brush_listvwdarkerBG
                Else
                    colore = modOpzioni.temaSelezionato.brush_listvwdisabledBG
                End If
            End If

            e.Graphics.FillRectangle(colore, e.Bounds)

            ' The check runs only when the option is on and the market type is listed in
            ' mercati_ris_impossibili. Sport "1" passes the item text and the 1-based catalogue
            ' position (idB0SuMarketCat + 1), while sport "2" passes the runner index and
            ' m_BL_numerorunners. Other sports leave EsitoNegativo False.
            If BTOptions.Risultati.RisultatiImpossibili Then
                If mercati_ris_impossibili.Contains(Me.BL_BTmercato.btMarketcatalogue.description.marketType) Then
                    If Me.BL_BTmercato.idSport = "1" Then 'calcio
                        If risCalcio IsNot Nothing Then
                            EsitoNegativo = ERisultatoImpossibile2(risCalcio, CStr(CType(sender, ComboBox).Items(e.Index).Description), Me.BL_BTmercato.btMarketcatalogue.description.marketType, BL_BTmercato.BTRunner(indexBTRunner).idB0SuMarketCat + 1)
                        End If
                    ElseIf Me.BL_BTmercato.idSport = "2" Then 'TENNIS
                        If risTB IsNot Nothing Then
                            EsitoNegativo = ErisultatoTennisImpossibile(risTB, Me.BL_BTmercato.btMarketcatalogue.description.marketType, indexBTRunner, m_BL_numerorunners)
                        End If
                    End If
                End If
            End If


            ' Settled runners get a 30-pixel badge holding the first three letters of the
            ' localized status word.
            If BL_status = RunnerStatus.WINNER _
                Or BL_status = RunnerStatus.PLACED _
                Or BL_status = RunnerStatus.LOSER Then

                Dim rett As Rectangle
                rett = e.Bounds
                ' X is taken from the width, not from Bounds.X, so a 300-pixel row places the
                ' badge at 150. A 20-pixel-high row gives the badge y+3 and a height of 14.
                rett.X = rett.Width - 150
                rett.Width = 30
                rett.Y = rett.Y + 3
                rett.Height = rett.Height - (2 * 3)

                If BL_status = RunnerStatus.WINNER Then

                    e.Graphics.FillRectangle(modOpzioni.BRUSHSELVINCENTE, rett)
                    e.Graphics.DrawString(My.Resources.RisorseBT.VINCENTE.Substring(0, 3), m_font7Bold, modOpzioni.BRUSHTESTOSELVINCENTE, rett, GLOB_sf_centrato)

                ElseIf BL_status = RunnerStatus.PLACED Then

                    e.Graphics.FillRectangle(modOpzioni.BRUSHSELPIAZZATO, rett)
                    e.Graphics.DrawString(My.Resources.RisorseBT.PIAZZATO.Substring(0, 3), m_font7Bold, modOpzioni.BRUSHTESTOSELPIAZZATO, rett, GLOB_sf_centrato)

                ElseIf BL_status = RunnerStatus.LOSER Then

                    e.Graphics.FillRectangle(modOpzioni.BRUSHSELPERDENTE, rett)
                    e.Graphics.DrawString(My.Resources.RisorseBT.PERDENTE.Substring(0, 3), m_font7Bold, modOpzioni.BRUSHTESTOSELPERDENTE, rett, GLOB_sf_centrato)
                End If

                ' The name starts at 35 so it clears the swatch drawn at offset 23.
                e.Graphics.DrawString(CStr(CType(sender, ComboBox).Items(e.Index).Description), e.Font, IdealTextBrush(colore), e.Bounds.X + 35, e.Bounds.Y)

                rett = e.Bounds

                'aggiungo 23 al bounds x per la scrittura del nome della selezione
                Dim latoQuadrato As Integer = 10

                ' The impossible-result swatch shrinks from 10 to 6 and moves 2 pixels right, so
                ' its centre stays at X+28 in both cases (23+5 versus 25+3).
                If EsitoNegativo Then
                    latoQuadrato = 6
                End If

                rett.X += 23 + IIf(EsitoNegativo, 2, 0)
                ' Vertical centring: with a row height of 20, a side of 10 starts at y+5 and a
                ' side of 6 at y+7.
                rett.Y = rett.Y + CInt((rett.Height - latoQuadrato) / 2)
                rett.Height = latoQuadrato
                rett.Width = rett.Height

                ' For sport "7", the runner's own SCN_Sfondo brush comes first. Other sports draw
                ' the palette swatch only for indices up to 45.
                If BL_BTmercato.idSport = "7" Then
                    If Me.BL_BTmercato.BTRunner(indexBTRunner).SCN_Sfondo IsNot Nothing Then
                        e.Graphics.FillRectangle(Me.BL_BTmercato.BTRunner(indexBTRunner).SCN_Sfondo, rett)
                    Else
                        e.Graphics.FillRectangle(brushesSelezioni(indexBTRunner), rett)
                    End If
                Else
                    If indexBTRunner <= 45 Then

                        e.Graphics.FillRectangle(brushesSelezioni(indexBTRunner), rett)

                    End If
                End If


            ElseIf BL_status = 0 Then

                'aggiungo 23 al bounds x per la scrittura del nome della selezione
                Dim rett As Rectangle
                ' Same swatch geometry as the settled branch, but with no badge and a name
                ' position that can vary.
                rett = e.Bounds

                Dim latoQuadrato As Integer = 10

                If EsitoNegativo Then
                    latoQuadrato = 6
                End If

                'aggiungo 23 per simulare il rettangolo della larghezza che ha il nome della selezione
                'qualora un bottone fosse visibile

                rett.X += 23 + IIf(EsitoNegativo, 2, 0)
                rett.Y = rett.Y + CInt((rett.Height - latoQuadrato) / 2)
                rett.Height = latoQuadrato
                rett.Width = rett.Height

                If BL_BTmercato.idSport = "7" Then
                    If Me.BL_BTmercato.BTRunner(indexBTRunner).SCN_Sfondo IsNot Nothing Then
                        e.Graphics.FillRectangle(Me.BL_BTmercato.BTRunner(indexBTRunner).SCN_Sfondo, rett)
                    ElseIf indexBTRunner <= 45 Then
                        e.Graphics.FillRectangle(modOpzioni.brushesSelezioni(indexBTRunner), rett)
                    End If
                Else
                    If indexBTRunner <= 45 Then
                        e.Graphics.FillRectangle(modOpzioni.brushesSelezioni(indexBTRunner), rett)
                    End If
                End If

                ' Only the full-size swatch gets an outline.
                If EsitoNegativo = False Then e.Graphics.DrawRectangle(Pens.DarkGray, rett)

                ' While the list is open, every row also gets a gray border.
                If Me.cmbTitolo.DroppedDown Then
                    e.Graphics.DrawRectangle(Pens.DarkGray, e.Bounds)
                End If


                ' The name starts at 38. For sport "7" with a jersey image, the image is a square
                ' of row height minus 2, placed 5 pixels right of the swatch, and the name moves
                ' right by its width plus 4. For example, a 20-pixel row gives an 18-pixel image
                ' and the name at 60.
                Dim xNomeSelezione As Integer = 38

                If BL_BTmercato.idSport = "7" Then

                    If Me.BL_BTmercato.pettorine IsNot Nothing AndAlso Me.BL_BTmercato.pettorine(indexBTRunner) IsNot Nothing Then

                        CoreoMaglietta = Me.BL_BTmercato.pettorine(indexBTRunner)

                        Dim rettMagli As New Rectangle
                        rettMagli.X = rett.X + rett.Width + 5
                        rettMagli.Y = e.Bounds.Y + 1
                        rettMagli.Height = e.Bounds.Height - 2
                        rettMagli.Width = e.Bounds.Height - 2


                        e.Graphics.DrawImage(CoreoMaglietta, rettMagli)
                        xNomeSelezione += rettMagli.Width + 4
                    End If

                End If

                ' The name turns dark red when the result is impossible.
                e.Graphics.DrawString(CStr(CType(sender, ComboBox).Items(e.Index).Description), e.Font, CType(IIf(EsitoNegativo, Brushes.DarkRed, IdealTextBrush(colore)), Brush), e.Bounds.X + xNomeSelezione, e.Bounds.Y)

            End If

            ' The impossible marker is a 20-pixel block at X=1. The QP square is drawn only when
            ' this marker is absent, so the two never overlap.
            If EsitoNegativo = True Then
                Dim rettEsitoImp As Rectangle
                rettEsitoImp = e.Bounds
                rettEsitoImp.X = 1
                rettEsitoImp.Width = 20

                rettEsitoImp.Y = rettEsitoImp.Y + 3
                rettEsitoImp.Height = rettEsitoImp.Height - (2 * 3)

                e.Graphics.FillRectangle(modOpzioni.BRUSHRISULTATOIMPOSSIBILE, rettEsitoImp)
                e.Graphics.DrawString(My.Resources.RisorseBT.Risultato_impossibile_Abbr, Me.m_fontpiccolo7, Brushes.Black, rettEsitoImp, GLOB_sf_centrato)
            Else
                If Not Me.BL_BTmercato.BTRunner(indexBTRunner) Is Nothing Then
                    ' Only PosSelezioneQP values 1 to 3 draw a square, mapped to red, yellow and
                    ' green in turn, with the number centred inside. Other values draw nothing.
                    If Me.BL_BTmercato.BTRunner(indexBTRunner).PosSelezioneQP > 0 And Me.BL_BTmercato.BTRunner(indexBTRunner).PosSelezioneQP < 4 Then
                        Dim brushRis As Brush = Nothing
                        Dim Rett As Rectangle

                        Rett = Nothing

                        ' A fixed X of 5 places the square inside the gap left before the swatch
                        ' at 23.
                        Rett.X = 5
                        Rett.Y = e.Bounds.Y + CInt((e.Bounds.Height - 10) / 2)
                        Rett.Width = 10
                        Rett.Height = 10

                        Select Case Me.BL_BTmercato.BTRunner(indexBTRunner).PosSelezioneQP
                            Case 1 'rosso
                                brushRis = Brushes.Red
                            Case 2 'giallo
                                brushRis = Brushes.Yellow
                            Case 3 'verde
                                brushRis = Brushes.Green
                        End Select

                        e.Graphics.FillRectangle(brushRis, Rett)
                        e.Graphics.DrawRectangle(Pens.Black, Rett)

                        e.Graphics.DrawString(Me.BL_BTmercato.BTRunner(indexBTRunner).PosSelezioneQP.ToString, Me.m_fontpiccolo7bold, modMain.IdealTextBrush(brushRis), Rett, GLOB_sf_centrato)
                    End If
                End If
            End If
            ' The runner index is drawn right-aligned with a 2-pixel right margin.
            If BTOptions.Ladder.MostraProgressivoBetfair Then

                Dim rett2 As Rectangle
                rett2 = e.Bounds
                rett2.Width = rett2.Width - 2 'margine dx
                e.Graphics.DrawString(indexBTRunner.ToString, Me.m_fontpiccolo7, IdealTextBrush(colore), rett2, GLOB_sf_centrodx)

            End If

            ' The last price appears only on rows of the open list, not in the edit portion. It
            ' also needs LastPricePrec greater than 0, although the number shown is the market
            ' book lastPriceTraded.
            If (e.State And DrawItemState.ComboBoxEdit) <> DrawItemState.ComboBoxEdit And Me.cmbTitolo.DroppedDown Then

                If BTOptions.Ladder.MostraUQSInTitolo Then
                    If Me.BL_BTmercato.BTRunner(indexBTRunner).LastPricePrec > 0 Then
                        Dim rLPT As Rectangle
                        rLPT = e.Bounds
                        ' The box starts 120 pixels from the right edge and is 40 wide, so it ends
                        ' 80 pixels from the edge. The "#0.##" format shows at most two decimals.
                        rLPT.X = rLPT.X + (rLPT.Width - (68 + 52))
                        rLPT.Width = 40
                        rLPT.Y = rLPT.Y + 3
                        rLPT.Height = rLPT.Height - (2 * 3)
                        e.Graphics.DrawString(Me.BL_BTmercato.btMarketbook.runners(Me.BL_BTmercato.BTRunner(indexBTRunner).idB0SuMarketBook).lastPriceTraded.ToString("#0.##", BTNUMBERFORMAT), Me.m_fontpiccolo7, modOpzioni.temaSelezionato.brush_testoLVblu, rLPT, GLOB_sf_centrosx)
                    End If
                End If

            End If


            ' The unmatched and partially matched counters appear only while the market is not
            ' CLOSED. The fully matched counter ignores market status.
            If BTOptions.Ladder.MostraScomm Then


                If Me.BL_BTmercato.btMarketbook.status <> MarketStatus.CLOSED Then

                    If Me.BL_BTmercato.BTRunner(indexBTRunner).NroScNonAbbinate > 0 Then

                        Dim rett As Rectangle
                        rett = e.Bounds
                        ' The three 15-pixel boxes step right by 17 each: unmatched at
                        ' Width-DISTBORDODXQUADSCOMM, partial 17 further right, fully matched 34
                        ' further right.
                        rett.X = rett.X + (rett.Width - DISTBORDODXQUADSCOMM)
                        rett.Width = 15
                        rett.Y = rett.Y + 3
                        rett.Height = rett.Height - (2 * 3)

                        e.Graphics.FillRectangle(BRUSHSFONDOSCOMMESSE, rett)
                        e.Graphics.DrawString(Me.BL_BTmercato.BTRunner(indexBTRunner).NroScNonAbbinate.ToString, Me.m_fontpiccolo7bold, IdealTextBrush(BRUSHSFONDOSCOMMESSE), rett, GLOB_sf_centrato)

                    End If

                    If Me.BL_BTmercato.BTRunner(indexBTRunner).NroScAbbinateParzialmente > 0 Then

                        Dim rett As Rectangle
                        rett = e.Bounds
                        rett.X = rett.X + (rett.Width - (DISTBORDODXQUADSCOMM - (15 + 2)))
                        rett.Width = 15
                        rett.Y = rett.Y + 3
                        rett.Height = rett.Height - (2 * 3)

                        e.Graphics.FillRectangle(BRUSHSFONDOPARZESEG, rett)
                        e.Graphics.DrawString(Me.BL_BTmercato.BTRunner(indexBTRunner).NroScAbbinateParzialmente.ToString, Me.m_fontpiccolo7bold, IdealTextBrush(BRUSHSFONDOPARZESEG), rett, GLOB_sf_centrato)

                    End If

                End If

                If Me.BL_BTmercato.BTRunner(indexBTRunner).NroScAbbinateTotalmente > 0 Then

                    Dim rett As Rectangle
                    rett = e.Bounds
                    rett.X = rett.X + (rett.Width - ((DISTBORDODXQUADSCOMM - (15 + 2)) - (15 + 2)))
                    rett.Width = 15
                    rett.Y = rett.Y + 3
                    rett.Height = rett.Height - (2 * 3)

                    e.Graphics.FillRectangle(BRUSHSFONDOTOTESEG, rett)
                    e.Graphics.DrawString(Me.BL_BTmercato.BTRunner(indexBTRunner).NroScAbbinateTotalmente.ToString, Me.m_fontpiccolo7bold, IdealTextBrush(BRUSHSFONDOTOTESEG), rett, GLOB_sf_centrato)

                End If 'scommesse abbinate tot

            End If

            ' The selected row of the open list gets an m_pennablusp2 frame, inset by one pixel.
            If Me.cmbTitolo.DroppedDown And (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
                Dim rett As Rectangle
                rett = e.Bounds
                rett.X = rett.X + 1
                rett.Y = rett.Y + 1
                rett.Width = rett.Width - 1
                rett.Height = rett.Height - 1
                e.Graphics.DrawRectangle(Me.m_pennablusp2, rett)
            End If

            ' The focus rectangle comes last, so it sits on top of everything else.
            e.DrawFocusRectangle()

        Catch ex As Exception
            ' Builds a "Type.Method(type name, …)" signature string for the failing method.
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Dim nomeMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Converts a ladder row number to a price through one of two global tables.
    ''' </summary>
    Private Function BLGetQuotaDaRiga(riga As Long) As Decimal

        Try
            ' A maximum row of exactly 349 selects the CLASSIC table, and any other maximum
            ' selects FINEST.
            If Me.m_RigaLadderMax = 349 Then
                Return GLOB_QuotaDaRigaCLASSIC(riga)
            Else
                Return GLOB_QuotaDaRigaFINEST(riga)
            End If
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Dim nomeMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ' Nothing in a Decimal function yields 0, so callers receive a price of zero on
            ' failure.
            Return Nothing
        End Try
    End Function

End Class
