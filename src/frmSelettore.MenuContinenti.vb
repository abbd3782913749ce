' Handles the selector form's menus and a few of its controls: it toggles always-on-top,
' bulk-checks nations by continent, bulk-checks market types, edits or clears the selection
' filter, and switches sport. The continent and market-type handlers follow one pattern. They
' raise a block flag, change many check states in one loop, lower the flag, and then call
' AggiornaListaSelettore once. Switching sport first saves the market types chosen for the old
' sport to the INI file. CambiatoSport then clears nations, rebuilds the lists, resets the market
' filter and schedules a delayed refresh. Each handler wrapped in Try swallows exceptions in its
' Catch.
Imports System.Reflection
Imports SyriRen.modMain
Imports SyriRen.modNations
Imports SyriRen.modOpzioni
Imports SyriRen.modSports

Partial Public Class frmSelettore
    Inherits System.Windows.Forms.Form

#Region "Private Members"

#End Region

    ''' <summary>
    ''' The menu item's check state is flipped here by hand and then copied to TopMost, so the
    ''' checkmark and the form's always-on-top state stay equal after every click.
    ''' </summary>
    Private Sub SempreInPrimoPianoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SempreInPrimoPianoToolStripMenuItem.Click

        Try
            SempreInPrimoPianoToolStripMenuItem.Checked = Not SempreInPrimoPianoToolStripMenuItem.Checked
            TopMost = SempreInPrimoPianoToolStripMenuItem.Checked
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray))
        End Try

    End Sub

    ''' <summary>
    ''' Checks every nation whose continent code is "EUR". Other nations depend on the Aggiungi
    ''' toggle: when it is on they keep their state, and when it is off they are unchecked. For
    ''' example, with two checked nations whose codes map to "EUR" and "SAM", a click with Aggiungi
    ''' off leaves only the first checked, and with Aggiungi on leaves both checked.
    ''' </summary>
    Private Sub EuropaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EuropaToolStripMenuItem.Click
        Try
            LASTACTIVITYTIME = Now
            ' Held True for the whole loop so that the bulk check changes run as one batch. It is
            ' lowered before the single refresh below.
            m_blocca_listanaz_ItemChecked = True


            ' The loop counts from 1 and indexes with i - 1. An empty list runs zero times but
            ' still reaches the refresh.
            For i = 1 To listaNazioni.Items.Count

                Dim codiceNazione As String = listaNazioni.Items(i - 1).Tag
                If getContinente(codiceNazione) = "EUR" Then
                    listaNazioni.Items(i - 1).Checked = True
                ElseIf Not AggiungiToolStripMenuItem.Checked Then
                    listaNazioni.Items(i - 1).Checked = False
                End If
            Next

            m_blocca_listanaz_ItemChecked = False
            AggiornaListaSelettore()

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray))
        End Try
    End Sub

    ''' <summary>
    ''' Toggles add mode for the continent handlers, which read this check state. Nothing is
    ''' refreshed here, and the mode only takes effect on the next continent click.
    ''' </summary>
    Private Sub AggiungiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AggiungiToolStripMenuItem.Click
        AggiungiToolStripMenuItem.Checked = Not AggiungiToolStripMenuItem.Checked
    End Sub


    ''' <summary>
    ''' Same pattern as Europa, matching the continent code "AFRICA".
    ''' </summary>
    Private Sub AfricaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AfricaToolStripMenuItem.Click
        Try
            LASTACTIVITYTIME = Now
            m_blocca_listanaz_ItemChecked = True

            For i = 1 To listaNazioni.Items.Count

                Dim codiceNazione As String = listaNazioni.Items(i - 1).Tag
                If getContinente(codiceNazione) = "AFRICA" Then
                    listaNazioni.Items(i - 1).Checked = True
                ElseIf Not AggiungiToolStripMenuItem.Checked Then
                    listaNazioni.Items(i - 1).Checked = False
                End If
            Next
            m_blocca_listanaz_ItemChecked = False
            AggiornaListaSelettore()

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray))
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as Europa, matching the continent code "ASIA".
    ''' </summary>
    Private Sub AsiaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AsiaToolStripMenuItem.Click
        Try
            LASTACTIVITYTIME = Now
            m_blocca_listanaz_ItemChecked = True

            For i = 1 To listaNazioni.Items.Count

                Dim codiceNazione As String = listaNazioni.Items(i - 1).Tag
                If getContinente(codiceNazione) = "ASIA" Then
                    listaNazioni.Items(i - 1).Checked = True
                ElseIf Not AggiungiToolStripMenuItem.Checked Then
                    listaNazioni.Items(i - 1).Checked = False
                End If
            Next
            m_blocca_listanaz_ItemChecked = False
            AggiornaListaSelettore()

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray))
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as Europa, matching the continent code "NAM".
    ''' </summary>
    Private Sub NordAmericaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NordAmericaToolStripMenuItem.Click
        Try
            LASTACTIVITYTIME = Now
            m_blocca_listanaz_ItemChecked = True

            For i = 1 To listaNazioni.Items.Count

                Dim codiceNazione As String = listaNazioni.Items(i - 1).Tag
                If getContinente(codiceNazione) = "NAM" Then
                    listaNazioni.Items(i - 1).Checked = True
                ElseIf Not AggiungiToolStripMenuItem.Checked Then
                    listaNazioni.Items(i - 1).Checked = False
                End If
            Next
            m_blocca_listanaz_ItemChecked = False
            AggiornaListaSelettore()

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray))
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as Europa, matching the continent code "OCE".
    ''' </summary>
    Private Sub OceaniaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OceaniaToolStripMenuItem.Click
        Try
            LASTACTIVITYTIME = Now
            m_blocca_listanaz_ItemChecked = True

            For i = 1 To listaNazioni.Items.Count

                Dim codiceNazione As String = listaNazioni.Items(i - 1).Tag
                If getContinente(codiceNazione) = "OCE" Then
                    listaNazioni.Items(i - 1).Checked = True
                ElseIf Not AggiungiToolStripMenuItem.Checked Then
                    listaNazioni.Items(i - 1).Checked = False
                End If
            Next
            m_blocca_listanaz_ItemChecked = False
            AggiornaListaSelettore()

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray))
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as Europa, matching the continent code "CAM".
    ''' </summary>
    Private Sub CentroAmericaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CentroAmericaToolStripMenuItem.Click
        Try
            LASTACTIVITYTIME = Now
            m_blocca_listanaz_ItemChecked = True

            For i = 1 To listaNazioni.Items.Count

                Dim codiceNazione As String = listaNazioni.Items(i - 1).Tag
                If getContinente(codiceNazione) = "CAM" Then
                    listaNazioni.Items(i - 1).Checked = True
                ElseIf Not AggiungiToolStripMenuItem.Checked Then
                    listaNazioni.Items(i - 1).Checked = False
                End If
            Next
            m_blocca_listanaz_ItemChecked = False
            AggiornaListaSelettore()

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray))
        End Try
    End Sub


    ''' <summary>
    ''' Same pattern as Europa, matching the continent code "SAM".
    ''' </summary>
    Private Sub SudAmericaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SudAmericaToolStripMenuItem.Click
        Try
            LASTACTIVITYTIME = Now
            m_blocca_listanaz_ItemChecked = True

            For i = 1 To listaNazioni.Items.Count

                Dim codiceNazione As String = listaNazioni.Items(i - 1).Tag
                If getContinente(codiceNazione) = "SAM" Then
                    listaNazioni.Items(i - 1).Checked = True
                ElseIf Not AggiungiToolStripMenuItem.Checked Then
                    listaNazioni.Items(i - 1).Checked = False
                End If
            Next
            m_blocca_listanaz_ItemChecked = False
            AggiornaListaSelettore()

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray))
        End Try
    End Sub


    ''' <summary>
    ''' The refresh is skipped while m_selezione_filtro_predef is True, so value changes made while
    ''' that flag is set do not trigger AggiornaListaSelettore.
    ''' </summary>
    Private Sub NUP_Abbinate_ValueChanged(sender As Object) Handles NUP_Abbinate.ValueChanged
        If Not m_selezione_filtro_predef Then AggiornaListaSelettore()
    End Sub

    ''' <summary>
    ''' Exclusive selection: an item is checked only if its lowercased id contains "over_under", and
    ''' every other item is unchecked. For example, an id "OVER_UNDER_25" becomes "over_under_25"
    ''' and is checked, while "MATCH_ODDS" is cleared.
    ''' </summary>
    Private Sub SelezionaTuttiOverUnderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SelezionaTuttiOverUnderToolStripMenuItem.Click
        ' Raised around the loop, like the nation block flag, so the whole batch of SetItemChecked
        ' calls is followed by exactly one refresh.
        m_blocca_listatipimkt_ItemChecked = True
        For i = 1 To listTipiMercato.Items.Count
            listTipiMercato.SetItemChecked(i - 1, (CType(listTipiMercato.Items(i - 1), MyListBoxItem).id.ToLower.Contains("over_under")))
        Next
        m_blocca_listatipimkt_ItemChecked = False
        AggiornaListaSelettore()
    End Sub

    ''' <summary>
    ''' Exclusive selection like the over/under handler, but the lowercased id must contain
    ''' "first_half_goals". All other market types are unchecked.
    ''' </summary>
    Private Sub SelezionaTuttiOverUnderPrimoTempoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SelezionaTuttiOverUnderPrimoTempoToolStripMenuItem.Click
        m_blocca_listatipimkt_ItemChecked = True
        For i = 1 To listTipiMercato.Items.Count
            listTipiMercato.SetItemChecked(i - 1, (CType(listTipiMercato.Items(i - 1), MyListBoxItem).id.ToLower.Contains("first_half_goals")))
        Next
        m_blocca_listatipimkt_ItemChecked = False
        AggiornaListaSelettore()
    End Sub


    ''' <summary>
    ''' A right click clears every selection filter, restores the theme button colours and refreshes
    ''' at once. A left click edits a clone of the current filter in a modal dialog, so the dialog
    ''' cannot change QuestoFiltroMercati until the result is copied back.
    ''' </summary>
    Private Sub BtnFiltroQuote_MouseDown(sender As Object, e As MouseEventArgs) Handles BtnFiltroSelezioni.MouseDown
        Try
            If e.Button = MouseButtons.Right Then
                'reset
                QuestoFiltroMercati.listaFiltriSelezioni = New List(Of clFiltroSelezioni)
                ' The counter is zeroed together with the new empty list, so both always describe
                ' an empty filter after a reset.
                QuestoFiltroMercati.contatoreFiltriSelezioni = 0
                BtnFiltroSelezioni.BackColor = temaSelezionato.buttonBG
                BtnFiltroSelezioni.ForeColor = temaSelezionato.buttonFG
                AggiornaListaSelettore()
            ElseIf e.Button = MouseButtons.Left Then
                'modale create
                UnTopMostAll()
                Dim f As New frmFiltroSelezioni
                f.FiltroMercati = QuestoFiltroMercati.Clone
                f.TSCmbOperatore.SelectedIndex = QuestoFiltroMercati.operatorelogicofiltrisel
                f.ElencaFiltri()
                f.ShowDialog(Me)

                If f.DialogResult = DialogResult.OK Then

                    ' OK copies the edited filter and its logical operator back and refreshes the
                    ' list right away.
                    QuestoFiltroMercati = f.FiltroMercati.Clone
                    QuestoFiltroMercati.operatorelogicofiltrisel = f.TSCmbOperatore.SelectedIndex
                    AggiornaListaSelettore()

                ElseIf f.DialogResult = DialogResult.No Then

                    ' No also copies the edited filter and operator back, but skips the refresh,
                    ' so the list keeps its old contents until the next refresh.
                    QuestoFiltroMercati = f.FiltroMercati.Clone
                    QuestoFiltroMercati.operatorelogicofiltrisel = f.TSCmbOperatore.SelectedIndex

                End If

                ' After OK or No the button turns gold on black when at least one filter exists,
                ' and goes back to the theme colours when the list is empty. Any other result
                ' leaves the colours unchanged.
                If f.DialogResult = DialogResult.OK Or f.DialogResult = DialogResult.No Then
                    If QuestoFiltroMercati.listaFiltriSelezioni.Count > 0 Then
                        BtnFiltroSelezioni.BackColor = Color.Gold
                        BtnFiltroSelezioni.ForeColor = Color.Black
                    Else
                        BtnFiltroSelezioni.BackColor = temaSelezionato.buttonBG
                        BtnFiltroSelezioni.ForeColor = temaSelezionato.buttonFG
                    End If
                End If
                f.Close()
                f.Dispose()
                ReTopMostAll(Me)
            End If

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray))
        End Try
    End Sub

    ''' <summary>
    ''' This method has no Handles clause, so it runs only for menu items attached to it at runtime.
    ''' It reads Tag, Image and Text from the sender through late binding.
    ''' </summary>
    Private Sub SportToolStripMenuItem_Click(sender As Object, e As EventArgs)

        Try


            ' Before switching, the market types chosen for the current sport are stored under the
            ' key "Markettypes" plus the sport id as a comma-joined list. The m_idsport > 0 check
            ' skips saving when no sport has been set yet. For example, leaving sport 1 with types
            ' A and B writes Markettypes1 = "A,B".
            If m_idsport > 0 Then
                scriviChiaveINI(MKTSELCFGSEC, "Markettypes" & m_idsport.ToString, String.Join(",", GetListaMarketTypesSelezionati))
            End If

            m_idsport = sender.tag

            ' SportTSMI mirrors the chosen item's image, tag and text, so the top menu shows the
            ' active sport.
            SportTSMI.Image = sender.image
            SportTSMI.Tag = sender.tag
            SportTSMI.Text = sender.text

            TSMI_FiltroNazioni.Visible = getNazioniSupportateBySportID(m_idsport)
            ' The market-type filter menu is visible only for sport "1", and the nation filter
            ' only for sports that getNazioniSupportateBySportID reports as supporting nations.
            TSMI_FiltroTipiMercato.Visible = (m_idsport = "1") 'calcio

            CambiatoSport()

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray))
        End Try

    End Sub

    ''' <summary>
    ''' Resets the form for a new sport. The order is: clear nation checks, set panel visibility,
    ''' rebuild the lists, replace the market filter, reload the predefined filters, and finally
    ''' schedule a refresh.
    ''' </summary>
    Private Sub CambiatoSport()
        Try
            m_blocca_listanaz_ItemChecked = True
            For i = 1 To listaNazioni.Items.Count
                listaNazioni.Items(i - 1).Checked = False
            Next

            m_blocca_listanaz_ItemChecked = False

            ' The race-type panel is shown only for sport "7". The nation panel is collapsed for
            ' sports without nation support, and the second panel is always expanded.
            PanelRaceType.Visible = (m_idsport = "7")

            SplitContainerVerticaleInt.Panel1Collapsed = Not getNazioniSupportateBySportID(m_idsport)
            SplitContainerVerticaleInt.Panel2Collapsed = False

            ' m_blocca_aggLista is raised around InizializzaElenchi. The lists are rebuilt only
            ' once the window has loaded (m_finestracaricata).
            m_blocca_aggLista = True

            If m_finestracaricata Then
                InizializzaElenchi()
            End If

            m_blocca_aggLista = False

            ' The market filter goes back to a fresh clFiltroMercati, so filters from the previous
            ' sport do not carry over.
            QuestoFiltroMercati = New clFiltroMercati
            AggiornaListaFiltriPredef()

            ' The refresh is requested with DefaultAggiornaDelayMs rather than run at once through
            ' AggiornaListaSelettore.
            RequestAggiornaListaSelettore(DefaultAggiornaDelayMs)
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray))
        End Try
    End Sub

    Private Sub txtNomeEvento_KeyDown(sender As Object, e As KeyEventArgs) Handles txtNomeEvento.KeyDown

        ' Only the Enter key starts a search, so typing in the event-name box does not refresh the
        ' list on each key.
        If e.KeyValue = Keys.Enter Then
            AggiornaListaSelettore()
        End If


    End Sub

    ''' <summary>
    ''' Custom separator painting with no Handles clause. It fills the clip area with the theme's
    ''' menu background, then draws a horizontal line inset 4 pixels from each side at mid-height.
    ''' For example, a separator 100 wide and 7 high gets a line from x = 4 to x = 96 at y =
    ''' CInt(3.5) = 4, since CInt rounds halves to even.
    ''' </summary>
    Private Sub MenuSeparator_Paint(sender As Object, e As PaintEventArgs)
        Try
            Dim ToolStripSeparator1 As ToolStripSeparator = sender
            e.Graphics.FillRectangle(temaSelezionato.brush_menuItemBG, e.ClipRectangle)
            e.Graphics.DrawLine(temaSelezionato.menuItemSeparator, 4, CInt(ToolStripSeparator1.Height / 2), ToolStripSeparator1.Width - 4, CInt(ToolStripSeparator1.Height / 2))
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray))
        End Try
    End Sub

End Class
