' Builds and handles the ladder's strategy menu and its other event handlers.
' MostraMenuStrategieLad clears MenuStrategie, fills it by calling CreaMenuCartellaStrategieLAD on
' the strategies folder, stores the executor index in MenuStrategie.Tag, then shows the menu. Each
' strategy item keeps its file path in Tag, and Menu_Strategie_Ladder_Clicked reads both tags to
' start the strategy through BL_BTmercato. The other handlers react to timers, market events and
' toolbar clicks; most of them act only when m_modotabellone is set. Each Try block's catch only
' formats the current method's signature into a discarded string, so an exception ends that
' handler with no effect.
Imports System.IO

Partial Public Class bookladder
    Inherits System.Windows.Forms.UserControl

    'variabili che contegono le info per il blinking della quotazione

    Private Sub CreaMenuCartellaStrategieLAD(ByVal cartella As String, ByRef dditems As ToolStripItemCollection)
        ' Fills dditems recursively: folders come first as submenus, then the strategy files of
        ' this folder sorted by display name. An unreadable folder or file ends the whole fill for
        ' this level through the catch, so items already added stay in the menu.
        Try
            'Sub directory
            Dim mnusub As ToolStripMenuItem
            ' Maps a strategy file path to its display name. A trailing comma on the key marks a
            ' strategy that needs a selection. Paths are unique, so Add never sees a duplicate
            ' key.
            Dim itemsdastampare As New Dictionary(Of String, String)
            ' Each subfolder gets its own submenu, and the recursive call fills that submenu's
            ' DropDownItems. An empty folder still shows as an empty submenu.
            For Each sottocartella As String In Directory.GetDirectories(cartella)
                mnusub = dditems.Add(Path.GetFileName(sottocartella))
                mnusub.Image = My.Resources.RisorseBT._16_folder 'Cartella
                mnusub.ForeColor = modOpzioni.temaSelezionato.menuItemFG
                mnusub.BackColor = modOpzioni.temaSelezionato.menuItemBG
                mnusub.ImageScaling = ToolStripItemImageScaling.None
                Me.CreaMenuCartellaStrategieLAD(sottocartella, mnusub.DropDownItems)
            Next
            'Item delle strategie
            For Each f As String In (From s In Directory.GetFiles(cartella, "*.bts")).OrderBy(Function(s) s).ToList
                ' Only .bts files are read. They are taken in path order, but the final order
                ' comes from the Order By on names further down.
                Dim strat As clStrategia = modStrategie.LeggiStrategiaDaFile(f)
                ' A strategy is skipped if it cannot be read (Nothing), if its protection status
                ' is Locked, or if it is flagged as hidden from the application menu.
                If strat IsNot Nothing AndAlso strat.PWprotected(False) <> STRTG_protectionStatus.Locked AndAlso strat.NascondiDaMenuApplicazione = False Then
                    'Aggiugo la , in fondo al nome della strategia se richiede una selezione
                    If strat.StrategiaRichiedeStartDaSelezione Then f &= ","

                    ' The comma is appended to the path before Add, so the key carries the flag.
                    ' For example, "C:\s\a.bts" becomes "C:\s\a.bts," when a selection is
                    ' required.
                    itemsdastampare.Add(f, strat.nome)
                End If
            Next
            'Stampa in ordine alfabetico
            For Each d As KeyValuePair(Of String, String) In From m In itemsdastampare Order By m.Value
                Dim mnuItem As ToolStripItem = dditems.Add(d.Value)
                Dim selezionataRichiedePulsante As Boolean = False
                Dim keyname As String = d.Key
                ' Strips the selection marker again, so Tag always holds a plain path that
                ' File.Exists can test at click time.
                If keyname.EndsWith(",") Then
                    selezionataRichiedePulsante = True
                    keyname = keyname.TrimEnd(","c)
                End If
                mnuItem.Tag = keyname
                'Icona.
                Dim ic As Image
                ' The five immediate strategies are told apart by comparing the lowercased full
                ' path with entries 1 to 5 of GLOB_strategieImmediate. A match needs the stored
                ' entry to be the lowercased path, and any other file gets the generic automation
                ' icon.
                If keyname.ToLower = GLOB_strategieImmediate(1) Then
                    ic = My.Resources.RisorseBT._16_strat1
                ElseIf keyname.ToLower = GLOB_strategieImmediate(2) Then
                    ic = My.Resources.RisorseBT._16_strat2
                ElseIf keyname.ToLower = GLOB_strategieImmediate(3) Then
                    ic = My.Resources.RisorseBT._16_strat3
                ElseIf keyname.ToLower = GLOB_strategieImmediate(4) Then
                    ic = My.Resources.RisorseBT._16_strat4
                ElseIf keyname.ToLower = GLOB_strategieImmediate(5) Then
                    ic = My.Resources.RisorseBT._16_strat5
                Else
                    ic = My.Resources.RisorseBT._16_automaz
                End If

                'Se è una strategia che richiede una selezione, ritofca l'icona
                If selezionataRichiedePulsante Then
                    ' Overlays a marker on the chosen icon for strategies that need a selection: a
                    ' light-coral square from (6,6) to (16,16) with a dark red border and a white
                    ' bold "S" centred in it.
                    Using grp As Graphics = Graphics.FromImage(ic)
                    Dim fz As New Rectangle
                    fz.X = 6
                    fz.Y = 6
                    fz.Width = 10
                    fz.Height = 10
                    grp.FillRectangle(Brushes.LightCoral, fz)
                    grp.DrawRectangle(Pens.DarkRed, fz)
                    Using sf As New StringFormat() With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                        grp.DrawString("S", m_font8Bold, Brushes.White, fz, sf)
                    End Using
                    End Using
                End If

                ' Scaling is set to None so the overlaid icon shows at its own pixel size. The
                ' theme colours are applied the same way as on folder submenus.
                mnuItem.Image = ic
                mnuItem.ImageScaling = ToolStripItemImageScaling.None
                mnuItem.ForeColor = modOpzioni.temaSelezionato.menuItemFG
                mnuItem.BackColor = modOpzioni.temaSelezionato.menuItemBG
                ' Every strategy item shares this click handler. The handler tells items apart
                ' only through their Tag path.
                AddHandler mnuItem.Click, AddressOf Me.Menu_Strategie_Ladder_Clicked
            Next
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub
    ''' <summary>
    ''' Starts the clicked strategy. The sender's Tag gives the file path, and MenuStrategie.Tag
    ''' gives the executor index set before the menu was shown.
    ''' </summary>
    Private Sub Menu_Strategie_Ladder_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        Try
            'Recupera la strategia immediate e la fa partire
            Dim nomeStr As String = CStr(DirectCast(sender, ToolStripItem).Tag)
            ' An empty Tag or a file that has been deleted since the menu was built starts
            ' nothing. CInt needs MenuStrategie.Tag to hold the integer set by
            ' MostraMenuStrategieLad.
            If nomeStr.Length > 0 AndAlso File.Exists(nomeStr) Then Me.BL_BTmercato.ApplicaImmStrategia(CInt(MenuStrategie.Tag), nomeStr, Me.iBTR_selezionato, True)
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub
    ''' <summary>
    ''' Setting the three hover indices to -1 means nothing is under the mouse once the pointer
    ''' leaves the automation picture.
    ''' </summary>
    Private Sub Pic_Automazione_MouseLeave(sender As Object, e As EventArgs) Handles Pic_Automazione.MouseLeave
        m_AS_SlotOccupatoMouse = -1
        m_AS_IBTRMouse = -1
        m_AS_SlotVuotoMouse = -1
    End Sub

    ''' <summary>
    ''' Rebuilds the menu from disk on every call, so strategy files added or removed since the last
    ''' call are reflected. When the strategies folder is missing, a warning box is shown instead of
    ''' the menu.
    ''' </summary>
    Private Sub MostraMenuStrategieLad(ByVal indiceesecutore As Integer, ByRef punto As Point)
        Try
            MenuStrategie.Items.Clear()
            ' A new clBTRender is assigned on every show, together with the cleared item list.
            MenuStrategie.Renderer = New clBTRender
            If Directory.Exists(GLOBAL_cartellafilescomuni & GLOB_STRATEGIES_FOLDER_NAME) Then
                Me.CreaMenuCartellaStrategieLAD(GLOBAL_cartellafilescomuni & GLOB_STRATEGIES_FOLDER_NAME, MenuStrategie.Items)
                ' The Tag is set before Show, so a click handler reading CInt(MenuStrategie.Tag)
                ' always finds the index of the executor this menu was opened for.
                MenuStrategie.Tag = indiceesecutore
                MenuStrategie.Show(Pic_Automazione, punto)
            Else
                ShowBT_MSGBOX(Me.ParentForm, My.Resources.RisorseBT.Warning_Monitor_Cartella_Strategie_Mancante, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub
    ''' <summary>
    ''' Redraws the ladder chart on each tick unless the market is CLOSED. The null check covers a
    ''' control that has no market assigned yet.
    ''' </summary>
    Private Sub TimerGraficoBF_Tick(sender As Object, e As EventArgs) Handles TimerGraficoBF.Tick
        Try
            If BL_BTmercato IsNot Nothing AndAlso BL_BTmercato.btMarketbook.status <> MarketStatus.CLOSED Then Me.AggiornaGraficoLadder(True)
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub
    ''' <summary>
    ''' Recentres only when the option is on and the market is OPEN. It also skips while the mouse
    ''' is over the grid, so rows do not shift under the pointer.
    ''' </summary>
    Private Sub tmrAutoCentraL_Tick(sender As Object, e As EventArgs) Handles tmrAutoCentraL.Tick
        Try
            'Centra automaticamente I ladder delle partite live, in Pausa o sospese 
            If BTOptions.Ladder.Auto_Centra _
                AndAlso BL_BTmercato.btMarketbook.status = MarketStatus.OPEN _
                AndAlso Not Me.MouseIsOverGrid Then
                CentraLadder()
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub
    Private Sub MostraTagScommTSMI_Click(sender As Object, e As EventArgs) Handles MostraTagScommTSMI.Click
        ' sender is typed Object, so Checked is read and written late-bound. This flips the menu
        ' item's check state on each click.
        sender.checked = Not sender.checked
    End Sub
    ''' <summary>
    ''' Invalidate only schedules a repaint. Both pictures redraw on their next Paint, after each
    ''' timer update raised by the market.
    ''' </summary>
    Private Sub BL_BTmercato_AggiornamentoTimers(ByRef sender As Object) Handles BL_BTmercato.AggiornamentoTimers
        Try
            PicGrid.Invalidate() 'Barre importi 
            picBook.Invalidate() 'Risultati calcio live
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Acts only in tabellone mode. It builds lblRisultato as "state | score | competition" for
    ''' football ("1") or "score | competition" for tennis ("2"), and falls back to the competition
    ''' name alone when no result is found.
    ''' </summary>
    Private Sub m_RicevitoreRis_RisultatiVariati(ByRef sender As Object, idsport As String) Handles m_RicevitoreRis.RisultatiVariati
        Try
            If Me.m_modotabellone Then
                If idsport = "1" Then
                    'CALCIO
                    Me.risCalcio = mod_RisultatiBT.getRisBTEvento(m_ideventoRIS)
                    If Me.risCalcio IsNot Nothing Then
                        lblRisultato.Text = risCalcio.StatoPartita & " | " & risCalcio.GetRisultato() & " | " & BL_BTmercato.btMarketcatalogue.competition.name
                    Else
                        lblRisultato.Text = BL_BTmercato.btMarketcatalogue.competition.name
                    End If
                ElseIf idsport = "2" Then
                    'Tennis 
                    Me.risTB = modBFTennisScores.getTBResultsByEventID(m_ideventoRIS)
                    If Me.risTB IsNot Nothing Then
                        lblRisultato.Text = modBFTennisScores.getTennisBasketRis(Me.risTB, "", "") & " | " & BL_BTmercato.btMarketcatalogue.competition.name
                    Else
                        lblRisultato.Text = BL_BTmercato.btMarketcatalogue.competition.name
                    End If
                ElseIf BL_BTmercato.idSport = "7522" Then
                    Dim nomisq() As String = mod_RisultatiBT.getNomiSqByEvento(BL_BTmercato.idEvento)
                    Me.risTB = modBFTennisScores.getTBResultsByEventID(m_ideventoRIS)
                    If Me.risTB IsNot Nothing Then
                        lblRisultato.Text = modBFTennisScores.getTennisBasketRis(Me.risTB, nomisq(0), nomisq(1)) & " | " & BL_BTmercato.btMarketcatalogue.competition.name
                    Else
                        lblRisultato.Text = BL_BTmercato.btMarketcatalogue.competition.name
                    End If


                End If

            End If

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' The toolbar renderer is set after the base OnLoad has run, once for the life of the control.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        ToolStrip1.Renderer = New clBTRender
    End Sub
    ''' <summary>
    ''' In tabellone mode, shows the in-play icon and tooltip when the market goes in play.
    ''' proprio_ora is not used.
    ''' </summary>
    Private Sub BL_BTmercato_MKTPassaInGioco(ByRef sender As Object, proprio_ora As Boolean) Handles BL_BTmercato.MKTPassaInGioco
        Try
            If Me.m_modotabellone = True Then
                TSL_InPlay.Image = My.Resources.RisorseBT._16_inplay
                TSL_InPlay.ToolTipText = My.Resources.RisorseBT.IN_GIOCO
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of the in-play handler: it switches the icon and tooltip to the not-in-play state.
    ''' </summary>
    Private Sub BL_BTmercato_MKTEsceDaInGioco(ByRef sender As Object) Handles BL_BTmercato.MKTEsceDaInGioco
        Try
            If Me.m_modotabellone = True Then
                TSL_InPlay.Image = My.Resources.RisorseBT._16_notinplay
                TSL_InPlay.ToolTipText = My.Resources.RisorseBT.NON_IN_GIOCO
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub
    ''' <summary>
    ''' Moving works only when the parent form is an frmWatchList, which tabellone mode implies
    ''' here. True moves the ladder up and False moves it down.
    ''' </summary>
    Private Sub TSB_Up_Click(sender As Object, e As EventArgs) Handles TSB_Up.Click
        If Me.m_modotabellone Then CType(Me.ParentForm, frmWatchList).moveLadder(idMercato, True)
    End Sub
    Private Sub TSB_Down_Click(sender As Object, e As EventArgs) Handles TSB_Down.Click
        If Me.m_modotabellone Then CType(Me.ParentForm, frmWatchList).moveLadder(idMercato, False)
    End Sub
    ''' <summary>
    ''' wl is cleared on the market before the parent removes the ladder, so the market no longer
    ''' counts as a watch-list entry when it is detached.
    ''' </summary>
    Private Sub TSB_Elimina_Click(sender As Object, e As EventArgs) Handles TSB_Elimina.Click
        If Me.m_modotabellone Then
            BL_BTmercato.wl = False
            CType(Me.ParentForm, frmWatchList).RemoveLadder(BL_BTmercato.idMercato)
        End If


    End Sub
    ''' <summary>
    ''' Plays the partial-match sound in tabellone mode when the control is visible, sounds are not
    ''' globally disabled and the option is on. It stays silent for 5 seconds after
    ''' dataCAMBIOSIMULAZIONE.
    ''' </summary>
    Private Sub BL_BTmercato_OrdineParzialmenteAbbinato(ByRef sender As Object, idScommessa As String, quantitaeseguitaOra As Decimal, quantitarimanente As Decimal, quota As Decimal, idrunner As Integer, latoback As Boolean) Handles BL_BTmercato.OrdineParzialmenteAbbinato
        Try
            If Me.m_modotabellone Then
                Dim market As clsBTMercato = DirectCast(sender, clsBTMercato)
                If Now - modMain.dataCAMBIOSIMULAZIONE > TimeSpan.FromSeconds(5) Then
                    'Suono Parziale Abbinamento per MON strategie automatiche  
                    If Not GLOB_DisabilitaSuoni AndAlso (BTOptions.Suoni.Suono8_partmatched_MON And Me.Visible) Then
                        ' The placeholders "[APPLICATION]\" and "[PROGRAMDATA]\" in the configured
                        ' path are replaced with the startup and common-files folders. The same
                        ' expansion is repeated for the play call.
                        If File.Exists(BTOptions.Suoni.FileWav8.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni)) Then
                            ' The sound is registered before it is played. GiaSuonatoEvento then
                            ' reports later events within its 1000 window as already played, so a
                            ' burst of partial matches gives a single sound.
                            If Not GiaSuonatoEvento("0", "ABBPARZ", 1000) Then
                                addRegistroSuoni("0", "ABBPARZ")
                                PlayWavAsync(BTOptions.Suoni.FileWav8.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni))
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as the partial-match handler, but it uses the full-match option, FileWav1 and the
    ''' "ABBTOT" key. The two sounds therefore throttle independently of each other.
    ''' </summary>
    Private Sub BL_BTmercato_OrdineCompletamenteAbbinato(ByRef sender As Object, idScommessa As String, quantitaeseguita As Decimal, quota As Decimal, idrunner As Integer, latoback As Boolean) Handles BL_BTmercato.OrdineCompletamenteAbbinato
        Try
            If Me.m_modotabellone Then
                Dim market As clsBTMercato = DirectCast(sender, clsBTMercato)
                If Now - modMain.dataCAMBIOSIMULAZIONE > TimeSpan.FromSeconds(5) Then
                    'Suono Totale Abbinamento per MON strategie automatiche  
                    If BTOptions.Suoni.Suono1_matched_MON And Me.Visible Then
                        If Not GLOB_DisabilitaSuoni Then
                            If File.Exists(BTOptions.Suoni.FileWav1.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni)) Then
                                If Not GiaSuonatoEvento("0", "ABBTOT", 1000) Then
                                    addRegistroSuoni("0", "ABBTOT")
                                    PlayWavAsync(BTOptions.Suoni.FileWav1.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni))
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


End Class
