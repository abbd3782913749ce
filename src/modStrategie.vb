' Renders a strategy summary into a RichTextBox and holds module-wide strategy state, including
' quick-access slots and formula keyword lists. ShowStrategia clears the box and then calls
' ScriviTXTDescr once per fragment, in a fixed order: name, market and nation constraints,
' description, counts, depth and limits, then closing flags. ScriviTXTDescr sets the colour and
' font before each append, so every fragment keeps its own style. Errors in ShowStrategia go to
' LogError and leave whatever was already appended in the box.
Imports System.Reflection
Imports System.Security.Cryptography
Imports SyriRen.modCalcoli
Imports SyriRen.modOpzioni
Imports SyriRen.Utility

Partial Public Module modStrategie

    ''' <summary>
    ''' Strategie richiamate da pulsanti (speed bar)
    ''' </summary>
    Public GLOB_strategieImmediate(5) As String
    ''' <summary>
    ''' Declared with the same upper bound 5 as GLOB_strategieImmediate, so each array has six
    ''' slots, indexed 0 to 5.
    ''' </summary>
    Public GLOB_strategieImmediateNome(5) As String
    Public GLOB_strategieImmediateStartSel(5) As Boolean

    Public listaidmercatiaprifinestra As List(Of cl_prenotazFinestra)

    Public lastAggPreferiti As Date = Date.MinValue

    ''' <summary>
    ''' In this list and in VariabiliFormulaM, any name that begins with another listed name comes
    ''' before it. For example, LTPVARTICKS and LTPVARPERC precede LTP, and NNA precedes NA, which
    ''' precedes N.
    ''' </summary>
    Public VariabiliFormulaR() As String = New String() {
        "MAXVOLPRICE", "MAXVOLMATCHED", "LTPVARTICKS", "LTPVARPERC", "MINEXPRICE", "MAXEXPRICE", "BACKSIGCOUNT", "LAYSIGCOUNT", "ABS_TREND", "ALS_TREND",
        "REMSUMB", "REMSUML", "CASHOUT", "EXSUMB", "EXSUML", "NAME", "BABP", "BALP", "BABS", "BALS", "TAB", "TAL", "LTP", "WOM", "BCP", "LCP",
        "BP1", "BP2", "BP3", "LP1", "LP2", "LP3", "PL", "V"}

    ''' <summary>
    ''' CASHOUT, NAME and V also appear in VariabiliFormulaR.
    ''' </summary>
    Public VariabiliFormulaM() As String = New String() {
       "TENNIS_CURRENTSET", "BET_IN_PROGRESS",
       "SIG_MARKET_COUNT", "SIG_EVENT_COUNT",
     "RACEL_METERS", "RACEL_MILES",
        "COMPETITION",
        "BASKET_HOME_PTS", "BASKET_AWAY_PTS", "BASKET_PERIOD", "BASKET_HOME_1Q", "BASKET_AWAY_1Q", "BASKET_HOME_2Q", "BASKET_AWAY_2Q",
        "BASKET_HOME_3Q", "BASKET_AWAY_3Q", "BASKET_HOME_4Q", "BASKET_AWAY_4Q",
        "TENNIS_SETS_A", "TENNIS_SETS_B", "TENNIS_GAMES_A", "TENNIS_GAMES_B", "TENNIS_POINTS_A", "TENNIS_POINTS_B",
        "WINNERINDEX1", "WINNERINDEX2", "WINNERINDEX3", "WINNERINDEX4",
        "RACESTATUS", "NWINNERS", "BETDELAY", "CASHOUT", "STATUS", "EVENT", "NAME", "BBP", "LBP", "NNA", "V", "NA", "N", "LIQ"}

    Public Sub ShowStrategia(ByRef strategia As clStrategia, ByRef txtbox As RichTextBox, OmettiDescrizione As Boolean)
        Try

            ' Comparison operators evaluate left to right, so this reads as (strategia Is Nothing)
            ' = False. A Nothing strategy leaves the box untouched, not even cleared.
            If strategia Is Nothing = False Then

                ' Clearing first puts the caret at the end of the text, so the formatting set by
                ' ScriviTXTDescr applies to the first append.
                txtbox.Text = ""
                ScriviTXTDescr(txtbox, strategia.nome, True, True, temaSelezionato.testoLVblu, 12)

                ' A Nothing or zero-length kpw both skip the protection marker.
                If strategia.kpw Is Nothing = False Then
                    If strategia.kpw.Length > 0 Then
                        ScriviTXTDescr(txtbox, "[" & My.Resources.RisorseBT.Protetta & "]", True, True, temaSelezionato.testoLVblu, 12)
                    End If
                End If

                ' An empty fragment with acapo True writes only a line break, which gives a blank
                ' separator line.
                ScriviTXTDescr(txtbox, "", True, False, temaSelezionato.genericFG, 10)

                ' A Nothing list and an empty list both produce the same "no market constraint"
                ' message.
                If strategia.VincolaMercati Is Nothing = False Then
                    If strategia.VincolaMercati.Count > 0 Then
                        ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Strategia_Tipo_Mercato, True, True, temaSelezionato.testoLVverde, 10)

                        ' Markets are listed one per line. The font size is omitted here, so the
                        ' default of 10 applies.
                        ScriviTXTDescr(txtbox, String.Join(vbNewLine, strategia.VincolaMercati), True, False, temaSelezionato.testoLVverde)
                    Else
                        ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_No_Vincolo_Mercato, True, True, temaSelezionato.testoLVverde, 10)

                    End If
                Else

                    ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_No_Vincolo_Mercato, True, True, temaSelezionato.testoLVverde, 10)

                End If
                If strategia.VincolaNazioni Is Nothing = False Then
                    If strategia.VincolaNazioni.Count > 0 Then

                        ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Filtro_Nazioni & ": ", True, True, temaSelezionato.testoLVverde, 10)

                        ' Nations, unlike markets, are joined with spaces onto a single line.
                        ScriviTXTDescr(txtbox, String.Join(" ", strategia.VincolaNazioni), True, False, temaSelezionato.testoLVverde, 10)
                    Else
                        ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_No_Vincolo_Nazioni, True, True, temaSelezionato.testoLVverde, 10)
                    End If
                Else

                    ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_No_Vincolo_Nazioni, True, True, temaSelezionato.testoLVverde, 10)

                End If

                If OmettiDescrizione = False Then
                    ' AndAlso keeps Trim from running on Nothing. A description made only of
                    ' whitespace is treated as absent.
                    If strategia.descrizione IsNot Nothing AndAlso strategia.descrizione.Trim.Length > 0 Then
                        ScriviTXTDescr(txtbox, "", True, True, temaSelezionato.genericFG, 10)


                        ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_Descrizione, True, True, temaSelezionato.genericFG, 10)
                        ScriviTXTDescr(txtbox, strategia.descrizione, True, False, temaSelezionato.genericFG, 10)

                    End If
                End If

                ScriviTXTDescr(txtbox, "", True, True, temaSelezionato.testoLVblu, 10)

                ' Any exception from here on stops the summary part-way, and the box keeps the
                ' lines already written.
                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_NRO_Regole & " " & CStr(strategia.regole.Count), True, False, temaSelezionato.genericFG, 10)

                ' ContaCondizioni is called twice. The False result is printed first, and the True
                ' result is formatted through Conteggio_Attive inside parentheses, giving for
                ' example "7 (5 …)".
                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_NRO_Condizioni_Tot & " " & strategia.ContaCondizioni(False).ToString & " (" & String.Format(My.Resources.RisorseBT.Conteggio_Attive, strategia.ContaCondizioni(True).ToString) & ")", True, False, temaSelezionato.genericFG, 10)
                ' Same pattern as the conditions line, but both calls pass True as the second
                ' argument.
                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_NRO_Azioni_Tot & " " & strategia.ContaAzioni(False, True).ToString & " (" & String.Format(My.Resources.RisorseBT.Conteggio_Attive, strategia.ContaAzioni(True, True).ToString) & ")", True, False, temaSelezionato.genericFG, 10)

                ScriviTXTDescr(txtbox, "", True, False, temaSelezionato.genericFG, 10)
                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_LIV_Prof & " " & strategia.getProfonditaCond.ToString, True, False, temaSelezionato.genericFG, 10)

                ScriviTXTDescr(txtbox, String.Format(My.Resources.RisorseBT.NMAX_Scomm_Sel, strategia.NmaxScommRunner.ToString), True, False, temaSelezionato.genericFG, 10)
                ScriviTXTDescr(txtbox, String.Format(My.Resources.RisorseBT.NMAX_Scomm_Mkt, strategia.NmaxScommMercato.ToString), True, False, temaSelezionato.genericFG, 10)

                ' Each flag line starts with vbNewLine, so it is preceded by a blank line on top
                ' of its own line break.
                If strategia.DisapplicaSeChiuso = True Then
                    ScriviTXTDescr(txtbox, vbNewLine & My.Resources.RisorseBT.STRAT_Arresto_Mercato_Chiuso, True, False, temaSelezionato.testoLVverde, 10)
                End If
                If strategia.DisapplicaAllArresto = True Then
                    ScriviTXTDescr(txtbox, vbNewLine & My.Resources.RisorseBT.STRAT_Disapplicata_All_Arresto, True, False, temaSelezionato.testoLVverde, 10)
                End If

            End If
        Catch ex As Exception
            ' Passes the method identity to LogError alongside the exception.
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            LogError(ex, metodo)
        End Try


    End Sub

    ''' <summary>
    ''' Appends one styled fragment to the end of txtbox. The caller chooses the colour, the
    ''' boldness, the point size (default 10) and whether a line break follows.
    ''' </summary>
    Public Sub ScriviTXTDescr(ByRef txtbox As RichTextBox, testo As String, acapo As Boolean, bold As Boolean, colore As Color, Optional dimensionefont As Integer = 10)


        Try
            ' Colour and font are set on the selection before appending. AppendText leaves the
            ' caret at the end, so the next fragment receives its own formatting.
            txtbox.SelectionColor = colore


            If bold Then
                ' A new Courier New font is created on every call. Only the size and the bold flag
                ' vary.
                txtbox.SelectionFont = New Drawing.Font("Courier New", dimensionefont, FontStyle.Bold)
            Else
                txtbox.SelectionFont = New Drawing.Font("Courier New", dimensionefont, FontStyle.Regular)
            End If

            txtbox.AppendText(testo)

            ' The break is added as a separate append, so it takes the same colour and font as the
            ' text before it.
            If acapo Then
                txtbox.AppendText(Environment.NewLine)

            End If
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            ' Builds the text FullTypeName.MethodName(type name,type name,…) from reflection, with
            ' each parameter written as its type followed by its name.
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


End Module
