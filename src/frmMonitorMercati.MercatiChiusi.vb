' Updates the monitor list when markets close and removes closed markets from it. When a monitored
' market raises its closed event, EventoMercatoDivieneChiuso finds the market's row and fills in
' the closing date, the winners and the final profit/loss, then may play a sound. EliminaChiusi
' removes the rows of closed markets that no strategy still depends on, detaches their events and
' reindexes the rows. The two share m_eliminazioneincorso: while removal runs, row positions
' cannot be relied on, so the close handler looks rows up by tag instead of by stored index. The
' other handlers keep the toolbar in step with the selection and owner-draw the first four column
' headers.
Imports System.IO
Imports System.Runtime.InteropServices

Partial Public Class frmMonitorMercati
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Replaced with a new empty list on every selection change of the monitor list.
    ''' </summary>
    Private m_mercati_coinvolgimento As List(Of String)

    ''' <summary>
    ''' Handles a market reporting that it has closed. Row and sound work happens only when
    ''' dastatoprecedente is True; otherwise only m_prenotati_totali is set. Unmonitored markets and
    ''' an empty list return at once and change nothing.
    ''' </summary>
    Private Sub EventoMercatoDivieneChiuso(ByRef sender As Object, ByVal dastatoprecedente As Boolean)
        Try
            ' sender is expected to be a market; any other object makes this assignment throw, and
            ' the catch below ends the handler.
            Dim bfMarket As clsBTMercato = sender

            If Not bfMarket.monitor OrElse lvmonitor.Items.Count = 0 Then Return

            If dastatoprecedente Then
                ' While the closing date still holds the default Date value, the row is left as it
                ' is, though the sound below can still play.
                If bfMarket.MKT_datachiusura <> Nothing Then
                    Dim riga As ListViewItem

                    ' During EliminaChiusi, or before the indices are refreshed, indiceMonitor may
                    ' point at the wrong row, so the row is found by its market id tag instead.
                    If m_eliminazioneincorso Or Not m_indiciaggiornati Then
                        riga = GetLVItembyTag(lvmonitor, bfMarket.idMercato)
                    Else
                        riga = lvmonitor.Items(bfMarket.indiceMonitor)
                    End If

                    If Not riga Is Nothing Then
                        ' Each column constant is -1 when that column is not shown, so every cell
                        ' update is guarded by its own check.
                        If COLONNADATACH > -1 Then SetLVSubItem(riga.SubItems(COLONNADATACH), bfMarket.MKT_datachiusura.ToString("G", BTDATEFORMAT), BTOptions.Colori.COLOREMERCATOCHIUSO, IdealTextColor(BTOptions.Colori.COLOREMERCATOCHIUSO), False)
                        ' Tag "x" marks the cell as final. Once winners are written, later close
                        ' events skip it, and an empty winner list leaves the cell open for a
                        ' later try.
                        If COLONNAWINNER > -1 AndAlso riga.SubItems(COLONNAWINNER).Tag <> "x" Then
                            If bfMarket.GetNomiVincitori.Length > 0 Then
                                SetLVSubItem(riga.SubItems(COLONNAWINNER), bfMarket.GetNomiVincitori)
                                riga.SubItems(COLONNAWINNER).Tag = "x"
                            End If
                        End If
                        ' Repaints the volumes cell in the theme's normal colors and keeps its
                        ' current text.
                        If COLONNAVOLUMI > -1 Then SetLVSubItem(riga.SubItems(COLONNAVOLUMI), riga.SubItems(COLONNAVOLUMI).Text, temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, False)
                        If COLONNAPL > -1 AndAlso riga.SubItems(COLONNAPL).Tag <> "x" Then
                            ' Once final figures are read, the cell is locked with "x" even when
                            ' there are no matched bets; in that case its text is left untouched.
                            If bfMarket.LettiPLFinali Then
                                If bfMarket.MKT_TotMyBetsMatched > 0 Then
                                    ' With net P/L enabled, only a positive gross result is scaled
                                    ' by the commission multiplier. For example, gross 10 with a
                                    ' multiplier of 0.95 shows 9.50, while a loss of -4 shows
                                    ' -4.00 unscaled. The color always comes from the gross value.
                                    If bfMarket.MKT_Chiuso_PL_Lordo > 0& And BTOptions.Generale.PLNETTO Then
                                        SetLVSubItem(riga.SubItems(COLONNAPL), CDec(bfMarket.MKT_Chiuso_PL_Lordo * bfMarket.MoltiplicatoreCommissioni).ToString("C2", BTNUMBERFORMAT), temaSelezionato.listvwSfondo, getColorFromDecimal(bfMarket.MKT_Chiuso_PL_Lordo), True)
                                    Else
                                        SetLVSubItem(riga.SubItems(COLONNAPL), bfMarket.MKT_Chiuso_PL_Lordo.ToString("C2", BTNUMBERFORMAT), temaSelezionato.listvwSfondo, getColorFromDecimal(bfMarket.MKT_Chiuso_PL_Lordo), True)
                                    End If
                                End If
                                riga.SubItems(COLONNAPL).Tag = "x"
                            Else
                                If bfMarket.MKT_TotMyBetsMatched > 0 Then
                                    ' A failed read shows "?" and locks the cell. Otherwise "..."
                                    ' is left unlocked, so a later close event can replace it with
                                    ' the final figure.
                                    If bfMarket.FallitaLetturaPLFinali Then
                                        SetLVSubItem(riga.SubItems(COLONNAPL), "?", temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, True)
                                        riga.SubItems(COLONNAPL).Tag = "x"
                                    Else
                                        SetLVSubItem(riga.SubItems(COLONNAPL), "...", temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, True)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                ' Plays only while the form is visible, sounds are not disabled and the option is
                ' on. GiaSuonatoEvento is keyed by event id and "C" with 3000 as its window, and
                ' addRegistroSuoni records the play so repeats inside that window are skipped.
                If Visible AndAlso Not GLOB_DisabilitaSuoni AndAlso BTOptions.Suoni.Suono6_marketclosed_MON AndAlso Not GiaSuonatoEvento(bfMarket.idEvento, "C", 3000) Then
                    addRegistroSuoni(bfMarket.idEvento, "C")
                    ' The [APPLICATION]\ and [PROGRAMDATA]\ placeholders are replaced with the
                    ' startup folder and the common-files folder; nothing plays if the resulting
                    ' file is missing.
                    If File.Exists(BTOptions.Suoni.FileWav6.Replace("[APPLICATION]\", Windows.Forms.Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni)) Then PlayWavAsync(BTOptions.Suoni.FileWav6.Replace("[APPLICATION]\", Windows.Forms.Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni))
                End If
            End If

            ' Set for both values of dastatoprecedente, but not when the early return was taken.
            m_prenotati_totali = True

        Catch ex As Exception
            Dim currentMethod As Reflection.MethodBase = Reflection.MethodInfo.GetCurrentMethod()

            Call String.Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name, String.Join(",",
          (From item In currentMethod.GetParameters()
           Select String.Format("{0} {1}", item.ParameterType, item.Name)).ToArray))

        End Try
    End Sub

    Private Sub lvmonitor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvmonitor.SelectedIndexChanged
        Try
            ' Toolbar and context-menu items follow the selection count: bulk actions need at
            ' least one selected row, while opening a market and editing a note need exactly one.
            TSB_Delete.Enabled = lvmonitor.SelectedItems.Count > 0
            TSB_ApriMercato.Enabled = lvmonitor.SelectedItems.Count = 1
            TSB_ApplicaStrat.Enabled = lvmonitor.SelectedItems.Count > 0
            TSB_Restart.Enabled = lvmonitor.SelectedItems.Count > 0
            AvviaStrategiaToolStripMenuItem.Enabled = TSB_Restart.Enabled
            TSB_AnnullaStrategia.Enabled = lvmonitor.SelectedItems.Count > 0
            AnnullaStrategiaToolStripMenuItem.Enabled = TSB_AnnullaStrategia.Enabled
            TSB_Stop.Enabled = lvmonitor.SelectedItems.Count > 0
            ArrestaStrategiaToolStripMenuItem.Enabled = TSB_Stop.Enabled
            TSB_Seleziona_Tutti.Enabled = lvmonitor.Items.Count > 0
            TSB_EliminaChiusi.Enabled = lvmonitor.Items.Count > 0
            ' This assignment decides the final state: select-all is enabled only while some row
            ' is unselected, so with an empty list (0 equals 0) it is disabled.
            TSB_Seleziona_Tutti.Enabled = lvmonitor.SelectedItems.Count <> lvmonitor.Items.Count
            TSB_Nota.Enabled = lvmonitor.SelectedItems.Count = 1
            TSB_Nota.ToolTipText = EditaNotaMercatoToolStripMenuItem.Text

            If cmbSelezioni.Visible And Not cmbSelezioni.DroppedDown Then cmbSelezioni.Hide()

            ' The detail panel with the market grid is shown only when a single row is selected.
            SplitContainer1.Panel2.Visible = lvmonitor.SelectedItems.Count = 1
            m_mercati_coinvolgimento = New List(Of String)

            If lvmonitor.SelectedItems.Count = 1 AndAlso Not SplitContainer1.Panel2Collapsed Then
                ' SubItems(3).Tag is read as the market id. The grid is loaded only when its panel
                ' is expanded, with orders shown and its delete button hidden.
                Dim mercato As clsBTMercato = getBTMercatobyID(lvmonitor.SelectedItems(0).SubItems(3).Tag)
                CtlMarketGrid1.setMarket(mercato)
                CtlMarketGrid1.MostraOrdini = True
                CtlMarketGrid1.TSB_Elimina.Visible = False
            End If
        Catch ex As Exception
            Dim currentMethod As Reflection.MethodBase = Reflection.MethodInfo.GetCurrentMethod()

            Call String.Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name, String.Join(",",
          (From item In currentMethod.GetParameters()
           Select String.Format("{0} {1}", item.ParameterType, item.Name)).ToArray))

        End Try

    End Sub

    Private Sub TSB_EliminaChiusi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_EliminaChiusi.Click
        EliminaChiusi()
    End Sub


    ''' <summary>
    ''' Removes closed monitored markets after confirmation. Markets with an applied strategy, or
    ''' involved in another market's strategy, are kept and listed in warning dialogs.
    ''' </summary>
    Private Sub EliminaChiusi()
        Try
            Dim daRimuovere As Boolean
            Dim refreshsottoscrizione As Boolean
            Dim mercatidaeliminare As New List(Of String)
            Dim mercatoins As New List(Of String)
            Dim eliminati As Integer
            ' Makes EventoMercatoDivieneChiuso look rows up by tag while rows are being removed;
            ' it is cleared at the end.
            m_eliminazioneincorso = True
            If cmbSelezioni.Visible Then cmbSelezioni.Hide()
            ' The loop runs only when the dialog returns Ok. When the user declines, the count
            ' dialog below still appears and reports 0.
            If ShowBT_MSGBOX(Me, My.Resources.RisorseBT.QST_Eliminare_Tutti_Chiusi, My.Resources.RisorseBT.QST_Elimina_Tutti_Chiusi_Titolo, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 0, 200, False, "") = MsgBoxResult.Ok Then
                lvmonitor.BeginUpdate()

                For Each mercato As clsBTMercato In BTListaMercati.FindAll(Function(m) m.monitor)
                    ' Only markets that have a book with status CLOSED are candidates; markets
                    ' without a book are kept.
                    If Not mercato.btMarketbook Is Nothing AndAlso mercato.btMarketbook.status = MarketStatus.CLOSED Then
                        Dim eliminato As Boolean = False
                        If mercato.HaStrategiaApplicata(False) Then
                            mercatidaeliminare.Add(mercato.getTitoloMercato(False))
                            eliminato = True
                        Else
                            Dim IDEVENTO As String = ""
                            Dim MERCATINS As New List(Of String)
                            ' A market that other markets' strategies rely on is kept and its
                            ' title is collected for the second warning.
                            If mercato.STRTG_CoinvoltoInStratAltriMKT(IDEVENTO, MERCATINS) Then
                                mercatoins.Add(mercato.getTitoloMercato(False))
                                eliminato = True
                            End If
                        End If

                        If Not eliminato Then
                            ' Unmonitoring the market and detaching every handler stops it from
                            ' sending further updates to this form once its row is gone.
                            mercato.monitor = False

                            RemoveHandler mercato.EV_AUTOM_VariataStrategia, AddressOf EventoVariataStrategiaMercato
                            RemoveHandler mercato.ElaboratoBook, AddressOf EventoElaboratoBookMercato
                            RemoveHandler mercato.EV_AUTOM_Log, AddressOf EventoLogStrategia
                            RemoveHandler mercato.OrdineCompletamenteAbbinato, AddressOf EventoOrdineComplAbb
                            RemoveHandler mercato.OrdineParzialmenteAbbinato, AddressOf EventoOrdineParzlAbb
                            RemoveHandler mercato.DivieneAperto, AddressOf EventoMercatoDivieneAperto
                            RemoveHandler mercato.DivieneSospeso, AddressOf EventoMercatoDivieneSospeso
                            RemoveHandler mercato.DivieneChiuso, AddressOf EventoMercatoDivieneChiuso
                            RemoveHandler mercato.MKTPassaInGioco, AddressOf EventoMercatoPassaInGioco
                            RemoveHandler mercato.EV_AUTOM_CambiatoRunnersSpecificiStrategia, AddressOf EventoCambiatoRunnersSpecificiStrategia
                            RemoveHandler mercato.EventoSuonoStaPerIniziare, AddressOf EventoSuonoStaPerIniziare
                            RemoveHandler mercato.EventoSuonoGoalSegnatoCalcio, AddressOf EventoSuonoGoalSegnatoCalcio
                            RemoveHandler mercato.EventoSuonoGoalAnnullatoCalcio, AddressOf EventoSuonoGoalAnnullatoCalcio
                            RemoveHandler mercato.EventoCambiateScommesseMercato, AddressOf EventoCambiateScommesseMercato
                            RemoveHandler mercato.RaceStatusChanged, AddressOf EventoRaceStatusChanged
                            RemoveHandler mercato.cambiatoStatoWL, AddressOf EventoCambiatoStatoWL
                            RemoveHandler mercato.RaceTimerTick, AddressOf EventoRaceTimerTick

                            ' The subscription refresh is requested only when some removed market
                            ' has no open market window.
                            If Not listaIDFinestreMercato.Contains(mercato.idMercato) Then refreshsottoscrizione = True
                            ' Set even when no matching row is found, so reindexing still runs.
                            daRimuovere = True
                            ChiudiFrmLogStrategia(mercato.idMercato)
                            Dim riga As ListViewItem = GetLVItembyTag(lvmonitor, mercato.idMercato)
                            If Not riga Is Nothing Then
                                riga.Remove()
                                eliminati += 1
                            End If
                        End If
                    End If
                Next

                lvmonitor.EndUpdate()
                ' Resubscription runs once after the loop, not once per market.
                If refreshsottoscrizione Then ResubscribeMarkets()
            End If

            If mercatidaeliminare.Count > 0 Then
                ShowBT_MSGBOX(Me, String.Format(My.Resources.RisorseBT.Monitor_Mercati_Non_elim, vbNewLine & vbNewLine & String.Join(vbNewLine, mercatidaeliminare.ToArray) & vbNewLine & vbNewLine), My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
            End If

            If mercatoins.Count > 0 Then
                ShowBT_MSGBOX(Me, String.Format(My.Resources.RisorseBT.Monitor_Non_Eliminabile_AltroMercatoStrat, vbNewLine & vbNewLine & String.Join(vbNewLine, mercatoins.ToArray) & vbNewLine & vbNewLine), My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
            End If

            If daRimuovere Then
                ' Row positions shift after removals, so the indices are rebuilt. The global
                ' cashout controls are hidden and the GLOB flags book the change notifications.
                AggiornaIndiciMercati()
                TSB_Cashout_Globale.Visible = False
                TSL_Cashout.Visible = False
                GLOB_PrenotaNotificaVarMercMonitor = True
                GLOB_PrenotaVariazioneWL = True
            End If

            ShowBT_MSGBOX(Me, String.Format(My.Resources.RisorseBT.Mercati_Eliminati, eliminati.ToString), My.Resources.RisorseBT.Operazione_completata, BTMSGBoxIcon.info, "", "", Nothing, 300, 200, True, "")
            m_prenotati_totali = True
            TSB_EliminaChiusi.Enabled = lvmonitor.Items.Count > 0
            m_eliminazioneincorso = False

        Catch ex As Exception
            Dim currentMethod As Reflection.MethodBase = Reflection.MethodInfo.GetCurrentMethod()

            Call String.Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name, String.Join(",",
          (From item In currentMethod.GetParameters()
           Select String.Format("{0} {1}", item.ParameterType, item.Name)).ToArray))

        End Try

    End Sub

    Private Sub lvmonitor_DrawColumnHeader(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewColumnHeaderEventArgs) Handles lvmonitor.DrawColumnHeader
        Try
            ' Columns 0 to 3 get a custom header. The rectangle is shrunk by 2 pixels so the
            ' light-gray border fits inside the bounds, then it is filled with the theme brush and
            ' labelled in centered bold text.
            If e.ColumnIndex <= 3 Then
                Dim rc As Rectangle = e.Bounds

                rc.Width -= 2
                rc.Height -= 2
                Dim rett As Rectangle = e.Bounds

                ' A zero-width header falls back to default drawing.
                If rett.Width > 0 Then
                    e.Graphics.FillRectangle(temaSelezionato.brush_listviewSfondoIntestazione, rc)
                    e.Graphics.DrawRectangle(Pens.LightGray, rc)
                    e.Graphics.DrawString(e.Header.Text, m_font9Bold, temaSelezionato.listviewTestoBrush, e.Bounds, GLOB_sf_centrato)

                    ' In the dark theme, DisegnaOltreHeader is also called with the last column's
                    ' bounds.
                    If GLOB_ISTEMASCURO AndAlso e.ColumnIndex = sender.Columns.Count - 1 Then DisegnaOltreHeader(sender, e.Bounds)
                Else
                    e.DrawDefault = True
                End If
            Else
                ' Other columns go to the shared header routine, which receives DisplayIndex
                ' rather than ColumnIndex.
                BT_LV_DrawColumnHeader(sender, e, sender.Columns(e.ColumnIndex).DisplayIndex)
            End If
        Catch ex As Exception
            Dim currentMethod As Reflection.MethodBase = Reflection.MethodInfo.GetCurrentMethod()

            Call String.Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name, String.Join(",",
          (From item In currentMethod.GetParameters()
           Select String.Format("{0} {1}", item.ParameterType, item.Name)).ToArray))

        End Try
    End Sub

    Private Sub lvmonitor_DrawItem(ByVal sender As Object, ByVal e As DrawListViewItemEventArgs) Handles lvmonitor.DrawItem
        ' With owner drawing on, the ListView raises this event for items as well; DrawDefault
        ' leaves item rendering to the system.
        e.DrawDefault = True
    End Sub

End Class
