#Region "Imports"

Imports System.IO
Imports System.Reflection

#End Region ' Imports

Partial Public Class frmMercato
    Inherits Form


#Region "Win API - PRIVATE"

#End Region

#Region "Form"

#Region "EVENTI di FORM Principali"

    ' ------------------------------------------------
    ' DRAWVALUE di LBLPercentualeBanca
    ' ------------------------------------------------
    Private Sub lblPercBanca_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles lblPercBanca.Paint

        Try

            ' DATI VARIABILI
            Const areaverdespessore As Double = 0.5
            ' The green area starts at half the number of winners (at least one) expressed as a
            ' percentage, and the bar is full at one and a half times that. With one winner the
            ' threshold is 50 and the full bar is 150; with two winners they are 100 and 300.
            Dim ammontareareaverde As Decimal = CType(CInt(Math.Max(m_btmercato.btMarketbook.numberOfWinners, 1) * 100) * areaverdespessore, Decimal)
            'PATTERN
            Dim MaxAreaverde As Decimal = CType(CInt(Math.Max(m_btmercato.btMarketbook.numberOfWinners, 1) * 100) * (areaverdespessore + 1), Decimal)
            ' The whole surface is cleared on every paint so a shorter green bar leaves no trace
            ' of the previous one.
            e.Graphics.Clear(Color.FromArgb(&HF4, &HF4, &HF4))

            ' Borders
            Dim prect As New Rectangle
            prect.X = 0
            prect.Y = 0
            ' One pixel is subtracted so the right and bottom edges of the border fall inside the
            ' label and are not clipped.
            prect.Width = CInt(sender.Width - 1)
            prect.Height = CInt(sender.Height - 1)
            e.Graphics.DrawRectangle(Pens.LightGray, prect)

            'WRITE
            If m_btmercato.PercPuntaNonCalcolabile Or m_btmercato.MKT_PercentualeBanca = -1 Then
                e.Graphics.DrawString(My.Resources.RisorseBT.Pos_Trading_B & ": " & My.Resources.RisorseBT.Non_Disp_Abbr, lblPercBanca.Font, Brushes.DarkGray, sender.ClientRectangle, GLOB_sf_centrato)
            Else
                'SFONDO AREA VERDE
                Dim areaverde As Rectangle
                ' Below the threshold no green fill is drawn, so only the grey background and the
                ' text show.
                If (m_btmercato.MKT_PercentualeBanca * 100) >= ammontareareaverde Then
                    areaverde.X = 2
                    areaverde.Y = 2
                    areaverde.Height = lblPercBanca.Height - 4
                    ' Bar width scales the excess over the threshold across the inner width and
                    ' stops at MaxAreaverde. With one winner and an 804-pixel label: a 100%
                    ' position gives 800 / (150 - 50) * (100 - 50) = 400 pixels, and 150% or more
                    ' fills all 800.
                    areaverde.Width = Convert.ToInt32((lblPercBanca.Width - 4) / (MaxAreaverde - ammontareareaverde) * (Math.Min(m_btmercato.MKT_PercentualeBanca * 100, MaxAreaverde) - ammontareareaverde))
                    e.Graphics.FillRectangle(BRUSHSFONDOBANCA, areaverde)
                End If

                'SCRIVO LA PERCENTUALE
                Dim mybrush As Brush
                ' This compares the raw fraction, not the percentage, against the winner count
                ' without the minimum of one. With one winner, 1.05 (105%) turns red. With zero
                ' winners any positive value is red.
                If m_btmercato.MKT_PercentualeBanca <= m_btmercato.btMarketbook.numberOfWinners Then mybrush = Brushes.Black Else mybrush = Brushes.Red
                e.Graphics.DrawString(My.Resources.RisorseBT.Pos_Trading_B & ": " & (m_btmercato.MKT_PercentualeBanca * 100).ToString("#0.0", BTNUMBERFORMAT) & "%", lblPercBanca.Font, mybrush, sender.ClientRectangle, GLOB_sf_centrato)

            End If


        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    ' ------------------------------------------------
    ' PL MAX MIN CALCOLATI DA CORE DI BTMERCATO
    ' ------------------------------------------------
    Private Sub m_btmercato_EventoVariatoPLMaxMin(ByRef sender As Object) Handles m_btmercato.EventoVariatoPLMaxMin
        scriviMaxPLMinPl()
    End Sub
    Private Sub scriviMaxPLMinPl()
        Try
            Dim vmin, vmax As Decimal
            vmin = m_btmercato.MKT_MinPL
            vmax = m_btmercato.MKT_MaxPL
            ' PLN
            If BTOptions.Generale.PLNETTO Then
                ' In net mode only profits are scaled by the commission multiplier; losses are
                ' shown unchanged.
                If vmin > 0 Then vmin *= m_btmercato.MoltiplicatoreCommissioni
                If vmax > 0 Then vmax *= m_btmercato.MoltiplicatoreCommissioni
            End If
            TSSL_PLMIN.Text = vmin.ToString("C2", BTNUMBERFORMAT)
            TSSL_PLMIN.ForeColor = getColorFromDecimal(vmin, False)
            TSSL_PLMAX.Text = vmax.ToString("C2", BTNUMBERFORMAT)
            TSSL_PLMAX.ForeColor = getColorFromDecimal(vmax, False)

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    ' ------------------------------------------------
    ' DROPDOWN DEI MARKET DELLE STRATEGIE
    ' ------------------------------------------------
    Private Sub TSDDB_Strategie_DropDownOpening(sender As Object, e As EventArgs) Handles TSDD_Strat1.DropDownOpening, TSDD_Strat2.DropDownOpening, TSDD_Strat3.DropDownOpening, TSDD_Strat4.DropDownOpening, TSDD_Strat5.DropDownOpening
        Try
            'ME TI AVVIO MENU PER ACQUISIRE INFO
            m_slot_menuaperto = CType(sender.tag, Integer)   'cosi determino l'indice 1-based del menu selezionato

            'RIPARTO DA ZERO
            If sender.DropDownItems IsNot Nothing Then sender.DropDownItems.Clear()

            ' STRATEGIES
            If Directory.Exists(GLOBAL_cartellafilescomuni & GLOB_STRATEGIES_FOLDER_NAME) = True Then
                Call CreaMenuCartellaStrategieFMKT(GLOBAL_cartellafilescomuni & GLOB_STRATEGIES_FOLDER_NAME, sender.DropDownItems, False)
            Else
                ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Warning_Monitor_Cartella_Strategie_Mancante, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
            End If
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ' ----------------------------------------------------------------
    ' VARIAZIONE NUMERO RUNNER ATTIVI ATTIVI DA STORICO. Cancello tutto
    ' ----------------------------------------------------------------
    Private Sub m_btmercato_VariazioneActiveRunners(ByRef sender As Object) Handles m_btmercato.VariazioneActiveRunners
        Try
            ' The grid is rebuilt before the ladders and the cases, because the runner set has
            ' changed and every view depends on it.
            Call InizializzaGriglia()
            Call RicreaLadders()
            AggiornaCasiSVSP(True)
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ' ----------------------------------------------------------------
    ' CHECK SP / WOM
    ' ----------------------------------------------------------------
    Private Sub chkSP_CheckedChanged(sender As Object, e As EventArgs) Handles chkSP.CheckedChanged

        Try
            If chkSP.Checked Then
                griglia.Columns(GRIGLIACOLONNAWOM).HeaderText = "SP"
                ' Only rows present now get the tooltip. Rows added afterwards keep whatever
                ' tooltip they are created with until the box is toggled again.
                For x = 1 To griglia.RowCount
                    griglia.Rows(x - 1).Cells(GRIGLIACOLONNAWOM).ToolTipText = "Starting Prices"
                Next x
            Else
                griglia.Columns(GRIGLIACOLONNAWOM).HeaderText = "WOM"
                For x = 1 To griglia.RowCount
                    griglia.Rows(x - 1).Cells(GRIGLIACOLONNAWOM).ToolTipText = "Weight Of Money"
                Next x
            End If

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    ' ----------------------------------------------------------------
    ' MKT ESCE DA IN GIOCO
    ' ----------------------------------------------------------------
    Private Sub m_btmercato_MKTEsceDaInGioco(ByRef sender As Object) Handles m_btmercato.MKTEsceDaInGioco
        Try
            TSLINPLAY.Image = My.Resources.RisorseBT._16_notinplay
            TSLINPLAY.ToolTipText = My.Resources.RisorseBT.NON_IN_GIOCO
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ' ----------------------------------------------------------------
    ' EVENTO BSP RECONCILED
    ' ----------------------------------------------------------------
    Private Sub m_btmercato_EventoBSP_Reconciled(ByRef sender As Object) Handles m_btmercato.EventoBSP_Reconciled
        Call CompilaLVOrdini(False)
    End Sub

    ' ----------------------------------------------------------------
    ' DRAWEVENT PER COLORARE LE COMBO
    ' ----------------------------------------------------------------
    Private Sub COMBO_DrawItem(sender As Object, e As DrawItemEventArgs) Handles cmbOrdinaGrid.DrawItem, CmbCrescDecresc.DrawItem
        BT_COMBO_DrawItem(sender, e)
    End Sub

    ' ----------------------------------------------------------------
    ' APPLICO I RENDERER AI MENU A CASCATA CUSTOM PER DARE RESIZING AL TOOLSTRIP
    ' Bug invisibile invocato da più parti di posticipare di un frame il paint del resizing
    ' https://developercommunity.visualstudio.com/content/problem/450613/visual-studio-201715-f5-debugging-winform-controt.html
    ' ----------------------------------------------------------------
    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        'DA UTILIZZARE PER FARLI FARE IL RESIZE SPEDITO
        ToolStrip1.Renderer = New clBTRender()
        ToolStrip_VM.Renderer = New clBTRender()
        ToolStripLVOrdini.Renderer = New clBTRender()
        StatusStrip1.Renderer = New clBTRender()
        TS_HiddenRunners.Renderer = New clBTRender()
        ContextMenuMode.Renderer = New clBTRender()
    End Sub

    ' ----------------------------------------------------------------
    ' EVENTO CAMBIO MODALITà SIMULAZIONE RESET
    ' ----------------------------------------------------------------
    Private Sub m_btmercato_EventoResetModoSimulazione(ByRef sender As Object) Handles m_btmercato.EventoResetModoSimulazione
        Try

            'SVUOTO I CONTI
            RiscriviLogMercato()
            'SCRIVO PL MAX MIN
            scriviMaxPLMinPl()

            'QUESTO ORDINE E' IMPORTATNTE PER NON SBARARE IN ERRORE DURANTE LA DISCONNESSIONE
            m_ExcelConnected = False
            ' Clearing the flag before dropping the references means anything testing
            ' m_ExcelConnected sees a disconnected state before the sheet and book become Nothing.
            TSB_Excel.Checked = False
            myExcelSheet = Nothing
            myExcelBook = Nothing

            ' A thin grey border is used outside simulation or when simulation details are off. A
            ' thicker orange border marks detailed simulation.
            Dim pennaPrecedente As Pen = m_penna_bordo
            If (ModoSIMULAZIONE = False) Or (NoSimulationDetails = True) Then
                m_penna_bordo = New Pen(Brushes.DarkGray, 1)
            Else
                m_penna_bordo = New Pen(Brushes.DarkOrange, 2)
            End If
            If pennaPrecedente IsNot Nothing Then pennaPrecedente.Dispose()

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    ' ----------------------------------------------------------------
    ' SHOWN SU ASSEGNAMENTO DEI PARENT FORMS (ho assegnato parent al form in assembly)
    ' Questo evento serve perchè certe cose vengono fatte
    ' dopo il dimensionamento dell'handle del form sullo schermo
    ' ----------------------------------------------------------------
    Private Sub frmMercato_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try
            'Mando in SHOWN QUI PER LE ETICHETTE NELLA GIUSTA POSIZIONE
            riposiziona_lblNomeEventoOrario()

            'FALSO SFONDO CON IMMAGINETTA
            If GLOB_ISTEMASCURO Then
                ' Only the list views on the visible tab are forced to redraw here. The others are
                ' redrawn through their SizeChanged handler when they are laid out.
                If TabControl1.SelectedTab Is TP_InAttesa Then
                    forzaRidisegnoOltreHeader(lvPending)
                ElseIf TabControl1.SelectedTab Is TP_Scommesse Then
                    forzaRidisegnoOltreHeader(lvOrdini)
                    forzaRidisegnoOltreHeader(LVCasi)
                ElseIf TabControl1.SelectedTab Is TP_LogEventi Then
                    forzaRidisegnoOltreHeader(lvLog)
                End If
            End If

            'FIXS DEL CAZZO BORDELLO DI TABBED NELLA FINESTRA Mercati (che mi porto dietro storico)
            SplitTrading.FixedPanel = FixedPanel.Panel2
            ' The trading area gets three quarters of the current height, so an 800-pixel split
            ' puts the splitter at 600. With Panel2 fixed, later resizes grow or shrink only the
            ' upper panel.
            SplitTrading.SplitterDistance = CInt((SplitTrading.Height / 4) * 3)
            ' The ladders keep the 570 px height of the ladder tab at its layout size, and so their price
            ' rows, scrolling when the tab is lower. Set once the handles exist: under Mono a ladder laid
            ' out before fits its lower panel only on a later change of its height.
            TableLayoutPanel_Ladders.AutoScrollMinSize = New Size(TableLayoutPanel_Ladders.AutoScrollMinSize.Width, 570)
            ' The ladder panel is scrolled back to its left edge so the first ladder is visible
            ' after the layout changes.
            TableLayoutPanel_Ladders.HorizontalScroll.Value = 0

        Catch ex As Exception

            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try

    End Sub

    ' ----------------------------------------------------------------
    ' RIDISEGNO DELLE LISTVIEW SU RESIZE
    ' ----------------------------------------------------------------
    Private Sub lvEventi_SizeChanged(sender As Object, e As EventArgs) Handles LVCasi.SizeChanged, lvLog.SizeChanged, lvPending.SizeChanged, lvOrdini.SizeChanged, lvQuoteEq.SizeChanged, lvStoredValues.SizeChanged
        'AFFINCHE IL MALEDETTO COLORE DELLA SELEZIONE TENGA IL RIGO SULL HEADER VA RIDISEGNATO ANCHE OLTRE
        'LO HEADER
        Try

            If GLOB_ISTEMASCURO Then
                'FALSO SFONDO CON IMMAGINETTA
                forzaRidisegnoOltreHeader(CType(sender, ListView))
            End If

        Catch ex As Exception

            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try
    End Sub

    ' ----------------------------------------------------------------
    ' Questo evento lo chiamerà la demo asincrona che
    ' MONITORA quando avvisare il player
    ' ----------------------------------------------------------------
    Private Sub m_btmercato_EventoSuonoStaPerIniziare(ByRef sender As Object) Handles m_btmercato.EventoSuonoStaPerIniziare
        Try
            'rischio di doppia invocazione dell'evento
            If (BTOptions.Suoni.Suono9_prossimoinizio_MKT) AndAlso (System.IO.File.Exists(BTOptions.Suoni.FileWav9.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni))) Then
                ' A sound already played for this event with the INI key inside the 3000 window is
                ' skipped. The call is recorded before playback starts, so a repeated event
                ' arriving during playback is caught by this check.
                If Not GiaSuonatoEvento(m_btmercato.idEvento, "INI", 3000) Then
                    'memorizzo che ha suonato per questo evento il suono PRE e ritorno altrimenti che per una dozzina di volte continua a ripetere il giro
                    Call addRegistroSuoni(m_btmercato.idEvento, "INI")
                    ' The same placeholder substitution is used for the existence test and for
                    ' playback, so both refer to the same file.
                    PlayWavAsync(BTOptions.Suoni.FileWav9.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni))
                End If
            End If
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

#End Region ' Eventi di FORM

#End Region

End Class
