' Event handlers on the selector form that react to checking nations, clicking competitions,
' choosing a saved filter and toggling two radio buttons. They rebuild the dependent lists in a
' fixed order: nations feed competitions or venues, those feed market types, and the selector list
' is refreshed last. Shared flags coordinate them: m_blocca_listanaz_ItemChecked mutes the nations
' handler while code sets checks, m_selezione_filtro_predef marks a saved filter being applied,
' and m_blocca_aggLista holds back refreshes until restoring ends. Each handler catches its own
' exceptions, logs them with the current method and shows a timed error message.
Imports System.Reflection

Partial Public Class frmSelettore
    Inherits Form

    ''' <summary>
    ''' Async Sub event handlers can't hand exceptions back to the form, so the Try/Catch here is
    ''' the only place errors are seen. The rebuild runs only after the window is loaded and only
    ''' while m_premutocheck_competizioni is set outside this file, so an ordinary mouse-up on the
    ''' list does nothing.
    ''' </summary>
    Private Async Sub listCompetizioni_MouseUp(sender As Object, e As MouseEventArgs) Handles listCompetizioni.MouseUp
        Try

            'CODICE NUOVO
            If m_finestracaricata Then
                If Not m_premutocheck_competizioni Then Exit Sub
                Await CreaListatipimercati(True)
                AggiornaListaSelettore()
                ' The flag is cleared after a successful rebuild and also in the Catch, so a
                ' failed rebuild doesn't leave it armed for the next mouse-up.
                m_premutocheck_competizioni = False
            End If

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            m_premutocheck_competizioni = False
            LogError(ex, metodo)
            MessaggioErroreTemporizzato(ex.Message, 300, 220, 10000, -1, -1, False)
        End Try
    End Sub

    Private Async Sub listaNazioni_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles listaNazioni.ItemChecked
        Try


            ' Set by the saved-filter handler while it checks nations one by one; without this
            ' every single check would trigger a full rebuild of competitions and market types.
            If m_blocca_listanaz_ItemChecked Then
                Exit Sub
            End If

            ' Sport ids "7" and "4339" get a venue list instead of a competition list; the same
            ' test appears when a saved filter is applied.
            If m_idsport = "7" Or m_idsport = "4339" Then
                Await CreaListaVenues(True)

            Else
                Await CreaListaCompetizioni(True)

            End If
            ' Market types must come after competitions or venues, because they are built from the
            ' lists just refreshed.
            Await CreaListatipimercati(True)
            AggiornaListaSelettore()

            TitoloListaNaz()

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            LogError(ex, metodo)
            MessaggioErroreTemporizzato(ex.Message, 300, 220, 10000, -1, -1, False)
        End Try

    End Sub

    ''' <summary>
    ''' Index 0 means no saved filter: the Save, Rename and Delete buttons are disabled and
    ''' everything is reset. For example, index 2 enables all three and loads the filter whose name
    ''' equals the selected text.
    ''' </summary>
    Private Async Sub CmbFiltriPredefiniti_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbFiltriPredefiniti.SelectedIndexChanged

        Try

            ' Raised before any control is touched so the radio-button handler skips its own
            ' rebuild. It is lowered on every exit path: early exit, normal end and Catch.
            m_selezione_filtro_predef = True

            Dim x As Integer
            BtnSave.Enabled = CmbFiltriPredefiniti.SelectedIndex > 0
            BtnRename.Enabled = CmbFiltriPredefiniti.SelectedIndex > 0
            BtnDelete.Enabled = CmbFiltriPredefiniti.SelectedIndex > 0

            If CmbFiltriPredefiniti.SelectedIndex > 0 Then

                Dim currentfiltro As clFiltroMercati
                ' Lookup is by name, so with duplicate names the first match wins; no match leaves
                ' the form untouched apart from the button states.
                currentfiltro = ListaFiltriMercati.Find(Function(o) o.nomeFiltro = CmbFiltriPredefiniti.SelectedItem)
                If currentfiltro Is Nothing Then
                    m_selezione_filtro_predef = False
                    Exit Sub
                End If
                QuestoFiltroMercati = currentfiltro
                'Vabè mi pare inutile prendermi la briga di fare un comparer...
                If (currentfiltro.listaFiltriSelezioni.Count > 0) Then
                    ' Gold marks that the loaded filter carries selection sub-filters; otherwise
                    ' the theme colours are restored.
                    BtnFiltroSelezioni.BackColor = Color.Gold
                    BtnFiltroSelezioni.ForeColor = Color.Black
                Else
                    BtnFiltroSelezioni.BackColor = temaSelezionato.buttonBG
                    BtnFiltroSelezioni.ForeColor = temaSelezionato.buttonFG
                End If

                ' Held for the whole restore and released just before the single delayed refresh
                ' at the end.
                m_blocca_aggLista = True

                ' Nations are only restored for sports that support them. Each item whose Tag is
                ' in the saved list is checked and scrolled into view, and the rest are unchecked.
                ' For example, with three items and only the second item's tag saved, just that
                ' one ends up checked.
                If modSports.getNazioniSupportateBySportID(m_idsport) Then
                    m_blocca_listanaz_ItemChecked = True
                    For x = 1 To listaNazioni.Items.Count
                        If (currentfiltro.listanazioni.Contains(CStr(listaNazioni.Items(x - 1).Tag))) Then

                            listaNazioni.Items(x - 1).Checked = True
                            listaNazioni.Items(x - 1).EnsureVisible()
                        Else
                            listaNazioni.Items(x - 1).Checked = False
                        End If
                    Next
                    m_blocca_listanaz_ItemChecked = False
                End If


                ' Rebuilt with False, unlike the user-driven handlers, using the nation checks
                ' restored above.
                If m_idsport = "7" Or m_idsport = "4339" Then
                    Await CreaListaVenues(False)
                Else
                    Await CreaListaCompetizioni(False)
                    'in teoria non devo mica fare l'update delle competizioni dopo averlo fatto col click della listanaz,
                    'visto che è rimasta eguale... ah ma qui mi cambia anche le venues?!? boh vedremo.
                    'Questo è il motivo per cui ora lascio anche ricreare le competizioni qui, spostato da prima.
                End If

                '===Popolo le competizioni e lo seleziono se necessario in base al backup.

                m_blocca_listacomp_ItemChecked = True
                ' Only adds checks and never clears them, relying on the list having just been
                ' rebuilt.
                For x = 1 To listCompetizioni.Items.Count
                    If (currentfiltro.listacompetizioni.Contains(CType(listCompetizioni.Items(x - 1), MyListBoxItem).id)) Then
                        listCompetizioni.SetItemChecked(x - 1, True)
                    End If
                Next
                m_blocca_listacomp_ItemChecked = False

                ' Built after the competition checks are restored, so the market types match them
                ' before the saved ones are re-checked.
                Await CreaListatipimercati(False)

                m_blocca_listatipimkt_ItemChecked = True

                For x = 1 To listTipiMercato.Items.Count
                    If (currentfiltro.listamarkettypes.Contains(CType(listTipiMercato.Items(x - 1), MyListBoxItem).id)) Then
                        listTipiMercato.SetItemChecked(x - 1, True)
                    End If
                Next

                m_blocca_listatipimkt_ItemChecked = False

                '===Seleziono altri filtri che non sono di lista.
                chkLiveStream.Checked = currentfiltro.liveVideo
                chkMieScommesse.Checked = currentfiltro.miescommesse
                chkSegnali.Checked = currentfiltro.segnali
                ' The stored value is used directly as the combo index, so an out-of-range value
                ' throws and lands in the Catch.
                cmbOperativita.SelectedIndex = currentfiltro.operativita

                ' Values 1 to 6 map to RBTime1 to RBTime6; any other value leaves the current time
                ' choice in place.
                Select Case currentfiltro.tipoorario
                    Case 1
                        RBTime1.Checked = True
                    Case 2
                        RBTime2.Checked = True
                    Case 3
                        RBTime3.Checked = True
                    Case 4
                        RBTime4.Checked = True
                    Case 5
                        RBTime5.Checked = True
                    Case 6
                        RBTime6.Checked = True
                End Select

                ' 0 means not in play, 1 in play, 2 both; other values change nothing.
                Select Case currentfiltro.ingioco
                    Case 0
                        rbInGiocoNo.Checked = True
                    Case 1
                        rbInGiocoSi.Checked = True
                    Case 2
                        rbInGiocoEntrambi.Checked = True
                End Select

                chkPiuAbbinate.Checked = currentfiltro.inordineabb
                txtNomeEvento.Text = currentfiltro.nomeevento
                ' NumericUpDown throws if the saved minimum lies outside its Minimum/Maximum
                ' range.
                NUP_Abbinate.Value = currentfiltro.minimoabb
                'Aggiunta betdelayed se PDT

                chkPassive.Checked = False
                ' Both boxes are cleared first, so a filter with no delay models, or a Nothing
                ' list, leaves them unchecked.
                chkDynamic.Checked = False
                If (Not currentfiltro.listabetdelaymodels Is Nothing) AndAlso (currentfiltro.listabetdelaymodels.Count > 0) Then
                    If (currentfiltro.listabetdelaymodels.Contains("PASSIVE")) Then
                        chkPassive.Checked = True
                    End If
                    If (currentfiltro.listabetdelaymodels.Contains("DYNAMIC")) Then
                        chkDynamic.Checked = True
                    End If
                End If

                'SE GALLOPSPORT RACETYPES
                If (currentfiltro.tiposport = "7") AndAlso (Not currentfiltro.listaRaceTypes Is Nothing) AndAlso (currentfiltro.listaRaceTypes.Count > 0) Then
                    ' Race-type boxes are reset only for sport "7" with a non-empty list;
                    ' otherwise they keep whatever state they already had.
                    chkRTChase.Checked = False
                    chkRTHurdle.Checked = False
                    chkRTFlat.Checked = False
                    chkRTHarness.Checked = False
                    chkRTBumper.Checked = False
                    chkRTNHFlat.Checked = False
                    ChkRTSteeple.Checked = False
                    ChkRTNovalue.Checked = False
                    If (currentfiltro.listaRaceTypes.Contains("Chase")) Then
                        chkRTChase.Checked = True
                    End If
                    If (currentfiltro.listaRaceTypes.Contains("Hurdle")) Then
                        chkRTHurdle.Checked = True
                    End If
                    If (currentfiltro.listaRaceTypes.Contains("Flat")) Then
                        chkRTFlat.Checked = True
                    End If
                    If (currentfiltro.listaRaceTypes.Contains("Harness")) Then
                        chkRTHarness.Checked = True
                    End If
                    If (currentfiltro.listaRaceTypes.Contains("Bumper")) Then
                        chkRTBumper.Checked = True
                    End If
                    If (currentfiltro.listaRaceTypes.Contains("NH Flat")) Then
                        chkRTNHFlat.Checked = True
                    End If
                    If (currentfiltro.listaRaceTypes.Contains("Steeple")) Then
                        ChkRTSteeple.Checked = True
                    End If
                    If (currentfiltro.listaRaceTypes.Contains("NO_VALUE")) Then
                        ChkRTNovalue.Checked = True
                    End If
                End If

                ' 0 selects all, 1 selects yes, and any other value falls through to no.
                If currentfiltro.BSP = 0 Then
                    rbBSPTutti.Checked = True
                ElseIf currentfiltro.BSP = 1 Then
                    rbBSPSi.Checked = True
                Else
                    rbBSPNo.Checked = True
                End If

                m_blocca_aggLista = False
                ' One delayed refresh after every control is set, instead of one per change.
                RequestAggiornaListaSelettore(DefaultAggiornaDelayMs)

            Else
                ResetAllFilters()

            End If


            m_selezione_filtro_predef = False

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ' Both flags are lowered here too, so an error mid-restore doesn't leave the form
            ' muted.
            m_selezione_filtro_predef = False 'messo forse tardi ma meglio prima.
            m_blocca_aggLista = False
            LogError(ex, metodo)
            MessaggioErroreTemporizzato(ex.Message, 300, 220, 10000, -1, -1, False)

        End Try

    End Sub

    ''' <summary>
    ''' Handles both buttons. It is skipped while a saved filter is applied, because that path
    ''' already rebuilds the market types itself.
    ''' </summary>
    Private Async Sub RadioButton1_CheckedChanged_1(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged, RadioButton1.CheckedChanged
        'aggiungerlo anche alla pro version a options..

        If (m_selezione_filtro_predef) Then Exit Sub
        Await CreaListatipimercati(True)

    End Sub

End Class
