' Drives hover feedback on the monitor list view and saves the monitor window's settings. Each
' mouse move hit-tests the list view to show a tooltip for certain columns. It also records in
' rigaEvidCashOut and rigaEvidStrat which row's cash-out or strategy cell is under the pointer.
' When either index changes, the list view is invalidated so it repaints. Leaving the list view
' resets both indexes to -1, and SaveConfig writes the top-most flag, column layout, formula
' titles and formula definitions to INI keys.
Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms
Imports Betfair.ESAClient.Cache

Partial Public Class frmMonitorMercati
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Number of FormulaN keys SaveConfig always writes; slots past the current formula count are
    ''' written empty, so entries left by an earlier, longer save are cleared.
    ''' </summary>
    Const NUMEROMAXFORMULE As Integer = 30


    ''' <summary>
    ''' INI section for column order, widths, formula titles, blink and strategy-button options and
    ''' the formula definitions.
    ''' </summary>
    Const MONITORSECTCOLUMNS As String = "MonitorColumns"

    ''' <summary>
    ''' SaveConfig calls creaListaTAGColonneVisOrdinate just before reading these two lists; their
    ''' contents are written as comma-joined values in matching order.
    ''' </summary>
    Private listaTAGColonneVis As List(Of String)
    Private listaWIDTHColonneVis As List(Of Integer)

    Private Sub lvmonitor_MouseMove(sender As Object, e As MouseEventArgs) Handles lvmonitor.MouseMove

        Try
            ' Collects whether any highlight index changed, so the list view is invalidated at
            ' most once per mouse move.
            Dim vRedrawCO As Boolean = False

            ' After rows are removed a stored index can point past the last item, e.g. index 7
            ' with 5 items; it is reset to -1 and a repaint is forced.
            If rigaEvidCashOut >= lvmonitor.Items.Count Then
                ' queste variabili fungono da flag così da non restare in attesa della prossima notifica
                ' per forzare il ricalcolo
                rigaEvidCashOut = -1
                vRedrawCO = True
            End If

            If rigaEvidStrat >= lvmonitor.Items.Count Then
                ' queste variabili fungono da flag così da non restare in attesa della prossima notifica
                ' per forzare il ricalcolo
                rigaEvidStrat = -1
                vRedrawCO = True
            End If

            Dim hti As ListViewHitTestInfo = lvmonitor.HitTest(e.X, e.Y)

            If hti.Item IsNot Nothing Then

                Dim iposition As Point = MousePosition
                iposition.Y += 20 ' per evitare che il ToolTip attiri il mouse
                ' A column index of -1 means the column is absent, and AndAlso then skips indexing
                ' SubItems with it. Cells are told apart by reference, the first matching column
                ' wins, and any other cell hides the tooltip. Each tooltip lasts 1000 ms.
                If (COLONNASCOMM_NA) > -1 AndAlso (hti.SubItem Is hti.Item.SubItems(COLONNASCOMM_NA)) Then
                    ToolTip1.Show(My.Resources.RisorseBT.SC_Non_Abbinate, sender, sender.PointToClient(iposition), 1000)
                ElseIf (COLONNASCOMM_AP) > -1 AndAlso (hti.SubItem Is hti.Item.SubItems(COLONNASCOMM_AP)) Then
                    ToolTip1.Show(My.Resources.RisorseBT.SC_Abbinate_Parzialmente, sender, sender.PointToClient(iposition), 1000)
                ElseIf (COLONNASCOMM_A) > -1 AndAlso (hti.SubItem Is hti.Item.SubItems(COLONNASCOMM_A)) Then
                    ToolTip1.Show(My.Resources.RisorseBT.SC_Abbinate_totalmente, sender, sender.PointToClient(iposition), 1000)
                ElseIf (COLONNASCOMM_TR) > -1 AndAlso (hti.SubItem Is hti.Item.SubItems(COLONNASCOMM_TR)) Then
                    ToolTip1.Show(My.Resources.RisorseBT.STRTG_AZ_Canc_Tipo_ChiusureTrade, sender, sender.PointToClient(iposition), 1000)
                ElseIf (COLONNASCOMM_SL) > -1 AndAlso (hti.SubItem Is hti.Item.SubItems(COLONNASCOMM_SL)) Then
                    ' This column's tooltip joins two resource strings with " + ".
                    ToolTip1.Show(My.Resources.RisorseBT.STRTG_AZ_Canc_Tipo_SL_Trade + " + " + My.Resources.RisorseBT.STRTG_AZ_Canc_Tipo_SC_Cond, sender, sender.PointToClient(iposition), 1000)
                ElseIf (COLONNADELAY) > -1 AndAlso (hti.SubItem Is hti.Item.SubItems(COLONNADELAY)) Then
                    ToolTip1.Show(My.Resources.RisorseBT.Rit_scommesse, sender, sender.PointToClient(iposition), 1000)
                Else
                    ToolTip1.Hide(sender)
                End If

                ' Only non-empty cells update the highlights; moving onto an empty cell leaves
                ' both indexes unchanged.
                If hti.Item.Index > -1 AndAlso hti.SubItem IsNot Nothing AndAlso hti.SubItem.Text <> "" Then

                    If COLONNACASHOUT > -1 Then
                        ' Moving from row 3's cash-out cell to row 4's changes the index 3 to 4
                        ' and forces a repaint. Moving on to row 4's delay cell then resets it
                        ' from 4 to -1.
                        If (hti.SubItem Is hti.Item.SubItems(COLONNACASHOUT)) AndAlso hti.SubItem.Text.Length > 0 Then
                            If rigaEvidCashOut <> hti.Item.Index Then
                                rigaEvidCashOut = hti.Item.Index
                                vRedrawCO = True
                            End If
                        ElseIf rigaEvidCashOut > -1 Then
                            rigaEvidCashOut = -1
                            vRedrawCO = True
                        End If
                    End If

                    If (COLONNASTRAT) > -1 Then
                        If (hti.SubItem Is hti.Item.SubItems(COLONNASTRAT)) AndAlso hti.SubItem.Text.Length > 0 Then
                            If rigaEvidStrat <> hti.Item.Index Then
                                rigaEvidStrat = hti.Item.Index
                                vRedrawCO = True
                            End If
                        ElseIf rigaEvidStrat > -1 Then
                            rigaEvidStrat = -1
                            vRedrawCO = True
                        End If
                    End If

                End If

            Else

                ' Pointer over empty list space, with no item under it, clears both highlights.
                If rigaEvidCashOut > -1 AndAlso (COLONNACASHOUT) > -1 Then
                    rigaEvidCashOut = -1
                    vRedrawCO = True
                End If

                If rigaEvidStrat > -1 Then
                    rigaEvidStrat = -1
                    vRedrawCO = True
                End If

            End If

            If vRedrawCO Then
                lvmonitor.Invalidate()
            End If

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod
            String.Format("{0}.{1}({2})",
                          mb.ReflectedType.FullName,
                          mb.Name,
                          String.Join(",", (From x In mb.GetParameters() Select String.Format("{0} {1}", x.ParameterType, x.Name)).ToArray
                                )
                          )
        End Try

    End Sub


    Private Sub TSBDettagli_Click(sender As Object, e As EventArgs) Handles TSB_Dettagli.Click
        Try
            Call GLOB_MAINFORM.InvocaFormWatchList()
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod
            LogError(ex, mb)
            ShowBT_MSGBOX(Me, ex.Message, My.Resources.RisorseBT.Errore, BTMSGBoxIcon.errore, "", "", Nothing, 0, 0, True, "")
        End Try

    End Sub

    Private Sub TSB_OnTop_Click(sender As Object, e As EventArgs) Handles TSB_OnTop.Click
        ' The button's checked state is flipped here and then copied to TopMost, so the two always
        ' match.
        Me.TSB_OnTop.Checked = Not Me.TSB_OnTop.Checked
        Me.TopMost = Me.TSB_OnTop.Checked
    End Sub

    Public Sub SaveConfig()
        Try
            '' Salvataggio in ini
            scriviChiaveINI("TopMostForms", MONITORSECT, IIf(Me.TSB_OnTop.Checked, "1", "0"))
            creaListaTAGColonneVisOrdinate()
            scriviChiaveINI(MONITORSECTCOLUMNS, "Columns", String.Join(",", listaTAGColonneVis))

            Dim listaW As New List(Of String)
            ' Widths are converted to strings in list order, so the Nth width belongs to the Nth
            ' tag in Columns.
            For Each w In listaWIDTHColonneVis
                listaW.Add(w.ToString)
            Next

            scriviChiaveINI(MONITORSECTCOLUMNS, "ColumnsWidth", String.Join(",", listaW))

            scriviChiaveINI(MONITORSECTCOLUMNS, "Formula1Title", CHFormula1.Text)
            scriviChiaveINI(MONITORSECTCOLUMNS, "Formula2Title", CHFormula2.Text)
            scriviChiaveINI(MONITORSECTCOLUMNS, "Formula3Title", CHFormula3.Text)

            scriviChiaveINIBool(MONITORSECTCOLUMNS, "BlinkMatched", Me.m_blinkcolonnavolumi)
            scriviChiaveINIBool(MONITORSECTCOLUMNS, "StrategyButtonsBehavior", Me.IPulsantiStrategiaTSMI.Checked)

            Dim c_formula As Integer = 0

            ' Formulas are numbered from 1 in collection order, each stored as
            ' colonna#tipomercato#formula.
            For Each cf As cl_FormulaMonitor In Me.m_formule
                c_formula += 1
                scriviChiaveINI(MONITORSECTCOLUMNS, "Formula" & c_formula.ToString, cf.colonna.ToString & "#" & cf.tipomercato & "#" & cf.formula)
            Next

            ' With 3 formulas, Formula1 to Formula3 are filled and Formula4 to Formula30 are
            ' written empty. With 30 or more formulas this step is skipped.
            If c_formula < NUMEROMAXFORMULE Then
                For cc As Integer = c_formula + 1 To NUMEROMAXFORMULE
                    scriviChiaveINI(MONITORSECTCOLUMNS, "Formula" & cc.ToString, "")
                Next
            End If
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod
            ' Runs while signing out (frmMain setInterfaccia): the error is only logged.
            LogError(ex, mb)
        End Try

    End Sub

    ''' <summary>
    ''' Clears both highlights, repaints unconditionally and hides the tooltip whenever the pointer
    ''' leaves the list view.
    ''' </summary>
    Private Sub lvmonitor_MouseLeave(sender As Object, e As EventArgs) Handles lvmonitor.MouseLeave
        Try
            rigaEvidCashOut = -1
            rigaEvidStrat = -1
            lvmonitor.Invalidate()
            ToolTip1.Hide(Me)
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod
            String.Format("{0}.{1}({2})",
                          mb.ReflectedType.FullName,
                          mb.Name,
                          String.Join(",", (From x In mb.GetParameters() Select String.Format("{0} {1}", x.ParameterType, x.Name)).ToArray
                                )
                          )
        End Try
    End Sub

End Class
