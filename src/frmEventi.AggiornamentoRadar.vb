' Computes a probability for each runner of a correct-score market from its best back and lay
' prices, records the most likely runner, and repaints the radar picture box; it fills shared
' arrays that map scores and "other result" outcomes to runner positions. The same partial form
' filters market catalogues by the checked countries and competitions. It rebuilds the status
' letters kept in the third subitem tag of the markets list. It also drags a market as a
' tilde-separated string with a custom cursor, which is created on the first feedback event and
' released when the form closes. Result-change events from the receiver trigger a refresh only
' when their sport id fits the form's current sport.
Imports Betfair.ESAClient.Cache
Imports SyriRen.modMain

Partial Public Class frmEventi
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Icon handle from GetHicon, kept apart from the cursor so the close handler can pass it to
    ''' DistruggiIcona; it stays IntPtr.Zero until the first drag feedback.
    ''' </summary>
    Private m_hiconMercato As IntPtr = IntPtr.Zero
    ''' <summary>
    ''' Built once on the first GiveFeedback and reused for every later drag.
    ''' </summary>
    Private m_cursoreMercato As Cursor = Nothing

    ''' <summary>
    ''' Positions stored in the arrays are 1-based runner indices, and 0 means no runner; the grid
    ''' and "other" slots are cleared before the Nothing check, so a missing catalogue blanks them
    ''' instead of leaving stale positions.
    ''' </summary>
    Public Sub SR_AggiornaRadarRes(ByRef mcat As MarketCatalogue, ByRef mbook As MarketBook)

        Try

            Dim ris As mod_RisultatiBT.cls_BTRis = If(mcat IsNot Nothing, getRisBTEvento(mcat.event.id), Nothing)
            Dim GoalCasaAtt As Integer
            Dim GoalOspiteAtt As Integer

            ' Without a result record for the event, both goal counts stay at 0.
            If ris IsNot Nothing Then
                GoalCasaAtt = ris.GoalAtt_H
                GoalOspiteAtt = ris.GoalAtt_A
            End If

            'Array CORRECT_SCORE
            Dim ii As Integer
            Dim jj As Integer

            'Inizializzo a zero
            For ii = 0 To 4

                For jj = 0 To 4
                    ' The fixed 0..4 range clears every cell whatever CORRECT_SCORE_MAXGOALS is,
                    ' so cells beyond a smaller grid remain 0.
                    CORRECT_SCORE_idmktcatb1(ii, jj) = 0
                Next

            Next

            'Inizializzo array ALTRO
            For ii = 0 To 2
                ' Slot 0 receives the home "other" runner (or the "any other" one), slot 1 the
                ' draw "other" runner, slot 2 the away "other" runner.
                CORRECT_SCORE_altriHDA(ii) = 0
            Next

            If mcat Is Nothing Then
                Exit Sub
            End If

            ' ReDim without Preserve zeroes both arrays and sizes them Count+1, so index i matches
            ' runner i and index 0 is never used.
            ReDim CORRECT_SCORE_percent_MCATB1(mcat.runners.Count)
            ReDim CORRECT_SCORE_RISIMPATT(mcat.runners.Count)

            ' Only these two runner counts set the grid limit; any other count keeps whatever
            ' value CORRECT_SCORE_MAXGOALS already had.
            If mcat.runners.Count = 19 Then
                CORRECT_SCORE_MAXGOALS = 3
            ElseIf mcat.runners.Count = 26 Then
                CORRECT_SCORE_MAXGOALS = 4
            End If


            For i = 1 To mcat.runners.Count

                ' Impossible is tested first, so it wins over current; a runner that is neither
                ' keeps 0 from the ReDim.
                If ERisultatoImpossibile(mcat.event.id, mcat.runners(i - 1).runnerName, mcat.description.marketType, i) Then
                    CORRECT_SCORE_RISIMPATT(i) = -1
                ElseIf ERisultatoAttuale(mcat.event.id, mcat.runners(i - 1).runnerName, mcat.description.marketType, i) Then
                    CORRECT_SCORE_RISIMPATT(i) = 1
                End If

                ' Names of exactly five characters are matched by building "ii - jj" strings, e.g.
                ' "2 - 1" stops at ii=2, jj=1 and stores i in cell (2,1); a score with a digit
                ' above CORRECT_SCORE_MAXGOALS is never stored.
                If mcat.runners(i - 1).runnerName.Length = 5 Then

                    For ii = 0 To CORRECT_SCORE_MAXGOALS

                        Dim Trovato As Boolean = False

                        For jj = 0 To CORRECT_SCORE_MAXGOALS

                            If mcat.runners(i - 1).runnerName = ii.ToString & " - " & jj.ToString() Then
                                CORRECT_SCORE_idmktcatb1(ii, jj) = i
                                Trovato = True
                                Exit For
                            End If

                        Next

                        If Trovato Then
                            ' The inner Exit For leaves only the jj loop, so this flag is what
                            ' stops the ii loop once a match is found.
                            Exit For
                        End If

                    Next

                ElseIf mcat.runners(i - 1).runnerName.ToLower.Contains(My.Resources.RisorseBT.Altro_Ris_Casa) Then
                    ' The runner name is lowered before Contains, so the resource text matches
                    ' only if it is itself lowercase.
                    CORRECT_SCORE_altriHDA(0) = i
                ElseIf mcat.runners(i - 1).runnerName.ToLower.Contains(My.Resources.RisorseBT.Altro_Ris_Ospite) Then
                    CORRECT_SCORE_altriHDA(2) = i
                ElseIf mcat.runners(i - 1).runnerName.ToLower.Contains(My.Resources.RisorseBT.Altro_Ris_Pareggio) Or
                    mcat.runners(i - 1).runnerName.ToLower.Contains("other draw") Then
                    ' The literal "other draw" is accepted alongside the resource text for the
                    ' draw slot.
                    CORRECT_SCORE_altriHDA(1) = i

                ElseIf mcat.runners(i - 1).runnerName.ToLower.Contains(My.Resources.RisorseBT.Altro_Ris_Qualsiasi) Then
                    ' This shares slot 0 with the home "other" runner, so whichever of the two
                    ' comes later in the catalogue overwrites the other.
                    CORRECT_SCORE_altriHDA(0) = i

                End If

            Next

            ' m_imax_radar is reset so that it stays 0 when no runner gets a positive probability.
            Dim CORRECT_SCORE_maxvalue As Decimal = 0
            m_imax_radar = 0

            'Radar CORRECT SCORE
            For i = 1 To mcat.runners.Count

                Dim poscorrispondenteriga As Integer = 0

                ' Runners are matched by selectionId, not by position; when none matches,
                ' poscorrispondenteriga stays 0 and the runner keeps probability 0 from the ReDim.
                For rr = 1 To mbook.runners.Count

                    If mbook.runners(rr - 1).selectionId = mcat.runners(i - 1).selectionId Then
                        poscorrispondenteriga = rr
                        Exit For
                    End If

                Next

                If poscorrispondenteriga > 0 Then

                    Dim qamm As Decimal = 0
                    Dim qput As Decimal = 0

                    'Leggo prezzi ammessi
                    If mbook.runners(poscorrispondenteriga - 1).ex.availableToLay.Count > 0 Then
                        ' The first availableToLay entry is read as the best lay price.
                        qamm = CDec(mbook.runners(poscorrispondenteriga - 1).ex.availableToLay(0).price)
                    Else
                        qamm = 0
                    End If

                    'Leggo prezzi put
                    If mbook.runners(poscorrispondenteriga - 1).ex.availableToBack.Count > 0 Then
                        qput = CDec(mbook.runners(poscorrispondenteriga - 1).ex.availableToBack(0).price)
                    Else
                        ' With a lay price but no back price, back is taken as 1, so lay 3.0 gives
                        ' midpoint 2.0 and probability 0.5.
                        If qamm > 0 Then
                            qput = 1
                        Else
                            qput = 0
                        End If
                    End If

                    ' Calcolo probabilità
                    If CDbl(qamm) = 1.01 Then  'Gestione speciale per il prezzo minimo di 1.01
                        ' Lay at 1.01 counts as certainty, so probability is exactly 1 rather than
                        ' the reciprocal of the midpoint.
                        CORRECT_SCORE_percent_MCATB1(i) = 1
                    Else

                        If qamm = 0 Or qput = 0 Then
                            ' A missing lay price gives 0 even when a back price exists, because
                            ' qput only falls back to 1 when qamm is positive.
                            CORRECT_SCORE_percent_MCATB1(i) = 0
                        Else
                            ' Probability is the reciprocal of the back/lay midpoint, e.g. back
                            ' 6.0 and lay 6.4 give 6.2 and about 0.161.
                            Dim media As Decimal = (qput + qamm) / 2

                            CORRECT_SCORE_percent_MCATB1(i) = 1 / media
                        End If

                    End If

                    ' Strict greater-than keeps the first runner among equal maxima.
                    If CORRECT_SCORE_percent_MCATB1(i) > CORRECT_SCORE_maxvalue Then
                        CORRECT_SCORE_maxvalue = CORRECT_SCORE_percent_MCATB1(i)
                        m_imax_radar = i
                    End If


                End If

            Next

            ' An exception before this point skips the repaint and leaves the arrays filled only
            ' as far as the loop got.
            PicRadarRes.Invalidate()

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    Private Sub lvMercati_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvMercati.KeyDown


    End Sub

    ''' <summary>
    ''' Only under the dark theme, both list views are told to redraw the area beyond their headers
    ''' after a resize.
    ''' </summary>
    Private Sub frmEventi_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        Try
            If GLOB_ISTEMASCURO Then
                modListViewHeader.forzaRidisegnoOltreHeader(CType(lvEventi, ListView))
                modListViewHeader.forzaRidisegnoOltreHeader(CType(lvMercati, ListView))
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub


    ''' <summary>
    ''' A catalogue passes when its country code is among the checked nations' tags and its venue
    ''' among the checked competitions' tags; an empty checked list on either side allows everything
    ''' on that side.
    ''' </summary>
    Private Function FiltraListaMKTCATNazEVenue(ByRef listain As List(Of MarketCatalogue)) As List(Of MarketCatalogue)

        Try
            Dim listaout As New List(Of MarketCatalogue)
            Dim tutto_naz As Boolean = (listaNazioni.CheckedItems.Count = 0)
            Dim tutto_comp As Boolean = (ListaCompetizioni.CheckedItems.Count = 0)

            'compilazione lista nazioni
            Dim listnazparz As New List(Of String)
            For Each li As ListViewItem In listaNazioni.CheckedItems

                ' The item Tag holds the value compared later with the catalogue's countryCode or
                ' venue.
                listnazparz.Add(li.Tag)

            Next

            'compilazione lista competizioni

            Dim listavenueparz As New List(Of String)
            For Each li As ListViewItem In ListaCompetizioni.CheckedItems

                listavenueparz.Add(li.Tag)

            Next


            'ciclo lista in entrata per filtrarla
            For Each mkt As MarketCatalogue In listain

                'Verifico se il paese è permesso
                Dim tuttonazpermesso As Boolean = False
                ' Venue is only tested once the country has passed, so both filters must allow a
                ' catalogue for it to be kept.
                If tutto_naz Then
                    tuttonazpermesso = True
                ElseIf listnazparz.Contains(mkt.event.countryCode) Then
                    tuttonazpermesso = True
                End If

                'verifico se la competizione è permessa
                If tuttonazpermesso Then
                    Dim tuttovenuepermessa As Boolean = False

                    If tutto_comp Then
                        tuttovenuepermessa = True
                    ElseIf listavenueparz.Contains(mkt.event.venue) Then
                        tuttovenuepermessa = True
                    End If

                    If tuttovenuepermessa Then
                        listaout.Add(mkt)
                    End If

                End If


            Next


            Return listaout

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ' On any exception, callers receive Nothing rather than an empty list.
            Return Nothing
        End Try



    End Function

    Private Sub m_ricevitoreris_RisultatiVariati(ByRef sender As Object, ByVal idsport As String) Handles m_ricevitoreris.RisultatiVariati

        ' Sport "1" refreshes only on an exact match, while "2" also refreshes when the form shows
        ' "7522".
        If idsport = "1" Then

            If m_idsport = idsport Then
                SR_VariazioneRisultati()
            End If

        ElseIf idsport = "2" Then

            If m_idsport = "2" Or m_idsport = "7522" Then
                SR_VariazioneRisultati()
            End If

        End If

    End Sub

    Private Sub m_ricevitoreris_VariazioneTipsters(ByRef sender As Object) Handles m_ricevitoreris.VariazioneTipsters
        VariazioneTipsters()
    End Sub

    Private Sub frmEventi_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed

        'rimuovo le risorse grafiche
        disposeGraphicResources()
        ' The cursor is disposed before its source icon handle is destroyed, and both fields are
        ' reset so this cleanup is not repeated on the same values.
        If m_cursoreMercato IsNot Nothing Then
            m_cursoreMercato.Dispose()
            m_cursoreMercato = Nothing
        End If
        If m_hiconMercato <> IntPtr.Zero Then
            DistruggiIcona(m_hiconMercato)
            m_hiconMercato = IntPtr.Zero
        End If
    End Sub

    ''' <summary>
    ''' With a market given, only its row is refreshed and only if it belongs to the form's sport;
    ''' without one, every row is rebuilt. The tag becomes S (monitored with strategy) or M
    ''' (monitored only), then P if preferred and T if it has valid signals, e.g. "SPT".
    ''' </summary>
    Public Sub AggiornaIconeLVMercati(Optional ByRef eventualemkt As clsBTMercato = Nothing)

        Try
            If eventualemkt IsNot Nothing Then

                If m_idsport = eventualemkt.idSport Then

                    Dim item As ListViewItem = GetLVItembyTag(lvMercati, eventualemkt.idMercato)
                    Dim imgkt As String = eventualemkt.idMercato

                    If item IsNot Nothing Then

                        ' The tag is reset first because the later letters are appended with &=,
                        ' and letters from an earlier state would otherwise build up.
                        item.SubItems(2).Tag = ""
                        ' SubItems(0).Tag holds comma-separated text whose second field is the
                        ' market name; text without a comma throws, and the Catch below ends the
                        ' refresh.
                        Dim nomemercato As String = item.SubItems(0).Tag.Split(",")(1)
                        Dim mktattuale As clsBTMercato = getBTMercatobyID(imgkt)

                        If mktattuale IsNot Nothing Then
                            If mktattuale.monitor Then
                                If mktattuale.HaStrategiaApplicata(True) Then
                                    item.SubItems(2).Tag = "S"
                                Else
                                    item.SubItems(2).Tag = "M"
                                End If

                            End If
                        End If

                        If PREF_GiaPreferito(m_idsport, nomemercato, imgkt) Then

                            item.SubItems(2).Tag &= "P"

                        End If

                        If GLOB_GestoreSegnali.ContaSegnaliValidiMercato(imgkt) > 0 Then

                            item.SubItems(2).Tag &= "T"

                        End If

                    End If

                End If

            Else

                For Each lr As ListViewItem In lvMercati.Items

                    lr.SubItems(2).Tag = ""
                    Dim imgkt As String = lr.Tag
                    Dim nomemercato As String = lr.SubItems(0).Tag.Split(",")(1)
                    Dim mktattuale As clsBTMercato = getBTMercatobyID(imgkt)
                    If mktattuale IsNot Nothing Then
                        If mktattuale.monitor Then
                            If mktattuale.HaStrategiaApplicata(True) Then
                                lr.SubItems(2).Tag = "S"
                            Else
                                lr.SubItems(2).Tag = "M"
                            End If

                        End If
                    End If

                    If PREF_GiaPreferito(m_idsport, nomemercato, imgkt) Then

                        lr.SubItems(2).Tag &= "P"

                    End If

                    If GLOB_GestoreSegnali.ContaSegnaliValidiMercato(imgkt) > 0 Then

                        lr.SubItems(2).Tag &= "T"

                    End If

                Next


            End If

            ' The list is invalidated after the tags change so that its drawing reads the new
            ' letters.
            lvMercati.Invalidate()

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    Private Sub lvEventi_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnWidthChangedEventArgs) Handles lvEventi.ColumnWidthChanged

        ' It only sets a flag; nothing is redrawn during the column resize itself.
        m_prenotaridis_tema_scuro = True

    End Sub

    Private Sub lvMercati_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles lvMercati.ItemDrag

        Try
            ' Dragging starts only with exactly one selected market.
            If lvMercati.SelectedItems.Count = 1 Then

                Dim nomemercato As String = lvMercati.SelectedItems(0).SubItems(0).Tag.Split(",")(1)
                Dim imgkt As String = lvMercati.SelectedItems(0).Tag

                Dim idsport As String = m_idsport
                Dim event_name As String = lvMercati.SelectedItems(0).SubItems(1).Tag
                ' The market name comes from the visible text of subitem 2, whose Tag holds the
                ' status letters instead.
                Dim mercato_name As String = lvMercati.SelectedItems(0).SubItems(2).Text

                ' The payload is "MKT~sport~name~id~event~market"; a tilde inside any field would
                ' shift the fields the drop target reads.
                lvMercati.DoDragDrop("MKT~" & idsport & "~" & nomemercato & "~" & imgkt & "~" & event_name & "~" & mercato_name, DragDropEffects.Move)

            End If

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    Private Sub lvMercati_GiveFeedback(sender As Object, e As GiveFeedbackEventArgs) Handles lvMercati.GiveFeedback

        Try
            ' Default cursors are turned off so that the market cursor set below stays visible
            ' during the drag.
            e.UseDefaultCursors = False
            If m_cursoreMercato Is Nothing Then
                m_hiconMercato = My.Resources.RisorseBT._16_mercato.GetHicon
                m_cursoreMercato = New Cursor(m_hiconMercato)
            End If
            System.Windows.Forms.Cursor.Current = m_cursoreMercato

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    Private Sub listaNazioni_DrawSubItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewSubItemEventArgs) Handles listaNazioni.DrawSubItem

        Try
            ' These arguments differ from the competitions list only in the fourth boolean.
            modMain.lv_DrawSubItemCustom(sender, e, True, False, 0, True, False, False)
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    Private Sub listaNazioni_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewItemEventArgs) Handles listaNazioni.DrawItem

        ' Whole items use default drawing, so only the subitems are custom-drawn.
        e.DrawDefault = True

    End Sub

    Private Sub ListaCompetizioni_DrawSubItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewSubItemEventArgs) Handles ListaCompetizioni.DrawSubItem

        Try
            modMain.lv_DrawSubItemCustom(sender, e, True, False, 0, False, False, False)
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    Private Sub ListaCompetizioni_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewItemEventArgs) Handles ListaCompetizioni.DrawItem

        e.DrawDefault = True

    End Sub

End Class
