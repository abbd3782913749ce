' Handles the processor-detail side of the market processor form: creating processors, choosing
' the current one, loading its settings into the editing controls, and starting or stopping it.
' Selection flows through lvProcessori: its SelectedIndexChanged handler sets IDProcessoreAttuale
' and ProcessoreSelezionato from GLOB_listaProcessori, then MostraDatiAttuale fills the tabs and
' coloraProcessorAttuale highlights the row. Creating, starting and stopping all rebuild the list
' with elencaProcessori and then reselect the current id, so the details and toolbar states
' refresh. While MostraDatiAttuale fills the combos it raises bloccaagg, so
' CmbTipoEvento_SelectedIndexChanged does not write those programmatic changes back into the
' processor.
Imports System.ComponentModel
Imports System.Net.Security
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ProgressBar
Imports Betfair.ESAClient.Auth
Imports MailKit
Imports Microsoft.Web.WebView2.WinForms

Partial Public Class frmMarketProcessor
  Inherits System.Windows.Forms.Form

#Region "Variabili"


#End Region

#Region "Filtri livello processore - tipo evento, filtro mercati"

#Region "Nuovo processore"
  Private Sub TSB_Nuovo_Click(sender As Object, e As EventArgs) Handles TSB_Nuovo.Click

    Try

      ' The name is numbered from the current count, so with two processors in the list the new
      ' one becomes "Market Processor #3".
      Dim par As New clMKTProcessor With {.name = "Market Processor #" & (GLOB_listaProcessori.Count + 1).ToString}

      ' The form subscribes to the processor's LogAggiunto event, so log entries it adds reach
      ' EventoAggiuntoLog.
      AddHandler par.LogAggiunto, AddressOf EventoAggiuntoLog

      GLOB_listaProcessori.Add(par)
      ' The new processor becomes current before the list is rebuilt, so the reselect below picks
      ' its row.
      IDProcessoreAttuale = par.id


      elencaProcessori()
      ' Selecting the row raises lvProcessori's SelectedIndexChanged, which loads the processor's
      ' details.
      selezionaProcessoreDiID(CStr(IDProcessoreAttuale))

    Catch ex As Exception

    End Try
  End Sub

  Private Sub selezionaProcessoreDiID(id As String)

    Try
      For Each li As ListViewItem In lvProcessori.Items
        ' Rows are matched by Tag, which holds the processor id; only the first match is selected.
        If li.Tag = id Then
          li.Selected = True
          Exit For
        End If
      Next
    Catch ex As Exception

    End Try
  End Sub

#End Region

#Region "Combo tipo evento/scommessa"

  ''' <summary>
  ''' Both combos share the same owner-draw routine; the hour and duration combos below share
  ''' another.
  ''' </summary>
  Private Sub CmbFiltriPredefiniti_DrawItem(sender As Object, e As EventArgs) Handles CmbFiltriPredefiniti.DrawItem, CmbTipoEvento.DrawItem
    Call BT_COMBO_DrawItem2(sender, e)
  End Sub

  Private Sub CmbOre_DrawItem(sender As Object, e As EventArgs) Handles cmbDurataInrRif.DrawItem, cmbInizioTraOre.DrawItem, cmbInizioDaOre.DrawItem
    Call BT_COMBO_DrawItem(sender, e)
  End Sub

#End Region

#Region "Coloraa tema processore selezionato acceso"

  ''' <summary>
  ''' The current row and its first two subitems get light green with black text; every other row
  ''' takes the theme colours, so each row needs at least three columns.
  ''' </summary>
  Private Sub coloraProcessorAttuale()
    For Each li As ListViewItem In lvProcessori.Items
      If li.Tag = IDProcessoreAttuale Then
        li.BackColor = Color.LightGreen
        li.SubItems(1).BackColor = Color.LightGreen
        li.SubItems(2).BackColor = Color.LightGreen
        li.ForeColor = Color.Black
        li.SubItems(1).ForeColor = Color.Black
        li.SubItems(2).ForeColor = Color.Black

      Else
        li.BackColor = temaSelezionato.listvwlighterBG
        li.SubItems(1).BackColor = temaSelezionato.listvwlighterBG
        li.SubItems(2).BackColor = temaSelezionato.listvwlighterBG
        li.ForeColor = temaSelezionato.genericFG
        li.SubItems(1).ForeColor = temaSelezionato.genericFG
        li.SubItems(2).ForeColor = temaSelezionato.genericFG

      End If

    Next

  End Sub


#End Region

#End Region

#Region "Gestione selezione processore corrente e visualizzazione dati"

  Private Sub lvProcessori_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvProcessori.SelectedIndexChanged
    Try
      ' A processor becomes current only when exactly one row is selected; with none or several,
      ' the current one is cleared and start and stop are disabled.
      If lvProcessori.SelectedItems.Count = 1 Then
        ' The Tag is converted to Long so it can be compared with each processor's id.
        IDProcessoreAttuale = CLng(lvProcessori.SelectedItems(0).Tag)
        ProcessoreSelezionato = GLOB_listaProcessori.Find(Function(p)
                                                            Return p.id = IDProcessoreAttuale
                                                          End Function)
        MostraDatiAttuale()

        ' Start and stop mirror status: a running processor can only be stopped, and a stopped one
        ' can only be started.
        TSB_Avvia.Enabled = Not ProcessoreSelezionato.status
        TSB_Arresta.Enabled = ProcessoreSelezionato.status

        lbltest.Text = "..."

      Else
        IDProcessoreAttuale = 0
        ProcessoreSelezionato = Nothing

        lbltest.Text = "..."
        TSB_Avvia.Enabled = False
        TSB_Arresta.Enabled = False
      End If

      coloraProcessorAttuale()

      TSB_Clone.Enabled = lvProcessori.SelectedItems.Count = 1
      ' Clone needs exactly one selected row, while delete is enabled for any selection.
      TSB_Elimina.Enabled = lvProcessori.SelectedItems.Count > 0

    Catch ex As Exception

    End Try
  End Sub

  Private Sub MostraDatiAttuale()

    Try

      ' An id of 0 means nothing is selected, so the tabs are hidden.
      If IDProcessoreAttuale = 0 Then
        TabControl1.Visible = False
      Else
        If ProcessoreSelezionato IsNot Nothing Then
          ' While running, the parameters are locked and the view opens on the second tab; a
          ' stopped processor opens on the first.
          TP_Parametri.Enabled = Not ProcessoreSelezionato.status

          If ProcessoreSelezionato.status Then
            TabControl1.SelectedIndex = 1
          Else
            TabControl1.SelectedIndex = 0
          End If

          TextBox1.Text = ProcessoreSelezionato.name

          'seleziona la combo con il valore del processore attuale 
          bloccaagg = True

          ' An empty idSport selects the first entry; otherwise the first item whose idSelezione
          ' matches is chosen, and no match leaves the previous selection in place.
          If ProcessoreSelezionato.idSport = "" Then
            CmbTipoEvento.SelectedIndex = 0
          Else

            For i As Integer = 1 To CmbTipoEvento.Items.Count
              If CmbTipoEvento.Items(i - 1).idSelezione = ProcessoreSelezionato.idSport Then
                CmbTipoEvento.SelectedIndex = i - 1
                Exit For
              End If
            Next
          End If

          ' The filter list is rebuilt for this sport before idFiltro is matched, since it offers
          ' only that sport's filters.
          Call AggiornaListaFiltriPredef(ProcessoreSelezionato.idSport)

          If ProcessoreSelezionato.idFiltro = "" Then
            CmbFiltriPredefiniti.SelectedIndex = 0
          Else
            Dim trov As Boolean = False

            For i As Integer = 1 To CmbFiltriPredefiniti.Items.Count
              If CmbFiltriPredefiniti.Items(i - 1).idSelezione = ProcessoreSelezionato.idFiltro Then
                CmbFiltriPredefiniti.SelectedIndex = i - 1
                trov = True
                Exit For
              End If
            Next
            ' If the saved filter is not in the list, the placeholder is shown and the processor's
            ' idFiltro is cleared.
            If trov = False Then
              CmbFiltriPredefiniti.SelectedIndex = 0
              ProcessoreSelezionato.idFiltro = Nothing
            End If
          End If

          ' The rate is stored in seconds and shown in minutes, so 300 becomes 5; zero or a
          ' negative value shows 5.
          If ProcessoreSelezionato.refreshrateSeconds > 0 Then
            NumericUpDown1.Value = ProcessoreSelezionato.refreshrateSeconds / 60
          Else
            NumericUpDown1.Value = 5
          End If


          ' The two hour combos are offset differently: a value of 3 selects index 2 in
          ' cmbInizioTraOre but index 3 in cmbInizioDaOre.
          cmbInizioTraOre.SelectedIndex = ProcessoreSelezionato.iniziotraore - 1
          cmbInizioDaOre.SelectedIndex = ProcessoreSelezionato.iniziodaore

          chkSostituisciStrat.Checked = ProcessoreSelezionato.sostituisciStratFerme
          ' Preset durations map to combo indexes, so 3600 selects index 3; any other value,
          ' including 0, selects index 0.
          Select Case ProcessoreSelezionato.refTimeSeconds

            Case Is = 15 * 60
              cmbDurataInrRif.SelectedIndex = 1

            Case Is = 30 * 60
              cmbDurataInrRif.SelectedIndex = 2

            Case Is = 60 * 60
              cmbDurataInrRif.SelectedIndex = 3

            Case Is = 120 * 60
              cmbDurataInrRif.SelectedIndex = 4

            Case Is = 240 * 60
              cmbDurataInrRif.SelectedIndex = 5

            Case Else
              cmbDurataInrRif.SelectedIndex = 0
          End Select

          NUD_MaxNMKT.Value = ProcessoreSelezionato.maxmarketsinreftime

          bloccaagg = False


          lvLog.Items.Clear()

          For Each logel In ProcessoreSelezionato.listalog

            Dim par As ListViewItem
            par = lvLog.Items.Add(logel.dataora.ToString(BTDATEFORMAT))
            ' Turning this off lets each subitem keep its own colours rather than the row's.
            par.UseItemStyleForSubItems = False
            par.SubItems.Add(logel.descrizione)

          Next

          If GLOB_ISTEMASCURO Then
            forzaRidisegnoOltreHeader(lvLog)
          End If


          'strategie
          lblStrategia.Text = ProcessoreSelezionato.nomestrategia
          lblStrategia.Tag = ProcessoreSelezionato.percorsostrategia
          rbSegnali.Checked = ProcessoreSelezionato.usasegnali
          ' The two radio buttons both reflect the single usasegnali flag.
          rbFiltro.Checked = Not ProcessoreSelezionato.usasegnali

          ' A missing list is replaced with an empty one on the processor itself, so the Contains
          ' calls below work.
          If ProcessoreSelezionato.listamkttypes Is Nothing Then ProcessoreSelezionato.listamkttypes = New List(Of String)

          bloccachklist = True
          For i As Integer = 0 To chkListTipi.Items.Count - 1

            ' An item is checked when its text appears in listamkttypes.
            chkListTipi.SetItemChecked(i, ProcessoreSelezionato.listamkttypes.Contains(CStr(chkListTipi.Items(i))))

          Next
          bloccachklist = False

          txtProvider.Text = ProcessoreSelezionato.provider

        End If

        TabControl1.Visible = True
        If GLOB_ISTEMASCURO Then
          forzaRidisegnoOltreHeader(lvLog)
          forzaRidisegnoOltreHeader(lvProcessori)
        End If

      End If

    Catch ex As Exception
      ' Clearing the flag here means a failure partway through the fill does not leave later user
      ' combo changes ignored.
      bloccaagg = False
    End Try
  End Sub

#Region "MOSTRA COMBO"

#Region "COMBO EVENTI/SCOMMESSE E FILTRO"

  Private Sub AggiornaListaFiltriPredef(idsport As String)

    Try

      Dim listatxt As List(Of ElementoComboConTag)
      listatxt = New List(Of ElementoComboConTag)
      With listatxt
        ' The first entry is a placeholder with an empty id, which is what index 0 selects for a
        ' processor without a filter.
        .Add(New ElementoComboConTag("<" & My.Resources.RisorseBT.Filtri_Salvati & ">", ""))
        ' Only filters of this sport are offered.
        For Each par In ListaFiltriMercati.FindAll(Function(x) x.tiposport = idsport)
          .Add(New ElementoComboConTag(par.nomeFiltro, par.id))
        Next
      End With


      With CmbFiltriPredefiniti
        ' Binding shows Description and uses idSelezione as the value, then resets the combo to
        ' the placeholder.
        .DataSource = listatxt
        .DisplayMember = "Description"
        .ValueMember = "idSelezione"
        .SelectedIndex = 0

      End With
    Catch ex As Exception

    End Try

  End Sub

  Private Sub CmbTipoEvento_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbTipoEvento.SelectedIndexChanged
    Try
      ' Only user changes are written: the sport id is stored and the filter list is reloaded,
      ' which resets the filter combo to the placeholder.
      If bloccaagg = False Then
        ProcessoreSelezionato.idSport = CStr(CmbTipoEvento.SelectedItem.idSelezione)

        Call AggiornaListaFiltriPredef(CStr(CmbTipoEvento.SelectedItem.idSelezione))

      End If

    Catch ex As Exception
    End Try

  End Sub

#End Region

  Private Sub TabControl1_DrawItem(sender As Object, e As DrawItemEventArgs) Handles TabControl1.DrawItem

    Try

      ' The whole control gets the theme background; the selected tab gets its own fill, and each
      ' label is drawn 3 pixels in from the tab's left edge.
      e.Graphics.FillRectangle(temaSelezionato.TabControlBG, sender.clientrectangle)
      For t As Integer = 0 To sender.TabPages.Count - 1

        Dim currentTab As TabPage = sender.TabPages(t)
        Dim tabArea As Rectangle = sender.GetTabRect(t)

        If sender.SelectedIndex = t Then
          e.Graphics.FillRectangle(temaSelezionato.TabControlBGSel, tabArea)
        End If
        tabArea.X += 3
        tabArea.Width -= 3
        e.Graphics.DrawString(sender.TabPages(t).Text, e.Font, temaSelezionato.brush_genericFG, tabArea, GLOB_sf_centrosx)
      Next
    Catch ex As Exception

    End Try
  End Sub

#End Region

#End Region

#Region "Avvio/Stop processore corrente"

  Private Sub TSB_Avvia_Click(sender As Object, e As EventArgs) Handles TSB_Avvia.Click

    Try

      If ProcessoreSelezionato IsNot Nothing Then
        Dim msg As String = ""
        ' msg is passed to VerificaCompletezza, and its text is appended to the warning shown when
        ' the check fails.
        If VerificaCompletezza(ProcessoreSelezionato, msg) Then
          ProcessoreSelezionato.status = True
        Else
          ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Processor_non_definito & vbCrLf & vbCrLf & msg, My.Resources.RisorseBT.Avvertenza,
                        BTMSGBoxIcon.warning, "", "", Nothing, 400, 250, True, "")
        End If
      End If
      ' The list is rebuilt and reselected even when the check failed and nothing changed.
      elencaProcessori()
      selezionaProcessoreDiID(CStr(IDProcessoreAttuale))

    Catch ex As Exception

    End Try

  End Sub

  Private Sub TSB_Arresta_Click(sender As Object, e As EventArgs) Handles TSB_Arresta.Click
    Try
      If ProcessoreSelezionato IsNot Nothing Then
        ' Stopping only clears status, with no completeness check.
        ProcessoreSelezionato.status = False
      End If

      elencaProcessori()
      selezionaProcessoreDiID(CStr(IDProcessoreAttuale))

    Catch ex As Exception

    End Try

  End Sub

#End Region

End Class
