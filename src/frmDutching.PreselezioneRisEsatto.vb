' Preselects rows of the dutching grid for a correct-score market from a named preset, so a whole
' group of scores can be ticked at once with a given stake. The stake goes to UDStake1 first. Then
' each active runner's name is read from the market catalogue and compared with fixed score
' strings to decide whether its grid checkbox is ticked. Home, draw and away presets also tick any
' runner whose lower-cased name contains a matching resource text, while under/over presets rely
' only on the listed scores. Once the rows are written, ValutaSelDaProcessEReadOnlyColumns and
' then AggiornaTabella(False, False) run, both on success and after a logged exception.
Imports SyriRen.OGGETTI_Betfair
Imports Newtonsoft.Json

Partial Public Class frmDutching
    Inherits Form


#Region "Subs automatiche"

    ''' <summary>
    ''' tiposelezioni is one of "1", "x", "2", or "UNDER_n5"/"OVER_n5" for n from 0 to 6. stake is
    ''' the value placed in UDStake1. A code matching none of these leaves selected False for every
    ''' active runner, so the call unticks all of them rather than leaving them as they were.
    ''' </summary>
    Public Sub PreselezionaRisEsatto(tiposelezioni As String, stake As Decimal)

        ' Any exception is logged. Rows already ticked stay ticked, and the table is then brought
        ' in step with them.
        Try
            ' This runs before any row is touched, so if assigning the stake throws, no selection
            ' changes.
            UDStake1.Value = stake
            ' Runners are numbered from 1 to m_numerorunners here. The catalogue list is
            ' zero-based, hence the a - 1 below, while RunnerIsActive_BTR and RigaGridDiRunner_BTR
            ' both take the 1-based number.
            For a As Integer = 1 To m_numerorunners
                ' Rows of runners for which this returns False are skipped entirely, so their
                ' checkbox keeps whatever value it had before the call.
                If RunnerIsActive_BTR(a) Then
                    ' Reset to False for each runner, so a preset code with no matching Case, or a
                    ' name no branch accepts, yields an unticked row.
                    Dim selected As Boolean = False
                    ' Names are matched in the form "home - away", with a space on each side of
                    ' the dash. A name in any other form falls through to the Case Else branches.
                    Dim risultato As String = m_btmkt.btMarketcatalogue.runners(a - 1).runnerName
                    Select Case tiposelezioni
                        ' Home-win preset. The ten listed scores are every home win in which
                        ' neither side scores more than four.
                        Case "1"
                            Select Case risultato
                                Case "1 - 0",
                                    "2 - 0",
                                    "3 - 0",
                                    "4 - 0",
                                    "2 - 1",
                                    "3 - 1",
                                    "4 - 1",
                                    "3 - 2",
                                    "4 - 2",
                                    "4 - 3"
                                    selected = True
                                Case Else
                                    ' Only the runner name is lower-cased, so the resource text is
                                    ' compared exactly as stored. A name such as "0 - 0", which is
                                    ' neither listed nor contains that text, ends unticked.
                                    selected = risultato.ToLower.Contains(My.Resources.RisorseBT.Altro_Ris_Casa)
                            End Select
                        ' Draw preset. It ticks the five level scores from "0 - 0" to "4 - 4",
                        ' plus any name containing the draw resource text.
                        Case "x"
                            Select Case risultato
                                Case "0 - 0",
                                    "1 - 1",
                                    "2 - 2",
                                    "3 - 3",
                                    "4 - 4"
                                    selected = True
                                Case Else
                                    selected = risultato.ToLower.Contains(My.Resources.RisorseBT.Altro_Ris_Pareggio)
                            End Select
                        ' Away-win preset. It mirrors the home list with the sides swapped, plus
                        ' names containing the away resource text.
                        Case "2"
                            Select Case risultato
                                Case "0 - 1",
                                        "0 - 2",
                                        "0 - 3",
                                        "0 - 4",
                                        "1 - 2",
                                        "1 - 3",
                                        "1 - 4",
                                        "2 - 3",
                                        "2 - 4",
                                        "3 - 4"
                                    selected = True
                                Case Else
                                    selected = risultato.ToLower.Contains(My.Resources.RisorseBT.Altro_Ris_Ospite)
                            End Select
                        ' Each UNDER_n5 lists every score with neither side above four whose total
                        ' is n or less. The matching OVER_n5 is its exact complement through Case
                        ' Else. For example, under UNDER_25 the name "2 - 1" totals three, is not
                        ' listed and ends unticked, while OVER_25 ticks it.
                        Case "UNDER_05"
                            Select Case risultato
                                ' Only the goalless score totals zero, so UNDER_05 ticks just this
                                ' one runner.
                                Case "0 - 0"
                                    selected = True
                                Case Else
                                    selected = False
                            End Select
                        ' Because each OVER preset is a complement, it also ticks any runner whose
                        ' name is not a listed score, such as a catch-all entry or a score with a
                        ' side above four.
                        Case "OVER_05"

                            Select Case risultato
                                Case "0 - 0"
                                    selected = False
                                Case Else
                                    selected = True
                            End Select
                        ' Totals of at most one goal: 1 + 2 = 3 scores.
                        Case "UNDER_15"
                            Select Case risultato
                                Case "0 - 0",
                                                "1 - 0",
                                                "0 - 1"
                                    selected = True
                                Case Else
                                    selected = False
                            End Select
                        Case "OVER_15"
                            Select Case risultato
                                Case "0 - 0",
                                                "1 - 0",
                                                "0 - 1"
                                    selected = False
                                Case Else
                                    selected = True
                            End Select
                        ' Totals of at most two goals: 1 + 2 + 3 = 6 scores.
                        Case "UNDER_25"
                            Select Case risultato
                                Case "0 - 0",
                                                "1 - 0",
                                                "0 - 1",
                                                "1 - 1",
                                                "2 - 0",
                                                "0 - 2"
                                    selected = True
                                Case Else
                                    selected = False
                            End Select
                        Case "OVER_25"
                            Select Case risultato
                                Case "0 - 0",
                                                "1 - 0",
                                                "0 - 1",
                                                "1 - 1",
                                                "2 - 0",
                                                "0 - 2"
                                    selected = False
                                Case Else
                                    selected = True
                            End Select
                        ' Totals of at most three goals: 1 + 2 + 3 + 4 = 10 scores.
                        Case "UNDER_35"
                            Select Case risultato
                                Case "0 - 0",
                                                "1 - 0",
                                                "0 - 1",
                                                "1 - 1",
                                                "2 - 0",
                                                "0 - 2",
                                                "3 - 0",
                                                "0 - 3",
                                                "1 - 2",
                                                "2 - 1"
                                    selected = True
                                Case Else
                                    selected = False
                            End Select
                        Case "OVER_35"
                            Select Case risultato
                                Case "0 - 0",
                                                 "1 - 0",
                                                "0 - 1",
                                                "1 - 1",
                                                "2 - 0",
                                                "0 - 2",
                                                "3 - 0",
                                                "0 - 3",
                                                "1 - 2",
                                                "2 - 1"
                                    selected = False
                                Case Else
                                    selected = True
                            End Select
                        ' Totals of at most four goals: the previous 10 plus the five that sum to
                        ' four, giving 15.
                        Case "UNDER_45"
                            Select Case risultato
                                Case "0 - 0",
                                                "1 - 0",
                                                "0 - 1",
                                                "1 - 1",
                                                "2 - 0",
                                                "0 - 2",
                                                "3 - 0",
                                                "0 - 3",
                                                "1 - 2",
                                                "2 - 1",
                                                "4 - 0",
                                                "0 - 4",
                                                "3 - 1",
                                                "1 - 3",
                                                "2 - 2"
                                    selected = True
                                Case Else
                                    selected = False
                            End Select
                        Case "OVER_45"
                            Select Case risultato
                                Case "0 - 0",
                                                "1 - 0",
                                                "0 - 1",
                                                "1 - 1",
                                                "2 - 0",
                                                "0 - 2",
                                                "3 - 0",
                                                "0 - 3",
                                                "1 - 2",
                                                "2 - 1",
                                                "4 - 0",
                                                "0 - 4",
                                                "3 - 1",
                                                "1 - 3",
                                                "2 - 2"
                                    selected = False
                                Case Else
                                    selected = True
                            End Select
                        ' Totals of at most five goals add only the four scores with neither side
                        ' above four, giving 19. "5 - 0" and "0 - 5" are absent, so a runner named
                        ' that way is unticked here and ticked by OVER_55.
                        Case "UNDER_55"
                            Select Case risultato
                                Case "0 - 0",
                                                "1 - 0",
                                                "0 - 1",
                                                "1 - 1",
                                                "2 - 0",
                                                "0 - 2",
                                                "3 - 0",
                                                "0 - 3",
                                                "1 - 2",
                                                "2 - 1",
                                                "4 - 0",
                                                "0 - 4",
                                                "3 - 1",
                                                "1 - 3",
                                                "2 - 2",
                                                "3 - 2",
                                                "2 - 3",
                                                "4 - 1",
                                                "1 - 4"
                                    selected = True
                                Case Else
                                    selected = False
                            End Select
                        Case "OVER_55"
                            Select Case risultato
                                Case "0 - 0",
                                                "1 - 0",
                                                "0 - 1",
                                                "1 - 1",
                                                "2 - 0",
                                                "0 - 2",
                                                "3 - 0",
                                                "0 - 3",
                                                "1 - 2",
                                                "2 - 1",
                                                "4 - 0",
                                                "0 - 4",
                                                "3 - 1",
                                                "1 - 3",
                                                "2 - 2",
                                                "3 - 2",
                                                "2 - 3",
                                                "4 - 1",
                                                "1 - 4"
                                    selected = False
                                Case Else
                                    selected = True
                            End Select


                        ' Totals of at most six goals add "2 - 4", "4 - 2" and "3 - 3", for 22
                        ' scores.
                        Case "UNDER_65"
                            Select Case risultato
                                Case "0 - 0",
                                                "1 - 0",
                                                "0 - 1",
                                                "1 - 1",
                                                "2 - 0",
                                                "0 - 2",
                                                "3 - 0",
                                                "0 - 3",
                                                "1 - 2",
                                                "2 - 1",
                                                "4 - 0",
                                                "0 - 4",
                                                "3 - 1",
                                                "1 - 3",
                                                "2 - 2",
                                                "3 - 2",
                                                "2 - 3",
                                                "4 - 1",
                                                "1 - 4",
                                                "2 - 4",
                                                "4 - 2",
                                                "3 - 3"
                                    selected = True
                                Case Else
                                    selected = False
                            End Select
                        ' Ticks only names outside the 22 scores above, for instance any total of
                        ' seven or more, or a side above four such as "5 - 0".
                        Case "OVER_65"
                            Select Case risultato
                                Case "0 - 0",
                                                "1 - 0",
                                                "0 - 1",
                                                "1 - 1",
                                                "2 - 0",
                                                "0 - 2",
                                                "3 - 0",
                                                "0 - 3",
                                                "1 - 2",
                                                "2 - 1",
                                                "4 - 0",
                                                "0 - 4",
                                                "3 - 1",
                                                "1 - 3",
                                                "2 - 2",
                                                "3 - 2",
                                                "2 - 3",
                                                "4 - 1",
                                                "1 - 4",
                                                "2 - 4",
                                                "4 - 2",
                                                "3 - 3"
                                    selected = False
                                Case Else
                                    selected = True
                            End Select

                    End Select
                    ' Column 0 holds the selection checkbox, and the row is located through
                    ' RigaGridDiRunner_BTR rather than taken from a. Writing False actively clears
                    ' a tick set earlier, so the preset replaces any previous selection on active
                    ' rows.
                    DataGridView1.Rows(RigaGridDiRunner_BTR(a)).Cells(0).Value = selected

                End If
            Next
            ' Runs only after every active row holds its final value, so both calls see the
            ' complete preset rather than one row at a time.
            ValutaSelDaProcessEReadOnlyColumns()
            AggiornaTabella(False, False)
        Catch ex As Exception
            ' Logs the exception together with the current method for context.
            log(ex, System.Reflection.MethodBase.GetCurrentMethod)
            ' Rows written before the failure keep their new value and later rows keep their old
            ' one; the same two calls then run on that mixed state.
            ValutaSelDaProcessEReadOnlyColumns()
            AggiornaTabella(False, False)
        End Try

    End Sub



#End Region

End Class
