''' <summary>
''' Edits the list of selection filters held in FiltroMercati.listaFiltriSelezioni: ListView1 shows
''' one row per filter, with the filter id in the row's Tag, and the single selected row is bound to
''' the editor controls through filtroselezioniattuale. Selecting a row copies the filter into the
''' controls while faseimposta is True, so the change handlers don't write back; after that, each
''' handler writes its control's value into the current filter. Three pairs of trackbars turn a
''' position into a quota with GLOB_QuotaDaRigaCLASSIC(350 - position), and loading reverses this
''' with 350 - getRigaQuota(quota, True). The search and OK buttons check every filter with
''' VerificaCompletezza before hiding the form with DialogResult OK or No; cancel hides it with
''' Cancel and no check.
''' </summary>
Public Class frmFiltroSelezioni
    ''' <summary>
    ''' Guard flag set only while ListView1_SelectedIndexChanged loads a filter into the controls.
    ''' The ValueChanged, CheckedChanged and TextChanged handlers exit early while it is True, so
    ''' loading cannot write half-loaded control values back into the filter.
    ''' </summary>
    Dim faseimposta As Boolean
    Public FiltroMercati As clFiltroMercati
    Dim imalist As ImageList
    ''' <summary>
    ''' Filter being edited, looked up by the id in the selected row's Tag. It is Nothing whenever
    ''' zero or several rows are selected.
    ''' </summary>
    Dim filtroselezioniattuale As modMain.clFiltroSelezioni
    Public Sub New()

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()
        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        Me.BtnOk.Image = My.Resources.RisorseBT._16_ok
        Me.TSB_Remove.Image = My.Resources.RisorseBT._16_trash
        Me.BtnCerca.Image = My.Resources.RisorseBT._16_refresh
        Me.BtnAnnulla.Image = My.Resources.RisorseBT._16_cancel
        Me.TSB_RemoveAll.Image = My.Resources.RisorseBT._16_deleteall
        Me.TSB_New.Image = My.Resources.RisorseBT._16_new

        ' One-image list, so index 0 is the only valid ImageIndex; TSB_New_Click uses that index
        ' for new rows.
        imalist = New ImageList
        imalist.Images.Add(My.Resources.RisorseBT._16_filtro)
        ListView1.SmallImageList = imalist

        ' Item order matters: SelectedIndex is stored as is in SEL_sceltaSelezione. Index 0 is the
        ' placeholder prompt, which VerificaCompletezza rejects. CmbTipoSel_SelectedIndexChanged
        ' shows the position controls for indices 1, 4, 5 and 7 and the text box for 2, so
        ' reordering these items changes what saved values mean.
        With Me.CmbTipoSel
            .Items.Add("<" & My.Resources.RisorseBT.DM_Criterio_Selezione & ">")
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoSelezione_1)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoSelezione_6)
            .Items.Add(My.Resources.RisorseBT.Qualsiasi)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoSelezione_2)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoSelezione_3)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoSelezione_5)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoSelezione_4)
            ' This fires CmbTipoSel_SelectedIndexChanged while filtroselezioniattuale is still
            ' Nothing, so it only hides the position controls and the text box at start-up.
            .SelectedIndex = 0
        End With

        ' Starts from an empty set of filters; the field is public, so the instance can be
        ' replaced before ElencaFiltri rebuilds the list from it.
        FiltroMercati = New clFiltroMercati


        If GLOB_ISTEMASCURO Then
            UseImmersiveDarkMode(Me.Handle, True)
            ApplicaSchemaColori(Me, Me.Controls)
        End If

    End Sub

    ''' <summary>
    ''' Paints each header cell itself. The rectangle is shrunk by 2 pixels in each direction so the
    ''' gray border drawn by DrawRectangle stays inside the cell, while the text uses the full
    ''' bounds. On the last column DisegnaOltreHeader also paints the strip to the right of the
    ''' headers. Columns is reached through sender as Object, which is a late-bound call. In the
    ''' Catch, the formatted method signature is built but not stored, so a drawing error just ends
    ''' the paint for that header.
    ''' </summary>
    Private Sub ListView1_DrawColumnHeader(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewColumnHeaderEventArgs) Handles ListView1.DrawColumnHeader
        Try
            Dim rc As New Rectangle

            rc = e.Bounds
            rc.Width -= 2 '"border"
            rc.Height -= 2 '"border"

            e.Graphics.FillRectangle(temaSelezionato.brush_listviewSfondoIntestazione, rc)
            e.Graphics.DrawRectangle(Pens.LightGray, rc)
            e.Graphics.DrawString(e.Header.Text, e.Font, temaSelezionato.listviewTestoBrush, e.Bounds, GLOB_sf_centrosx)

            If e.ColumnIndex = sender.Columns.Count - 1 Then
                DisegnaOltreHeader(sender, e.Bounds)
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub

    ''' <summary>
    ''' Scroll fires only when the user drags, not on programmatic changes, so loading a filter
    ''' never clamps. Pushing the max up to the min keeps min position &lt;= max position, and that
    ''' assignment raises TB_MaxPunta_ValueChanged, which refreshes its label and the filter.
    ''' </summary>
    Private Sub TB_MinPunta_Scroll(sender As Object, e As EventArgs) Handles TB_MinPunta.Scroll
        If TB_MaxPunta.Value < TB_MinPunta.Value Then
            TB_MaxPunta.Value = TB_MinPunta.Value
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the min handler: dragging max below min pulls the min trackbar down to the same
    ''' position.
    ''' </summary>
    Private Sub TB_MaxPunta_Scroll(sender As Object, e As EventArgs) Handles TB_MaxPunta.Scroll
        If TB_MaxPunta.Value < TB_MinPunta.Value Then
            TB_MinPunta.Value = TB_MaxPunta.Value
        End If
    End Sub

    ''' <summary>
    ''' The position is inverted before conversion: position 340 passes 10 to
    ''' GLOB_QuotaDaRigaCLASSIC, and position 1 passes 349. Position 0 is never written here, so the
    ''' label and filter keep their last value at that position.
    ''' </summary>
    Private Sub TB_MaxPunta_ValueChanged(sender As Object, e As EventArgs) Handles TB_MaxPunta.ValueChanged
        If faseimposta Then Exit Sub

        If TB_MaxPunta.Value > 0 And filtroselezioniattuale IsNot Nothing Then
            Dim valore As Decimal = GLOB_QuotaDaRigaCLASSIC(350 - TB_MaxPunta.Value)
            lblMaxPunta.Text = valore.ToString
            filtroselezioniattuale.maxAVTOBACK = valore
        End If

    End Sub

    ''' <summary>
    ''' Same mapping as the max handler, stored as the lower AVTOBACK bound; position 0 is skipped
    ''' in the same way.
    ''' </summary>
    Private Sub TB_MinPunta_ValueChanged(sender As Object, e As EventArgs) Handles TB_MinPunta.ValueChanged
        If faseimposta Then Exit Sub

        If TB_MinPunta.Value > 0 And filtroselezioniattuale IsNot Nothing Then
            Dim valore As Decimal = GLOB_QuotaDaRigaCLASSIC(350 - TB_MinPunta.Value)
            lblMinPunta.Text = valore.ToString
            filtroselezioniattuale.minAVTOBACK = valore
        End If

    End Sub

    ''' <summary>
    ''' Keeps the BANCA min position &lt;= max position when the user drags the min trackbar up.
    ''' </summary>
    Private Sub TB_MinBanca_Scroll(sender As Object, e As EventArgs) Handles TB_MinBanca.Scroll
        If TB_MaxBanca.Value < TB_MinBanca.Value Then
            TB_MaxBanca.Value = TB_MinBanca.Value
        End If
    End Sub

    ''' <summary>
    ''' Pulls the BANCA min trackbar down when the max is dragged below it.
    ''' </summary>
    Private Sub TB_MaxBanca_Scroll(sender As Object, e As EventArgs) Handles TB_MaxBanca.Scroll
        If TB_MaxBanca.Value < TB_MinBanca.Value Then
            TB_MinBanca.Value = TB_MaxBanca.Value
        End If

    End Sub


    ''' <summary>
    ''' Position-to-quota conversion for the lower AVTOLAY bound; position 0 and a missing current
    ''' filter are skipped.
    ''' </summary>
    Private Sub TB_MinBanca_ValueChanged(sender As Object, e As EventArgs) Handles TB_MinBanca.ValueChanged
        If faseimposta Then Exit Sub

        If TB_MinBanca.Value > 0 And filtroselezioniattuale IsNot Nothing Then
            Dim valore As Decimal = GLOB_QuotaDaRigaCLASSIC(350 - TB_MinBanca.Value)
            lblMinBanca.Text = valore.ToString
            filtroselezioniattuale.minAVTOLAY = valore
        End If
    End Sub

    ''' <summary>
    ''' Position-to-quota conversion for the upper AVTOLAY bound, with the same guards as the min
    ''' handler.
    ''' </summary>
    Private Sub TB_MaxBanca_ValueChanged(sender As Object, e As EventArgs) Handles TB_MaxBanca.ValueChanged

        If faseimposta Then Exit Sub


        If TB_MaxBanca.Value > 0 And filtroselezioniattuale IsNot Nothing Then
            Dim valore As Decimal = GLOB_QuotaDaRigaCLASSIC(350 - TB_MaxBanca.Value)
            lblMaxBanca.Text = valore.ToString
            filtroselezioniattuale.maxAVTOLAY = valore
        End If

    End Sub


    Private Sub chkPunta1_CheckedChanged(sender As Object, e As EventArgs) Handles chkPunta1.CheckedChanged
        ' Enabled is set before the faseimposta check, so loading a filter also enables or
        ' disables the trackbars to match its flag.
        TB_MinPunta.Enabled = chkPunta1.Checked
        TB_MaxPunta.Enabled = chkPunta1.Checked

        If faseimposta Then Exit Sub
        filtroselezioniattuale.bAVTOBACK = chkPunta1.Checked

        ' Both bounds are written from the current trackbar positions on every toggle, unchecking
        ' included. This way the filter matches what is displayed even if the sliders were never
        ' moved, for example positions left over from the previously selected filter. Unlike the
        ' ValueChanged handlers, there is no skip here for position 0.
        Dim valore As Decimal = GLOB_QuotaDaRigaCLASSIC(350 - TB_MinPunta.Value)
        lblMinPunta.Text = valore.ToString
        filtroselezioniattuale.minAVTOBACK = valore

        valore = GLOB_QuotaDaRigaCLASSIC(350 - TB_MaxPunta.Value)
        lblMaxPunta.Text = valore.ToString
        filtroselezioniattuale.maxAVTOBACK = valore
    End Sub

    Private Sub chkBanca1_CheckedChanged(sender As Object, e As EventArgs) Handles chkBanca1.CheckedChanged
        ' Same pattern as chkPunta1: enable state first, then after the guard the flag and both
        ' AVTOLAY bounds from the current positions.
        TB_MinBanca.Enabled = chkBanca1.Checked
        TB_MaxBanca.Enabled = chkBanca1.Checked

        If faseimposta Then Exit Sub
        filtroselezioniattuale.bAVTOLAY = chkBanca1.Checked

        Dim valore As Decimal = GLOB_QuotaDaRigaCLASSIC(350 - TB_MinBanca.Value)
        lblMinBanca.Text = valore.ToString
        filtroselezioniattuale.minAVTOLAY = valore

        valore = GLOB_QuotaDaRigaCLASSIC(350 - TB_MaxBanca.Value)
        lblMaxBanca.Text = valore.ToString
        filtroselezioniattuale.maxAVTOLAY = valore
    End Sub

    Private Sub chkUQS1_CheckedChanged(sender As Object, e As EventArgs) Handles chkUQS1.CheckedChanged
        ' Same pattern for the LTP condition: enable state first, then the flag and both LTP
        ' bounds from the current positions.
        TB_MinUQS1.Enabled = chkUQS1.Checked
        TB_MaxUQS1.Enabled = chkUQS1.Checked

        If faseimposta Then Exit Sub
        filtroselezioniattuale.bLTP = chkUQS1.Checked

        Dim valore As Decimal = GLOB_QuotaDaRigaCLASSIC(350 - TB_MinUQS1.Value)
        lblMinUQS1.Text = valore.ToString
        filtroselezioniattuale.minLTP = valore

        valore = GLOB_QuotaDaRigaCLASSIC(350 - TB_MaxUQS1.Value)
        lblMaxUQS1.Text = valore.ToString
        filtroselezioniattuale.maxLTP = valore
    End Sub


    ''' <summary>
    ''' Keeps the UQS1 min position &lt;= max position while the user drags the min trackbar.
    ''' </summary>
    Private Sub TS_MinUQS1_Scroll(sender As Object, e As EventArgs) Handles TB_MinUQS1.Scroll
        If TB_MaxUQS1.Value < TB_MinUQS1.Value Then
            TB_MaxUQS1.Value = TB_MinUQS1.Value
        End If

    End Sub

    ''' <summary>
    ''' Position-to-quota conversion for the lower LTP bound; position 0 and a missing current
    ''' filter are skipped.
    ''' </summary>
    Private Sub TS_MinUQS1_ValueChanged(sender As Object, e As EventArgs) Handles TB_MinUQS1.ValueChanged
        If faseimposta Then Exit Sub

        If TB_MinUQS1.Value > 0 And filtroselezioniattuale IsNot Nothing Then
            Dim valore As Decimal = GLOB_QuotaDaRigaCLASSIC(350 - TB_MinUQS1.Value)
            lblMinUQS1.Text = valore.ToString
            filtroselezioniattuale.minLTP = valore
        End If
    End Sub

    ''' <summary>
    ''' Pulls the UQS1 min trackbar down when the max is dragged below it.
    ''' </summary>
    Private Sub TS_MaxUQS1_Scroll(sender As Object, e As EventArgs) Handles TB_MaxUQS1.Scroll
        If TB_MaxUQS1.Value < TB_MinUQS1.Value Then
            TB_MinUQS1.Value = TB_MaxUQS1.Value
        End If
    End Sub

    ''' <summary>
    ''' Position-to-quota conversion for the upper LTP bound, with the same guards.
    ''' </summary>
    Private Sub TS_MaxUQS1_ValueChanged(sender As Object, e As EventArgs) Handles TB_MaxUQS1.ValueChanged
        If faseimposta Then Exit Sub


        If TB_MaxUQS1.Value > 0 And filtroselezioniattuale IsNot Nothing Then
            Dim valore As Decimal = GLOB_QuotaDaRigaCLASSIC(350 - TB_MaxUQS1.Value)
            lblMaxUQS1.Text = valore.ToString
            filtroselezioniattuale.maxLTP = valore
        End If
    End Sub

    ''' <summary>
    ''' The list is owner-drawn so that headers can be themed; rows and subitems are left to default
    ''' drawing.
    ''' </summary>
    Private Sub ListView1_DrawItem(sender As Object, e As DrawListViewItemEventArgs) Handles ListView1.DrawItem
        e.DrawDefault = True
    End Sub

    Private Sub ListView1_DrawSubItem(sender As Object, e As DrawListViewSubItemEventArgs) Handles ListView1.DrawSubItem
        e.DrawDefault = True
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)

        ' The custom renderer is assigned after the base OnLoad has run.
        Me.ToolStrip1.Renderer = New clBTRender()


    End Sub

    ''' <summary>
    ''' Renumbers column 0 as 1..n after a removal, since that text is only a display position; a
    ''' row's link to its filter is the id in Tag. Any exception is ignored.
    ''' </summary>
    Private Sub RiscriviNumeriElenco()
        Try
            Dim cont As Integer
            For cont = 0 To ListView1.Items.Count - 1
                ListView1.Items(cont).Text = (cont + 1).ToString
            Next

            If GLOB_ISTEMASCURO Then forzaRidisegnoOltreHeader(ListView1)
        Catch ex As Exception

        End Try
    End Sub



    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged
        Try

            If ListView1.SelectedItems.Count = 1 Then
                ' Tag is compared with id through a late-bound Object comparison. If no filter
                ' matches, Find returns Nothing, the next access throws, and the Catch puts
                ' faseimposta back to False.
                filtroselezioniattuale = FiltroMercati.listaFiltriSelezioni.Find(Function(f) f.id = ListView1.SelectedItems(0).Tag)

                '-----------------------
                faseimposta = True
                ' This raises CmbTipoSel_SelectedIndexChanged, which has no faseimposta guard; it
                ' only writes the same index back and updates which controls are visible.
                CmbTipoSel.SelectedIndex = filtroselezioniattuale.SEL_sceltaSelezione
                NUD_Pos.Value = filtroselezioniattuale.SEL_valorepos
                chkInvPos.Checked = filtroselezioniattuale.SEL_invertipos
                txtNome.Text = filtroselezioniattuale.nome
                txtSelezione.Text = filtroselezioniattuale.SEL_nomecontiene
                chkNega.Checked = filtroselezioniattuale.nega

                chkPunta1.Checked = filtroselezioniattuale.bAVTOBACK
                ' Trackbar positions are loaded only when the condition is on; otherwise they keep
                ' their previous positions. A position outside the trackbar's range throws here,
                ' which ends loading in the Catch with the later controls not updated.
                If filtroselezioniattuale.bAVTOBACK Then
                    TB_MinPunta.Value = 350 - getRigaQuota(filtroselezioniattuale.minAVTOBACK, True)
                    lblMinPunta.Text = filtroselezioniattuale.minAVTOBACK.ToString
                    TB_MaxPunta.Value = 350 - getRigaQuota(filtroselezioniattuale.maxAVTOBACK, True)
                    lblMaxPunta.Text = filtroselezioniattuale.maxAVTOBACK.ToString
                End If
                chkBanca1.Checked = filtroselezioniattuale.bAVTOLAY
                If filtroselezioniattuale.bAVTOLAY Then
                    TB_MinBanca.Value = 350 - getRigaQuota(filtroselezioniattuale.minAVTOLAY, True)
                    lblMinBanca.Text = filtroselezioniattuale.minAVTOLAY.ToString
                    TB_MaxBanca.Value = 350 - getRigaQuota(filtroselezioniattuale.maxAVTOLAY, True)
                    lblMaxBanca.Text = filtroselezioniattuale.maxAVTOLAY.ToString
                End If
                chkUQS1.Checked = filtroselezioniattuale.bLTP
                If filtroselezioniattuale.bLTP Then
                    TB_MinUQS1.Value = 350 - getRigaQuota(filtroselezioniattuale.minLTP, True)
                    lblMinUQS1.Text = filtroselezioniattuale.minLTP.ToString
                    TB_MaxUQS1.Value = 350 - getRigaQuota(filtroselezioniattuale.maxLTP, True)
                    lblMaxUQS1.Text = filtroselezioniattuale.maxLTP.ToString
                End If

                chkAbbinate.Checked = filtroselezioniattuale.bAbbinate
                If filtroselezioniattuale.bAbbinate Then
                    NUD_MinAbbinate.Value = filtroselezioniattuale.minAbbinate
                    NUD_MaxAbbinate.Value = filtroselezioniattuale.maxAbbinate
                End If

                ' Cleared once every control holds the filter's values, so edits made by the user
                ' from now on are written back.
                faseimposta = False

                GroupBox1.Visible = True
                GroupBox2.Visible = True
                GroupBox3.Visible = True
                txtNome.Visible = True
                lblNome.Visible = True
                chkNega.Visible = True
            Else
                ' With zero or several rows selected, the editors are hidden and the current
                ' filter is cleared, so the handlers that check for Nothing do nothing.
                GroupBox1.Visible = False
                GroupBox2.Visible = False
                GroupBox3.Visible = False
                txtNome.Visible = False
                lblNome.Visible = False
                filtroselezioniattuale = Nothing
                chkNega.Visible = False
            End If

            ' Removal acts on exactly one row, so the button follows the same rule as the editors.
            TSB_Remove.Enabled = (ListView1.SelectedItems.Count = 1)
        Catch ex As Exception
            faseimposta = False
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub

    Private Sub TSB_RemoveAll_Click(sender As Object, e As EventArgs) Handles TSB_RemoveAll.Click
        ' Only an Ok result from the custom message box goes ahead. The filter list is replaced
        ' with a new empty list rather than cleared.
        If ShowBT_MSGBOX(Me, My.Resources.RisorseBT.FS_Eliminare_Tutti, My.Resources.RisorseBT.Elim_Conferma_Titolo, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 400, 200, False, "") = MsgBoxResult.Ok Then
            ListView1.Items.Clear()
            FiltroMercati.listaFiltriSelezioni = New List(Of clFiltroSelezioni)
            TSB_RemoveAll.Enabled = False
        End If
    End Sub

    Private Sub TSB_Remove_Click(sender As Object, e As EventArgs) Handles TSB_Remove.Click
        If ShowBT_MSGBOX(Me, My.Resources.RisorseBT.FS_Eliminare_Selezionato, My.Resources.RisorseBT.Elim_Conferma_Titolo, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 400, 200, False, "") = MsgBoxResult.Ok Then
            ' The selection is checked after confirmation, and this exits without changing the
            ' RemoveAll button.
            If ListView1.SelectedItems.Count <> 1 Then Exit Sub

            ' The filter is found through the row's Tag id, not the row's position. If nothing
            ' matches, the list is left unchanged.
            Dim filtroTmp As clFiltroSelezioni = FiltroMercati.listaFiltriSelezioni.Find(Function(f) f.id = ListView1.SelectedItems(0).Tag)
            If filtroTmp IsNot Nothing Then
                FiltroMercati.listaFiltriSelezioni.Remove(filtroTmp)

                ListView1.Items.Remove(ListView1.SelectedItems(0))

                RiscriviNumeriElenco()

            End If
            ' RemoveAll stays enabled only while rows remain.
            TSB_RemoveAll.Enabled = ListView1.Items.Count > 0
        End If

    End Sub

    Private Sub TSB_New_Click(sender As Object, e As EventArgs) Handles TSB_New.Click
        Try
            Dim tmpfiltrosel As New clFiltroSelezioni

            ' The counter is incremented before it is formatted into the default name, and this
            ' form never lowers it. Removing filters therefore never makes a default name reused.
            FiltroMercati.contatoreFiltriSelezioni += 1
            tmpfiltrosel.nome = String.Format(My.Resources.RisorseBT.FS_Nome_Nuovo, FiltroMercati.contatoreFiltriSelezioni.ToString)
            FiltroMercati.listaFiltriSelezioni.Add(tmpfiltrosel)

            ' The row text is the next 1-based position, as in ElencaFiltri, and Tag holds the id
            ' used by every later lookup. The new row is not selected, so the editors do not
            ' change.
            Dim objItem As ListViewItem = ListView1.Items.Add((ListView1.Items.Count + 1).ToString)
            objItem.Tag = tmpfiltrosel.id
            objItem.SubItems.Add(tmpfiltrosel.nome)
            objItem.ImageIndex = 0

            TSB_RemoveAll.Enabled = True
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds ListView1 from FiltroMercati with positions 1..n. Selecting the first row raises
    ''' SelectedIndexChanged, which loads that filter into the editors; an empty list leaves the
    ''' editors as they were.
    ''' </summary>
    Public Sub ElencaFiltri()
        Try
            Dim pos As Integer
            ListView1.Items.Clear()

            If FiltroMercati IsNot Nothing Then
                For Each tmpfilt As clFiltroSelezioni In FiltroMercati.listaFiltriSelezioni
                    pos += 1
                    Dim objItem As ListViewItem = ListView1.Items.Add(pos.ToString)
                    objItem.Tag = tmpfilt.id
                    objItem.SubItems.Add(tmpfilt.nome)
                Next
                If FiltroMercati.listaFiltriSelezioni.Count > 0 Then ListView1.Items(0).Selected = True

            End If
            TSB_RemoveAll.Enabled = ListView1.Items.Count > 0
            If GLOB_ISTEMASCURO Then forzaRidisegnoOltreHeader(ListView1)
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub

    ''' <summary>
    ''' Not guarded by faseimposta. During loading it writes back the index just read from the
    ''' filter, so nothing changes. Example: index 4 shows lblPos, NUD_Pos and chkInvPos and hides
    ''' txtSelezione; index 2 does the opposite.
    ''' </summary>
    Private Sub CmbTipoSel_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbTipoSel.SelectedIndexChanged
        Try
            If filtroselezioniattuale IsNot Nothing Then filtroselezioniattuale.SEL_sceltaSelezione = CmbTipoSel.SelectedIndex

            lblPos.Visible = (CmbTipoSel.SelectedIndex = 1 Or CmbTipoSel.SelectedIndex = 4 Or CmbTipoSel.SelectedIndex = 5 Or CmbTipoSel.SelectedIndex = 7)
            NUD_Pos.Visible = (CmbTipoSel.SelectedIndex = 1 Or CmbTipoSel.SelectedIndex = 4 Or CmbTipoSel.SelectedIndex = 5 Or CmbTipoSel.SelectedIndex = 7)
            chkInvPos.Visible = (CmbTipoSel.SelectedIndex = 1 Or CmbTipoSel.SelectedIndex = 4 Or CmbTipoSel.SelectedIndex = 5 Or CmbTipoSel.SelectedIndex = 7)
            txtSelezione.Visible = CmbTipoSel.SelectedIndex = 2
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub


    ''' <summary>
    ''' Stores the position value in the current filter after loading is complete.
    ''' </summary>
    Private Sub NUD_Pos_ValueChanged(sender As Object, e As EventArgs) Handles NUD_Pos.ValueChanged
        If faseimposta Then Exit Sub

        If filtroselezioniattuale IsNot Nothing Then filtroselezioniattuale.SEL_valorepos = NUD_Pos.Value
    End Sub

    ''' <summary>
    ''' Stores the invert-position flag in the current filter after loading is complete.
    ''' </summary>
    Private Sub chkInvPos_CheckedChanged(sender As Object, e As EventArgs) Handles chkInvPos.CheckedChanged
        If faseimposta Then Exit Sub

        If filtroselezioniattuale IsNot Nothing Then filtroselezioniattuale.SEL_invertipos = chkInvPos.Checked
    End Sub

    Private Sub CmbTipoSel_DrawItem(sender As Object, e As DrawItemEventArgs) Handles CmbTipoSel.DrawItem
        ' The combo is owner-drawn, and drawing is handed to a shared routine.
        BT_COMBO_DrawItem(sender, e)
    End Sub

    ''' <summary>
    ''' The name is mirrored into column 1 of the selected row. This relies on exactly one row being
    ''' selected, which holds whenever filtroselezioniattuale is not Nothing.
    ''' </summary>
    Private Sub txtNome_TextChanged(sender As Object, e As EventArgs) Handles txtNome.TextChanged
        If faseimposta Then Exit Sub

        If filtroselezioniattuale IsNot Nothing Then
            filtroselezioniattuale.nome = txtNome.Text
            ListView1.SelectedItems(0).SubItems(1).Text = txtNome.Text
        End If
    End Sub

    ''' <summary>
    ''' Stores the name-contains text used by criterion index 2.
    ''' </summary>
    Private Sub txtSelezione_TextChanged(sender As Object, e As EventArgs) Handles txtSelezione.TextChanged
        If faseimposta Then Exit Sub

        If filtroselezioniattuale IsNot Nothing Then filtroselezioniattuale.SEL_nomecontiene = txtSelezione.Text
    End Sub

    Private Sub chkAbbinate_CheckedChanged(sender As Object, e As EventArgs) Handles chkAbbinate.CheckedChanged
        ' Same pattern as the trackbar checkboxes: enable state first, then the flag and both
        ' numeric bounds from the current control values.
        NUD_MinAbbinate.Enabled = chkAbbinate.Checked
        NUD_MaxAbbinate.Enabled = chkAbbinate.Checked

        If faseimposta Then Exit Sub
        filtroselezioniattuale.bAbbinate = chkAbbinate.Checked
        filtroselezioniattuale.minAbbinate = NUD_MinAbbinate.Value
        filtroselezioniattuale.maxAbbinate = NUD_MaxAbbinate.Value
    End Sub

    ''' <summary>
    ''' Writes the lower Abbinate bound; the min &lt;= max order is not enforced here.
    ''' </summary>
    Private Sub NUD_MinAbbinate_ValueChanged(sender As Object, e As EventArgs) Handles NUD_MinAbbinate.ValueChanged
        If faseimposta Then Exit Sub
        If filtroselezioniattuale IsNot Nothing Then filtroselezioniattuale.minAbbinate = NUD_MinAbbinate.Value
    End Sub

    ''' <summary>
    ''' Writes the upper Abbinate bound for the current filter.
    ''' </summary>
    Private Sub NUD_MaxAbbinate_ValueChanged(sender As Object, e As EventArgs) Handles NUD_MaxAbbinate.ValueChanged
        If faseimposta Then Exit Sub
        If filtroselezioniattuale IsNot Nothing Then filtroselezioniattuale.maxAbbinate = NUD_MaxAbbinate.Value
    End Sub

    ''' <summary>
    ''' Search and OK both require every filter to pass validation, and they set different results
    ''' (OK here, No for BtnOk) so the two can be told apart. Hide leaves the form instance and its
    ''' FiltroMercati alive.
    ''' </summary>
    Private Sub BtnCerca_Click(sender As Object, e As EventArgs) Handles BtnCerca.Click
        If VerificaCompletezza() Then
            Me.DialogResult = DialogResult.OK
            Me.Hide()
        End If

    End Sub

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click
        If VerificaCompletezza() Then
            Me.DialogResult = DialogResult.No
            Me.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Walks the filters in list order and stops at the first failure with one warning message.
    ''' Each filter needs a non-blank name, a criterion other than the placeholder index 0, and at
    ''' least one of the four conditions turned on. An empty list returns True. Any exception, such
    ''' as a name that is Nothing reaching Trim, returns False with no message.
    ''' </summary>
    Private Function VerificaCompletezza() As Boolean
        Try
            Dim filtrosel As clFiltroSelezioni

            For Each filtrosel In FiltroMercati.listaFiltriSelezioni
                If filtrosel.nome.Trim.Length = 0 Then
                    ShowBT_MSGBOX(Me, My.Resources.RisorseBT.FS_Nome_Mancante & " " & My.Resources.RisorseBT.FS_Dati_Mancanti, My.Resources.RisorseBT.Elim_Conferma_Titolo, BTMSGBoxIcon.warning, "", "", Nothing, 400, 200, True, "")
                    Return False
                End If

                If filtrosel.SEL_sceltaSelezione = 0 Then
                    ShowBT_MSGBOX(Me, My.Resources.RisorseBT.FS_Criterio_Selezione_Mancante & " " & My.Resources.RisorseBT.FS_Dati_Mancanti, My.Resources.RisorseBT.Elim_Conferma_Titolo, BTMSGBoxIcon.warning, "", "", Nothing, 400, 200, True, "")
                    Return False
                End If

                If filtrosel.bLTP = False And filtrosel.bAVTOBACK = False And filtrosel.bAVTOLAY = False And filtrosel.bAbbinate = False Then
                    ShowBT_MSGBOX(Me, My.Resources.RisorseBT.FS_Almeno_Una_Condizione & " " & My.Resources.RisorseBT.FS_Dati_Mancanti, My.Resources.RisorseBT.Elim_Conferma_Titolo, BTMSGBoxIcon.warning, "", "", Nothing, 400, 200, True, "")
                    Return False
                End If
            Next

            Return True
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
            Return False
        End Try
    End Function

    Private Sub BtnAnnulla_Click(sender As Object, e As EventArgs) Handles BtnAnnulla.Click
        ' vbCancel has the same numeric value as DialogResult.Cancel, and it is converted
        ' implicitly. No validation is done, but edits already written into FiltroMercati stay in
        ' it.
        Me.DialogResult = vbCancel
        Me.Hide()
    End Sub

    Private Sub frmFiltroSelezioni_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The area beyond the last header is painted again once the form is visible, for the dark
        ' theme.
        If GLOB_ISTEMASCURO Then forzaRidisegnoOltreHeader(ListView1)
    End Sub

    Private Sub chkNega_CheckedChanged(sender As Object, e As EventArgs) Handles chkNega.CheckedChanged
        ' Stores the negation flag for the current filter after loading is complete.
        If faseimposta Then Exit Sub
        filtroselezioniattuale.nega = chkNega.Checked
    End Sub
End Class
