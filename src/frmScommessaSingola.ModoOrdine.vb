' Wires the single-bet order form's controls to its state: the runner shown, the live-odds mode
' and the stake types. setModoOrdine must be called first, because it stores the market and runner
' index that the other handlers read, fills the runner context menu and sizes the cases list.
' Later, choosing a runner from the menu or from the button column of LVCasi changes m_iBTR and
' m_idmktb, refreshes the selection label and replays the handler of whichever bet-mode radio
' button is checked. Mouse tracking over LVCasi is kept in m_rigapulsante, which the list repaint
' and the click handler share.
Imports System.Net.Http.Headers
Imports System.Reflection

Partial Public Class frmScommessaSingola
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each combo index maps to one live cashout odds mode, in the same order setModoOrdine uses
    ''' when it sets the index from BTOptions. An index outside 0 to 3, such as -1 when nothing is
    ''' selected, leaves m_tipoquotaco unchanged.
    ''' </summary>
    Private Sub CmbTipoQuotaLive_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbTipoQuotaLive.SelectedIndexChanged
        Try

            Select Case CmbTipoQuotaLive.SelectedIndex
                Case 0
                    m_tipoquotaco = modStrategie.STRTG_tipoQuoteCashoutGlob.quotadisponibile
                Case 1
                    m_tipoquotaco = modStrategie.STRTG_tipoQuoteCashoutGlob.quotadisponibilepiumeno1
                Case 2
                    m_tipoquotaco = modStrategie.STRTG_tipoQuoteCashoutGlob.davantialbook

                Case 3
                    m_tipoquotaco = modStrategie.STRTG_tipoQuoteCashoutGlob.piuredditizia
            End Select




        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' All three combos share one owner-draw routine, so they look the same.
    ''' </summary>
    Private Sub CmbS_DrawItem(sender As Object, e As DrawItemEventArgs) Handles CmbStakeTipo1.DrawItem, CmbStakeTipo2.DrawItem, CmbTipoQuotaLive.DrawItem
        modMain.BT_COMBO_DrawItem(sender, e)
    End Sub


    Private Sub frmScommessaSingola_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' Redraws the list area below the header only if the form is actually visible when
            ' Shown fires.
            If Me.Visible Then
                forzaRidisegnoOltreHeader(LVCasi)
            End If

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub frmScommessaSingola_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        forzaRidisegnoOltreHeader(LVCasi)
    End Sub

    ''' <summary>
    ''' When the market reopens, the selection label is rebuilt so that it reflects the open state.
    ''' </summary>
    Private Sub mybtmkt_DivieneAperto(ByRef sender As Object, dastatoprecedente As Boolean) Handles mybtmkt.DivieneAperto
        Try
            setlblSelezione()
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' The bold 7-point font is kept in a field, and the Closing handler frees it through
    ''' ReleaseGraphicsResources.
    ''' </summary>
    Private Sub InitializeGraphicResources()
        font7bold = New Font("Segoe UI", 7, FontStyle.Bold, GraphicsUnit.Point)
    End Sub


    Private Sub frmScommessaSingola_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ReleaseGraphicsResources()
    End Sub

    Private Sub CmbStakeTipo1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbStakeTipo1.SelectedIndexChanged
        ' The caricamento guard stops stake recalculation while the form is still being loaded.
        ' Otherwise setting the combo during setup would run UDStakeS_ValueChanged too early.
        If Not caricamento Then UDStakeS_ValueChanged(UDStake1)
    End Sub

    Private Sub CmbStakeTipo2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbStakeTipo2.SelectedIndexChanged
        Try
            If Not caricamento Then UDStakeS_ValueChanged(UDStake2)
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


    ''' <summary>
    ''' Tracks which row's button cell (subitem 6) is under the pointer. m_rigapulsante holds that
    ''' row's Tag, or -1 when the pointer is elsewhere.
    ''' </summary>
    Private Sub LVCasi_MouseMove(sender As Object, e As MouseEventArgs) Handles LVCasi.MouseMove
        Try
            forzaRidisegnoOltreHeader(LVCasi)
            Dim hti As ListViewHitTestInfo = LVCasi.HitTest(e.X, e.Y)
            Dim ris As Integer = m_rigapulsante
            If (Not hti.Item Is Nothing AndAlso hti.Item.Index > -1 AndAlso hti.SubItem Is hti.Item.SubItems(6)) Then
                If Not hti.Item Is Nothing Then
                    m_rigapulsante = hti.Item.Tag
                Else
                    m_rigapulsante = -1
                End If
            Else
                m_rigapulsante = -1
            End If
            ' Repaints only when the hovered button row changes, so that plain mouse movement does
            ' not redraw the whole list each time.
            If ris <> m_rigapulsante Then
                LVCasi.Invalidate()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Row selection is cancelled at once. Picking a runner happens through MouseDown on the button
    ''' cell, so highlighted rows would only mislead.
    ''' </summary>
    Private Sub LVCasi_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LVCasi.SelectedIndexChanged
        LVCasi.SelectedItems.Clear()
    End Sub


    ''' <summary>
    ''' Handler attached to each runner item in the context menu. The item's Tag holds the 1-based
    ''' runner index that setModoOrdine gave it.
    ''' </summary>
    Private Sub mnuselezioni_click(sender As Object, e As EventArgs)
        Try

            ' Choosing a different runner sets m_prenotaaggquote so that odds are refreshed.
            ' Choosing the same runner again does not set it.
            If m_iBTR <> sender.tag Then
                m_prenotaaggquote = True
            End If
            m_iBTR = sender.tag
            m_idmktb = mybtmkt.BTRunner(m_iBTR).idB0SuMarketBook


            setlblSelezione()

            ' Replays the handler of the first checked bet-mode radio button, in this order, so
            ' the controls are rebuilt for the newly chosen runner. If none is checked, nothing is
            ' replayed.
            If RBPunta.Checked Then
                RBBanca_CheckedChanged(RBPunta, Nothing)
            ElseIf RBBanca.Checked Then
                RBBanca_CheckedChanged(RBBanca, Nothing)
            ElseIf RBPuntaBanca.Checked Then
                RBBanca_CheckedChanged(RBPuntaBanca, Nothing)
            ElseIf RBBancaPunta.Checked Then
                RBBanca_CheckedChanged(RBBancaPunta, Nothing)
            ElseIf RBPBSubito.Checked Then
                RBBanca_CheckedChanged(RBPBSubito, Nothing)
            ElseIf RbBPSubito.Checked Then
                RBBanca_CheckedChanged(RbBPSubito, Nothing)
            End If
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub


    Private Sub lblSelezione_MouseDown(sender As Object, e As MouseEventArgs) Handles lblSelezione.MouseDown
        Try
            ' The menu appears only once it has items. setModoOrdine adds them only when not in
            ' edit mode, so in edit mode the click does nothing.
            If ContextMenuStrip1.Items.Count > 0 Then
                lblSelezione.ContextMenuStrip.Show(MousePosition)
            End If
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub
    Private Sub LVCasi_MouseLeave(sender As Object, e As EventArgs) Handles LVCasi.MouseLeave
        ' Clears the hover row when the pointer leaves the list, so that a later MouseDown does
        ' not act on a stale row.
        m_rigapulsante = -1
    End Sub

    Private Sub LVCasi_MouseDown(sender As Object, e As MouseEventArgs) Handles LVCasi.MouseDown
        Try
            ' Acts only on a positive row tag. -1 (no button cell under the pointer) is ignored,
            ' and so is 0. The steps that follow are the same as in the menu handler.
            If (m_rigapulsante > 0) Then
                If m_iBTR <> m_rigapulsante Then
                    m_prenotaaggquote = True
                End If
                m_iBTR = m_rigapulsante
                m_idmktb = mybtmkt.BTRunner(m_iBTR).idB0SuMarketBook
                setlblSelezione()


                If RBPunta.Checked Then
                    RBBanca_CheckedChanged(RBPunta, Nothing)
                ElseIf RBBanca.Checked Then
                    RBBanca_CheckedChanged(RBBanca, Nothing)
                ElseIf RBPuntaBanca.Checked Then
                    RBBanca_CheckedChanged(RBPuntaBanca, Nothing)
                ElseIf RBBancaPunta.Checked Then
                    RBBanca_CheckedChanged(RBBancaPunta, Nothing)
                ElseIf RBPBSubito.Checked Then
                    RBBanca_CheckedChanged(RBPBSubito, Nothing)
                ElseIf RbBPSubito.Checked Then
                    RBBanca_CheckedChanged(RbBPSubito, Nothing)
                End If
            End If


        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Loads a market and runner into the form. It sets the odds-mode combo, fills the runner menu
    ''' when modomodifica is False, lays out the cases list according to the market type, applies
    ''' closed or suspended state and picks the help namespace. Exceptions are caught inside, so a
    ''' failure part way through leaves the form partly set up.
    ''' </summary>
    Public Async Sub setModoOrdine(ByVal mybtmercato As clsBTMercato,
                                              ByVal iBTR As Integer,
        ByVal modomodifica As Boolean
                                              )
        Try

            ' Setting SelectedIndex raises the combo handler. m_tipoquotaco is still assigned
            ' directly afterwards, so it matches the option even when the index does not change
            ' and no event fires.
            Select Case BTOptions.CashOut.TipoQuotaCashout
                Case modStrategie.STRTG_tipoQuoteCashoutGlob.quotadisponibile
                    CmbTipoQuotaLive.SelectedIndex = 0
                Case modStrategie.STRTG_tipoQuoteCashoutGlob.quotadisponibilepiumeno1
                    CmbTipoQuotaLive.SelectedIndex = 1
                Case modStrategie.STRTG_tipoQuoteCashoutGlob.davantialbook
                    CmbTipoQuotaLive.SelectedIndex = 2
                Case modStrategie.STRTG_tipoQuoteCashoutGlob.piuredditizia
                    CmbTipoQuotaLive.SelectedIndex = 3
            End Select

            m_tipoquotaco = BTOptions.CashOut.TipoQuotaCashout

            mybtmkt = mybtmercato
            m_iBTR = iBTR

            If Not modomodifica Then


                ' Runners are numbered from 1 to numero_runners. Each menu item's Tag keeps that
                ' index for mnuselezioni_click.
                For i = 1 To mybtmkt.numero_runners
                    Dim CM As ToolStripMenuItem
                    CM = ContextMenuStrip1.Items.Add(mybtmkt.BTRunner(i).selectionNameWH)
                    CM.Tag = i
                    AddHandler CM.Click, AddressOf mnuselezioni_click
                    Dim o1 As ToolStripMenuItem = CM
                    ApplicaSchemaColoriAControllo(o1)
                Next

            End If

            m_idmktb = mybtmkt.BTRunner(m_iBTR).idB0SuMarketBook

            ' m_nrunners counts the runners in the catalogue, which can differ from numero_runners
            ' used in the menu loop above.
            m_nrunners = mybtmkt.btMarketcatalogue.runners.Count
            lblNomeEvento.Text = mybtmkt.getTitoloMercato(False)

            If mybtmkt.btMarketbook.numberOfWinners > 1 Then
                lblNomeEvento.Text &= " [" & String.Format(My.Resources.RisorseBT.Vincitori_N, (mybtmkt.btMarketbook.numberOfWinners).ToString()) & "]"
            End If

            ' The Boolean passed to fillUPDownQuote is True only when the market's top ladder row
            ' is 349.
            fillUPDownQuote(UDQuota1, mybtmkt.RigaLadderMax = 349)
            fillUPDownQuote(UDQuota2, mybtmkt.RigaLadderMax = 349)


            ' Asian handicap double-line markets hide the cases list and show only the disclaimer.
            ' Multiple-winner markets keep the list but end it 10 px above the warning. Other
            ' markets let the list run down to 10 px above the cancel button. For example, with
            ' GBPersistenza at Top 100 and Height 80, the list starts at 200, and with
            ' BtnAnnulla.Top at 500 its height is 290.
            If mybtmkt.btMarketcatalogue.description.bettingType = "ASIAN_HANDICAP_DOUBLE_LINE" Then
                LVCasi.Visible = False
                lblWarning.Text = My.Resources.RisorseBT.Disclaimer_Asian_Handicap
                lblWarning.Visible = True
            ElseIf mybtmkt.btMarketbook.numberOfWinners > 1 Then
                lblWarning.Text = My.Resources.RisorseBT.Disclaimer_Multiple_Winners
                lblWarning.Visible = True
                LVCasi.Top = GBPersistenza.Top + GBPersistenza.Height + 20
                LVCasi.Height = lblWarning.Top - LVCasi.Top - 10

            Else
                LVCasi.Top = GBPersistenza.Top + GBPersistenza.Height + 20
                LVCasi.Height = BtnAnnulla.Top - LVCasi.Top - 10
                lblWarning.Visible = False
            End If

            ' Fills the list only after its size has been set above.
            SetLVCasi()

            If mybtmkt.btMarketbook.status = MarketStatus.CLOSED Then
                SetChiuso()
            ElseIf mybtmkt.btMarketbook.status = MarketStatus.SUSPENDED Then
                SetSospeso()
            End If


            ' The help namespace depends on edit mode, on MODOXTRADER and, outside that mode, on
            ' ExchangeJurisdiction. Each value comes from AESD with API_KEY. A jurisdiction other
            ' than IT, ES or COM leaves the namespace unchanged.
            If modomodifica Then
                If MODOXTRADER Then
                    HelpProvider1.HelpNamespace = AESD("ykssxwis/T7tP53W/vVorc==xQ7nnrrcXnxoULMDEl/vj9vxMxY2+v+NUMCwvLMhgVUzoKNK+2N4ZJj3EQjUUr4NC2R0AXc1oF2sHWsXhWEVW1spy1isgcEW4Oz5TYbQUSrxUktapNC9Gum15V2nkvCUXmtV2OekcTRHxruEGp+00c==", API_KEY)
                End If
            Else
                If MODOXTRADER Then
                    HelpProvider1.HelpNamespace = AESD("cu3R7GXGdLqSREseZuQQrZ==tIJUhDEHVNvG1J1L/xIl6NzByOh4vYyKONKYBImindGyAvKw8Ah0NiFLY0lWzZt4nDtkOWMH5s5hqrwthPqk23iVv6c5qhcLrP5AwhjhtMw+JE012ffcUQW6OAUWHlyZqvCDUemdhQMVhcReCgV7dZkJCsGOvqD3r+sojpHu3ce=", API_KEY)
                Else
                    If ExchangeJurisdiction = "IT" Then
                        HelpProvider1.HelpNamespace = AESD("1paE6sa67cVj9dmPanFgDz==pkcaWSDZcPo0EmXqo5iw2Zp1K+H4i1FSrBjeLgX9b1VNSKa0QCopzAfg9LFr0WPKuz1Y49+8Xgl0+bAlc+7VYhzBnOIbbz/IDtR0mR9DLAUu0VlHv/UqZQPcoSbDqGDtabhSK3sE0jSXS7NQDgD7ua==", API_KEY)
                    ElseIf ExchangeJurisdiction = "ES" Then
                        HelpProvider1.HelpNamespace = AESD("SbDBTBRt7DLszYFnjcbvTh==Ja/BL02XCcv0LKAipbOKJogQj/QMoLzbKi6xRWfxELLBjajCovusMSvByfko+S2fIr7mo71zpYRoTp/v1ph5fFjEsyEdBD6qHc23GCDuqwrmojphnPykbmlu003B4PqfVKOOuzE+mFfm2gbmhVjlaK==", API_KEY)
                    ElseIf ExchangeJurisdiction = "COM" Then
                        HelpProvider1.HelpNamespace = AESD("8XlEhmOoT48lBjrl4t/8tH==uZZjgczy4umvkXRmdtCoIipA8FzhD4lJXR2LE3euMqZ4j+btg4JnmjrDRsfQdAm6bgqJMnbReMcHCepaOj70mEu+IsW2w+NYpiWsOnv4AOLrSAo3inmj7+9E+apjdAOwG4i32fPdFxnbkOD9L/W7pJ==", API_KEY)
                    End If
                End If
            End If

            setlblSelezione()
            ' Shows the fill-or-kill option only for plain back or lay orders, never for the
            ' combined modes, and never in simulation.
            chkFOKIst.Visible = (RBPunta.Checked Or RBBanca.Checked) And Not ModoSIMULAZIONE
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

End Class
