Imports Newtonsoft.Json
Imports SyriRen.modMain
Imports System.Windows.Forms
Imports Betfair.ESAClient.Protocol
Imports System.Reflection
Imports System.Globalization
Imports SyriRen.modOpzioni

Partial Public Module modStrategie

    ''' <summary>
    ''' Visualizza azione in casella di testo
    ''' </summary>
    ''' <param name="strategia"></param>
    ''' <param name="azione"></param>
    Public Sub ShowAzione(ByRef strategia As clStrategia, ByRef azione As clAzione, ByRef txtbox As System.Windows.Forms.RichTextBox, ByVal condTrue As Boolean)
        ' Builds the full summary of one action in the box: a heading with the condition result,
        ' the active flag, the type, then type-specific parameters, the target market for the
        ' types listed near the end, and the priority. condTrue only switches the heading text
        ' between verified and not verified. Nothing in this method reassigns the ByRef arguments.
        txtbox.Text = ""
        ' Every branch below converts ParametriAz to a concrete parameter class and reads its
        ' members. So a missing parameter object is reported here in red at size 12, and the
        ' method stops before any branch runs.
        If azione.ParametriAz Is Nothing Then
            ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Errore_Parametri_Azione, True, True, temaSelezionato.testoLVrosso, 12)
            ' Returning here also skips the market and priority sections at the end. Because the
            ' box was cleared just above, the only thing left in it is this one error line, and
            ' none of the branches below run.
            Exit Sub
        End If
        ' The first heading joins the action label and the condition result with " | ". IIf
        ' returns an Object, and the & operator turns it into text. With condTrue False, for
        ' example, the line reads the action label, then " | ", then the not-verified text.
        ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_Azione & " | " & IIf(condTrue, My.Resources.RisorseBT.Condizioni_Verificate, My.Resources.RisorseBT.Condizioni_Non_Verificate), True, True, temaSelezionato.genericFG, 12)
        ' The action's name sits on its own line in the blue theme colour, at size 12 like the
        ' heading. From here on, every write uses size 10 unless a branch chooses otherwise.
        ScriviTXTDescr(txtbox, azione.nome, True, True, temaSelezionato.testoLVblu, 12)
        ' Empty text with the third argument True gives a blank spacer line. The same pattern at
        ' the other empty writes separates the sections of the summary.
        ScriviTXTDescr(txtbox, "", True, False, temaSelezionato.genericFG, 10)
        ' The active flag sets both the word and its colour: green for an active action and red
        ' for an inactive one.
        If azione.attiva Then
            ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_ATTIVA, True, True, temaSelezionato.testoLVverde, 10)
        Else
            ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_NON_ATTIVA, True, True, temaSelezionato.testoLVrosso, 10)
        End If
        ScriviTXTDescr(txtbox, "", True, False, temaSelezionato.genericFG, 10)
        ' The type label goes on its own line, and the next write adds the localized type
        ' description under it.
        ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_Tipo_Azione, True, True, temaSelezionato.genericFG, 10)
        ' ToUpper follows the current culture's casing rules.
        ScriviTXTDescr(txtbox, GetEnumDescriptionLoc(azione.tipo).ToUpper(), True, True, temaSelezionato.testoLVverde, 10)
        ScriviTXTDescr(txtbox, "", True, False, temaSelezionato.genericFG, 10)
        ' The favourites action has only a note and no parameters, so its Parametri heading is
        ' left out.
        If azione.tipo <> STRTG_tipoAzione.AggiungiMercatoAPreferiti Then
            ' Every type except the favourites action gets this heading, including types with no
            ' Case below. Such types show the heading with nothing under it.
            ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_Parametri, True, True, temaSelezionato.genericFG, 10)
        End If
        ' Action types with no Case below show only the common heading, and for the listed types
        ' the market and priority.
        Select Case azione.tipo
            ' The place-bet branch gathers its whole parameter block in s and writes it in one
            ' call near the end. Only the tag is written separately.
            Case STRTG_tipoAzione.PiazzaScommessa
                ' This conversion assumes ParametriAz holds the class that matches azione.tipo. An
                ' object of another class throws at this assignment, not later.
                Dim parametriSC As clPA_PiazzaScommessa = azione.ParametriAz
                ' Each piece added to s ends with vbCrLf, so each becomes its own line when the
                ' block is written. The few pieces without a break stay on the line of whatever
                ' comes next.
                Dim s As String = ""
                ' TutteLeSelezioni overrides everything else: no single selection is listed.
                ' TutteTranneSel only adds a heading line, and the selection line after it lists
                ' what is excluded.
                If parametriSC.TutteLeSelezioni Then
                    ' With TutteLeSelezioni set, sceltaSelezione and the except flag are not read,
                    ' so only the all-selections line appears.
                    s &= My.Resources.RisorseBT.Tutte_Le_Selezioni & vbCrLf
                Else
                    If parametriSC.TutteTranneSel Then
                        s &= My.Resources.RisorseBT.Tutte_Le_Selezioni_Tranne_Indicate & vbCrLf
                    End If
                    ' For Qualsiasi_VM the enum's own description is left out and only the detail
                    ' text is shown. Otherwise the two texts are joined with no separator.
                    If parametriSC.sceltaSelezione = STRTG_tipoSelezione.Qualsiasi_VM Then
                        ' getDescrizioneTipoSelezione is given the whole parameter object and
                        ' supplies the detail text that follows the "Selezione: " label.
                        s &= My.Resources.RisorseBT.Selezione & ": " & getDescrizioneTipoSelezione(parametriSC) & vbCrLf
                    Else
                        s &= My.Resources.RisorseBT.Selezione & ": " & GetEnumDescriptionLoc(parametriSC.sceltaSelezione) & getDescrizioneTipoSelezione(parametriSC) & vbCrLf
                    End If
                End If
                ' lato is printed with ToString, so this line shows the enum member name. Most
                ' other branches show the localized description from GetEnumDescriptionLoc.
                s &= My.Resources.RisorseBT.Lato & ": " & parametriSC.lato.ToString() & vbCrLf
                ' The quote line depends on tipoquota. A fixed quote is printed as a number, and
                ' the dynamic kinds listed below print their description. A tipoquota in neither
                ' set writes no quote line here. ValorePredefinito is one such value, since it is
                ' not in this branch's list.
                If parametriSC.tipoquota = STRTG_tipoQuotaScommessa.QuotaFissa Then
                    ' "#.##" keeps at most two decimals and drops the separator when no decimals
                    ' remain. For example, 2.5 gives "2.5", 3 gives "3", 1.999 gives "2", and 0.5
                    ' gives ".5" with no leading zero.
                    s &= My.Resources.RisorseBT.Quota & ": " & parametriSC.quota.ToString("#.##", BTNUMBERFORMAT) & " [" & GetEnumDescriptionLoc(parametriSC.tipoquota) & "]" & vbCrLf
                ElseIf parametriSC.tipoquota = STRTG_tipoQuotaScommessa.MigliorePunta _
                    Or parametriSC.tipoquota = STRTG_tipoQuotaScommessa.MiglioreBanca _
                    Or parametriSC.tipoquota = STRTG_tipoQuotaScommessa.UQS _
                    Or parametriSC.tipoquota = STRTG_tipoQuotaScommessa.QuotaMinScambiata _
                    Or parametriSC.tipoquota = STRTG_tipoQuotaScommessa.QuotaMaxScambiata _
                    Or parametriSC.tipoquota = STRTG_tipoQuotaScommessa.QuotaPiuScambiata _
                    Or parametriSC.tipoquota = STRTG_tipoQuotaScommessa.RifScommessaPrec _
                    Or parametriSC.tipoquota = STRTG_tipoQuotaScommessa.QuotaMediaScPunta _
                    Or parametriSC.tipoquota = STRTG_tipoQuotaScommessa.QuotaMediaScBanca _
                    Or parametriSC.tipoquota = STRTG_tipoQuotaScommessa.Formula _
                    Or parametriSC.tipoquota = STRTG_tipoQuotaScommessa.FormulaQM _
                    Or parametriSC.tipoquota = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                    ' The description is written without a line break, so the formula or
                    ' stored-value brackets and the delta text continue on the same line. The
                    ' delta branches below supply the line break.
                    s &= My.Resources.RisorseBT.Quota & ": " & GetEnumDescriptionLoc(parametriSC.tipoquota)

                    If parametriSC.tipoquota = STRTG_tipoQuotaScommessa.Formula Or parametriSC.tipoquota = STRTG_tipoQuotaScommessa.FormulaQM Then
                        ' The formula text follows the description directly in square brackets,
                        ' with no space between them.
                        s &= "[" & parametriSC.formulaquota & "]"
                    ElseIf parametriSC.tipoquota = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                        ' A stored value shows its name and where it is kept, inside one pair of
                        ' brackets, for example "[name, place]".
                        s &= "[" & parametriSC.svNome & ", " & GetEnumDescriptionLoc(parametriSC.svDove) & "]"
                    End If

                    ' For ticks the sign word is chosen with >= 0, so a zero delta reads "più 0".
                    ' The count is then written as a magnitude: -3 becomes " meno 3 ticks".
                    If parametriSC.deltaTipo = STRTG_tipoDeltaQuota.ticks Then
                        ' With deltaticks 2 the quote line ends " più 2 ticks". With -1 it ends "
                        ' meno 1 ticks".
                        If parametriSC.deltaticks >= 0 Then
                            s &= " " & My.Resources.RisorseBT.più & " "
                        Else
                            s &= " " & My.Resources.RisorseBT.meno & " "
                        End If
                        s &= Math.Abs(parametriSC.deltaticks).ToString() & " ticks" & vbCrLf
                    ElseIf parametriSC.deltaTipo = STRTG_tipoDeltaQuota.quota Then
                        ' For decimal deltas only a strictly positive value gets "più", so zero
                        ' reads "meno 0". The number itself is always written without a sign.
                        If parametriSC.deltaDec > 0 Then
                            s &= " " & My.Resources.RisorseBT.più & " "
                        Else
                            s &= " " & My.Resources.RisorseBT.meno & " "
                        End If
                        ' ToString with no format uses the current culture, so a delta of 0.05
                        ' shows the current culture's decimal separator.
                        s &= Math.Abs(parametriSC.deltaDec).ToString() & vbCrLf
                    ElseIf parametriSC.deltaTipo = STRTG_tipoDeltaQuota.perc_quota Then
                        If parametriSC.deltaDec > 0 Then
                            s &= " " & My.Resources.RisorseBT.più & " "
                        Else
                            s &= " " & My.Resources.RisorseBT.meno & " "
                        End If
                        ' The percentage delta is printed as stored, with no scaling. A deltaDec
                        ' of 5 reads "5% ...", unlike percentualeCO, which is multiplied by 100.
                        s &= Math.Abs(parametriSC.deltaDec).ToString() & "% " & My.Resources.RisorseBT.su_quota & vbCrLf
                    ElseIf parametriSC.deltaTipo = STRTG_tipoDeltaQuota.perc_quota_meno_uno Then
                        If parametriSC.deltaDec > 0 Then
                            s &= " " & My.Resources.RisorseBT.più & " "
                        Else
                            s &= " " & My.Resources.RisorseBT.meno & " "
                        End If
                        ' This form matches the percentage delta above, except that the label
                        ' refers to the quote minus one.
                        s &= Math.Abs(parametriSC.deltaDec).ToString() & "% " & My.Resources.RisorseBT.su_quota_meno_1 & vbCrLf
                    End If

                    ' Here the exclude-own-bets line follows every dynamic quote type. In the
                    ' conditional, cancel and cash-out branches it appears only for the best back
                    ' or best lay quote.
                    s &= My.Resources.RisorseBT.STRTG_Escludi_Mie_Scomm & " " & IIf(parametriSC.escludimiescommesse, My.Resources.RisorseBT.SI, My.Resources.RisorseBT.NO) & vbCrLf
                End If

                ' RifScommessaPrec is also in the dynamic list above, so its quote line is already
                ' written. This block adds the reference-bet kind, its side and the matching
                ' states, one line per enabled state.
                If parametriSC.tipoquota = STRTG_tipoQuotaScommessa.RifScommessaPrec Then
                    ' This one statement writes three lines: the reference-bet heading, the
                    ' reference kind indented by one space, and the reference side indented by one
                    ' space.
                    s &= My.Resources.RisorseBT.STRTG_AZ_PIAZZA_Prec & vbCrLf & " " & GetEnumDescriptionLoc(parametriSC.tiporifprec) & vbCrLf & " " & My.Resources.RisorseBT.Lato & ": " & GetEnumDescriptionLoc(parametriSC.tiporifprecPB) & vbCrLf
                    ' The matching-state heading is written even when none of the three flags
                    ' below is set. In that case it stands alone.
                    s &= " " & My.Resources.RisorseBT.Stato_Abbinamento & vbCrLf
                    ' The three state flags are checked separately, so any mix of them can be
                    ' listed, one line each, indented by two spaces.
                    If parametriSC.RifPrecTotAbb Then s &= "  " & My.Resources.RisorseBT.SC_Abbinate_totalmente & vbCrLf
                    If parametriSC.RifPrecParzAbb Then s &= "  " & My.Resources.RisorseBT.SC_Abbinate_Parzialmente & vbCrLf
                    If parametriSC.RifPrecNonAbb Then s &= "  " & My.Resources.RisorseBT.SC_Non_Abbinate & vbCrLf
                End If

                ' The Stake label is a fixed English word, followed on the next lines by the text
                ' from getDescrizioneParametriStake.
                s = s & "Stake: " & vbCrLf
                ' The stake description gets the parameter object, the strategy and the bet's own
                ' side. The extra vbCrLf leaves a blank line before the fill-or-kill line.
                s &= getDescrizioneParametriStake(parametriSC, strategia, parametriSC.lato) & vbCrLf

                ' The label has no line break, so exactly one of the three states below finishes
                ' the same line.
                s &= "Fill Or Kill: "
                ' fillorkill is checked first, so when both it and fok_istantaneo are set only the
                ' timed form with its seconds appears.
                If parametriSC.fillorkill Then
                    ' With fokseconds 5 the line reads "Fill Or Kill: ", the active word, "5" and
                    ' the seconds abbreviation.
                    s &= My.Resources.RisorseBT.STRTG_ATTIVO & " " & parametriSC.fokseconds.ToString() & " " & My.Resources.RisorseBT.Abbrev_sec & vbCrLf
                ElseIf parametriSC.fok_istantaneo Then
                    s &= My.Resources.RisorseBT.FOK_Istantaneo & vbCrLf
                Else
                    s &= My.Resources.RisorseBT.STRTG_NON_ATTIVO & vbCrLf
                End If
                ' This blank line separates the fill-or-kill line from the persistence line.
                s &= vbCrLf
                ' Only a persistenza of exactly 0 reads LAPSE. Every other value reads PERSIST.
                s &= My.Resources.RisorseBT.Persistenza & ": " & IIf(parametriSC.persistenza = 0, My.Resources.RisorseBT.LAPSE, My.Resources.RisorseBT.PERSIST) & vbCrLf

                ' The trading lines appear only when trading is set. The stop-loss block further
                ' down is checked separately and can appear without them.
                If parametriSC.trading Then
                    ' The closing side is shown as the opposite of lato: Punta gives BANCA, and
                    ' any other side gives PUNTA.
                    s &= My.Resources.RisorseBT.Trading_attivo & " (" & My.Resources.RisorseBT.Scommessa & " " & IIf(parametriSC.lato = STRTG_tipoLato.Punta, My.Resources.RisorseBT.STRTG_tipoLato_BANCA, My.Resources.RisorseBT.STRTG_tipoLato_PUNTA) & ")" & vbCrLf
                    ' The smart-trading line is nested in the trading block, so tradingSmart shows
                    ' nothing when trading is off.
                    If parametriSC.tradingSmart Then
                        s &= My.Resources.RisorseBT.Smart_Trading_Attivo & vbCrLf
                    End If

                    ' "Offset: " has no line break. If tradingdeltaTipo matches none of the four
                    ' kinds, the next text continues on this line.
                    s &= "Offset: "
                    If parametriSC.tradingdeltaTipo = STRTG_tipoDeltaQuota.ticks Then
                        ' The tick offset is printed as stored, sign included. The decimal and
                        ' percentage offsets below go through Math.Abs and lose their sign.
                        s &= parametriSC.tradingNTicks.ToString & " (" & My.Resources.RisorseBT.Numero_ticks & ")" & vbCrLf
                    ElseIf parametriSC.tradingdeltaTipo = STRTG_tipoDeltaQuota.quota Then
                        s &= Math.Abs(parametriSC.tradingdeltadec).ToString & " (" & My.Resources.RisorseBT.Quota & ")" & vbCrLf
                    ElseIf parametriSC.tradingdeltaTipo = STRTG_tipoDeltaQuota.perc_quota Then
                        s &= Math.Abs(parametriSC.tradingdeltadec).ToString & "% " & My.Resources.RisorseBT.su_quota & vbCrLf
                    ElseIf parametriSC.tradingdeltaTipo = STRTG_tipoDeltaQuota.perc_quota_meno_uno Then
                        s &= Math.Abs(parametriSC.tradingdeltadec).ToString & "% " & My.Resources.RisorseBT.su_quota_meno_1 & vbCrLf
                    End If

                    If parametriSC.ripetisuccesso Then
                        ' The leading vbCrLf leaves a blank line before the repeat line. The
                        ' repeat count follows in brackets, so NRO_Rip 3 shows "(3)".
                        s &= vbCrLf & My.Resources.RisorseBT.Ripeti_su_successo & " (" & parametriSC.NRO_Rip.ToString & ")" & vbCrLf
                    End If
                End If
                ' The stop-loss block starts with a blank line. Its Smart and chase flags each add
                ' their own line when set.
                If parametriSC.SL_attivo Then
                    s &= vbCrLf & My.Resources.RisorseBT.Stop_Loss_Attivo & vbCrLf
                    If parametriSC.SL_Smart Then
                        s &= "Smart" & vbCrLf
                    End If
                    If parametriSC.SL_Insegui Then
                        s &= My.Resources.RisorseBT.Insegui & vbCrLf
                    End If

                    ' In ticks mode the activation point is read from SL_Attiva_A. The three
                    ' decimal modes read Attiva_A_deltadec instead, so each mode shows a different
                    ' field.
                    If parametriSC.Attiva_A_deltaTipo = STRTG_tipoDeltaQuota.ticks Then
                        s &= My.Resources.RisorseBT.Attiva_a & ": " & parametriSC.SL_Attiva_A.ToString & " (" & My.Resources.RisorseBT.Numero_ticks & ")" & vbCrLf
                    ElseIf parametriSC.Attiva_A_deltaTipo = STRTG_tipoDeltaQuota.quota Then
                        s &= My.Resources.RisorseBT.Attiva_a & ": " & Math.Abs(parametriSC.Attiva_A_deltadec).ToString & " (" & My.Resources.RisorseBT.Quota & ")" & vbCrLf
                    ElseIf parametriSC.Attiva_A_deltaTipo = STRTG_tipoDeltaQuota.perc_quota Then
                        s &= My.Resources.RisorseBT.Attiva_a & ": " & Math.Abs(parametriSC.Attiva_A_deltadec).ToString & "% " & My.Resources.RisorseBT.su_quota & vbCrLf
                    ElseIf parametriSC.Attiva_A_deltaTipo = STRTG_tipoDeltaQuota.perc_quota_meno_uno Then
                        s &= My.Resources.RisorseBT.Attiva_a & ": " & Math.Abs(parametriSC.Attiva_A_deltadec).ToString & "% " & My.Resources.RisorseBT.su_quota_meno_1 & vbCrLf
                    End If

                    ' The place point follows the same rule as the activation point: SL_Piazza_A
                    ' in ticks mode, Piazza_A_deltadec in the other three modes.
                    If parametriSC.Piazza_A_deltaTipo = STRTG_tipoDeltaQuota.ticks Then
                        s &= My.Resources.RisorseBT.Piazza_a & ": " & parametriSC.SL_Piazza_A.ToString & " (" & My.Resources.RisorseBT.Numero_ticks & ")" & vbCrLf
                    ElseIf parametriSC.Piazza_A_deltaTipo = STRTG_tipoDeltaQuota.quota Then
                        s &= My.Resources.RisorseBT.Piazza_a & ": " & Math.Abs(parametriSC.Piazza_A_deltadec).ToString & " (" & My.Resources.RisorseBT.Quota & ")" & vbCrLf
                    ElseIf parametriSC.Piazza_A_deltaTipo = STRTG_tipoDeltaQuota.perc_quota Then
                        s &= My.Resources.RisorseBT.Piazza_a & ": " & Math.Abs(parametriSC.Piazza_A_deltadec).ToString & "% " & My.Resources.RisorseBT.su_quota & vbCrLf
                    ElseIf parametriSC.Piazza_A_deltaTipo = STRTG_tipoDeltaQuota.perc_quota_meno_uno Then
                        s &= My.Resources.RisorseBT.Piazza_a & ": " & Math.Abs(parametriSC.Piazza_A_deltadec).ToString & "% " & My.Resources.RisorseBT.su_quota_meno_1 & vbCrLf
                    End If

                End If
                ' The whole parameter block is written in one call at normal weight. The tag
                ' follows in a separate call only when it is present.
                ScriviTXTDescr(txtbox, s, True, False, temaSelezionato.genericFG, 10)
                ' AndAlso stops before Trim when idPiazza is Nothing. A tag made only of blanks is
                ' not shown.
                If parametriSC.idPiazza IsNot Nothing AndAlso parametriSC.idPiazza.Trim.Length > 0 Then
                    ' The tag goes on its own line after the parameter block, for example "Tag:
                    ' abc".
                    ScriviTXTDescr(txtbox, "Tag: " & parametriSC.idPiazza, True, False, temaSelezionato.genericFG, 10)
                End If

            ' The back and lay sides are independent. Either, both or neither may be listed, each
            ' with its own stake, quote and range flag.
            Case STRTG_tipoAzione.PiazzaSuSegnali
                ' This branch puts its text in txt and writes it in one call. Only the tag is
                ' written separately.
                Dim parametriAZ As clPA_PiazzaSuSegnali = azione.ParametriAz
                Dim txt As String = ""
                ' The provider line appears only when the name is not blank.
                If parametriAZ.nomeprovider IsNot Nothing AndAlso parametriAZ.nomeprovider.Trim.Length > 0 Then
                    ' The provider name is printed as stored. Only a Nothing or blank value skips
                    ' the line.
                    txt &= "Provider: " & parametriAZ.nomeprovider & vbCrLf
                End If
                If parametriAZ.piazza_punta Then
                    ' The back side starts with the side label. Under it come the stake, the quote
                    ' and, if set, the ignore-range line.
                    txt &= My.Resources.RisorseBT.STRTG_tipoLato_PUNTA & vbCrLf
                    ' The stake description is given Punta explicitly here, not a field from the
                    ' parameters, because each side has its own stake object.
                    txt &= getDescrizioneParametriStake(parametriAZ.stakepunta, strategia, STRTG_tipoLato.Punta) & vbCrLf
                    ' getDescrizioneParametriQuota gets the back side's own quote object and
                    ' returns its text.
                    txt &= getDescrizioneParametriQuota(parametriAZ.quotapunta) & vbCrLf
                    If parametriAZ.ignorarangequotepunta Then txt &= My.Resources.RisorseBT.Ignora_limiti_quote_punta & vbCrLf
                End If
                If parametriAZ.piazza_banca Then
                    txt &= My.Resources.RisorseBT.STRTG_tipoLato_BANCA & vbCrLf
                    ' The lay side mirrors the back side and passes Banca with its own stake and
                    ' quote objects.
                    txt &= getDescrizioneParametriStake(parametriAZ.stakebanca, strategia, STRTG_tipoLato.Banca) & vbCrLf
                    txt &= getDescrizioneParametriQuota(parametriAZ.quotabanca) & vbCrLf
                    If parametriAZ.ignorarangequotebanca Then txt &= My.Resources.RisorseBT.Ignora_limiti_quote_banca & vbCrLf
                End If
                ' These three flags are listed after both sides, whichever sides are enabled. With
                ' neither side nor any flag, only the provider line is left.
                If parametriAZ.usaquotasegnale Then txt &= My.Resources.RisorseBT.Usa_quota_segnale & vbCrLf
                If parametriAZ.solosegnalimaipiazzati Then txt &= My.Resources.RisorseBT.Solo_Segnali_Mai_Piazzati & vbCrLf
                If parametriAZ.modulastakepoints Then txt &= My.Resources.RisorseBT.Segnali_Modula_Stake & vbCrLf
                ' If there is no provider, no side and no flag, txt is empty and this write only
                ' adds an empty line.
                ScriviTXTDescr(txtbox, txt, True, False, temaSelezionato.genericFG, 10)
                If parametriAZ.idPiazza IsNot Nothing AndAlso parametriAZ.idPiazza.Trim.Length > 0 Then
                    ScriviTXTDescr(txtbox, "Tag: " & parametriAZ.idPiazza, True, False, temaSelezionato.genericFG, 10)
                End If

            ' For moving bets the selection fields live on the nested ParametriSel object, not on
            ' the parameter class itself.
            Case STRTG_tipoAzione.SpostaScommesse

                ' The move branch collects everything, tag included, in s and writes it in one
                ' call at the end.
                Dim parametriScString As clPA_SpostaScommessa = azione.ParametriAz

                Dim s As String = ""
                ' The selection fields are read from ParametriSel, and that object is also what
                ' getDescrizioneTipoSelezione receives below.
                If parametriScString.ParametriSel.TutteLeSelezioni Then
                    s &= My.Resources.RisorseBT.Tutte_Le_Selezioni & vbCrLf
                Else
                    If parametriScString.ParametriSel.TutteTranneSel Then
                        s &= My.Resources.RisorseBT.Tutte_Le_Selezioni_Tranne_Indicate & vbCrLf
                    End If
                    If parametriScString.ParametriSel.sceltaSelezione = STRTG_tipoSelezione.Qualsiasi_VM Then
                        s &= My.Resources.RisorseBT.Selezione & ": " & getDescrizioneTipoSelezione(parametriScString.ParametriSel) & vbCrLf
                    Else
                        s &= My.Resources.RisorseBT.Selezione & ": " & GetEnumDescriptionLoc(parametriScString.ParametriSel.sceltaSelezione) & getDescrizioneTipoSelezione(parametriScString.ParametriSel) & vbCrLf
                    End If
                End If
                ' lato is printed through ToString, so the enum member name appears. The double
                ' vbCrLf leaves a blank line after it.
                s &= My.Resources.RisorseBT.Lato & ": " & parametriScString.lato.ToString() & vbCrLf & vbCrLf
                ' The current quote used to find the bets is shown only in the ByQuotaAttuale
                ' mode.
                If parametriScString.modoIndScommessa = STRTG_ModoIndScommessa.ByQuotaAttuale Then
                    ' The current quote used to find the bets goes under its own heading, followed
                    ' by the text from getDescrizioneParametriQuota for QuotaDa.
                    s &= My.Resources.RisorseBT.Quota_Attuale & ":" & vbCrLf
                    s &= getDescrizioneParametriQuota(parametriScString.QuotaDa) & vbCrLf & vbCrLf
                End If
                If parametriScString.idPiazza.Trim.Length > 0 Then
                    ' Unlike the other branches, the tag here is part of s and sits before the
                    ' new-quote section, with a blank line after it.
                    s &= "Tag: " & parametriScString.idPiazza & vbCrLf & vbCrLf
                End If
                ' The new-quote heading is always written, and either the tick move or the QuotaA
                ' description follows it.
                s &= My.Resources.RisorseBT.Nuova_Quota & ":" & vbCrLf

                ' A tick move shows the signed tick count. Any other move shows the full new-quote
                ' definition.
                If parametriScString.spostaticks Then
                    ' Positive tick counts get an explicit "+". Negative counts already carry "-"
                    ' from ToString, and zero gets no sign. So 2 gives "+2 Ticks", -2 gives "-2
                    ' Ticks" and 0 gives "0 Ticks".
                    s &= IIf(parametriScString.deltaticks > 0, "+", "") & parametriScString.deltaticks.ToString() & " Ticks" & vbCrLf
                Else
                    ' When spostaticks is off, the new quote is described from QuotaA through
                    ' getDescrizioneParametriQuota.
                    s &= getDescrizioneParametriQuota(parametriScString.QuotaA) & vbCrLf
                End If


                ' The whole move summary goes out in this single write. There is no separate tag
                ' call for this type.
                ScriviTXTDescr(txtbox, s, True, False, temaSelezionato.genericFG, 10)

            ' A conditional bet has two independent quote definitions: activation (suffix _A) and
            ' placement (suffix _P). Each carries its own type, delta, stored-value and
            ' reference-bet fields.
            Case STRTG_tipoAzione.PiazzaScCondizionata
                ' The conditional branch writes in several calls: selection and side first, then
                ' the activation quote, the placement quote, the stake and two flags, each with
                ' its own heading or label.
                Dim parametriSCCond As clPA_PiazzaScCondizionata = azione.ParametriAz
                Dim s As String = ""

                ' The selection, quotes, stake and flags are written only when the parameters are
                ' present.
                If parametriSCCond IsNot Nothing Then
                    If parametriSCCond.sceltaSelezione = STRTG_tipoSelezione.Qualsiasi_VM Then
                        s &= My.Resources.RisorseBT.Selezione & ": " & getDescrizioneTipoSelezione(parametriSCCond) & vbCrLf
                    Else
                        s &= My.Resources.RisorseBT.Selezione & ": " & GetEnumDescriptionLoc(parametriSCCond.sceltaSelezione) & getDescrizioneTipoSelezione(parametriSCCond) & vbCrLf
                    End If
                    ' Here the side uses GetEnumDescriptionLoc, so it shows the localized
                    ' description and not the enum member name.
                    s &= My.Resources.RisorseBT.Lato & ": " & GetEnumDescriptionLoc(parametriSCCond.lato) & vbCrLf
                    ' The selection and side are written before the quote sections are built, so
                    ' they appear at the top of this block.
                    ScriviTXTDescr(txtbox, s, True, False, temaSelezionato.genericFG, 10)

                    ' The two quote sections are built separately so that each can be written
                    ' under its own heading once both are ready.
                    Dim sAz_Att As String = ""
                    Dim sAz_Piazz As String = ""
                    ' The activation quote's dynamic list includes ValorePredefinito. The
                    ' place-bet branch list does not.
                    If parametriSCCond.tipoquota_A = STRTG_tipoQuotaScommessa.QuotaFissa Then
                        ' This uses ToString with no format, so it follows the current culture.
                        ' The fixed quotes in the place and cash-out branches use "#.##" with
                        ' BTNUMBERFORMAT.
                        sAz_Att &= parametriSCCond.quotaattivazione.ToString & " [" & GetEnumDescriptionLoc(parametriSCCond.tipoquota_A) & "]" & vbCrLf
                    ElseIf parametriSCCond.tipoquota_A = STRTG_tipoQuotaScommessa.MigliorePunta _
                        Or parametriSCCond.tipoquota_A = STRTG_tipoQuotaScommessa.MiglioreBanca _
                        Or parametriSCCond.tipoquota_A = STRTG_tipoQuotaScommessa.UQS _
                        Or parametriSCCond.tipoquota_A = STRTG_tipoQuotaScommessa.QuotaMinScambiata _
                        Or parametriSCCond.tipoquota_A = STRTG_tipoQuotaScommessa.QuotaMaxScambiata _
                        Or parametriSCCond.tipoquota_A = STRTG_tipoQuotaScommessa.QuotaPiuScambiata _
                        Or parametriSCCond.tipoquota_A = STRTG_tipoQuotaScommessa.RifScommessaPrec _
                        Or parametriSCCond.tipoquota_A = STRTG_tipoQuotaScommessa.QuotaMediaScPunta _
                        Or parametriSCCond.tipoquota_A = STRTG_tipoQuotaScommessa.QuotaMediaScBanca _
                        Or parametriSCCond.tipoquota_A = STRTG_tipoQuotaScommessa.ValorePredefinito _
                        Or parametriSCCond.tipoquota_A = STRTG_tipoQuotaScommessa.Formula _
                        Or parametriSCCond.tipoquota_A = STRTG_tipoQuotaScommessa.FormulaQM _
                        Or parametriSCCond.tipoquota_A = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                        ' The type description ends with a space, and the brackets or delta text
                        ' follow on the same line.
                        sAz_Att &= GetEnumDescriptionLoc(parametriSCCond.tipoquota_A) & " "

                        If parametriSCCond.tipoquota_A = STRTG_tipoQuotaScommessa.Formula Or parametriSCCond.tipoquota_A = STRTG_tipoQuotaScommessa.FormulaQM Then
                            sAz_Att &= "[" & parametriSCCond.formulaquota_A & "]"
                        ElseIf parametriSCCond.tipoquota_A = STRTG_tipoQuotaScommessa.ValorePredefinito Then
                            ' The predefined value is looked up in the strategy by its id, and the
                            ' result is shown together with the type description.
                            sAz_Att &= strategia.getVPNameAndValueFromId(parametriSCCond.idQuotaPredef_A) & " [" & GetEnumDescriptionLoc(parametriSCCond.tipoquota_A) & "]"
                        ElseIf parametriSCCond.tipoquota_A = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                            ' A stored activation value shows its name and where it is kept, for
                            ' example "[name, place]".
                            sAz_Att &= "[" & parametriSCCond.svNome_A & ", " & GetEnumDescriptionLoc(parametriSCCond.svDove_A) & "]"
                        End If

                        ' The delta signs follow the place-bet branch: ticks use >= 0, so zero
                        ' reads "più 0", while the decimal kinds use > 0, so zero reads "meno 0".
                        If parametriSCCond.deltaTipo_A = STRTG_tipoDeltaQuota.ticks Then
                            If parametriSCCond.deltaticks_A >= 0 Then
                                sAz_Att &= " " & My.Resources.RisorseBT.più & " "
                            Else
                                sAz_Att &= " " & My.Resources.RisorseBT.meno & " "
                            End If
                            sAz_Att &= Math.Abs(parametriSCCond.deltaticks_A).ToString & " ticks" & vbCrLf
                        ElseIf parametriSCCond.deltaTipo_A = STRTG_tipoDeltaQuota.quota Then

                            If parametriSCCond.deltaDec_A > 0 Then
                                sAz_Att &= " " & My.Resources.RisorseBT.più & " "
                            Else
                                sAz_Att &= " " & My.Resources.RisorseBT.meno & " "
                            End If
                            sAz_Att &= Math.Abs(parametriSCCond.deltaDec_A).ToString & vbCrLf
                        ElseIf parametriSCCond.deltaTipo_A = STRTG_tipoDeltaQuota.perc_quota Then

                            If parametriSCCond.deltaDec_A > 0 Then
                                sAz_Att &= " " & My.Resources.RisorseBT.più & " "
                            Else
                                sAz_Att &= " " & My.Resources.RisorseBT.meno & " "
                            End If
                            sAz_Att &= Math.Abs(parametriSCCond.deltaDec_A).ToString & "% " & My.Resources.RisorseBT.su_quota & vbCrLf

                        ElseIf parametriSCCond.deltaTipo_A = STRTG_tipoDeltaQuota.perc_quota_meno_uno Then

                            If parametriSCCond.deltaDec_A > 0 Then
                                sAz_Att &= " " & My.Resources.RisorseBT.più & " "
                            Else
                                sAz_Att &= " " & My.Resources.RisorseBT.meno & " "
                            End If
                            sAz_Att &= Math.Abs(parametriSCCond.deltaDec_A).ToString & "% " & My.Resources.RisorseBT.su_quota_meno_1 & vbCrLf
                        End If
                    End If
                    ' The exclude-own-bets line ends without a line break. The caller adds the
                    ' break when writing sAz_Att below.
                    If parametriSCCond.tipoquota_A = STRTG_tipoQuotaScommessa.MigliorePunta Or parametriSCCond.tipoquota_A = STRTG_tipoQuotaScommessa.MiglioreBanca Then
                        ' The exclude-own-bets line appears only for the best back or best lay
                        ' activation quote, and its value is SI or NO.
                        sAz_Att &= My.Resources.RisorseBT.STRTG_Escludi_Mie_Scomm & " " & IIf(parametriSCCond.escludimiescommesse_A, My.Resources.RisorseBT.SI, My.Resources.RisorseBT.NO)
                    ElseIf parametriSCCond.tipoquota_A = STRTG_tipoQuotaScommessa.RifScommessaPrec Then
                        ' In the activation reference block the side line is indented by two
                        ' spaces. The place-bet branch indents it by one.
                        sAz_Att &= My.Resources.RisorseBT.STRTG_AZ_PIAZZA_Prec & vbCrLf
                        sAz_Att &= " " & GetEnumDescriptionLoc(parametriSCCond.tiporifprec_A) & vbCrLf
                        sAz_Att &= "  " & My.Resources.RisorseBT.Lato & ": " & GetEnumDescriptionLoc(parametriSCCond.tiporifprecPB_A) & vbCrLf
                        sAz_Att &= " " & My.Resources.RisorseBT.Stato_Abbinamento & vbCrLf
                        If parametriSCCond.RifPrecTotAbb_A Then sAz_Att &= "  " & My.Resources.RisorseBT.SC_Abbinate_totalmente & vbCrLf
                        If parametriSCCond.RifPrecParzAbb_A Then sAz_Att &= "  " & My.Resources.RisorseBT.SC_Abbinate_Parzialmente & vbCrLf
                        If parametriSCCond.RifPrecNonAbb_A Then sAz_Att &= "  " & My.Resources.RisorseBT.SC_Non_Abbinate & vbCrLf
                    End If


                    ' The placement quote repeats the activation logic with the _P fields. Its
                    ' fixed value also uses ToString with no format.
                    If parametriSCCond.tipoquota_P = STRTG_tipoQuotaScommessa.QuotaFissa Then
                        sAz_Piazz &= parametriSCCond.quotapiazzamento.ToString & " [" & GetEnumDescriptionLoc(parametriSCCond.tipoquota_P) & "]" & vbCrLf
                    ElseIf parametriSCCond.tipoquota_P = STRTG_tipoQuotaScommessa.MigliorePunta _
                        Or parametriSCCond.tipoquota_P = STRTG_tipoQuotaScommessa.MiglioreBanca _
                        Or parametriSCCond.tipoquota_P = STRTG_tipoQuotaScommessa.UQS _
                        Or parametriSCCond.tipoquota_P = STRTG_tipoQuotaScommessa.QuotaMinScambiata _
                        Or parametriSCCond.tipoquota_P = STRTG_tipoQuotaScommessa.QuotaMaxScambiata _
                        Or parametriSCCond.tipoquota_P = STRTG_tipoQuotaScommessa.QuotaPiuScambiata _
                        Or parametriSCCond.tipoquota_P = STRTG_tipoQuotaScommessa.RifScommessaPrec _
                        Or parametriSCCond.tipoquota_P = STRTG_tipoQuotaScommessa.QuotaMediaScPunta _
                        Or parametriSCCond.tipoquota_P = STRTG_tipoQuotaScommessa.QuotaMediaScBanca _
                        Or parametriSCCond.tipoquota_P = STRTG_tipoQuotaScommessa.ValorePredefinito _
                        Or parametriSCCond.tipoquota_P = STRTG_tipoQuotaScommessa.Formula _
                        Or parametriSCCond.tipoquota_P = STRTG_tipoQuotaScommessa.FormulaQM _
                        Or parametriSCCond.tipoquota_P = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                        sAz_Piazz &= GetEnumDescriptionLoc(parametriSCCond.tipoquota_P) & " "

                        If parametriSCCond.tipoquota_P = STRTG_tipoQuotaScommessa.Formula Or parametriSCCond.tipoquota_P = STRTG_tipoQuotaScommessa.FormulaQM Then
                            sAz_Piazz &= "[" & parametriSCCond.formulaquota_P & "]"
                        ElseIf parametriSCCond.tipoquota_P = STRTG_tipoQuotaScommessa.ValorePredefinito Then
                            ' A predefined placement quote is looked up by idQuotaPredef_P through
                            ' the strategy. The type description follows in brackets.
                            sAz_Piazz &= strategia.getVPNameAndValueFromId(parametriSCCond.idQuotaPredef_P) & " [" & GetEnumDescriptionLoc(parametriSCCond.tipoquota_P) & "]"
                        ElseIf parametriSCCond.tipoquota_P = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                            sAz_Piazz &= "[" & parametriSCCond.svNome_P & ", " & GetEnumDescriptionLoc(parametriSCCond.svDove_P) & "]"
                        End If

                        ' As in the activation section, a deltaTipo outside the four kinds adds no
                        ' line break after the placement description.
                        If parametriSCCond.deltaTipo_P = STRTG_tipoDeltaQuota.ticks Then
                            If parametriSCCond.deltaticks_P >= 0 Then
                                sAz_Piazz &= " " & My.Resources.RisorseBT.più & " "
                            Else
                                sAz_Piazz &= " " & My.Resources.RisorseBT.meno & " "
                            End If
                            sAz_Piazz &= Math.Abs(parametriSCCond.deltaticks_P).ToString & " ticks" & vbCrLf
                        ElseIf parametriSCCond.deltaTipo_P = STRTG_tipoDeltaQuota.quota Then

                            If parametriSCCond.deltaDec_P > 0 Then
                                sAz_Piazz &= " " & My.Resources.RisorseBT.più & " "
                            Else
                                sAz_Piazz &= " " & My.Resources.RisorseBT.meno & " "
                            End If
                            sAz_Piazz &= Math.Abs(parametriSCCond.deltaDec_P).ToString & vbCrLf
                        ElseIf parametriSCCond.deltaTipo_P = STRTG_tipoDeltaQuota.perc_quota Then

                            If parametriSCCond.deltaDec_P > 0 Then
                                sAz_Piazz &= " " & My.Resources.RisorseBT.più & " "
                            Else
                                sAz_Piazz &= " " & My.Resources.RisorseBT.meno & " "
                            End If
                            sAz_Piazz &= Math.Abs(parametriSCCond.deltaDec_P).ToString & "%  su quota" & vbCrLf
                        ElseIf parametriSCCond.deltaTipo_P = STRTG_tipoDeltaQuota.perc_quota_meno_uno Then

                            If parametriSCCond.deltaDec_P > 0 Then
                                sAz_Piazz &= " " & My.Resources.RisorseBT.più & " "
                            Else
                                sAz_Piazz &= " " & My.Resources.RisorseBT.meno & " "
                            End If
                            sAz_Piazz &= Math.Abs(parametriSCCond.deltaDec_P).ToString & "%  su (quota-1)" & vbCrLf
                        End If
                    End If
                    ' The placement exclude-own-bets line is limited to best back and best lay and
                    ' has no line break. The next write then starts a new line.
                    If parametriSCCond.tipoquota_P = STRTG_tipoQuotaScommessa.MigliorePunta Or parametriSCCond.tipoquota_P = STRTG_tipoQuotaScommessa.MiglioreBanca Then
                        sAz_Piazz &= My.Resources.RisorseBT.STRTG_Escludi_Mie_Scomm & " " & IIf(parametriSCCond.escludimiescommesse_P, My.Resources.RisorseBT.SI, My.Resources.RisorseBT.NO)
                    ElseIf parametriSCCond.tipoquota_P = STRTG_tipoQuotaScommessa.RifScommessaPrec Then
                        sAz_Piazz &= My.Resources.RisorseBT.STRTG_AZ_PIAZZA_Prec & vbCrLf
                        sAz_Piazz &= " " & GetEnumDescriptionLoc(parametriSCCond.tiporifprec_P) & vbCrLf
                        sAz_Piazz &= "  " & My.Resources.RisorseBT.Lato & ": " & GetEnumDescriptionLoc(parametriSCCond.tiporifprecPB_P) & vbCrLf
                        sAz_Piazz &= " " & My.Resources.RisorseBT.Stato_Abbinamento & vbCrLf
                        If parametriSCCond.RifPrecTotAbb_P Then sAz_Piazz &= "  " & My.Resources.RisorseBT.SC_Abbinate_totalmente & vbCrLf
                        If parametriSCCond.RifPrecParzAbb_P Then sAz_Piazz &= "  " & My.Resources.RisorseBT.SC_Abbinate_Parzialmente & vbCrLf
                        If parametriSCCond.RifPrecNonAbb_P Then sAz_Piazz &= "  " & My.Resources.RisorseBT.SC_Non_Abbinate & vbCrLf
                    End If
                    ' The activation heading is written before its text, so the heading is the
                    ' line just above the activation quote.
                    ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Quota_Attivazione & ":", True, False, temaSelezionato.genericFG, 10)
                    ' The extra line break separates the activation section from the placement
                    ' heading that follows.
                    ScriviTXTDescr(txtbox, sAz_Att & vbCrLf, True, False, temaSelezionato.genericFG, 10)

                    ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Quota_Piazzamento & ":", True, False, temaSelezionato.genericFG, 10)
                    ' The placement text is written with no extra break. The stake label in the
                    ' next write starts right after it.
                    ScriviTXTDescr(txtbox, sAz_Piazz, True, False, temaSelezionato.genericFG, 10)

                    ' The stake is described for the bet's own side. The caller adds no blank line
                    ' before the chase flag.
                    Dim sStake As String = "Stake: " & vbCrLf
                    sStake &= getDescrizioneParametriStake(parametriSCCond, strategia, parametriSCCond.lato)
                    ScriviTXTDescr(txtbox, sStake, True, False, temaSelezionato.genericFG, 10)

                    ' The chase and keep-if-suspended flags each get their own line reading SI or
                    ' NO.
                    ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Insegui & ": " & IIf(parametriSCCond.insegui, My.Resources.RisorseBT.SI, My.Resources.RisorseBT.NO), True, False, temaSelezionato.genericFG, 10)
                    ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Mantieni_Se_Sospeso & ": " & IIf(parametriSCCond.mantienisesospeso, My.Resources.RisorseBT.SI, My.Resources.RisorseBT.NO), True, False, temaSelezionato.genericFG, 10)
                End If

                If parametriSCCond.idPiazza IsNot Nothing AndAlso parametriSCCond.idPiazza.Trim.Length > 0 Then
                    ScriviTXTDescr(txtbox, "Tag: " & parametriSCCond.idPiazza, True, False, temaSelezionato.genericFG, 10)
                End If
            ' Each label is padded to 10 characters so the values start in the same column. For
            ' example, a 5-character label such as "Lato:" gets 5 trailing spaces. A label longer
            ' than 10 characters is not cut, and its value shifts right.
            Case STRTG_tipoAzione.Dutching
                ' The dutching branch builds one aligned block in s. Its quote mode, stake and
                ' flags are written in one call, with the tag after it.
                Dim parametriDutc As clPA_Dutching = azione.ParametriAz
                Dim s As String

                ' This first assignment uses = and not &=, so s starts with the side line.
                s = String.Format("{0,-10}", My.Resources.RisorseBT.Lato & ":") & GetEnumDescriptionLoc(parametriDutc.lato) & vbCrLf
                s &= String.Format("{0,-10}", My.Resources.RisorseBT.Tipo & ":") & GetEnumDescriptionLoc(parametriDutc.tipoDutching) & vbCrLf
                ' The quote line has no break. The delta text finishes it, and if deltaTipo
                ' matches none of the four kinds, "Stake: " continues on the same line.
                s &= String.Format("{0,-10}", My.Resources.RisorseBT.Quota & ":") & GetEnumDescriptionLoc(parametriDutc.modoquote)
                If parametriDutc.deltaTipo = STRTG_tipoDeltaQuota.ticks Then
                    If parametriDutc.deltaticks >= 0 Then
                        s &= " " & My.Resources.RisorseBT.più & " "
                    Else
                        s &= " " & My.Resources.RisorseBT.meno & " "
                    End If
                    s &= Math.Abs(parametriDutc.deltaticks).ToString & " ticks" & vbCrLf

                ElseIf parametriDutc.deltaTipo = STRTG_tipoDeltaQuota.quota Then
                    If parametriDutc.deltaDec > 0 Then
                        s &= " " & My.Resources.RisorseBT.più & " "
                    Else
                        s &= " " & My.Resources.RisorseBT.meno & " "
                    End If
                    s &= Math.Abs(parametriDutc.deltaDec).ToString & vbCrLf

                ElseIf parametriDutc.deltaTipo = STRTG_tipoDeltaQuota.perc_quota Then
                    If parametriDutc.deltaDec > 0 Then
                        s &= " " & My.Resources.RisorseBT.più & " "
                    Else
                        s &= " " & My.Resources.RisorseBT.meno & " "
                    End If
                    s &= Math.Abs(parametriDutc.deltaDec).ToString & "% " & My.Resources.RisorseBT.su_quota & vbCrLf

                ElseIf parametriDutc.deltaTipo = STRTG_tipoDeltaQuota.perc_quota_meno_uno Then
                    If parametriDutc.deltaDec > 0 Then
                        s &= " " & My.Resources.RisorseBT.più & " "
                    Else
                        s &= " " & My.Resources.RisorseBT.meno & " "
                    End If
                    s &= Math.Abs(parametriDutc.deltaDec).ToString & "% " & My.Resources.RisorseBT.su_quota_meno_1 & vbCrLf

                End If

                ' The stake text comes right after this label, on the same line.
                s &= "Stake: "
                ' Stake types are tested in this order: formula, stored value, any type other than
                ' predefined (as a currency amount), and finally predefined, looked up by id in
                ' the strategy.
                If parametriDutc.tipostake = STRTG_tipoStake.formula Or parametriDutc.tipostake = STRTG_tipoStake.formulaQM Then
                    ' A formula stake shows the formula text and then the stake type in brackets.
                    s &= parametriDutc.formulaStake & " [" & GetEnumDescriptionLoc(parametriDutc.tipostake) & "]"
                ElseIf parametriDutc.tipostake = STRTG_tipoStake.valoreMem Then
                    ' A stored-value stake shows its name, where it is kept and the stake type,
                    ' for example "name, place [type]".
                    s &= parametriDutc.svStakeNome & ", " & GetEnumDescriptionLoc(parametriDutc.svStakeDove) & " [" & GetEnumDescriptionLoc(parametriDutc.tipostake) & "]"
                ElseIf parametriDutc.tipostake <> STRTG_tipoStake.valorepredefinito Then
                    ' "C2" formats a currency amount with two decimals, using the symbol and
                    ' separators of BTNUMBERFORMAT. For example, 10 shows as 10.00 with that
                    ' symbol.
                    s &= parametriDutc.valorestake.ToString("C2", BTNUMBERFORMAT) & " [" & GetEnumDescriptionLoc(parametriDutc.tipostake) & "]"
                Else
                    ' The predefined stake is resolved by idStakePredef through the strategy,
                    ' which returns the text shown before the type.
                    s &= strategia.getVPNameAndValueFromId(parametriDutc.idStakePredef) & " [" & GetEnumDescriptionLoc(parametriDutc.tipostake) & "]"
                End If

                ' The leading vbCrLf ends the Stake line, which has no break of its own.
                s &= vbCrLf & My.Resources.RisorseBT.Criterio_Ordinamento_Selezioni & ": " & GetEnumDescriptionLoc(parametriDutc.criterioOrdSelezioni) & vbCrLf

                s &= My.Resources.RisorseBT.Inverti_Ordine_Selezioni & ": " & IIf(parametriDutc.invertipos, My.Resources.RisorseBT.SI, My.Resources.RisorseBT.NO) & vbCrLf
                ' The positions are joined with ", ", so {1, 3, 4} gives "1, 3, 4". An empty list
                ' leaves the line under the heading blank.
                s &= My.Resources.RisorseBT.Posizioni_Selezioni & ":" & vbCrLf & String.Join(", ", parametriDutc.listaposizioni) & vbCrLf

                ' ToTitleCase leaves words that are entirely upper case unchanged, so the resource
                ' is lowered first. Without ToLower an all-capitals label would stay all capitals;
                ' with it, "ABC DEF" becomes "Abc Def".
                s &= CultureInfo.CurrentCulture.TextInfo.ToTitleCase(My.Resources.RisorseBT.CANCELLA_SCOMMESSE.ToLower) & ": " & IIf(parametriDutc.cancellascommesse, My.Resources.RisorseBT.SI, My.Resources.RisorseBT.NO) & vbCrLf


                ' As in the place-bet branch, only a persistenza of exactly 0 reads LAPSE.
                s &= My.Resources.RisorseBT.Persistenza & ": " & IIf(parametriDutc.persistenza = 0, My.Resources.RisorseBT.LAPSE, My.Resources.RisorseBT.PERSIST) & vbCrLf
                ' Dutching has no timed fill-or-kill, so only the instant flag is reported, and
                ' only when it is set.
                If parametriDutc.fok_istantaneo Then
                    s &= My.Resources.RisorseBT.FOK_Istantaneo & vbCrLf
                End If
                ' The dutching block goes out in one call. The tag, if present, follows as its own
                ' line.
                ScriviTXTDescr(txtbox, s, True, False, temaSelezionato.genericFG, 10)
                If parametriDutc.idPiazza IsNot Nothing AndAlso parametriDutc.idPiazza.Trim.Length > 0 Then
                    ScriviTXTDescr(txtbox, "Tag: " & parametriDutc.idPiazza, True, False, temaSelezionato.genericFG, 10)
                End If
            Case STRTG_tipoAzione.MemorizzaValore
                ' The stored-value branch builds s and writes it in one call. This type has no tag
                ' line.
                Dim ParametriMemVal As clPA_StoredValues = azione.ParametriAz
                Dim s As String = ""
                ' The name line starts s with =. Every other piece is appended after it.
                s = My.Resources.RisorseBT.Nome & ": " & ParametriMemVal.nomeValore & vbCrLf
                ' ValoreDelMercato chooses between a value kept per market (formula or fixed) and
                ' a value kept per selection. Each side has its own value-type enum.
                If ParametriMemVal.ValoreDelMercato = False Then
                    ' For a per-selection value, the value kind is described through
                    ' tipoValoreSelezione.
                    s &= My.Resources.RisorseBT.Valore & ": " & GetEnumDescriptionLoc(ParametriMemVal.tipoValoreSelezione) & vbCrLf
                    ' A fixed value is shown from the field that matches tipovalore, followed by a
                    ' short type tag. A tipovalore outside the five known kinds shows no value.
                    If ParametriMemVal.tipoValoreSelezione = STRTG_tipoSV_Selezione.Fisso Then
                        ' The field read depends on tipovalore. For example, tipo_integer with
                        ' valorefissoInt 7 gives "7 [int]".
                        If ParametriMemVal.tipovalore = STRTG_TipoStoredValue.tipo_decimal Then
                            s &= ParametriMemVal.valorefissoDec.ToString & " [dec]" & vbCrLf
                        ElseIf ParametriMemVal.tipovalore = STRTG_TipoStoredValue.tipo_integer Then
                            s &= ParametriMemVal.valorefissoInt.ToString & " [int]" & vbCrLf
                        ElseIf ParametriMemVal.tipovalore = STRTG_TipoStoredValue.tipo_string Then
                            s &= ParametriMemVal.valorefissoStr & " [txt]" & vbCrLf
                        ElseIf ParametriMemVal.tipovalore = STRTG_TipoStoredValue.tipo_odd Then
                            s &= ParametriMemVal.valorefissoOdd.ToString & " [odd]" & vbCrLf
                        ElseIf ParametriMemVal.tipovalore = STRTG_TipoStoredValue.tipo_datetime Then
                            ' "G" is the general date and long time pattern of the current
                            ' culture.
                            s &= ParametriMemVal.valorefissoDateTime.ToString("G") & " [" & My.Resources.RisorseBT.Data_Ora & "]" & vbCrLf
                        End If
                    End If
                    ' The selection lines apply only to per-selection values. CreaSuTutteLeSel
                    ' replaces them with the all-selections line.
                    If ParametriMemVal.CreaSuTutteLeSel Then
                        s &= My.Resources.RisorseBT.Tutte_Le_Selezioni & vbCrLf
                    Else
                        If ParametriMemVal.sceltaSelezione = STRTG_tipoSelezione.Qualsiasi_VM Then
                            s &= My.Resources.RisorseBT.Selezione & ": " & getDescrizioneTipoSelezione(ParametriMemVal) & vbCrLf
                        Else
                            s &= My.Resources.RisorseBT.Selezione & ": " & GetEnumDescriptionLoc(ParametriMemVal.sceltaSelezione) & getDescrizioneTipoSelezione(ParametriMemVal) & vbCrLf
                        End If
                    End If
                Else
                    ' For a per-market value, the value kind comes from tipoValoreMercato.
                    s &= My.Resources.RisorseBT.Valore & ": " & GetEnumDescriptionLoc(ParametriMemVal.tipoValoreMercato) & vbCrLf
                    If ParametriMemVal.tipoValoreMercato = STRTG_tipoSV_Mercato.Fisso Then
                        ' A fixed market value uses the same five-way display as the per-selection
                        ' branch, with the same short type tags.
                        If ParametriMemVal.tipovalore = STRTG_TipoStoredValue.tipo_decimal Then
                            s &= ParametriMemVal.valorefissoDec.ToString & " [dec]" & vbCrLf
                        ElseIf ParametriMemVal.tipovalore = STRTG_TipoStoredValue.tipo_integer Then
                            s &= ParametriMemVal.valorefissoInt.ToString & " [int]" & vbCrLf
                        ElseIf ParametriMemVal.tipovalore = STRTG_TipoStoredValue.tipo_string Then
                            s &= ParametriMemVal.valorefissoStr & " [txt]" & vbCrLf
                        ElseIf ParametriMemVal.tipovalore = STRTG_TipoStoredValue.tipo_odd Then
                            s &= ParametriMemVal.valorefissoOdd.ToString & " [odd]" & vbCrLf
                        ElseIf ParametriMemVal.tipovalore = STRTG_TipoStoredValue.tipo_datetime Then
                            s &= ParametriMemVal.valorefissoDateTime.ToString("G") & " [" & My.Resources.RisorseBT.Data_Ora & "]" & vbCrLf
                        End If
                    ElseIf ParametriMemVal.tipoValoreMercato = STRTG_tipoSV_Mercato.Formula Then
                        ' A market formula is printed as stored after the formula label.
                        s &= My.Resources.RisorseBT.CONDIZIONE_Formula & ": " & ParametriMemVal.formula & vbCrLf
                    End If
                End If
                ' The add-to-existing line appears only when add_not_overwrite is set. It applies
                ' to both scopes.
                If ParametriMemVal.add_not_overwrite Then
                    s &= My.Resources.RisorseBT.Aggiungi_al_valore_preesistente & vbCrLf
                End If
                ' Strategy scope is checked before application scope. When neither flag is set, no
                ' scope line is written.
                If ParametriMemVal.MemSuStrategia Then
                    s &= My.Resources.RisorseBT.STRTG_Mem_Valore_Su_Strategia & vbCrLf
                ElseIf ParametriMemVal.MemSuApplicazione Then
                    s &= My.Resources.RisorseBT.STRTG_Mem_Valore_Su_Applicazione & vbCrLf
                End If
                ScriviTXTDescr(txtbox, s, True, False, temaSelezionato.genericFG, 10)

            ' Unlike most branches, the cancel branch checks the parameter object for Nothing
            ' before reading it.
            Case STRTG_tipoAzione.CancellaScommessa
                Dim stringParam As String = ""
                Dim parametriDelSC As clPA_CancellaScommessa = azione.ParametriAz

                ' Everything for this action, including the tag, is written only when parameters
                ' are present. A Nothing object leaves just the heading lines above.
                If parametriDelSC IsNot Nothing Then
                    If parametriDelSC.TutteLeSelezioni Then
                        ' When all selections are chosen, the line reads "Selezione: " followed by
                        ' the all word, with no detail text.
                        stringParam &= My.Resources.RisorseBT.Selezione & ": " & My.Resources.RisorseBT.Tutte & vbCrLf
                    Else
                        If parametriDelSC.sceltaSelezione = STRTG_tipoSelezione.Qualsiasi_VM Then
                            stringParam &= My.Resources.RisorseBT.Selezione & ": " & getDescrizioneTipoSelezione(parametriDelSC) & vbCrLf
                        Else
                            stringParam &= My.Resources.RisorseBT.Selezione & ": " & GetEnumDescriptionLoc(parametriDelSC.sceltaSelezione) & getDescrizioneTipoSelezione(parametriDelSC) & vbCrLf
                        End If
                    End If
                    ' The side is written through GetEnumDescriptionLoc, as in the conditional
                    ' branch.
                    stringParam &= My.Resources.RisorseBT.Lato & ": " & GetEnumDescriptionLoc(parametriDelSC.lato) & vbCrLf

                    ' The Cancella heading has no indent. Each bet category below is indented by
                    ' one space.
                    stringParam &= My.Resources.RisorseBT.Cancella & ":" & vbCrLf
                    If parametriDelSC.tipoNonAbb Then
                        stringParam &= " " & My.Resources.RisorseBT.STRTG_AZ_Canc_Tipo_NonAbb & vbCrLf
                        ' SottoTipoNonAbb selects which unmatched bets the summary names: 0 means
                        ' all, 1 means unmatched, 2 means partly matched. Other values add no
                        ' detail line.
                        If parametriDelSC.SottoTipoNonAbb = 0 Then
                            stringParam &= " (" & My.Resources.RisorseBT.Tutte & ")" & vbCrLf
                        ElseIf parametriDelSC.SottoTipoNonAbb = 1 Then
                            stringParam &= " (" & My.Resources.RisorseBT.SC_Non_Abbinate & ")" & vbCrLf
                        ElseIf parametriDelSC.SottoTipoNonAbb = 2 Then
                            stringParam &= " (" & My.Resources.RisorseBT.SC_Abbinate_Parzialmente & ")" & vbCrLf
                        End If
                    End If

                    ' These three flags are checked separately, so any mix of the categories can
                    ' be listed under the heading.
                    If parametriDelSC.tipoPending Then stringParam &= " " & My.Resources.RisorseBT.STRTG_AZ_Canc_Tipo_ChiusureTrade & vbCrLf
                    If parametriDelSC.tipoScCond Then stringParam &= " " & My.Resources.RisorseBT.STRTG_AZ_Canc_Tipo_SC_Cond & vbCrLf
                    If parametriDelSC.tipoStopLoss Then stringParam &= " " & My.Resources.RisorseBT.STRTG_AZ_Canc_Tipo_SL_Trade & vbCrLf
                    ' The selection and category part is written before the quote strings are
                    ' built.
                    ScriviTXTDescr(txtbox, stringParam, True, False, temaSelezionato.genericFG, 10)

                    ' stringParam1 holds the first, "from" quote and stringParam2 the second, "to"
                    ' quote. An unused string stays empty.
                    Dim stringParam1 As String = ""
                    Dim stringParam2 As String = ""

                    ' The first quote is built for both single-quote and range modes. The second
                    ' quote is built only for a range. Both strings are finished before anything
                    ' is written, and the layout is chosen further down.
                    If parametriDelSC.tipoRangeQuote = STRTG_tipoRangeQuote.SingolaQuota Or parametriDelSC.tipoRangeQuote = STRTG_tipoRangeQuote.RangeQuote Then
                        ' A fixed first quote is printed with plain ToString, in the current
                        ' culture's format.
                        If parametriDelSC.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaFissa Then
                            stringParam1 &= My.Resources.RisorseBT.Quota & ": " & parametriDelSC.quota_1.ToString & " [" & GetEnumDescriptionLoc(parametriDelSC.tipoquota_1) & "]" & vbCrLf
                        ElseIf parametriDelSC.tipoquota_1 = STRTG_tipoQuotaScommessa.MigliorePunta _
                            Or parametriDelSC.tipoquota_1 = STRTG_tipoQuotaScommessa.MiglioreBanca _
                            Or parametriDelSC.tipoquota_1 = STRTG_tipoQuotaScommessa.UQS _
                            Or parametriDelSC.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaMinScambiata _
                            Or parametriDelSC.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaMaxScambiata _
                            Or parametriDelSC.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaPiuScambiata _
                            Or parametriDelSC.tipoquota_1 = STRTG_tipoQuotaScommessa.RifScommessaPrec _
                            Or parametriDelSC.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaMediaScPunta _
                            Or parametriDelSC.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaMediaScBanca _
                            Or parametriDelSC.tipoquota_1 = STRTG_tipoQuotaScommessa.ValorePredefinito _
                            Or parametriDelSC.tipoquota_1 = STRTG_tipoQuotaScommessa.Formula _
                            Or parametriDelSC.tipoquota_1 = STRTG_tipoQuotaScommessa.FormulaQM _
                            Or parametriDelSC.tipoquota_1 = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                            ' The type description is followed by a space, and the brackets or
                            ' delta text continue the line.
                            stringParam1 &= My.Resources.RisorseBT.Quota & ": " & GetEnumDescriptionLoc(parametriDelSC.tipoquota_1) & " "

                            If parametriDelSC.tipoquota_1 = STRTG_tipoQuotaScommessa.Formula Or parametriDelSC.tipoquota_1 = STRTG_tipoQuotaScommessa.FormulaQM Then
                                stringParam1 &= "[" & parametriDelSC.formulaquota_1 & "]"

                            ElseIf parametriDelSC.tipoquota_1 = STRTG_tipoQuotaScommessa.ValorePredefinito Then
                                ' A predefined first quote is resolved by idQuotaPredef_1 through
                                ' the strategy.
                                stringParam1 &= strategia.getVPNameAndValueFromId(parametriDelSC.idQuotaPredef_1) & " [" & GetEnumDescriptionLoc(parametriDelSC.tipoquota_1) & "]"

                            ElseIf parametriDelSC.tipoquota_1 = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then

                                stringParam1 &= "[" & parametriDelSC.svNome_1 & ", " & GetEnumDescriptionLoc(parametriDelSC.svDove_1) & "]"
                            End If
                            ' The delta signs follow the other branches: ticks use >= 0, the
                            ' decimal kinds use > 0.
                            If parametriDelSC.deltaTipo_1 = STRTG_tipoDeltaQuota.ticks Then
                                If parametriDelSC.deltaticks_1 >= 0 Then
                                    stringParam1 &= " " & My.Resources.RisorseBT.più & " "
                                Else
                                    stringParam1 &= " " & My.Resources.RisorseBT.meno & " "
                                End If
                                stringParam1 &= Math.Abs(parametriDelSC.deltaticks_1).ToString & " ticks" & vbCrLf
                            ElseIf parametriDelSC.deltaTipo_1 = STRTG_tipoDeltaQuota.quota Then

                                If parametriDelSC.deltaDec_1 > 0 Then
                                    stringParam1 &= " " & My.Resources.RisorseBT.più & " "
                                Else
                                    stringParam1 &= " " & My.Resources.RisorseBT.meno & " "
                                End If
                                stringParam1 &= Math.Abs(parametriDelSC.deltaDec_1).ToString & vbCrLf
                            ElseIf parametriDelSC.deltaTipo_1 = STRTG_tipoDeltaQuota.perc_quota Then

                                If parametriDelSC.deltaDec_1 > 0 Then
                                    stringParam1 &= " " & My.Resources.RisorseBT.più & " "
                                Else
                                    stringParam1 &= " " & My.Resources.RisorseBT.meno & " "
                                End If
                                stringParam1 &= Math.Abs(parametriDelSC.deltaDec_1).ToString & "%  su quota" & vbCrLf
                            ElseIf parametriDelSC.deltaTipo_1 = STRTG_tipoDeltaQuota.perc_quota_meno_uno Then

                                If parametriDelSC.deltaDec_1 > 0 Then
                                    stringParam1 &= " " & My.Resources.RisorseBT.più & " "
                                Else
                                    stringParam1 &= " " & My.Resources.RisorseBT.meno & " "
                                End If
                                stringParam1 &= Math.Abs(parametriDelSC.deltaDec_1).ToString & "%  su (quota-1)" & vbCrLf
                            End If
                        End If
                        ' Only best back or best lay adds the exclude-own-bets text. Only a
                        ' reference bet adds its block.
                        If parametriDelSC.tipoquota_1 = STRTG_tipoQuotaScommessa.MigliorePunta Or parametriDelSC.tipoquota_1 = STRTG_tipoQuotaScommessa.MiglioreBanca Then
                            stringParam1 &= My.Resources.RisorseBT.STRTG_Escludi_Mie_Scomm & " " & IIf(parametriDelSC.escludimiescommesse_1, My.Resources.RisorseBT.SI, My.Resources.RisorseBT.NO)
                        ElseIf parametriDelSC.tipoquota_1 = STRTG_tipoQuotaScommessa.RifScommessaPrec Then
                            stringParam1 &= My.Resources.RisorseBT.STRTG_AZ_PIAZZA_Prec & vbCrLf
                            stringParam1 &= " " & GetEnumDescriptionLoc(parametriDelSC.tiporifprec_1) & vbCrLf
                            stringParam1 &= "  " & My.Resources.RisorseBT.Lato & ": " & GetEnumDescriptionLoc(parametriDelSC.tiporifprecPB_1) & vbCrLf
                            stringParam1 &= " " & My.Resources.RisorseBT.Stato_Abbinamento & vbCrLf
                            If parametriDelSC.RifPrecTotAbb_1 Then stringParam1 &= "  " & My.Resources.RisorseBT.SC_Abbinate_totalmente & vbCrLf
                            If parametriDelSC.RifPrecParzAbb_1 Then stringParam1 &= "  " & My.Resources.RisorseBT.SC_Abbinate_Parzialmente & vbCrLf
                            If parametriDelSC.RifPrecNonAbb_1 Then stringParam1 &= "  " & My.Resources.RisorseBT.SC_Non_Abbinate & vbCrLf
                        End If
                    End If

                    ' The second quote is built only in range mode, so in single mode stringParam2
                    ' stays empty.
                    If parametriDelSC.tipoRangeQuote = STRTG_tipoRangeQuote.RangeQuote Then

                        If parametriDelSC.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaFissa Then
                            stringParam2 &= My.Resources.RisorseBT.Quota & ": " & parametriDelSC.quota_2.ToString & " [" & GetEnumDescriptionLoc(parametriDelSC.tipoquota_2) & "]" & vbCrLf
                        ElseIf parametriDelSC.tipoquota_2 = STRTG_tipoQuotaScommessa.MigliorePunta _
                            Or parametriDelSC.tipoquota_2 = STRTG_tipoQuotaScommessa.MiglioreBanca _
                            Or parametriDelSC.tipoquota_2 = STRTG_tipoQuotaScommessa.UQS _
                            Or parametriDelSC.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaMinScambiata _
                            Or parametriDelSC.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaMaxScambiata _
                            Or parametriDelSC.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaPiuScambiata _
                            Or parametriDelSC.tipoquota_2 = STRTG_tipoQuotaScommessa.RifScommessaPrec _
                            Or parametriDelSC.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaMediaScPunta _
                            Or parametriDelSC.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaMediaScBanca _
                            Or parametriDelSC.tipoquota_2 = STRTG_tipoQuotaScommessa.ValorePredefinito _
                            Or parametriDelSC.tipoquota_2 = STRTG_tipoQuotaScommessa.Formula _
                            Or parametriDelSC.tipoquota_2 = STRTG_tipoQuotaScommessa.FormulaQM _
                            Or parametriDelSC.tipoquota_2 = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                            stringParam2 &= My.Resources.RisorseBT.Quota & ": " & GetEnumDescriptionLoc(parametriDelSC.tipoquota_2) & " "

                            If parametriDelSC.tipoquota_2 = STRTG_tipoQuotaScommessa.Formula Or parametriDelSC.tipoquota_2 = STRTG_tipoQuotaScommessa.FormulaQM Then
                                stringParam2 &= "[" & parametriDelSC.formulaquota_2 & "]"

                            ElseIf parametriDelSC.tipoquota_2 = STRTG_tipoQuotaScommessa.ValorePredefinito Then
                                ' A predefined second quote is resolved by idQuotaPredef_2.
                                stringParam2 &= strategia.getVPNameAndValueFromId(parametriDelSC.idQuotaPredef_2) & " [" & GetEnumDescriptionLoc(parametriDelSC.tipoquota_2) & "]"

                            ElseIf parametriDelSC.tipoquota_2 = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                                stringParam2 &= "[" & parametriDelSC.svNome_2 & ", " & GetEnumDescriptionLoc(parametriDelSC.svDove_2) & "]"
                            End If
                            If parametriDelSC.deltaTipo_2 = STRTG_tipoDeltaQuota.ticks Then
                                If parametriDelSC.deltaticks_2 >= 0 Then
                                    stringParam2 &= " " & My.Resources.RisorseBT.più & " "
                                Else
                                    stringParam2 &= " " & My.Resources.RisorseBT.meno & " "
                                End If
                                stringParam2 &= Math.Abs(parametriDelSC.deltaticks_2).ToString & " ticks" & vbCrLf
                            ElseIf parametriDelSC.deltaTipo_2 = STRTG_tipoDeltaQuota.quota Then

                                If parametriDelSC.deltaDec_2 > 0 Then
                                    stringParam2 &= " " & My.Resources.RisorseBT.più & " "
                                Else
                                    stringParam2 &= " " & My.Resources.RisorseBT.meno & " "
                                End If
                                stringParam2 &= Math.Abs(parametriDelSC.deltaDec_2).ToString & vbCrLf
                            ElseIf parametriDelSC.deltaTipo_2 = STRTG_tipoDeltaQuota.perc_quota Then

                                If parametriDelSC.deltaDec_2 > 0 Then
                                    stringParam2 &= " " & My.Resources.RisorseBT.più & " "
                                Else
                                    stringParam2 &= " " & My.Resources.RisorseBT.meno & " "
                                End If
                                stringParam2 &= Math.Abs(parametriDelSC.deltaDec_2).ToString & "%  su quota" & vbCrLf
                            ElseIf parametriDelSC.deltaTipo_2 = STRTG_tipoDeltaQuota.perc_quota_meno_uno Then

                                If parametriDelSC.deltaDec_2 > 0 Then
                                    stringParam2 &= " " & My.Resources.RisorseBT.più & " "
                                Else
                                    stringParam2 &= " " & My.Resources.RisorseBT.meno & " "
                                End If

                                stringParam2 &= Math.Abs(parametriDelSC.deltaDec_2).ToString & "%  su (quota-1)" & vbCrLf
                            End If
                        End If
                        ' The exclude and reference rules for the second quote match the first,
                        ' using the _2 fields.
                        If parametriDelSC.tipoquota_2 = STRTG_tipoQuotaScommessa.MigliorePunta Or parametriDelSC.tipoquota_2 = STRTG_tipoQuotaScommessa.MiglioreBanca Then
                            stringParam2 &= My.Resources.RisorseBT.STRTG_Escludi_Mie_Scomm & " " & IIf(parametriDelSC.escludimiescommesse_2, My.Resources.RisorseBT.SI, My.Resources.RisorseBT.NO)
                        ElseIf parametriDelSC.tipoquota_2 = STRTG_tipoQuotaScommessa.RifScommessaPrec Then
                            stringParam2 &= My.Resources.RisorseBT.STRTG_AZ_PIAZZA_Prec & vbCrLf
                            stringParam2 &= " " & GetEnumDescriptionLoc(parametriDelSC.tiporifprec_2) & vbCrLf
                            stringParam2 &= "  " & My.Resources.RisorseBT.Lato & ": " & GetEnumDescriptionLoc(parametriDelSC.tiporifprecPB_2) & vbCrLf
                            stringParam2 &= " " & My.Resources.RisorseBT.Stato_Abbinamento & vbCrLf
                            If parametriDelSC.RifPrecTotAbb_2 Then stringParam2 &= "  " & My.Resources.RisorseBT.SC_Abbinate_totalmente & vbCrLf
                            If parametriDelSC.RifPrecParzAbb_2 Then stringParam2 &= "  " & My.Resources.RisorseBT.SC_Abbinate_Parzialmente & vbCrLf
                            If parametriDelSC.RifPrecNonAbb_2 Then stringParam2 &= "  " & My.Resources.RisorseBT.SC_Non_Abbinate & vbCrLf
                        End If

                    End If

                    ' This blank line separates the bet categories from the quote section.
                    ScriviTXTDescr(txtbox, "", True, False, temaSelezionato.genericFG, 10)
                    ' Quote_da_cancellare is a format string with one placeholder, which receives
                    ' the description of the range mode.
                    ScriviTXTDescr(txtbox, String.Format(My.Resources.RisorseBT.Quote_da_cancellare, GetEnumDescriptionLoc(parametriDelSC.tipoRangeQuote)), True, False, temaSelezionato.genericFG, 10)

                    ' In single mode only the first quote is shown. In range mode the two quotes
                    ' appear under "from" and "to" headings. Any other mode shows the heading
                    ' alone.
                    If parametriDelSC.tipoRangeQuote = STRTG_tipoRangeQuote.SingolaQuota Then
                        ' Single mode writes only the first quote, directly under the heading.
                        ScriviTXTDescr(txtbox, stringParam1, True, False, temaSelezionato.genericFG, 10)
                    ElseIf parametriDelSC.tipoRangeQuote = STRTG_tipoRangeQuote.RangeQuote Then

                        ' Range mode writes "from" in upper case, then the first quote. The second
                        ' quote follows under its own heading.
                        ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Dalla_quota.ToUpper(), True, False, temaSelezionato.genericFG, 10)
                        ScriviTXTDescr(txtbox, stringParam1, True, False, temaSelezionato.genericFG, 10)
                        ' The leading vbCrLf leaves a blank line between the first quote and the
                        ' "to" heading.
                        ScriviTXTDescr(txtbox, vbCrLf & My.Resources.RisorseBT.Alla_quota.ToUpper(), True, False, temaSelezionato.genericFG, 10)
                        ScriviTXTDescr(txtbox, stringParam2, True, False, temaSelezionato.genericFG, 10)
                    End If

                    ' The tag is written last, after the quotes, and only for a non-blank
                    ' idPiazza.
                    If parametriDelSC.idPiazza IsNot Nothing AndAlso parametriDelSC.idPiazza.Trim.Length > 0 Then
                        ScriviTXTDescr(txtbox, "Tag: " & parametriDelSC.idPiazza, True, False, temaSelezionato.genericFG, 10)
                    End If

                End If
            Case STRTG_tipoAzione.MostraMessaggio
                ' The message branch builds the text in one string and writes it in one call.
                Dim parametri_messaggio As clPA_Messaggio = azione.ParametriAz

                Dim messaggio_da_mostrare As String = My.Resources.RisorseBT.Messaggio_da_mostrare & ": " & vbCrLf
                ' Each """" is a single double-quote character, so the message Hello appears as
                ' "Hello" on its own line.
                messaggio_da_mostrare &= """" & parametri_messaggio.testo & """" & vbCrLf

                ' dove selects the output. Values 0 to 3 each write their own resource line. Value
                ' 2 also shows the file name, and both 2 and 3 show whether a timestamp is added.
                ' Any other value writes no destination line.
                If parametri_messaggio.dove = 0 Then
                    messaggio_da_mostrare &= "(" & My.Resources.RisorseBT.AZIONE_MostraMessaggio_Tipo1 & ")" & vbCrLf
                ElseIf parametri_messaggio.dove = 1 Then
                    messaggio_da_mostrare &= "(" & My.Resources.RisorseBT.AZIONE_MostraMessaggio_Tipo2 & ")" & vbCrLf
                ElseIf parametri_messaggio.dove = 2 Then
                    messaggio_da_mostrare &= "(" & My.Resources.RisorseBT.AZIONE_MostraMessaggio_Tipo3 & ")" & vbCrLf
                    ' The file name goes on its own line after the destination text.
                    messaggio_da_mostrare &= parametri_messaggio.File_NomeFile & vbCrLf
                    If parametri_messaggio.File_ConOrario Then
                        ' File_ConOrario is shown only as the date-time label. The timestamp
                        ' itself is not written here.
                        messaggio_da_mostrare &= My.Resources.RisorseBT.Data_Ora & vbCrLf
                    End If
                ElseIf parametri_messaggio.dove = 3 Then
                    messaggio_da_mostrare &= "(" & My.Resources.RisorseBT.AZIONE_MostraMessaggio_Tipo4 & ")" & vbCrLf
                    If parametri_messaggio.File_ConOrario Then
                        messaggio_da_mostrare &= My.Resources.RisorseBT.Data_Ora & vbCrLf
                    End If
                End If

                ' The rule-summary line is added for any dove value when sintesiregola is set.
                If parametri_messaggio.sintesiregola Then

                    messaggio_da_mostrare &= My.Resources.RisorseBT.Mostra_Sintesi_Val_Regola & vbCrLf
                End If
                ScriviTXTDescr(txtbox, messaggio_da_mostrare, True, False, temaSelezionato.genericFG, 10)

            Case STRTG_tipoAzione.ResettaEsecRegola
                ' The rule is looked up in the strategy by idregola.
                Dim parametri_reset As clPA_ResettaEsecRegola = azione.ParametriAz
                ' If getRegolaById gives back Nothing, ?. yields Nothing and & turns it into an
                ' empty name instead of throwing.
                Dim regola As clRegola = strategia.getRegolaById(parametri_reset.idregola)
                ' The reset line names the target rule after the reset label, for example "label:
                ' rule name".
                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.AZIONE_ResettaEsecRegola & ": " & regola?.nome, True, False, temaSelezionato.genericFG, 10)

            Case STRTG_tipoAzione.AttivaDisattivaRegola
                ' The enable/disable action reads its parameters through clPA_ResettaEsecRegola,
                ' which supplies both idregola and stato here.
                Dim parametri_attdisatt As clPA_ResettaEsecRegola = azione.ParametriAz
                ' The enable/disable branch names the rule on the first line and its target state
                ' on the second.
                Dim regola As clRegola = strategia.getRegolaById(parametri_attdisatt.idregola)
                Dim param As String = My.Resources.RisorseBT.STRTG_Regola & ": " & regola?.nome & vbCrLf

                ' stato True writes the rule-enabled text and False the rule-disabled text. param
                ' ends without a line break.
                If parametri_attdisatt.stato Then
                    param &= My.Resources.RisorseBT.STRTG_Regola_Attiva
                Else
                    param &= My.Resources.RisorseBT.STRTG_Regola_Disattiva
                End If

                ScriviTXTDescr(txtbox, param, True, False, temaSelezionato.genericFG, 10)
            Case STRTG_tipoAzione.SospendiRegola
                ' The pause branch names the rule, then states the pause length in seconds.
                Dim parametri_pausa As clPA_SospendiRegola = azione.ParametriAz
                ' A rule that is not found gives an empty name through the ?. operator below.
                Dim regola As clRegola = strategia.getRegolaById(parametri_pausa.idregola)

                Dim param As String = My.Resources.RisorseBT.STRTG_Regola & ": " & regola?.nome & vbCrLf
                ' The / operator always gives a Double, so milliseconds that are not whole seconds
                ' keep their fraction. For example, 1500 shows as 1.5 and 250 as 0.25, with the
                ' decimal separator of the current culture.
                param &= String.Format(My.Resources.RisorseBT.Sospendi_Per_X_Secondi, (parametri_pausa.pausa_ms / 1000).ToString)
                ScriviTXTDescr(txtbox, param, True, False, temaSelezionato.genericFG, 10)
            Case STRTG_tipoAzione.Cashout
                ' The cash-out branch builds s in pieces and writes it, then adds persistence,
                ' pending cancellation and the tag in separate calls.
                Dim parametri As clPA_Cashout = azione.ParametriAz
                Dim s As String
                ' A total cash-out omits the selection and type lines.
                If parametri.cashouttotale Then
                    ' A total cash-out starts s with = and leaves out the selection and type
                    ' lines.
                    s = My.Resources.RisorseBT.Cash_out_totale & vbCrLf

                Else
                    If parametri.sceltaSelezione = STRTG_tipoSelezione.Qualsiasi_VM Then
                        s = My.Resources.RisorseBT.Selezione & ": " & getDescrizioneTipoSelezione(parametri) & vbCrLf
                    Else
                        s = My.Resources.RisorseBT.Selezione & ": " & GetEnumDescriptionLoc(parametri.sceltaSelezione) & getDescrizioneTipoSelezione(parametri) & vbCrLf
                    End If
                    If parametri.TipoCO_Sel Then
                        ' TipoCO_Sel picks the per-selection cash-out label. Otherwise the
                        ' cash-out is described as distributed.
                        s = s & My.Resources.RisorseBT.Tipo & ": " & My.Resources.RisorseBT.Selezione & vbCrLf
                    Else
                        ' Without TipoCO_Sel, the type line reads the distributed label.
                        s = s & My.Resources.RisorseBT.Tipo & ": " & My.Resources.RisorseBT.Distribuito & vbCrLf
                    End If
                End If
                ' The cash-out quote type line is written for both total and partial cash-outs.
                s &= My.Resources.RisorseBT.Tipo_Quota_Cash_Out & ": " & GetEnumDescriptionLoc(parametri.tipocashout) & vbCrLf

                ' The quote definition is shown only for a custom cash-out quote. The other
                ' cash-out types show their type description alone.
                If parametri.tipocashout = STRTG_tipoQuoteCashoutGlob.quotapersonalizzata Then
                    If parametri.tipoquota = STRTG_tipoQuotaScommessa.QuotaFissa Then

                        ' The custom fixed quote uses "#.##" with BTNUMBERFORMAT. For example, 1.5
                        ' shows as "1.5" and 2 as "2".
                        s &= My.Resources.RisorseBT.Quota & ": " & parametri.quota.ToString("#.##", BTNUMBERFORMAT) & " [" & GetEnumDescriptionLoc(parametri.tipoquota) & "]" & vbCrLf

                    ElseIf parametri.tipoquota = STRTG_tipoQuotaScommessa.MigliorePunta Or
                        parametri.tipoquota = STRTG_tipoQuotaScommessa.MiglioreBanca _
                        Or parametri.tipoquota = STRTG_tipoQuotaScommessa.UQS _
                        Or parametri.tipoquota = STRTG_tipoQuotaScommessa.QuotaMinScambiata _
                        Or parametri.tipoquota = STRTG_tipoQuotaScommessa.QuotaMaxScambiata _
                        Or parametri.tipoquota = STRTG_tipoQuotaScommessa.QuotaPiuScambiata _
                        Or parametri.tipoquota = STRTG_tipoQuotaScommessa.RifScommessaPrec _
                        Or parametri.tipoquota = STRTG_tipoQuotaScommessa.QuotaMediaScPunta _
                        Or parametri.tipoquota = STRTG_tipoQuotaScommessa.QuotaMediaScBanca _
                        Or parametri.tipoquota = STRTG_tipoQuotaScommessa.Formula _
                        Or parametri.tipoquota = STRTG_tipoQuotaScommessa.FormulaQM _
                        Or parametri.tipoquota = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                        ' This list has no ValorePredefinito, so a predefined custom quote writes
                        ' no quote line here.
                        s &= My.Resources.RisorseBT.Quota & ": " & GetEnumDescriptionLoc(parametri.tipoquota) & " "

                        If parametri.tipoquota = STRTG_tipoQuotaScommessa.Formula Or parametri.tipoquota = STRTG_tipoQuotaScommessa.FormulaQM Then
                            s &= "[" & parametri.formulaquota & "]"
                        ElseIf parametri.tipoquota = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                            s &= "[" & parametri.svNome & ", " & GetEnumDescriptionLoc(parametri.svDove) & "]"
                        End If

                        ' The delta sign rules match the place-bet branch: ticks use >= 0, the
                        ' decimal kinds use > 0.
                        If parametri.deltaTipo = STRTG_tipoDeltaQuota.ticks Then
                            If parametri.deltaticks >= 0 Then
                                s &= " " & My.Resources.RisorseBT.più & " "
                            Else
                                s &= " " & My.Resources.RisorseBT.meno & " "
                            End If
                            s &= Math.Abs(parametri.deltaticks).ToString() & " ticks" & vbCrLf
                        ElseIf parametri.deltaTipo = STRTG_tipoDeltaQuota.quota Then

                            If parametri.deltaDec > 0 Then
                                s &= " " & My.Resources.RisorseBT.più & " "
                            Else
                                s &= " " & My.Resources.RisorseBT.meno & " "
                            End If
                            s &= Math.Abs(parametri.deltaDec).ToString() & vbCrLf
                        ElseIf parametri.deltaTipo = STRTG_tipoDeltaQuota.perc_quota Then

                            If parametri.deltaDec > 0 Then
                                s &= " " & My.Resources.RisorseBT.più & " "
                            Else
                                s &= " " & My.Resources.RisorseBT.meno & " "
                            End If
                            s &= Math.Abs(parametri.deltaDec).ToString() & "% " & My.Resources.RisorseBT.su_quota & vbCrLf

                        ElseIf parametri.deltaTipo = STRTG_tipoDeltaQuota.perc_quota_meno_uno Then

                            If parametri.deltaDec > 0 Then
                                s &= " " & My.Resources.RisorseBT.più & " "
                            Else
                                s &= " " & My.Resources.RisorseBT.meno & " "
                            End If
                            s &= Math.Abs(parametri.deltaDec).ToString() & "% " & My.Resources.RisorseBT.su_quota_meno_1 & vbCrLf
                        End If
                        ' Here the exclude-own-bets line follows every dynamic quote type, as in
                        ' the place-bet branch.
                        s &= My.Resources.RisorseBT.STRTG_Escludi_Mie_Scomm & " " & IIf(parametri.escludimiescommesse, My.Resources.RisorseBT.SI, My.Resources.RisorseBT.NO) & vbCrLf
                    End If
                    ' A reference-bet quote adds the reference kind, its side and the
                    ' matching-state lines after the quote line.
                    If parametri.tipoquota = STRTG_tipoQuotaScommessa.RifScommessaPrec Then
                        s &= My.Resources.RisorseBT.STRTG_AZ_PIAZZA_Prec & vbCrLf & " " & GetEnumDescriptionLoc(parametri.tiporifprec) & vbCrLf & " " & My.Resources.RisorseBT.Lato & ": " & GetEnumDescriptionLoc(parametri.tiporifprecPB) & vbCrLf
                        s &= " " & My.Resources.RisorseBT.Stato_Abbinamento & vbCrLf
                        If parametri.RifPrecTotAbb Then s &= "  " & My.Resources.RisorseBT.SC_Abbinate_totalmente & vbCrLf
                        If parametri.RifPrecParzAbb Then s &= "  " & My.Resources.RisorseBT.SC_Abbinate_Parzialmente & vbCrLf
                        If parametri.RifPrecNonAbb Then s &= "  " & My.Resources.RisorseBT.SC_Non_Abbinate & vbCrLf
                    End If
                End If
                ' percentualeCO is held as a fraction and shown as a whole percentage. For
                ' example, 0.5 shows as "50 %", and 0.333 rounds under "F0" to "33 %".
                s &= My.Resources.RisorseBT.Percentuale & ": " & (parametri.percentualeCO * 100).ToString("F0", BTNUMBERFORMAT) & " %" & vbCrLf
                ' The cash-out block goes out in one call. The next three writes add one line
                ' each.
                ScriviTXTDescr(txtbox, s, True, False, temaSelezionato.genericFG, 10)
                ' As elsewhere, only a persistenza of exactly 0 reads LAPSE.
                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Persistenza & ": " & IIf(parametri.persistenza = 0, My.Resources.RisorseBT.LAPSE, My.Resources.RisorseBT.PERSIST), True, False, temaSelezionato.genericFG, 10)
                ' The pending-bet cancellation flag shows SI or NO.
                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Cancella_scommesse_in_attesa & ": " & IIf(parametri.cancellascommesse, My.Resources.RisorseBT.SI, My.Resources.RisorseBT.NO), True, False, temaSelezionato.genericFG, 10)
                If parametri.idPiazza IsNot Nothing AndAlso parametri.idPiazza.Trim.Length > 0 Then
                    ScriviTXTDescr(txtbox, "Tag: " & parametri.idPiazza, True, False, temaSelezionato.genericFG, 10)
                End If

            Case STRTG_tipoAzione.RiproduciSuono
                Dim parametri_suono As clPA_Suono = azione.ParametriAz
                ' The sound action shows the stored path as is, after the action label.
                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.AZIONE_RiproduciSuono & ": " & parametri_suono.percorso, True, False, temaSelezionato.genericFG, 10)
            Case STRTG_tipoAzione.InviaEmail
                ' The email branch writes one line per setting, each with a fixed English label
                ' padded to the same width.
                Dim parametri_email As clPA_Email = azione.ParametriAz
                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.AZIONE_InviaEmail, True, False, temaSelezionato.genericFG, 10)
                ' The labels are padded with spaces so the values line up when read one under
                ' another.
                ScriviTXTDescr(txtbox, "SMTP Server:   " & parametri_email.SMTP_Server, True, False, temaSelezionato.genericFG, 10)
                ' The port is printed with ToString, for example "SMTP Port:     587".
                ScriviTXTDescr(txtbox, "SMTP Port:     " & parametri_email.SMTP_Port.ToString, True, False, temaSelezionato.genericFG, 10)
                ScriviTXTDescr(txtbox, "Username:      " & parametri_email.username, True, False, temaSelezionato.genericFG, 10)
                ' The password is replaced by one asterisk per character, so its length is still
                ' visible: 8 characters show as "********".
                ScriviTXTDescr(txtbox, "Password:      " & StrDup(parametri_email.password.Length, "*"), True, False, temaSelezionato.genericFG, 10)
                ScriviTXTDescr(txtbox, "From (name):   " & parametri_email.fromName, True, False, temaSelezionato.genericFG, 10)
                ' This label fills the whole padded width by itself, so the address follows it
                ' with no space.
                ScriviTXTDescr(txtbox, "From (address):" & parametri_email.fromAddress, True, False, temaSelezionato.genericFG, 10)
                ' IIf shows SI or NO from useSSLTLS.
                ScriviTXTDescr(txtbox, "Use SSL/TLS :  " & IIf(parametri_email.useSSLTLS, My.Resources.RisorseBT.SI, My.Resources.RisorseBT.NO), True, False, temaSelezionato.genericFG, 10)
                ScriviTXTDescr(txtbox, "To (address):  " & parametri_email.toAddress, True, False, temaSelezionato.genericFG, 10)
                ScriviTXTDescr(txtbox, "Subject:       " & parametri_email.subject, True, False, temaSelezionato.genericFG, 10)
                ' The message body starts on the line below its label and keeps any line breaks it
                ' contains.
                ScriviTXTDescr(txtbox, "Message:" & vbCrLf & parametri_email.message, True, False, temaSelezionato.genericFG, 10)

                ' The rule-summary line appears only when allegasintesiregola is set.
                If parametri_email.allegasintesiregola Then
                    ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Mostra_Sintesi_Val_Regola, True, False, temaSelezionato.genericFG, 10)
                End If


            Case STRTG_tipoAzione.MessaggioTelegram
                ' The Telegram action reads its parameters through clPA_Messaggio, the same class
                ' as the show-message action, but shows only testo.
                Dim parametri_telegram As clPA_Messaggio = azione.ParametriAz
                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.AZIONE_MessaggioTelegram, True, False, temaSelezionato.genericFG, 10)
                ' The "Testo:" label is fixed text, and the message follows on the next line.
                ScriviTXTDescr(txtbox, "Testo:", True, False, temaSelezionato.genericFG, 10)
                ScriviTXTDescr(txtbox, parametri_telegram.testo, True, False, temaSelezionato.genericFG, 10)


            Case STRTG_tipoAzione.VoidSelezione
                ' Void reads its parameters through clPA_Cashout. Only the selection, persistence,
                ' pending-bet cancellation and percentage fields of that class are shown.
                Dim parametriCOG As clPA_Cashout = azione.ParametriAz
                ' The void branch builds one string for the selection, persistence, cancellation
                ' and percentage, and writes the tag separately.
                Dim s As String = ""

                ' The selection line uses the same Qualsiasi_VM rule as the other branches.
                If parametriCOG.sceltaSelezione = STRTG_tipoSelezione.Qualsiasi_VM Then
                    s = s & My.Resources.RisorseBT.Selezione & ": " & getDescrizioneTipoSelezione(parametriCOG) & vbCrLf
                Else
                    s = s & My.Resources.RisorseBT.Selezione & ": " & GetEnumDescriptionLoc(parametriCOG.sceltaSelezione) & getDescrizioneTipoSelezione(parametriCOG) & vbCrLf
                End If

                ' As in the cash-out branch, only a persistenza of exactly 0 reads LAPSE.
                s &= My.Resources.RisorseBT.Persistenza & ": " & IIf(parametriCOG.persistenza = 0, My.Resources.RisorseBT.LAPSE, My.Resources.RisorseBT.PERSIST) & vbCrLf
                s &= My.Resources.RisorseBT.Cancella_scommesse_in_attesa & ": " & IIf(parametriCOG.cancellascommesse, My.Resources.RisorseBT.SI, My.Resources.RisorseBT.NO) & vbCrLf
                ' This uses the same fraction-to-percent rule as the cash-out branch: 0.25 shows
                ' as "25 %".
                s &= My.Resources.RisorseBT.Percentuale & ": " & (parametriCOG.percentualeCO * 100).ToString("F0", BTNUMBERFORMAT) & " %" & vbCrLf
                ScriviTXTDescr(txtbox, s, True, False, temaSelezionato.genericFG, 10)
                If parametriCOG.idPiazza IsNot Nothing AndAlso parametriCOG.idPiazza.Trim.Length > 0 Then
                    ScriviTXTDescr(txtbox, "Tag: " & parametriCOG.idPiazza, True, False, temaSelezionato.genericFG, 10)
                End If

            Case STRTG_tipoAzione.ArrestaStrategia
                ' The stop branch writes one line chosen by qualemercato.
                Dim parametri_stop As clPA_ArrestaStrategia = azione.ParametriAz
                ' qualemercato selects the stop scope: 0, 1, 2 and 3 each map to their own text.
                ' Any other value writes nothing.
                If parametri_stop.qualemercato = 0 Then
                    ' Value 0 stops this strategy only.
                    ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Arresta_Questa_Strategia, True, False, temaSelezionato.genericFG, 10)
                ElseIf parametri_stop.qualemercato = 1 Then
                    ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Arresta_Tutte_Evento, True, False, temaSelezionato.genericFG, 10)
                ElseIf parametri_stop.qualemercato = 2 Then
                    ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Arresta_Tutte, True, False, temaSelezionato.genericFG, 10)
                ElseIf parametri_stop.qualemercato = 3 Then
                    ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Arresta_Tutte_Mercato, True, False, temaSelezionato.genericFG, 10)
                End If
            Case STRTG_tipoAzione.AggiungiMercatoAPreferiti
                ' The favourites action shows only its note after the note label.
                Dim parametri_pref As clPA_AggPreferiti = azione.ParametriAz
                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Nota & ": " & parametri_pref.nota, True, False, temaSelezionato.genericFG, 10)


            Case STRTG_tipoAzione.EvidenziaSelezione
                ' The highlight branch writes the selection and duration as one block, then the
                ' colour label and swatch on one line.
                Dim parametri_ev_sel As clPA_EvidenziaSelezione = azione.ParametriAz
                Dim s As String = ""
                If parametri_ev_sel.sceltaSelezione = STRTG_tipoSelezione.Qualsiasi_VM Then
                    s = s & My.Resources.RisorseBT.Selezione & ": " & getDescrizioneTipoSelezione(parametri_ev_sel) & vbCrLf
                Else
                    s = s & My.Resources.RisorseBT.Selezione & ": " & GetEnumDescriptionLoc(parametri_ev_sel.sceltaSelezione) & getDescrizioneTipoSelezione(parametri_ev_sel) & vbCrLf
                End If
                ' Durata_x_secondi is a format string with one placeholder, which receives the
                ' seconds. For example, DurataSec 10 fills it with "10".
                s &= String.Format(My.Resources.RisorseBT.Durata_x_secondi, parametri_ev_sel.DurataSec.ToString) & vbCrLf
                ScriviTXTDescr(txtbox, s, True, False, temaSelezionato.genericFG, 10)
                ' This write does not end the line, so the colour swatch that follows appears
                ' beside the label.
                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Colore & ": ", False, False, temaSelezionato.genericFG, 10)
                ' The swatch character is drawn in the stored highlight colour instead of the
                ' theme foreground.
                ScriviTXTDescr(txtbox, "■", True, False, parametri_ev_sel.Colore, 10)
            Case STRTG_tipoAzione.ApriFinestraMercato
                ' The window action writes one line naming the page to open.
                Dim parametri As clPA_ApriFinestraMkt = azione.ParametriAz
                ' pagina 0, 1 and 2 name the window page to open. Other values write nothing.
                Select Case parametri.pagina
                    Case 0
                        ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Pagina_Fmkt & ": " & My.Resources.RisorseBT.Pagina_griglia, True, False, temaSelezionato.genericFG, 10)
                    Case 1
                        ' Page 1 uses the fixed word Ladder, not a resource.
                        ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Pagina_Fmkt & ": Ladder", True, False, temaSelezionato.genericFG, 10)
                    Case 2
                        ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Pagina_Fmkt & ": " & My.Resources.RisorseBT.Pagina_traderscopio, True, False, temaSelezionato.genericFG, 10)
                End Select
        End Select
        ' Only these action types get a market section. The rule-control, sound, stop, window,
        ' move, signal and highlight actions end without one and go straight to the priority.
        If azione.tipo = STRTG_tipoAzione.CancellaScommessa _
            Or azione.tipo = STRTG_tipoAzione.Dutching _
            Or azione.tipo = STRTG_tipoAzione.Cashout _
            Or azione.tipo = STRTG_tipoAzione.PiazzaScommessa _
            Or azione.tipo = STRTG_tipoAzione.PiazzaScCondizionata _
            Or azione.tipo = STRTG_tipoAzione.VoidSelezione _
            Or azione.tipo = STRTG_tipoAzione.InviaEmail _
            Or azione.tipo = STRTG_tipoAzione.MostraMessaggio _
            Or azione.tipo = STRTG_tipoAzione.MessaggioTelegram _
            Or azione.tipo = STRTG_tipoAzione.AggiungiMercatoAPreferiti _
            Or azione.tipo = STRTG_tipoAzione.MemorizzaValore _
            Then
            ' A blank line separates the type-specific block from the market section.
            ScriviTXTDescr(txtbox, "", True, False, temaSelezionato.genericFG, 10)
            ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Mercato, True, True, temaSelezionato.genericFG, 10)
            ' AltroMercato is tested first, so when it is set the TuttiMercatiMonitor flag is not
            ' shown even if it is also true.
            If azione.AltroMercato Then
                ' The other-market heading uses the fixed MidnightBlue colour, not a theme colour.
                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_Altro_Mercato, True, True, Color.MidnightBlue, 10)
                ' The raw market-type name comes first, followed in brackets by the form returned
                ' by TraduciMarketType for the same name.
                ScriviTXTDescr(txtbox, azione.AltroMercatoTipo.ToString & " (" & ModApiBetfair.TraduciMarketType(azione.AltroMercatoTipo.ToString) & ")", True, False, temaSelezionato.genericFG, 10)
                ' In Visual Basic, comparing a string with "" with <> treats Nothing as equal to
                ' "". So both a Nothing id and an empty id skip this line, and no null check is
                ' needed.
                If azione.EXEC_AltroMercatoId <> "" Then
                    ' The market id is shown in the same fixed colour as the other-market heading.
                    ScriviTXTDescr(txtbox, "id: " & azione.EXEC_AltroMercatoId, True, False, Color.MidnightBlue, 10)
                End If
            ElseIf azione.TuttiMercatiMonitor Then
                ' The all-monitored-markets line also uses the fixed MidnightBlue colour.
                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_Azione_Tutti_MKT_Monitor, True, True, Color.MidnightBlue, 10)
            Else
                ' When neither market flag is set, the same-market text is shown in the theme
                ' foreground.
                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_Stesso_Mercato, True, False, temaSelezionato.genericFG, 10)
            End If
        End If

        ' Two empty lines separate the priority from whatever section ended above.
        ScriviTXTDescr(txtbox, "", True, False, temaSelezionato.genericFG, 10)
        ScriviTXTDescr(txtbox, "", True, False, temaSelezionato.genericFG, 10)
        ' The priority heading is written in every case, whatever the action type and whether or
        ' not a market section came before it.
        ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_Priorita, True, True, temaSelezionato.genericFG, 10)
        ' A priority of 0 or below is shown as not assigned. IIf evaluates both arms, so
        ' priorita.ToString runs in every case.
        ScriviTXTDescr(txtbox, IIf(azione.priorita > 0, azione.priorita.ToString, My.Resources.RisorseBT.STRTG_non_assegnata), True, False, temaSelezionato.genericFG, 10)
    End Sub

End Module
