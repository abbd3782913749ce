' Switches the single-bet form into cash-out mode for one runner of a market and lays out its
' controls for that mode. SetModoCashout is the entry point: it stores the market and the runner
' index, sets mode-specific visibility and positions, and only then calls SetLVCasi. SetLVCasi
' reads m_modocashout to decide the column set, so the flag must be set before that call.
' setlblSelezione and setlblicon then fill the selection label with the runner name, fitted to the
' label width, and an image chosen by sport and market.
Imports System.Reflection
Imports System.Windows.Forms

Partial Public Class frmScommessaSingola
    Inherits System.Windows.Forms.Form

    Private m_tipoquotaco As STRTG_tipoQuoteCashoutGlob 'tipo quota per il cashout provvisorio
    ''' <summary>
    ''' Number of runners in the market catalogue. It is the upper bound of the 1-based row loop in
    ''' SetLVCasi.
    ''' </summary>
    Private m_nrunners As Integer
    ''' <summary>
    ''' 1-based index into mybtmkt.BTRunner of the selection being cashed out. The label code uses
    ''' it to pick the home/away/draw image and the colour-table entry.
    ''' </summary>
    Private m_iBTR As Integer
    ''' <summary>
    ''' Position of the selected runner inside the market book's runner list, taken from the
    ''' runner's idB0SuMarketBook mapping.
    ''' </summary>
    Private m_idmktb As Integer




    ''' <summary>
    ''' Rebuilds the outcome list with one row per runner that is still active. Cash-out mode gives
    ''' 8 columns: the title plus 7 value columns. Normal mode gives 7 columns: the title, 5 value
    ''' columns and a trailing 30-pixel blank column. The subitem counts and bold indices below
    ''' depend on this layout.
    ''' </summary>
    Private Sub SetLVCasi()


        Try
            With LVCasi
                .Columns.Clear()

                Dim addlQuote As Integer
                If m_modocashout Then
                    ' Cash-out mode has two more value columns, so each is narrower (108 px
                    ' instead of 140) and the title shrinks from 230 to 180.
                    addlQuote = 3 * 36
                    .Columns.Add(My.Resources.RisorseBT.LVCASI_Col_Titolo_SV, 180)
                Else
                    .Columns.Add(My.Resources.RisorseBT.LVCASI_Col_Titolo_SV, 230)
                    addlQuote = 35 * 4
                End If
                .Columns.Add(My.Resources.RisorseBT.Prec_L_Tot, addlQuote)
                .Columns.Add(My.Resources.RisorseBT.Prec_N_Tot, addlQuote)
                If m_modocashout Then
                    .Columns.Add(My.Resources.RisorseBT.Prec_L_Sel, addlQuote)
                    .Columns.Add("Cash Out", addlQuote)
                Else
                    .Columns.Add(My.Resources.RisorseBT.Questa_Scommessa, addlQuote)
                End If

                If m_modocashout Then .Columns.Add(My.Resources.RisorseBT.Lordo_Selez, addlQuote)
                .Columns.Add(My.Resources.RisorseBT.Lordo_Totale, addlQuote)
                .Columns.Add(My.Resources.RisorseBT.Netto_Totale, addlQuote)
                If Not m_modocashout Then .Columns.Add("", 30)
                ' Right-aligns only the numeric columns: 1..7 in cash-out mode and 1..5 otherwise,
                ' so the blank 30-px column at index 6 keeps the default alignment.
                For i As Integer = 1 To CInt(IIf(m_modocashout, 7, 5))
                    .Columns(i).TextAlign = HorizontalAlignment.Right
                Next


                For i As Integer = 1 To m_nrunners
                    ' Catalogue and BTRunner are walked in catalogue order, but status lives in
                    ' the market book, so the runner's book position is looked up first.
                    Dim irunner As Integer = mybtmkt.BTRunner(i).idB0SuMarketBook

                    If mybtmkt.btMarketbook.runners(irunner).status <> RunnerStatus.REMOVED And mybtmkt.btMarketbook.runners(irunner).status <> RunnerStatus.HIDDEN Then
                        Dim impossibile As Boolean
                        ' impossibile stays False unless the market type is in the
                        ' impossible-results list and the option is enabled.
                        If mercati_ris_impossibili.Contains(mybtmkt.btMarketcatalogue.description.marketType) AndAlso BTOptions.Risultati.RisultatiImpossibili Then
                            ' The catalogue's runners list is zero-based, hence i - 1, while
                            ' BTRunner is indexed from 1.
                            impossibile = ERisultatoImpossibile(mybtmkt.idEvento, mybtmkt.btMarketcatalogue.runners(i - 1).runnerName, mybtmkt.btMarketcatalogue.description.marketType, i)
                        End If
                        Dim attuale As Boolean = ERisultatoAttuale(mybtmkt.idEvento, mybtmkt.btMarketcatalogue.runners(i - 1).runnerName, mybtmkt.btMarketcatalogue.description.marketType, i)
                        Dim sel As ListViewItem = .Items.Add(mybtmkt.BTRunner(i).selectionNameWH)
                        sel.UseItemStyleForSubItems = False
                        ' The row keeps the 1-based BTRunner index, not the book position.
                        sel.Tag = i
                        ' Adds one empty cell for every column after the title (7 or 6), so every
                        ' subitem index used below exists.
                        For c = 1 To CInt(IIf(m_modocashout, 7, 6))
                            sel.SubItems.Add("")

                            sel.SubItems(sel.SubItems.Count - 1).BackColor = temaSelezionato.listvwdarkerBG


                        Next
                        sel.SubItems(0).Font = New Font(sel.Font, FontStyle.Bold)
                        If impossibile Then sel.SubItems(0).Tag = "I"
                        ' Assigned after the "I" tag, so a row that is both current and impossible
                        ' ends up tagged "A".
                        If attuale Then sel.SubItems(0).Tag = "A"

                        ' Bolds Netto_Totale (7 in cash-out mode, 5 otherwise) and the main result
                        ' column: "Cash Out" at 4, or Questa_Scommessa at 3.
                        sel.SubItems(IIf(m_modocashout, 7, 5)).Font = New Font(sel.Font, FontStyle.Bold)
                        sel.SubItems(IIf(m_modocashout, 4, 3)).Font = New Font(sel.Font, FontStyle.Bold)


                    End If
                Next i

            End With
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            LogError(ex, metodo)
        End Try
    End Sub

    ''' <summary>
    ''' mymkt is the market, iBTR the 1-based runner index, and tipoquota seeds the live-quote
    ''' combo. daclicksuladder = True leaves the live-quote checkboxes as they are; otherwise they
    ''' are loaded from the options. The mode flag is set before SetLVCasi runs. In non-DEBUG builds
    ''' an exception is caught and swallowed, leaving the form partly configured.
    ''' </summary>
    Public Sub SetModoCashout(ByRef mymkt As clsBTMercato, iBTR As Integer, daclicksuladder As Boolean, tipoquota As STRTG_tipoQuoteCashoutGlob)
        Try
            mybtmkt = mymkt

            m_iBTR = iBTR
            m_nrunners = mybtmkt.btMarketcatalogue.runners.Count
            m_idmktb = mybtmkt.BTRunner(m_iBTR).idB0SuMarketBook
            'titolo nomeevento
            lblNomeEvento.Text = mybtmkt.getTitoloMercato(False)
            If mybtmkt.btMarketbook.numberOfWinners > 1 Then
                With lblNomeEvento
                    .Text &= " [" & String.Format(My.Resources.RisorseBT.Vincitori_N, mybtmkt.btMarketbook.numberOfWinners.ToString) & "]"
                End With
            End If

            'quota 50
            Btn50.Visible = True
            ' Maps the quote type to the combo order 0..3. A value outside these four cases leaves
            ' the current selection unchanged.
            Select Case tipoquota
                Case STRTG_tipoQuoteCashoutGlob.quotadisponibile
                    CmbTipoQuotaLive.SelectedIndex = 0
                Case STRTG_tipoQuoteCashoutGlob.quotadisponibilepiumeno1
                    CmbTipoQuotaLive.SelectedIndex = 1
                Case STRTG_tipoQuoteCashoutGlob.davantialbook
                    CmbTipoQuotaLive.SelectedIndex = 2
                Case STRTG_tipoQuoteCashoutGlob.piuredditizia
                    CmbTipoQuotaLive.SelectedIndex = 3
            End Select

            ' The provisional cash-out quote type comes from global options, not from the
            ' tipoquota parameter.
            m_tipoquotaco = BTOptions.CashOut.TipoQuotaCashout

            fillUPDownQuote(UDQuota1, mybtmkt.RigaLadderMax = 349)
            fillUPDownQuote(UDQuota2, mybtmkt.RigaLadderMax = 349)

            lblVince.Text = mybtmkt.BTRunner(m_iBTR).selectionNameWH & " " & My.Resources.RisorseBT.vince
            lblPerde.Text = mybtmkt.BTRunner(m_iBTR).selectionNameWH & " " & My.Resources.RisorseBT.perde
            m_modocashout = True


            CmbStakeTipo1.Visible = False
            CmbStakeTipo2.Visible = False
            GBTipoScommessa.Visible = False
            ' Group boxes are stacked 20 px apart below the selection label after the bet-type
            ' group is hidden.
            GBParametri.Top = lblSelezione.Top + lblSelezione.Height + 20
            GBParametri.Height = 80
            GBPersistenza.Top = GBParametri.Top + GBParametri.Height + 20
            GBCashoutAv.Top = GBPersistenza.Top + GBPersistenza.Height + 20
            ' Double-line Asian handicap markets hide the outcome list and show only the
            ' disclaimer.
            If mybtmkt.btMarketcatalogue.description.bettingType = "ASIAN_HANDICAP_DOUBLE_LINE" Then
                LVCasi.Visible = False
                lblWarning.Text = My.Resources.RisorseBT.Disclaimer_Asian_Handicap()

                lblWarning.Visible = True
            ElseIf mybtmkt.btMarketbook.numberOfWinners > 1 Then
                lblWarning.Text = My.Resources.RisorseBT.Disclaimer_Multiple_Winners()
                lblWarning.Visible = True
                LVCasi.Top = GBCashoutAv.Top + GBCashoutAv.Height + 20
                ' With several winners the list stops 10 px above the warning label; otherwise it
                ' stops 10 px above the cancel button.
                LVCasi.Height = lblWarning.Top - LVCasi.Top - 10
            Else
                LVCasi.Top = GBCashoutAv.Top + GBCashoutAv.Height + 20
                LVCasi.Height = BtnAnnulla.Top - LVCasi.Top - 10
                lblWarning.Visible = False
            End If

            chkCancellaScommesse.Top = GBPersistenza.Top + 20
            SetLVCasi()
            If Not daclicksuladder Then
                ChkQuoteLive1.Checked = BTOptions.CashOut.QuoteLiveCashout
                ChkQuoteLive2.Checked = BTOptions.CashOut.QuoteLiveCashout
            End If
            ' Closed and suspended markets switch the form into their states after the list is
            ' built.
            If mybtmkt.btMarketbook.status = MarketStatus.CLOSED Then
                SetChiuso()
            ElseIf mybtmkt.btMarketbook.status = MarketStatus.SUSPENDED Then
                SetSospeso()
            End If



            chkFOKIst.Visible = False
            ' The help namespace is a decrypted value chosen by the trader mode and then by
            ' jurisdiction. Jurisdictions other than IT, ES and COM leave it unchanged.
            If MODOXTRADER = True Then
                HelpProvider1.HelpNamespace = AESD("v6IR67HAffAVbvwuK34S6r==3kgGFy2Q+tmnyNZNhfI0GGCQdfOgMTfUBT+TCRoGcK09N/owwmcZRMjT8QZy1ROeGz9w7TO2C75YNsEDRPyJtFjSdcNTiGCn28nP49oTGWmNGdoW07gaACKLJH0ZsaPboq7V24wmERfVkIJli1fDVP==", API_KEY)
            Else
                If ExchangeJurisdiction = "IT" Then
                    HelpProvider1.HelpNamespace = AESD("yQsgwM7EATGAxVrx631kVc==0Dmji51gD0UTBWnUile0cOu7n1u01b7iZoLIxrCyZUjXZJcCvL40KEjV+yD0icdZqLDTJH46NzbTJyyZPzspoYhL3uPdJTmDRD3R4ACQ+tgaYxerJVOyrBKwK2Ihiy7QEH7riKw0cs66okfEkqmAHt==", API_KEY)
                ElseIf ExchangeJurisdiction = "ES" Then
                    HelpProvider1.HelpNamespace = AESD("xvXwtep/X0NoNBA46m0emp==P45fJAEr0XgtH894PUKOQlcbmgvz9nZcUjKKJhNY6KE0Xq4ywai4BYRaUbstsT+jvfpcMOmvC6OCog4VUhY4J7SqWcIWVimlf4lbU/PhHSVGnwXjCHI3Mxi4zRKgGAVFQqXywKVNWcTdkmOwGc4gzC==", API_KEY)
                ElseIf ExchangeJurisdiction = "COM" Then
                    HelpProvider1.HelpNamespace = AESD("oVl1R15ekgWA6U4vgwaHqs==/k0dAvdIhr2Zot/YwCx4ucXN73sKZ+KhgPsE01dttmCvhUJGm6NsjLbEMi96Pc+f2v60lp5vy2efpM9XJhFz4r4imKcW6q1UTRQa39IrqoW84lkAuZmSaZfCnP94alYT8Kb22bf0RIW7QCfpjqtR7f==", API_KEY)
                End If


            End If
            setlblSelezione()
            ' Places the quote-type combo 5 px right of the first live-quote checkbox and 3 px
            ' higher. It runs after setlblSelezione.
            CmbTipoQuotaLive.Top = ChkQuoteLive1.Top - 3
            CmbTipoQuotaLive.Left = ChkQuoteLive1.Left + ChkQuoteLive1.Width + 5
        Catch ex As Exception
            Const FORMAT_ERRORE As String = "{0}.{1}({2})"
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Dim messaggio As String = String.Format(FORMAT_ERRORE, metodo.ReflectedType.FullName,
                                          metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            #If DEBUG Then
            MessageBox.Show(messaggio)
            Throw
            #End If
        End Try
    End Sub

    ''' <summary>
    ''' Sets the label text and shrinks its font to fit. It then chooses the image: bib or colour
    ''' for sport "7", team images for sport "1" match-odds and half-time markets, otherwise a
    ''' colour swatch. The method exits early when the runner has no name.
    ''' </summary>
    Private Sub setlblSelezione()

        Try
            If mybtmkt.BTRunner(m_iBTR).selectionNameWH Is Nothing Then Exit Sub
            lblSelezione.BackColor = temaSelezionato.listvwlighterBG
            lblSelezione.Text = mybtmkt.BTRunner(m_iBTR).selectionNameWH
            Dim ratio As Decimal


            ' The ratio is the label width over the measured text width. For example, with a
            ' 150-px label, 200-px text and a 12-pt font, the ratio is 0.75 and the font becomes
            ' Floor(9.0) = 9 pt. Text that already fits (ratio ≥ 1) keeps its font.
            ratio = lblSelezione.Width / TextRenderer.MeasureText(lblSelezione.Text,
                            lblSelezione.Font).Width
            If ratio < 1 Then

                Dim emSize As Integer = CType(Math.Floor(CType(lblSelezione.Font.Size * ratio, Single)), Integer)
                lblSelezione.Font = New Font(lblSelezione.Font.FontFamily, emSize)


            End If


            If mybtmkt.idSport = "7" Then


                ' Image priority: the runner's bib image scaled to 24x24, then the runner's
                ' background brush colour, then the fixed colour table, which is used only for
                ' indices up to 45.
                If Not (mybtmkt.pettorine Is Nothing) AndAlso Not (mybtmkt.pettorine(m_iBTR) Is Nothing) Then
                    lblSelezione.Image = New Bitmap(mybtmkt.pettorine(m_iBTR), New Size(24, 24))
                    lblSelezione.ImageAlign = ContentAlignment.MiddleRight
                    lblSelezione.TextAlign = ContentAlignment.MiddleCenter
                ElseIf Not mybtmkt.BTRunner(m_iBTR).SCN_Sfondo Is Nothing Then
                    ' SCN_Sfondo is cast to SolidBrush, so only a solid brush yields a colour
                    ' here.
                    setlblicon(CType(mybtmkt.BTRunner(m_iBTR).SCN_Sfondo, SolidBrush).Color)

                ElseIf m_iBTR <= 45 Then
                    setlblicon(BTOptions.Colori.ColoriSel(m_iBTR))
                End If
            ElseIf mybtmkt.idSport = "1" AndAlso (mybtmkt.btMarketcatalogue.description.marketType = "MATCH_ODDS" Or mybtmkt.btMarketcatalogue.description.marketType = "HALF_TIME") Then
                ' Looks up cached images for the event by event id and sport "1".
                Dim geve As clGaglEventoCalcio = listaGaglEventiCalcio.Find(Function(d) d.eventId = mybtmkt.idEvento And d.sportid = "1")

                If Not geve Is Nothing Then

                    ' Runner 1 uses the home image and runner 2 the away image, each scaled to
                    ' 32x32. Runner 3 uses a fixed icon whose variant depends on the dark theme.
                    ' If the event has no cached entry, the label gets no image.
                    If Not geve.imagehome Is Nothing AndAlso m_iBTR = 1 Then
                        lblSelezione.Image = New Bitmap(geve.imagehome, New Size(32, 32))
                        lblSelezione.ImageAlign = ContentAlignment.MiddleCenter
                        lblSelezione.TextAlign = ContentAlignment.MiddleRight
                    ElseIf Not geve.imageaway Is Nothing AndAlso m_iBTR = 2 Then
                        lblSelezione.Image = New Bitmap(geve.imageaway, New Size(32, 32))
                        lblSelezione.ImageAlign = ContentAlignment.MiddleCenter
                        lblSelezione.TextAlign = ContentAlignment.MiddleRight
                    ElseIf m_iBTR = 3 Then
                        If GLOB_ISTEMASCURO Then
                            lblSelezione.Image = My.Resources.RisorseBT._24_x_white
                        Else
                            lblSelezione.Image = My.Resources.RisorseBT._24_x
                        End If
                        lblSelezione.ImageAlign = ContentAlignment.MiddleCenter
                        lblSelezione.TextAlign = ContentAlignment.MiddleRight
                    End If

                End If
            ElseIf m_iBTR <= 45 Then
                setlblicon(BTOptions.Colori.ColoriSel(m_iBTR))

            End If
        Catch ex As Exception
            Const FORMAT_ERRORE As String = "{0}.{1}({2})"
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Dim messaggio As String = String.Format(FORMAT_ERRORE, metodo.ReflectedType.FullName,
                                          metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

            #If DEBUG Then
            MessageBox.Show(messaggio)
            Throw
            #End If

        End Try

    End Sub

    ''' <summary>
    ''' Draws a 24x24 swatch filled with the given colour and a black border, and sets it as the
    ''' selection label's image with the text above it. The graphics and brush are disposed here,
    ''' but the bitmap is handed to the label.
    ''' </summary>
    Private Sub setlblicon(ByVal colore As Color)
        Try
            Dim bm As New Bitmap(24, 24) 'larghezza e altezza
            Using g As Graphics = Graphics.FromImage(bm), br As New SolidBrush(colore)
                g.FillRectangle(br, 0, 0, bm.Width, bm.Height)

                ' The border is drawn to width-1 and height-1 so its right and bottom edges fall
                ' inside the 24-pixel bitmap.
                g.DrawRectangle(Pens.Black, 0, 0, bm.Width - 1, bm.Height - 1) 'bordi
            End Using


            lblSelezione.Image = bm

            lblSelezione.ImageAlign = ContentAlignment.BottomCenter
            lblSelezione.TextAlign = ContentAlignment.TopCenter

        Catch ex As Exception
            Const FORMAT_ERRORE As String = "{0}.{1}({2})"
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Dim messaggio As String = String.Format(FORMAT_ERRORE, metodo.ReflectedType.FullName,
                                          metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

            #If DEBUG Then
            MessageBox.Show(messaggio)
            Throw
            #End If
        End Try
    End Sub


End Class
