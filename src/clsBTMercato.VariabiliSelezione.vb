' Replaces placeholder tokens, each made of a prefix and a keyword, in an expression string with
' the current values of one selection, so the text can be evaluated afterwards. Live prices, sizes
' and traded volume come from the market book row at the runner's idB0SuMarketBook index. Totals,
' ladder rows, cash-out and named stored values come from the matching BTRunner entry, and signal
' counts come from GLOB_GestoreSegnali. Numbers are written with "." as decimal point and text is
' wrapped in single quotes. On any exception the expression is returned with whatever replacements
' had already been made.
Imports System.Math
Imports Betfair.ESAClient.Auth
Imports Betfair.ESAClient.Cache
Imports Betfair.ESAClient.Protocol
Imports Betfair.ESAClient.Stream
Imports Newtonsoft.Json.Linq

Partial Public Class clsBTMercato



    ''' <summary>
    ''' sostituisce le variabili dell'espressione se si riferisce ad una selezione
    ''' </summary>
    Private Function SostituiscivariabiliEspressioneSel(espressione As String, prefisso As String, iBTR As Integer) As String
        Try
            Dim idB0 As Integer = BTRunner(iBTR).idB0SuMarketBook

            ' An index outside 0..numero_runners-1 returns the text untouched before anything
            ' reads btMarketbook.runners, so no runner array access can go out of range here.
            If idB0 < 0 Or idB0 > numero_runners - 1 Then Return espressione

            ' Skips all the work when the prefix does not occur at all.
            If Not espressione.Contains(prefisso) Then
                Return espressione
            End If

            ' Values are formatted with ToString and then this separator is swapped for ".", so
            ' with "," as separator 2,5 becomes 2.5 in the expression.
            Dim ladsep As String = BTNUMBERFORMAT.CurrencyDecimalSeparator
            ' The name goes in as a quoted literal with inner quotes doubled, so It's Time becomes
            ' 'It''s Time'.
            espressione = espressione.Replace(prefisso & "NAME", "'" & BTRunner(iBTR).selectionNameWH.Replace("'", "''") & "'")

            espressione = espressione.Replace(prefisso & "V", btMarketbook.runners(idB0).totalMatched.ToString.Replace(ladsep, "."))

            ' Level 0 of the back ladder feeds both BABP and BP1 with the best back price. An
            ' empty back side writes "0" for every one of these tokens, so none is left in the
            ' text.
            If btMarketbook.runners(idB0).ex.availableToBack.Count > 0 Then
                With btMarketbook.runners(idB0).ex.availableToBack(0)
                    espressione = espressione.Replace(prefisso & "BABP", .price.ToString.Replace(ladsep, "."))
                    espressione = espressione.Replace(prefisso & "BP1", .price.ToString.Replace(ladsep, "."))
                    espressione = espressione.Replace(prefisso & "BABS", .size.ToString.Replace(ladsep, "."))
                End With
            Else
                espressione = espressione.Replace(prefisso & "BABP", "0")
                espressione = espressione.Replace(prefisso & "BABS", "0")
                espressione = espressione.Replace(prefisso & "BP1", "0")
            End If


            espressione = espressione.Replace(prefisso & "ABS_TREND", BTRunner(iBTR).totaleavtobackPRIME.ToString.Replace(ladsep, "."))

            ' Deeper levels need enough depth; with only two back levels BP2 gets the second price
            ' and BP3 becomes "0".
            If btMarketbook.runners(idB0).ex.availableToBack.Count > 1 Then
                espressione = espressione.Replace(prefisso & "BP2", btMarketbook.runners(idB0).ex.availableToBack(1).price.ToString.Replace(ladsep, "."))
            Else
                espressione = espressione.Replace(prefisso & "BP2", "0")
            End If
            If btMarketbook.runners(idB0).ex.availableToBack.Count > 2 Then
                espressione = espressione.Replace(prefisso & "BP3", btMarketbook.runners(idB0).ex.availableToBack(2).price.ToString.Replace(ladsep, "."))
            Else
                espressione = espressione.Replace(prefisso & "BP3", "0")
            End If

            ' Same scheme as the back side, applied to the lay ladder for BALP, LP1, BALS, LP2 and
            ' LP3.
            If btMarketbook.runners(idB0).ex.availableToLay.Count > 0 Then
                With btMarketbook.runners(idB0).ex.availableToLay(0)
                    espressione = espressione.Replace(prefisso & "BALP", .price.ToString.Replace(ladsep, "."))
                    espressione = espressione.Replace(prefisso & "LP1", .price.ToString.Replace(ladsep, "."))
                    espressione = espressione.Replace(prefisso & "BALS", .size.ToString.Replace(ladsep, "."))
                End With
            Else
                espressione = espressione.Replace(prefisso & "BALP", "0")
                espressione = espressione.Replace(prefisso & "BALS", "0")
                espressione = espressione.Replace(prefisso & "LP1", "0")
            End If


            espressione = espressione.Replace(prefisso & "ALS_TREND", BTRunner(iBTR).totaleavtolayPRIME.ToString.Replace(ladsep, "."))

            If btMarketbook.runners(idB0).ex.availableToLay.Count > 1 Then
                espressione = espressione.Replace(prefisso & "LP2", btMarketbook.runners(idB0).ex.availableToLay(1).price.ToString.Replace(ladsep, "."))
            Else
                espressione = espressione.Replace(prefisso & "LP2", "0")
            End If
            If btMarketbook.runners(idB0).ex.availableToLay.Count > 2 Then
                espressione = espressione.Replace(prefisso & "LP3", btMarketbook.runners(idB0).ex.availableToLay(2).price.ToString.Replace(ladsep, "."))
            Else
                espressione = espressione.Replace(prefisso & "LP3", "0")
            End If

            ' Profit and the available totals are rounded to two decimals before formatting, so
            ' 12.347 is written as 12.35.
            espressione = espressione.Replace(prefisso & "PL", Math.Round(BTRunner(iBTR).PLSeVince, 2).ToString.Replace(ladsep, "."))

            espressione = espressione.Replace(prefisso & "TAB", Math.Round(BTRunner(iBTR).TOTVAvtoBack, 2).ToString.Replace(ladsep, "."))
            espressione = espressione.Replace(prefisso & "TAL", Math.Round(BTRunner(iBTR).TOTVAvtoLay, 2).ToString.Replace(ladsep, "."))

            ' Executed and remaining order amounts for back and lay are written unrounded.
            espressione = espressione.Replace(prefisso & "EXSUMB", BTRunner(iBTR).ImportoTotaleOrdiniBExec.ToString.Replace(ladsep, "."))
            espressione = espressione.Replace(prefisso & "REMSUMB", BTRunner(iBTR).ImportoTotaleOrdiniBRim.ToString.Replace(ladsep, "."))

            espressione = espressione.Replace(prefisso & "EXSUML", BTRunner(iBTR).ImportoTotaleOrdiniLExec.ToString.Replace(ladsep, "."))
            espressione = espressione.Replace(prefisso & "REMSUML", BTRunner(iBTR).ImportoTotaleOrdiniLRim.ToString.Replace(ladsep, "."))

            ' A ladder row is turned into a price only when it lies within 0..RigaLadderMax;
            ' otherwise the token stays in the text. The second argument of getQuotaRiga is True
            ' only when RigaLadderMax is 349.
            If BTRunner(iBTR).RIGAMIN >= 0 And BTRunner(iBTR).RIGAMIN <= RigaLadderMax Then
                espressione = espressione.Replace(prefisso & "MINEXPRICE", getQuotaRiga(BTRunner(iBTR).RIGAMIN, RigaLadderMax = 349).ToString.Replace(ladsep, "."))
            End If
            If BTRunner(iBTR).RIGAMAX >= 0 And BTRunner(iBTR).RIGAMAX <= RigaLadderMax Then
                espressione = espressione.Replace(prefisso & "MAXEXPRICE", getQuotaRiga(BTRunner(iBTR).RIGAMAX, RigaLadderMax = 349).ToString.Replace(ladsep, "."))
            End If
            If BTRunner(iBTR).RIGAVOLMAX >= 0 And BTRunner(iBTR).RIGAVOLMAX <= RigaLadderMax Then
                espressione = espressione.Replace(prefisso & "MAXVOLPRICE", getQuotaRiga(BTRunner(iBTR).RIGAVOLMAX, RigaLadderMax = 349).ToString.Replace(ladsep, "."))
            End If
            ' MAXVOLMATCHED writes VolumeMax but uses the RIGAVOLMAX range check, so it is
            ' replaced exactly when MAXVOLPRICE is.
            If BTRunner(iBTR).RIGAVOLMAX >= 0 And BTRunner(iBTR).RIGAVOLMAX <= RigaLadderMax Then
                espressione = espressione.Replace(prefisso & "MAXVOLMATCHED", BTRunner(iBTR).VolumeMax.ToString.Replace(ladsep, "."))
            End If

            ' Signal counts are fetched only when one of the two tokens is present. Both counts
            ' stay 0 when GLOB_GestoreSegnali is Nothing.
            If espressione.Contains(prefisso & "BACKSIGCOUNT") Or espressione.Contains(prefisso & "LAYSIGCOUNT") Then
                Dim sigcount As Integer = 0
                Dim sigcountL As Integer = 0
                If GLOB_GestoreSegnali IsNot Nothing Then GLOB_GestoreSegnali.contaSegnaliSelezione(idMercato, BTRunner(iBTR).selectionId, CDec(BTRunner(iBTR).handicap), sigcount, sigcountL)
                espressione = espressione.Replace(prefisso & "BACKSIGCOUNT", sigcount.ToString)
                espressione = espressione.Replace(prefisso & "LAYSIGCOUNT", sigcountL.ToString)
            End If

            ' The "#0.##" format keeps at most two decimals and drops trailing zeros, so 3 is
            ' written as "3" and 0.5 as "0.5".
            espressione = espressione.Replace(prefisso & "WOM", BTRunner(iBTR).WOM.ToString("#0.##").Replace(ladsep, "."))

            ' Back and lay load prices come from this class's own GetPrezzoDiCarico methods for
            ' the same runner index.
            espressione = espressione.Replace(prefisso & "BCP", Me.GetPrezzoDiCaricoPunta(iBTR).ToString.Replace(ladsep, "."))
            espressione = espressione.Replace(prefisso & "LCP", Me.GetPrezzoDiCaricoBanca(iBTR).ToString.Replace(ladsep, "."))

            ' LTPVARPERC and LTPVARTICKS must be replaced before LTP further down. Otherwise LTP
            ' would match inside them and leave the price followed by "VARPERC" or "VARTICKS".
            espressione = espressione.Replace(prefisso & "LTPVARPERC", BTRunner(iBTR).lastpriceVarPerc.ToString.Replace(ladsep, "."))
            espressione = espressione.Replace(prefisso & "LTPVARTICKS", BTRunner(iBTR).lastpriceVarTicks.ToString)

            ' Without a cash-out object the token is removed, leaving an empty string in its
            ' place.
            If BTRunner(iBTR).CASHOUTDISPONIBILE IsNot Nothing Then
                espressione = espressione.Replace(prefisso & "CASHOUT", BTRunner(iBTR).CASHOUTDISPONIBILE.valoreCashOut.ToString.Replace(ladsep, "."))
            Else
                espressione = espressione.Replace(prefisso & "CASHOUT", "")
            End If

            espressione = espressione.Replace(prefisso & "LTP", btMarketbook.runners(idB0).lastPriceTraded.ToString.Replace(ladsep, "."))

            ' Handles stored values written as prefix[name]. Each pass reads the name of the first
            ' such token up to the next "]" and replaces every occurrence of that token. The loop
            ' exits when no closing bracket follows.
            Do While espressione.Contains(prefisso & "[")

                Dim nomevar As String = espressione.Substring(espressione.IndexOf(prefisso & "[") + Len(prefisso & "["))
                If nomevar.IndexOf("]") < 0 Then Exit Do

                nomevar = nomevar.Substring(0, nomevar.IndexOf("]"))

                ' Looks up the first stored value whose nome matches the bracketed text exactly.
                Dim sv As clBT_StoredValue = BTRunner(iBTR).Runner_Stored_Values.Find(Function(x) x.nome = nomevar)
                If sv IsNot Nothing Then
                    If sv.tipo = STRTG_TipoStoredValue.tipo_decimal Then
                        espressione = espressione.Replace(prefisso & "[" & nomevar & "]", (sv.valoredec).ToString.Replace(ladsep, "."))
                    ElseIf sv.tipo = STRTG_TipoStoredValue.tipo_integer Then
                        espressione = espressione.Replace(prefisso & "[" & nomevar & "]", sv.valoreint.ToString)
                    ElseIf sv.tipo = STRTG_TipoStoredValue.tipo_odd Then
                        espressione = espressione.Replace(prefisso & "[" & nomevar & "]", (sv.valoreodd).ToString.Replace(ladsep, "."))
                    ElseIf sv.tipo = STRTG_TipoStoredValue.tipo_datetime Then
                        ' Dates go in between # delimiters, using the general "G" format of the
                        ' current culture.
                        espressione = espressione.Replace(prefisso & "[" & nomevar & "]", "#" & sv.valoredatetime.ToString("G") & "#")
                    ElseIf sv.tipo = STRTG_TipoStoredValue.tipo_string Then
                        ' String values are quoted with inner quotes doubled, the same way as
                        ' NAME.
                        espressione = espressione.Replace(prefisso & "[" & nomevar & "]", "'" & sv.valorestr.Replace("'", "''") & "'")
                    End If
                Else
                    ' An unknown stored-value name becomes "0", so the expression can still be
                    ' evaluated.
                    espressione = espressione.Replace(prefisso & "[" & nomevar & "]", "0")
                End If
            Loop


            Return espressione
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim descrizioneMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return espressione
        End Try

    End Function


End Class
