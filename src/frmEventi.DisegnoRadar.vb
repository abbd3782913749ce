' Handles the market tree toolbar and the correct-score display of the events form. The toolbar
' can send the selected market node to monitoring, expand or collapse the tree, and search node
' text with a "next" button. The search state lives in PALI_nodesfound and PALI_nodesfoundindex,
' which the search, search-next and keypress handlers share. On load, the form sets its graphic
' resources and custom strip renderers. It also fills the saved-filter combo for the current sport
' and switches between the over/under list and a painted grid of correct-score cells. The grid is
' colored by the percentages held in the CORRECT_SCORE_* arrays.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports BetfairESAClient
Imports BetfairESAClient.ESAFeedModel
Imports Betfair.ESASwagger.Model
Imports Microsoft.Web.WebView2.Core
Imports System.Collections.Concurrent
Imports System.Linq
Imports Newtonsoft.Json
Imports MimeKit
Imports System.Reflection

Partial Public Class frmEventi
    Inherits Form
    ''' <summary>
    ''' Only acts on nodes whose Tag starts with "mkt". The rest of the Tag is split on "|" as
    ''' sport, event and market ids: "mkt1|123|1.456" gives V = {"1","123","1.456"}. The event
    ''' description comes from the parent node's text, so a market node is expected to sit directly
    ''' under its event node.
    ''' </summary>
    Private Sub TSB_AddMonitor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TSB_AddMonitor.Click
        Try
            If TreeView1.SelectedNode IsNot Nothing AndAlso TreeView1.SelectedNode.Tag <> "" AndAlso TreeView1.SelectedNode.Tag.StartsWith("mkt") Then
                Dim V() As String = TreeView1.SelectedNode.Tag.Replace("mkt", "").Split("|")
                Dim lista_inserimento As New List(Of clSimpleMarketIDS)
                Dim oSimpleMarketIds As New clSimpleMarketIDS
                oSimpleMarketIds.idevento = V(1)
                oSimpleMarketIds.idmercato = V(2)
                oSimpleMarketIds.descr_evento = TreeView1.SelectedNode.Parent.Text
                oSimpleMarketIds.descr_mercato = TreeView1.SelectedNode.Text
                oSimpleMarketIds.idSport = V(0)
                lista_inserimento.Add(oSimpleMarketIds)
                ' A one-item list is passed, so only the selected market is added per click.
                AddMarketsToMonitor(Me, lista_inserimento, False, False)
            End If
        Catch ex As Exception
            Dim sErrore As String = String.Format("{0}.{1}({2})", MethodBase.GetCurrentMethod().ReflectedType.FullName, MethodBase.GetCurrentMethod.Name, String.Join(",", (From [par] In MethodBase.GetCurrentMethod().GetParameters() Select $"{[par].ParameterType} {[par].Name}").ToArray()))

        End Try
    End Sub
    Private Sub TSB_ExpandAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TSB_ExpandAll.Click
        Try
            ' BeginUpdate/EndUpdate keep the tree from repainting once per expanded node.
            TreeView1.BeginUpdate()
            TreeView1.ExpandAll()
            TreeView1.EndUpdate()
        Catch ex As Exception
            Dim sErrore As String = String.Format("{0}.{1}({2})", MethodBase.GetCurrentMethod().ReflectedType.FullName, MethodBase.GetCurrentMethod.Name, String.Join(",", (From [par] In MethodBase.GetCurrentMethod().GetParameters() Select $"{[par].ParameterType} {[par].Name}").ToArray()))

        End Try
    End Sub
    ''' <summary>
    ''' Text that is empty or only whitespace does nothing. Otherwise the match list is rebuilt from
    ''' scratch, and only the nodes under the first root are searched. The root itself is not
    ''' tested. The first match is selected and scrolled into view, and the index is reset to 0 for
    ''' TSB_SearchNext_Click.
    ''' </summary>
    Private Sub TSB_SEARCH_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TSB_SEARCH.Click
        Try
            If TS_TEXT.Text.Trim.Length > 0 Then
                PALI_nodesfound = New List(Of TreeNode)
                cercaRicorsivoFigliNodo(TreeView1.Nodes.Item(0), TS_TEXT.Text)
                If PALI_nodesfound.Count > 0 Then
                    TreeView1.SelectedNode = PALI_nodesfound(0)
                    PALI_nodesfound(0).EnsureVisible()
                    PALI_nodesfoundindex = 0
                    TreeView1.Focus()
                End If
                ' "Next" is enabled only when there is a second match to move to.
                TSB_SearchNext.Enabled = PALI_nodesfound.Count > 1
            End If
        Catch ex As Exception
            Dim sErrore As String = String.Format("{0}.{1}({2})", MethodBase.GetCurrentMethod().ReflectedType.FullName, MethodBase.GetCurrentMethod.Name, String.Join(",", (From [par] In MethodBase.GetCurrentMethod().GetParameters() Select $"{[par].ParameterType} {[par].Name}").ToArray()))

        End Try
    End Sub
    ''' <summary>
    ''' Walks depth-first in pre-order, testing each child before its own descendants.
    ''' PALI_nodesfound therefore lists matches in top-to-bottom tree order. Both texts are lowered,
    ''' so the match ignores case.
    ''' </summary>
    Private Sub cercaRicorsivoFigliNodo(ByRef n As TreeNode, ByVal t As String)
        For Each sottonodo As TreeNode In n.Nodes
            If sottonodo.Text.ToLower.Contains(t.ToLower) Then
                PALI_nodesfound.Add(sottonodo)
            End If
            cercaRicorsivoFigliNodo(sottonodo, t)
        Next
    End Sub
    Private Sub TSB_SearchNext_Click(sender As Object, e As EventArgs) Handles TSB_SearchNext.Click
        Try
            If (PALI_nodesfound IsNot Nothing And PALI_nodesfound.Count > 0) Then
                ' The index only moves forward. Once it passes the last match, nothing is selected
                ' and further clicks change nothing until a new search resets it.
                PALI_nodesfoundindex += 1
                If (PALI_nodesfound.Count > PALI_nodesfoundindex) Then
                    TreeView1.SelectedNode = PALI_nodesfound(PALI_nodesfoundindex)
                    PALI_nodesfound(PALI_nodesfoundindex).EnsureVisible()
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub TS_TEXT_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TS_TEXT.KeyPress
        ' Any keystroke discards the previous matches, so "next" never walks results for text that
        ' has since changed. Enter starts a new search through the search button's click handler.
        TSB_SearchNext.Enabled = False
        PALI_nodesfound = New List(Of TreeNode)
        If e.KeyChar = vbCr Then
            TSB_SEARCH.PerformClick()
        End If
    End Sub
    Private Sub TSB_CollapseAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TSB_CollapseAll.Click
        Try
            ' Begin a TreeView update.
            TreeView1.BeginUpdate()
            ' Collapse all TreeView nodes.
            TreeView1.CollapseAll()
            ' End the update.
            TreeView1.EndUpdate()
        Catch ex As Exception
            Dim sErrore As String = String.Format("{0}.{1}({2})", MethodBase.GetCurrentMethod().ReflectedType.FullName, MethodBase.GetCurrentMethod.Name, String.Join(",", (From [par] In MethodBase.GetCurrentMethod().GetParameters() Select $"{[par].ParameterType} {[par].Name}").ToArray()))

        End Try
    End Sub
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        ' The base call runs first so Load handlers execute. Then the graphic resources are set up
        ' and the four strips get a clBTRender renderer.
        MyBase.OnLoad(e)
        initializeGraphicResources()
        ToolStrip1.Renderer = New clBTRender
        StatusStrip1.Renderer = New clBTRender
        ContextMenuStrip1.Renderer = New clBTRender
        ContextMenu_TipiMKT.Renderer = New clBTRender
    End Sub
    ''' <summary>
    ''' Owner-draws the predefined-filter combo through the shared BT_COMBO_DrawItem2 routine.
    ''' </summary>
    Private Sub CmbCompetizioniDaFiltro_DrawItem(sender As Object, e As DrawItemEventArgs) Handles CmbFiltriPredefiniti.DrawItem
        BT_COMBO_DrawItem2(sender, e)
    End Sub
    ''' <summary>
    ''' The first entry is a placeholder with an empty tag. It is followed by each saved filter
    ''' whose tiposport equals m_idsport, in ListaFiltriMercati order. W is only a second reference
    ''' to arr, so clearing W leaves the bound list intact. DisplayMember and ValueMember are bound
    ''' by name, so they must match ElementoComboConTag's property names. Index 0 reselects the
    ''' placeholder.
    ''' </summary>
    Public Sub AggiornaListaFiltriPredef()
        Try
            Dim arr As New List(Of ElementoComboConTag)
            Dim W As List(Of ElementoComboConTag)
            W = arr
            W.Add(New ElementoComboConTag("<" & My.Resources.RisorseBT.Filtri_Salvati & ">", ""))

            For Each [f] In ListaFiltriMercati.FindAll(Function(fm As clFiltroMercati) fm.tiposport = m_idsport)
                W.Add(New ElementoComboConTag([f].nomeFiltro, [f].id))
            Next
            W = Nothing
            With CmbFiltriPredefiniti
                .DataSource = arr
                .DisplayMember = "Description"
                .ValueMember = "idSelezione"
                .SelectedIndex = 0
            End With

        Catch ex As Exception
            Dim sErrore As String = String.Format("{0}.{1}({2})", MethodBase.GetCurrentMethod().ReflectedType.FullName, MethodBase.GetCurrentMethod.Name, String.Join(",", (From [par] In MethodBase.GetCurrentMethod().GetParameters() Select $"{[par].ParameterType} {[par].Name}").ToArray()))
        End Try
    End Sub
    Private Sub CmbOverUnder_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbOverUnder.SelectedIndexChanged
        ' Index 0 shows the list and index 1 shows the grid. Any other index, including -1, hides
        ' both.
        lvOverUnder.Visible = CmbOverUnder.SelectedIndex = 0
        PicRadarRes.Visible = CmbOverUnder.SelectedIndex = 1
    End Sub
    ''' <summary>
    ''' The cell size comes from the smaller side of the picture box divided by
    ''' CORRECT_SCORE_MAXGOALS + 1, with width held to at least 60. For example, at 300x250 with
    ''' MAXGOALS 4, 250/5 = 50, so cells are 60 wide and 50 high.
    ''' </summary>
    Private Sub PicRadarRes_Paint(sender As Object, e As PaintEventArgs) Handles PicRadarRes.Paint
        Try
            e.Graphics.Clear(temaSelezionato.genericBG)

            Dim MINORE As Integer = Math.Min(PicRadarRes.Width, PicRadarRes.Height)

            Dim STEPGALX As Integer = Math.Max((MINORE / (CORRECT_SCORE_MAXGOALS + 1)), 60)
            Dim STEPGALY As Integer = (MINORE / (CORRECT_SCORE_MAXGOALS + 1))

            Dim RECT_rapp As Rectangle

            ' Rows are home goals and columns are away goals. A cell is drawn only when its
            ' CORRECT_SCORE_idmktcatb1 entry is above 0. That entry is the index into
            ' CORRECT_SCORE_percent_MCATB1 and CORRECT_SCORE_RISIMPATT.
            For cs_goalsh = 0 To CORRECT_SCORE_MAXGOALS
                For cs_goalsa = 0 To CORRECT_SCORE_MAXGOALS
                    If CORRECT_SCORE_idmktcatb1(cs_goalsh, cs_goalsa) > 0 Then
                        RECT_rapp.X = cs_goalsa * STEPGALX
                        RECT_rapp.Y = cs_goalsh * STEPGALY
                        RECT_rapp.Width = STEPGALX
                        RECT_rapp.Height = STEPGALY

                        'Per il risultato più probabile, scelgo un colore più marcato
                        Dim brushRISULT As Brush

                        ' The cell whose index equals m_imax_radar is blue and the others are
                        ' green. Percentages are fractions from 0 to 1, so a 0.25 score passes
                        ' 0.75 to ChangeColorBrightness.
                        If CORRECT_SCORE_idmktcatb1(cs_goalsh, cs_goalsa) <> m_imax_radar Then

                            brushRISULT = New SolidBrush(ChangeColorBrightness(Color.Green, 1 - CORRECT_SCORE_percent_MCATB1(CORRECT_SCORE_idmktcatb1(cs_goalsh, cs_goalsa))))

                        Else
                            brushRISULT = New SolidBrush(ChangeColorBrightness(Color.Blue, 1 - CORRECT_SCORE_percent_MCATB1(CORRECT_SCORE_idmktcatb1(cs_goalsh, cs_goalsa))))

                        End If
                        e.Graphics.FillRectangle(brushRISULT, RECT_rapp)
                        e.Graphics.DrawRectangle(Pens.LightGray, RECT_rapp)
                        ' A score with a percentage shows its text in a brush chosen by
                        ' IdealTextBrush from the fill. A score at zero shows only its text, in
                        ' light gray.
                        If CORRECT_SCORE_percent_MCATB1(CORRECT_SCORE_idmktcatb1(cs_goalsh, cs_goalsa)) > 0 Then

                            ' Rectangle is a structure, so this copy can be halved and shifted
                            ' without moving RECT_rapp, which the marker below still uses.
                            Dim newrect_rapp = RECT_rapp
                            ' Only cells taller than 25 pixels get two lines: the score in the top
                            ' half and the rounded percentage below, e.g. 0.347 shows "35 %".
                            If STEPGALY > 25 Then
                                newrect_rapp.Height = newrect_rapp.Height / 2

                                e.Graphics.DrawString(cs_goalsh.ToString & " - " & cs_goalsa.ToString, m_fontRIS, IdealTextBrush(brushRISULT), newrect_rapp, GLOB_sf_centrato)
                                newrect_rapp.Y = newrect_rapp.Y + newrect_rapp.Height
                                e.Graphics.DrawString((CORRECT_SCORE_percent_MCATB1(CORRECT_SCORE_idmktcatb1(cs_goalsh, cs_goalsa)) * 100).ToString("F0") & " %", m_fontPERC, IdealTextBrush(brushRISULT), newrect_rapp, GLOB_sf_centrato)

                            Else
                                e.Graphics.DrawString(cs_goalsh.ToString & " - " & cs_goalsa.ToString, m_fontRIS, IdealTextBrush(brushRISULT), newrect_rapp, GLOB_sf_centrato)

                            End If
                        Else
                            e.Graphics.DrawString(cs_goalsh.ToString & " - " & cs_goalsa.ToString, m_fontRIS, Brushes.LightGray, RECT_rapp, GLOB_sf_centrato)

                        End If
                        ' A brush is created per cell and released here after IdealTextBrush has
                        ' used it.
                        brushRISULT.Dispose()

                        ' A value of 1 marks the current result and -1 an impossible one. Each
                        ' mark is a 10x10 box inset 2 pixels from the cell's top-left, showing the
                        ' first character of the matching abbreviation. Any other value draws no
                        ' mark.
                        If CORRECT_SCORE_RISIMPATT(CORRECT_SCORE_idmktcatb1(cs_goalsh, cs_goalsa)) = 1 Then
                            Dim rectrisatt = RECT_rapp
                            rectrisatt.Width = 10
                            rectrisatt.Height = 10
                            rectrisatt.X = rectrisatt.X + 2
                            rectrisatt.Y = rectrisatt.Y + 2
                            e.Graphics.DrawRectangle(Pens.DarkGray, rectrisatt)

                            e.Graphics.FillRectangle(BRUSHRISULTATOATTUALE, rectrisatt)

                            e.Graphics.DrawString(My.Resources.RisorseBT.Risultato_attuale_Abbr.First, m_fontBoldOverUnder, Brushes.Black, rectrisatt, GLOB_sf_centrato)

                        ElseIf CORRECT_SCORE_RISIMPATT(CORRECT_SCORE_idmktcatb1(cs_goalsh, cs_goalsa)) = -1 Then
                            Dim rectrisatt = RECT_rapp
                            rectrisatt.X = rectrisatt.X + 2
                            rectrisatt.Y = rectrisatt.Y + 2
                            rectrisatt.Width = 10
                            rectrisatt.Height = 10
                            e.Graphics.DrawRectangle(Pens.DarkGray, rectrisatt)

                            e.Graphics.FillRectangle(BRUSHRISULTATOIMPOSSIBILE, rectrisatt)

                            e.Graphics.DrawString(My.Resources.RisorseBT.Risultato_impossibile_Abbr.First, m_fontBoldOverUnder, Brushes.Black, rectrisatt, GLOB_sf_centrato)

                        End If

                    End If
                Next
            Next
            ' Up to three "other results" cells sit to the right of the grid, indexed through
            ' CORRECT_SCORE_altriHDA. A cell whose entry is 0 is skipped. The header is drawn for
            ' each cell present, always at the same spot, half a row down and three columns wide.
            For cs_latri = 0 To 2

                If CORRECT_SCORE_altriHDA(cs_latri) > 0 Then
                    Dim RECT_altri As Rectangle
                    RECT_altri.X = (CORRECT_SCORE_MAXGOALS + 1) * STEPGALX + 10
                    RECT_altri.Y = STEPGALY * 0.5
                    RECT_altri.Width = 3 * STEPGALX
                    RECT_altri.Height = STEPGALY
                    e.Graphics.DrawString(My.Resources.RisorseBT.Altri_Risultati, m_fontRIS, temaSelezionato.listviewTestoBrush, RECT_altri, GLOB_sf_centrato)
                    'ALTRI RISULTATI (ES. PAR. NO GOAL - VCC...)
                    Dim stit As String = ""
                    ' Home/draw/away labels are used only when MAXGOALS is 3. Any other size
                    ' labels the cells "<>".
                    If CORRECT_SCORE_MAXGOALS = 3 Then
                        Select Case cs_latri
                            Case 0 : stit = My.Resources.RisorseBT.Abbr_Squadra_Casa
                            Case 1 : stit = My.Resources.RisorseBT.Abbr_Squadra_Pareggio
                            Case 2 : stit = My.Resources.RisorseBT.Abbr_Squadra_Ospite

                        End Select
                    Else
                        stit = "<>"
                    End If
                    Dim RECT_altrirapp As Rectangle
                    ' Columns start 10 pixels past the grid, with one extra column of gap when
                    ' MAXGOALS is 4. With 60-pixel cells and MAXGOALS 3, cell 0 is at X 250 and
                    ' cell 2 at X 370.
                    RECT_altrirapp.X = (CORRECT_SCORE_MAXGOALS + 1 + cs_latri) * STEPGALX + 10 + IIf(CORRECT_SCORE_MAXGOALS = 4, STEPGALX, 0)
                    RECT_altrirapp.Y = STEPGALY * 1.5
                    RECT_altrirapp.Width = STEPGALX
                    RECT_altrirapp.Height = STEPGALY

                    Dim brushRISULT_altri As Brush

                    ' These cells use the same blue-for-m_imax_radar and brightness rule as the
                    ' grid cells.
                    If CORRECT_SCORE_altriHDA(cs_latri) <> m_imax_radar Then

                        brushRISULT_altri = New SolidBrush(ChangeColorBrightness(Color.Green, 1 - CORRECT_SCORE_percent_MCATB1(CORRECT_SCORE_altriHDA(cs_latri))))

                    Else
                        brushRISULT_altri = New SolidBrush(ChangeColorBrightness(Color.Blue, 1 - CORRECT_SCORE_percent_MCATB1(CORRECT_SCORE_altriHDA(cs_latri))))

                    End If

                    e.Graphics.FillRectangle(brushRISULT_altri, RECT_altrirapp)
                    e.Graphics.DrawRectangle(Pens.LightGray, RECT_altrirapp)
                    If CORRECT_SCORE_percent_MCATB1(CORRECT_SCORE_altriHDA(cs_latri)) > 0 Then

                        If STEPGALY > 25 Then
                            ' Unlike the grid, this halves and shifts RECT_altrirapp itself. When
                            ' the two-line layout is used, the mark below is placed at the
                            ' top-left of the lower half.
                            RECT_altrirapp.Height = RECT_altrirapp.Height / 2
                            e.Graphics.DrawString(stit, m_fontRIS, IdealTextBrush(brushRISULT_altri), RECT_altrirapp, GLOB_sf_centrato)
                            RECT_altrirapp.Y = RECT_altrirapp.Y + RECT_altrirapp.Height
                            e.Graphics.DrawString((CORRECT_SCORE_percent_MCATB1(CORRECT_SCORE_altriHDA(cs_latri)) * 100).ToString("F0") & " %", m_fontPERC, IdealTextBrush(brushRISULT_altri), RECT_altrirapp, GLOB_sf_centrato)

                        Else
                            e.Graphics.DrawString(stit, m_fontRIS, IdealTextBrush(brushRISULT_altri), RECT_altrirapp, GLOB_sf_centrato)

                        End If
                    Else
                        e.Graphics.DrawString(stit, m_fontRIS, Brushes.LightGray, RECT_altrirapp, GLOB_sf_centrato)

                    End If
                    brushRISULT_altri.Dispose()
                    ' Draws the same current and impossible marks as the grid, with the same size,
                    ' inset and abbreviations.
                    If CORRECT_SCORE_RISIMPATT(CORRECT_SCORE_altriHDA(cs_latri)) = 1 Then
                        Dim rectrisatt = RECT_altrirapp
                        rectrisatt.Width = 10
                        rectrisatt.Height = 10
                        rectrisatt.X = rectrisatt.X + 2
                        rectrisatt.Y = rectrisatt.Y + 2
                        e.Graphics.DrawRectangle(Pens.DarkGray, rectrisatt)

                        e.Graphics.FillRectangle(BRUSHRISULTATOATTUALE, rectrisatt)

                        e.Graphics.DrawString(My.Resources.RisorseBT.Risultato_attuale_Abbr.First, m_fontBoldOverUnder, Brushes.Black, rectrisatt, GLOB_sf_centrato)

                    ElseIf CORRECT_SCORE_RISIMPATT(CORRECT_SCORE_altriHDA(cs_latri)) = -1 Then
                        Dim rectrisatt = RECT_altrirapp
                        rectrisatt.Width = 10
                        rectrisatt.Height = 10
                        rectrisatt.X = rectrisatt.X + 2
                        rectrisatt.Y = rectrisatt.Y + 2
                        e.Graphics.DrawRectangle(Pens.DarkGray, rectrisatt)

                        e.Graphics.FillRectangle(BRUSHRISULTATOIMPOSSIBILE, rectrisatt)

                        e.Graphics.DrawString(My.Resources.RisorseBT.Risultato_impossibile_Abbr.First, m_fontBoldOverUnder, Brushes.Black, rectrisatt, GLOB_sf_centrato)


                    End If
                End If

            Next

        Catch ex As Exception
            Dim sErrore As String = String.Format("{0}.{1}({2})", MethodBase.GetCurrentMethod().ReflectedType.FullName, MethodBase.GetCurrentMethod.Name, String.Join(",", (From [par] In MethodBase.GetCurrentMethod().GetParameters() Select $"{[par].ParameterType} {[par].Name}").ToArray()))

        End Try
    End Sub
End Class
