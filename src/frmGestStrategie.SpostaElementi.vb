' Edits the current strategy's properties through a modal dialog and moves its rules, conditions
' and actions one place up or down. All four methods change the shared GESTSTRTG_strategia object
' in place. After a change they redraw the tree with showStrategyTree, show the element in
' txtDescrizione with a Show method, and call afterElementEdit: True after a property edit, False
' after a move. The move methods also enable or disable the up and down toolbar buttons from the
' element's new position. Each method catches any exception and shows it in a warning box instead
' of passing it on.
Imports System.Reflection

Partial Public Class frmGestStrategie
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Fills frmEditStrategia from the strategy, shows it modally, and copies the values back only
    ''' when the dialog returns OK, so cancelling leaves the strategy unchanged. When
    ''' m_strategiabloccata is set, a warning is shown and the dialog never opens.
    ''' </summary>
    Private Sub EditaStrategia()
        Try
            If m_strategiabloccata Then
                Call ShowBT_MSGBOX(Me, My.Resources.RisorseBT.PW_Strategia_Disabled, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                Exit Sub
            End If
            ' The Using block disposes the dialog when the block ends, including when an exception
            ' jumps to the Catch.
            Using f As New frmEditStrategia
            Call f.setStrategia(GESTSTRTG_strategia)
            f.Text = String.Format(My.Resources.RisorseBT.Proprieta_Strategia_nome, GESTSTRTG_strategia.nome)
            ' Comparing a Date to Nothing compares it to the default value (MinValue), so an unset
            ' creation date shows the not-available abbreviation instead of year 1.
            If GESTSTRTG_strategia.dataCreazione = Nothing Then
                f.lblDataCreazione.Text = My.Resources.RisorseBT.Non_Disp_Abbr
            Else
                f.lblDataCreazione.Text = GESTSTRTG_strategia.dataCreazione.ToString("G", BTDATEFORMAT)
            End If
            If GESTSTRTG_strategia.dataLastSave = Nothing Then
                f.lblDataLastSave.Text = My.Resources.RisorseBT.Non_Disp_Abbr
            Else
                f.lblDataLastSave.Text = GESTSTRTG_strategia.dataLastSave.ToString("G", BTDATEFORMAT)
            End If
            f.txtNome.Text = GESTSTRTG_strategia.autoreNome
            f.txtCognome.Text = GESTSTRTG_strategia.autoreCognome
            f.txtemail.Text = GESTSTRTG_strategia.autoreEmail
            f.txtDescrizione.Text = GESTSTRTG_strategia.descrizione
            ' For a signed strategy the checkbox is forced on and hidden, and the author and
            ' description fields become read-only. Because the OK branch copies CheckBox1.Checked
            ' back, firmato stays True.
            If GESTSTRTG_strategia.firmato Then
                f.CheckBox1.Checked = True
                f.CheckBox1.Visible = False
                f.txtNome.ReadOnly = True
                f.txtCognome.ReadOnly = True
                f.txtemail.ReadOnly = True
                f.txtDescrizione.ReadOnly = True
            End If
            'riepiloga mercati
            f.ElencaTipi()
            ' Both lists must be filled before the saved selections are applied, otherwise the
            ' loops below find no items to check.
            f.ElencaNazioni()
            If GESTSTRTG_strategia.VincolaMercati IsNot Nothing Then
                ' Each market-type item's text starts with its code followed by a comma. Matching
                ' on the code plus "," stops a short code from also checking items whose code
                ' merely begins with it, e.g. "AB" matches "AB,x" but not "ABC,x".
                For Each tipo As String In GESTSTRTG_strategia.VincolaMercati
                    For i = 1 To f.listTipiMercato.Items.Count
                        If f.listTipiMercato.Items(i - 1).ToString.StartsWith(tipo & ",") Then
                            f.listTipiMercato.SetItemChecked(i - 1, True)
                        End If
                    Next
                Next
                f.UpdateCounterMKT()
            End If
            If GESTSTRTG_strategia.VincolaNazioni IsNot Nothing Then
                f.selectNazioni(GESTSTRTG_strategia.VincolaNazioni)
            End If
            ' A stored 0 is shown as 100000 in the spinner. On OK the spinner value is written
            ' back, so the strategy then holds 100000.
            If GESTSTRTG_strategia.NmaxScommMercato = 0 Then
                f.NUD_MaxScMkt.Value = 100000
            Else
                f.NUD_MaxScMkt.Value = GESTSTRTG_strategia.NmaxScommMercato
            End If
            If GESTSTRTG_strategia.NmaxScommRunner = 0 Then
                f.NUD_MaxScSel.Value = 100000
            Else
                f.NUD_MaxScSel.Value = GESTSTRTG_strategia.NmaxScommRunner
            End If
            f.chkNascondiDaMenu.Checked = GESTSTRTG_strategia.NascondiDaMenuApplicazione
            f.chkDIsapplicaSeChiuso.Checked = GESTSTRTG_strategia.DisapplicaSeChiuso
            f.chkDisapplicaArresto.Checked = GESTSTRTG_strategia.DisapplicaAllArresto
            ' Shows the time span as a time of day on today's date. Only the hour, minute and
            ' second components are used, so a span of 1.02:30:00 appears as 02:30:00.
            f.DateTimePicker_Arresta.Value = CDate(Date.Today.AddHours(GESTSTRTG_strategia.DeltaTDisapplica.Hours).AddMinutes(GESTSTRTG_strategia.DeltaTDisapplica.Minutes).AddSeconds(GESTSTRTG_strategia.DeltaTDisapplica.Seconds))
            If f.ShowDialog = DialogResult.OK Then
                With GESTSTRTG_strategia
                    .firmato = f.CheckBox1.Checked
                    .autoreNome = f.txtNome.Text
                    .autoreCognome = f.txtCognome.Text
                    .autoreEmail = f.txtemail.Text
                    .descrizione = f.txtDescrizione.Text
                    ' The market list is rebuilt from scratch from the checked items, so types
                    ' that are unchecked in the dialog are dropped.
                    .VincolaMercati = New List(Of String)
                    .VincolaNazioni = New List(Of String)
                    .NmaxScommMercato = CLng(f.NUD_MaxScMkt.Value)
                    .NmaxScommRunner = CLng(f.NUD_MaxScSel.Value)
                    .NascondiDaMenuApplicazione = f.chkNascondiDaMenu.Checked
                    .DisapplicaSeChiuso = f.chkDIsapplicaSeChiuso.Checked
                    .DisapplicaAllArresto = f.chkDisapplicaArresto.Checked
                    ' Only the picker's time of day is read, so the saved span is always under 24
                    ' hours.
                    .DeltaTDisapplica = New TimeSpan(f.DateTimePicker_Arresta.Value.Hour, f.DateTimePicker_Arresta.Value.Minute, f.DateTimePicker_Arresta.Value.Second)
                    For i = 1 To f.listTipiMercato.Items.Count
                        ' Keeps the text before the first comma. For "XYZ,desc", InStr returns 4
                        ' and Mid takes 3 characters, giving "XYZ". An item without a comma gives
                        ' a length of -1, and the resulting exception is handled by the Catch.
                        If f.listTipiMercato.GetItemChecked(i - 1) Then .VincolaMercati.Add(Mid(f.listTipiMercato.Items(i - 1).ToString, 1, InStr(f.listTipiMercato.Items(i - 1).ToString, ",") - 1))
                    Next

                    .VincolaNazioni = f.getListaNazioni

                    ' Mirrors the description in the main form's box. A signed strategy makes that
                    ' box read-only, with the lighter theme background and no placeholder.
                    txtdescrizionestrategia.Text = .descrizione
                    txtdescrizionestrategia.ReadOnly = .firmato
                    If .firmato Then
                        txtdescrizionestrategia.BackColor = temaSelezionato.listvwlighterBG
                        txtdescrizionestrategia.PlaceholderText = ""
                    End If
                End With
                ' Redraws the strategy details in txtDescrizione. True is then passed to
                ' afterElementEdit for a property edit, unlike the False used after moves.
                Call ShowStrategia(GESTSTRTG_strategia, txtDescrizione, True)
                Call afterElementEdit(True)
            End If

            End Using
        Catch ex As Exception
            ' Builds a caller signature from reflection, e.g. "<full type
            ' name>.MoveRegola(System.Boolean moveup,System.String idregola)". For this method the
            ' parentheses are empty because it takes no parameters.
            Dim errInfo As String = $"{MethodBase.GetCurrentMethod().ReflectedType.FullName}.{MethodBase.GetCurrentMethod().Name}({String.Join(",", MethodBase.GetCurrentMethod.GetParameters.Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray)})"
            Call ShowBT_MSGBOX(Me, errInfo & vbCrLf & ex.Message, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
        End Try
    End Sub

    ''' <summary>
    ''' Moves one action one step within its rule. When IFCondTrue is set it uses azioni, otherwise
    ''' azioniCondFalse. An unknown rule or action id, or an action already at the end in the chosen
    ''' direction, changes nothing and skips the redraw.
    ''' </summary>
    Private Sub MoveAzione(ByVal moveup As Boolean, ByVal idazione As String, ByVal idregola As String, ByVal IFCondTrue As Boolean)
        Try
            Dim regola = GESTSTRTG_strategia.getRegolaById(idregola)
            If regola IsNot Nothing Then
                If IFCondTrue Then
                    Dim azione = regola.azioni.Find(Function(o) o.id = idazione)
                    If azione IsNot Nothing Then
                        Dim moved As Boolean = False
                        Dim index = regola.azioni.IndexOf(azione)
                        Dim curpos As Integer
                        ' Moving works by removing the item and inserting it at index ± 1 in the
                        ' shortened list. Example: [A,B,C] with A moved down gives [B,C] after
                        ' removal, then [B,A,C] after inserting at 1.
                        If Not moveup Then
                            ' This guard stops the last action from being inserted past the end of
                            ' the list.
                            If index < regola.azioni.Count - 1 Then
                                regola.azioni.Remove(azione)
                                regola.azioni.Insert(index + 1, azione)
                                moved = True
                                curpos = index + 1
                            End If
                        Else
                            If index > 0 Then
                                regola.azioni.Remove(azione)
                                regola.azioni.Insert(index - 1, azione)
                                moved = True
                                curpos = index - 1
                            End If
                        End If
                        If moved Then
                            ' The tree is rebuilt from the changed strategy and is given the moved
                            ' action's id.
                            Call showStrategyTree(tree, GESTSTRTG_strategia, idazione, Nothing, Nothing)
                            txtDescrizione.Text = ""
                            ' The buttons follow the new position. With three actions and curpos
                            ' 2, Up is enabled and Down is disabled.
                            TSB_MoveUP.Enabled = (curpos > 0)
                            TSB_MoveDown.Enabled = (curpos < regola.azioni.Count - 1)
                            ' The action is found again by id. This is the same object that was
                            ' just moved.
                            Call ShowAzione(GESTSTRTG_strategia, regola.azioni.Find(Function(o) o.id = idazione), txtDescrizione, IFCondTrue)
                            Call afterElementEdit(False)
                        End If
                    End If
                Else
                    ' This branch mirrors the one above for the actions in azioniCondFalse. Its
                    ' position bounds use that list's count.
                    Dim azione = regola.azioniCondFalse.Find(Function(o) o.id = idazione)
                    If azione IsNot Nothing Then
                        Dim moved As Boolean = False
                        Dim index = regola.azioniCondFalse.IndexOf(azione)
                        Dim curpos As Integer
                        If Not moveup Then
                            If index < regola.azioniCondFalse.Count - 1 Then
                                regola.azioniCondFalse.Remove(azione)
                                regola.azioniCondFalse.Insert(index + 1, azione)
                                moved = True
                                curpos = index + 1
                            End If
                        Else
                            If index > 0 Then
                                regola.azioniCondFalse.Remove(azione)
                                regola.azioniCondFalse.Insert(index - 1, azione)
                                moved = True
                                curpos = index - 1
                            End If
                        End If
                        If moved Then
                            Call showStrategyTree(tree, GESTSTRTG_strategia, idazione, Nothing, Nothing)
                            txtDescrizione.Text = ""
                            TSB_MoveUP.Enabled = (curpos > 0)
                            TSB_MoveDown.Enabled = (curpos < regola.azioniCondFalse.Count - 1)
                            Call ShowAzione(GESTSTRTG_strategia, regola.azioniCondFalse.Find(Function(o) o.id = idazione), txtDescrizione, IFCondTrue)
                            Call afterElementEdit(False)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Dim errInfo As String = $"{MethodBase.GetCurrentMethod().ReflectedType.FullName}.{MethodBase.GetCurrentMethod().Name}({String.Join(",", MethodBase.GetCurrentMethod.GetParameters.Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray)})"
            Call ShowBT_MSGBOX(Me, errInfo & vbCrLf & ex.Message, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
        End Try
    End Sub

    ''' <summary>
    ''' Finds the node that holds the condition with getNodoCondByIdCond, then moves the condition
    ''' within that node's condizioni list. It uses the same remove-and-insert step, so conditions
    ''' never leave their node.
    ''' </summary>
    Private Sub MoveCondizione(ByVal moveup As Boolean, ByVal idcondizione As String)
        Try
            Dim nodo = GESTSTRTG_strategia.getNodoCondByIdCond(idcondizione)
            If nodo IsNot Nothing Then
                Dim cnd = nodo.condizioni.Find(Function(o) o.id = idcondizione)
                If cnd IsNot Nothing Then
                    Dim moved As Boolean = False
                    Dim index = nodo.condizioni.IndexOf(cnd)
                    Dim curpos As Integer
                    If Not moveup Then
                        If index < nodo.condizioni.Count - 1 Then
                            nodo.condizioni.Remove(cnd)
                            nodo.condizioni.Insert(index + 1, cnd)
                            moved = True
                            curpos = index + 1
                        End If
                    Else
                        If index > 0 Then
                            nodo.condizioni.Remove(cnd)
                            nodo.condizioni.Insert(index - 1, cnd)
                            moved = True
                            curpos = index - 1
                        End If
                    End If
                    If moved Then
                        Call showStrategyTree(tree, GESTSTRTG_strategia, idcondizione, Nothing, Nothing)
                        txtDescrizione.Text = ""
                        TSB_MoveUP.Enabled = (curpos > 0)
                        TSB_MoveDown.Enabled = (curpos < nodo.condizioni.Count - 1)
                        ' The condition to display is fetched again through the strategy by id
                        ' rather than reusing cnd.
                        Call ShowCondizione(GESTSTRTG_strategia, GESTSTRTG_strategia.getCondizioneById(idcondizione), txtDescrizione)
                        Call afterElementEdit(False)
                    End If
                End If
            End If
        Catch ex As Exception
            Dim errInfo As String = $"{MethodBase.GetCurrentMethod().ReflectedType.FullName}.{MethodBase.GetCurrentMethod().Name}({String.Join(",", MethodBase.GetCurrentMethod.GetParameters.Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray)})"
            Call ShowBT_MSGBOX(Me, errInfo & vbCrLf & ex.Message, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
        End Try
    End Sub

    ''' <summary>
    ''' Moves a rule within the strategy's top-level regole list. Rules are found with Find on that
    ''' list rather than through a node.
    ''' </summary>
    Private Sub MoveRegola(ByVal moveup As Boolean, ByVal idregola As String)
        Try
            Dim regola = GESTSTRTG_strategia.regole.Find(Function(o) o.id = idregola)
            If regola IsNot Nothing Then
                Dim moved As Boolean = False
                Dim index = GESTSTRTG_strategia.regole.IndexOf(regola)
                If Not moveup Then
                    If index < GESTSTRTG_strategia.regole.Count - 1 Then
                        GESTSTRTG_strategia.regole.Remove(regola)
                        GESTSTRTG_strategia.regole.Insert(index + 1, regola)
                        moved = True
                    End If
                Else
                    If index > 0 Then
                        GESTSTRTG_strategia.regole.Remove(regola)
                        GESTSTRTG_strategia.regole.Insert(index - 1, regola)
                        moved = True
                    End If
                End If
                ' When nothing moved, neither the tree nor the description is refreshed, and
                ' afterElementEdit is not called.
                If moved Then
                    Call showStrategyTree(tree, GESTSTRTG_strategia, idregola, Nothing, Nothing)
                    txtDescrizione.Text = ""
                    ' The position is worked out again by searching the list after the move,
                    ' instead of being tracked in a curpos variable as the other move methods do.
                    ' Example: a rule moved to index 0 disables Up.
                    TSB_MoveUP.Enabled = (GESTSTRTG_strategia.regole.IndexOf(GESTSTRTG_strategia.getRegolaById(idregola)) > 0)
                    TSB_MoveDown.Enabled = (GESTSTRTG_strategia.regole.IndexOf(GESTSTRTG_strategia.getRegolaById(idregola)) < GESTSTRTG_strategia.regole.Count - 1)
                    Call ShowRegola(GESTSTRTG_strategia.regole.Find(Function(o) o.id = idregola), txtDescrizione)

                    Call afterElementEdit(False)
                End If
            End If
        Catch ex As Exception
            Dim errInfo As String = $"{MethodBase.GetCurrentMethod().ReflectedType.FullName}.{MethodBase.GetCurrentMethod().Name}({String.Join(",", MethodBase.GetCurrentMethod.GetParameters.Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray)})"
            Call ShowBT_MSGBOX(Me, errInfo & vbCrLf & ex.Message, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
        End Try
    End Sub

End Class
