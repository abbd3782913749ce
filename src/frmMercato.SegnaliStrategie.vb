' Handles events for a single market window: race timer ticks, final profit and loss results,
' sport results, cash-out price-type changes, signal and strategy menus, timer summaries and
' dragging the market icon out of the window. Events raised by m_btmercato drive most of the
' updates, and each handler turns the object's current state into labels, panels, menu checkmarks
' or the grid. The cash-out price-type menu goes through m_btmercato in both directions. A click
' sets the property, and the CambiatoTipoQuotaCashout handler reads it back to set the checkmarks.
' Each handler, except the results handler, catches all exceptions, so a failing UI update does
' not escape the event.
Imports BetfairClient
Imports BetfairClient.MarketBetMapping
Imports System.IO
Imports BetfairClient.Speciale
Imports SyriRen.modBtMacchina

Partial Public Class frmMercato
    Inherits System.Windows.Forms.Form

    Private Const PERCCASHOUTBUTTON As Decimal = 0.75D

    ''' <summary>
    ''' Shared, so every frmMercato instance uses the one cursor. It is built on the first drag
    ''' feedback and then kept.
    ''' </summary>
    Private Shared m_cursoreMercato As System.Windows.Forms.Cursor = Nothing

    ' COLONNE

    Private Class datiypredictor
        Public dati() As Double
    End Class


    ''' <summary>
    ''' There are three cases: a stop hides the race-time panel, a start shows it, and any other
    ''' tick makes sure it is visible and repaints it. RiposizionaControlliForm is called only when
    ''' the panel's visibility may have changed, which affects the layout, so an ordinary tick costs
    ''' only an Invalidate.
    ''' </summary>
    Private Sub m_btmercato_RaceTimerTick(ByRef sender As Object, racestop As Boolean, racestart As Boolean) Handles m_btmercato.RaceTimerTick
        Try
            If racestop Then
                PanelRaceTime.Visible = False
                RiposizionaControlliForm()
            ElseIf racestart Then
                PanelRaceTime.Visible = True
                RiposizionaControlliForm()
            Else
                If Not PanelRaceTime.Visible Then
                    PanelRaceTime.Visible = True
                    RiposizionaControlliForm()
                End If
                PanelRaceTime.Invalidate()
            End If
        Catch ex As Exception
            ' Builds a "Type.Method(paramType name,...)" description of the current method. For
            ' this handler it ends in frmMercato.m_btmercato_RaceTimerTick followed by the
            ' parameter list, and the ByRef sender appears as "System.Object& sender". The other
            ' handlers repeat this pattern.
            Dim msg As String = String.Format("{0}.{1}({2})", System.Reflection.MethodInfo.GetCurrentMethod().ReflectedType.FullName, _
                        System.Reflection.MethodInfo.GetCurrentMethod().Name, _
                        String.Join(",", System.Reflection.MethodInfo.GetCurrentMethod().GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Once m_btmercato has the final profit and loss, the closed-orders list is rebuilt so it
    ''' shows those figures.
    ''' </summary>
    Private Sub m_btmercato_OttenutiPLFinali(ByRef sender As Object) Handles m_btmercato.OttenutiPLFinali
        Try
            CompilaLVOrdiniChiusi()
        Catch ex As Exception
            Dim msg As String = String.Format("{0}.{1}({2})", System.Reflection.MethodInfo.GetCurrentMethod().ReflectedType.FullName, _
                        System.Reflection.MethodInfo.GetCurrentMethod().Name, _
                        String.Join(",", System.Reflection.MethodInfo.GetCurrentMethod().GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' When the final profit and loss cannot be read, the status label shows a localized failure
    ''' message instead of the closed-orders refresh.
    ''' </summary>
    Private Sub m_btmercato_FallitoPLFinali(ByRef sender As Object) Handles m_btmercato.FallitoPLFinali
        Try
            TSL_Chiusura.Text = My.Resources.RisorseBT.Fallita_Lettura_PL_Finale
            TSL_Chiusura.Invalidate()
        Catch ex As Exception
            Dim msg As String = String.Format("{0}.{1}({2})", System.Reflection.MethodInfo.GetCurrentMethod().ReflectedType.FullName, _
                        System.Reflection.MethodInfo.GetCurrentMethod().Name, _
                        String.Join(",", System.Reflection.MethodInfo.GetCurrentMethod().GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Sport "1" reloads the football results. Sports "7522" and "2" reload the results read by
    ''' event ID. For any other sport both stay unchanged, but RappresentaRisultati still runs and
    ''' redraws whatever was last loaded. This handler has no Try block, so an exception here
    ''' reaches the caller of the event.
    ''' </summary>
    Private Sub m_RicevitoreRis_RisultatiVariati(ByRef sender As Object, idsport As String) Handles m_RicevitoreRis.RisultatiVariati
        If idsport = "1" Then
            risCalcio = getRisBTEvento(FRMMKT_ideventoRIS)
        ElseIf (idsport = "7522") Or (idsport = "2") Then
            risTB = getTBResultsByEventID(FRMMKT_ideventoRIS)
        End If
        RappresentaRisultati()
    End Sub

    ''' <summary>
    ''' The forced redraw past the header runs only with the dark theme. With the normal theme the
    ''' ListView's own repaint on resize is used.
    ''' </summary>
    Private Sub lvOrdini_Resize(sender As Object, e As EventArgs) Handles lvOrdini.Resize
        Try
            If GLOB_ISTEMASCURO Then
                Dim temp As ListView = CType(sender, ListView)
                forzaRidisegnoOltreHeader(temp)
            End If

        Catch ex As Exception
            Dim msg As String = String.Format("{0}.{1}({2})", System.Reflection.MethodInfo.GetCurrentMethod().ReflectedType.FullName, _
                        System.Reflection.MethodInfo.GetCurrentMethod().Name, _
                        String.Join(",", System.Reflection.MethodInfo.GetCurrentMethod().GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


    ''' <summary>
    ''' Builds a signal from this window's market catalogue and passes the form along with it.
    ''' </summary>
    Private Sub CreaSegnaleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CreaSegnaleTSMI.Click
        Try
            ' passiamo per poter fare eventuali aggiornamenti
            GLOB_GestoreSegnali.CreaSegnale(m_btmercato.btMarketcatalogue, Me)
        Catch ex As Exception
            Dim msg As String = String.Format("{0}.{1}({2})", System.Reflection.MethodInfo.GetCurrentMethod().ReflectedType.FullName, _
                        System.Reflection.MethodInfo.GetCurrentMethod().Name, _
                        String.Join(",", System.Reflection.MethodInfo.GetCurrentMethod().GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Creates the shared signal list window only the first time, then shows it, brings it to the
    ''' front and filters it to this window's market. Repeated clicks therefore reuse the same
    ''' window and only change its filter.
    ''' </summary>
    Private Sub picSegnale_Click(sender As Object, e As EventArgs) Handles picSegnale.Click
        Try
            If GLOB_frmSegnaliLista Is Nothing Then GLOB_frmSegnaliLista = New frmSegnaliLista
            GLOB_frmSegnaliLista.Show()
            GLOB_frmSegnaliLista.BringToFront()
            GLOB_frmSegnaliLista.MostraSegnaliDiMercato(FRMMKT_idMercato)
        Catch ex As Exception
            Dim msg As String = String.Format("{0}.{1}({2})", System.Reflection.MethodInfo.GetCurrentMethod().ReflectedType.FullName, _
                        System.Reflection.MethodInfo.GetCurrentMethod().Name, _
                        String.Join(",", System.Reflection.MethodInfo.GetCurrentMethod().GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Sets each of the four menu items' checkmarks to whether m_btmercato's current type equals
    ''' that item's value. At most one item ends up checked, and none is checked if the type matches
    ''' none of the four.
    ''' </summary>
    Private Sub m_btmercato_CambiatoTipoQuotaCashout(ByRef sender As Object) Handles m_btmercato.CambiatoTipoQuotaCashout
        Try
            DisponibileTSMI.Checked = (m_btmercato.TipoQuotaCashout = STRTG_tipoQuoteCashoutGlob.quotadisponibile)
            Disponibile1TSMI.Checked = (m_btmercato.TipoQuotaCashout = STRTG_tipoQuoteCashoutGlob.quotadisponibilepiumeno1)
            PiùRedditiziaTSMI.Checked = (m_btmercato.TipoQuotaCashout = STRTG_tipoQuoteCashoutGlob.piuredditizia)
            DavantiAlBookTSMI.Checked = (m_btmercato.TipoQuotaCashout = STRTG_tipoQuoteCashoutGlob.davantialbook)
        Catch ex As Exception
            Dim msg As String = String.Format("{0}.{1}({2})", System.Reflection.MethodInfo.GetCurrentMethod().ReflectedType.FullName, _
                        System.Reflection.MethodInfo.GetCurrentMethod().Name, _
                        String.Join(",", System.Reflection.MethodInfo.GetCurrentMethod().GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' A single handler serves all four menu items and tells them apart by reference. It sets only
    ''' m_btmercato.TipoQuotaCashout. The checkmarks are set in
    ''' m_btmercato_CambiatoTipoQuotaCashout, so the menu reflects the value m_btmercato actually
    ''' holds.
    ''' </summary>
    Private Sub DisponibileTSMI_Click(sender As Object, e As EventArgs) Handles DisponibileTSMI.Click, Disponibile1TSMI.Click, DavantiAlBookTSMI.Click, PiùRedditiziaTSMI.Click
        Try
            ' proviamo a capire chi ha chiamato l'evento
            If sender Is DisponibileTSMI Then
                m_btmercato.TipoQuotaCashout = STRTG_tipoQuoteCashoutGlob.quotadisponibile
            ElseIf sender Is PiùRedditiziaTSMI Then
                m_btmercato.TipoQuotaCashout = STRTG_tipoQuoteCashoutGlob.piuredditizia
            ElseIf sender Is DavantiAlBookTSMI Then
                m_btmercato.TipoQuotaCashout = STRTG_tipoQuoteCashoutGlob.davantialbook
            ElseIf sender Is Disponibile1TSMI Then
                m_btmercato.TipoQuotaCashout = STRTG_tipoQuoteCashoutGlob.quotadisponibilepiumeno1
            End If
        Catch ex As Exception
            Dim msg As String = String.Format("{0}.{1}({2})", System.Reflection.MethodInfo.GetCurrentMethod().ReflectedType.FullName, _
                        System.Reflection.MethodInfo.GetCurrentMethod().Name, _
                        String.Join(",", System.Reflection.MethodInfo.GetCurrentMethod().GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

#Region "Griglia"
    ''' <summary>
    ''' Hiding or showing losers changes which rows exist, so the grid is rebuilt completely rather
    ''' than repainted.
    ''' </summary>
    Private Sub chkHideLosers_CheckedChanged(sender As Object, e As EventArgs) Handles chkHideLosers.CheckedChanged
        InizializzaGriglia()
    End Sub

    ''' <summary>
    ''' The menu is cleared and refilled on every call, so it matches the current contents of the
    ''' strategies folder. The executor index goes into Tag so code that handles the chosen item can
    ''' tell which executor the menu was opened for. If the folder is missing, a warning is shown
    ''' and the menu does not open.
    ''' </summary>
    Private Sub MostraMenuStrategieGrid(indiceesecutore As Integer, ByRef punto As Point)
        Try
            MenuStrategie.Items.Clear()
            If Directory.Exists(GLOBAL_cartellafilescomuni & GLOB_STRATEGIES_FOLDER_NAME) Then
                CreaMenuCartellaStrategieFMKT((GLOBAL_cartellafilescomuni & GLOB_STRATEGIES_FOLDER_NAME), MenuStrategie.Items, True)
                MenuStrategie.Tag = indiceesecutore
                MenuStrategie.Show(griglia, punto)
            Else
                ShowBT_MSGBOX(Me.ParentForm, My.Resources.RisorseBT.Warning_Monitor_Cartella_Strategie_Mancante, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
            End If
        Catch ex As Exception
            Dim msg As String = String.Format("{0}.{1}({2})", System.Reflection.MethodInfo.GetCurrentMethod().ReflectedType.FullName, _
                        System.Reflection.MethodInfo.GetCurrentMethod().Name, _
                        String.Join(",", System.Reflection.MethodInfo.GetCurrentMethod().GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


#End Region

    ''' <summary>
    ''' Editing the note is done by m_btmercato, and this form is passed as its owner.
    ''' </summary>
    Private Sub TSB_Nota_Click(sender As Object, e As EventArgs) Handles TSB_Nota.Click
        Try
            m_btmercato.EditaNota(Me)
        Catch ex As Exception
            Dim msg As String = String.Format("{0}.{1}({2})", System.Reflection.MethodInfo.GetCurrentMethod().ReflectedType.FullName, _
                        System.Reflection.MethodInfo.GetCurrentMethod().Name, _
                        String.Join(",", System.Reflection.MethodInfo.GetCurrentMethod().GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' The grid repaints only when its tab is selected or detached, which avoids repaints nobody
    ''' can see. The status label shows the total amount formatted as currency with two decimals,
    ''' followed by the count. For example, 3 timers totalling 12.5 show as 12.50 with the currency
    ''' symbol of BTNUMBERFORMAT, then "(3)". With no timers the label is hidden.
    ''' </summary>
    Private Sub m_btmercato_AggiornamentoTimers(ByRef sender As Object) Handles m_btmercato.AggiornamentoTimers
        Try
            If m_selezionato_griglia Or tabGrid_staccata Then
                griglia.Refresh()
            End If


            If m_btmercato.TIMERS_Count() > 0 Then
                TSSL_Scommesse.Text = m_btmercato.TIMERS_ImportoTot.ToString("C2", BTNUMBERFORMAT) & " (" & m_btmercato.TIMERS_Count().ToString() & ")"
                TSSL_Scommesse.Visible = True
            Else
                TSSL_Scommesse.Visible = False
            End If

        Catch ex As Exception
            Dim msg As String = String.Format("{0}.{1}({2})", System.Reflection.MethodInfo.GetCurrentMethod().ReflectedType.FullName, _
                        System.Reflection.MethodInfo.GetCurrentMethod().Name, _
                        String.Join(",", System.Reflection.MethodInfo.GetCurrentMethod().GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


    ''' <summary>
    ''' A left-button drag sends a text payload made of "MKT", sport ID, event ID, market ID, event
    ''' name and market name, in that order and joined by "~". A drop target has to split it in this
    ''' order. DoDragDrop does not return until the drag ends.
    ''' </summary>
    Private Sub PicWindowIcon_MouseMove(sender As Object, e As MouseEventArgs) Handles PicWindowIcon.MouseMove
        Try
            If e.Button = MouseButtons.Left Then
                Call PicWindowIcon.DoDragDrop("MKT~" & m_btmercato.idSport & "~" & m_btmercato.idEvento & "~" & m_btmercato.idMercato & "~" & m_btmercato.btMarketcatalogue.[event].name & "~" & m_btmercato.btMarketcatalogue.marketName, DragDropEffects.Move)
            End If
        Catch ex As Exception
            Dim msg As String = String.Format("{0}.{1}({2})", System.Reflection.MethodInfo.GetCurrentMethod().ReflectedType.FullName, _
                        System.Reflection.MethodInfo.GetCurrentMethod().Name, _
                        String.Join(",", System.Reflection.MethodInfo.GetCurrentMethod().GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


    ''' <summary>
    ''' Turns off the default drag cursors and shows the market icon instead. The cursor is built
    ''' from the bitmap only once. The Using block disposes the bitmap right after GetHicon has made
    ''' an icon handle from it, and the cursor keeps that handle, not the bitmap.
    ''' </summary>
    Private Sub PicWindowIcon_GiveFeedback(sender As Object, e As GiveFeedbackEventArgs) Handles PicWindowIcon.GiveFeedback
        Try
            e.UseDefaultCursors = False
            If m_cursoreMercato Is Nothing Then
                Using bmp As System.Drawing.Bitmap = My.Resources.RisorseBT._16_mercato
                    m_cursoreMercato = New System.Windows.Forms.Cursor(bmp.GetHicon)
                End Using
            End If
            Cursor.Current = m_cursoreMercato
        Catch ex As Exception
            Dim msg As String = String.Format("{0}.{1}({2})", System.Reflection.MethodInfo.GetCurrentMethod().ReflectedType.FullName, _
                        System.Reflection.MethodInfo.GetCurrentMethod().Name, _
                        String.Join(",", System.Reflection.MethodInfo.GetCurrentMethod().GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

End Class
