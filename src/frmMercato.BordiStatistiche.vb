' Gives the market form resizable edges, lets the orders list be moved into its own window, reacts
' to a few toolbar buttons and goal sounds, and paints the match statistics panel. WndProc answers
' Windows hit-test queries using the eight 4-pixel rectangle functions, so the form resizes from
' its edges only while its state is Normal. The goal-sound handlers react to events raised by
' m_btmercato, filtered by BTOptions.Suoni and by GiaSuonatoEvento before a WAV is played.
' PicStats_Paint reads risCalcio and stacks one bar per available statistic through
' DisegnaBarraStat, moving down a running y offset.
Imports System.IO

Partial Public Class frmMercato
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Vertical step in pixels between stacked statistic rows in PicStats_Paint; each drawn row
    ''' adds it to the running y offset.
    ''' </summary>
    Private Const altezzasingolastat As Integer = 25
    ''' <summary>
    ''' Width of the central title column in the statistics panel, used both to size the side
    ''' columns and to place the away-side logo and name.
    ''' </summary>
    Private Const STAT_larghezzatitoli As Integer = 110
    ''' <summary>
    ''' Value 17 is the Windows hit-test code for the bottom-right sizing corner, which WndProc
    ''' returns for BottomRightRECTANGLE.
    ''' </summary>
    Private Const ORDINICOLONNABETREF As Integer = 17

#Region "Sub called by user action"

    ''' <summary>
    ''' Lets the base handler run first, then overrides the answer to WM_NCHITTEST (&amp;H84) so the
    ''' 4-pixel strips along the client area act as sizing borders. Corners are tested before edges
    ''' because each corner square also lies inside two edge strips, so testing an edge first would
    ''' report only one sizing direction. Codes 10, 11, 12, 14 and 15 are the standard left, right,
    ''' top, top-right and bottom results. A maximized or minimized form keeps the base result, so
    ''' it cannot be resized this way.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)
        MyBase.WndProc(m)
        If Me.WindowState = FormWindowState.Normal Then
            If m.Msg = &H84 Then
                ' The cursor position arrives in screen coordinates, while the rectangles are
                ' built from ClientSize, so it is converted to client coordinates first.
                Dim mp As Point = Me.PointToClient(Cursor.Position)
                Dim t As Rectangle = TopLeftRECTANGLE()
                If t.Contains(mp) Then
                    m.Result = CType(ORDINICOLONNASEVINCE, IntPtr)
                    Return
                End If
                t = TopRightRECTANGLE()
                If t.Contains(mp) Then
                    m.Result = CType(14, IntPtr)
                    Return
                End If
                t = BottomLeftRECTANGLE()
                If t.Contains(mp) Then
                    m.Result = CType(ORDINICOLONNAEDIT, IntPtr)
                    Return
                End If
                t = BottomRightRECTANGLE()
                If t.Contains(mp) Then
                    m.Result = CType(ORDINICOLONNABETREF, IntPtr)
                    Return
                End If
                t = TopRECTANGLE()
                If t.Contains(mp) Then
                    m.Result = CType(12, IntPtr)
                    Return
                End If
                t = LeftRECTANGLE()
                If t.Contains(mp) Then
                    m.Result = CType(10, IntPtr)
                    Return
                End If
                t = RightRECTANGLE()
                If t.Contains(mp) Then
                    m.Result = CType(11, IntPtr)
                    Return
                End If
                ' The bottom strip is the last test, so no Return is needed; if no rectangle
                ' matches, the base handler's result stands.
                t = BottomRECTANGLE()
                If t.Contains(mp) Then
                    m.Result = CType(15, IntPtr)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Each rectangle function returns a 4-pixel strip or square on the client area, recomputed
    ''' from the current ClientSize. For an 800 by 600 client, for example, BottomRECTANGLE is (0,
    ''' 596, 800, 4) and BottomRightRECTANGLE is (796, 596, 4, 4).
    ''' </summary>
    Public Function TopRECTANGLE() As Rectangle
        Return New Rectangle(0, 0, Me.ClientSize.Width, 4)
    End Function
    Public Function LeftRECTANGLE() As Rectangle
        Return New Rectangle(0, 0, 4, Me.ClientSize.Height)
    End Function
    Public Function BottomRECTANGLE() As Rectangle
        Return New Rectangle(0, Me.ClientSize.Height - 4, Me.ClientSize.Width, 4)
    End Function
    Public Function RightRECTANGLE() As Rectangle
        Return New Rectangle(Me.ClientSize.Width - 4, 0, 4, Me.ClientSize.Height)
    End Function
    Public Function TopLeftRECTANGLE() As Rectangle
        Return New Rectangle(0, 0, 4, 4)
    End Function
    Public Function TopRightRECTANGLE() As Rectangle
        Return New Rectangle(Me.ClientSize.Width - 4, 0, 4, 4)
    End Function
    Public Function BottomLeftRECTANGLE() As Rectangle
        Return New Rectangle(0, Me.ClientSize.Height - 4, 4, 4)
    End Function
    Public Function BottomRightRECTANGLE() As Rectangle
        Return New Rectangle(Me.ClientSize.Width - 4, Me.ClientSize.Height - 4, 4, 4)
    End Function

    ''' <summary>
    ''' Moves the orders list view and its toolbar out of this form into a new frmDetached window.
    ''' Adding a control to another container takes it out of its current parent, so the bottom
    ''' panel of SplitTrading is collapsed and the detach button is hidden to match.
    ''' lvordinistaccata records that the list now lives in the other window.
    ''' </summary>
    Private Sub TTSB_LVOrdiniDetach_Click_1(sender As Object, e As EventArgs) Handles TSB_LVOrdiniDetach.Click
        Try
            m_frmLVOrdiniStaccata = New frmDetached
            With m_frmLVOrdiniStaccata
                .rifFRMMercato = Me
                .chkONTOP.Visible = True
                .tipo = tipoFinestraStaccata.lvordini
                .Icon = IconaDaImmagine(TSB_Abbinate.Image)
                .FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
                .ControlBox = True
                .StartPosition = FormStartPosition.CenterScreen
                .Text = m_btmercato.getTitoloMercato(False)
                .TabControl1.Visible = False

                .MinimumSize = New Size(100, 100)
                ' Only the height is fixed here; the width comes from the list view's current
                ' width, so the detached window opens about as wide as the list was on this form.
                .Size = New Size(lvOrdini.Width, 300)
                TSB_LVOrdiniDetach.Visible = False
                .Controls.Add(lvOrdini)
                .Controls.Add(ToolStripLVOrdini)
                ' Docking is set after both controls are added so the list fills the space left
                ' below the toolbar, which is docked to the top.
                lvOrdini.Dock = DockStyle.Fill

                ToolStripLVOrdini.Dock = DockStyle.Top

                .TopMost = True

                .Show()

                SplitTrading.Panel2Collapsed = True

                lvordinistaccata = True
            End With

        Catch ex As Exception
            Dim mb As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim sNomeFunzione As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try
    End Sub

    ''' <summary>
    ''' The total, unmatched and partial filter buttons share this handler; whichever is clicked,
    ''' the order list is rebuilt through CompilaLVOrdini(True).
    ''' </summary>
    Private Sub TSB_FiltroSTATOORDINI(sender As Object,
                                          e As EventArgs) Handles TSB_Tot.Click, TSB_NonAbb.Click, TSB_Parz.Click
        CompilaLVOrdini(True)
    End Sub

    ''' <summary>
    ''' Unchecking TSB_Abbinate keeps that toggle in step with the collapsed bets panel.
    ''' </summary>
    Private Sub TSB_HideBetsPanel_Click(sender As Object, e As EventArgs) Handles TSB_HideBetsPanel.Click
        SplitTrading.Panel2Collapsed = True
        TSB_Abbinate.Checked = False
    End Sub

    ''' <summary>
    ''' PerformClick sends the double-click through the detach button's own handler, so both
    ''' gestures take the same path.
    ''' </summary>
    Private Sub ToolStripLVOrdini_DoubleClick(sender As Object, e As EventArgs) Handles ToolStripLVOrdini.DoubleClick
        TSB_LVOrdiniDetach.PerformClick()
    End Sub

    ''' <summary>
    ''' Plays the goal sound only when the option is on and either the "not when closed" option is
    ''' off or the market status is not CLOSED. GiaSuonatoEvento is asked with the event id, the key
    ''' "GOAL" and 3000; only when it returns False is the play registered through addRegistroSuoni
    ''' and the file played.
    ''' </summary>
    Private Sub m_btmercato_EventoSuonoGoalSegnatoCalcio(ByRef sender As Object) Handles m_btmercato.EventoSuonoGoalSegnatoCalcio
        Try
            If BTOptions.Suoni.Suono7_goal_MKT And (Not BTOptions.Suoni.Suono7_goal_NotClosed Or Not m_btmercato.btMarketbook.status = MarketStatus.CLOSED) Then
                If GiaSuonatoEvento(m_btmercato.idEvento, "GOAL", 3000) = False Then
                    addRegistroSuoni(m_btmercato.idEvento, "GOAL")
                    ' The configured path may contain the [APPLICATION]\ and [PROGRAMDATA]\
                    ' placeholders, which are replaced with the startup folder and
                    ' GLOBAL_cartellafilescomuni. A file that does not exist is skipped without a
                    ' sound.
                    If File.Exists(BTOptions.Suoni.FileWav7.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni)) Then
                        PlayWavAsync(BTOptions.Suoni.FileWav7.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni))
                    End If
                End If
            End If
        Catch ex As Exception
            Dim mb As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim sNomeFunzione As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the goal handler, but for a cancelled goal, using the "GOALANN" key, the
    ''' Suono10 options and FileWav10.
    ''' </summary>
    Private Sub m_btmercato_EventoSuonoGoalAnnullatoCalcio(ByRef sender As Object) Handles m_btmercato.EventoSuonoGoalAnnullatoCalcio
        Try
            If BTOptions.Suoni.Suono10_goalann_MKT And (Not BTOptions.Suoni.Suono10_goalann_NotClosed Or Not m_btmercato.btMarketbook.status = MarketStatus.CLOSED) Then
                If GiaSuonatoEvento(m_btmercato.idEvento, "GOALANN", 3000) = False Then
                    addRegistroSuoni(m_btmercato.idEvento, "GOALANN")
                    If File.Exists(BTOptions.Suoni.FileWav10.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni)) Then
                        PlayWavAsync(BTOptions.Suoni.FileWav10.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni))
                    End If
                End If
            End If
        Catch ex As Exception
            Dim mb As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim sNomeFunzione As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try
    End Sub

#End Region

    ''' <summary>
    ''' The five strategy buttons share this handler, and each button's Tag holds a file path. A
    ''' non-empty Tag that points to an existing file is passed to ApplicaImmStrategia, and the
    ''' button is then disabled so that strategy is applied once. Because sender is an Object, tag,
    ''' Enabled and Length are resolved late, and a Tag of Nothing ends in the Catch.
    ''' </summary>
    Private Sub TSB_SI_Click(sender As Object, e As EventArgs) Handles TSB_SI1.Click, TSB_SI2.Click, TSB_SI3.Click, TSB_SI4.Click, TSB_SI5.Click
        Try
            If sender.tag.Length > 0 Then
                If File.Exists(sender.tag) Then
                    m_btmercato.ApplicaImmStrategia(0, sender.tag, 0, False)
                    sender.Enabled = False
                End If
            End If

        Catch ex As Exception
            Dim mb As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim sNomeFunzione As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try
    End Sub

    Private Sub PicStats_Paint(sender As Object, e As PaintEventArgs) Handles PicStats.Paint
        Try
            e.Graphics.Clear(temaSelezionato.listvwlighterBG)
            ' Splits what remains after the 30-pixel margins, the title column and two value
            ' columns into two side columns, one per team. If 200 pixels remain, each side is 100
            ' wide, and a 64-pixel logo is centered at x = 15 + CInt(36 / 2) = 33.
            Dim pos_centro_x As Integer = CInt((PicStats.Bounds.Width - 30 - STAT_larghezzatitoli - (2 * STAT_larghezzavalori)) / 2)

            If Not pichome.Image Is Nothing Then
                Dim rectangleTeam As Rectangle = Nothing
                rectangleTeam.Y = 10
                rectangleTeam.Height = 64
                rectangleTeam.X = 15 + CInt((pos_centro_x - 64) / 2)
                rectangleTeam.Width = 64
                e.Graphics.DrawImage(pichome.Image, rectangleTeam)

            End If

            If Not picaway.Image Is Nothing Then
                Dim rectangleTeam As Rectangle = Nothing
                rectangleTeam.Y = 10
                rectangleTeam.Height = 64
                ' The away logo is placed after the home column, an 80-pixel gap and the title
                ' column, then centered in its own side column the same way as the home logo.
                rectangleTeam.X = 15 + pos_centro_x + 80 + STAT_larghezzatitoli + CInt((pos_centro_x - 64) / 2)
                rectangleTeam.Width = 64
                e.Graphics.DrawImage(picaway.Image, rectangleTeam)

            End If

            If Not risCalcio Is Nothing Then
                Dim rectangleTeam As Rectangle = Nothing
                'nomi
                rectangleTeam.Y = 79
                rectangleTeam.Height = 12

                'home
                rectangleTeam.X = 15
                rectangleTeam.Width = pos_centro_x
                e.Graphics.DrawString(m_btmercato.NomeHome, font10bold, temaSelezionato.brush_genericFG, rectangleTeam, GLOB_sf_centrato)
                'away
                rectangleTeam.X = 15 + pos_centro_x + 80 + STAT_larghezzatitoli
                rectangleTeam.Width = pos_centro_x
                e.Graphics.DrawString(m_btmercato.NomeAway, font10bold, temaSelezionato.brush_genericFG, rectangleTeam, GLOB_sf_centrato)


                ' Rows start at y = 100, below the logos and names. Each statistic that is drawn
                ' adds altezzasingolastat, so a statistic with no data leaves no gap.
                Dim altezzastat As Integer = 100
                'Statistiche
                If risCalcio.RIS_possperc_home > 0 And risCalcio.RIS_possperc_away > 0 Then
                    DisegnaBarraStat(e.Graphics, risCalcio.RIS_possperc_home, risCalcio.RIS_possperc_away, My.Resources.RisorseBT.Possesso_palla, altezzastat, 100, Color.LightBlue, Color.Blue)
                    altezzastat += altezzasingolastat
                End If
                'cartellini gialli
                If risCalcio.CartelliniGialli_H > -1 And risCalcio.CartelliniGialli_A > -1 Then
                    DisegnaBarraStat(e.Graphics, risCalcio.CartelliniGialli_H, risCalcio.CartelliniGialli_A, My.Resources.RisorseBT.Statistiche_Cart_Gialli, altezzastat, 10, Color.FromArgb(210, 210, 0), Color.Yellow)
                    altezzastat += altezzasingolastat
                End If
                'cartellini rossi
                If risCalcio.CartelliniRossi_H > -1 And Not risCalcio.CartelliniRossi_A = -1 Then
                    DisegnaBarraStat(e.Graphics, risCalcio.CartelliniRossi_H, risCalcio.CartelliniRossi_A, My.Resources.RisorseBT.Statistiche_Cart_Rossi, altezzastat, 10, Color.FromArgb(255, 50, 50), Color.FromArgb(200, 30, 30))
                    altezzastat += altezzasingolastat
                End If
                'calci d'angolo
                If risCalcio.CalciDAngolo_H > -1 And Not risCalcio.CalciDAngolo_A = -1 Then
                    DisegnaBarraStat(e.Graphics, risCalcio.CalciDAngolo_H, risCalcio.CalciDAngolo_A, My.Resources.RisorseBT.Statistiche_calci_d_angolo, altezzastat, 15, Color.LightBlue, Color.Blue)
                    altezzastat += altezzasingolastat
                End If
                'fuori gioco
                If risCalcio.FuoriGioco_H > -1 And Not risCalcio.FuoriGioco_A = -1 Then
                    DisegnaBarraStat(e.Graphics, risCalcio.FuoriGioco_H, risCalcio.FuoriGioco_A, My.Resources.RisorseBT.Statistiche_Fuorigioco, altezzastat, 15, Color.LightBlue, Color.Blue)
                    altezzastat += altezzasingolastat
                End If
                'falli
                If risCalcio.Falli_H > -1 And Not risCalcio.Falli_A = -1 Then
                    DisegnaBarraStat(e.Graphics, risCalcio.Falli_H, risCalcio.Falli_A, My.Resources.RisorseBT.Statistiche_Falli, altezzastat, 20, Color.LightBlue, Color.Blue)
                    altezzastat += altezzasingolastat
                End If
                'passaggi
                If risCalcio.Passaggi_H > -1 And Not risCalcio.Passaggi_A = -1 Then
                    ' The bar scale is the next hundred above the larger count, rounded through
                    ' CInt. A maximum of 347 gives CInt(3.47) = 3 and a scale of 400. CInt uses
                    ' banker's rounding, so 250 gives 2 and a scale of 300.
                    DisegnaBarraStat(e.Graphics, risCalcio.Passaggi_H, risCalcio.Passaggi_A, My.Resources.RisorseBT.Statistiche_Passaggi, altezzastat, ((CInt(Math.Max(risCalcio.Passaggi_H, risCalcio.Passaggi_A) / 100) + 1) * 100), Color.LightBlue, Color.Blue)
                    altezzastat += altezzasingolastat
                End If
                'tiri in porta
                If risCalcio.TiriInPorta_H > -1 And Not risCalcio.TiriInPorta_A = -1 Then
                    DisegnaBarraStat(e.Graphics, risCalcio.TiriInPorta_H, risCalcio.TiriInPorta_A, My.Resources.RisorseBT.Statistiche_Tiri_In_Porta, altezzastat, 20, Color.LightBlue, Color.Blue)
                    altezzastat += altezzasingolastat
                End If
                'tiri fuori
                If risCalcio.TiriFuori_H > -1 And Not risCalcio.TiriFuori_A = -1 Then
                    DisegnaBarraStat(e.Graphics, risCalcio.TiriFuori_H, risCalcio.TiriFuori_A, My.Resources.RisorseBT.Statistiche_Tiri_Fuori, altezzastat, 20, Color.LightBlue, Color.Blue)
                    altezzastat += altezzasingolastat
                End If
                'tiri totali
                If risCalcio.TiriTotali_H > -1 And Not risCalcio.TiriTotali_A = -1 Then
                    DisegnaBarraStat(e.Graphics, risCalcio.TiriTotali_H, risCalcio.TiriTotali_A, My.Resources.RisorseBT.Statistiche_Tiri_Totali, altezzastat, 20, Color.LightBlue, Color.Blue)
                    altezzastat += altezzasingolastat
                End If
                'parate portiere
                If risCalcio.GKSaves_H > -1 And Not risCalcio.GKSaves_A = -1 Then
                    DisegnaBarraStat(e.Graphics, risCalcio.GKSaves_H, risCalcio.GKSaves_A, My.Resources.RisorseBT.Statistiche_Parate_Portiere, altezzastat, 10, Color.LightBlue, Color.Blue)
                    altezzastat += altezzasingolastat
                End If
                'passaggi accurati
                If risCalcio.PassaggiAcc_H > -1 And Not risCalcio.PassaggiAcc_A = -1 Then
                    DisegnaBarraStat(e.Graphics, risCalcio.PassaggiAcc_H, risCalcio.PassaggiAcc_A, My.Resources.RisorseBT.Statistiche_Passaggi_Accurati, altezzastat, ((CInt(Math.Max(risCalcio.PassaggiAcc_H, risCalcio.PassaggiAcc_A) / 100) + 1) * 100), Color.LightBlue, Color.Blue)
                    altezzastat += altezzasingolastat
                End If
                'goals previsti
                If risCalcio.GoalsExpected_H > -1 And risCalcio.GoalsExpected_A <> -1 Then
                    DisegnaBarraStat(e.Graphics, risCalcio.GoalsExpected_H, risCalcio.GoalsExpected_A, My.Resources.RisorseBT.Statistiche_Goals_Previsti, altezzastat, 10, Color.LightBlue, Color.Blue)
                    altezzastat += altezzasingolastat
                End If

            End If
            ' The info icon is always drawn 20 pixels in from the bottom-right corner, even when
            ' there are no statistics. sender is late-bound here, so width and height are read
            ' from the PictureBox at run time.
            e.Graphics.DrawImage(My.Resources.RisorseBT._16_info, sender.width - 20, sender.height - 20, ORDINICOLONNAEDIT, ORDINICOLONNAEDIT)
            ' With risCalcio set to Nothing, the null-conditional access yields Nothing, the
            ' comparison is not True, and the source icon is not drawn.
            If risCalcio?.idfonte = 0 Then
                e.Graphics.DrawImage(Me.imlPages.Images("BT"), sender.width - STAT_larghezzavalori, sender.height - 20, ORDINICOLONNAEDIT, ORDINICOLONNAEDIT)
            End If

        Catch ex As Exception
            Dim mb As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim sNomeFunzione As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try


    End Sub
End Class
