' Builds a nested menu of automated strategy files from a folder tree, lets the user pick one, and
' pairs it with a market type as a row in a list view. Menu items carry the file path in Tag; a
' click copies the name and path into lblNomeStrat, which BtnAddStrat_Click reads to add a row and
' then resets. Enablement of the Add and Delete buttons is recomputed from the label tag, the
' combo selection and the row count whenever any of them changes. The last region only raises edit
' flags when stake or sound options change.
Imports System.IO

Partial Public Class frmOpzioni
    Inherits System.Windows.Forms.Form

#Region "Strategie automatizzate"

    ''' <summary>
    ''' Recursive: each subfolder becomes a submenu filled by a nested call before this folder's
    ''' .bts files are listed. Any exception is swallowed, so a failure leaves the menu partly built
    ''' with no message.
    ''' </summary>
    Private Sub CreaMenuCartellaStrategie(cartella As String, ByRef dditems As ToolStripItemCollection)
        Try

            ' Keys are file paths and values are display names, so items are finally ordered by
            ' strategy name, not file name.
            Dim lista_temp As New Dictionary(Of String, String)
            For Each subcartella As String In Directory.GetDirectories(cartella)
                Dim pm1 As ToolStripMenuItem = dditems.Add(Path.GetFileName(subcartella))
                pm1.Image = My.Resources.RisorseBT._16_folder
                pm1.ForeColor = temaSelezionato.menuItemFG
                pm1.BackColor = temaSelezionato.menuItemBG
                pm1.ImageScaling = ToolStripItemImageScaling.None
                CreaMenuCartellaStrategie(subcartella, pm1.DropDownItems)
            Next
            For Each f As String In (From fd As String In Directory.GetFiles(cartella, "*.bts") Order By fd Select fd).ToList
                Dim strat As modStrategie.clStrategia = modStrategie.LeggiStrategiaDaFile(f)
                If Not strat Is Nothing Then
                    ' Password-locked strategies are skipped, as are those hidden from the menu or
                    ' needing a start from selection.
                    If strat.PWprotected(False) = modStrategie.STRTG_protectionStatus.Locked Then Continue For
                    If Not strat.NascondiDaMenuApplicazione And Not strat.StrategiaRichiedeStartDaSelezione Then
                        lista_temp.Add(f, strat.nome)
                    End If
                End If
            Next
            For Each kvp As KeyValuePair(Of String, String) In (From dsv As KeyValuePair(Of String, String) In lista_temp Order By dsv.Value)
                Dim pm1 As ToolStripItem = dditems.Add(kvp.Value)
                pm1.Tag = kvp.Key
                ' The lowercased path is compared with slots 1 to 5 of GLOB_strategieImmediate to
                ' choose a numbered icon. A match happens only if those slots hold lowercase
                ' paths.
                If kvp.Key.ToLower = GLOB_strategieImmediate(1) Then
                    pm1.Image = My.Resources.RisorseBT._16_strat1
                ElseIf kvp.Key.ToLower = GLOB_strategieImmediate(2) Then
                    pm1.Image = My.Resources.RisorseBT._16_strat2
                ElseIf kvp.Key.ToLower = GLOB_strategieImmediate(3) Then
                    pm1.Image = My.Resources.RisorseBT._16_strat3
                ElseIf kvp.Key.ToLower = GLOB_strategieImmediate(4) Then
                    pm1.Image = My.Resources.RisorseBT._16_strat4
                ElseIf kvp.Key.ToLower = GLOB_strategieImmediate(5) Then
                    pm1.Image = My.Resources.RisorseBT._16_strat5
                Else
                    pm1.Image = My.Resources.RisorseBT._16_automaz
                End If
                pm1.ImageScaling = ToolStripItemImageScaling.None

                pm1.ForeColor = temaSelezionato.menuItemFG
                pm1.BackColor = temaSelezionato.menuItemBG
                ' The click handler reads the path back from Tag, so Tag must stay the full file
                ' path.
                AddHandler pm1.Click, AddressOf Me.ClickMenuStrategie

            Next


        Catch ex As Exception

        End Try
    End Sub

    Private Sub ClickMenuStrategie(sender As Object, e As EventArgs)
        Try
            Dim strat As String = CType(CType(sender, ToolStripItem).Tag, String)
            ' An empty tag, or a file deleted since the menu was built, leaves the current
            ' selection unchanged.
            If strat.Length > 0 AndAlso File.Exists(strat) Then
                lblNomeStrat.Text = CType(sender, ToolStripItem).Text
                lblNomeStrat.Tag = strat
                ' Add is enabled only with a chosen strategy, a market type other than index 0,
                ' and fewer than 20 rows.
                Me.BtnAddStrat.Enabled = (Not lblNomeStrat.Tag Is Nothing AndAlso lblNomeStrat.Tag.Length > 0 AndAlso CmbTipoMercato.SelectedIndex > 0 AndAlso lvStratauto.Items.Count < 20)

            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub BtnDelStrat_Click(sender As Object, e As EventArgs) Handles BtnDelStrat.Click
        For Each lvf As ListViewItem In lvStratauto.SelectedItems
            lvf.Remove()
        Next
        ' Removing the rows clears the selection, so Delete is disabled until a new selection is
        ' made.
        Me.BtnDelStrat.Enabled = False
    End Sub

    Private Sub BtnAddStrat_Click(sender As Object, e As EventArgs) Handles BtnAddStrat.Click
        If Not lblNomeStrat.Tag Is Nothing AndAlso lblNomeStrat.Tag.Length > 0 AndAlso CmbTipoMercato.SelectedIndex > 0 Then
            'controlli esistenza nella lista
            Dim trovati As Integer = 0
            For Each lsv0 As ListViewItem In lvStratauto.Items
                ' Rows match when the market type equals column 0 and the strategy name equals
                ' column 1. An identical pair aborts the add with an error message.
                If lsv0.Text = Me.CmbTipoMercato.SelectedValue AndAlso lsv0.SubItems(1).Text = Me.lblNomeStrat.Text Then
                    'gia presente
                    MessaggioErroreTemporizzato(My.Resources.RisorseBT.Max_20_strategie, 300, 220, 10000L, -1, -1, False)
                    Return
                ElseIf lsv0.Text = Me.CmbTipoMercato.SelectedValue Then
                    trovati += 1
                    ' Example: with five rows already holding other strategies for this market
                    ' type, the fifth match returns here, so a sixth is never added. If an
                    ' identical pair comes later in the list than the fifth match, the limit
                    ' message is shown instead of the duplicate one.
                    If trovati = 5 Then
                        'max 5 elementi per tipo mercato
                        MessaggioErroreTemporizzato(My.Resources.RisorseBT.Max_5_strategie_per_markettype, 300, 220, 10000L, -1, -1, False)
                        Return
                    End If
                End If


            Next
            Dim nuovo As ListViewItem = Me.lvStratauto.Items.Add(CmbTipoMercato.SelectedValue)
            nuovo.SubItems.Add(Me.lblNomeStrat.Text)
            nuovo.Tag = Me.lblNomeStrat.Tag
            ' Index 0 means no market type, because every enable check requires an index above 0.
            ' This assignment may fire SelectedIndexChanged, so Add is forced off again at the
            ' end.
            Me.CmbTipoMercato.SelectedIndex = 0
            Me.lblNomeStrat.Text = My.Resources.RisorseBT.STRTG_Selezionare_Una_Strategia
            ' The empty tag keeps Add disabled until another strategy is picked from the menu.
            Me.lblNomeStrat.Tag = ""
            Me.BtnAddStrat.Enabled = False
        End If
    End Sub

    Private Sub CmbTipoMercato_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbTipoMercato.SelectedIndexChanged
        Me.BtnAddStrat.Enabled = (Not lblNomeStrat.Tag Is Nothing AndAlso lblNomeStrat.Tag.Length > 0 AndAlso CmbTipoMercato.SelectedIndex > 0 AndAlso lvStratauto.Items.Count < 20)

    End Sub

    Private Sub lvStratauto_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvStratauto.SelectedIndexChanged
        Me.BtnDelStrat.Enabled = lvStratauto.SelectedItems.Count > 0
    End Sub

#End Region

#Region "Editati"

    Private Sub chkNetButton_CheckedChanged(sender As Object, e As EventArgs) Handles chkNetButton.CheckedChanged
        ' Only sets the flag; nothing in this file clears it.
        editati_stakes = True
    End Sub

    ''' <summary>
    ''' One handler covers every sound checkbox, so any toggle marks the sound settings as changed.
    ''' </summary>
    Private Sub chkSuonaMatchedMon_CheckedChanged(sender As Object, e As EventArgs) Handles chkSuonaMatched.CheckedChanged, ChkSuonaPlaced.CheckedChanged, ChkSuonaCancelled.CheckedChanged, ChkSuonaMKTSuspended.CheckedChanged, ChkSuonaInplay.CheckedChanged, ChkSuonaMKTClosed.CheckedChanged, chkSuonaGoal.CheckedChanged, chkSuonaPartMatched.CheckedChanged, chkSuonaMatchedMon.CheckedChanged, chkSuonaPartMatchedMON.CheckedChanged, chkSuonaGoalMon.CheckedChanged, ChkSuonaPlacedMon.CheckedChanged, ChkSuonaCancelledMon.CheckedChanged, ChkSuonaMKTClosedMon.CheckedChanged, ChkSuonaInplayMon.CheckedChanged, chkGoalSoundNoClosed.CheckedChanged, chkSuonaPrimaMon.CheckedChanged, chkSuonaPrima.CheckedChanged, chkGoalAnnSoundNoClosed.CheckedChanged, chkSuonaGoalAnnMon.CheckedChanged, chkSuonaGoalAnn.CheckedChanged, chkSuonaAccountDown.CheckedChanged, chkSuonaAccountUp.CheckedChanged
        editati_suoni = True
    End Sub

    Private Sub CmbUnitaTempo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbUnitaTempo.SelectedIndexChanged
        editati_suoni = True
    End Sub

    Private Sub NUD_TimeBeforeStart_ValueChanged(sender As Object, e As EventArgs) Handles NUD_TimeBeforeStart.ValueChanged
        editati_suoni = True
    End Sub

#End Region

End Class
