' Event handlers that keep the market grid control in step with its market object m_mercato_book
' and forward toolbar and mouse actions back to it or to the parent watch list form. Market events
' such as suspension, closing, runner changes and race status refresh toolbar state and then
' refill the grid with CompilaGridBook. When losers are hidden, PreparaGridBook rebuilds the row
' layout first. Trade and hover handlers only write shared fields (blink arrays indexed by iBTr,
' m_AS_* hover slots) that the grid painting reads. Disposal closes any detached forms tied to
' this control and drops the market reference.
Imports System.Net.WebSockets
Imports SyriRen.modStrategie
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Threading
Partial Public Class ctlMarketGrid
    Inherits System.Windows.Forms.UserControl


#Region "Eventi provenienti dal Mercato collegato"

    ''' <summary>
    ''' On suspension the dutching and multi-bet buttons are enabled again, and the in-play label
    ''' stays visible unless the book status is CLOSED; the grid is then refilled.
    ''' </summary>
    Private Sub m_mercato_book_DivieneSospeso(ByRef sender As Object, dastatoprecedente As Boolean) Handles m_mercato_book.DivieneSospeso
        If m_mercato_book Is Nothing Then Return
        TSB_Dutching.Enabled = True
        TSB_ScommMulti.Enabled = True
        TSL_InPlay.Visible = (m_mercato_book.btMarketbook.status <> MarketStatus.CLOSED)

        CompilaGridBook()
    End Sub
    ''' <summary>
    ''' Unlike suspension, closing rebuilds the row layout first when m_hidelosers is set, so the
    ''' set of shown runners is decided before CompilaGridBook writes values.
    ''' </summary>
    Private Sub m_mercato_book_DivieneChiuso(ByRef sender As Object, dastatoprecedente As Boolean) Handles m_mercato_book.DivieneChiuso
        If m_mercato_book Is Nothing Then Return
        TSB_Dutching.Enabled = True
        TSB_ScommMulti.Enabled = True
        If m_hidelosers Then PreparaGridBook()
        TSL_InPlay.Visible = (m_mercato_book.btMarketbook.status <> MarketStatus.CLOSED)

        CompilaGridBook()
    End Sub
    ''' <summary>
    ''' Both items share this handler and act as an exclusive pair: both are unchecked, then the
    ''' clicked one is checked, and the highlight pen follows the result (blue for TSL_Abbina, white
    ''' for TSL_Proponi).
    ''' </summary>
    Private Sub TSL_Proponi_Click(sender As Object, e As EventArgs) Handles TSL_Abbina.Click, TSL_Proponi.Click
        Try
            TSL_Proponi.Checked = False
            TSL_Abbina.Checked = False

            ' Late-bound property set; if the sender has no Checked member the exception is
            ' swallowed, leaving both items unchecked and the pen unchanged.
            sender.checked = True

            If TSL_Abbina.Checked Then
                m_pennaevid = m_pennaBlueSp2
            Else
                m_pennaevid = m_pennaWhiteSp2
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Acts only when hosted in frmWatchList; the wl flag is cleared before the form is asked to
    ''' remove the grid by market id.
    ''' </summary>
    Private Sub TSB_Elimina_Click(sender As Object, e As EventArgs) Handles TSB_Elimina.Click
        If TypeOf (Me.ParentForm) Is frmWatchList Then
            m_mercato_book.wl = False
            CType(Me.ParentForm, frmWatchList).RemoveGrid(m_mercato_book.idMercato)
        End If
    End Sub


    ''' <summary>
    ''' Only the last trade of a burst starts a blink, and only when the option is on. Flag, side
    ''' and brush are stored per iBTr. A background task clears the flag after 500 ms unless a later
    ''' blink stored a different brush object (reference comparison). Example: blinks at 0 ms with
    ''' brush A and 200 ms with brush B; the first task finds B and leaves the flag, and the second
    ''' clears it at about 700 ms.
    ''' </summary>
    Private Sub m_mercato_book_ScambioAvvenuto(ByRef sender As Object, isLast As Boolean, side As modStrategie.STRTG_tipoLato, quota As Decimal, riga As Integer, importo As Decimal, iBTr As Integer, brushblink As Brush) Handles m_mercato_book.ScambioAvvenuto
        Try
            If isLast Then
                If BTOptions.TradingGrid.BlinkCelle = True Then
                    m_BlinkaGriglia(iBTr) = True
                    m_BlinkaGrigliaLATO(iBTr) = side
                    m_BlinkaGrigliaBrush(iBTr) = brushblink

                    Task.Run(Sub()
                                 Try
                                     Threading.Thread.Sleep(500)
                                     If m_BlinkaGrigliaBrush(iBTr) Is brushblink Then m_BlinkaGriglia(iBTr) = False
                                 Catch ex As Exception
                                 End Try
                             End Sub)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Linear scan matching each row's Tag to iBTR, returning the first row index, or -1 when no
    ''' row matches or the comparison throws.
    ''' </summary>
    Private Function getRowFromIBTR(iBTR As Integer) As Integer
        Try
            For i = 0 To grid.Rows.Count - 1
                If grid.Rows(i).Tag = iBTR Then
                    Return i
                End If
            Next
            Return -1
        Catch : End Try
        Return -1
    End Function
#End Region

#Region "Eventi provenienti dal controllo"
    ''' <summary>
    ''' Reordering is delegated to the parent watch list by market id; True moves this grid up and
    ''' False moves it down.
    ''' </summary>
    Private Sub TSB_Up_Click(sender As Object, e As EventArgs) Handles TSB_Up.Click
        CType(Me.ParentForm, frmWatchList).moveGrid(Me.idMercato, True)
    End Sub
    Private Sub TSB_Down_Click(sender As Object, e As EventArgs) Handles TSB_Down.Click
        CType(Me.ParentForm, frmWatchList).moveGrid(Me.idMercato, False)
    End Sub

    ''' <summary>
    ''' Hit-tests the strategy column as five buttons 22 px apart starting at x = 1, vertically
    ''' centred in the cell. "/" is floating division, rounded on assignment to Integer. Example:
    ''' with a 24 px cell and LATOPULS of 16, TOP = 1 + 6 / 2 = 4, so y must lie strictly between 4
    ''' and 20, and x = 30 falls in slot 2 (23 to 45 exclusive).
    ''' </summary>
    Private Sub grid_CellMouseMove(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grid.CellMouseMove
        Try
            If e.RowIndex > -1 And e.ColumnIndex = COLONNA_STRAT Then
                Dim rect As Rectangle = grid.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True)
                Dim H As Integer = rect.Height
                Dim TOP As Integer = 1 + (H - LATOPULS - 2) / 2


                ' Evento
                m_AS_SlotOccupatoMouse = -1
                ' The hover state is reset on every move so that pointing outside the buttons
                ' leaves all three at -1.
                m_AS_IBTRMouse = -1
                m_AS_SlotVuotoMouse = -1
                For i = 1 To 5
                    If e.X > 1 + ((i - 1) * (22)) And e.X < (1 + (i) * (22)) And e.Y > TOP And e.Y < (TOP + LATOPULS) Then
                        m_AS_IBTRMouse = grid.Rows(e.RowIndex).Tag
                        ' A slot is occupied when an executor exists at index i - 1. Its 1-based
                        ' number is recorded, the status label shows its name, and the grid
                        ' repaints. An empty slot records only its number, without a repaint.
                        If m_mercato_book.EsecutoriStrategia(i - 1)(False) IsNot Nothing Then
                            m_AS_SlotOccupatoMouse = i
                            TSL_StatusInPlay.Text = m_mercato_book.EsecutoriStrategia(m_AS_SlotOccupatoMouse - 1)(False)?.nome
                            grid.Invalidate()
                        Else
                            m_AS_SlotVuotoMouse = i
                        End If
                        Exit For
                    End If
                Next

            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Leaving any cell clears all hover state; no repaint is requested here.
    ''' </summary>
    Private Sub grid_CellMouseLeave(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid.CellMouseLeave
        m_AS_SlotOccupatoMouse = -1
        m_AS_IBTRMouse = -1
        m_AS_SlotVuotoMouse = -1
    End Sub

    ''' <summary>
    ''' A change in active runners rebuilds the layout only when losers are hidden, then refills the
    ''' grid.
    ''' </summary>
    Private Sub m_mercato_book_VariazioneActiveRunners(ByRef sender As Object) Handles m_mercato_book.VariazioneActiveRunners
        Try
            If m_mercato_book Is Nothing Then Exit Sub
            If m_hidelosers Then
                PreparaGridBook()
            End If


            CompilaGridBook()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' The progress bar and time label are hidden once the race has started or stopped; otherwise
    ''' they are shown on first tick and updated. RACE_percent is a fraction scaled to 0 to 100,
    ''' e.g. 0.375 gives 37.5, which Convert.ToInt32 rounds to even, giving 38. The backslash
    ''' escapes the colon in the TimeSpan format.
    ''' </summary>
    Private Sub m_mercato_book_RaceTimerTick(ByRef sender As Object, racestop As Boolean, racestart As Boolean) Handles m_mercato_book.RaceTimerTick
        Try
            If racestop Then
                myToolstripPB.Visible = False
                TSL_PB.Visible = False
            Else
                If racestart Then
                    myToolstripPB.Visible = False
                    TSL_PB.Visible = False
                Else
                    If Not myToolstripPB.Visible Then
                        myToolstripPB.Visible = True
                        TSL_PB.Visible = True
                    End If
                    myToolstripPB.Value = Convert.ToInt32(m_mercato_book.RACE_percent * 100)
                    TSL_PB.Text = m_mercato_book.RACE_timeleft.ToString("mm\:ss")
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub m_mercato_book_RaceStatusChanged(ByRef sender As Object) Handles m_mercato_book.RaceStatusChanged
        CompilaGridBook()
    End Sub
    ''' <summary>
    ''' Swaps the in-play icon and tooltip to the not-in-play resources.
    ''' </summary>
    Private Sub m_mercato_book_MKTEsceDaInGioco(ByRef sender As Object) Handles m_mercato_book.MKTEsceDaInGioco
        Try
            TSL_InPlay.Image = My.Resources.RisorseBT._16_notinplay
            TSL_InPlay.ToolTipText = My.Resources.RisorseBT.NON_IN_GIOCO
        Catch ex As Exception
        End Try
    End Sub
    Private Sub m_mercato_book_MKTPassaInGioco(ByRef sender As Object, proprio_ora As Boolean) Handles m_mercato_book.MKTPassaInGioco
        TSL_InPlay.Image = My.Resources.RisorseBT._16_inplay
        TSL_InPlay.ToolTipText = My.Resources.RisorseBT.IN_GIOCO
    End Sub
    ''' <summary>
    ''' A left press triggers a full cashout with the configured quote type. A right press toggles
    ''' automatic total cashout, then colours the button from the resulting state and the dark or
    ''' light theme.
    ''' </summary>
    Private Sub TS_BTN_Cashout_MouseDown(sender As Object, e As MouseEventArgs) Handles TS_BTN_Cashout.MouseDown
        Try
            If e.Button = MouseButtons.Left Then
                m_mercato_book.DoCashoutTotale(BTOptions.CashOut.TipoQuotaCashout, Me.ParentForm)
            Else
                If e.Button = MouseButtons.Right Then
                    m_mercato_book.SetCashOutAutomaticoTot()
                    If m_mercato_book.cashoutAutoTOT_ON Then
                        If GLOB_ISTEMASCURO Then
                            TS_BTN_Cashout.BackColor = Color.DarkBlue
                        Else
                            TS_BTN_Cashout.BackColor = Color.LightYellow
                        End If
                    Else
                        TS_BTN_Cashout.BackColor = temaSelezionato.buttonBG
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Removes everything on both sides across the quote range 1.01 to 1000: unmatched bets first,
    ''' then conditional bets, then trading stop losses.
    ''' </summary>
    Private Sub TSB_CancellaSc_Click(sender As Object, e As EventArgs) Handles TSB_CancellaSc.Click
        Try
            m_mercato_book.GestisciCancellaScommesse(0, STRTG_tipoLato.Entrambi, 1.01D, 1000D, 0, "")
            m_mercato_book.DeleteScommessaCond("", False, STRTG_tipoLato.Entrambi, -1, 1.01D, 1000D, False, "")
            m_mercato_book.DeleteStopLossTrading("", STRTG_tipoLato.Entrambi, -1, 1.01D, 1000D, False)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Each menu item's Tag holds a strategy file path. The file is applied to the market with the
    ''' menu's own Tag and the runner stored in ibtr_cliccato_Strategia, and nothing happens when
    ''' the path is empty or the file does not exist.
    ''' </summary>
    Private Sub MenuStrategie_Clicked(sender As Object, e As EventArgs)
        Try
            Dim myfile As String = CType(sender, ToolStripItem).Tag
            If myfile.Length > 0 Then
                If System.IO.File.Exists(myfile) Then
                    m_mercato_book.ApplicaImmStrategia(MenuStrategie.Tag, myfile, ibtr_cliccato_Strategia, True)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Detaching the menu on close means the grid shows no context menu again until code assigns
    ''' one.
    ''' </summary>
    Private Sub MenuStrategie_Closing(sender As Object, e As ToolStripDropDownClosingEventArgs) Handles MenuStrategie.Closing
        Try
            grid.ContextMenuStrip = Nothing
        Catch ex As Exception
        End Try
    End Sub
    Private Sub TSB_Dutching_Click(sender As Object, e As EventArgs) Handles TSB_Dutching.Click
        m_mercato_book.Dutching(Me.ParentForm, True, "", 0D)
    End Sub
    Private Sub TSB_ScommMulti_Click(sender As Object, e As EventArgs) Handles TSB_ScommMulti.Click
        m_mercato_book.ScommessaMultipla(Me.ParentForm, True)
    End Sub
    ''' <summary>
    ''' The scan of open forms restarts after each close, because closing and disposing a form
    ''' alters Application.OpenForms while it is being enumerated. It repeats until no detached form
    ''' refers to this control.
    ''' </summary>
    Private Sub ctlMarketGrid_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Try
            Dim okchiudi As Boolean
            Do
                okchiudi = False
                For Each snapform In Application.OpenForms.OfType(Of frmDetached)
                    If snapform.rifCTLMarketGrid Is Me Then
                        snapform.Close()
                        snapform.Dispose()
                        okchiudi = True
                        Exit For
                    End If
                Next
            Loop While okchiudi
            m_mercato_book = Nothing
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "EventiChart"

    ''' <summary>
    ''' Sounds play only in board mode and are skipped within 5 seconds of a simulation change, when
    ''' sounds are disabled globally, when the option is off or the control is hidden, when the file
    ''' is missing, or when the same event key already played within the 1000 window. Path
    ''' placeholders are expanded before the file check and before playback.
    ''' </summary>
    Private Sub m_mercato_book_OrdineParzialmenteAbbinato(ByRef sender As Object, idScommessa As String, quantitaeseguitaOra As Decimal, quantitarimanente As Decimal, quota As Decimal, idrunner As Integer, latoback As Boolean) Handles m_mercato_book.OrdineParzialmenteAbbinato
        Try

            If m_modotabellone Then

                Dim mio_mercato_book = CType(sender, clsBTMercato)

                If System.DateTime.Now.Subtract(dataCAMBIOSIMULAZIONE).TotalSeconds <= 5 Then Return
                If GLOB_DisabilitaSuoni Then Return
                If Not (BTOptions.Suoni.Suono8_partmatched_MON And Me.Visible) Then Return
                If Not System.IO.File.Exists(BTOptions.Suoni.FileWav8.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", modMain.GLOBAL_cartellafilescomuni)) Then Return
                If GiaSuonatoEvento("0", "ABBPARZ", 1000) Then Return
                addRegistroSuoni("0", "ABBPARZ")
                PlayWavAsync(BTOptions.Suoni.FileWav8.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", modMain.GLOBAL_cartellafilescomuni))
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Same gating as the partial match, using the full-match option, its own sound file and the
    ''' event key ABBTOT.
    ''' </summary>
    Private Sub m_mercato_book_OrdineCompletamenteAbbinato(ByRef sender As Object, idScommessa As String, quantitaeseguita As Decimal, quota As Decimal, idrunner As Integer, latoback As Boolean) Handles m_mercato_book.OrdineCompletamenteAbbinato
        Try

            If m_modotabellone = True Then
                Dim mio_mercato_book = CType(sender, clsBTMercato)
                If System.DateTime.Now.Subtract(dataCAMBIOSIMULAZIONE).TotalSeconds <= 5 Then Return

                If BTOptions.Suoni.Suono1_matched_MON And Me.Visible Then
                    If GLOB_DisabilitaSuoni Then Return
                    If Not System.IO.File.Exists(BTOptions.Suoni.FileWav1.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni)) Then Return
                    If GiaSuonatoEvento("0", "ABBTOT", 1000) Then Return
                    addRegistroSuoni("0", "ABBTOT")
                    PlayWavAsync(BTOptions.Suoni.FileWav1.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni))
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

End Class
