' Shows one market's live state in a small window: title, event, start time, status, in-play flag,
' race status or score, time label, cash-out button, min/max P&L and back/lay percentages. setmkt
' must be called first, because it binds the market, the owning frmMercato and the results
' receiver. After that, the market's events and the receiver's results event make small
' incremental updates to the labels. The click handlers also rely on the owning form reference
' that only setmkt sets. Closing is intercepted, so the window is only hidden and keeps its
' bindings for the next time it is shown.
Imports System.ComponentModel
Imports BetfairESAClient
Imports BetfairESAClientCore.Entities

Public Class frmMKTTime

    ''' <summary>
    ''' Owning market form; it supplies the football score and receives cash-out clicks and
    ''' bring-to-front requests.
    ''' </summary>
    Private RIF_FMKT As frmMercato
    ''' <summary>
    ''' Being WithEvents, assigning a new market in setmkt moves all Handles m_mercato handlers onto
    ''' that market.
    ''' </summary>
    Private WithEvents m_mercato As clsBTMercato
    ''' <summary>
    ''' Only RisultatiVariati is handled; its handler ignores the sport id and refreshes this
    ''' market's score on any change.
    ''' </summary>
    Private WithEvents m_ricevitore As cl_ricevitoreRIS

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If GLOB_ISTEMASCURO Then
            ' Dark theme: darkens the title bar and recolours every control before the option
            ' colours below are applied on top.
            UseImmersiveDarkMode(Handle, True)
            ApplicaSchemaColori(Me, Controls)
        End If

        lblPercPunta.BackColor = BTOptions.Colori.COLORESFONDOPUNTA
        lblPercBanca.BackColor = BTOptions.Colori.COLORESFONDOBANCA

        ' Foregrounds are computed after the backgrounds are set, so each text colour contrasts
        ' with its label's background.
        lblPercBanca.ForeColor = IdealTextColor(lblPercBanca.BackColor)
        lblPercPunta.ForeColor = IdealTextColor(lblPercPunta.BackColor)

        If GLOB_ISTEMASCURO Then
            ' Animated gear shown by lblincorso while bets are in progress; see the book-processed
            ' handler.
            lblincorso.Image = My.Resources.RisorseBT._24_gear_ani_white
        Else
            lblincorso.Image = My.Resources.RisorseBT._24_gear_ani_black
        End If

    End Sub

    ''' <summary>
    ''' Fills every label once from the current catalogue and book. Any exception is swallowed, so a
    ''' failure partway leaves the remaining labels at their designer defaults.
    ''' </summary>
    Public Sub setmkt(ByRef mkt As clsBTMercato, ByRef ricevitore As cl_ricevitoreRIS, ByRef fmkt As frmMercato)
        Try

            m_mercato = mkt 'assegno il mercato
            RIF_FMKT = fmkt 'assegno il riferimento al form
            m_ricevitore = ricevitore


            ' Title fallback order is competition name, then venue, then event name; a market with
            ' no competition but a venue shows the venue.
            If m_mercato.btMarketcatalogue.competition IsNot Nothing Then
                Text = m_mercato.btMarketcatalogue.competition.name
            Else

                If m_mercato.btMarketcatalogue.event.venue IsNot Nothing Then
                    Text = m_mercato.btMarketcatalogue.event.venue
                Else
                    Text = m_mercato.btMarketcatalogue.event.name
                End If

            End If


            If m_mercato.MKT_ingioco Then
                lblingioco.Text = My.Resources.RisorseBT.IN_GIOCO
                lblingioco.ForeColor = temaSelezionato.testoLVverde
            Else
                lblingioco.Text = My.Resources.RisorseBT.NON_IN_GIOCO
                lblingioco.ForeColor = temaSelezionato.labelFG
            End If

            ' The in-play label is hidden for a closed market, as the closed handler also does.
            lblingioco.Visible = If(m_mercato.btMarketbook.status = MarketStatus.CLOSED, False, True)


            lblnomeevento.Text = m_mercato.btMarketcatalogue.event.name

            If GLOB_ISTEMASCURO Then
                lblnomeevento.ForeColor = Color.LightBlue
            Else
                lblnomeevento.ForeColor = Color.DarkBlue
            End If


            lblnomeevento.Visible = True


            ' Start time is converted to local time and formatted with the full date/short time
            ' pattern "f".
            lblDate.Text = m_mercato.btMarketcatalogue.marketStartTime.ToLocalTime.ToString("f", BTDATEFORMAT)
            lblDate.Image = getImageBySportId(m_mercato.idSport)
            lblDate.ImageAlign = ContentAlignment.MiddleLeft
            lblDate.Visible = True

            lblNomeMkt.Text = m_mercato.btMarketcatalogue.marketName
            lblNomeMkt.Visible = True


            ' OPEN keeps the designer colours; a status not listed leaves the label text
            ' unchanged.
            Select Case m_mercato.btMarketbook.status
                Case MarketStatus.OPEN
                    lblStatus.Text = My.Resources.RisorseBT.STATO_MERCATO_APERTO
                Case MarketStatus.SUSPENDED
                    lblStatus.Text = My.Resources.RisorseBT.STATO_MERCATO_SOSPESO
                    lblStatus.BackColor = BTOptions.Colori.COLOREMERCATOSOSPESO
                    lblStatus.ForeColor = IdealTextColor(BTOptions.Colori.COLOREMERCATOSOSPESO)
                Case MarketStatus.CLOSED
                    lblStatus.Text = My.Resources.RisorseBT.STATO_MERCATO_CHIUSO
                    lblStatus.BackColor = BTOptions.Colori.COLOREMERCATOCHIUSO
                    lblStatus.ForeColor = IdealTextColor(BTOptions.Colori.COLOREMERCATOCHIUSO)
            End Select
            lblStatus.Visible = True

            ' Colours the cash-out button according to whether automatic cash-out is on.
            VariatoStatoCOutAuto()


            'aggiorno il risultato
            If m_mercato.idSport = "7" Or m_mercato.idSport = "4339" Then 'ippica e cani

                ' Same mapping as in m_mercato_RaceStatusChanged; keep both in step when changing
                ' colours or texts.
                If m_mercato.MKT_RaceStatus = RaceStatus.DATA_UNAVAILABLE Then
                    lblRaceRis.Text = "Status N.A."
                    lblRaceRis.BackColor = Color.LightGray
                    lblRaceRis.ForeColor = IdealTextColor(lblRaceRis.BackColor)
                Else
                    Select Case m_mercato.MKT_RaceStatus
                        Case RaceStatus.OFF
                            lblRaceRis.BackColor = Color.LightGreen
                            lblRaceRis.ForeColor = IdealTextColor(lblRaceRis.BackColor)
                        Case RaceStatus.FINALRESULT
                            lblRaceRis.BackColor = Color.Gray
                            lblRaceRis.ForeColor = IdealTextColor(lblRaceRis.BackColor)
                        Case Else
                            lblRaceRis.BackColor = Color.LightGray
                            lblRaceRis.ForeColor = IdealTextColor(lblRaceRis.BackColor)
                    End Select

                    lblRaceRis.Text = CStr(m_mercato.MKT_RaceStatus.ToString)
                End If

            ElseIf m_mercato.idSport = "1" Then 'risultato calcio
                If RIF_FMKT.risCalcio IsNot Nothing Then
                    ' The match state is followed by " | " only when it is non-empty; a state "HT"
                    ' with score "1-0" gives "HT | 1-0", and an empty state gives just "1-0".
                    lblRaceRis.Text = RIF_FMKT.risCalcio.StatoPartita & IIf(RIF_FMKT.risCalcio.StatoPartita.Length > 0, " | ", "") & RIF_FMKT.risCalcio.GetRisultato
                Else
                    lblRaceRis.Text = ""
                End If
            ElseIf m_mercato.idSport = "7522" Then ''risultato basket
                ''aggiorno il ris. del basket
                Dim risTB As BFTennisResult = getTBResultsByEventID(m_mercato.idEvento)
                If risTB IsNot Nothing Then
                    ' Basketball passes the home and away names to the formatter; tennis below
                    ' passes empty strings.
                    lblRaceRis.Text = getTennisBasketRis(risTB, m_mercato.NomeHome, m_mercato.NomeAway)
                Else
                    lblRaceRis.Text = ""
                End If
            ElseIf m_mercato.idSport = "2" Then ''risultato tennis
                Dim risTB As BFTennisResult = getTBResultsByEventID(m_mercato.idEvento)
                If risTB IsNot Nothing Then
                    lblRaceRis.Text = getTennisBasketRis(risTB, "", "")
                Else
                    lblRaceRis.Text = ""
                End If
            Else
                lblRaceRis.Text = ""
            End If
            lblRaceRis.Visible = True

            lbltime.Visible = True


            ' Percentages stay blank until the first processed book fills them.
            lblPercPunta.Text = ""
            lblPercBanca.Text = ""
            lblPercPunta.Visible = True
            lblPercBanca.Visible = True

            ' Repeats the score branch above; for race sports it changes nothing, so the race
            ' status text survives.
            AggRisultati()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs after each processed book and refreshes the time label, cash-out button, min/max
    ''' P&amp;L, the in-progress icon and the percentages.
    ''' </summary>
    Private Sub m_mercato_ElaboratoBook(ByRef sender As Object) Handles m_mercato.ElaboratoBook
        With lbltime
            If m_mercato.TIMELABEL_testotempo <> .Text Then
                .Text = m_mercato.TIMELABEL_testotempo
                ' Only when the text changed and no longer fits the label width is the font
                ' replaced with a 16-pt bold face of the same family.
                If TextRenderer.MeasureText(m_mercato.TIMELABEL_testotempo, .Font).Width > .Width Then
                    .Font = New Font(.Font.FontFamily, 16, FontStyle.Bold)
                End If
            End If

            If m_mercato.TIMELABEL_colore <> .ForeColor Then
                .ForeColor = m_mercato.TIMELABEL_colore
            End If

        End With

        ' The button shows only when a total cash-out is available and the market is OPEN.
        Button1.Visible = m_mercato.MKT_cashoutTOT_disponibile And m_mercato.btMarketbook.status = MarketStatus.OPEN
        If m_mercato.MKT_cashoutTOT_disponibile Then

            If m_mercato.MKT_cashoutTOT > 0 Then
                ' With net P&L enabled, only positive amounts are scaled by the commission
                ' multiplier. With a multiplier of 0.95, 10.00 shows as 9.50, while -10.00 shows
                ' unchanged.
                If BTOptions.Generale.PLNETTO Then
                    Button1.Text = (m_mercato.MKT_cashoutTOT * m_mercato.MoltiplicatoreCommissioni).ToString("C2", BTNUMBERFORMAT)
                Else
                    Button1.Text = (m_mercato.MKT_cashoutTOT).ToString("C2", BTNUMBERFORMAT)
                End If
            ElseIf m_mercato.MKT_cashoutTOT <= 0 Then
                Button1.Text = (m_mercato.MKT_cashoutTOT).ToString("C2", BTNUMBERFORMAT)
            End If

            ' The colour comes from the raw value; scaling never changes its sign, so the colour
            ' matches the shown amount.
            Button1.ForeColor = getColorFromDecimal(m_mercato.MKT_cashoutTOT, True)

        End If


        'calcolo pl min e max
        If m_mercato.BTRunner(0).NroScAbbinateTotalmente + m_mercato.BTRunner(0).NroScAbbinateParzialmente > 0 Then
            'almeno una scommessa abbinata
            If m_mercato.btMarketbook.status <> MarketStatus.CLOSED Then

                Dim MIN As Decimal = m_mercato.MKT_MinPL
                Dim MAX As Decimal = m_mercato.MKT_MaxPL
                If BTOptions.Generale.PLNETTO Then
                    ' Same net rule as the cash-out button: only profits are reduced by the
                    ' multiplier.
                    If MIN > 0 Then MIN *= m_mercato.MoltiplicatoreCommissioni
                    If MAX > 0 Then MAX *= m_mercato.MoltiplicatoreCommissioni
                End If

                lblmin.Text = MIN.ToString("C2", BTNUMBERFORMAT)
                lblmax.Text = MAX.ToString("C2", BTNUMBERFORMAT)
                lblmin.ForeColor = getColorFromDecimal(m_mercato.MKT_MinPL, False)
                lblmax.ForeColor = getColorFromDecimal(m_mercato.MKT_MaxPL, False)
                lblmin.Visible = True
                lblmax.Visible = True
            End If
        End If

        If m_mercato.btMarketbook.status = MarketStatus.OPEN Then
            ' The gear is visible only on an OPEN market with at least one bet in progress.
            lblincorso.Visible = m_mercato.ListaIBTRScommesseInCorso.Count > 0
        Else
            lblincorso.Visible = False
        End If


        ' A "not computable" flag or the value -1 shows the short "not available" text. Otherwise
        ' the fraction is shown ×100 with one decimal, so 1.0234 gives "102.3%".
        If m_mercato.PercPuntaNonCalcolabile Or m_mercato.MKT_PercentualePunta = -1 Then
            lblPercPunta.Text = My.Resources.RisorseBT.Non_Disp_Abbr
        Else
            lblPercPunta.Text = (m_mercato.MKT_PercentualePunta * 100).ToString("#0.0", BTNUMBERFORMAT) & "%"
        End If

        If m_mercato.PercBancaNonCalcolabile Or m_mercato.MKT_PercentualeBanca = -1 Then
            lblPercBanca.Text = My.Resources.RisorseBT.Non_Disp_Abbr
        Else
            lblPercBanca.Text = (m_mercato.MKT_PercentualeBanca * 100).ToString("#0.0", BTNUMBERFORMAT) & "%"
        End If

    End Sub

    ''' <summary>
    ''' Suspension hides the cash-out button; the next processed book shows it again only once the
    ''' market is OPEN.
    ''' </summary>
    Private Sub m_mercato_DivieneSospeso(ByRef sender As Object, ByVal dastatoprecedente As Boolean) Handles m_mercato.DivieneSospeso
        lblStatus.Text = My.Resources.RisorseBT.STATO_MERCATO_SOSPESO
        lblStatus.BackColor = BTOptions.Colori.COLOREMERCATOSOSPESO
        lblStatus.ForeColor = IdealTextColor(BTOptions.Colori.COLOREMERCATOSOSPESO)
        Button1.Visible = False
    End Sub

    ''' <summary>
    ''' Reopening restores the theme colours; the cash-out button's visibility is left to the next
    ''' processed book.
    ''' </summary>
    Private Sub m_mercato_DivieneAperto(ByRef sender As Object, ByVal dastatoprecedente As Boolean) Handles m_mercato.DivieneAperto
        lblStatus.Text = My.Resources.RisorseBT.STATO_MERCATO_APERTO
        lblStatus.BackColor = temaSelezionato.labelBG
        lblStatus.ForeColor = temaSelezionato.labelFG
    End Sub

    ''' <summary>
    ''' Cancelling the close and hiding keeps this instance and its event bindings alive for reuse.
    ''' </summary>
    Private Sub frmMKTTime_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        e.Cancel = True
        Hide()
    End Sub

    ''' <summary>
    ''' Closing hides the cash-out button, min/max and the in-play label; they return only through
    ''' later updates.
    ''' </summary>
    Private Sub m_mercato_DivieneChiuso(ByRef sender As Object, ByVal dastatoprecedente As Boolean) Handles m_mercato.DivieneChiuso
        lblStatus.Text = My.Resources.RisorseBT.STATO_MERCATO_CHIUSO
        lblStatus.BackColor = BTOptions.Colori.COLOREMERCATOCHIUSO
        lblStatus.ForeColor = IdealTextColor(BTOptions.Colori.COLOREMERCATOCHIUSO)
        Dim ChiusoPL As Decimal = m_mercato.MKT_Chiuso_PL_Lordo

        If BTOptions.Generale.PLNETTO Then
            If ChiusoPL > 0 Then ChiusoPL *= m_mercato.MoltiplicatoreCommissioni
        End If

        Button1.Visible = False
        lblmin.Visible = False
        lblmax.Visible = False
        lblingioco.Visible = False
    End Sub

    ''' <summary>
    ''' Uses MouseDown so both buttons are handled: left calls ClickCashOutSX and right calls
    ''' ClickCashOutDX on the owning form, and other buttons do nothing.
    ''' </summary>
    Private Sub Button1_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Button1.MouseDown
        If e.Button = MouseButtons.Left Then
            RIF_FMKT.ClickCashOutSX()
        ElseIf e.Button = MouseButtons.Right Then
            RIF_FMKT.ClickCashOutDX()
        End If
    End Sub


    ''' <summary>
    ''' Draws a 1-pixel light-gray border around the client area; any drawing exception is
    ''' swallowed.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)

        Try
            MyBase.OnPaintBackground(e)

            ' Width and height are reduced by 1 because DrawRectangle also paints the right and
            ' bottom edge pixels, which would otherwise fall outside the client area.
            Dim WrapperRectangle = New Rectangle(0, 0, Me.ClientSize.Width - 1, Me.ClientSize.Height - 1)
            Using Pen = New Pen(Brushes.LightGray, 1)

                e.Graphics.DrawRectangle(Pen, WrapperRectangle)
            End Using
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Public so the owning form can call it when automatic cash-out is toggled; when on, the
    ''' button is highlighted in a colour chosen for the theme.
    ''' </summary>
    Public Sub VariatoStatoCOutAuto()

        If m_mercato.cashoutAutoTOT_ON Then
            If GLOB_ISTEMASCURO Then
                Button1.BackColor = Color.DarkBlue
            Else
                Button1.BackColor = Color.LightYellow
            End If
        Else
            Button1.BackColor = temaSelezionato.buttonBG
        End If

    End Sub

    ''' <summary>
    ''' Clicking the status, event, time or market-name label, or the form background, brings the
    ''' owning market form to the front.
    ''' </summary>
    Private Sub lblnomeevento_Click(sender As Object, e As EventArgs) Handles lblStatus.Click, lblnomeevento.Click, lbltime.Click, lblNomeMkt.Click, Me.Click
        RIF_FMKT.BringToFront()
    End Sub

    ''' <summary>
    ''' Both in-play handlers re-read MKT_ingioco instead of trusting the event, so they share the
    ''' same text and colour logic as setmkt.
    ''' </summary>
    Private Sub m_mercato_MKTPassaInGioco(ByRef sender As Object, ByVal proprio_ora As Boolean) Handles m_mercato.MKTPassaInGioco
        If m_mercato.MKT_ingioco Then
            lblingioco.Text = My.Resources.RisorseBT.IN_GIOCO
            lblingioco.ForeColor = temaSelezionato.testoLVverde
        Else
            lblingioco.Text = My.Resources.RisorseBT.NON_IN_GIOCO
            lblingioco.ForeColor = temaSelezionato.labelFG
        End If

    End Sub

    Private Sub m_mercato_MKTEsceDaInGioco(ByRef sender As Object) Handles m_mercato.MKTEsceDaInGioco
        If m_mercato.MKT_ingioco Then
            lblingioco.Text = My.Resources.RisorseBT.IN_GIOCO
            lblingioco.ForeColor = temaSelezionato.testoLVverde
        Else
            lblingioco.Text = My.Resources.RisorseBT.NON_IN_GIOCO
            lblingioco.ForeColor = temaSelezionato.labelFG
        End If
    End Sub

    ''' <summary>
    ''' DATA_UNAVAILABLE shows "Status N.A.". Otherwise OFF is light green, FINALRESULT is gray and
    ''' every other status is light gray, with the enum name as text.
    ''' </summary>
    Private Sub m_mercato_RaceStatusChanged(ByRef sender As Object) Handles m_mercato.RaceStatusChanged
        If m_mercato.MKT_RaceStatus = RaceStatus.DATA_UNAVAILABLE Then
            lblRaceRis.Text = "Status N.A."
            lblRaceRis.BackColor = Color.LightGray
            lblRaceRis.ForeColor = IdealTextColor(lblRaceRis.BackColor)
        Else
            Select Case m_mercato.MKT_RaceStatus
                Case RaceStatus.OFF
                    lblRaceRis.BackColor = Color.LightGreen
                    lblRaceRis.ForeColor = IdealTextColor(lblRaceRis.BackColor)
                Case RaceStatus.FINALRESULT
                    lblRaceRis.BackColor = Color.Gray
                    lblRaceRis.ForeColor = IdealTextColor(lblRaceRis.BackColor)
                Case Else
                    lblRaceRis.BackColor = Color.LightGray
                    lblRaceRis.ForeColor = IdealTextColor(lblRaceRis.BackColor)
            End Select

            lblRaceRis.Text = CStr(m_mercato.MKT_RaceStatus.ToString)
        End If
    End Sub


    ''' <summary>
    ''' Updates the score only for football, basketball and tennis; any other sport leaves
    ''' lblRaceRis untouched, so race status text is not overwritten.
    ''' </summary>
    Private Sub AggRisultati()
        If m_mercato.idSport = "1" Then 'risultato calcio
            If RIF_FMKT.risCalcio IsNot Nothing Then
                lblRaceRis.Text = RIF_FMKT.risCalcio.StatoPartita & IIf(RIF_FMKT.risCalcio.StatoPartita.Length > 0, " | ", "") & RIF_FMKT.risCalcio.GetRisultato
            Else
                lblRaceRis.Text = ""
            End If
        ElseIf m_mercato.idSport = "7522" Then ''risultato basket
            ''aggiorno il ris. del basket
            Dim risTB As BFTennisResult = getTBResultsByEventID(m_mercato.idEvento)
            If risTB IsNot Nothing Then
                lblRaceRis.Text = getTennisBasketRis(risTB, m_mercato.NomeHome, m_mercato.NomeAway)
            Else
                lblRaceRis.Text = ""
            End If
        ElseIf m_mercato.idSport = "2" Then ''risultato tennis
            Dim risTB As BFTennisResult = getTBResultsByEventID(m_mercato.idEvento)
            If risTB IsNot Nothing Then
                lblRaceRis.Text = getTennisBasketRis(risTB, "", "")
            Else
                lblRaceRis.Text = ""
            End If
        End If

    End Sub

    ''' <summary>
    ''' Raised for any sport; the refresh simply re-reads this market's own results.
    ''' </summary>
    Private Sub m_ricevitore_RisultatiVariati(ByRef sender As Object, idsport As String) Handles m_ricevitore.RisultatiVariati
        AggRisultati()
    End Sub
End Class
