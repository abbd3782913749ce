' Draws owner-drawn ListView column headers and ComboBox items in the selected theme's colours. It
' also holds helpers that split an event name into team names, pick an icon resource for a market
' type, and test a runner against a selection filter. The drawing handlers take sender as Object
' and reach its members late-bound, so one handler serves any control wired to it, and they read
' the shared theme state temaSelezionato and GLOB_ISTEMASCURO. The filter helper pairs a catalogue
' runner with its market book entry by selection id before checking prices and matched volume.
' Every routine catches its own exceptions: the drawing handlers stop painting, and the functions
' return Nothing or False.
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports Betfair.ESAClient.Protocol
Imports Betfair.ESASwagger.Enums
Imports Betfair.ESAClient.Auth
Imports Betfair.ESAClient.Cache
Imports Newtonsoft.Json
Imports Betfair.ESAClient.Cache.Events
Imports System.Net.WebRequestMethods
Imports System.Linq
Imports Betfair.ESASwagger.Model
Imports Betfair.ESAClient
Imports System.ComponentModel
Imports System.Reflection
Imports Betfair

Partial Public Module modMain
    ''' <summary>
    ''' Paints one column header of an owner-drawn list view; displaycolumnindex is the header's
    ''' display position supplied by the caller and is compared with the column count to detect the
    ''' last header.
    ''' </summary>
    Public Sub BT_LV_DrawColumnHeader(sender As Object, e As System.Windows.Forms.DrawListViewColumnHeaderEventArgs, displaycolumnindex As Integer)

        Try
            Dim rect As Rectangle = e.Bounds
            ' Shrinking by 2 pixels each way keeps the DrawRectangle outline, which spans Width+1
            ' pixels, inside the header bounds and leaves a thin gap before the next header; a
            ' 100x24 header gets a 98x22 fill and outline.
            rect.Width -= 2

            rect.Height -= 2

            ' A zero-width header, as for a hidden column, is handed to the default renderer
            ' instead of being custom-painted.
            If e.Bounds.Width > 0 Then
                e.Graphics.FillRectangle(temaSelezionato.brush_listviewSfondoIntestazione, rect)
                e.Graphics.DrawRectangle(Pens.LightGray, rect)
                Select Case e.Header.TextAlign
                    Case HorizontalAlignment.Center
                        ' Text is laid out in the full e.Bounds rather than the shrunken
                        ' rectangle, and the shared StringFormat is chosen from the header's
                        ' TextAlign.
                        e.Graphics.DrawString(e.Header.Text, e.Font, temaSelezionato.listviewTestoBrush, e.Bounds, GLOB_sf_centrato)

                    Case HorizontalAlignment.Left
                        e.Graphics.DrawString(e.Header.Text, e.Font, temaSelezionato.listviewTestoBrush, e.Bounds, GLOB_sf_centrosx)

                    Case HorizontalAlignment.Right
                        e.Graphics.DrawString(e.Header.Text, e.Font, temaSelezionato.listviewTestoBrush, e.Bounds, GLOB_sf_centrodx)
                End Select

                ' Only in the dark theme and only for the last column is DisegnaOltreHeader called
                ' with the list view and this header's bounds; Columns.Count is resolved
                ' late-bound on sender.
                If GLOB_ISTEMASCURO AndAlso displaycolumnindex = sender.Columns.Count - 1 Then
                    DisegnaOltreHeader(sender, e.Bounds)

                End If
            Else
                e.DrawDefault = True
            End If
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Dim firmaMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Draws a ComboBox item using the Description member of the item object, fetched late-bound,
    ''' so items must expose Description.
    ''' </summary>
    Public Sub BT_COMBO_DrawItem2(sender As Object, e As System.Windows.Forms.DrawItemEventArgs)
        ' By using Sender, one method could handle multiple ComboBoxes
        Try
            ' Index is -1 when there is no item to draw, for example with no selection, and then
            ' nothing is painted.
            If (e.Index >= 0) Then


                Dim bkgbrush As Brush
                Dim foregbrush As Brush
                ' There are three brush cases. Enabled and selected uses gray in the dark theme or
                ' the system highlight, with a contrasting text brush from IdealTextBrush. Enabled
                ' and unselected builds new brushes from the control's own colours. Disabled uses
                ' stock light gray and gray brushes.
                If sender.enabled Then
                    If e.State And DrawItemState.Selected Then
                        If GLOB_ISTEMASCURO Then
                            bkgbrush = Brushes.Gray

                        Else
                            bkgbrush = BRUSHSYSTEMHIGHLIGHT
                        End If
                        foregbrush = IdealTextBrush(bkgbrush)
                    Else
                        bkgbrush = New SolidBrush(sender.backcolor)
                        foregbrush = New SolidBrush(sender.ForeColor)
                    End If
                Else
                    bkgbrush = Brushes.LightGray
                    foregbrush = Brushes.Gray
                End If
                e.Graphics.FillRectangle(bkgbrush, e.Bounds)
                ' pennelliCreati is True exactly in the enabled, unselected case, the only one
                ' whose brushes were created here; stock Brushes members are shared and must not
                ' be disposed. For example, State = Selected Or Focus gives a nonzero And, so
                ' pennelliCreati is False.
                Dim pennelliCreati As Boolean = sender.enabled AndAlso (e.State And DrawItemState.Selected) = 0
                ' The background brush is released right after the fill, while the text brush is
                ' kept until DrawString has used it.
                If pennelliCreati Then bkgbrush.Dispose()

                Dim strTesto As String = CType(sender, ComboBox).Items(e.Index).Description.ToString
                e.Graphics.DrawString(strTesto, sender.Font, foregbrush, e.Bounds)
                If pennelliCreati Then foregbrush.Dispose()

                ' The focus cue appears only when the item state includes Focus.
                e.DrawFocusRectangle()

            End If
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Dim firmaMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub
    ''' <summary>
    ''' Same brush logic and disposal rule as BT_COMBO_DrawItem2, but the text is the item's
    ''' ToString.
    ''' </summary>
    Public Sub BT_COMBO_DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs)
        ' By using Sender, one method could handle multiple ComboBoxes
        Try
            If (e.Index >= 0) Then


                Dim bkgbrush As Brush
                Dim foregbrush As Brush
                If sender.enabled Then
                    If e.State And DrawItemState.Selected Then
                        If GLOB_ISTEMASCURO Then
                            bkgbrush = Brushes.Gray

                        Else
                            bkgbrush = BRUSHSYSTEMHIGHLIGHT
                        End If
                        foregbrush = IdealTextBrush(bkgbrush)
                    Else
                        bkgbrush = New SolidBrush(sender.backcolor)
                        foregbrush = New SolidBrush(sender.ForeColor)
                    End If
                Else
                    bkgbrush = Brushes.LightGray
                    foregbrush = Brushes.Gray
                End If
                e.Graphics.FillRectangle(bkgbrush, e.Bounds)
                Dim pennelliCreati As Boolean = sender.enabled AndAlso (e.State And DrawItemState.Selected) = 0
                If pennelliCreati Then bkgbrush.Dispose()

                ' Items, Font, BackColor, ForeColor and Enabled are all resolved late-bound on
                ' sender, so any control exposing them can use this handler.
                e.Graphics.DrawString(sender.Items(e.Index).ToString, sender.Font, foregbrush, e.Bounds)
                If pennelliCreati Then foregbrush.Dispose()

                e.DrawFocusRectangle()

            End If
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Dim firmaMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    'FUNZIONI
    Public Function GetNomiSquadreDaNomeEvento(nomeevento As String) As String()
        ' Splits on the first separator found, tried in the order " - ", " v ", " @ "; "Roma v
        ' Lazio" gives {"Roma", "Lazio"}, while "A v B - C" splits only on " - " into {"A v B",
        ' "C"}.
        Try
            If nomeevento.Contains(" - ") Then
                ' Each occurrence of the separator produces a split, so a name containing it twice
                ' yields three elements; the spaces around the separator are consumed with it.
                Return nomeevento.Split(New String() {" - "}, StringSplitOptions.None)
            ElseIf nomeevento.Contains(" v ") Then
                Return nomeevento.Split(New String() {" v "}, StringSplitOptions.None)
            ElseIf nomeevento.Contains(" @ ") Then
                Return nomeevento.Split(New String() {" @ "}, StringSplitOptions.None)
            End If
            ' Nothing means no separator was found; a Nothing event name throws inside Try and
            ' also ends with Nothing.
            Return Nothing
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Dim firmaMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Maps a market type code to an icon resource, or Nothing for an empty or unrecognised code.
    ''' </summary>
    Public Function getImageMarket(markettype As String) As Image
        Try
            ' The VB = operator treats Nothing as equal to "", so a Nothing code also returns here
            ' and never reaches Contains.
            If markettype = "" Then Return Nothing
            If markettype = "MATCH_ODDS" Or markettype = "WIN" Or markettype = "WINNER" Then Return My.Resources.RisorseBT._16_match_odds
            ' The Contains tests match whole families, so "OVER_UNDER_25" and any other code
            ' containing OVER_UNDER share one icon; the remaining tests are exact, so "HALF_TIME"
            ' and "HALF_TIME_SCORE" get different icons.
            If markettype.Contains("OVER_UNDER") Then Return My.Resources.RisorseBT._16_overunder
            If markettype.Contains("GAME_BY_GAME") Then Return My.Resources.RisorseBT._16_game_by_game
            If markettype.Contains("FIRST_HALF_GOALS") Then Return My.Resources.RisorseBT._16_first_half_goals
            If markettype = "CORRECT_SCORE" Or markettype = "CORRECT_SCORE_IT" Then Return My.Resources.RisorseBT._16_correct_score
            If markettype = "BOTH_TEAMS_TO_SCORE" Then Return My.Resources.RisorseBT._16_both_teams
            If markettype = "HALF_TIME_FULL_TIME" Then Return My.Resources.RisorseBT._16_half_full
            If markettype = "DOUBLE_CHANCE" Then Return My.Resources.RisorseBT._16_double_chance
            If markettype = "TEAM_A_1" Then Return My.Resources.RisorseBT._16_team_a_1
            If markettype = "TEAM_B_1" Then Return My.Resources.RisorseBT._16_team_B_1
            If markettype = "HALF_TIME" Then Return My.Resources.RisorseBT._16_half_time
            If markettype = "SET_BETTING" Then Return My.Resources.RisorseBT._16_set_betting
            If markettype = "PLACE" Then Return My.Resources.RisorseBT._16_place
            If markettype = "OTHER_PLACE" Then Return My.Resources.RisorseBT._16_other_place
            If markettype = "MATCH_BET" Then Return My.Resources.RisorseBT._16_match_bet
            If markettype = "EACH_WAY" Then Return My.Resources.RisorseBT._16_each_way
            If markettype = "EXTRA_TIME" Then Return My.Resources.RisorseBT._16_extra_time
            If markettype = "TO_QUALIFY" Then Return My.Resources.RisorseBT._16_to_qualify
            If markettype = "HALF_TIME_SCORE" Then Return My.Resources.RisorseBT._16_half_time_score
            If markettype = "SET_WINNER" Then Return My.Resources.RisorseBT._16_set_winner
            If markettype = "PLAYER_A_WIN_A_SET" Then Return My.Resources.RisorseBT._16_player_a_win_a_set
            If markettype = "PLAYER_B_WIN_A_SET" Then Return My.Resources.RisorseBT._16_player_b_win_a_set
            If markettype = "NUMBER_OF_SETS" Then Return My.Resources.RisorseBT._16_number_of_sets
            If markettype = "SET_CORRECT_SCORE" Then Return My.Resources.RisorseBT._16_set_correct_score
            If markettype = "COMBINED_TOTAL" Then Return My.Resources.RisorseBT._16_combined_total
            If markettype = "HANDICAP" Or markettype = "ASIAN_HANDICAP" Then Return My.Resources.RisorseBT._16_handicap
            Return Nothing
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Dim firmaMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns True when every enabled check passes; with nega, when any of them fails. Any
    ''' exception gives False.
    ''' </summary>
    Public Function ApplicaFiltroSelezioniARunner(ByRef fi As clFiltroSelezioni, ByRef mb As MarketBook, ByRef mc As MarketCatalogue, ByRef fm As clFiltroMercati, indicerunner_catb1 As Integer) As Boolean
        Try
            Dim passafiltro As Boolean = True
            ' indicerunner_catb1 is a 1-based position in the catalogue runner list, so 1 reads
            ' runners(0); 0 or a value past the list throws, and the function returns False.
            Dim runnerbookid As String = mc.runners(indicerunner_catb1 - 1).selectionId

            ' The book runner is matched by selectionId. If none matches, runnerTrovato is Nothing
            ' and the first enabled check throws, giving False.
            Dim runnerTrovato As Runner = mb.runners.Find(Function(x) x.selectionId = runnerbookid)

            ' Each range check is inclusive at both ends; with minLTP 1.5 and maxLTP 3, a last
            ' traded price of 3 passes.
            If fi.bLTP = True Then
                passafiltro = fi.minLTP <= runnerTrovato.lastPriceTraded And fi.maxLTP >= runnerTrovato.lastPriceTraded
            End If
            If passafiltro = False Then Return fi.nega
            If fi.bAVTOBACK = True Then
                ' Only the first entry of the back ladder is compared, or 0 when the ladder is
                ' missing or empty, so an empty ladder fails any range whose minimum is above 0.
                Dim disponibileback As Decimal = If(runnerTrovato.ex.availableToBack IsNot Nothing AndAlso runnerTrovato.ex.availableToBack.Count > 0, runnerTrovato.ex.availableToBack(0).price, 0)
                passafiltro = fi.minAVTOBACK <= disponibileback And fi.maxAVTOBACK >= disponibileback
            End If
            If passafiltro = False Then Return fi.nega
            If fi.bAVTOLAY = True Then
                ' The lay side follows the same rule: first ladder entry, or 0 when absent.
                Dim disponibilelay As Decimal = If(runnerTrovato.ex.availableToLay IsNot Nothing AndAlso runnerTrovato.ex.availableToLay.Count > 0, runnerTrovato.ex.availableToLay(0).price, 0)
                passafiltro = fi.minAVTOLAY <= disponibilelay And fi.maxAVTOLAY >= disponibilelay
            End If
            If passafiltro = False Then Return fi.nega

            If fi.bAbbinate = True Then
                ' The matched-volume result is not returned early; it falls through to the nega
                ' flip below.
                passafiltro = runnerTrovato.totalMatched >= fi.minAbbinate And runnerTrovato.totalMatched <= fi.maxAbbinate
            End If
            ' A failing LTP, back or lay check has already returned nega, so here nega flips the
            ' outcome of all the enabled checks together.
            If fi.nega = True Then passafiltro = Not passafiltro
            ' With nega True and no checks enabled, passafiltro stays True, is flipped to False,
            ' and the runner is rejected.
            If passafiltro = False Then Return False

            Return True
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Dim firmaMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return False
        End Try
    End Function
End Module
