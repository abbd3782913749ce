' Fills a RichTextBox with a readable description of one part of a betting strategy: a single
' predefined value, the whole list of predefined values, a conditions node, or the true or false
' actions of a rule. Each routine clears the box and then builds the text line by line through
' ScriviTXTDescr, using a heading, blank spacer lines and body lines. Colours come from the shared
' temaSelezionato theme, so the output follows whatever theme is currently selected. The routines
' share no state of their own and can be called in any order.
Imports SyriRen.My.Resources

Partial Public Module modStrategie

    Public Sub ShowValorePredefinito(ByRef strategia As clStrategia, id As Long, ByRef txtbox As RichTextBox)
        ' Clearing first means each call replaces the previous description instead of appending to
        ' it.
        txtbox.Text = ""
        ScriviTXTDescr(txtbox, RisorseBT.ENUM_STRTG_tipoQuotaScommessa_11VALOREPREDEF, True, True, temaSelezionato.genericFG, 12)
        ScriviTXTDescr(txtbox, "", True, True, temaSelezionato.genericFG, 12)
        ' Find returns the first entry whose id matches, or Nothing when none does. In that case
        ' only the heading and the blank line are shown.
        Dim vp = strategia.ValoriPredefiniti.Find(Function(p) p.id = id)
        If vp IsNot Nothing Then
            ScriviTXTDescr(txtbox, RisorseBT.Tipo & ":" & vbTab & vbTab & GetEnumDescriptionLoc(vp.tipo), True, False, temaSelezionato.genericFG, 10)
            ScriviTXTDescr(txtbox, RisorseBT.Nome & ":" & vbTab & vbTab & vp.nome, True, False, temaSelezionato.genericFG, 10)
            ' Quota values are plain numbers, and every other type is shown as currency.
            If vp.tipo = STRTG_tipoValorePredef.Quota Then
                ScriviTXTDescr(txtbox, RisorseBT.Valore & ":" & vbTab & vp.valoredec.ToString(), True, False, temaSelezionato.genericFG, 10)
            Else
                ScriviTXTDescr(txtbox, RisorseBT.Valore & ":" & vbTab & vp.valoredec.ToString("C2", BTNUMBERFORMAT), True, False, temaSelezionato.genericFG, 10)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Redraws the box from empty with a heading, the total number of predefined values, and then
    ''' one coloured line per listed entry.
    ''' </summary>
    Public Sub ShowValoriPredefiniti(ByRef strategia As clStrategia, ByRef txtbox As RichTextBox)
        txtbox.Text = ""
        ScriviTXTDescr(txtbox, RisorseBT.Valori_Predefiniti, True, True, temaSelezionato.genericFG, 12)
        ScriviTXTDescr(txtbox, "", True, False, temaSelezionato.genericFG, 10)
        ' The count covers every entry in the list, whatever its type, so it can exceed the number
        ' of lines printed below.
        ScriviTXTDescr(txtbox, RisorseBT.Numero_Valori_Predefiniti & ":" & vbTab & strategia.ValoriPredefiniti.Count.ToString(), True, False, temaSelezionato.genericFG, 10)
        ScriviTXTDescr(txtbox, "", True, False, temaSelezionato.genericFG, 10)
        ' Only Stake and Quota entries are listed, so other types add to the total above
        ' but get no line of their own.
        For Each vp As clValorePredefinito In strategia.ValoriPredefiniti
            If vp.tipo = STRTG_tipoValorePredef.Stake Then
                ScriviTXTDescr(txtbox, GetEnumDescriptionLoc(vp.tipo) & vbTab & vbTab & vp.nome & " = " & vp.valoredec.ToString("C2", BTNUMBERFORMAT), True, False, temaSelezionato.testoLVrosso, 10)
            ElseIf vp.tipo = STRTG_tipoValorePredef.Quota Then
                ' Concatenating the decimal with & formats it with the current culture, not with
                ' BTNUMBERFORMAT. For example, 1.85 appears as a plain number, while a Stake of 5
                ' is formatted as currency with two decimals.
                ScriviTXTDescr(txtbox, GetEnumDescriptionLoc(vp.tipo) & vbTab & vbTab & vp.nome & " = " & vp.valoredec, True, False, temaSelezionato.testoLVverde, 10)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Reports the node's active state in green or red, the number of counted conditions, how the
    ''' conditions are combined, and then fixed help text in a smaller, disabled colour.
    ''' </summary>
    Public Sub ShowNodoCondizioni(ByRef nodocondizioni As clNodoCondizioni, ByRef txtbox As RichTextBox)
        txtbox.Text = ""
        ScriviTXTDescr(txtbox, RisorseBT.STRTG_NodoCondizioni, True, True, temaSelezionato.genericFG, 12)
        ScriviTXTDescr(txtbox, "", True, False, temaSelezionato.genericFG, 10)
        If nodocondizioni.attivo Then
            ScriviTXTDescr(txtbox, RisorseBT.STRTG_ATTIVO, True, True, temaSelezionato.testoLVverde, 10)
        Else
            ScriviTXTDescr(txtbox, RisorseBT.STRTG_NON_ATTIVO, True, True, temaSelezionato.testoLVrosso, 10)
        End If
        ScriviTXTDescr(txtbox, "", True, False, temaSelezionato.genericFG, 10)
        ScriviTXTDescr(txtbox, RisorseBT.Condizioni.ToUpper, True, True, temaSelezionato.testoLVblu, 10)
        ' When the count is zero, three explanatory resource lines replace the count line.
        ' Otherwise the count is inserted into the STRTG_Nodo_Condizioni format string.
        If nodocondizioni.contaCondizioniNodo(True, False) = 0 Then
            ScriviTXTDescr(txtbox, RisorseBT.STRTG_Nodo_Condizioni_No_Attive, True, False, temaSelezionato.genericFG, 10)
            ScriviTXTDescr(txtbox, RisorseBT.STRG_NodoSempreVer, True, False, temaSelezionato.genericFG, 10)
            ScriviTXTDescr(txtbox, RisorseBT.STRTG_NuovaCond, True, False, temaSelezionato.genericFG, 10)
        Else
            ScriviTXTDescr(txtbox, String.Format(RisorseBT.STRTG_Nodo_Condizioni, nodocondizioni.contaCondizioniNodo(True, False).ToString), True, False, temaSelezionato.genericFG, 10)
        End If
        ScriviTXTDescr(txtbox, "", True, False, temaSelezionato.genericFG, 10)
        ScriviTXTDescr(txtbox, RisorseBT.STRTG_LegameCond & " " & GetEnumDescription(nodocondizioni.legameCondizioni), True, False, temaSelezionato.genericFG, 10)
        ' Only the MIN/MAX link shows numeric bounds. An AND or OR link shows a single explanatory
        ' line instead, and any other value adds nothing here.
        If nodocondizioni.legameCondizioni = STRTG_tipoLegameCond.legameMINMAX Then
            ScriviTXTDescr(txtbox, RisorseBT.STRTG_Condiz_MIN & " " & nodocondizioni.NumeroCondEsatteMin.ToString(), True, False, temaSelezionato.genericFG, 10)
            ' The minimum is checked against the full condizioni.Count, not the count used above.
            ' For example, a minimum of 4 with 3 conditions adds the red error line. The maximum
            ' is printed without any check.
            If nodocondizioni.NumeroCondEsatteMin > nodocondizioni.condizioni.Count Then
                ScriviTXTDescr(txtbox, RisorseBT.STRG_Cond_Errore_MinMax, True, False, temaSelezionato.testoLVrosso, 10)
            End If
            ScriviTXTDescr(txtbox, RisorseBT.STRTG_Condiz_MAX & " " & nodocondizioni.NumeroCondEsatteMax.ToString(), True, False, temaSelezionato.genericFG, 10)
        ElseIf nodocondizioni.legameCondizioni = STRTG_tipoLegameCond.legameAND Then
            ScriviTXTDescr(txtbox, RisorseBT.STRTG_Condiz_AND, True, False, temaSelezionato.genericFG, 10)
        ElseIf nodocondizioni.legameCondizioni = STRTG_tipoLegameCond.legameOR Then
            ScriviTXTDescr(txtbox, RisorseBT.STRTG_Condiz_OR, True, False, temaSelezionato.genericFG, 10)
        End If
        ScriviTXTDescr(txtbox, "", True, False, temaSelezionato.genericFG, 10)
        ' Each "%1" marker in the resource text is turned into a line break, so the stored text
        ' can span several lines.
        ScriviTXTDescr(txtbox, RisorseBT.STRTG_DescrNodoCond.Replace("%1", vbCrLf), True, False, temaSelezionato.genericDisabledFG, 8)
        ScriviTXTDescr(txtbox, RisorseBT.STRTG_DescrGuida, True, False, temaSelezionato.genericDisabledFG, 8)
    End Sub
    ''' <summary>
    ''' Mostra e analizza l'elenco delle Azioni contenute nell'oggetto Regola fornito
    ''' sia quelle che verranno eseguite se le Condizioni sono Vere che quelle Falso
    ''' </summary>
    ''' <param name="IFtrue">Se True mostra le Azioni associare alla verifica accertata delle Condizioni, altrimenti quelle associate al loro non verificarsi</param>
    Public Sub ShowNodoAzioni(ByRef regola As clRegola, ByRef txtbox As RichTextBox, IFtrue As Boolean)
        ' Shows the heading for the chosen branch, then the rule name, then a summary line of
        ' action counts for that branch.
        txtbox.Text = ""
        If IFtrue Then
            ScriviTXTDescr(txtbox, RisorseBT.STRTG_Azioni_della_regola_Cond_Verificate, True, True, temaSelezionato.genericFG, 12)
        Else
            ScriviTXTDescr(txtbox, RisorseBT.STRTG_Azioni_della_regola_Cond_NONVerificate, True, True, temaSelezionato.genericFG, 12)
        End If

        ScriviTXTDescr(txtbox, regola.nome, True, True, temaSelezionato.testoLVblu, 12)
        ScriviTXTDescr(txtbox, "", True, False, temaSelezionato.genericFG, 10)
        If IFtrue Then
            ' ContaAzioni is called once with False and once with True as its first argument. Its
            ' second argument equals IFtrue, so both counts fill the two slots of the branch's
            ' format string for the same branch.
            ScriviTXTDescr(txtbox, String.Format(RisorseBT.STRTG_Conteggio_Azioni_Vero, regola.ContaAzioni(False, True).ToString(), regola.ContaAzioni(True, True).ToString()), True, False, temaSelezionato.genericFG, 10)
        Else
            ScriviTXTDescr(txtbox, String.Format(RisorseBT.STRTG_Conteggio_Azioni_Falso, regola.ContaAzioni(False, False).ToString(), regola.ContaAzioni(True, False).ToString()), True, False, temaSelezionato.genericFG, 10)
        End If
    End Sub


End Module
