' Builds a readable name for the action being edited from the current state of the form's controls
' and writes it into txtNomeAzione. RinominaAzione runs from the create-name button. It branches
' on the idSelezione string of the selected action type and joins the text of the controls that
' type uses. It then appends a market suffix from getDescrizioneMercato. GetDescrizioneSelezione
' turns the Selezione1 control's state into text for the branches that name a single selection.
' The remaining handlers keep related controls consistent: stake-mode visibility, the FOK time
' toggle, the back/lay side of the conditional stake, and clearing the dutching positions.
Imports System.IO

Partial Public Class frmEditAzione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Composes the name in place on txtNomeAzione. Any exception is logged and shown instead of
    ''' propagated, so a failure can leave a partly built name in the box.
    ''' </summary>
    Private Sub RinominaAzione()
        Try
            ' Index 0 of the action type combo counts as no choice, and then the existing name is
            ' left untouched.
            If CmbTipoAzione.SelectedIndex > 0 Then
                ' Cleared first because some branches assign only under a condition
                ' (AttivaDisattivaRegola, SospendiRegola). Without a chosen rule they then leave
                ' an empty name instead of a stale one.
                txtNomeAzione.Text = ""

                ' SelectedItem is read late-bound. Its idSelezione is compared with enum member
                ' names through ToString, so each item must carry the enum name as that string.
                Select Case CmbTipoAzione.SelectedItem.idSelezione
                    Case modStrategie.STRTG_tipoAzione.CancellaScommessa.ToString
                        txtNomeAzione.Text = CmbTipoAzione.Text & " " & CmbPuntaBancaCanc.Text

                        ' When "all selections" is checked, the single selection in Selezione1 is
                        ' ignored. The remaining options are then appended in a fixed order, each
                        ' after " | ".
                        If chkCancTutteSel.Checked = True Then
                            txtNomeAzione.Text &= " | " & chkCancTutteSel.Text
                        Else
                            'posso solo selezionare 1
                            If Selezione1.CmbSelezione.SelectedIndex > 0 Then
                                txtNomeAzione.Text &= " | " & GetDescrizioneSelezione()
                            End If
                        End If

                        If chkCancNonAbb.Checked = True Then
                            txtNomeAzione.Text &= " | " & chkCancNonAbb.Text
                        End If

                        If chkCancChiusureTrade.Checked = True Then
                            txtNomeAzione.Text &= " | " & chkCancChiusureTrade.Text
                        End If

                        If chkCancScCond.Checked = True Then
                            txtNomeAzione.Text &= " | " & chkCancScCond.Text
                        End If

                        If chkCancSL.Checked = True Then
                            txtNomeAzione.Text &= " | " & chkCancSL.Text
                        End If

                    Case modStrategie.STRTG_tipoAzione.Dutching.ToString
                        ' SelectedItem objects are concatenated directly and the text ends with a
                        ' space, which the stake part below follows.
                        txtNomeAzione.Text = CmbTipoAzione.Text & " " & CmbPuntaBancaDutching.SelectedItem & " " & CmbTipoDutching.SelectedItem & " "
                        'controllo come è impostato lo stake:
                        If CmbTipoImportoDutching.SelectedIndex = 3 Then
                            'importo relativo a scommessa senza importo
                            If CmbImportoDutVP.SelectedIndex > 0 Then
                                ' In mode 3 the bracket is added only when a real entry (index
                                ' above 0) is chosen. Otherwise nothing follows the trailing
                                ' space.
                                txtNomeAzione.Text &= "[" & CmbImportoDutVP.Text & "]"
                            End If
                        ElseIf CmbTipoImportoDutching.SelectedIndex = 4 Or CmbTipoImportoDutching.SelectedIndex = 5 Then
                            'formule
                            txtNomeAzione.Text &= "[" & txtFormulaImportoDut.Text & "]"
                        ElseIf CmbTipoImportoDutching.SelectedIndex = 6 Then
                            '/SV_Stake(Title="SV_Stake1",Location=0)
                            'compatta formule
                            txtNomeAzione.Text &= "[" & txtNomeSVImportoDut.Text & ", " & CmbSVDoveImportoDut.Text & "]"
                        Else
                            ' Fallback for modes 0 to 2 and any other index. A stake of 5 is
                            ' written with exactly two decimals under BTNUMBERFORMAT, followed by
                            ' the mode name in brackets.
                            txtNomeAzione.Text &= UDStakeDutching.Value.ToString("F2", BTNUMBERFORMAT) & " " & "[" & CmbTipoImportoDutching.Text & "]"
                        End If

                    Case modStrategie.STRTG_tipoAzione.PiazzaScCondizionata.ToString
                        txtNomeAzione.Text = CmbTipoAzione.Text & " " & CmbPuntaBancaScCond.Text & " " & Stake_Piazza_Sc_Cond.getDescr()
                        'posso solo selezionare 1
                        If Selezione1.CmbSelezione.SelectedIndex > 0 Then
                            txtNomeAzione.Text &= " | " & GetDescrizioneSelezione()
                        End If

                    Case modStrategie.STRTG_tipoAzione.PiazzaSuSegnali.ToString
                        txtNomeAzione.Text = CmbTipoAzione.Text

                        If chkSegnaliPunta.Checked = True Then
                            txtNomeAzione.Text &= " " & My.Resources.RisorseBT.STRTG_tipoLato_PUNTA
                        End If
                        If chkSegnaliBanca.Checked = True Then
                            txtNomeAzione.Text &= " " & My.Resources.RisorseBT.STRTG_tipoLato_BANCA
                        End If

                    Case modStrategie.STRTG_tipoAzione.PiazzaScommessa.ToString

                        ' Unlike the other branches, this one starts with the back/lay text rather
                        ' than the action type. The price description is appended with no
                        ' separator.
                        txtNomeAzione.Text = cmbPuntaBanca.Text & " " & Stake_Piazza.getDescr()

                        txtNomeAzione.Text &= getDescrSingolaQuota(Quota_Scommessa)

                        'posso solo selezionare 1
                        If Selezione1.CmbSelezione.SelectedIndex > 0 Then
                            txtNomeAzione.Text &= " | " & GetDescrizioneSelezione()
                        End If

                    Case modStrategie.STRTG_tipoAzione.SpostaScommesse.ToString
                        txtNomeAzione.Text = CmbTipoAzione.Text & " " & cmbPuntaBancaSposta.Text

                        ' The source is either a price or a tag, and the target is either a price
                        ' or a tick offset. Each part is added independently, so any of the four
                        ' combinations can be named.
                        If rbSpostaDaQuota.Checked Then
                            txtNomeAzione.Text &= " | " & getDescrSingolaQuota(Quota_Sposta_Da)
                        Else
                            txtNomeAzione.Text &= " | Tag: " & txtSpostaTag.Text
                        End If
                        If rbSpostaQuota.Checked Then
                            txtNomeAzione.Text &= " » " & getDescrSingolaQuota(Quota_Sposta_A)
                        Else
                            ' A "+" is added only for positive offsets, and negative values carry
                            ' their own minus sign. 3 gives " » +3 Ticks", -2 gives " » -2 Ticks"
                            ' and 0 gives " » 0 Ticks". The line break makes any market suffix
                            ' start on a new line.
                            txtNomeAzione.Text &= " » " & IIf(NUD_SpostaTicks.Value > 0, "+", "") & NUD_SpostaTicks.Value.ToString & " Ticks" & vbCrLf

                        End If

                    Case modStrategie.STRTG_tipoAzione.MostraMessaggio.ToString
                        txtNomeAzione.Text = CmbTipoAzione.Text & " " & "[" & txtMessaggio.Text & "]"

                    Case modStrategie.STRTG_tipoAzione.ResettaEsecRegola.ToString
                        txtNomeAzione.Text = CmbTipoAzione.Text

                        If CmbRegola.SelectedIndex > 0 Then
                            txtNomeAzione.Text &= " " & "[" & CmbRegola.Text & "]"
                        End If

                    Case modStrategie.STRTG_tipoAzione.AttivaDisattivaRegola.ToString
                        If CmbRegola.SelectedIndex > 0 Then
                            ' The text opens with a space and has no action type, only the rule in
                            ' brackets and the active/inactive radio text.
                            txtNomeAzione.Text = " " & "[" & CmbRegola.Text & "]" & " " & IIf(rbRegolaAttiva.Checked, rbRegolaAttiva.Text, rbRegolaDisattiva.Text)
                        End If

                    Case modStrategie.STRTG_tipoAzione.SospendiRegola.ToString
                        If CmbRegola.SelectedIndex > 0 Then
                            ' The resource string is a format whose placeholder receives the pause
                            ' value in seconds.
                            txtNomeAzione.Text = " " & "[" & CmbRegola.Text & "]" & " " & String.Format(My.Resources.RisorseBT.Sospendi_Per_X_Secondi, NUD_Pausa.Value.ToString)
                        End If

                    Case modStrategie.STRTG_tipoAzione.Cashout.ToString
                        txtNomeAzione.Text = CmbTipoAzione.Text

                        ' A total cashout overrides any single selection.
                        If chkCashoutTot.Checked = True Then
                            txtNomeAzione.Text &= " | " & chkCashoutTot.Text
                        Else
                            'posso solo selezionare 1
                            If Selezione1.CmbSelezione.SelectedIndex > 0 Then
                                txtNomeAzione.Text &= " | " & GetDescrizioneSelezione()
                            End If
                        End If
                    ' Void and highlight share the same naming: action type plus an optional
                    ' selection.
                    Case modStrategie.STRTG_tipoAzione.VoidSelezione.ToString,
                        modStrategie.STRTG_tipoAzione.EvidenziaSelezione.ToString
                        txtNomeAzione.Text = CmbTipoAzione.Text

                        'posso solo selezionare 1
                        If Selezione1.CmbSelezione.SelectedIndex > 0 Then
                            txtNomeAzione.Text &= " | " & GetDescrizioneSelezione()
                        End If


                    Case modStrategie.STRTG_tipoAzione.RiproduciSuono.ToString
                        txtNomeAzione.Text = CmbTipoAzione.Text

                        If lblPercorsoSuono.Text.Length > 0 Then
                            ' The two placeholders are expanded to the startup folder and the
                            ' shared files folder. The file name is added only if that path exists
                            ' on disk, so a missing sound leaves just the action type.
                            Dim path As String = Replace(lblPercorsoSuono.Text, "[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni)
                            If File.Exists(path) Then
                                txtNomeAzione.Text &= " <" & IO.Path.GetFileName(path) & ">"
                            End If
                        End If


                    Case modStrategie.STRTG_tipoAzione.InviaEmail.ToString

                        txtNomeAzione.Text = CmbTipoAzione.Text & " @ " & txtEmailToAddress.Text

                    Case modStrategie.STRTG_tipoAzione.MessaggioTelegram.ToString

                        txtNomeAzione.Text = CmbTipoAzione.Text

                    Case modStrategie.STRTG_tipoAzione.AggiungiMercatoAPreferiti.ToString,
                        modStrategie.STRTG_tipoAzione.ApriFinestraMercato.ToString
                        txtNomeAzione.Text = CmbTipoAzione.Text

                    Case modStrategie.STRTG_tipoAzione.ArrestaStrategia.ToString
                        ' A resource word replaces the combo text here. Whichever of the four
                        ' radio buttons is checked adds its text, and if none is checked only the
                        ' word and a space remain.
                        txtNomeAzione.Text = My.Resources.RisorseBT.Arresta & " "

                        If rbStratArresta0.Checked Then
                            txtNomeAzione.Text &= rbStratArresta0.Text
                        ElseIf rbStratArresta1.Checked Then
                            txtNomeAzione.Text &= rbStratArresta1.Text
                        ElseIf rbStratArresta2.Checked Then
                            txtNomeAzione.Text &= rbStratArresta2.Text
                        ElseIf rbStratArresta3.Checked Then
                            txtNomeAzione.Text &= rbStratArresta3.Text

                        End If

                    Case modStrategie.STRTG_tipoAzione.MemorizzaValore.ToString
                        txtNomeAzione.Text = CmbTipoAzione.Text
                        ' The selection part is added only when storing on a selection.
                        ' GetDescrizioneSelezione is called here without the index check used
                        ' elsewhere, so index 0 or 7 leaves the name ending in " | ".
                        If rbSV_Selezione.Checked Then
                            If Not chkSVTutteSel.Checked Then
                                txtNomeAzione.Text &= " | " & GetDescrizioneSelezione()
                            Else
                                txtNomeAzione.Text &= " | " & My.Resources.RisorseBT.Tutte_Le_Selezioni
                            End If

                        End If

                End Select

                ' Applied after every branch, including action types that no Case matches.
                txtNomeAzione.Text &= getDescrizioneMercato()
            End If
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            ' Builds a signature such as "Namespace.frmEditAzione.RinominaAzione()". The
            ' parentheses stay empty because the method takes no parameters.
            Dim descrizioneMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            LogError(ex, metodo)
            ' The form's title is used as the caption, and the exception is not rethrown.
            MessageBox.Show(Me, descrizioneMetodo & vbCrLf & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Function getDescrizioneMercato() As String

        ' The suffix applies only when another market is chosen and its group is shown. Both
        ' conditions are evaluated because And does not short-circuit.
        If rbAltroMercato.Checked And GroupMercato.Visible = True Then
            If CmbMercatoAzione.SelectedIndex > 0 Then
                ' Uses the combo's SelectedValue, not its displayed text, and index 0 counts as no
                ' market chosen.
                Return " | " & CmbMercatoAzione.SelectedValue
            Else
                Return ""
            End If
        Else
            Return ""
        End If
    End Function

    Private Sub BtnCreaNome_Click(sender As Object, e As EventArgs) Handles BtnCreaNome.Click
        RinominaAzione()
    End Sub

    Private Function GetDescrizioneSelezione() As String
        GetDescrizioneSelezione = ""
        ' Index 6 or 8 appends the typed selection name. Indexes 1 to 5, 9 and 10 append the
        ' numeric value, for example index 3 with value 2 gives "<combo text> 2". Index 11 uses
        ' the manual choice text, and 0, 7 or any other index returns "".
        Select Case Selezione1.CmbSelezione.SelectedIndex
            Case 6, 8
                GetDescrizioneSelezione &= Selezione1.CmbSelezione.Text & " " & Selezione1.txtNomeSelezione.Text
            Case 1, 2, 3, 4, 5, 9, 10
                GetDescrizioneSelezione &= Selezione1.CmbSelezione.Text & " " & Selezione1.NUP_Selezione.Value.ToString

            Case 11
                GetDescrizioneSelezione &= Selezione1.cmbSceltaSelManuale.Text
        End Select

    End Function

    Private Sub chkpiazzafok_CheckedChanged(sender As Object, e As EventArgs) Handles chkpiazzafok.CheckedChanged
        ' The FOK time is editable only while the box is checked. Checking it clears
        ' chkFOKIstPiazza, so the two are not left checked together through this handler.
        NUP_Piazza_FokTime.Enabled = chkpiazzafok.Checked
        If chkpiazzafok.Checked = True Then
            chkFOKIstPiazza.Checked = False
        End If
    End Sub

    Private Sub CmbTipoImportoDutching_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbTipoImportoDutching.SelectedIndexChanged
        'visibilita'
        CmbImportoDutVP.Visible = CmbTipoImportoDutching.SelectedIndex = 3
        ' Same index map that RinominaAzione reads: 3 shows the VP combo, 4 and 5 the formula, 6
        ' the stored-value name and location, and anything else the numeric stake. The currency
        ' label appears only for mode 0.
        UDStakeDutching.Visible = CmbTipoImportoDutching.SelectedIndex <> 3 And CmbTipoImportoDutching.SelectedIndex <> 4 And CmbTipoImportoDutching.SelectedIndex <> 5 And CmbTipoImportoDutching.SelectedIndex <> 6
        lblValuta.Visible = CmbTipoImportoDutching.SelectedIndex = 0
        txtFormulaImportoDut.Visible = CmbTipoImportoDutching.SelectedIndex = 4 Or CmbTipoImportoDutching.SelectedIndex = 5
        txtNomeSVImportoDut.Visible = CmbTipoImportoDutching.SelectedIndex = 6
        CmbSVDoveImportoDut.Visible = CmbTipoImportoDutching.SelectedIndex = 6
    End Sub

    Private Sub CmbPuntaBancaScCond_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbPuntaBancaScCond.SelectedIndexChanged
        ' Index 0 means back and any other index lay, which the conditional stake control then
        ' reflects.
        If CmbPuntaBancaScCond.SelectedIndex = 0 Then
            Stake_Piazza_Sc_Cond.SetPunta()
        Else
            Stake_Piazza_Sc_Cond.setbanca()
        End If
    End Sub

    Private Sub BtnSelNessuna_Click(sender As Object, e As EventArgs) Handles BtnSelNessuna.Click
        ' Unchecks every dutching position, and on an empty list the loop does not run.
        For i As Integer = 0 To chkListPosizioniDutching.Items.Count - 1
            chkListPosizioniDutching.SetItemChecked(i, False)
        Next
    End Sub
End Class
