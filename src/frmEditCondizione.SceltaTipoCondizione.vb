' Lets the user pick a condition type from CmbTipoCondizione and rebuilds the parameter area so it
' shows only the controls that type needs. Each time the selection changes, the handler empties
' PanelParametri and hides the market group, the selection panel and gbRIS. It then resets the
' height and the selection label. A Select Case on the chosen item docks one dedicated panel into
' PanelParametri and turns the groups that type uses back on. Load only sets button images, Cancel
' reports a cancelled result and hides the form, and errors in the selection handler are logged
' and not rethrown.
Imports System.Reflection

Partial Public Class frmEditCondizione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Setting DialogResult to Cancel lets the caller see that the edit was abandoned. Hide does
    ''' not dispose the form, so the same instance and its control values stay available to be shown
    ''' again.
    ''' </summary>
    Private Sub BtnAnnulla_Click(sender As Object, e As EventArgs) Handles BtnAnnulla.Click
        DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Only button images are set at load. All layout of the parameter area is driven by the
    ''' condition-type selection handler below.
    ''' </summary>
    Private Sub frmEditCondizione_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Load iniziale del form
        'Assegniamo le immagini ai pulsanti
        BtnAnnulla.Image = My.Resources.RisorseBT._16_cancel
        BtnOk.Image = My.Resources.RisorseBT._16_ok
    End Sub

    ''' <summary>
    ''' Order matters: first clear, then reset the defaults, then let each case override them. A
    ''' value matched by no case ends with only the defaults: PanelParametri visible at height 300,
    ''' with the market group, selection panel and gbRIS hidden and nothing docked.
    ''' </summary>
    Private Sub CmbTipoCondizione_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbTipoCondizione.SelectedIndexChanged
        Try
            ' Set to True only by the match-event cases (football score and goals, tennis, team
            ' events, ErisultatoImpossibile). It decides whether gbRIS is shown once the Select
            ' Case has run.
            Dim aggiornaRISRegola As Boolean = False
            'Ripuliamo PanelParametri
            For Each pn As Panel In PanelParametri.Controls.Cast(Of Control).ToList()
                ' ToList takes a snapshot of the children, so removing them does not change the
                ' collection being enumerated. The loop variable is typed Panel, so every child is
                ' expected to be a Panel. Remove only detaches the panel, and the same panel field
                ' is added again when its type is chosen later.
                PanelParametri.Controls.Remove(pn)
            Next

            'Se il tipo di condizione scelta non e' id 0 visualizziamo PanelParametri
            PanelParametri.Visible = (CmbTipoCondizione.SelectedIndex > 0)

            'Per ogni tipo di condizione inizialmente nascondiamo la selezione
            PanelSelezione.Visible = False
            ' Every type starts with the market group and gbRIS hidden, and each case turns on
            ' only what it needs.
            GroupMercato.Visible = False
            gbRIS.Visible = False

            ' The default height is 300. Some cases raise it to 420 or 500 for larger panels.
            ' Because it is reset here, a tall layout does not carry over to the next type.
            PanelParametri.Height = 300
            ' From here on PanelParametri is visible unless a case hides it (Indefinita and
            ' ErisultatoImpossibile). The value computed from SelectedIndex just above is replaced
            ' by this line.
            PanelParametri.Visible = True
            ' The comparison cases append " A" to this label. Resetting it on every change keeps
            ' the suffix from staying when the user switches to another type.
            Selezione1.lblSelezione.Text = My.Resources.RisorseBT.Selezione

            'Abilitazione controlli in relazione alle condizioni
            Select Case CmbTipoCondizione.SelectedItem.idSelezione
                ' SelectedItem is an Object, so idSelezione is read late-bound and compared as a
                ' string against each enum member's name. An item whose idSelezione matches none
                ' of the names falls through with the defaults. Indefinita hides the whole
                ' parameter area and docks nothing.
                Case STRTG_tipoCondizione.Indefinita.ToString
                    PanelParametri.Visible = False

                ' Typical pattern: show the market group and an editable selection panel, then
                ' dock the type's own panel with Fill. PanelParametri was emptied above, so this
                ' panel is its only child and takes all of its space.
                Case STRTG_tipoCondizione.QuotaPrimoLivBook.ToString
                    'Configurazione dei panel da mostrare per le condizioni
                    GroupMercato.Visible = True
                    PanelSelezione.Visible = True

                    'La selezione e' modificabile?
                    PanelSelezione.Enabled = True
                    PanelParametri.Controls.Add(PanelPrimoLiv)
                    PanelPrimoLiv.Dock = DockStyle.Fill

                Case STRTG_tipoCondizione.SpreadPuntaBancaSelezione.ToString
                    GroupMercato.Visible = True
                    PanelSelezione.Visible = True
                    PanelSelezione.Enabled = True
                    PanelParametri.Controls.Add(PanelSpread)
                    PanelSpread.Dock = DockStyle.Fill

                ' Market-level condition: the selection panel stays hidden, so only the market can
                ' be chosen.
                Case STRTG_tipoCondizione.TempoNonSospesoMKT.ToString
                    GroupMercato.Visible = True
                    PanelParametri.Controls.Add(PanelTempoNS)
                    PanelTempoNS.Dock = DockStyle.Fill

                Case STRTG_tipoCondizione.PercentualeBookMKT.ToString
                    GroupMercato.Visible = True
                    PanelParametri.Controls.Add(PanelPercBook)
                    PanelPercBook.Dock = DockStyle.Fill

                Case STRTG_tipoCondizione.StatoMercato.ToString
                    GroupMercato.Visible = True
                    PanelParametri.Controls.Add(PanelStatoMercato)
                    PanelStatoMercato.Dock = DockStyle.Fill

                Case STRTG_tipoCondizione.StatoSelezione.ToString
                    PanelSelezione.Visible = True
                    PanelSelezione.Enabled = True
                    GroupMercato.Visible = True

                    PanelParametri.Controls.Add(PanelStatoSelezione)
                    PanelStatoSelezione.Dock = DockStyle.Fill

                Case STRTG_tipoCondizione.PosSelOrd.ToString
                    PanelSelezione.Visible = True
                    PanelSelezione.Enabled = True
                    GroupMercato.Visible = True
                    PanelParametri.Controls.Add(Panel_PosSelOrd)
                    Panel_PosSelOrd.Dock = DockStyle.Fill

                Case STRTG_tipoCondizione.MercatoInGioco.ToString
                    GroupMercato.Visible = True

                    PanelParametri.Controls.Add(PanelMercatoInGioco)
                    PanelMercatoInGioco.Dock = DockStyle.Fill

                Case STRTG_tipoCondizione.TipoMercato.ToString
                    GroupMercato.Visible = True

                    PanelParametri.Controls.Add(PanelTipoMercato)
                    PanelTipoMercato.Dock = DockStyle.Fill

                Case STRTG_tipoCondizione.NumeroSelezioniMercato.ToString
                    GroupMercato.Visible = True

                    PanelParametri.Controls.Add(PanelNSel)
                    PanelNSel.Dock = DockStyle.Fill

                ' Uses a taller area (420). The selection can be edited only while
                ' chkVolComplMercato is unchecked. Its state is read only now, when the type is
                ' chosen.
                Case STRTG_tipoCondizione.VolumeScambiato.ToString
                    GroupMercato.Visible = True
                    PanelSelezione.Visible = True
                    PanelSelezione.Enabled = (Not chkVolComplMercato.Checked)

                    PanelParametri.Height = 420

                    PanelParametri.Controls.Add(PanelVolume)
                    PanelVolume.Dock = DockStyle.Fill

                Case STRTG_tipoCondizione.VolumePercentuale.ToString
                    GroupMercato.Visible = True
                    PanelSelezione.Visible = True
                    PanelSelezione.Enabled = True

                    PanelParametri.Controls.Add(PanelVolPercent)
                    PanelVolPercent.Dock = DockStyle.Fill

                ' Uses the same chkVolComplMercato checkbox as VolumeScambiato to decide whether
                ' the selection is editable.
                Case STRTG_tipoCondizione.LiquiditaDisponibile.ToString
                    GroupMercato.Visible = True
                    PanelSelezione.Visible = True
                    PanelSelezione.Enabled = (Not chkVolComplMercato.Checked)
                    PanelParametri.Height = 420

                    PanelParametri.Controls.Add(PanelLiquidita)
                    PanelLiquidita.Dock = DockStyle.Fill

                ' Two checkboxes shape this case: chkCashoutTotaleMKT disables the selection, and
                ' chkCashoutGlob decides the market group's visibility.
                Case STRTG_tipoCondizione.CashoutDisponibile.ToString
                    GroupMercato.Visible = True
                    PanelSelezione.Visible = True
                    PanelSelezione.Enabled = Not chkCashoutTotaleMKT.Checked
                    PanelParametri.Height = 420
                    ' This runs after the line above that set the group visible, so when
                    ' chkCashoutGlob is checked the market group ends hidden.
                    GroupMercato.Visible = Not chkCashoutGlob.Checked

                    PanelParametri.Controls.Add(PanelCashout)
                    PanelCashout.Dock = DockStyle.Fill

                ' The selection can be edited only while chkContaScommTuttoMercato is unchecked.
                ' The area is 420 high.
                Case STRTG_tipoCondizione.ContaScommesse.ToString
                    GroupMercato.Visible = True
                    PanelSelezione.Visible = True
                    PanelSelezione.Enabled = (Not chkContaScommTuttoMercato.Checked)
                    PanelParametri.Height = 420
                    PanelParametri.Controls.Add(PanelContaScomm)
                    PanelContaScomm.Dock = DockStyle.Fill

                ' Neither market nor selection is shown, only the rule-execution panel.
                Case STRTG_tipoCondizione.NumeroEsecRegola.ToString
                    PanelParametri.Controls.Add(PanelNEsecReg)
                    PanelNEsecReg.Dock = DockStyle.Fill

                Case STRTG_tipoCondizione.ProfittoPerdita.ToString
                    GroupMercato.Visible = True
                    PanelSelezione.Visible = True
                    ' With chkprofittoperditamkt checked, the selection panel is shown but
                    ' disabled.
                    PanelSelezione.Enabled = (Not chkprofittoperditamkt.Checked)
                    PanelParametri.Controls.Add(PanelProfittoPerdita)
                    PanelProfittoPerdita.Dock = DockStyle.Fill

                Case STRTG_tipoCondizione.PL_Conto.ToString
                    PanelParametri.Controls.Add(PanelPLConto)
                    ' The height is set after Add. The docked panel still follows it because Fill
                    ' sizes the child to its container.
                    PanelParametri.Height = 500
                    PanelPLConto.Dock = DockStyle.Fill

                ' Taller area (500) together with market and editable selection.
                Case STRTG_tipoCondizione.ScommessaInPiazzamento.ToString
                    GroupMercato.Visible = True
                    PanelParametri.Controls.Add(PanelScInCorso)
                    PanelParametri.Height = 500
                    PanelSelezione.Visible = True
                    PanelSelezione.Enabled = True
                    PanelScInCorso.Dock = DockStyle.Fill

                Case STRTG_tipoCondizione.PosizioneTradingSelezione.ToString
                    GroupMercato.Visible = True

                    PanelSelezione.Visible = True
                    PanelSelezione.Enabled = True
                    PanelParametri.Controls.Add(PanelPosTrading)
                    PanelPosTrading.Dock = DockStyle.Fill

                Case STRTG_tipoCondizione.PosizioneMieScommesse.ToString
                    GroupMercato.Visible = True
                    PanelSelezione.Visible = True
                    PanelSelezione.Enabled = True
                    PanelParametri.Controls.Add(PanelPosMieSc)

                    PanelPosMieSc.Dock = DockStyle.Fill

                Case STRTG_tipoCondizione.SaldoContoBetfair.ToString
                    ' Explicitly hidden, the same as the defaults, so this type shows only its own
                    ' panel.
                    GroupMercato.Visible = False
                    PanelSelezione.Visible = False
                    PanelParametri.Controls.Add(PanelContoBF)
                    PanelContoBF.Dock = DockStyle.Fill

                ' For the comparison types the selection label becomes the base text plus " A".
                ' The reset at the top of the handler removes the suffix for other types.
                Case STRTG_tipoCondizione.ConfrontaQuoteSelezioni.ToString
                    GroupMercato.Visible = True
                    PanelSelezione.Visible = True
                    PanelSelezione.Enabled = True

                    PanelParametri.Controls.Add(PanelConfrontaSel)

                    PanelConfrontaSel.Dock = DockStyle.Fill
                    Selezione1.lblSelezione.Text = My.Resources.RisorseBT.Selezione & " A"

                Case STRTG_tipoCondizione.ConfrontoQuoteStorico.ToString
                    GroupMercato.Visible = True
                    PanelSelezione.Visible = True
                    PanelSelezione.Enabled = True

                    PanelParametri.Controls.Add(PanelConfrStorico)

                    PanelConfrStorico.Dock = DockStyle.Fill
                    Selezione1.lblSelezione.Text = My.Resources.RisorseBT.Selezione & " A"


                Case STRTG_tipoCondizione.ConfrontaVolumeSelezioni.ToString
                    GroupMercato.Visible = True
                    PanelSelezione.Visible = True
                    PanelSelezione.Enabled = True

                    PanelParametri.Controls.Add(PanelConfrontaVolumi)

                    PanelConfrontaVolumi.Dock = DockStyle.Fill
                    Selezione1.lblSelezione.Text = My.Resources.RisorseBT.Selezione & " A"

                ' Only the market group is shown, and no selection.
                Case STRTG_tipoCondizione.Formula.ToString
                    GroupMercato.Visible = True

                    PanelParametri.Controls.Add(PanelFormula)
                    PanelFormula.Dock = DockStyle.Fill

                Case STRTG_tipoCondizione.TempoUltimoAbbin.ToString
                    GroupMercato.Visible = True

                    PanelSelezione.Visible = True
                    PanelSelezione.Enabled = True
                    PanelParametri.Controls.Add(PanelTempoDaScomm)
                    PanelTempoDaScomm.Dock = DockStyle.Fill

                ' Match-time condition: the market group stays hidden, and setting the flag makes
                ' gbRIS visible after the Select Case.
                Case STRTG_tipoCondizione.TempoPartita.ToString
                    aggiornaRISRegola = True
                    GroupMercato.Visible = False

                    PanelParametri.Controls.Add(PanelTempoPartita)
                    PanelTempoPartita.Dock = DockStyle.Fill

                ' This type has no parameter panel: PanelParametri is hidden while market,
                ' selection and gbRIS are shown.
                Case STRTG_tipoCondizione.ErisultatoImpossibile.ToString
                    aggiornaRISRegola = True

                    GroupMercato.Visible = True
                    PanelSelezione.Visible = True
                    PanelSelezione.Enabled = True
                    PanelParametri.Visible = False

                ' The market group and selection panel are explicitly hidden, and gbRIS is shown
                ' through the flag.
                Case STRTG_tipoCondizione.EventiSquadra.ToString
                    aggiornaRISRegola = True
                    GroupMercato.Visible = False
                    PanelSelezione.Visible = False

                    PanelParametri.Controls.Add(PanelEventiSquadra)
                    PanelEventiSquadra.Dock = DockStyle.Fill

                Case STRTG_tipoCondizione.NumeroGoalsPartita.ToString
                    aggiornaRISRegola = True
                    GroupMercato.Visible = False

                    PanelParametri.Controls.Add(PanelNGoalsTot)
                    PanelNGoalsTot.Dock = DockStyle.Fill

                Case STRTG_tipoCondizione.RelazioneGoals.ToString
                    aggiornaRISRegola = True
                    GroupMercato.Visible = False

                    PanelParametri.Controls.Add(PanelRelazioneGoals)
                    PanelRelazioneGoals.Dock = DockStyle.Fill

                Case STRTG_tipoCondizione.RisultatoPartita.ToString
                    aggiornaRISRegola = True
                    GroupMercato.Visible = False

                    PanelParametri.Controls.Add(PanelRisPartita)
                    PanelRisPartita.Dock = DockStyle.Fill

                ' The tennis cases leave the market group and selection at their hidden defaults
                ' and show gbRIS through the flag.
                Case STRTG_tipoCondizione.TennisPunteggio.ToString
                    aggiornaRISRegola = True

                    PanelParametri.Controls.Add(PanelTennisPT)
                    PanelTennisPT.Dock = DockStyle.Fill

                Case STRTG_tipoCondizione.TennisServizio.ToString
                    aggiornaRISRegola = True

                    PanelParametri.Controls.Add(PanelTennisServizio)
                    PanelTennisServizio.Dock = DockStyle.Fill

                Case STRTG_tipoCondizione.TennisPunteggioRel.ToString
                    aggiornaRISRegola = True

                    PanelParametri.Controls.Add(PanelTennisPTRel)
                    PanelTennisPTRel.Dock = DockStyle.Fill

                Case STRTG_tipoCondizione.TennisPuntoVinto.ToString
                    aggiornaRISRegola = True

                    PanelParametri.Controls.Add(PanelTennisPV)
                    PanelTennisPV.Dock = DockStyle.Fill

                ' Same handling as the tennis cases: its own panel plus gbRIS, with market and
                ' selection hidden.
                Case STRTG_tipoCondizione.CalcioGoalSegnato.ToString
                    aggiornaRISRegola = True

                    PanelParametri.Controls.Add(PanelGoalSegnato)
                    PanelGoalSegnato.Dock = DockStyle.Fill

                ' Market plus an editable selection, with the defaults for everything else.
                Case STRTG_tipoCondizione.ValoreScambiatoSelezione.ToString
                    GroupMercato.Visible = True
                    PanelSelezione.Visible = True
                    PanelSelezione.Enabled = True
                    PanelParametri.Controls.Add(PanelValoreScambiato)
                    PanelValoreScambiato.Dock = DockStyle.Fill

                Case STRTG_tipoCondizione.ValoreMemorizzato.ToString
                    GroupMercato.Visible = True
                    PanelSelezione.Visible = True
                    ' With rbSVMercato checked the value refers to the market, and the selection
                    ' is shown but disabled. The area is 500 high.
                    PanelSelezione.Enabled = Not rbSVMercato.Checked
                    PanelParametri.Height = 500

                    PanelParametri.Controls.Add(PanelSV)
                    PanelSV.Dock = DockStyle.Fill

                ' The race cases show only their own panel, with no market, selection or gbRIS.
                Case STRTG_tipoCondizione.Racestatus.ToString
                    PanelParametri.Controls.Add(PanelRaceStatus)
                    PanelRaceStatus.Dock = DockStyle.Fill

                Case STRTG_tipoCondizione.RaceTimer.ToString
                    PanelParametri.Controls.Add(Panel_RaceTimer)
                    Panel_RaceTimer.Dock = DockStyle.Fill

                ' Only the market group is shown beside this panel.
                Case STRTG_tipoCondizione.StrategiaApplicata.ToString
                    GroupMercato.Visible = True
                    PanelParametri.Controls.Add(PanelStrategiaApplicata)
                    PanelStrategiaApplicata.Dock = DockStyle.Fill


            End Select

            ' Runs after the Select Case, so it replaces the hidden default set at the top. It is
            ' True only when a case set aggiornaRISRegola.
            gbRIS.Visible = aggiornaRISRegola

        Catch ex As Exception
            ' A failure is logged with the current method's reflection data and then swallowed, so
            ' the form keeps whatever partial layout it had reached when the exception was thrown.
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Dim firmaMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
            LogError(ex, metodo)
        End Try
    End Sub


End Class
