' Finestra dei mercati preferiti: l'elenco dei preferiti salvati per lo sport scelto; il doppio
' clic apre la finestra del mercato. Chiudendola si nasconde, così resta una sola istanza.
Imports System.ComponentModel

Public Class frmPreferiti

    ''' <summary>
    ''' Stato TopMost salvato da UnTopMostAll e ripristinato da ReTopMostAll.
    ''' </summary>
    Public eratopmost As Boolean

    ''' <summary>
    ''' Parallela a TSC_Sport.Items: l'elemento i è l'id dello sport della voce i.
    ''' </summary>
    Private m_listaidsport As New List(Of String)

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Flag icons come from the main form's image list; without a main form the list shows no
        ' icons.
        If GLOB_MAINFORM IsNot Nothing Then ListPreferiti.SmallImageList = GLOB_MAINFORM.ImlFlags

        If GLOB_ISTEMASCURO = True Then
            modDark.UseImmersiveDarkMode(Me.Handle, True)
            modOpzioni.ApplicaSchemaColori(Me, Controls)
        End If

        ' The events live on a module, so they keep this form referenced until the Disposed
        ' handler removes them. Both events refill the list the same way.
        AddHandler modPreferiti.AggiornatiPreferiti, AddressOf FP_CompilaPreferiti
        AddHandler modPreferiti.AggiornatoNotePreferiti, AddressOf FP_CompilaPreferiti

        ' The constructor never calls FP_CompilaPreferiti itself. Setting a selection here raises
        ' SelectedIndexChanged, and that fills the favourites.
        FP_ElencaSports()

    End Sub

    ''' <summary>
    ''' Riempie la scelta dello sport con gli sport preferiti (tutti se nessuno è preferito),
    ''' conservando lo sport selezionato; la prima volta preseleziona il calcio.
    ''' </summary>
    Public Sub FP_ElencaSports()
        Try
            Dim idsportold As String = "1"
            ' The current id is read before clearing, because clearing resets the selection. That
            ' reset refills the list once with no sport, which empties it.
            If TSC_Sport.SelectedIndex >= 0 Then idsportold = m_listaidsport(TSC_Sport.SelectedIndex)

            TSC_Sport.Items.Clear()
            m_listaidsport.Clear()
            If modSports.listasports Is Nothing Then Exit Sub

            For Each s In modSports.listasports
                ' With no favourite sports saved (Count = 0), every sport is listed.
                If BTOptions.Generale.FavEventTypeIds.Contains(s.eventType.id) Or BTOptions.Generale.FavEventTypeIds.Count = 0 Then
                    Dim nome As String = modSports.getSportNameById(s.eventType.id)
                    TSC_Sport.Items.Add(If(nome.Length > 0, nome, s.eventType.name))
                    m_listaidsport.Add(s.eventType.id)
                End If
            Next

            ' If the previous sport is still listed, it is reselected at its new index. Otherwise
            ' the first entry is chosen, or nothing when the list is empty.
            If m_listaidsport.Contains(idsportold) Then
                TSC_Sport.SelectedIndex = m_listaidsport.IndexOf(idsportold)
            ElseIf TSC_Sport.Items.Count > 0 Then
                TSC_Sport.SelectedIndex = 0
            End If
        Catch ex As Exception
            LogError(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub FP_CompilaPreferiti()
        Try
            ' The update events may arrive off the UI thread. The call is re-queued on the form's
            ' thread and this pass stops.
            If Me.InvokeRequired Then
                Me.BeginInvoke(New MethodInvoker(AddressOf FP_CompilaPreferiti))
                Exit Sub
            End If

            ListPreferiti.BeginUpdate()
            ListPreferiti.Items.Clear()
            If TSC_Sport.SelectedIndex >= 0 Then
                ' Sorting by start time puts favourites with Date.MaxValue last, and their date
                ' cell stays blank.
                For Each pref As clPreferito In PREF_GetPreferiti(m_listaidsport(TSC_Sport.SelectedIndex)).OrderBy(Function(p) p.EventStartTime)
                    Dim itm As ListViewItem = ListPreferiti.Items.Add(If(pref.EventStartTime = Date.MaxValue, "", pref.EventStartTime.ToString("g", BTDATEFORMAT)))
                    ' The double-click handler reads the favourite back from Tag.
                    itm.Tag = pref
                    itm.SubItems.Add(pref.nomeMercato)
                    itm.SubItems.Add(pref.nota)
                Next
            End If
            ListPreferiti.EndUpdate()
            If GLOB_ISTEMASCURO Then forzaRidisegnoOltreHeader(ListPreferiti)
        Catch ex As Exception
            LogError(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub TSC_Sport_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TSC_Sport.SelectedIndexChanged
        FP_CompilaPreferiti()
    End Sub

    Private Async Sub ListPreferiti_DoubleClick(sender As Object, e As EventArgs) Handles ListPreferiti.DoubleClick
        Try
            ' Nothing happens unless exactly one row is selected.
            If ListPreferiti.SelectedItems.Count = 1 Then
                Dim pref As clPreferito = ListPreferiti.SelectedItems(0).Tag
                Await GLOB_MAINFORM.creaFinestraMercato(pref.idSport, pref.idEvento, pref.idMercato)
            End If
        Catch ex As Exception
            LogError(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub TSB_Ontop_Click(sender As Object, e As EventArgs) Handles TSB_Ontop.Click
        Me.TopMost = TSB_Ontop.Checked
    End Sub

    Private Sub frmPreferiti_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' Cancelling the close keeps the form and its handlers alive, so it can be shown again as
        ' it was.
        e.Cancel = True
        Me.Hide()
    End Sub

    Private Sub frmPreferiti_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' RemoveHandler must name the same method used in AddHandler, or the subscription stays.
        RemoveHandler modPreferiti.AggiornatiPreferiti, AddressOf FP_CompilaPreferiti
        RemoveHandler modPreferiti.AggiornatoNotePreferiti, AddressOf FP_CompilaPreferiti
    End Sub

End Class
