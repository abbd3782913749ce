' Shows, for one runner of an Asian Handicap market, a small window listing how the bet settles
' for each match result of that team, and counts the runners in the market book whose status is
' active or settled. ShowHandicapDetail reads the runner's handicap and, through the runner's
' index into the market catalogue, its team name. It then fills a generic list form with one row
' per result band, chosen by a Select Case on the exact handicap value. ContaRunnersAWLP reads
' only the market book. Both methods catch every exception without rethrowing it, so callers see
' no error, and the counter returns 0 instead.
Imports Betfair.ESAClient.Cache
Imports Betfair.ESAClient.Protocol
Imports SyriRen.modMain
Imports Newtonsoft.Json
Imports ScottPlot
Imports System.Web.HttpUtility
Imports Betfair.ESAClient.Security
Imports Betfair.ESASwagger.Model
Imports System.Drawing.Drawing2D
Imports ScottPlot.Drawing
Imports Betfair.ESAClient.Auth
Imports System.Math
Imports SyriRen.ExportDataGrid
Imports System.Drawing.Imaging
Imports System.Drawing.Text
Imports System.IO.Compression
Imports System.Reflection
Imports SyriRen.modTIP2Grid
Imports SyriRen.modStringhe
Imports SyriRen.ClsChartStandard

Partial Public Class clsBTMercato

    ''' <summary>
    ''' Builds and shows, non-modally, a two-column list for the runner at index idbtr of BTRunner:
    ''' the first column holds a match result for that team, the second the bet outcome for that
    ''' result. The rows depend only on the handicap value, and each call opens a separate window.
    ''' </summary>
    Public Sub ShowHandicapDetail(ByVal idbtr As Integer)
        Try
            Dim newhandicap As New frmGenericList(Nothing)
            ' The handicap is read as Decimal so that the Case values below, written with the D
            ' suffix, match exactly: quarter values such as -0.25 compare without binary rounding
            ' error.
            Dim Handicap As Decimal = Convert.ToDecimal(Me.BTRunner(idbtr).handicap)
            ' The team name comes from the catalogue runner addressed by idB0SuMarketCat, so
            ' BTRunner and btMarketcatalogue must both be loaded. An index out of range throws
            ' here and is caught below, before any window is shown.
            Dim nomesquadra As String = Me.btMarketcatalogue.runners(Me.BTRunner(idbtr).idB0SuMarketCat).runnerName

            newhandicap.FormBorderStyle = FormBorderStyle.FixedSingle
            newhandicap.MinimizeBox = False
            newhandicap.MaximizeBox = False
            newhandicap.TopMost = True
            newhandicap.modoHorseProperties = True
            newhandicap.TSBRipristina.Visible = False
            newhandicap.ToolStripSeparator7.Visible = False
            newhandicap.ToolStrip1.Visible = False
            newhandicap.ListView1.Dock = DockStyle.Fill
            ' The title shows the handicap with an explicit plus sign for positive lines and at
            ' most two decimals. For example, 1.5 gives "+1.5", -2 gives "-2", and 0 gives "0"
            ' with no sign, because the test is strictly greater than zero.
            newhandicap.Text = nomesquadra & " | Asian Handicap " & IIf(Handicap > 0, "+", "") & Handicap.ToString("0.##")
            newhandicap.Width = 300
            newhandicap.Height = 250
            ' The first header inserts the team name into a resource format string. Both initial
            ' widths are replaced by AutoResizeColumns once the rows are in place.
            newhandicap.ListView1.Columns.Add(String.Format(My.Resources.RisorseBT.Handicap_Risultato_Squadra, nomesquadra), 300, HorizontalAlignment.Left)
            newhandicap.ListView1.Columns.Add(My.Resources.RisorseBT.Handicap_Esito_Scommessa, LETTURAPLFINALEMAXTSEC, HorizontalAlignment.Left)
            Dim iconaForm As Icon = IconaDaImmagine(My.Resources.RisorseBT._16_handicap)
            newhandicap.Icon = iconaForm
            ' The icon built from the bitmap is referenced only by this form, so disposing it when
            ' the form closes releases it together with the window.
            AddHandler newhandicap.FormClosed, Sub(s As Object, e As FormClosedEventArgs) iconaForm.Dispose()
            ' Each Case adds rows from the team's best result down to its worst. Values not
            ' listed, for example -10.25, 11 or any value that is not a multiple of 0.25, match no
            ' Case, and the form then shows its headers with no rows.
            Select Case Handicap
                ' Level line: a win wins, a draw is refunded, and a defeat loses.
                Case 0
                    newhandicap.ListView1.Items.Add(MaiuscolaIniziale(My.Resources.RisorseBT.vince)).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Vincita)
                    newhandicap.ListView1.Items.Add(My.Resources.RisorseBT.Pareggio).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Rimborsato)
                    newhandicap.ListView1.Items.Add(My.Resources.RisorseBT.perde).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Perdita)

                ' At -0.25 a win still wins in full, but a draw loses half the stake.
                Case -0.25D
                    newhandicap.ListView1.Items.Add(MaiuscolaIniziale(My.Resources.RisorseBT.vince)).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Vincita)
                    newhandicap.ListView1.Items.Add(My.Resources.RisorseBT.Pareggio).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Mezza_Perdita)
                    newhandicap.ListView1.Items.Add(My.Resources.RisorseBT.perde).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Perdita)

                ' At -0.5 a draw already loses the whole stake.
                Case -0.5D
                    newhandicap.ListView1.Items.Add(MaiuscolaIniziale(My.Resources.RisorseBT.vince)).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Vincita)
                    newhandicap.ListView1.Items.Add(My.Resources.RisorseBT.Pareggio).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Perdita)
                    newhandicap.ListView1.Items.Add(My.Resources.RisorseBT.perde).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Perdita)

                ' At -0.75, winning by 2 or more wins in full and winning by exactly 1 wins half;
                ' a draw and a defeat both lose.
                Case -0.75D
                    newhandicap.ListView1.Items.Add(String.Format(My.Resources.RisorseBT.Handicap_Esiti_Vince_Per, "2+")).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Vincita)
                    newhandicap.ListView1.Items.Add(String.Format(My.Resources.RisorseBT.Handicap_Esiti_Vince_Per, "1")).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Mezza_Vincita)
                    newhandicap.ListView1.Items.Add(My.Resources.RisorseBT.Pareggio).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Perdita)
                    newhandicap.ListView1.Items.Add(My.Resources.RisorseBT.perde).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Perdita)

                ' Whole negative lines down to -10, with N = -Handicap: winning by N+1 or more
                ' wins, winning by exactly N is refunded, and winning by less than N loses. For
                ' example, -2 gives "3+" win, "2" refund, "1-" loss, then draw and defeat lose.
                Case -1, -2, -3, -4, -5, -6, -7, -8, -9, -10
                    newhandicap.ListView1.Items.Add(String.Format(My.Resources.RisorseBT.Handicap_Esiti_Vince_Per, CInt(-Handicap + 1).ToString & "+")).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Vincita)
                    newhandicap.ListView1.Items.Add(String.Format(My.Resources.RisorseBT.Handicap_Esiti_Vince_Per, CInt(-Handicap).ToString)).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Rimborsato)
                    ' The "N-1 or less" row exists only when N is at least 2. At -1 a one-goal win
                    ' is already the refund row, and no smaller winning margin exists.
                    If CInt(-Handicap) > 1 Then newhandicap.ListView1.Items.Add(String.Format(My.Resources.RisorseBT.Handicap_Esiti_Vince_Per, CInt(-Handicap - 1).ToString & "-")).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Perdita)
                    newhandicap.ListView1.Items.Add(My.Resources.RisorseBT.Pareggio).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Perdita)
                    newhandicap.ListView1.Items.Add(My.Resources.RisorseBT.perde).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Perdita)

                Case -1.25D, -2.25D, -3.25D, -4.25D, -5.25D, -6.25D, -7.25D, -8.25D, -9.25D
                    ' CInt rounds to the nearest integer, and a .25 fraction always rounds toward
                    ' zero, so -2.25 gives -2 and Parte_Interaz becomes 2, the whole part of the
                    ' line.
                    Dim Parte_Interaz = -CInt(Handicap)
                    ' For example, -1.25 gives "2+" win and "1" half loss; draw and defeat lose,
                    ' and there is no "N-1" row because N is 1.
                    newhandicap.ListView1.Items.Add(String.Format(My.Resources.RisorseBT.Handicap_Esiti_Vince_Per, CInt(Parte_Interaz + 1).ToString & "+")).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Vincita)
                    newhandicap.ListView1.Items.Add(String.Format(My.Resources.RisorseBT.Handicap_Esiti_Vince_Per, Parte_Interaz.ToString)).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Mezza_Perdita)
                    If Parte_Interaz > 1 Then newhandicap.ListView1.Items.Add(String.Format(My.Resources.RisorseBT.Handicap_Esiti_Vince_Per, CInt(Parte_Interaz - 1).ToString & "-")).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Perdita)
                    newhandicap.ListView1.Items.Add(My.Resources.RisorseBT.Pareggio).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Perdita)
                    newhandicap.ListView1.Items.Add(My.Resources.RisorseBT.perde).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Perdita)

                Case -1.5D, -2.5D, -3.5D, -4.5D, -5.5D, -6.5D, -7.5D, -8.5D, -9.5D
                    ' Truncate drops the .5 toward zero, so -2.5 gives 2. Winning by N+1 or more
                    ' wins, and anything less loses. For example, -2.5 gives "3+" win and "2-"
                    ' loss. At -1.5 the second row reads just "1", because the minus suffix is
                    ' added only when N exceeds 1.
                    Dim Parte_Interaz = CInt(-Math.Truncate(Handicap))
                    newhandicap.ListView1.Items.Add(String.Format(My.Resources.RisorseBT.Handicap_Esiti_Vince_Per, CInt(Parte_Interaz + 1).ToString & "+")).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Vincita)
                    newhandicap.ListView1.Items.Add(String.Format(My.Resources.RisorseBT.Handicap_Esiti_Vince_Per, Parte_Interaz.ToString & IIf(Parte_Interaz > 1, "-", ""))).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Perdita)
                    newhandicap.ListView1.Items.Add(My.Resources.RisorseBT.Pareggio).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Perdita)
                    newhandicap.ListView1.Items.Add(My.Resources.RisorseBT.perde).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Perdita)

                Case -1.75D, -2.75D, -3.75D, -4.75D, -5.75D, -6.75D, -7.75D, -8.75D, -9.75D
                    ' On .75 lines the next margin up wins half. For example, -1.75 with N = 1
                    ' gives "3+" win, "2" half win, and "1" loss, and then draw and defeat lose.
                    ' At -2.75 the third row becomes "2-".
                    Dim Parte_Interaz = CInt(-Math.Truncate(Handicap))
                    newhandicap.ListView1.Items.Add(String.Format(My.Resources.RisorseBT.Handicap_Esiti_Vince_Per, CInt(Parte_Interaz + 2).ToString & "+")).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Vincita)
                    newhandicap.ListView1.Items.Add(String.Format(My.Resources.RisorseBT.Handicap_Esiti_Vince_Per, CInt(Parte_Interaz + 1).ToString)).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Mezza_Vincita)
                    newhandicap.ListView1.Items.Add(String.Format(My.Resources.RisorseBT.Handicap_Esiti_Vince_Per, Parte_Interaz.ToString & IIf(Parte_Interaz > 1, "-", ""))).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Perdita)
                    newhandicap.ListView1.Items.Add(My.Resources.RisorseBT.Pareggio).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Perdita)
                    newhandicap.ListView1.Items.Add(My.Resources.RisorseBT.perde).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Perdita)

                ' At +0.25 a win wins, a draw wins half the stake, and a defeat loses.
                Case 0.25D
                    newhandicap.ListView1.Items.Add(MaiuscolaIniziale(My.Resources.RisorseBT.vince)).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Vincita)
                    newhandicap.ListView1.Items.Add(My.Resources.RisorseBT.Pareggio).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Mezza_Vincita)
                    newhandicap.ListView1.Items.Add(My.Resources.RisorseBT.perde).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Perdita)

                ' At +0.5 a draw settles as a win.
                Case 0.5D
                    newhandicap.ListView1.Items.Add(MaiuscolaIniziale(My.Resources.RisorseBT.vince)).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Vincita)
                    newhandicap.ListView1.Items.Add(My.Resources.RisorseBT.Pareggio).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Vincita)
                    newhandicap.ListView1.Items.Add(My.Resources.RisorseBT.perde).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Perdita)

                ' At +0.75 a win and a draw both win. Losing by 1 loses half the stake, and losing
                ' by 2 or more loses it all.
                Case 0.75D
                    newhandicap.ListView1.Items.Add(MaiuscolaIniziale(My.Resources.RisorseBT.vince)).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Vincita)
                    newhandicap.ListView1.Items.Add(My.Resources.RisorseBT.Pareggio).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Vincita)
                    newhandicap.ListView1.Items.Add(String.Format(My.Resources.RisorseBT.Handicap_Esiti_Perde_Per, "1")).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Mezza_Perdita)
                    newhandicap.ListView1.Items.Add(String.Format(My.Resources.RisorseBT.Handicap_Esiti_Perde_Per, "2+")).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Perdita)

                ' Whole positive lines up to 10, with N = Handicap: losing by less than N still
                ' wins, losing by exactly N is refunded, and losing by N+1 or more loses. For
                ' example, +2 gives win, draw, "1-" win, "2" refund, and "3+" loss.
                Case 1, 2, 3, 4, 5, 6, 7, 8, 9, 10
                    Dim Parte_Interaz = CInt(Handicap)
                    newhandicap.ListView1.Items.Add(MaiuscolaIniziale(My.Resources.RisorseBT.vince)).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Vincita)
                    newhandicap.ListView1.Items.Add(My.Resources.RisorseBT.Pareggio).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Vincita)
                    ' This row is omitted at +1, because no defeat is smaller than one goal.
                    ' Inside this If, N is already above 1, so the IIf always appends the minus
                    ' suffix.
                    If Parte_Interaz > 1 Then newhandicap.ListView1.Items.Add(String.Format(My.Resources.RisorseBT.Handicap_Esiti_Perde_Per, CInt(Parte_Interaz - 1).ToString & IIf(Parte_Interaz > 1, "-", ""))).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Vincita)
                    newhandicap.ListView1.Items.Add(String.Format(My.Resources.RisorseBT.Handicap_Esiti_Perde_Per, Parte_Interaz.ToString)).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Rimborsato)
                    newhandicap.ListView1.Items.Add(String.Format(My.Resources.RisorseBT.Handicap_Esiti_Perde_Per, CInt(Parte_Interaz + 1).ToString & "+")).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Perdita)

                ' Works like the whole lines, except that losing by exactly N wins half. For
                ' example, +1.25 gives win, draw, "1" half win, and "2+" loss; at +3.25 a "2-" win
                ' row is added before "3".
                Case 1.25D, 2.25D, 3.25D, 4.25D, 5.25D, 6.25D, 7.25D, 8.25D, 9.25D
                    Dim Parte_Interaz = CInt(Math.Truncate(Handicap))
                    newhandicap.ListView1.Items.Add(MaiuscolaIniziale(My.Resources.RisorseBT.vince)).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Vincita)
                    newhandicap.ListView1.Items.Add(My.Resources.RisorseBT.Pareggio).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Vincita)
                    If Parte_Interaz > 1 Then newhandicap.ListView1.Items.Add(String.Format(My.Resources.RisorseBT.Handicap_Esiti_Perde_Per, CInt(Parte_Interaz - 1).ToString & IIf(Parte_Interaz > 1, "-", ""))).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Vincita)
                    newhandicap.ListView1.Items.Add(String.Format(My.Resources.RisorseBT.Handicap_Esiti_Perde_Per, Parte_Interaz.ToString)).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Mezza_Vincita)
                    newhandicap.ListView1.Items.Add(String.Format(My.Resources.RisorseBT.Handicap_Esiti_Perde_Per, CInt(Parte_Interaz + 1).ToString & "+")).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Perdita)

                ' Half lines up to +10.5: losing by N or less wins, and losing by N+1 or more
                ' loses. For example, +1.5 gives win, draw, "1" win, and "2+" loss, while +2.5
                ' gives "2-" win and "3+" loss.
                Case 1.5D, 2.5D, 3.5D, 4.5D, 5.5D, 6.5D, 7.5D, 8.5D, 9.5D, 10.5D
                    Dim Parte_Interaz = CInt(Math.Truncate(Handicap))
                    newhandicap.ListView1.Items.Add(MaiuscolaIniziale(My.Resources.RisorseBT.vince)).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Vincita)
                    newhandicap.ListView1.Items.Add(My.Resources.RisorseBT.Pareggio).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Vincita)
                    newhandicap.ListView1.Items.Add(String.Format(My.Resources.RisorseBT.Handicap_Esiti_Perde_Per, Parte_Interaz.ToString & IIf(Parte_Interaz > 1, "-", ""))).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Vincita)
                    newhandicap.ListView1.Items.Add(String.Format(My.Resources.RisorseBT.Handicap_Esiti_Perde_Per, CInt(Parte_Interaz + 1).ToString & "+")).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Perdita)

                ' Quarter lines up to +12.75: losing by up to N wins, losing by N+1 loses half,
                ' and losing by N+2 or more loses. For example, +1.75 gives win, draw, "1" win,
                ' "2" half loss, and "3+" loss.
                Case 1.75D, 2.75D, 3.75D, 4.75D, 5.75D, 6.75D, 7.75D, 8.75D, 9.75D, 10.75D, 11.75D, 12.75D
                    Dim Parte_Interaz = CInt(Math.Truncate(Handicap))
                    newhandicap.ListView1.Items.Add(MaiuscolaIniziale(My.Resources.RisorseBT.vince)).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Vincita)
                    newhandicap.ListView1.Items.Add(My.Resources.RisorseBT.Pareggio).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Vincita)
                    newhandicap.ListView1.Items.Add(String.Format(My.Resources.RisorseBT.Handicap_Esiti_Perde_Per, Parte_Interaz.ToString & IIf(Parte_Interaz > 1, "-", ""))).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Vincita)
                    newhandicap.ListView1.Items.Add(String.Format(My.Resources.RisorseBT.Handicap_Esiti_Perde_Per, CInt(Parte_Interaz + 1).ToString)).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Mezza_Perdita)
                    newhandicap.ListView1.Items.Add(String.Format(My.Resources.RisorseBT.Handicap_Esiti_Perde_Per, CInt(Parte_Interaz + 2).ToString & "+")).SubItems.Add(My.Resources.RisorseBT.Handicap_Esiti_Perdita)
            End Select

            ' Resizes the columns to their header text only after every row has been added.
            newhandicap.ListView1.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
            newhandicap.Show()
            ' Runs only when GLOB_ISTEMASCURO is set, and only after Show, so the redraw acts on a
            ' list that is already on screen.
            If GLOB_ISTEMASCURO Then forzaRidisegnoOltreHeader(newhandicap.ListView1)

        Catch ex As Exception
            ' Any exception ends the method here without being rethrown. A failure before Show
            ' therefore leaves no window open and gives the caller no error.
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Counts the runners of btMarketbook whose status is ACTIVE, WINNER, PLACED or LOSER; any
    ''' other status, such as a removed runner, is left out. An empty runner list gives 0.
    ''' </summary>
    Private Function ContaRunnersAWLP() As Integer
        Try
            Dim val As Integer = 0

            For Each r As Runner In Me.btMarketbook.runners
                ' Each runner adds at most one, so the result never exceeds the number of runners
                ' in the book.
                If r.status = RunnerStatus.ACTIVE Or r.status = RunnerStatus.WINNER Or r.status = RunnerStatus.PLACED Or r.status = RunnerStatus.LOSER Then val += 1
            Next

            Return val

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ' A missing market book or runner list makes the loop throw. The Catch turns that into
            ' a count of 0, the same result as an empty market.
            Return 0
        End Try
    End Function


End Class
