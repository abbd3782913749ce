' Builds and shows the match-analysis window for one event, plus a few colour and icon helpers it
' and other code use. showTipster fetches the event's tipster record and its league standings,
' then fills a frmTipster with a standings list, six ScottPlot bar charts, translated advice
' labels and the two teams' recent-result strips before showing it. IdealTextColor and
' IdealTextBrush choose black or white text from a background's weighted luminance, with
' IdealTextBrush reading the brush colour through ColoreDaBrush. IconaDaImmagine turns an image
' into an independent Icon and frees the temporary native handle through DistruggiIcona.
Imports System.Data.SqlTypes
Imports System.Net.WebRequestMethods
Imports System.Reflection
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Imports Microsoft.VisualBasic.ApplicationServices
Imports ScottPlot
Imports ESAPISwagger.Model

Partial Public Module modMain

    ''' <summary>
    ''' Opens the analysis window for an event, or brings forward one already open for the same
    ''' idevento. Returns silently when no tipster record exists. Any exception while building the
    ''' form is caught, so that form is never shown.
    ''' </summary>
    Public Sub showTipster(idevento As String, nomeevento As String, preselezionastandings As Boolean)
        Try

            Dim avv As clTipsters = getTipsterByEventID(idevento)

            If avv Is Nothing Then
                Exit Sub
            End If

            ' Standings may be Nothing; the standings tab is then removed instead of filled.
            Dim avvstandings As BT_LeagueStandings = getStandingsByLeagueID(avv.leagueID)

            ' The reuse check runs after both lookups, so those lookups happen even when an open
            ' window is reused. Matching relies on the idevento stored on each form further down.
            For Each frm As frmTipster In Application.OpenForms.OfType(Of frmTipster)()
                If frm.idevento = idevento Then
                    frm.Show()
                    Exit Sub
                End If
            Next

            Dim frmtip As New frmTipster
            'tab classifica
            If avvstandings IsNot Nothing Then
                ' Each standings row becomes one list item. Rows whose team is either side of this
                ' event are painted yellow so the two teams stand out in the table.
                For Each classe In avvstandings.dati
                    Dim itm As ListViewItem = frmtip.ListViewClassifica.Items.Add(classe.rank.ToString)

                    Dim isSquadraCasa As Nullable(Of Boolean) = classe.teamID = avv.idH
                    Dim isSquadraOspite As Nullable(Of Boolean) = classe.teamID = avv.idA

                    Dim isSquadraPartita As Nullable(Of Boolean) = isSquadraCasa OrElse isSquadraOspite

                    If isSquadraPartita Then
                        itm.BackColor = Color.Yellow
                    Else
                        itm.BackColor = temaSelezionato.listvwlighterBG
                    End If

                    ' Picks black or white text so the rank stays readable on whichever background
                    ' was just chosen.
                    itm.ForeColor = IdealTextColor(itm.BackColor)

                    ' Subitems keep their own colours only when this is False; otherwise the
                    ' SetLVSubItem colours below would be ignored.
                    itm.UseItemStyleForSubItems = False
                    ' Creates subitems 1 to 10 up front so the fixed indexes below exist. Column
                    ' order is name, points, played, won, drawn, lost, goals for, goals against,
                    ' difference, form.
                    For i As Integer = 1 To 10
                        itm.SubItems.Add("")
                    Next

                    SetLVSubItem(itm.SubItems(1), classe.TeamName, temaSelezionato.listvwdarkerBG, temaSelezionato.listviewTesto, False)
                    SetLVSubItem(itm.SubItems(2), classe.Points.ToString, temaSelezionato.listvwlighterBG, temaSelezionato.testoLVblu, False)
                    ' Played is derived as wins plus draws plus losses, e.g. 5 + 3 + 2 gives 10.
                    ' Difference below is goals for minus against, e.g. 18 - 11 gives 7.
                    SetLVSubItem(itm.SubItems(3), (classe.Win + classe.Draw + classe.Lose).ToString, Nothing, Nothing, False)
                    SetLVSubItem(itm.SubItems(4), classe.Win.ToString, Color.LightGreen, Color.Black, False)
                    SetLVSubItem(itm.SubItems(5), classe.Draw.ToString, Color.LightGray, Color.Black, False)
                    SetLVSubItem(itm.SubItems(6), classe.Lose.ToString, Color.LightCoral, Color.Black, False)
                    SetLVSubItem(itm.SubItems(7), classe.goalsF.ToString, Nothing, Nothing, False)
                    SetLVSubItem(itm.SubItems(8), classe.goalsS.ToString, Nothing, Nothing, False)
                    SetLVSubItem(itm.SubItems(9), (classe.goalsF - classe.goalsS).ToString, Nothing, Nothing, False)
                    SetLVSubItem(itm.SubItems(10), classe.Form, Nothing, Nothing, False)
                Next

                If preselezionastandings Then
                    ' Index 2 is the third tab, the standings page. Preselection is only tried
                    ' when standings exist, since otherwise that page is removed.
                    frmtip.TabControl1.SelectedIndex = 2
                End If

            Else
                ' Without standings the standings page is dropped, so tab indexes after it shift
                ' down by one.
                frmtip.TabControl1.TabPages.Remove(frmtip.TabPage3)
            End If


            ' Stored so a later call for the same event finds and reuses this form in the loop
            ' above.
            frmtip.idevento = idevento
            frmtip.idleague = avv.leagueID
            frmtip.lblLeague.Text = avv.leagueName & " (" & avv.leagueSeason.ToString & ")"
            frmtip.lblleagueclass.Text = frmtip.lblLeague.Text

            ' The code reads nomi(0) as the home name and nomi(1) as the away name, so the result
            ' needs at least two entries.
            Dim nomi() As String = getNomiSqByEvento(nomeevento)

            'valori percentuali
            Dim vcol1(0) As Double
            ' The percentage strings drop their % sign before conversion, e.g. "45%" becomes 45.
            ' CDbl parses with the current culture. Home, away and draw bars sit at x positions 1,
            ' 2 and 3 on a 0–100 scale.
            vcol1(0) = CDbl(avv.perc1.Replace("%", ""))
            Dim pos1(0) As Double
            pos1(0) = 1
            ' ColoriSel(1) and ColoriSel(2) mark home and away throughout the charts, and
            ' ColoriSel(3) marks the draw.
            Dim bar1 As ScottPlot.Plottable.BarPlot = frmtip.FormsPlot1.Plot.AddBar(vcol1, pos1, BTOptions.Colori.ColoriSel(1))
            bar1.Label = nomi(0)
            bar1.ShowValuesAboveBars = True
            bar1.Font.Color = System.Drawing.Color.White

            Dim vcol2(0) As Double
            vcol2(0) = CDbl(avv.perc2.Replace("%", ""))
            Dim pos2(0) As Double
            pos2(0) = 2
            Dim bar2 As ScottPlot.Plottable.BarPlot = frmtip.FormsPlot1.Plot.AddBar(vcol2, pos2, BTOptions.Colori.ColoriSel(2))
            bar2.Label = nomi(1)
            bar2.ShowValuesAboveBars = True
            bar2.Font.Color = System.Drawing.Color.White

            Dim vcolX(0) As Double
            vcolX(0) = CDbl(avv.percx.Replace("%", ""))
            Dim posx(0) As Double
            posx(0) = 3
            Dim barx As ScottPlot.Plottable.BarPlot = frmtip.FormsPlot1.Plot.AddBar(vcolx, posx, BTOptions.Colori.ColoriSel(3))
            ' The draw bar takes a resource label instead of a team name.
            barx.Label = My.Resources.RisorseBT.Pareggio
            barx.ShowValuesAboveBars = True
            barx.Font.Color = System.Drawing.Color.White
            frmtip.FormsPlot1.Plot.Style(ScottPlot.Style.Blue1)
            frmtip.FormsPlot1.Plot.Title(My.Resources.RisorseBT.TIPSTER_Prob_Sel_Vincente, bold:=True)
            ' AxisAuto fits the data first; the fixed 0–100 Y range then overrides it so the three
            ' percentages share one scale.
            frmtip.FormsPlot1.Plot.AxisAuto()
            frmtip.FormsPlot1.Plot.SetAxisLimits(yMin:=0, yMax:=100)

            ' hide ticks along bottom X axis
            frmtip.FormsPlot1.Plot.XAxis.Ticks(false)

            ' Redraws the control so the bars and styling just added appear.
            frmtip.FormsPlot1.Refresh()

            frmtip.Text = nomeevento & " | " & avv.leagueName

            'Label Scommessa Sugg
            If BTOptions.Generale.language = "it" Then
                ' For Italian, the advice text is translated by plain substring replacement, e.g.
                ' " and -3.5" becomes " e < 3.5". "or draw" is replaced before " draw or ", so
                ' text matching the first pattern is changed by it first.
                frmtip.lblScommessaSugg.Text = avv.advice.Replace("No predictions available", "Nessuno").Replace(" and -", " e < ").Replace(" and +", " e > ").Replace("or draw", "o Pareggio").Replace(" draw or ", " Pareggio o ")
            Else
                frmtip.lblScommessaSugg.Text = avv.advice.Replace(" and -", " and < ").Replace(" and +", " and > ")
            End If

            'under/over
            If avv.prev_underover.Length > 0 Then
                ' Signs become words, e.g. "-2.5" shows as "Under 2.5" and "+1.5" as "Over 1.5".
                ' An empty value shows "-".
                frmtip.lblunderover.Text = "Under / Over: " & avv.prev_underover.Replace("-", "Under ").Replace("+", "Over ")
            Else
                frmtip.lblunderover.Text = "-"
            End If

            'goalscored/conc
            frmtip.lblgoals.Text = IIf(avv.prev_goals_h.Length > 0, "Goals " & nomi(0) & " " & avv.prev_goals_h.Replace("-", "< "), "") & IIf(avv.prev_goals_h.Length > 0 And avv.prev_goals_a.Length > 0, " | ", "") & IIf(avv.prev_goals_a.Length > 0, "Goals " & nomi(1) & " " & avv.prev_goals_a.Replace("-", "< "), "")

            'Graph2 con stats forma x gruppi
            Dim values1(2) As Double
            ' Recent form, attack and defence percentages for the home team fill one series of
            ' three values. The away series below has the same order, which must match the three
            ' group labels.
            values1(0) = CDbl(avv.last5_form_H.Replace("%", ""))
            values1(1) = CDbl(avv.last5_att_H.Replace("%", ""))
            values1(2) = CDbl(avv.last5_def_H.Replace("%", ""))

            Dim values2(2) As Double
            values2(0) = CDbl(avv.last5_form_A.Replace("%", ""))
            values2(1) = CDbl(avv.last5_att_A.Replace("%", ""))
            values2(2) = CDbl(avv.last5_def_A.Replace("%", ""))

            Dim gruppi As String() = New String(2) {My.Resources.RisorseBT.TIPSTER_Forma, My.Resources.RisorseBT.TIPSTER_Attacco, My.Resources.RisorseBT.TIPSTER_Difesa}

            Dim sq As String() = New String(1) {nomi(0), nomi(1)}

            ' Each inner array is one series, so series 0 is the home team and series 1 the away
            ' team across the form, attack and defence groups.
            Dim groupData As Double()() = New Double()() {
                    values1,
                    values2
                    }

            ' The fourth AddBarGroups argument needs one array per series with the same length as
            ' its data, three values each here.
            Dim groupLower As Double()() = New Double()() {
                    New Double(2) {},
                    New Double(2) {}
                    }

            ' AddBarGroups returns one BarPlot per series, so bars(0) is home and bars(1) is away.
            ' They take the same colours as the probability chart.
            Dim bars As ScottPlot.Plottable.BarPlot() = frmtip.FormsPlot2.Plot.AddBarGroups(gruppi, sq, groupData, groupLower)

            bars(0).Color = BTOptions.Colori.ColoriSel(1)
            bars(1).Color = BTOptions.Colori.ColoriSel(2)

            frmtip.FormsPlot2.Plot.Style(ScottPlot.Style.Blue1)
            frmtip.FormsPlot2.Plot.AxisAuto()
            frmtip.FormsPlot2.Plot.SetAxisLimits(yMin:=0, yMax:=100)

            ' update the display
            frmtip.FormsPlot2.Refresh()

            'gruppo 3 barre goals
            Dim valuesGoalFatti As Double() = New Double() {avv.H_goals_F, avv.A_goals_F}

            ' Goals conceded are negated so they draw below zero, e.g. 12 conceded becomes -12,
            ' while goals scored rise above it.
            Dim valuesGoalSubiti As Double() = New Double() {-CDbl(avv.H_goals_S), -CDbl(avv.A_goals_S)}

            Dim sqgoalv As String() = New String(1) {nomi(0), nomi(1)}

            Dim groupDatav As Double()() = New Double()() {
                    valuesGoalFatti,
                    valuesGoalSubiti
                    }

            Dim groupLowerv As Double()() = New Double()() {
                    New Double(1) {}, New Double(1) {}
                    }

            ' sq is reused as the series labels, scored and conceded. sqgoalv supplies the team
            ' names as group labels.
            sq(0) = My.Resources.RisorseBT.TIPSTER_Goals_Fatti
            sq(1) = My.Resources.RisorseBT.TIPSTER_Goals_Subiti

            Dim barsgv As ScottPlot.Plottable.BarPlot() = frmtip.FormsPlot3.Plot.AddBarGroups(sqgoalv, sq, groupDatav,
                                                                                         groupLowerv)

            barsgv(0).Color = System.Drawing.Color.Blue
            barsgv(0).ShowValuesAboveBars = True
            barsgv(0).Font.Color = System.Drawing.Color.White
            barsgv(0).BarWidth = 0.3

            barsgv(1).Color = System.Drawing.Color.Red
            barsgv(1).ShowValuesAboveBars = True
            barsgv(1).Font.Color = System.Drawing.Color.White
            barsgv(1).BarWidth = 0.3

            With frmtip.FormsPlot3
                .Plot.Title(My.Resources.RisorseBT.TIPSTER_Goals_Fatti & " / " & My.Resources.RisorseBT.TIPSTER_Goals_Subiti, bold:=True)
                .Plot.Style(ScottPlot.Style.Blue1)
                .Plot.AxisAuto()
                ' Adds a margin of 10 on both ends, e.g. conceded 12 and 20 with scored 15 and 9
                ' gives limits -30 to 25.
                .Plot.SetAxisLimits(yMin:=Math.Min(-avv.H_goals_S, -avv.A_goals_S) - 10, yMax:=Math.Max(avv.H_goals_F, avv.A_goals_F) + 10)

                .Refresh()

            End With


            'grafico partite giocate
            'home w d l
            Dim maxgraph As Double = avv.H_matches_WH + avv.H_matches_WA
            ' maxgraph is the largest home-plus-away total of wins, draws or losses for either
            ' team, plus 5. Home, away and total charts all use it, so they share one scale that
            ' fits the totals chart. For example, totals of 10, 4, 6, 8, 5 and 7 give 15.
            maxgraph = Math.Max(maxgraph, avv.H_matches_DH + avv.H_matches_DA)
            maxgraph = Math.Max(maxgraph, avv.H_matches_LH + avv.H_matches_LA)
            maxgraph = Math.Max(maxgraph, avv.A_matches_WH + avv.A_matches_WA)
            maxgraph = Math.Max(maxgraph, avv.A_matches_DH + avv.A_matches_DA)

            maxgraph = Math.Max(maxgraph, avv.A_matches_LH + avv.A_matches_LA) + 5

            Dim gruppipart As String() = New String(2) {My.Resources.RisorseBT.TIPSTER_Vinte, My.Resources.RisorseBT.TIPSTER_Pareggiate, My.Resources.RisorseBT.TIPSTER_Perse}

            ' Series here are outcomes, won, drawn and lost, each holding the home team's then the
            ' away team's count from home matches. Teams form the groups.
            Dim groupDatahome As Double()() = New Double()() {
                    New Double() {avv.H_matches_WH, avv.A_matches_WH},
                    New Double() {avv.H_matches_DH, avv.A_matches_DH},
                    New Double() {avv.H_matches_LH, avv.A_matches_LH}
            }

            ' The three two-value arrays fit every matches chart, so this one set is passed to all
            ' three.
            Dim groupLLowerhome As Double()() = New Double()() {
                    New Double(1) {}, New Double(1) {}, New Double(1) {}
            }
            Dim barshomeW() As ScottPlot.Plottable.BarPlot = frmtip.FormsPlot4.Plot.AddBarGroups(sqgoalv, gruppipart, groupDatahome,
                                                                                         groupLLowerhome)

            ' Series 0, 1 and 2 are won, drawn and lost, coloured green, grey and coral to match
            ' the standings columns.
            barshomeW(0).Color = System.Drawing.Color.LightGreen
            barshomeW(0).ShowValuesAboveBars = True
            barshomeW(0).Font.Color = System.Drawing.Color.White
            barshomeW(0).BarWidth = 0.2

            barshomeW(1).Color = System.Drawing.Color.LightGray
            barshomeW(1).ShowValuesAboveBars = True
            barshomeW(1).Font.Color = System.Drawing.Color.White
            barshomeW(1).BarWidth = 0.2
            barshomeW(2).Color = System.Drawing.Color.LightCoral
            barshomeW(2).ShowValuesAboveBars = True
            barshomeW(2).Font.Color = System.Drawing.Color.White

            barshomeW(2).BarWidth = 0.2

            With frmtip.FormsPlot4
                .Plot.Title(My.Resources.RisorseBT.TIPSTER_Partite_In_Casa, bold:=True)
                .Plot.Style(ScottPlot.Style.Blue1)
                .Plot.AxisAuto()
                .Plot.SetAxisLimits(yMin:=0, yMax:=maxgraph)

                .Refresh()
            End With
            'away w d l
            Dim groupDataaway As Double()() = New Double()() {
                    New Double() {avv.H_matches_WA, avv.A_matches_WA},
                    New Double() {avv.H_matches_DA, avv.A_matches_DA},
                    New Double() {avv.H_matches_LA, avv.A_matches_LA}
            }

            ' Same layout as the home chart but with counts from away matches.
            Dim bars4 As ScottPlot.Plottable.BarPlot() = frmtip.FormsPlot5.Plot.AddBarGroups(sqgoalv, gruppipart, groupDataaway,
                                                                                         groupLLowerhome)

            bars4(0).Color = System.Drawing.Color.LightGreen
            bars4(0).ShowValuesAboveBars = True
            bars4(0).Font.Color = System.Drawing.Color.White
            bars4(0).BarWidth = 0.2

            bars4(1).Color = System.Drawing.Color.LightGray
            bars4(1).ShowValuesAboveBars = True
            bars4(1).Font.Color = System.Drawing.Color.White
            bars4(1).BarWidth = 0.2
            bars4(2).Color = System.Drawing.Color.LightCoral
            bars4(2).ShowValuesAboveBars = True
            bars4(2).Font.Color = System.Drawing.Color.White
            bars4(2).BarWidth = 0.2

            With frmtip.FormsPlot5
                .Plot.Title(My.Resources.RisorseBT.TIPSTER_Partite_Fuori_Casa, bold:=True)
                .Plot.Style(ScottPlot.Style.Blue1)
                .Plot.AxisAuto()
                .Plot.SetAxisLimits(yMin:=0, yMax:=maxgraph)

                .Refresh()
            End With

            'totale
            Dim groupDatatot As Double()() = New Double()() {
                    New Double() {avv.H_matches_WH + avv.H_matches_WA, avv.A_matches_WH + avv.A_matches_WA},
                    New Double() {avv.H_matches_DH + avv.H_matches_DA, avv.A_matches_DH + avv.A_matches_DA},
                    New Double() {avv.H_matches_LH + avv.H_matches_LA, avv.A_matches_LH + avv.A_matches_LA}
            }


            Dim bars6 As ScottPlot.Plottable.BarPlot() = frmtip.FormsPlot6.Plot.AddBarGroups(sqgoalv, gruppipart, groupDatatot,
                                                                                         groupLLowerhome)

            bars6(0).Color = System.Drawing.Color.LightGreen
            bars6(0).ShowValuesAboveBars = True
            bars6(0).Font.Color = System.Drawing.Color.White
            bars6(0).BarWidth = 0.2

            bars6(1).Color = System.Drawing.Color.LightGray
            bars6(1).ShowValuesAboveBars = True
            bars6(1).Font.Color = System.Drawing.Color.White
            bars6(1).BarWidth = 0.2
            bars6(2).Color = System.Drawing.Color.LightCoral
            bars6(2).ShowValuesAboveBars = True
            bars6(2).Font.Color = System.Drawing.Color.White
            bars6(2).BarWidth = 0.2

            With frmtip.FormsPlot6
                .Plot.Title(My.Resources.RisorseBT.TIPSTER_Partite_Totali, bold:=True)
                .Plot.Style(ScottPlot.Style.Blue1)
                .Plot.AxisAuto()
                .Plot.SetAxisLimits(yMin:=0, yMax:=maxgraph)

                .Refresh()
            End With

            ' The first strip row is the home team's name followed by one cell per character of
            ' sequence_H. A column is added for every character.
            Dim itm2 As ListViewItem = frmtip.ListView1.Items.Add(nomi(0))
            itm2.UseItemStyleForSubItems = False
            For i As Integer = 1 To avv.sequence_H.Length
                frmtip.ListView1.Columns.Add("", 30, HorizontalAlignment.Center)
                ' Mid is 1-based, so character i lands in subitem i, after the name in subitem 0.
                ' Only W, D and L get a colour; other characters leave an empty cell.
                Dim oseq As String = Mid(avv.sequence_H, i, 1)

                itm2.SubItems.Add("")

                If oseq = "L" Then
                    SetLVSubItem(itm2.SubItems(i), oseq, Color.LightCoral, Nothing, False)
                ElseIf oseq = "D" Then
                    SetLVSubItem(itm2.SubItems(i), oseq, Color.LightGray, Nothing, False)
                ElseIf oseq = "W" Then
                    SetLVSubItem(itm2.SubItems(i), oseq, Color.LightGreen, Nothing, False)
                End If
            Next
            ' Strip columns have no titles, so the header row is hidden.
            frmtip.ListView1.HeaderStyle = ColumnHeaderStyle.None

            itm2 = frmtip.ListView1.Items.Add(nomi(1))
            itm2.UseItemStyleForSubItems = False
            For i As Integer = 1 To avv.sequence_A.Length
                ' The away row adds columns only where its sequence runs past the columns already
                ' present, so a longer away sequence still gets cells.
                If i > frmtip.ListView1.Columns.Count - 1 Then
                    frmtip.ListView1.Columns.Add("", 30, HorizontalAlignment.Center)
                End If

                Dim oseq As String = Mid(avv.sequence_A, i, 1)

                itm2.SubItems.Add("")

                If oseq = "L" Then
                    SetLVSubItem(itm2.SubItems(i), oseq, Color.LightCoral, Nothing, False)
                ElseIf oseq = "D" Then
                    SetLVSubItem(itm2.SubItems(i), oseq, Color.LightGray, Nothing, False)
                ElseIf oseq = "W" Then
                    SetLVSubItem(itm2.SubItems(i), oseq, Color.LightGreen, Nothing, False)
                End If
            Next

            ' The form is shown non-modally, only after every tab and chart is filled.
            frmtip.Show()
        Catch ex As Exception
            Dim msg As String = MethodBase.GetCurrentMethod.ReflectedType.FullName & "." & MethodBase.GetCurrentMethod.Name & "(" & [String].Join(",", MethodBase.GetCurrentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray()) & ")"
        End Try


    End Sub

    ''' <summary>
    ''' Picks black or white text for a brush background. It weights red, green and blue by 0.299,
    ''' 0.587 and 0.114, e.g. (200,100,50) gives 124, then compares 255 minus that with nThreshold.
    ''' Black is chosen when the difference is below it.
    ''' </summary>
    Public Function IdealTextBrush(ByVal bg As Brush) As Brush
        Try
            Dim nThreshold As Integer = ERR_BT_INVALIDSESSIONONKEEPALIVE
            Dim bgColor As Color = ColoreDaBrush(bg)
            Dim bgDelta As Integer = Convert.ToInt32((bgColor.R * 0.299) + (bgColor.G * 0.587) + (bgColor.B * 0.114))
            Return If((255 - bgDelta) < nThreshold, Brushes.Black, Brushes.White)

        Catch ex As Exception
            Dim msg As String = MethodBase.GetCurrentMethod.ReflectedType.FullName & "." & MethodBase.GetCurrentMethod.Name & "(" & [String].Join(",", MethodBase.GetCurrentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray()) & ")"
            ' Any failure falls back to black text.
            Return Brushes.Black
        End Try
    End Function

    ''' <summary>
    ''' The colour of a brush, read through a Pen built from it; the Pen is released at once.
    ''' </summary>
    Public Function ColoreDaBrush(ByVal b As Brush) As Color
        Using penna As New Pen(b)
            Return penna.Color
        End Using
    End Function

    ''' <summary>
    ''' Native icon release from user32, called only through DistruggiIcona.
    ''' </summary>
    Private Declare Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean

    ''' <summary>
    ''' Releases a native icon handle made by Bitmap.GetHicon. Mono's user32 has no DestroyIcon,
    ''' so under Mono nothing is called.
    ''' </summary>
    Public Sub DistruggiIcona(ByVal hIcon As IntPtr)
        If Type.GetType("Mono.Runtime") Is Nothing Then DestroyIcon(hIcon)
    End Sub

    ''' <summary>
    ''' An icon made from an image. It is a copy, so the native handle made on the way is released
    ''' at once.
    ''' </summary>
    Public Function IconaDaImmagine(ByVal img As System.Drawing.Image) As System.Drawing.Icon
        Using bmp As New System.Drawing.Bitmap(img)
            ' GetHicon creates a native handle that Bitmap does not free; the Finally below
            ' releases it even if FromHandle or Clone throws.
            Dim h As IntPtr = bmp.GetHicon
            Try
                Using tmp As System.Drawing.Icon = System.Drawing.Icon.FromHandle(h)
                    ' The clone is made before the handle is destroyed, so the returned Icon does
                    ' not depend on it.
                    Return CType(tmp.Clone, System.Drawing.Icon)
                End Using
            Finally
                DistruggiIcona(h)
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Same luminance rule as IdealTextBrush, applied to a Color directly. For example,
    ''' Color.Yellow (255,255,0) gives 226, so 29 is compared with nThreshold.
    ''' </summary>
    Public Function IdealTextColor(ByVal bg As Color) As Color
        Try
            Dim nThreshold As Integer = ERR_BT_INVALIDSESSIONONKEEPALIVE
            Dim bgDelta As Integer = Convert.ToInt32((bg.R * 0.299) + (bg.G * 0.587) + (bg.B * 0.114))
            Dim foreColor As Color = If((255 - bgDelta) < nThreshold, Color.Black, Color.White)
            Return foreColor

        Catch ex As Exception
            Dim msg As String = MethodBase.GetCurrentMethod.ReflectedType.FullName & "." & MethodBase.GetCurrentMethod.Name & "(" & [String].Join(",", MethodBase.GetCurrentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray()) & ")"
            ' Any failure falls back to black text.
            Return Color.Black
        End Try
    End Function
End Module
