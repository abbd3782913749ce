' Partial of the market-view user control that binds a market, keeps its per-runner signal flags,
' builds and frees its drawing fonts and pens, persists toolbar choices to the INI file and drives
' the race-time progress bar. SetMarketItem is the entry point: it stores the market, sizes the
' 1-based runner arrays, sets toolbar visibility, restores the saved sort choices, then calls
' AggiornaParametriCFG and verificaPresenzaSegnali. SaveConfig writes the same MKTFORM keys that
' SetMarketItem reads back. Fonts and pens are created in InitializeGraphicsResources and disposed
' in ReleaseGraphicsResources, while AggiornaParametriCFG rebuilds only the three option-coloured
' pens.
Imports System.Drawing.Drawing2D
Imports System.Windows

Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Imports SyriRen.modInterazione
Imports SyriRen.modOpzioni

Partial Public Class ctlTraderscopio
    Inherits System.Windows.Forms.UserControl

#Region " PROPRIETA' CONTROLLO "

    '*** FONT UTILIZZATI

#End Region

    ''' <summary>
    ''' INI section shared by SaveConfig and SetMarketItem; both sides must use the same section and
    ''' key names, or saved sort choices stop being restored.
    ''' </summary>
    Private Const MKTCONFIGSECTION As String = "MKTFORM"

    ''' <summary>
    ''' Side of the square signal button in pixels, used with the row height to centre it:
    ''' BORDOY_STRAT = 1 + (rowHeight - 18 - 2) / 2.
    ''' </summary>
    Private Const LATOPULS As Integer = 18


#Region " GESTIONE LAYOUT E CONFIGURAZIONI "

    ''' <summary>
    ''' Stores combo selections as index strings, so a combo with nothing selected is saved as "-1";
    ''' on restore the sort keys are range-checked and fall back to index 0.
    ''' </summary>
    Public Sub SaveConfig()
        scriviChiaveINIBool(MKTCONFIGSECTION, "TraderscopeBBP", TSB_MQP.Checked)
        scriviChiaveINIBool(MKTCONFIGSECTION, "TraderscopeBLP", TSB_MQB.Checked)
        scriviChiaveINIBool(MKTCONFIGSECTION, "TraderscopePerc", TSB_Percent.Checked)
        scriviChiaveINIBool(MKTCONFIGSECTION, "TraderscopeInvert", TSB_Invert.Checked)
        scriviChiaveINI(MKTCONFIGSECTION, "TraderscopeScale", TSCB_ScalaTraderscopio.SelectedIndex.ToString)
        scriviChiaveINI(MKTCONFIGSECTION, "TraderscopeBet", TSCB_TipoScTraderscopio.SelectedIndex.ToString)


        ' Sort criterion and direction are the only keys here that SetMarketItem reads back.
        scriviChiaveINI(MKTCONFIGSECTION, "TraderscopeSortCrit", CmbOrdinaTS.SelectedIndex.ToString)
        scriviChiaveINI(MKTCONFIGSECTION, "TraderscopeSortMode", CmbCrescDecrescTS.SelectedIndex.ToString)
    End Sub


#End Region

#Region " APRE FORM GESTIONE SEGNALI E STRATEGY MAKER "

#End Region

#Region " APRE FORM GESTIONE MARKERS "

    Private Sub TSB_Markers_Click(sender As Object, e As EventArgs) Handles TSB_Markers.Click
        Try


            ' The Using block disposes the dialog once it closes; the market type is passed in
            ' both Text and Tag of the "this market" option.
            Using MyFRM As New frmTSMarkers
            MyFRM.rbTipoMKTQuesto.Text = Me.m_MarketType
            MyFRM.rbTipoMKTQuesto.Tag = Me.m_MarketType
            ' Only an OK result forces a repaint so the new markers are drawn; Cancel leaves the
            ' picture untouched.
            If MyFRM.ShowDialog() = Windows.Forms.DialogResult.OK Then
                PicTraderscopio.Invalidate()
            End If
            End Using

        Catch ex As Exception
            ' Exceptions are passed to ErrorMsg with the current method and not rethrown, so the
            ' control keeps running after a failure.
            ErrorMsg(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

#End Region

#Region "  INIZIALIZZAZIONE RISORSE GRAFICHE "

    Private Sub InitializeGraphicsResources()
        Try
            'gestisce gli usuali font utilizzati
            m_font7small = New Font("Small", 7, FontStyle.Regular, GraphicsUnit.Point)
            m_font7bold = New Font("Segoe UI", 7, FontStyle.Bold, GraphicsUnit.Point)
            m_font8regular = New Font("Segoe UI", 8, FontStyle.Regular, GraphicsUnit.Point)
            m_font8bold = New Font("Segoe UI", 8, FontStyle.Bold, GraphicsUnit.Point)
            m_font9regular = New Font("Segoe UI", 9, FontStyle.Regular, GraphicsUnit.Point)
            m_font9bold = New Font("Segoe UI", 9, FontStyle.Bold, GraphicsUnit.Point)
            m_font10bold = New Font("Segoe UI", 10, FontStyle.Bold, GraphicsUnit.Point)
            m_font11bold = New Font("Segoe UI", 11, FontStyle.Bold, GraphicsUnit.Point)
            'colore di default delle quote non attive
            m_penna_quote_traderscopio = New Pen(Color.LightGray)
            ' With the dark theme the inactive-price pen switches from light to dark gray so it
            ' stays visible on the dark background.
            If GLOB_ISTEMASCURO Then m_penna_quote_traderscopio.Color = Color.DarkGray
            m_penna_quote_traderscopio.Width = 2
            m_penna_quote_traderscopio.DashStyle = DashStyle.Dot
            'colore di default delle quote non attive
            m_penna_quote_traderscopio_sel = New Pen(Color.DarkBlue)
            If GLOB_ISTEMASCURO Then m_penna_quote_traderscopio_sel.Color = Color.LightBlue
            m_penna_quote_traderscopio_sel.Width = 2
            m_penna_quote_traderscopio_sel.DashStyle = DashStyle.Dot


            ' Volume histogram pen, 4 pixels wide, painted with the shared histogram brush.
            m_pennaTSIstVol = New Pen(BRUSHISTOGRAMMAVOLUMI, 4)
            'pennellino delle migliori quote alla punta
            m_pennaTSMIgliorePunta = New Pen(BTOptions.Colori.COLORECELLAMIGLIOREPUNTA)
            m_pennaTSMIgliorePunta.Width = 3

            m_pennaTSMIglioreBanca = New Pen(BTOptions.Colori.COLORECELLAMIGLIOREBANCA)
            m_pennaTSMIglioreBanca.Width = 3


            ' Built from the selected theme's foreground colour; AggiornaParametriCFG does not
            ' rebuild it, so it is created only here.
            m_pennatraguardoTS = New Pen(temaSelezionato.genericFG)
            m_pennatraguardoTS.Width = 1

        Catch ex As Exception
            ErrorMsg(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' Disposes each option-dependent pen before replacing it, so repeated calls do not keep old
    ''' GDI objects alive; the null checks let it run even before InitializeGraphicsResources.
    ''' </summary>
    Public Sub AggiornaParametriCFG()
        Try

            If m_pennaTSIstVol IsNot Nothing Then m_pennaTSIstVol.Dispose()
            m_pennaTSIstVol = New Pen(BRUSHISTOGRAMMAVOLUMI, 4)
            'pennellino delle migliori quote alla punta
            If m_pennaTSMIgliorePunta IsNot Nothing Then m_pennaTSMIgliorePunta.Dispose()
            m_pennaTSMIgliorePunta = New Pen(BTOptions.Colori.COLORECELLAMIGLIOREPUNTA)
            m_pennaTSMIgliorePunta.Width = 3

            If m_pennaTSMIglioreBanca IsNot Nothing Then m_pennaTSMIglioreBanca.Dispose()
            m_pennaTSMIglioreBanca = New Pen(BTOptions.Colori.COLORECELLAMIGLIOREBANCA)
            m_pennaTSMIglioreBanca.Width = 3

        Catch ex As Exception
            ErrorMsg(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try


    End Sub

    'rilascia tutte le risorse
    Private Sub ReleaseGraphicsResources()
        ' Disposes every font and pen created in InitializeGraphicsResources, each guarded against
        ' Nothing.
        Try

            If m_font7small IsNot Nothing Then m_font7small.Dispose()
            If m_font7bold IsNot Nothing Then m_font7bold.Dispose()

            If m_font8regular IsNot Nothing Then m_font8regular.Dispose()
            If m_font8bold IsNot Nothing Then m_font8bold.Dispose()

            If m_font9regular IsNot Nothing Then m_font9regular.Dispose()
            If m_font9bold IsNot Nothing Then m_font9bold.Dispose()

            If m_font10bold IsNot Nothing Then m_font10bold.Dispose()
            If m_font11bold IsNot Nothing Then m_font11bold.Dispose()

            If m_pennaTSIstVol IsNot Nothing Then m_pennaTSIstVol.Dispose()

            If m_pennaTSMIgliorePunta IsNot Nothing Then m_pennaTSMIgliorePunta.Dispose()

            If m_pennaTSMIglioreBanca IsNot Nothing Then m_pennaTSMIglioreBanca.Dispose()

            If m_pennatraguardoTS IsNot Nothing Then m_pennatraguardoTS.Dispose()

            If m_penna_quote_traderscopio IsNot Nothing Then m_penna_quote_traderscopio.Dispose()

            If m_penna_quote_traderscopio_sel IsNot Nothing Then m_penna_quote_traderscopio_sel.Dispose()

        Catch ex As Exception
            ErrorMsg(ex, System.Reflection.MethodBase.GetCurrentMethod)

        End Try
    End Sub

#End Region

#Region " FUNZIONI PER LO STRATEGY ANALYZER "

    ''' <summary>
    ''' Rebuilds the per-runner BACK/LAY signal flags for the bound market; does nothing until
    ''' SetMarketItem has set m_btmercato.
    ''' </summary>
    Public Sub verificaPresenzaSegnali()
        Try
            If m_btmercato Is Nothing Then Exit Sub

            GLOB_GestoreSegnali.ContaSegnaliValidiMercato(Me.m_btmercato.idMercato)

            ' Clears the flags first so that signals no longer valid disappear; the arrays are
            ' 1-based and sized by SetMarketItem.
            For i = 1 To Me.m_numero_runners
                m_segnale_presente_punta(i) = False
                m_segnale_presente_banca(i) = False
            Next

            ' Only valid signals for this market id are scanned; several signals on one runner
            ' simply leave its flag True.
            For Each mys As cl_Segnale In GLOB_GestoreSegnali.getListaSegnali.FindAll(Function(s) s.valido AndAlso (s.marketID = Me.m_btmercato.idMercato))
                For i = 1 To Me.m_numero_runners
                    ' The runner id goes through its string form to a Double so it can be compared
                    ' with the signal's id, e.g. 12345 becomes "12345" and then 12345.0.
                    If CDbl(Me.m_btmercato.BTRunner(i).selectionId.ToString) = mys.selectionID Then
                        ' Bet types other than "BACK" and "LAY" set no flag.
                        If mys.betType = "BACK" Then
                            m_segnale_presente_punta(i) = True
                        ElseIf mys.betType = "LAY" Then
                            m_segnale_presente_banca(i) = True
                        End If
                    End If
                Next
            Next

        Catch ex As Exception
            ErrorMsg(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub


#End Region

#Region " IMPOSTAZIONI ELEMENTI "

    ''' <summary>
    ''' Binds a market to the control; modotabellone selects the compact board layout with its extra
    ''' toolbar and a 30-pixel title area.
    ''' </summary>
    Public Sub SetMarketItem(ByRef btm As clsBTMercato, modotabellone As Boolean)

        Try


            Me.m_modotabellone = modotabellone

            TSB_Up.Visible = m_modotabellone
            TSB_Down.Visible = m_modotabellone
            TSB_Elimina.Visible = m_modotabellone
            TSL_InPlay.Visible = m_modotabellone
            TSB_ApriFrmMkt.Visible = m_modotabellone
            TS_BTN_Cashout.Visible = m_modotabellone
            TSB_ScommMulti.Visible = m_modotabellone
            ToolStrip1.Visible = m_modotabellone

            ' Multi-bet is enabled only while the market book status is OPEN.
            TSB_ScommMulti.Enabled = btm.btMarketbook.status = MarketStatus.OPEN

            TSL_Sport.Visible = m_modotabellone
            If m_modotabellone Then
                TSL_Sport.Image = getImageBySportId(btm.idSport)
                TSL_Sport.ImageAlign = ContentAlignment.MiddleCenter
                TSL_Sport.ToolTipText = getSportNameById(btm.idSport)
            End If

            If modotabellone Then
                SPAZIOTITOLO = 30

            Else
                SPAZIOTITOLO = 0


            End If


            m_btmercato = btm


            ' Runner count comes from the catalogue and sizes every per-runner array below.
            m_numero_runners = m_btmercato.btMarketcatalogue.runners.Count
            m_MarketType = m_btmercato.btMarketcatalogue.description.marketType

            m_numero_runners_AWLP = m_btmercato.numero_runners_AWLP

            ' Must be redimensioned before OrdinaRunners fills it, one slot more than the runner
            ' count because index 0 is unused.
            ReDim m_runnersinordine(m_numero_runners)

            OrdinaRunners()

            ' Event data is looked up only for sport id "1"; for other sports datievento keeps its
            ' previous value.
            If btm.idSport = "1" Then

                datievento = listaGaglEventiCalcio.Find(
                    Function(d) d.eventId = m_btmercato.idEvento And d.sportid = d.sportid)

            End If


            ' Fewer than 8 runners get 50-pixel rows, otherwise 36, e.g. 50 gives BORDOY_STRAT = 1
            ' + (50 - 20) / 2 = 16 and 36 gives 9.
            If m_numero_runners < 8 Then
                m_altezzariga_ts = 50
            Else
                m_altezzariga_ts = 36

            End If

            BORDOY_STRAT = CInt(1 + ((m_altezzariga_ts - LATOPULS - 2) / 2))

            ' Resized here and filled by verificaPresenzaSegnali at the end of this method.
            ReDim m_segnale_presente_punta(m_numero_runners)
            ReDim m_segnale_presente_banca(m_numero_runners)

            ' A closed market hides the in-play icon; otherwise the icon shows whether the market
            ' will go in play, and MKT_ingioco overrides it with the in-play image.
            If m_btmercato.btMarketbook.status = MarketStatus.CLOSED Then
                TSL_InPlay.Visible = False


            Else
                ' verifica se il mercato è dichiarato In play dal provider
                If m_btmercato.btMarketcatalogue.description.turnInPlayEnabled Then
                    TSL_InPlay.Image = My.Resources.RisorseBT._16_notinplay
                    TSL_InPlay.ToolTipText = My.Resources.RisorseBT.NON_IN_GIOCO
                Else
                    TSL_InPlay.Image = My.Resources.RisorseBT._16_notgoinginplay
                    TSL_InPlay.ToolTipText = My.Resources.RisorseBT.Non_Sarà_in_gioco
                End If

                ' porta a true quando il mercato ha iniziato a dare quotazioni
                If m_btmercato.MKT_ingioco Then
                    TSL_InPlay.Image = My.Resources.RisorseBT._16_inplay
                    TSL_InPlay.ToolTipText = My.Resources.RisorseBT.IN_GIOCO
                End If
            End If

            Dim indiceSalvato As Integer

            ' A non-numeric saved value makes CInt throw, which lands in the handler below.
            indiceSalvato = CInt(leggiChiaveINI(MKTCONFIGSECTION, "TraderscopeSortMode", "0"))
            If (indiceSalvato < CmbCrescDecrescTS.Items.Count) And (indiceSalvato >= 0) Then
                CmbCrescDecrescTS.SelectedIndex = leggiChiaveINI(MKTCONFIGSECTION, "TraderscopeSortMode", "0")
            Else
                CmbCrescDecrescTS.SelectedIndex = 0
            End If

            ' For sport id "7" and these market types, extra sort criteria are added when the
            ' first runner's metadata carries them; the Contains checks keep repeated calls from
            ' adding duplicates.
            If m_btmercato.idSport = "7" Then
                If (m_MarketType = "OTHER_PLACE") Or (m_MarketType = "WIN") Or (m_MarketType = "EACH_WAY") Then
                    If m_btmercato.btMarketcatalogue.runners(0).metadata.CLOTH_NUMBER IsNot Nothing AndAlso Not CmbOrdinaTS.Items.Contains(My.Resources.RisorseBT.Saddle_Cloth_Number) Then
                        CmbOrdinaTS.Items.Add(My.Resources.RisorseBT.Saddle_Cloth_Number)

                    End If
                    If m_btmercato.btMarketcatalogue.runners(0).metadata.STALL_DRAW IsNot Nothing AndAlso Not CmbOrdinaTS.Items.Contains(My.Resources.RisorseBT.Stall_Number) Then
                        CmbOrdinaTS.Items.Add(My.Resources.RisorseBT.Stall_Number)
                    End If
                End If

                TSL_RaceStatus.Visible = True
                TS_Sep_RaceStatus.Visible = True

            Else
                TSL_RaceStatus.Visible = False
                TS_Sep_RaceStatus.Visible = False

            End If

            ' The sort criterion is restored only after the extra items are added, so a saved
            ' index that points to one of them passes the range check.
            indiceSalvato = CInt(leggiChiaveINI(MKTCONFIGSECTION, "TraderscopeSortCrit", "0"))
            If (indiceSalvato < CmbOrdinaTS.Items.Count) And (indiceSalvato >= 0) Then
                CmbOrdinaTS.SelectedIndex = indiceSalvato
            Else
                CmbOrdinaTS.SelectedIndex = 0
            End If

            ' The race progress bar stays hidden until a timer tick with a valid race time shows
            ' it.
            myToolstripPB.Visible = False
            AggiornaParametriCFG()
            verificaPresenzaSegnali()

        Catch ex As Exception
            ErrorMsg(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
#End Region

#Region " IMPOSTAZIONI TALLY "

    'questo serve per l'ora (es 21:00)
    Private Sub m_btmercato_RaceTimerTick(ByRef sender As Object, racestop As Boolean, racestart As Boolean) Handles m_btmercato.RaceTimerTick
        ' Hides the race progress bar, its label and separator when the race stops or starts;
        ' otherwise shows them once and updates them on each tick.
        Try

            If racestop Then
                myToolstripPB.Visible = False
                TSL_PB.Visible = False

                TSSEP_PB.Visible = False

            ElseIf racestart Then
                myToolstripPB.Visible = False
                TSL_PB.Visible = False

                TSSEP_PB.Visible = False

            Else
                ' * L'ora della partita è valida e quindi visualizzo
                ' * scopro le progress bar e label corrispondenti
                If myToolstripPB.Visible = False Then
                    myToolstripPB.Visible = True
                    TSL_PB.Visible = True

                    TSSEP_PB.Visible = True
                End If

                ' RACE_percent is scaled by 100, e.g. 0.25 gives 25; a value outside the bar's
                ' range throws and is handled below.
                myToolstripPB.Value = CInt(m_btmercato.RACE_percent * 100)
                ' The colon is escaped because TimeSpan custom formats require it, e.g. 3 min 7 s
                ' shows as "03:07".
                TSL_PB.Text = m_btmercato.RACE_timeleft.ToString("mm\:ss")

            End If

        Catch ex As Exception
            ErrorMsg(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

#End Region


End Class
