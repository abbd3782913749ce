' Handles the odds inputs of the single-bet form: the two odds up-down controls, the price
' buttons, the smart-trading checkbox and the track bar. UDQuota_KeyPress filters keystrokes typed
' into UDQuota1 and UDQuota2. Validating restores quota1prima or quota2prima when the text fails
' eQuotaValida. Any change of either control's selected item runs UDQuota1_SelectedItemChanged,
' including changes made by the price buttons. That handler keeps the legs DeltaTicks ladder rows
' apart, rescales the opposite stake, and refreshes the window and the bet or cashout forecast. It
' does nothing while caricamento is set, and the mode radio buttons decide which control each
' price lands in.
Partial Public Class frmScommessaSingola
    Inherits System.Windows.Forms.Form

    Private Sub UDQuota_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles UDQuota1.KeyPress, UDQuota2.KeyPress

        Try
            ' VB's And binds tighter than Or, so this is two pairs: a dot typed while the
            ' separator is a comma, or a comma typed while it is a dot. The warning only informs,
            ' and the character is still dropped further down because it is neither a digit nor
            ' the current separator.
            If e.KeyChar = "." And BTNUMBERFORMAT.NumberDecimalSeparator = "," Or e.KeyChar = "," And BTNUMBERFORMAT.NumberDecimalSeparator = "." Then
                ShowBT_MSGBOX(Me, String.Format(My.Resources.RisorseBT.Avviso_Separatore_Decimale, e.KeyChar, BTNUMBERFORMAT.NumberDecimalSeparator), My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning)
            End If

            ' Enter (Chr(13)) hands the control to ValidaUDQuota instead of inserting a character.
            ' The flag passed is True only when the market's RigaLadderMax is 349, and the same
            ' flag goes to every ladder helper in this file.
            If e.KeyChar = Chr(13) Then
                ValidaUDQuota(sender, mybtmkt.RigaLadderMax = 349)
            Else
                ' Only digits, the current decimal separator and backspace (Chr(8)) get through.
                ' Setting e.Handled discards any other key.
                If IsNumeric(e.KeyChar) Or e.KeyChar = BTNUMBERFORMAT.NumberDecimalSeparator Or e.KeyChar = Chr(8) Then
                Else
                    e.Handled = True
                End If
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            ' Composes a signature such as TypeFullName.UDQuota_KeyPress(System.Object
            ' sender,System.Windows.Forms.KeyPressEventArgs e). The exception is not rethrown, so
            ' it never leaves the handler.
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub


    Private Sub UDQuota1_SelectedItemChanged(sender As Object, e As EventArgs) Handles UDQuota1.SelectedItemChanged, UDQuota2.SelectedItemChanged

        Try

            ' While caricamento is True, filling either control triggers no offset sync, no stake
            ' rescaling and no forecast refresh.
            If Not caricamento Then
                ' With the offset lock on, the other leg is moved to stay DeltaTicks rows away.
                ' getRigaQuota turns odds into a ladder row, and getQuotaRiga turns a row back
                ' into odds.
                If chkBloccaOffset.Checked Then
                    Dim Qreq As Integer
                    ' In these modes leg 2 sits DeltaTicks rows below leg 1. With DeltaTicks 3 and
                    ' UDQuota1 on row 120, UDQuota2 gets the odds of row 117. If the target row
                    ' would fall below 0 or above 349, the other control is left unchanged.
                    If RBBancaPunta.Checked Or RbBPSubito.Checked Then
                        If sender Is UDQuota1 Then
                            Qreq = getRigaQuota(ValoreDecDaTXT(UDQuota1.Text), mybtmkt.RigaLadderMax = 349)
                            ' "#.##" drops trailing zeros, so odds of 2.50 become "2.5", written
                            ' with BTNUMBERFORMAT's separator.
                            If Qreq - DeltaTicks >= 0 Then UDQuota2.SelectedItem = getQuotaRiga(Qreq - DeltaTicks, mybtmkt.RigaLadderMax = 349).ToString("#.##", BTNUMBERFORMAT)
                        End If

                        If sender Is UDQuota2 Then
                            Qreq = getRigaQuota(ValoreDecDaTXT(UDQuota2.Text), mybtmkt.RigaLadderMax = 349)
                            If Qreq + DeltaTicks <= 349 Then UDQuota1.SelectedItem = getQuotaRiga(Qreq + DeltaTicks, mybtmkt.RigaLadderMax = 349).ToString("#.##", BTNUMBERFORMAT)
                        End If
                    ElseIf RBPuntaBanca.Checked Or RBPBSubito.Checked Then

                        If sender Is UDQuota1 Then
                            Qreq = getRigaQuota(ValoreDecDaTXT(UDQuota1.Text), mybtmkt.RigaLadderMax = 349)
                            If Qreq + DeltaTicks <= 349 Then UDQuota2.SelectedItem = getQuotaRiga(Qreq + DeltaTicks, mybtmkt.RigaLadderMax = 349).ToString("#.##", BTNUMBERFORMAT)
                        End If

                        If sender Is UDQuota2 Then
                            Qreq = getRigaQuota(ValoreDecDaTXT(UDQuota2.Text), mybtmkt.RigaLadderMax = 349)
                            If Qreq - DeltaTicks >= 0 Then UDQuota1.SelectedItem = getQuotaRiga(Qreq - DeltaTicks, mybtmkt.RigaLadderMax = 349).ToString("#.##", BTNUMBERFORMAT)
                        End If

                    End If
                End If


                ' Smart trading sizes the opposite stake as stake1 × odds1 ÷ odds2, rounded to 2
                ' decimals. For example, a stake of 10 at 3.0 against 2.5 gives 12.00. The
                ' rescaled leg's stake-type combo is reset to index 0 before its value is written.
                If (RBBancaPunta.Checked Or RBPuntaBanca.Checked Or RBPBSubito.Checked Or RbBPSubito.Checked) AndAlso chkSmartTrading.Checked Then
                    If sender Is UDQuota1 Then
                        CmbStakeTipo2.SelectedIndex = 0
                        UDStake2.Value = Math.Round(lblStake1.Tag * (ValoreDecDaTXT(UDQuota1.Text) / ValoreDecDaTXT(UDQuota2.Text)), 2)
                    ElseIf sender Is UDQuota2 Then
                        CmbStakeTipo1.SelectedIndex = 0
                        ' Mirror case: lblStake2.Tag holds the leg 2 stake, so UDStake1 becomes
                        ' stake2 × odds2 ÷ odds1.
                        UDStake1.Value = Math.Round(lblStake2.Tag * (ValoreDecDaTXT(UDQuota2.Text) / ValoreDecDaTXT(UDQuota1.Text)), 2)
                    End If
                End If

                aggiornaFinestra()
            End If

            If Not caricamento Then
                ' m_modocashout picks which forecast is refreshed. This runs after
                ' aggiornaFinestra.
                If m_modocashout Then
                    AggiornaPrevisioneCashout()
                Else
                    AggiornaPrevisioneScommessa()
                End If
            End If

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try


    End Sub

    Private Sub UDQuota1_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles UDQuota1.Validating
        Try
            ' Invalid text is replaced with quota1prima. e.Cancel keeps focus in UDQuota1, so the
            ' user cannot leave it with bad odds.
            If Not eQuotaValida(sender.text, mybtmkt.RigaLadderMax = 349) Then
                UDQuota1.Text = quota1prima
                e.Cancel = True
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    Private Sub UDQuota2_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles UDQuota2.Validating
        Try
            ' Same rule for UDQuota2, restoring quota2prima.
            If Not eQuotaValida(sender.text, mybtmkt.RigaLadderMax = 349) Then
                UDQuota2.Text = quota2prima
                e.Cancel = True
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    Private Sub chkSmartTrading_CheckedChanged(sender As Object, e As EventArgs) Handles chkSmartTrading.CheckedChanged
        Try
            ' Only ticking the box rescales; unticking leaves both stakes unchanged. In
            ' RBPuntaBanca modes stake 2 comes from lblStake1.Tag. In RBBancaPunta modes stake 1
            ' comes from the current UDStake2.Value.
            If chkSmartTrading.Checked Then
                If RBPuntaBanca.Checked Or RBPBSubito.Checked Then
                    CmbStakeTipo2.SelectedIndex = 0
                    UDStake2.Value = Math.Round(lblStake1.Tag * (ValoreDecDaTXT(UDQuota1.Text) / ValoreDecDaTXT(UDQuota2.Text)), 2)
                ElseIf RBBancaPunta.Checked Or RbBPSubito.Checked Then
                    CmbStakeTipo1.SelectedIndex = 0
                    UDStake1.Value = Math.Round(UDStake2.Value * (ValoreDecDaTXT(UDQuota2.Text) / ValoreDecDaTXT(UDQuota1.Text)), 2)
                End If
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    ''' <summary>
    ''' Shared by the three back price buttons, whose Text holds the price. In single mode the click
    ''' selects RBPunta and fills UDQuota1. RBPuntaBanca modes fill leg 1, and RBBancaPunta modes
    ''' fill leg 2. The ChkQuoteLive box of the filled leg is cleared.
    ''' </summary>
    Private Sub BtnBack3_Click(sender As Object, e As EventArgs) Handles BtnBack3.Click, BtnBack2.Click, BtnBack1.Click
        Try
            If RBBanca.Checked Then
                RBPunta.Checked = True
                UDQuota1.SelectedItem = ValoreDecDaTXT(sender.text).ToString("#.##", BTNUMBERFORMAT)
                ChkQuoteLive1.Checked = False
            ElseIf RBPunta.Checked Then
                UDQuota1.SelectedItem = ValoreDecDaTXT(sender.text).ToString("#.##", BTNUMBERFORMAT)
                ChkQuoteLive1.Checked = False
            ElseIf RBPuntaBanca.Checked Or RBPBSubito.Checked Then
                UDQuota1.SelectedItem = ValoreDecDaTXT(sender.text).ToString("#.##", BTNUMBERFORMAT)
                ChkQuoteLive1.Checked = False
            ElseIf RBBancaPunta.Checked Or RbBPSubito.Checked Then
                UDQuota2.SelectedItem = ValoreDecDaTXT(sender.text).ToString("#.##", BTNUMBERFORMAT)
                ChkQuoteLive2.Checked = False
            End If
            ' Runs even when no mode radio button is checked and no control was set.
            aggiornaFinestra()
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    ''' <summary>
    ''' Mirror of the back buttons. In single mode the click switches to RBBanca and fills UDQuota1.
    ''' RBPuntaBanca modes fill leg 2, and RBBancaPunta modes fill leg 1.
    ''' </summary>
    Private Sub BtnLay3_Click(sender As Object, e As EventArgs) Handles BtnLay3.Click, BtnLay2.Click, BtnLay1.Click
        Try
            If RBPunta.Checked Then
                RBBanca.Checked = True
                UDQuota1.SelectedItem = ValoreDecDaTXT(sender.text).ToString("#.##", BTNUMBERFORMAT)
                ChkQuoteLive1.Checked = False
            ElseIf RBBanca.Checked Then
                UDQuota1.SelectedItem = ValoreDecDaTXT(sender.text).ToString("#.##", BTNUMBERFORMAT)
                ChkQuoteLive1.Checked = False
            ElseIf RBPuntaBanca.Checked Or RBPBSubito.Checked Then
                UDQuota2.SelectedItem = ValoreDecDaTXT(sender.text).ToString("#.##", BTNUMBERFORMAT)
                ChkQuoteLive2.Checked = False
            ElseIf RBBancaPunta.Checked Or RbBPSubito.Checked Then
                UDQuota1.SelectedItem = ValoreDecDaTXT(sender.text).ToString("#.##", BTNUMBERFORMAT)
                ChkQuoteLive1.Checked = False
            End If
            aggiornaFinestra()
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub TrackBar1_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll

        ' Moving the track bar refreshes only the cashout forecast, whatever m_modocashout holds.
        AggiornaPrevisioneCashout()

    End Sub


End Class
