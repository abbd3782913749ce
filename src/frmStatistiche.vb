' Shows the home and away lineups of a match side by side in two grids that split the form evenly.
' SetRifMkt must supply the market object before TabellaFormazioni runs, and SetupTabelleFormaz
' configures the columns and puts the team names in the headers. TabellaFormazioni then fetches
' the event's result data and fills one row per player, plus a coach row and a bench separator,
' and sorts each grid on a hidden key column. Each player's goals and cards travel in the name
' cell's Tag as a short string, which the shared CellPainting handler turns into small icons; the
' column headers also get the team flag taken from the linked market form. Closing only hides the
' form, so one instance is reused.
Imports System.ComponentModel

Public Class frmStatistiche
    ''' <summary>
    ''' Market whose idEvento selects which result data TabellaFormazioni loads; it is set through
    ''' SetRifMkt.
    ''' </summary>
    Dim m_btmercato As clsBTMercato
    ''' <summary>
    ''' Market form whose pichome and picaway images are painted into the first column header of
    ''' each grid, so it has to be set before the headers paint.
    ''' </summary>
    Public rifFRMMercato As frmMercato
    Public idevento As String
    Public modoFormazioni As Boolean = False
    ''' <summary>
    ''' Bold copy of the grid's default cell font, built once in the constructor and reused for the
    ''' bench separator rows of both grids.
    ''' </summary>
    Dim miofontbold As Font

    Public Sub New()
        Me.InitializeComponent()
        ' Splits the width evenly after taking away the splitter bar, so the two grids get equal
        ' halves; for example, a width of 800 and a splitter of 4 give a distance of 398.
        Me.SplitContainer1.SplitterDistance = (MyBase.Width - Me.SplitContainer1.SplitterWidth) / 2
        Me.miofontbold = New Font(Me.GridHome.DefaultCellStyle.Font, FontStyle.Bold)
        modMain.GridEnableDoubleBuffered(Me.gridAway)
        modMain.GridEnableDoubleBuffered(Me.GridHome)
        ' When the dark theme flag is set, the window handle and all controls are passed to the
        ' dark-mode and colour-scheme helpers before the form is first shown.
        If GLOB_ISTEMASCURO Then
            modDark.UseImmersiveDarkMode(Me.Handle, True)
            modOpzioni.ApplicaSchemaColori(Me, Me.Controls)
        End If
    End Sub
    ''' <summary>
    ''' Configures both grids the same way, except for the first header, which takes each team's
    ''' name from the given market. Columns 0–3 hold name, shirt number, rating and passes. The sort
    ''' key column 4 that TabellaFormazioni fills is not touched here, so the grids must already
    ''' contain it. Sorting by header click is turned off so the order built by TabellaFormazioni
    ''' stays.
    ''' </summary>
    Public Sub SetupTabelleFormaz(ByRef miomercato As clsBTMercato)

        With Me.GridHome
            'struttura Home
            .BackgroundColor = temaSelezionato.genericBG
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EnableHeadersVisualStyles = False
            .ColumnHeadersDefaultCellStyle.BackColor = Color.LightGray
            .DefaultCellStyle.BackColor = temaSelezionato.DatagridCellBG
            .RowTemplate.Height = 20
            .RowHeadersVisible = False
            .AllowUserToResizeRows = False
            .AllowUserToResizeColumns = False
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ColumnHeadersDefaultCellStyle.Font = New Font("Segoe UI", 10, FontStyle.Bold, GraphicsUnit.Point)
            .Columns(0).Width = 100

            .Columns(1).Width = 40
            .Columns(2).Width = 40
            .Columns(3).Width = 40
            For i As Integer = 0 To 3
                .Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            .Columns(0).HeaderText = miomercato.NomeHome
            .Columns(1).HeaderText = My.Resources.RisorseBT.Abbrev_Num
            .Columns(2).HeaderText = "Rat."
            .Columns(3).HeaderText = "Pass."

            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            ' A header height of 50 leaves room for the 48-pixel flag that the CellPainting
            ' handler draws at y=1.
            .ColumnHeadersHeight = 50
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .AutoResizeColumns()
        End With
        With Me.gridAway
            'struttura Away

            .BackgroundColor = temaSelezionato.genericBG
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EnableHeadersVisualStyles = False
            .ColumnHeadersDefaultCellStyle.BackColor = Color.LightGray
            .DefaultCellStyle.BackColor = temaSelezionato.DatagridCellBG
            .RowTemplate.Height = 20
            .RowHeadersVisible = False
            .AllowUserToResizeRows = False
            .AllowUserToResizeColumns = False
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ColumnHeadersDefaultCellStyle.Font = New Font("Segoe UI", 10, FontStyle.Bold, GraphicsUnit.Point)
            .Columns(0).Width = 100

            .Columns(1).Width = 40
            .Columns(2).Width = 40
            .Columns(3).Width = 40
            For i As Integer = 0 To 3
                .Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            ' The away header uses the away team name; everything else mirrors the home block.
            .Columns(0).HeaderText = miomercato.NomeAway
            .Columns(1).HeaderText = My.Resources.RisorseBT.Abbrev_Num
            .Columns(2).HeaderText = "Rat."
            .Columns(3).HeaderText = "Pass."

            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            .ColumnHeadersHeight = 50
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .AutoResizeColumns()
        End With
    End Sub
    ''' <summary>
    ''' Rebuilds both lineups from the result data of the event in m_btmercato, so SetRifMkt must
    ''' have been called first. Each row gets a hidden sort key in column 4, and each grid is sorted
    ''' on it once all its rows are added.
    ''' </summary>
    Public Sub TabellaFormazioni()
        Me.GridHome.Rows.Clear()
        Me.gridAway.Rows.Clear()
        Dim miorisquery As cls_BTRis
        miorisquery = getRisBTEvento(Me.m_btmercato.idEvento)
        ' With no result data, both grids stay empty after the clearing above.
        If miorisquery IsNot Nothing Then
            'prima casa
            Dim row As Integer
            Dim conValutazioneH As Boolean
            Dim conPassaggiH As Boolean
            conValutazioneH = False
            conPassaggiH = False

            ' row counts the rows added so far; because users cannot add rows, the row just added
            ' always sits at index row - 1.
            row = 0
            For Each GIOC As mod_RisultatiBT.Giocatore In miorisquery.FormazioneH
                row += 1
                Dim txtsost As String = ""
                If GIOC.sostituitominuto > 0 Then
                    ' Minute text, for example 67 gives " 67' ", so a player taken off shows as
                    ' "<name> (OUT 67' )"; a zero minute leaves just " (OUT)".
                    txtsost = " " & GIOC.sostituitominuto.ToString & "' "
                End If
                Dim txtentro As String = ""
                If GIOC.entratominuto > 0 Then
                    txtentro = " " & GIOC.entratominuto.ToString & "' "
                End If
                Me.GridHome.Rows.Add(New String() _
               {GIOC.nome & IIf(GIOC.sostituito, " (OUT" & txtsost & ")", "") & IIf(GIOC.entrato, " (IN" & txtentro & ")", "")})
                ' Goal and card counts are packed into the name cell's Tag; for example, 1 goal, 1
                ' yellow and 0 red give "G1Y1R0", which the CellPainting handler reads back to
                ' draw icons.
                Me.GridHome.Rows(row - 1).Cells(0).Tag = "G" & GIOC.NGoals.ToString + "Y" & GIOC.NY.ToString + "R" & GIOC.NR.ToString
                Me.GridHome.Rows(row - 1).Cells(1).Value = GIOC.numeromaglia
                ' A zero rating shows "-" and does not count as a rating, so the column stays
                ' hidden when no home player has one.
                If GIOC.rating = 0 Then
                    Me.GridHome.Rows(row - 1).Cells(2).Value = "-"
                Else
                    Me.GridHome.Rows(row - 1).Cells(2).Value = GIOC.rating
                    conValutazioneH = True
                End If


                Me.GridHome.Rows(row - 1).Cells(3).Value = GIOC.passaggi.ToString

                If GIOC.passaggi > 0 Then
                    conPassaggiH = True
                End If



                ' Starters keep their role as the sort key and are dimmed only if they were
                ' substituted off.
                If GIOC.titolare Then
                    Me.GridHome.Rows(row - 1).Cells(4).Value = GIOC.ruolo
                    If GIOC.sostituito Then
                        For ccol As Integer = 0 To 3
                            Me.GridHome.Rows(row - 1).Cells(ccol).Style.BackColor = temaSelezionato.listvwdarkerBG
                        Next
                    Else
                        For ccol As Integer = 0 To 3
                            Me.GridHome.Rows(row - 1).Cells(ccol).Style.BackColor = temaSelezionato.listvwSfondo
                        Next
                    End If

                Else
                    ' Bench players get role + 100, which places them after the separator row
                    ' keyed 100; they are dimmed unless they came on.
                    Me.GridHome.Rows(row - 1).Cells(4).Value = GIOC.ruolo + 100
                    If Not GIOC.entrato Then
                        For ccol As Integer = 0 To 3
                            Me.GridHome.Rows(row - 1).Cells(ccol).Style.BackColor = temaSelezionato.listvwdarkerBG
                        Next
                    Else
                        For ccol As Integer = 0 To 3
                            Me.GridHome.Rows(row - 1).Cells(ccol).Style.BackColor = temaSelezionato.listvwSfondo
                        Next
                    End If
                End If
            Next
            ' The coach row gets key 1000 so it sorts last. It shows "ALL" in the number column
            ' and carries a tag so its goals and cards can also be drawn; the rating and passes
            ' cells stay empty.
            If miorisquery.allenatoreH IsNot Nothing Then
                row += 1
                Dim GiocH As mod_RisultatiBT.Giocatore
                GiocH = miorisquery.allenatoreH
                Me.GridHome.Rows.Add(GiocH.nome)
                Me.GridHome.Rows(row - 1).Cells(0).Tag = "G" & GiocH.NGoals.ToString + "Y" & GiocH.NY.ToString + "R" & GiocH.NR.ToString
                Me.GridHome.Rows(row - 1).Cells(4).Value = 1000
                For ccol As Integer = 0 To 3
                    Me.GridHome.Rows(row - 1).Cells(ccol).Style.BackColor = temaSelezionato.listvwPrecCOBG
                Next
                Me.GridHome.Rows(row - 1).Cells(1).Value = "ALL"
            End If
            ' Separator row that heads the bench, drawn bold in black on light gray; these colours
            ' are fixed and do not follow the theme.
            row += 1
            Me.GridHome.Rows.Add(My.Resources.RisorseBT.Formaz_A_disposizione)
            For ccol As Integer = 0 To 3
                Me.GridHome.Rows(row - 1).Cells(ccol).Style.BackColor = Color.LightGray
                Me.GridHome.Rows(row - 1).Cells(ccol).Style.ForeColor = Color.Black
                Me.GridHome.Rows(row - 1).Cells(ccol).Style.Font = miofontbold

            Next
            Me.GridHome.Rows(row - 1).Cells(4).Value = 100

            ' The rating and passes columns show only when at least one home player had a nonzero
            ' value.
            Me.GridHome.Columns(2).Visible = conValutazioneH
            Me.GridHome.Columns(3).Visible = conPassaggiH

            Me.GridHome.Columns(4).Visible = False
            ' An ascending sort on the hidden key orders starters first, then the separator (100),
            ' then bench players (101–999 when role is 1–899), then the coach (1000). This layout
            ' holds only while starter roles stay below 100 and bench roles stay within 1–899.
            Me.GridHome.Sort(Me.GridHome.Columns(4), System.ComponentModel.ListSortDirection.Ascending)

            'SECONDA CASa

            row = 0

            ' Away lineup: the same steps as the home block, with the row counter reset and
            ' separate column-visibility flags.
            Dim conValutazioneA As Boolean
            Dim conPassaggiA As Boolean
            conValutazioneA = False
            conPassaggiA = False

            For Each GIOC As mod_RisultatiBT.Giocatore In miorisquery.FormazioneA
                row += 1
                Dim txtsost As String = ""
                If GIOC.sostituitominuto > 0 Then
                    txtsost = " " & GIOC.sostituitominuto.ToString & "' "
                End If
                Dim txtentro As String = ""
                If GIOC.entratominuto > 0 Then
                    txtentro = " " & GIOC.entratominuto.ToString & "' "
                End If
                Me.gridAway.Rows.Add(New String() _
               {GIOC.nome & IIf(GIOC.sostituito, " (OUT" & txtsost & ")", "") & IIf(GIOC.entrato, " (IN" & txtentro & ")", "")})
                Me.gridAway.Rows(row - 1).Cells(0).Tag = "G" & GIOC.NGoals.ToString + "Y" & GIOC.NY.ToString + "R" & GIOC.NR.ToString

                Me.gridAway.Rows(row - 1).Cells(1).Value = GIOC.numeromaglia
                If GIOC.rating = 0 Then
                    Me.gridAway.Rows(row - 1).Cells(2).Value = "-"
                Else
                    Me.gridAway.Rows(row - 1).Cells(2).Value = GIOC.rating
                    conValutazioneA = True
                End If
                Me.gridAway.Rows(row - 1).Cells(3).Value = GIOC.passaggi.ToString
                If GIOC.passaggi > 0 Then
                    conPassaggiA = True
                End If
                If GIOC.titolare Then
                    Me.gridAway.Rows(row - 1).Cells(4).Value = GIOC.ruolo
                    If GIOC.sostituito Then
                        For ccol As Integer = 0 To 3
                            Me.gridAway.Rows(row - 1).Cells(ccol).Style.BackColor = temaSelezionato.listvwdarkerBG
                        Next
                    Else
                        For ccol As Integer = 0 To 3
                            Me.gridAway.Rows(row - 1).Cells(ccol).Style.BackColor = temaSelezionato.listvwSfondo
                        Next
                    End If

                Else
                    Me.gridAway.Rows(row - 1).Cells(4).Value = GIOC.ruolo + 100
                    If Not GIOC.entrato Then
                        For ccol As Integer = 0 To 3
                            Me.gridAway.Rows(row - 1).Cells(ccol).Style.BackColor = temaSelezionato.listvwdarkerBG
                        Next
                    Else
                        For ccol As Integer = 0 To 3
                            Me.gridAway.Rows(row - 1).Cells(ccol).Style.BackColor = temaSelezionato.listvwSfondo
                        Next
                    End If
                End If
            Next

            'allenatore
            If miorisquery.allenatoreA IsNot Nothing Then
                row += 1
                Dim GiocA As mod_RisultatiBT.Giocatore
                GiocA = miorisquery.allenatoreA
                Me.gridAway.Rows.Add(GiocA.nome)
                Me.gridAway.Rows(row - 1).Cells(0).Tag = "G" & GiocA.NGoals.ToString + "Y" & GiocA.NY.ToString + "R" & GiocA.NR.ToString
                Me.gridAway.Rows(row - 1).Cells(4).Value = 1000
                For ccol As Integer = 0 To 3
                    Me.gridAway.Rows(row - 1).Cells(ccol).Style.BackColor = temaSelezionato.listvwPrecCOBG
                Next
                Me.gridAway.Rows(row - 1).Cells(1).Value = "ALL"
            End If

            row += 1
            Me.gridAway.Rows.Add(My.Resources.RisorseBT.Formaz_A_disposizione)
            For ccol As Integer = 0 To 3
                Me.gridAway.Rows(row - 1).Cells(ccol).Style.BackColor = Color.LightGray
                Me.gridAway.Rows(row - 1).Cells(ccol).Style.ForeColor = Color.Black
                Me.gridAway.Rows(row - 1).Cells(ccol).Style.Font = miofontbold

            Next
            Me.gridAway.Rows(row - 1).Cells(4).Value = 100

            ' These flags come from away players only, so the two grids can show different
            ' columns.
            Me.gridAway.Columns(2).Visible = conValutazioneA
            Me.gridAway.Columns(3).Visible = conPassaggiA

            Me.gridAway.Columns(4).Visible = False
            Me.gridAway.Sort(Me.gridAway.Columns(4), System.ComponentModel.ListSortDirection.Ascending)

        End If
    End Sub

    ''' <summary>
    ''' Must be called before TabellaFormazioni, which reads the event id from this market.
    ''' </summary>
    Public Sub SetRifMkt(ByRef m As clsBTMercato)
        m_btmercato = m
    End Sub

    ''' <summary>
    ''' Cancelling the close and hiding instead keeps the form and its grids alive so it can be
    ''' shown again; Timer1 is stopped while the form is hidden.
    ''' </summary>
    Private Sub frmStatistiche_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        Me.Hide()
        Me.Timer1.Stop()
        e.Cancel = True
    End Sub


    ''' <summary>
    ''' Clearing the selection on every change keeps rows from being highlighted, so the theme and
    ''' substitution colours always show.
    ''' </summary>
    Private Sub GridHome_SelectionChanged(sender As Object, e As EventArgs) Handles GridHome.SelectionChanged
        Me.GridHome.ClearSelection()
    End Sub

    ''' <summary>
    ''' Same as the home grid: the selection is cleared as soon as it changes.
    ''' </summary>
    Private Sub gridAway_SelectionChanged(sender As Object, e As EventArgs) Handles gridAway.SelectionChanged
        Me.gridAway.ClearSelection()
    End Sub

    Private Sub frmStatistiche_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        ' The splitter is recentred on each resize, but not while minimized, when the form size
        ' does not match the visible layout.
        If Me.WindowState <> FormWindowState.Minimized Then
            Me.SplitContainer1.SplitterDistance = (MyBase.Width - Me.SplitContainer1.SplitterWidth) / 2
        End If
    End Sub

    ''' <summary>
    ''' Shared by both grids. For data cells, only column 0 with a Tag gets custom drawing: the
    ''' default background and text come first, then one 12×12 icon for each goal, yellow card and
    ''' red card, from left to right. Every header cell (RowIndex -1) is painted by default and then
    ''' marked handled, and column 0 also gets the team flag. All other cells fall through to normal
    ''' painting.
    ''' </summary>
    Private Sub GridHome_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles GridHome.CellPainting, gridAway.CellPainting
        ' Counts the icons already drawn so each new one shifts 14 pixels right: 12 for the image
        ' plus a 2-pixel gap.
        Dim index As Integer = 0
        If e.RowIndex > -1 Then
            ' sender is typed as Object, so Rows is resolved at run time, which lets the same code
            ' serve either grid.
            Dim ID_tag As String = sender.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag
            If e.ColumnIndex = 0 And ID_tag IsNot Nothing Then
                'specifca che è da disegnare manualmente il layout della cella
                e.PaintBackground(e.CellBounds, True) 'paint the background on the implicit code first 
                e.PaintContent(e.CellBounds) 'lascia il testo fatto dall'automa

                'disegno icone
                Dim ngoal As Integer
                Dim ny As Integer
                Dim nr As Integer
                ' Only the single character after "G" is read, so each count is taken as one
                ' digit. For "G2Y1R0" this draws balls at X+2 and X+16, then a yellow card at
                ' X+30, all over the left of the text painted just before.
                ngoal = CInt(Mid(ID_tag, InStr(ID_tag, "G") + 1, 1))
                For i As Integer = 1 To ngoal
                    e.Graphics.DrawImage(My.Resources.RisorseBT._12_ball,
                                                   e.CellBounds.X + 2 + (index * 14),
                                                       e.CellBounds.Y + 4, 12, 12)
                    index += 1
                Next
                ny = CInt(Mid(ID_tag, InStr(ID_tag, "Y") + 1, 1))
                For i As Integer = 1 To ny
                    e.Graphics.DrawImage(My.Resources.RisorseBT._12_yellowcard,
                                                   e.CellBounds.X + 2 + (index * 14),
                                                       e.CellBounds.Y + 4, 12, 12)
                    index += 1
                Next
                nr = CInt(Mid(ID_tag, InStr(ID_tag, "R") + 1, 1))
                For i As Integer = 1 To nr
                    e.Graphics.DrawImage(My.Resources.RisorseBT._12_redcard,
                                                   e.CellBounds.X + 2 + (index * 14),
                                                       e.CellBounds.Y + 4, 12, 12)
                    index += 1
                Next
                ' Marking the event handled stops the grid from painting the cell again over the
                ' icons.
                e.Handled = True 'stop automatic processing on the cell now
            End If
        Else
            e.PaintBackground(e.CellBounds, True) 'paint the background on the implicit code first 
            e.PaintContent(e.CellBounds) 'lascia il testo fatto dall'automa
            ' The flag is drawn at fixed grid coordinates (5,1) rather than at the cell bounds,
            ' which lines up only because column 0 is leftmost. It is drawn only when the picture
            ' box has an ImageLocation, and at 48×48 it fits the 50-pixel header.
            If e.ColumnIndex = 0 Then
                If sender Is Me.GridHome Then
                    'disegna bandiera
                    If Me.rifFRMMercato.pichome.ImageLocation IsNot Nothing Then
                        e.Graphics.DrawImage(Me.rifFRMMercato.pichome.Image, 5, 1, 48, 48)
                    End If
                Else
                    If Me.rifFRMMercato.picaway.ImageLocation IsNot Nothing Then
                        e.Graphics.DrawImage(Me.rifFRMMercato.picaway.Image, 5, 1, 48, 48)
                    End If
                End If
            End If
            ' Every header cell is marked handled, so only the default background and text drawn
            ' above appear, plus the flag in column 0.
            e.Handled = True 'stop automatic processing on the cell now
        End If




    End Sub
End Class
