' Responds to a change of sport or search mode on the events form. It records user activity, turns
' off the today's-card mode and reads the new sport id. When the sport really changed, it rebuilds
' the filters, tabs, favourites and result columns. It then reloads data by search mode.
' Double-clicking one market row opens a market window through the main form, and the clear button
' empties the text filter and rereads the events. All three share the sport id, the search mode
' and the today's-card flag.
Imports Betfair.ESASwagger.Model
Imports MailKit
Imports Microsoft.Web.WebView2.WinForms
Imports Newtonsoft.Json.Linq
Imports ScottPlot.Drawing.Colormaps
Imports ScottPlot.Plottable

Partial Public Class frmEventi
    Inherits Form


    Private Async Sub SR_cambiatiFiltri()
        Try
            modMain.LASTACTIVITYTIME = Now

            modotodays = False
            BtnTodaysCard.BackColor = temaSelezionato.buttonBG
            BtnTodaysCard.ForeColor = temaSelezionato.buttonFG

            Dim oldsport As String = m_idsport
            ' The sport id comes from a list indexed in step with the combo items. A selection
            ' index of -1 would throw, and the catch below logs it.
            m_idsport = m_listaidEventiCombo(cmbSport.SelectedIndex)

            ' The side panel shows only for sport "1" with the over/under option on in normal
            ' mode. For sport "2", for example, it stays collapsed.
            SplitContainer2.Panel2Collapsed = Not ((m_idsport = "1") And (BTOptions.Generale.TabellaOverUnderCalcio = True) And (m_modoricerca = modoRicerca.normale))

            m_COMPILANAZIONI = getNazioniSupportateBySportID(m_idsport)


            lvEventi.Visible = Not (m_modoricerca = modoRicerca.filtro)
            listaNazioni.Visible = m_COMPILANAZIONI
            Tab_Nazioni.Enabled = m_COMPILANAZIONI
            ListaCompetizioni.Visible = True
            Tab_Competizioni.Enabled = True

            lvMercati.Items.Clear()
            lbltitolomercati.Text = ""

            ' oldsport was captured before the sport id was overwritten, so re-selecting the same
            ' sport skips the rebuild below but still reloads the data.
            Dim cambiatoSport As Boolean = Not (oldsport = m_idsport)

            If (cambiatoSport) Then
                AggiornaListaFiltriPredef()

                lblcompetizione.Text = ""

                CreaMenuTipiMercati()

                If m_modoricerca = modoRicerca.normale Then
                    If m_COMPILANAZIONI Then
                        If (Not TabControl1.TabPages.Contains(Tab_Nazioni)) Then
                            ' The Contains check keeps the tab from being added twice. The tab
                            ' goes two places before the end, so with five pages it lands at index
                            ' 3 and the last two tabs stay after it.
                            TabControl1.TabPages.Insert((TabControl1.TabPages.Count - 2), Tab_Nazioni)
                        End If
                    Else
                        If (TabControl1.TabPages.Contains(Tab_Nazioni)) Then
                            TabControl1.TabPages.Remove(Tab_Nazioni)
                        End If
                    End If
                End If

                listaNazioni.Items.Clear()
                ListaCompetizioni.Items.Clear()

                Await SR_PREFERITI_CompilaPreferiti()

                ' Columns are switched only when their state differs from what is needed. When
                ' they are needed, results and tipsters are refreshed as well.
                If DevonoEsserciColonneRis() Then
                    If Not m_colonneRisultatiAttive Then
                        SR_SetColonneRisAttive(True)
                    End If
                    SR_VariazioneRisultati()
                    VariazioneTipsters()
                Else
                    If m_colonneRisultatiAttive Then
                        SR_SetColonneRisAttive(False)
                    End If
                End If


                ' Sports "7" and "4339" use place-worded menu texts instead of competition-worded
                ' ones.
                If (m_idsport = "7") Or (m_idsport = "4339") Then
                    FiltraEventiPerQuestaCompetizioneToolStripMenuItem.Text = My.Resources.RisorseBT.FiltraEventiPerQuestoLuogo
                    AzzeraFiltroCompetizioniToolStripMenuItem.Text = My.Resources.RisorseBT.AzzeraFiltroLuoghi
                Else
                    FiltraEventiPerQuestaCompetizioneToolStripMenuItem.Text = My.Resources.RisorseBT.FiltraEventiPerQuestaCompetizione
                    AzzeraFiltroCompetizioniToolStripMenuItem.Text = My.Resources.RisorseBT.AzzeraFiltroCompetizioni
                End If
            End If

            If m_modoricerca = modoRicerca.hotEvents Then
                Await SR_LoadHotEvents()
            ElseIf m_modoricerca = modoRicerca.normale Then
                Await SR_AggiornaListeNazioniECompetizioni()
                Await SR_LeggiListaEventi()
            ElseIf m_modoricerca = modoRicerca.filtro Then
                ' In filter mode the market tab's event id is cleared after the search, so the
                ' double-click handler then passes each row's own event id.
                Await SR_RicercaFiltri(True)

                m_idevento_tab_mercati = ""
            End If

            ' The label stops at the today's-card button for those two sports. Otherwise it
            ' stretches to the tab control's width.
            BtnTodaysCard.Visible = ((m_idsport = "7") Or (m_idsport = "4339")) And (m_modoricerca = modoRicerca.normale)

            If (m_idsport = "7") Or (m_idsport = "4339") Then
                lblcompetizione.Width = BtnTodaysCard.Left - lblcompetizione.Left
            Else
                lblcompetizione.Width = TabControl1.ClientRectangle.Width - lblcompetizione.Left
            End If

            ' lastPalinsesto is set only when compilaPalinsesto returns True, so a failed attempt
            ' is retried on the next filter change.
            If (m_idsport = "2") AndAlso lastPalinsesto = Nothing Then
                If Await compilaPalinsesto() Then
                    lastPalinsesto = Now
                End If
            End If
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            LogError(ex, metodo)
        End Try

    End Sub

    Private Async Sub lvMercati_DoubleClick(sender As Object, e As System.EventArgs) Handles lvMercati.DoubleClick
        Try
            modMain.LASTACTIVITYTIME = Now

            If lvMercati.SelectedItems.Count = 1 Then
                ' The first subitem's Tag is comma-separated text, and element 1 is the event. A
                ' Tag without a comma throws here and lands in the catch.
                Dim idevento As String = lvMercati.SelectedItems(0).SubItems(0).Tag.Split(",")(1) ' PUO ESSERE NOTHING se la tab mercati è aperta secondo qualche altra modalità. A seconda del valore di m_modo_ricerceva_eventi
                Dim idmercato As String = lvMercati.SelectedItems(0).Tag

                ' Normal mode without today's card, and hot-events mode, pass the market tab's
                ' stored event id. Filter and today's-card modes pass the row's own event id.
                If (m_modoricerca = modoRicerca.normale And modotodays = False) Or (m_modoricerca = modoRicerca.hotEvents) Then
                    Await GLOB_MAINFORM.creaFinestraMercato(m_idsport, idevento, idmercato, "", m_idevento_tab_mercati, modoFinMercato.indefinito)
                ElseIf (m_modoricerca = modoRicerca.filtro) Or (m_modoricerca = modoRicerca.normale And modotodays = True) Then
                    Await GLOB_MAINFORM.creaFinestraMercato(m_idsport, idevento, idmercato, "", idevento, modoFinMercato.indefinito)
                End If
            End If
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    Private Async Sub BtnCancella_Click(sender As Object, e As EventArgs) Handles BtnCancella.Click
        Try
            modMain.LASTACTIVITYTIME = Now

            txtFiltro.Text = ""
            ' The events are reread after clearing so the list no longer applies the text filter.
            Await SR_LeggiListaEventi()
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            LogError(ex, metodo)
        End Try

    End Sub


End Class
