' Handles clicks on the events form's lists: one handler narrows the events list to the selected
' event's competition or venue, and the others open a market window through
' GLOB_MAINFORM.creaFinestraMercato. Each handler first stamps LASTACTIVITYTIME and catches every
' exception, so a failure never escapes the event. Identifiers travel in the Tag properties of
' list items, sub-items and columns. The Over/Under list also shares the m_lvOverUnderClickEnabled
' flag, which blocks repeat clicks while a window is being opened.
#Region "Imports"

Imports Newtonsoft.Json

#End Region

#Region "Main Form Eventi - TabControl1"

Partial Public Class frmEventi
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Acts only when exactly one event is selected. It asks Betfair for the venue (sports "7" and
    ''' "4339") or the competition that holds that event. If exactly one result comes back, it
    ''' checks only the matching entry in ListaCompetizioni and reloads the events; with zero or
    ''' several results nothing changes.
    ''' </summary>
    Private Async Sub FiltraEventiPerQuestaCompetizioneToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FiltraEventiPerQuestaCompetizioneToolStripMenuItem.Click

        Try

            LASTACTIVITYTIME = Now

            If lvEventi.SelectedItems.Count = 1 Then

                Select Case Me.m_idsport

                    Case "7", "4339"

                        ' The event Tag is wrapped in double quotes, so a Tag of 123 is sent as
                        ' "123" with its quotes; both date bounds are Date.MinValue.
                        Dim response As listVenuesResult = Await ModApiBetfair.listVenues(Me.m_idsport, "", """" & Me.lvEventi.SelectedItems(0).Tag & """", Date.MinValue, Date.MinValue)

                        If response.result.Count = 1 Then

                            Dim idvenue As String = response.result(0).venue

                            ' m_nocheckListaCompetizioni is True only while the loop below
                            ' rewrites the check marks, and it is reset before the events are
                            ' reloaded.
                            Me.m_nocheckListaCompetizioni = True

                            For Each item As ListViewItem In Me.ListaCompetizioni.Items

                                ' Every item whose Tag differs is unchecked, so at most one entry
                                ' stays checked, and none if no Tag matches.
                                item.Checked = (item.Tag = idvenue)

                            Next

                            Me.m_nocheckListaCompetizioni = False

                            ' The reload runs after the flag is cleared and reads the new check
                            ' marks.
                            Await SR_LeggiListaEventi()

                            Me.TabControl1.Invalidate()

                        End If

                    Case Else

                        ' Same flow as the venue branch, but it matches competition.id against the
                        ' item Tags.
                        Dim response As listCompetitionsResult = Await ModApiBetfair.listCompetitions(Me.m_idsport, "", """" & Me.lvEventi.SelectedItems(0).Tag & """", Date.MinValue, Date.MinValue)

                        If response.result.Count = 1 Then

                            Dim idcompetition As String = response.result(0).competition.id

                            Me.m_nocheckListaCompetizioni = True

                            For Each item As ListViewItem In Me.ListaCompetizioni.Items

                                item.Checked = (item.Tag = idcompetition)

                            Next

                            Me.m_nocheckListaCompetizioni = False

                            Await SR_LeggiListaEventi()

                            Me.TabControl1.Invalidate()

                        End If

                End Select

            End If

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            LogError(ex, metodo)
        End Try

    End Sub

    Private Async Sub lvPreferiti_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvPreferiti.MouseDoubleClick

        LASTACTIVITYTIME = Now

        Try

            If Me.lvPreferiti.SelectedItems.Count = 1 Then

                Dim mousepos As System.Windows.Forms.ListViewHitTestInfo = Me.lvPreferiti.HitTest(e.X, e.Y)

                ' A double click on sub-item 5 edits the favourite's note and returns, so no
                ' market window opens. A double click on any other column opens the market from
                ' the Tags of sub-items 2 and 3.
                If mousepos.SubItem Is mousepos.Item.SubItems(5) Then

                    'apri editing nota

                    PREF_EditaNotaPreferito(Me, mousepos.Item.SubItems(3).Tag, Me.lvPreferiti.SelectedItems(0).SubItems(2).Text, Me.lvPreferiti.SelectedItems(0).SubItems(3).Text, Me.lvPreferiti.SelectedItems(0).SubItems(1).Text)
                    Exit Sub

                End If

                Await GLOB_MAINFORM.creaFinestraMercato(Me.m_idsport, Me.lvPreferiti.SelectedItems(0).SubItems(2).Tag, Me.lvPreferiti.SelectedItems(0).SubItems(3).Tag, "", "", modoFinMercato.indefinito)

                Me.lvPreferiti.Invalidate()

            End If

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    ''' <summary>
    ''' Responds only to clicks on row index 2. The clicked column is located among sub-items 1 to
    ''' 9. A window opens only when the list Tag (the event) and that column's Tag (the market code)
    ''' are both non-empty.
    ''' </summary>
    Private Async Sub lvOverUnder_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvOverUnder.MouseUp
        Try

            LASTACTIVITYTIME = Now

            If Me.m_lvOverUnderClickEnabled Then

                If Not StatoConnessioneInternet Then

                    ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Connessione_Assente_Ripristinare.Replace("%1", vbNewLine), My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                    Exit Sub

                End If

                Dim mousepos As System.Windows.Forms.ListViewHitTestInfo = sender.HitTest(e.X, e.Y)

                If mousepos.Item Is Nothing Then Exit Sub

                If mousepos.Item.Index = 2 Then

                    If mousepos.SubItem Is Nothing Then Exit Sub

                    'cerco index colonna su cui ho cliccato....................

                    Dim index_col_item As Integer = 0

                    ' If the click is not on sub-items 1 to 9, index_col_item stays 0, and column
                    ' 0's Tag decides.
                    For i = 1 To 9

                        If mousepos.SubItem Is mousepos.Item.SubItems(i) Then

                            index_col_item = i
                            Exit For

                        End If

                    Next i

                    'ho cliccato quota?....................................................................................................

                    If Not Me.lvOverUnder.Tag Is Nothing Then

                        If Me.lvOverUnder.Tag <> "" Then

                            If Not Me.lvOverUnder.Columns(index_col_item).Tag Is Nothing Then

                                ' The flag is cleared before awaiting, so clicks made while the
                                ' window opens and for the 1500 ms afterwards fail the check at
                                ' the top.
                                If Me.lvOverUnder.Columns(index_col_item).Tag <> "" Then

                                    'evito chiamate successive...................
                                    Me.m_lvOverUnderClickEnabled = False

                                    'nome colonna = codice mercato...........................................
                                    Await GLOB_MAINFORM.creaFinestraMercato(Me.m_idsport, Me.lvOverUnder.Tag, Me.lvOverUnder.Columns(index_col_item).Tag, "", "", modoFinMercato.indefinito)

                                    'ritardo......................................................
                                    Await Task.Delay(1500)

                                    Me.m_lvOverUnderClickEnabled = True

                                End If

                            End If

                        End If

                    End If

                End If

            End If

        Catch ex As Exception

            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

            ' The flag is restored here as well, so an exception while opening does not leave the
            ' list ignoring clicks.
            Me.m_lvOverUnderClickEnabled = True

        End Try
    End Sub

    ''' <summary>
    ''' Only a click on the first column opens a market. The second comma-separated field of
    ''' SubItems(0).Tag is passed in the event position, so a Tag of "a,b" passes "b". The item Tag
    ''' is passed in the market position, with m_idevento_tab_mercati added.
    ''' </summary>
    Private Async Sub lvMercati_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvMercati.MouseUp
        Try

            LASTACTIVITYTIME = Now

            Dim mousepos As System.Windows.Forms.ListViewHitTestInfo = lvMercati.HitTest(e.X, e.Y)

            If mousepos.Item Is Nothing Then Exit Sub

            If mousepos.Item.Index > -1 Then


                If mousepos.SubItem Is Nothing Then Exit Sub

                ' The connection check comes after the hit tests, so clicks on empty space never
                ' show the warning.
                If Not StatoConnessioneInternet Then

                    ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Connessione_Assente_Ripristinare.Replace("%1", vbNewLine), My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                    Exit Sub

                End If

                If mousepos.SubItem Is mousepos.Item.SubItems(0) Then

                    Await GLOB_MAINFORM.creaFinestraMercato(Me.m_idsport, mousepos.Item.SubItems(0).Tag.Split(",")(1), mousepos.Item.Tag, "", Me.m_idevento_tab_mercati, modoFinMercato.indefinito)

                End If

            End If

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            LogError(ex, metodo)
        End Try
    End Sub

End Class

#End Region
