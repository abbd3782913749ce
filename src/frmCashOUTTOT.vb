' Shows a total cash-out preview for one market and places the orders it proposes. SetDati takes
' the market and adds a grid row for each runner that has a usable cash-out price, storing the
' runner's index in the row Tag, then calls AggiornaTabella. AggiornaTabella recomputes stake,
' side and profit columns from the ticked rows. Checkbox clicks, manual price picks,
' select-all/none and every open-market book update all rerun it. LanciaScommesse turns the stake
' and side cells it left filled into orders, while suspension or closure of the market disables
' OK.
Option Explicit On
Imports Betfair.ESASwagger.Model

Public Class frmCashOUTTot
	''' <summary>
	''' Declared WithEvents so the market's book, suspend, open and close events drive the handlers
	''' at the end of the class; setting it to Nothing also unhooks them.
	''' </summary>
	Private WithEvents mybtmkt As clsBTMercato
	''' <summary>
	''' Price cell value captured on CellEnter, written back by validavalore when the picker text is
	''' not one of its ladder items.
	''' </summary>
	Private lastvalue As String
	''' <summary>
	''' Runner count from the market catalogue. It sizes the per-runner arrays in AggiornaTabella
	''' and switches on two-runner mode, where exactly one of the two rows is ticked.
	''' </summary>
	Dim m_numerorunners As Integer
	''' <summary>
	''' Column indices must follow the order of the AddRange call in New: the two checkbox columns
	''' sit at 0 and 4, all others are text columns.
	''' </summary>
	Private Const COLONNACHECKBOXSEL As Integer = 0
	Private Const COLONNANOMESELEZIONE As Integer = 1
	Private Const COLONNALORDOATT As Integer = 2
	Private Const COLONNANETTOATT As Integer = 3
	Private Const COLONNACHECKBOXLIVE As Integer = 4
	Private Const COLONNAQUOTA As Integer = 5
	Private Const COLONNASTAKE As Integer = 6
	Private Const COLONNALATO As Integer = 7
	Private Const COLONNALORDOCO As Integer = 8
	Private Const COLONNALORDOSV As Integer = 9
	Private Const COLONNANETTOSV As Integer = 10

	Public Sub New()
		InitializeComponent()
		BtnAnnulla.Image = My.Resources.RisorseBT._16_cancel
		BtnOk.Image = My.Resources.RisorseBT._16_ok
		With DataGridView1
			.EnableHeadersVisualStyles = False
			' Set property values appropriate for read-only display and 
			' limited interactivity. 
			.AllowUserToAddRows = False
			.AllowUserToDeleteRows = False

			.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
			.AutoResizeColumns()
			' Rows are as tall as the UD_Quota picker so it can be laid exactly over a price cell
			' in CellClick.
			.RowTemplate.Height = UD_Quota.Height
			.RowHeadersVisible = False
			.AllowUserToResizeRows = False
			.AllowUserToResizeColumns = False

			.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
			.ColumnHeadersDefaultCellStyle.Font = New Font(.ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)
			.ColumnHeadersDefaultCellStyle.BackColor = temaSelezionato.listviewSfondoIntestazione
			.ColumnHeadersDefaultCellStyle.ForeColor = temaSelezionato.listviewTesto
			.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter 'tutto centrato nelle celle
			.BackgroundColor = temaSelezionato.listvwdarkerBG

		End With
		' Column types are listed in index order, checkbox at COLONNACHECKBOXSEL and
		' COLONNACHECKBOXLIVE, text elsewhere; changing one side requires changing the constants
		' too.
		DataGridView1.Columns.AddRange(
			New DataGridViewCheckBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(),
			New DataGridViewCheckBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(),
			New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn())

		With DataGridView1
			.DefaultCellStyle.BackColor = temaSelezionato.listvwSfondo

			.Columns(COLONNACHECKBOXSEL).Name = My.Resources.RisorseBT.Piazza
			.Columns(COLONNACHECKBOXSEL).Width = 60

			.Columns(COLONNANOMESELEZIONE).Name = My.Resources.RisorseBT.Selezione
			.Columns(COLONNANOMESELEZIONE).Width = 240
			.Columns(COLONNANOMESELEZIONE).DefaultCellStyle.Font = New Font(.Font, FontStyle.Bold)

			.Columns(COLONNALORDOATT).Name = My.Resources.RisorseBT.Lordo_Attuale
			.Columns(COLONNALORDOATT).Width = 110
			.Columns(COLONNANETTOATT).Name = My.Resources.RisorseBT.Netto_Attuale
			.Columns(COLONNANETTOATT).Width = 110
			.Columns(COLONNACHECKBOXLIVE).Name = My.Resources.RisorseBT.Quote_Live
			.Columns(COLONNAQUOTA).Name = My.Resources.RisorseBT.Quota_Scommessa
			.Columns(COLONNAQUOTA).Width = 80
			.Columns(COLONNASTAKE).Name = "Stake"
			.Columns(COLONNALATO).Name = My.Resources.RisorseBT.Tipo
			.Columns(COLONNALORDOCO).Name = My.Resources.RisorseBT.Lordo_Cashout
			.Columns(COLONNALORDOSV).Name = My.Resources.RisorseBT.Lordo_Se_Vince
			.Columns(COLONNALORDOSV).DefaultCellStyle.Font = New Font(.Font, FontStyle.Bold)
			.Columns(COLONNANETTOSV).Name = My.Resources.RisorseBT.Netto_Se_Vince
			.Columns(COLONNANETTOSV).DefaultCellStyle.Font = New Font(.Font, FontStyle.Bold)
			' Only the place checkbox, the live-price checkbox and the price stay editable; every
			' other column is filled by AggiornaTabella.
			For q = COLONNACHECKBOXSEL To COLONNANETTOSV
				If q <> COLONNAQUOTA And q <> COLONNACHECKBOXLIVE And q <> COLONNACHECKBOXSEL Then
					.Columns.Item(q).ReadOnly = True
				End If
				.Columns.Item(q).SortMode = DataGridViewColumnSortMode.NotSortable
			Next
		End With
		' The item order matters: SetDati sets SelectedIndex to CInt of an
		' STRTG_tipoQuoteCashoutGlob value, and AggiornaTabella passes SelectedIndex back as that
		' price type.
		With CmbTipoQuotaLive
			.Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuoteCashoutGlob_quotadisp)
			.Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuoteCashoutGlob_Disp_pm1)
			.Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuoteCashoutGlob_davantibook)
			.Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuoteCashoutGlob_QPR)
			.SelectedIndex = 0
		End With

		UD_Quota.Visible = False
		' A first fill of the price ladder; SetDati fills it again according to the market's
		' ladder.
		fillUPDownQuote(UD_Quota, True)
		GridEnableDoubleBuffered(DataGridView1)

		If GLOB_ISTEMASCURO Then
			UseImmersiveDarkMode(Me.Handle, True)
			ApplicaSchemaColori(Me, Me.Controls)
		End If
		' Wired with AddHandler rather than Handles; the handler itself ignores every change
		' unless the price picker is visible.
		AddHandler DataGridView1.CellValueChanged, AddressOf DataGridView1_CellValueChanged
	End Sub

	''' <summary>
	''' Builds one order per row whose side cell is not empty and whose stake is at least 0.01. It
	''' reads what AggiornaTabella last wrote rather than the place checkbox, so a stake may sit on
	''' a row other than the ticked one.
	''' </summary>
	Public Sub LanciaScommesse()
		Try
			Dim listoBSp As New List(Of ParametriPiazzaOrdine)

			For Each ROW As DataGridViewRow In DataGridView1.Rows
				' Tag holds the runner index as text, set in SetDati, and is used to index
				' BTRunner.
				Dim i As Integer = ROW.Tag
				If ROW.Cells(COLONNALATO).Value <> "" Then
					If ValoreDecDaTXT(CStr(ROW.Cells(COLONNASTAKE).Value)) >= 0.01 Then
						Dim p As New ParametriPiazzaOrdine
						p.quota = ValoreDecDaTXT(CStr(ROW.Cells(COLONNAQUOTA).Value))
						p.Size = ValoreDecDaTXT(CStr(ROW.Cells(COLONNASTAKE).Value))
						' Any side text other than the back label is sent as LAY.
						p.betside = IIf(ROW.Cells(COLONNALATO).Value = My.Resources.RisorseBT.STRTG_tipoLato_PUNTA, ModApiBetfair.Side.BACK, ModApiBetfair.Side.LAY)
						p.persistenza = frmMain.getTipoPersistenzaSel
						p.selectionID = mybtmkt.BTRunner(i).selectionId
						p.handicap = mybtmkt.BTRunner(i).handicap
						listoBSp.Add(p)
					End If
				End If
			Next
			' Nothing is cancelled or placed when no row qualifies.
			If listoBSp.Count > 0 Then
				If chkCancellaScomm.Checked Then
					' When the cancel option is ticked, existing bets and stop-loss entries on
					' both sides are removed before the new orders go out, so they cannot offset
					' the cash-out.
					mybtmkt.GestisciCancellaScommesse(0, STRTG_tipoLato.Entrambi, 1.01D, 1000, 0, "")
					mybtmkt.DeleteStopLossTrading("", STRTG_tipoLato.Entrambi, -1, 1.01D, 1000, True)
				End If
				mybtmkt.API_PiazzaScommessaMultiCaller("", 0, "", "", BTOptions.Trading.BetTag, My.Resources.RisorseBT.Cash_out_totale, listoBSp)
			End If


		Catch ex As Exception
			Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
			Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
		End Try
	End Sub
	''' <summary>
	''' Must be called before the form is used, since every other method reads mybtmkt. The price
	''' type argument is evaluated per runner with price 0, and only runners that return a non-null
	''' result with a positive price get a row, so row index and runner index can differ.
	''' </summary>
	Public Sub SetDati(ByRef btmkt As clsBTMercato, tipoquotalive As STRTG_tipoQuoteCashoutGlob)
		Try
			' Cash-out values of runners 1 and 2, kept for the two-runner default selection; the
			' low start means a runner without a row never wins the comparison.
			Dim LORDOMAX0 As Decimal = -100000
			Dim LORDOMAX1 As Decimal = -100000
			mybtmkt = btmkt
			' Refills the picker for this market's ladder before any price cell can be edited.
			fillUPDownQuote(UD_Quota, mybtmkt.RigaLadderMax = 349)
			lblNomeEvento.Text = mybtmkt.getTitoloMercato(False)
			If mybtmkt.btMarketbook.numberOfWinners > 1 Then lblNomeEvento.Text &= " [" & String.Format(My.Resources.RisorseBT.Vincitori_N, mybtmkt.btMarketbook.numberOfWinners.ToString) & "]"
			m_numerorunners = mybtmkt.btMarketcatalogue.runners.Count
			' The option to place on the other selection only applies to two-runner markets.
			chkConsentiAltraSel.Visible = m_numerorunners = 2
			chkConsentiAltraSel.Checked = BTOptions.CashOut.ConsentiOrdiniAltraSel
			chkCancellaScomm.Checked = BTOptions.CashOut.Cancella_Sc_Cash_Out
			CmbTipoQuotaLive.SelectedIndex = CInt(tipoquotalive)
			For i As Integer = 1 To m_numerorunners
				Dim clCO As clCashout = mybtmkt.ValutaCashoutDisponibileSel(tipoquotalive, i, 0, True, chkConsentiAltraSel.Checked)
				If Not clCO Is Nothing Then
					Dim valquota As Decimal = clCO.quota
					If valquota > 0 Then
						Dim Lato As String
						If clCO.lato = ModApiBetfair.Side.BACK Then
							Lato = My.Resources.RisorseBT.STRTG_tipoLato_PUNTA
						Else
							Lato = My.Resources.RisorseBT.STRTG_tipoLato_BANCA
						End If
						If i = 1 Then LORDOMAX0 = clCO.valoreCashOut
						If i = 2 Then LORDOMAX1 = clCO.valoreCashOut
						If mybtmkt.btMarketbook.numberOfWinners > 1 Then
							' With several winners, the current columns show PLSeVince /
							' PLSeVinceMin. The net value only multiplies positive amounts by the
							' commission factor, so losses stay unchanged.
							Dim netto As Decimal = mybtmkt.BTRunner(i).PLSeVince
							If netto > 0 Then netto *= btmkt.MoltiplicatoreCommissioni
							Dim nettocash As Decimal = mybtmkt.BTRunner(i).PLSeVinceMin
							If nettocash > 0 Then nettocash *= btmkt.MoltiplicatoreCommissioni
							DataGridView1.Rows.Add(True, btmkt.BTRunner(i).selectionNameWH,
												mybtmkt.BTRunner(i).PLSeVince.ToString("C2", BTNUMBERFORMAT) & " / " & mybtmkt.BTRunner(i).PLSeVinceMin.ToString("C2", BTNUMBERFORMAT),
												netto.ToString("C2", BTNUMBERFORMAT) & " / " & nettocash.ToString("C2", BTNUMBERFORMAT),
												BTOptions.CashOut.QuoteLiveCashout,
												clCO.quota.ToString("#.##", BTNUMBERFORMAT),
												clCO.stake.ToString("C2", BTNUMBERFORMAT), Lato, "", "", "")
						Else
							' Single winner: net is PLSeVince, reduced by the commission
							' multiplier only when it is a profit, e.g. 20 × multiplier, while -20
							' stays -20.
							Dim nettocash As Decimal = mybtmkt.BTRunner(i).PLSeVince
							If nettocash > 0 Then nettocash *= btmkt.MoltiplicatoreCommissioni
							DataGridView1.Rows.Add(True, btmkt.BTRunner(i).selectionNameWH,
												mybtmkt.BTRunner(i).PLSeVince.ToString("C2", BTNUMBERFORMAT),
												nettocash.ToString("C2", BTNUMBERFORMAT),
												BTOptions.CashOut.QuoteLiveCashout,
												clCO.quota.ToString("#.##", BTNUMBERFORMAT),
												clCO.stake.ToString("C2", BTNUMBERFORMAT), Lato, "", "", "")
						End If
						With DataGridView1.Rows(DataGridView1.Rows.Count - 1)
							.Cells(COLONNALORDOATT).Style.BackColor = temaSelezionato.listvwPrecCOBG
							.Cells(COLONNANETTOATT).Style.BackColor = temaSelezionato.listvwPrecCOBG
							If mybtmkt.btMarketbook.numberOfWinners > 1 Then
								' For multi-winner markets the current columns get the colour of
								' zero rather than a sign-based colour, as they hold two amounts.
								.Cells(COLONNALORDOATT).Style.ForeColor = getColorFromDecimal(0, False)
								.Cells(COLONNANETTOATT).Style.ForeColor = getColorFromDecimal(0, False)
							Else
								.Cells(COLONNALORDOATT).Style.ForeColor = getColorFromDecimal(mybtmkt.BTRunner(i).PLSeVince, False)
								.Cells(COLONNANETTOATT).Style.ForeColor = getColorFromDecimal(mybtmkt.BTRunner(i).PLSeVince, False)
							End If
							' The runner index ties the row back to BTRunner and to the arrays in
							' AggiornaTabella.
							.Tag = i.ToString
							If clCO.lato = ModApiBetfair.Side.BACK Then
								.Cells(COLONNAQUOTA).Style.BackColor = BTOptions.Colori.COLORESFONDOPUNTA
							Else
								.Cells(COLONNAQUOTA).Style.BackColor = BTOptions.Colori.COLORESFONDOBANCA
							End If
							.Cells(COLONNACHECKBOXSEL).Value = True
							If BTOptions.CashOut.QuoteLiveCashout Then
								.Cells(COLONNACHECKBOXLIVE).Value = True
								' A live price is computed, not typed, so the price cell is
								' locked.
								.Cells(COLONNAQUOTA).ReadOnly = True
							End If
							.Cells(COLONNALORDOCO).Style.BackColor = Color.LightCyan
						End With
					End If
				End If
			Next
			' With two runners and two rows, only the row with the larger cash-out is ticked; a
			' tie ticks the first, e.g. 5 and 5 gives row 0 true and row 1 false.
			If m_numerorunners = 2 And Me.DataGridView1.Rows.Count = 2 Then
				Me.DataGridView1.Rows(0).Cells(COLONNACHECKBOXSEL).Value = (LORDOMAX0 >= LORDOMAX1)
				Me.DataGridView1.Rows(1).Cells(COLONNACHECKBOXSEL).Value = (LORDOMAX1 > LORDOMAX0)
			End If
			' Fills stake, side and profit columns for the default selection before the market
			' status is applied.
			AggiornaTabella()
			If mybtmkt.btMarketbook.status = MarketStatus.CLOSED Then
				SetChiuso()
			ElseIf mybtmkt.btMarketbook.status = MarketStatus.SUSPENDED Then
				SetSospeso()
			End If
			' The select-all and select-none buttons are hidden for two runners because those two
			' checkboxes are kept mutually exclusive.
			If m_numerorunners = 2 Then
				BtnSelNe.Visible = False
				BtnSelTu.Visible = False
			End If
		Catch ex As Exception
			Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
			Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
		End Try
	End Sub

	''' <summary>
	''' Recomputes the whole table from the ticked rows. The arrays are indexed by runner index 1 to
	''' m_numerorunners, because VB sizes them 0..n. Each selected row adds its cash-out bet's
	''' effect to every runner's lordicashout, so several selections accumulate. The final pass
	''' derives the if-wins columns, and the end enables OK and the price type combo.
	''' </summary>
	Private Sub AggiornaTabella()
		Try
			Dim lordicashout(m_numerorunners) As Decimal
			Dim nocashout(m_numerorunners) As Boolean
			Dim numSel As Integer = 0
			Dim chksenzaCOATLive As Boolean = False
			Dim chkconsentiquotalive As Boolean
			Dim quotacashott As Decimal
			Dim consentiOPAPrezzoAppetibile As Boolean = False
			Dim consentiQuotaLive As Boolean = False
			For Each ROW As DataGridViewRow In DataGridView1.Rows
				' Stake, side and cash-out are cleared on every row first, and the price too unless
				' the row is selected with a manual price, so deselected rows end up blank.
				aggCella(DataGridView1, ROW.Index, COLONNASTAKE, "", temaSelezionato.listviewTesto, temaSelezionato.listvwSfondo, Nothing)
				aggCella(DataGridView1, ROW.Index, COLONNALATO, "", temaSelezionato.listviewTesto, temaSelezionato.listvwSfondo, Nothing)
				If Not CBool(ROW.Cells(COLONNACHECKBOXSEL).Value) Or CBool(ROW.Cells(COLONNACHECKBOXLIVE).Value) Then
					aggCella(DataGridView1, ROW.Index, COLONNAQUOTA, "", temaSelezionato.listviewTesto, temaSelezionato.listvwSfondo, Nothing)
				End If
				aggCella(DataGridView1, ROW.Index, COLONNALORDOCO, "", temaSelezionato.listviewTesto, temaSelezionato.listvwSfondo, Nothing)
			Next
			' Second pass: computes a cash-out for each ticked row and writes stake and side to
			' the row of the runner it actually lands on.
			For Each ROW As DataGridViewRow In DataGridView1.Rows
				Dim ibtr As Integer = CInt(ROW.Tag)
				Dim indexriga As Integer = ROW.Index
				' The row name gets an impossible-result suffix when the result module reports it
				' for this runner.
				If mod_RisultatiBT.ERisultatoImpossibile(mybtmkt.idEvento, mybtmkt.btMarketcatalogue.runners.Item(ibtr - 1).runnerName, mybtmkt.btMarketcatalogue.description.marketType, ibtr) Then
					aggCella(DataGridView1, ROW.Index, COLONNANOMESELEZIONE, mybtmkt.BTRunner(ibtr).selectionNameWH & " | " & My.Resources.RisorseBT.Risultato_impossibile.ToUpper, temaSelezionato.listviewTesto, temaSelezionato.listvwSfondo, Nothing)
				Else
					aggCella(DataGridView1, ROW.Index, COLONNANOMESELEZIONE, mybtmkt.BTRunner(ibtr).selectionNameWH, temaSelezionato.listviewTesto, temaSelezionato.listvwSfondo, Nothing)
				End If
				If CBool(ROW.Cells(COLONNACHECKBOXSEL).Value) Then
					numSel += 1
					chkconsentiquotalive = CBool(ROW.Cells(COLONNACHECKBOXLIVE).Value)
					consentiQuotaLive = consentiQuotaLive Or chkconsentiquotalive
					Dim cso As clCashout
					If chkconsentiquotalive Then
						' Live price: the market evaluates the cash-out with the price type from
						' the combo and price 0.
						cso = mybtmkt.ValutaCashoutDisponibileSel(CmbTipoQuotaLive.SelectedIndex, ibtr, 0, True, chkConsentiAltraSel.Checked)
					Else
						' Manual price: a valid typed price is used as is. Otherwise a price is
						' taken from getQuotaCashOut, with the side argument chosen by comparing
						' FLUSSICASHOUT(1) and FLUSSICASHOUT(2), and written into the cell.
						If eQuotaValida(CStr(ROW.Cells(COLONNAQUOTA).Value), mybtmkt.RigaLadderMax = 349) Then
							quotacashott = ValoreDecDaTXT(CStr(ROW.Cells(COLONNAQUOTA).Value))
						Else
							If mybtmkt.BTRunner(ibtr).FLUSSICASHOUT(1) < mybtmkt.BTRunner(ibtr).FLUSSICASHOUT(2) Then
								quotacashott = mybtmkt.getQuotaCashOut(ibtr, -1, CmbTipoQuotaLive.SelectedIndex)
							Else
								quotacashott = mybtmkt.getQuotaCashOut(ibtr, ModApiBetfair.Side.BACK, CmbTipoQuotaLive.SelectedIndex)
							End If
							ROW.Cells(COLONNAQUOTA).Value = quotacashott.ToString("#.##", BTNUMBERFORMAT)
						End If
						cso = mybtmkt.ValutaCashoutDisponibileSel(CmbTipoQuotaLive.SelectedIndex, ibtr, quotacashott, True, chkConsentiAltraSel.Checked)
					End If

					If Not cso Is Nothing Then
						If cso.quota > 0 Then
							' The cash-out may be placed on another runner than the ticked row
							' (the other-selection option). In that case stake and side go to the
							' row tagged with cso.iBTR, and indexriga stays on the current row if
							' none matches.
							If ibtr <> cso.iBTR Then
								For Each rowex As DataGridViewRow In DataGridView1.Rows
									If CInt(rowex.Tag) = cso.iBTR Then
										indexriga = rowex.Index
										Exit For
									End If
								Next
							End If
							Dim stake As Decimal = cso.stake
							' OK needs at least one stake of 0.01 or more across all ticked rows.
							If stake >= 0.01 Then
								consentiOPAPrezzoAppetibile = True
							End If
							quotacashott = cso.quota
							Dim lato As String
							If cso.lato = ModApiBetfair.Side.BACK Then
								lato = My.Resources.RisorseBT.STRTG_tipoLato_PUNTA

								' Back at price q with stake s on runner k: k gains (q-1)·s
								' rounded to cents, every other runner loses s. E.g. back 10 at
								' 3.0 on runner 1 of 3 gives +20, -10, -10.
								lordicashout(cso.iBTR) += Math.Round((quotacashott - 1) * stake, 2)
								For iiu = 1 To m_numerorunners
									If iiu <> cso.iBTR Then
										lordicashout(iiu) -= stake
									End If
								Next
							Else
								lato = My.Resources.RisorseBT.STRTG_tipoLato_BANCA
								' Lay mirrors back: runner k loses (q-1)·s and every other runner
								' gains s. E.g. lay 10 at 3.0 on runner 2 gives -20 for it and +10
								' for the rest.
								lordicashout(cso.iBTR) += Math.Round(-(quotacashott - 1) * stake, 2)
								For iiu As Integer = 1 To m_numerorunners
									If iiu <> cso.iBTR Then
										lordicashout(iiu) += stake
									End If
								Next
							End If
							aggCella(DataGridView1, indexriga, COLONNASTAKE, stake.ToString("C2", BTNUMBERFORMAT), Color.Black, If(lato = My.Resources.RisorseBT.STRTG_tipoLato_PUNTA, BTOptions.Colori.COLORESFONDOPUNTA, BTOptions.Colori.COLORESFONDOBANCA), Nothing)
							aggCella(DataGridView1, indexriga, COLONNALATO, lato, Color.Black, If(lato = My.Resources.RisorseBT.STRTG_tipoLato_PUNTA, BTOptions.Colori.COLORESFONDOPUNTA, BTOptions.Colori.COLORESFONDOBANCA), Nothing)
						Else
							' An IPR error marks that runner's cash-out cell and keeps OK disabled
							' for the whole table.
							If cso.errore = BTErrorCode.IPR Then
								nocashout(cso.iBTR) = True
								chksenzaCOATLive = True
							End If
							aggCella(DataGridView1, indexriga, COLONNASTAKE, "", Nothing, Nothing, Nothing)
							aggCella(DataGridView1, indexriga, COLONNALATO, "", Nothing, Nothing, Nothing)
						End If
						' The price cell shows the price used when the price is live, or when the
						' manual cell is empty.
						If chkconsentiquotalive Then
							aggCella(DataGridView1, indexriga, COLONNAQUOTA, quotacashott.ToString("#.##", BTNUMBERFORMAT), temaSelezionato.listviewTesto, temaSelezionato.listvwSfondo, Nothing)
						ElseIf ROW.Cells(COLONNAQUOTA).Value = "" Then
							aggCella(DataGridView1, indexriga, COLONNAQUOTA, quotacashott.ToString("#.##", BTNUMBERFORMAT), temaSelezionato.listviewTesto, temaSelezionato.listvwSfondo, Nothing)
						End If

					Else
						' No cash-out result: the row is left blank and adds nothing to the
						' totals.
						aggCella(DataGridView1, indexriga, COLONNASTAKE, "", Nothing, Nothing, Nothing)
						aggCella(DataGridView1, indexriga, COLONNALATO, "", Nothing, Nothing, Nothing)
						aggCella(DataGridView1, indexriga, COLONNAQUOTA, "", Nothing, Nothing, Nothing)
						aggCella(DataGridView1, indexriga, COLONNALORDOCO, "", Nothing, Nothing, Nothing)

					End If
				End If
			Next
			' Final pass over every row, ticked or not, so each runner shows the totals from all
			' selections.
			For Each ROW As DataGridViewRow In DataGridView1.Rows
				Dim i As Integer = CInt(ROW.Tag)
				If nocashout(i) Then
					aggCella(DataGridView1, ROW.Index, COLONNALORDOCO, "IPR", temaSelezionato.testoLVrosso, temaSelezionato.listvwSfondo, Nothing)
				Else
					aggCella(DataGridView1, ROW.Index, COLONNALORDOCO, lordicashout(i).ToString("C2", BTNUMBERFORMAT), getColorFromDecimal(lordicashout(i), False), temaSelezionato.listvwSfondo, Nothing)
				End If
				' Gross if it wins is the current PLSeVince plus the accumulated cash-out effect,
				' e.g. -5 + 15 = 10. The net value applies the commission multiplier only when the
				' result is positive.
				Dim lordosevince As Decimal = mybtmkt.BTRunner(i).PLSeVince + lordicashout(i)
				aggCella(DataGridView1, ROW.Index, COLONNALORDOSV, lordosevince.ToString("C2", BTNUMBERFORMAT), getColorFromDecimal(lordosevince, False), Nothing, Nothing)
				Dim nettosv As Decimal = lordosevince
				If nettosv > 0 Then nettosv *= mybtmkt.MoltiplicatoreCommissioni
				aggCella(DataGridView1, ROW.Index, COLONNANETTOSV, nettosv.ToString("C2", BTNUMBERFORMAT), getColorFromDecimal(nettosv, False), Nothing, Nothing)

			Next
			' OK needs a ticked row, no IPR, and at least one stake of 0.01 or more; suspension or
			' closure later overrides it to disabled.
			BtnOk.Enabled = numSel > 0 And Not chksenzaCOATLive And consentiOPAPrezzoAppetibile
			' The price type only matters for live rows, so the combo is enabled only if some
			' ticked row uses a live price.
			CmbTipoQuotaLive.Enabled = consentiQuotaLive
		Catch ex As Exception
			Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
			Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
		End Try
	End Sub

	Private Sub DataGridView1_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles DataGridView1.CellBeginEdit
		Try
			Select Case e.ColumnIndex
				Case COLONNAQUOTA
					' An empty price cell belongs to an unticked or live row, so editing it is
					' refused.
					If DataGridView1.CurrentCell.Value = "" Then
						e.Cancel = True
					End If
			End Select
		Catch ex As Exception
			Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
			Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
		End Try
	End Sub

	Private Sub DataGridView1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick
		Try
			With e
				Dim ich As Integer = .ColumnIndex
				Dim i As Integer = .RowIndex
				If i >= 0 Then
					Select Case ich
						Case COLONNAQUOTA
							' The picker is shown only over an editable, non-empty price cell. It
							' is added to the grid's controls so the cell rectangle's coordinates
							' apply directly.
							If Not DataGridView1.CurrentCell.ReadOnly Then
								If DataGridView1.CurrentCell.Value <> "" Then
									DataGridView1.Controls.Add(UD_Quota)
									Dim r As Rectangle = DataGridView1.GetCellDisplayRectangle(.ColumnIndex,
																						   .RowIndex, True)

									UD_Quota.Size = New Size(r.Width, r.Height)
									UD_Quota.Location = New Point(r.X, r.Y)

									UD_Quota.SelectedItem = DataGridView1.CurrentCell.Value
									UD_Quota.Visible = True
								End If
							End If
					End Select
				End If
			End With
		Catch ex As Exception
			Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
			Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
		End Try
	End Sub

	''' <summary>
	''' Una quota scelta a mano nella colonna quota ricalcola subito la tabella. Vale solo mentre
	''' la quota si sceglie con UD_Quota, e i cambi fatti dal ricalcolo stesso non lo rilanciano.
	''' </summary>
	Private Sub DataGridView1_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs)
		' Static keeps the flag across calls, so a change made inside AggiornaTabella returns at
		' once.
		Static inCorso As Boolean
		If inCorso OrElse e.ColumnIndex <> COLONNAQUOTA OrElse Not UD_Quota.Visible Then Exit Sub
		inCorso = True
		Try
			AggiornaTabella()
		Finally
			inCorso = False
		End Try
	End Sub

	Private Sub DataGridView1_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
		Select Case e.ColumnIndex
			Case COLONNAQUOTA
				' Commits the picker text, or restores lastvalue, when editing ends.
				validavalore()
		End Select
	End Sub

	Private Sub DataGridView1_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellEnter
		Select Case e.ColumnIndex
			Case COLONNAQUOTA
				lastvalue = CStr(DataGridView1.CurrentCell.Value)
		End Select
	End Sub
	Private Sub DataGridView1_CellLeave(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellLeave
		Select Case e.ColumnIndex
			Case COLONNAQUOTA
				' The picker is hidden before validating, so the value written here does not
				' trigger a recalculation through CellValueChanged; picks made while it is visible
				' do.
				UD_Quota.Visible = False
				validavalore()
		End Select
	End Sub
	Private Sub DomainUpDown1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles UD_Quota.KeyPress
		Try
			' And binds tighter than Or: the warning appears when a dot is typed with a comma
			' separator, or a comma with a dot separator.
			If e.KeyChar = "." And BTNUMBERFORMAT.NumberDecimalSeparator = "," Or
				e.KeyChar = "," And BTNUMBERFORMAT.NumberDecimalSeparator = "." Then
				ShowBT_MSGBOX(Me, String.Format(My.Resources.RisorseBT.Avviso_Separatore_Decimale, e.KeyChar, BTNUMBERFORMAT.NumberDecimalSeparator), My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
			End If
			' Enter validates the picker text against the ladder. Other keys pass only if numeric,
			' the configured separator, or backspace.
			If e.KeyChar = vbCr Then
				ValidaUDQuota(CType(sender, DomainUpDown), mybtmkt.RigaLadderMax = 349)
			ElseIf Not (IsNumeric(e.KeyChar) Or e.KeyChar = BTNUMBERFORMAT.NumberDecimalSeparator Or e.KeyChar = vbBack) Then
				e.Handled = True
			End If
		Catch ex As Exception
			Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
			Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
		End Try
	End Sub

	''' <summary>
	''' Writes to the current cell only when it is editable. A picker text found among the ladder
	''' items is accepted; anything else puts back the value seen on CellEnter.
	''' </summary>
	Private Sub validavalore()
		Try
			If Not DataGridView1.CurrentCell Is Nothing Then
				If Not DataGridView1.CurrentCell.ReadOnly Then
					If UD_Quota.Items.Contains(UD_Quota.Text) Then
						DataGridView1.CurrentCell.Value = UD_Quota.Text
					Else
						DataGridView1.CurrentCell.Value = lastvalue
					End If
				End If
			End If
		Catch ex As Exception
			Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
			Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
		End Try
	End Sub
	Private Sub BtnAnnulla_Click(sender As Object, e As EventArgs) Handles BtnAnnulla.Click
		DialogResult = DialogResult.Cancel
		' Dropping the market unhooks its events. LanciaScommesse needs mybtmkt, so it cannot be
		' used after a cancel.
		mybtmkt = Nothing
		Hide()
	End Sub

	Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click
		' Unlike cancel, the market reference is kept so LanciaScommesse can still read it.
		DialogResult = DialogResult.OK
		Hide()
	End Sub

	Private Sub BtnSelTu_Click(sender As Object, e As EventArgs) Handles BtnSelTu.Click
		Try
			With DataGridView1
				' Range(1, count) with index i - 1 visits every row; an empty grid gives an empty
				' range.
				For Each i As Integer In Enumerable.Range(1, .Rows.Count)
					.Rows(i - 1).Cells(COLONNACHECKBOXSEL).Value = True
				Next
			End With
			AggiornaTabella()
		Catch ex As Exception
			Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
			Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
		End Try
	End Sub

	Private Sub BtnSelNe_Click(sender As Object, e As EventArgs) Handles BtnSelNe.Click
		With DataGridView1
			For Each i As Integer In Enumerable.Range(1, .Rows.Count)
				.Rows(i - 1).Cells(COLONNACHECKBOXSEL).Value = False
			Next
		End With
		AggiornaTabella()
	End Sub

	Private Sub UD_Quota_SelectedItemChanged(sender As Object, e As EventArgs) Handles UD_Quota.SelectedItemChanged
		validavalore()
	End Sub

	Private Sub mybtmkt_ElaboratoBook(ByRef sender As Object) Handles mybtmkt.ElaboratoBook
		' The table is recomputed only while the market is open, so a suspended or closed market
		' keeps OK disabled. The time label is updated on every book.
		If mybtmkt.btMarketbook.status = MarketStatus.OPEN Then
			AggiornaTabella()
		End If
		lbltime.Text = mybtmkt.TIMELABEL_testo
		lbltime.ForeColor = mybtmkt.TIMELABEL_colore

	End Sub

	Private Sub mybtmkt_DivieneSospeso(ByRef sender As Object, suona As Boolean) Handles mybtmkt.DivieneSospeso
		SetSospeso()
	End Sub
	''' <summary>
	''' Disables OK and marks the title. A later book update with the market open runs
	''' AggiornaTabella, which decides OK again.
	''' </summary>
	Private Sub SetSospeso()
		BtnOk.Enabled = False
		lblNomeEvento.Text = mybtmkt.btMarketcatalogue.event.name & " | " & mybtmkt.btMarketcatalogue.marketName & " [" & My.Resources.RisorseBT.STATO_MERCATO_SOSPESO & "]"
		lblNomeEvento.BackColor = BTOptions.Colori.COLOREMERCATOSOSPESO
	End Sub

	Private Sub mybtmkt_DivieneAperto(ByRef sender As Object, apertodasospeso As Boolean) Handles mybtmkt.DivieneAperto
		' Restores the title only; OK is left to the next AggiornaTabella.
		lblNomeEvento.Text = mybtmkt.btMarketcatalogue.event.name & " | " & mybtmkt.btMarketcatalogue.marketName
		lblNomeEvento.BackColor = Color.WhiteSmoke
	End Sub
	Private Sub mybtmkt_DivieneChiuso(ByRef mercato As clsBTMercato, dastatoprec As Boolean) Handles mybtmkt.DivieneChiuso
		SetChiuso()
	End Sub
	''' <summary>
	''' Disables OK and marks the title; no later book update recomputes the table unless the status
	''' is open again.
	''' </summary>
	Private Sub SetChiuso()
		BtnOk.Enabled = False
		lblNomeEvento.Text = mybtmkt.btMarketcatalogue.event.name & " | " & mybtmkt.btMarketcatalogue.marketName & " [" & My.Resources.RisorseBT.STATO_MERCATO_CHIUSO & "]"
		lblNomeEvento.BackColor = BTOptions.Colori.COLOREMERCATOCHIUSO
	End Sub
	Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
		Try
			With e
				Dim ich As Integer = .ColumnIndex
				Dim i As Integer = .RowIndex
				If i >= 0 Then
					If ich = COLONNACHECKBOXSEL Then ' checkbox piazza
						' The checkbox value is flipped in code for the clicked row.
						DataGridView1.Rows(e.RowIndex).Cells(COLONNACHECKBOXSEL).Value = Not DataGridView1.Rows(e.RowIndex).Cells(COLONNACHECKBOXSEL).Value
						' In two-runner mode the other row gets the opposite value, so exactly one
						' of the two is ticked.
						If m_numerorunners = 2 And DataGridView1.Rows.Count = 2 Then
							Dim stato As Boolean = CBool(Not DataGridView1.Rows(e.RowIndex).Cells(COLONNACHECKBOXSEL).Value)
							DataGridView1.Rows(1 - e.RowIndex).Cells(COLONNACHECKBOXSEL).Value = stato
						End If
						AggiornaTabella()
					ElseIf ich = COLONNACHECKBOXLIVE Then
						' Switching between live and manual price changes which branch
						' AggiornaTabella uses for this row.
						DataGridView1.Rows(e.RowIndex).Cells(COLONNACHECKBOXLIVE).Value = Not DataGridView1.Rows(e.RowIndex).Cells(COLONNACHECKBOXLIVE).Value
						AggiornaTabella()
					End If
				End If
			End With
		Catch ex As Exception
			Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
			Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
		End Try
	End Sub

	Private Sub BtnOk_Disposed(sender As Object, e As EventArgs) Handles BtnOk.Disposed ' questo per vedere se va via dalla memoria, quando apri più cashout in successione
		' Assigning Nothing to the WithEvents field unhooks the market events from this form.
		mybtmkt = Nothing
	End Sub

	Private Sub UD_Quota_LostFocus(sender As Object, e As EventArgs) Handles UD_Quota.LostFocus
		' Leaving the picker validates its text against the ladder chosen for this market.
		ValidaUDQuota(CType(sender, DomainUpDown), mybtmkt.RigaLadderMax = 349)
	End Sub

	Private Sub CmbTipoQuotaLive_DrawItem(sender As Object, e As DrawItemEventArgs) Handles CmbTipoQuotaLive.DrawItem
		' Items are drawn by the shared combo drawing routine.
		BT_COMBO_DrawItem(sender, e)
	End Sub
End Class
