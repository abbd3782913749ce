' Picks two runners of a market for a comparison strategy, following the two selection modes and
' values held in a late-bound parameter object. Each runner goes through the same two steps.
' Position-based modes first check the requested 1-based position and may mirror it. A Select Case
' then turns it into a runner index, using the market's ranking fields, catalogue metadata, name
' text, the strategy's manual selection tables or the last matched index. Volume, UQS and P&L
' rankings are computed on the market object on first use when their ready flag is not set. The
' call succeeds only when both runners are found, and any exception is logged with the method
' signature and yields False.
Imports System.Reflection
Imports System.Reflection.Emit
Imports SyriRen.modStrategie
Imports mailkit
Imports mimekit
Imports Newtonsoft.Json
Imports ScottPlot
Imports SyriRen.FormMain

Partial Public Class clsEsecutoreStrat


    ''' <summary>
    ''' Writes the two runner indices into idrunner1 and idrunner2 and returns True only when both
    ''' were resolved. par is typed Object, so every member access on it is late-bound and resolved
    ''' at run time. The outputs are written as soon as each runner is found, so idrunner1 can
    ''' already hold a new value when the call returns False because runner 2 failed.
    ''' </summary>
    Private Function GetSelIDSbyPARCONFR(ByRef idrunner1 As Integer, ByRef idrunner2 As Integer, ByRef mercatoricerca As clsBTMercato, ByRef par As Object) As Boolean
        ' Despite their names, these are success flags. They start False and are set True only
        ' when a branch finds its runner.
        Dim r1err As Boolean, r2err As Boolean
        ' Both positions stay 0 for name-based and manual modes, which skip the position check
        ' below and never read them.
        Dim PosizioneFinale1, PosizioneFinale2 As Integer

        Try
            'recupero il riferimento al runner in base alla posizione
            If CBool((par.sceltaSelezione1 <> STRTG_tipoSelezione.NomeContiene) And (par.sceltaSelezione1 <> STRTG_tipoSelezione.NomeEsatto) And (par.sceltaSelezione1 <> STRTG_tipoSelezione.SceltaManuale)) Then
                ' Rejects position 0 and positions past the last catalogue runner. For example,
                ' with 8 runners, a value of 9 returns False before any lookup.
                If par.valorepos1 = 0 Or par.valorepos1 > mercatoricerca.btMarketcatalogue.runners.Count Then

                    Return False 'esce se la posizione di runner è zero o maggiore del numero di runner presenti

                End If

                If par.invertipos1 Then
                    ' Mirrors the position so it counts from the end. With 8 runners and
                    ' valorepos1 = 2, the result is 8 + 1 - 2 = 7, the second-to-last.
                    PosizioneFinale1 = mercatoricerca.btMarketcatalogue.runners.Count + 1 - par.valorepos1
                Else
                    PosizioneFinale1 = par.valorepos1
                End If
            End If

            If (par.sceltaSelezione2 <> STRTG_tipoSelezione.NomeContiene) And (par.sceltaSelezione2 <> STRTG_tipoSelezione.NomeEsatto) And (par.sceltaSelezione2 <> STRTG_tipoSelezione.SceltaManuale) Then
                If par.valorepos2 = 0 Or par.valorepos2 > mercatoricerca.btMarketcatalogue.runners.Count Then
                    Return False 'esce se la posizione di runner è zero o maggiore del numero di runner presenti
                End If

                If par.invertipos2 Then
                    PosizioneFinale2 = mercatoricerca.btMarketcatalogue.runners.Count + 1 - par.valorepos2
                Else
                    PosizioneFinale2 = par.valorepos2
                End If
            End If

            'runner selezioni1

            Select Case par.sceltaSelezione1
                ' The catalogue position is translated into a runner index through BTR1_FROM_CAT1.
                ' Success is set without checking the result, since the range was checked above.
                Case STRTG_tipoSelezione.PosBetfair
                    idrunner1 = mercatoricerca.BTR1_FROM_CAT1(PosizioneFinale1)
                    r1err = True

                Case STRTG_tipoSelezione.PosQuoteP
                    ' Ranking modes scan BTRunner(1..numero_runners) and store the loop index
                    ' itself, not a translated catalogue index. The first runner holding the
                    ' wanted rank wins.
                    For i = 1 To mercatoricerca.numero_runners
                        If mercatoricerca.BTRunner(i).PosSelezioneQP = PosizioneFinale1 Then
                            idrunner1 = i
                            r1err = True
                            Exit For
                        End If
                    Next

                Case STRTG_tipoSelezione.PosQuoteB
                    For i = 1 To mercatoricerca.numero_runners
                        If mercatoricerca.BTRunner(i).PosSelezioneQB = PosizioneFinale1 Then
                            idrunner1 = i
                            r1err = True
                            Exit For
                        End If
                    Next

                Case STRTG_tipoSelezione.PosVolume
                    ' Volume ranks are filled only on demand. Without this call, PosSelezione_V
                    ' could be stale or unset and no runner, or the wrong one, would match.
                    If Not mercatoricerca.ordinamentoVolumiDisp Then mercatoricerca.CalcolaPosizioniVolumi()

                    For i = 1 To mercatoricerca.numero_runners
                        If mercatoricerca.BTRunner(i).PosSelezione_V = PosizioneFinale1 Then
                            idrunner1 = i
                            r1err = True
                            Exit For
                        End If
                    Next

                Case STRTG_tipoSelezione.PosUQS
                    ' Same on-demand ranking as for volumes, here for the UQS positions.
                    If Not mercatoricerca.ordinamentoUQSDisp Then mercatoricerca.CalcolaPosizioniUQS()

                    For i = 1 To mercatoricerca.numero_runners
                        If mercatoricerca.BTRunner(i).PosSelezione_UQS = PosizioneFinale1 Then
                            idrunner1 = i
                            r1err = True
                            Exit For
                        End If
                    Next

                Case STRTG_tipoSelezione.NomeContiene
                    ' An empty search text skips the loop, so r1err stays False and the whole call
                    ' returns False.
                    If par.nomecontiene1.Length > 0 Then 'esci se testo ricerca è zero
                        For i = 1 To mercatoricerca.numero_runners
                            ' Matches against "name +handicap" in lower case, in catalogue order.
                            ' A handicap of 2.5 gives "over +2.5" and -1.5 gives "over -1.5". A
                            ' handicap of 0 formats as an empty string under "#.##", which gives
                            ' "over " with a trailing space.
                            If (
                                    (mercatoricerca.btMarketcatalogue.runners(i - 1).runnerName & " " &
                                     IIf(
                                         mercatoricerca.btMarketcatalogue.runners(i - 1).handicap > 0, "+",
                                         "")) &
                                    mercatoricerca.btMarketcatalogue.runners.Item(i - 1).handicap.ToString("#.##")) _
                                    .ToLower.Contains(par.nomecontiene1.ToString.ToLower) Then
                                ' The loop counter is a 1-based catalogue position, so it goes
                                ' through BTR1_FROM_CAT1 to become a runner index.
                                idrunner1 = mercatoricerca.BTR1_FROM_CAT1(i)
                                r1err = True
                                Exit For
                            End If
                        Next
                    End If


                Case STRTG_tipoSelezione.NomeEsatto
                    ' Same composed string as above, but it must equal the search text exactly,
                    ' ignoring case. For a runner with handicap 0, the composed text ends in a
                    ' space.
                    If par.nomecontiene1.Length > 0 Then 'esci se testo ricerca è zero
                        For i = 1 To mercatoricerca.numero_runners
                            If ((mercatoricerca.btMarketcatalogue.runners.Item(i - 1).runnerName & " " &
                                    IIf(mercatoricerca.btMarketcatalogue.runners.Item(i - 1).handicap > 0, "+",
                                        "")) &
                                    mercatoricerca.btMarketcatalogue.runners.Item(i - 1).handicap.ToString("#.##")) _
                                    .ToLower =
                                par.nomecontiene1.ToLower Then
                                idrunner1 = mercatoricerca.BTR1_FROM_CAT1(i)
                                r1err = True
                                Exit For
                            End If
                        Next
                    End If


                Case STRTG_tipoSelezione.PLSeVince
                    ' P&L ranks are computed lazily, like the volume and UQS ranks, before they
                    ' are scanned.
                    If Not mercatoricerca.ordinamentoPLDisp Then mercatoricerca.CalcolaPosizioniPL()

                    For i = 1 To mercatoricerca.numero_runners
                        If mercatoricerca.BTRunner(i).PosSelezione_PL = PosizioneFinale1 Then
                            idrunner1 = i
                            r1err = True
                            Exit For
                        End If
                    Next

                Case STRTG_tipoSelezione.SaddleClothNumber
                    For i = 1 To mercatoricerca.numero_runners
                        ' The cloth number comes from catalogue metadata through BTCint. A value
                        ' of 0 is skipped, so such runners can never match.
                        Dim sadlecloth As Integer = BTCint(mercatoricerca.btMarketcatalogue.runners.Item(i - 1).metadata.CLOTH_NUMBER)
                        If sadlecloth = 0 Then
                        Else
                            If sadlecloth = PosizioneFinale1 Then
                                idrunner1 = mercatoricerca.BTR1_FROM_CAT1(i)
                                r1err = True
                                Exit For
                            End If
                        End If
                    Next

                Case STRTG_tipoSelezione.StallNumber
                    For i = 1 To mercatoricerca.numero_runners
                        ' The stall draw is handled like the cloth number. A value of 0 is
                        ' skipped, and the 1-based catalogue position is translated on a match.
                        Dim StallDraw As Integer = BTCint(mercatoricerca.btMarketcatalogue.runners.Item(i - 1).metadata.STALL_DRAW)
                        If StallDraw = 0 Then
                        Else
                            If StallDraw = PosizioneFinale1 Then
                                idrunner1 = mercatoricerca.BTR1_FROM_CAT1(i)
                                r1err = True
                                Exit For
                            End If
                        End If
                    Next

                Case STRTG_tipoSelezione.SceltaManuale
                    For i = 1 To mercatoricerca.numero_runners
                        ' The stored manual choice is looked up at SelezioneManuale1 + 1 in the
                        ' strategy's parallel tables. A runner matches only when both its
                        ' selectionId and its handicap agree, so catalogue entries that share a
                        ' selectionId are told apart by handicap.
                        If mercatoricerca.btMarketcatalogue.runners.Item(i - 1).selectionId = m_strategiaMercato.indexSelezioniManualiL(par.SelezioneManuale1 + 1) AndAlso mercatoricerca.btMarketcatalogue.runners.Item(i - 1).handicap = Convert.ToDouble(m_strategiaMercato.indexSelezioniManualiH(par.SelezioneManuale1 + 1)) Then
                            idrunner1 = mercatoricerca.BTR1_FROM_CAT1(i)
                            r1err = True
                            Exit For
                        End If
                    Next

                Case STRTG_tipoSelezione.DaUltimaGiocata
                    ' Reuses the runner index of the last matched bet on this market. It counts as
                    ' found only when that index is positive.
                    idrunner1 = mercatoricerca.lastindex_matched_btr1
                    r1err = idrunner1 > 0
            End Select

            'runner selezioni2
            Select Case par.sceltaSelezione2
                ' The second runner is resolved by the same rules as the first, using the *2
                ' fields of par and PosizioneFinale2.
                Case STRTG_tipoSelezione.PosBetfair
                    idrunner2 = mercatoricerca.BTR1_FROM_CAT1(PosizioneFinale2)
                    r2err = True

                Case STRTG_tipoSelezione.PosQuoteP
                    For i = 1 To mercatoricerca.numero_runners
                        If mercatoricerca.BTRunner(i).PosSelezioneQP = PosizioneFinale2 Then
                            idrunner2 = i
                            r2err = True
                            Exit For
                        End If
                    Next

                Case STRTG_tipoSelezione.PosQuoteB
                    For i = 1 To mercatoricerca.numero_runners
                        If mercatoricerca.BTRunner(i).PosSelezioneQB = PosizioneFinale2 Then
                            idrunner2 = i
                            r2err = True
                            Exit For
                        End If
                    Next

                Case STRTG_tipoSelezione.PosVolume
                    ' Volume positions may already have been computed for runner 1 in this call,
                    ' in which case the flag skips the work.
                    If Not mercatoricerca.ordinamentoVolumiDisp Then mercatoricerca.CalcolaPosizioniVolumi()

                    For i = 1 To mercatoricerca.numero_runners
                        If mercatoricerca.BTRunner(i).PosSelezione_V = PosizioneFinale2 Then
                            idrunner2 = i
                            r2err = True
                            Exit For
                        End If
                    Next

                Case STRTG_tipoSelezione.PosUQS
                    If Not mercatoricerca.ordinamentoUQSDisp Then mercatoricerca.CalcolaPosizioniUQS()

                    For i = 1 To mercatoricerca.numero_runners
                        If mercatoricerca.BTRunner(i).PosSelezione_UQS = PosizioneFinale2 Then
                            idrunner2 = i
                            r2err = True
                            Exit For
                        End If
                    Next

                Case STRTG_tipoSelezione.NomeContiene
                    If par.nomecontiene2.Length > 0 Then 'esci se testo ricerca è zero
                        ' This loop is bounded by the catalogue's runner count, while the other
                        ' branches use numero_runners. Indexing is still 0-based on the catalogue
                        ' list.
                        For i = 1 To mercatoricerca.btMarketcatalogue.runners.Count
                            If ((mercatoricerca.btMarketcatalogue.runners.Item(i - 1).runnerName & " " &
                                    IIf(
                                        mercatoricerca.btMarketcatalogue.runners.Item(
                                            i - 1).handicap > 0, "+", "")) &
                                    mercatoricerca.btMarketcatalogue.runners.Item(i - 1).handicap.ToString("#.##")) _
                                    .ToLower _
                                    .Contains(par.nomecontiene2.ToString.ToLower) Then
                                idrunner2 = mercatoricerca.BTR1_FROM_CAT1(i)
                                r2err = True
                                Exit For
                            End If
                        Next
                    End If

                Case STRTG_tipoSelezione.NomeEsatto
                    ' An empty exact-name text leaves r2err False, which makes the whole call
                    ' fail.
                    If par.nomecontiene2.Length > 0 Then 'esci se testo ricerca è zero
                        For i = 1 To mercatoricerca.numero_runners
                            If ((mercatoricerca.btMarketcatalogue.runners.Item(i - 1).runnerName & " " &
                                    IIf(
                                        mercatoricerca.btMarketcatalogue.runners.Item(
                                            i - 1).handicap > 0, "+", "")) &
                                    mercatoricerca.btMarketcatalogue.runners.Item(i - 1).handicap.ToString("#.##")) _
                                    .ToLower =
                                par.nomecontiene2.ToLower Then
                                idrunner2 = mercatoricerca.BTR1_FROM_CAT1(i)
                                r2err = True
                                Exit For
                            End If
                        Next
                    End If


                Case STRTG_tipoSelezione.PLSeVince
                    ' Computes P&L positions only if they are not already available, possibly done
                    ' earlier for runner 1.
                    If Not mercatoricerca.ordinamentoPLDisp Then mercatoricerca.CalcolaPosizioniPL()

                    For i = 1 To mercatoricerca.numero_runners
                        If mercatoricerca.BTRunner(i).PosSelezione_PL = PosizioneFinale2 Then
                            idrunner2 = i
                            r2err = True
                            Exit For
                        End If
                    Next

                Case STRTG_tipoSelezione.SaddleClothNumber
                    For i = 1 To mercatoricerca.numero_runners
                        ' Cloth-number lookup for runner 2, skipping runners whose converted value
                        ' is 0.
                        Dim sadlecloth As Integer = BTCint(mercatoricerca.btMarketcatalogue.runners.Item(i - 1).metadata.CLOTH_NUMBER)
                        If sadlecloth = 0 Then
                        Else
                            If sadlecloth = PosizioneFinale2 Then
                                idrunner2 = mercatoricerca.BTR1_FROM_CAT1(i)
                                r2err = True
                                Exit For
                            End If
                        End If
                    Next

                Case STRTG_tipoSelezione.StallNumber
                    For i = 1 To mercatoricerca.numero_runners
                        ' Stall-draw lookup for runner 2, skipping runners whose converted value
                        ' is 0.
                        Dim StallDraw As Integer = BTCint(mercatoricerca.btMarketcatalogue.runners.Item(i - 1).metadata.STALL_DRAW)
                        If StallDraw = 0 Then
                        Else
                            If StallDraw = PosizioneFinale2 Then
                                idrunner2 = mercatoricerca.BTR1_FROM_CAT1(i)
                                r2err = True
                                Exit For
                            End If
                        End If
                    Next

                Case STRTG_tipoSelezione.SceltaManuale
                    For i = 1 To mercatoricerca.numero_runners
                        ' Uses SelezioneManuale2 + 1 in the same selectionId and handicap tables
                        ' as runner 1.
                        If mercatoricerca.btMarketcatalogue.runners.Item(i - 1).selectionId = m_strategiaMercato.indexSelezioniManualiL(par.SelezioneManuale2 + 1) AndAlso mercatoricerca.btMarketcatalogue.runners.Item(i - 1).handicap = Convert.ToDouble(m_strategiaMercato.indexSelezioniManualiH(par.SelezioneManuale2 + 1)) Then
                            idrunner2 = mercatoricerca.BTR1_FROM_CAT1(i)
                            r2err = True
                            Exit For
                        End If
                    Next

                Case STRTG_tipoSelezione.DaUltimaGiocata
                    ' Both runners can resolve to the same last matched index when both modes are
                    ' DaUltimaGiocata.
                    idrunner2 = mercatoricerca.lastindex_matched_btr1
                    r2err = idrunner2 > 0
            End Select

            ' And on two Booleans is True only if both runners were found. A selection mode not
            ' listed in a Select Case leaves its flag False.
            GetSelIDSbyPARCONFR = r1err And r2err

        Catch ex As Exception
            ' Builds a readable signature for the log. ByRef parameters show their type with a
            ' trailing "&", for example "System.Int32& idrunner1".
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            LogError(firma & ": " & ex.ToString())
            ' Failures are reported only through the log and a False result. The ByRef outputs
            ' keep whatever had been written before the exception.
            Return False
        End Try
    End Function

End Class
