' Filters and draws the signals list form. The constructor sets toolbar images, double buffering,
' dark-theme colours and the help namespace, then builds the sport drop-down with
' CaricaElencoSport. Picking a sport in that drop-down runs SportFiltroClick, which stores the
' sport id in m_idsportfiltro and calls AggiornaListaSegnali. The owner-draw handlers paint the
' sport icon, flag and text columns of lvSegnali themselves and pass every other column to
' lv_DrawSubItemCustom.
Option Explicit On
Imports System.Reflection

Partial Public Class frmSegnaliLista
    Inherits Form

    ''' <summary>
    ''' Id of the sport currently used as the filter, taken from the clicked menu item's Tag; an
    ''' empty string is the Tag of the "all event types" entry.
    ''' </summary>
    Dim m_idsportfiltro As String = ""

    Public Sub New()
        ' La chiamata è richiesta dalla finestra di progettazione.
        InitializeComponent()
        TSB_DeleteAll.Image = My.Resources.RisorseBT._16_deleteall
        TSB_AggiungiAMonitor.Image = My.Resources.RisorseBT._16_addmonitor
        Me.Icon = IconaDaImmagine(My.Resources.RisorseBT._16_segnale)
        ' DoubleBuffered is a protected property of Control, so it can only be set here through
        ' reflection with NonPublic binding flags; it reduces flicker when the list views redraw.
        lvFonti.GetType.GetProperty("DoubleBuffered", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(lvFonti, True, Nothing)
        lvSegnali.GetType.GetProperty("DoubleBuffered", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(lvSegnali, True, Nothing)
        TSB_DeleteNonV.Image = My.Resources.RisorseBT._16_elimina_sig_nv
        TSB_Apri.Image = My.Resources.RisorseBT._16_open
        TSBNuova.Image = My.Resources.RisorseBT._16_new
        TSB_Edit.Image = My.Resources.RisorseBT._16_edit
        TSB_Update.Image = My.Resources.RisorseBT._16_refresh
        TSB_Salva_CSV.Image = My.Resources.RisorseBT._16_save

        If GLOB_ISTEMASCURO Then
            TSB_Topmost.Image = InvertImageColors(My.Resources.RisorseBT._16_topmost)
            TSB_Delete.Image = InvertImageColors(My.Resources.RisorseBT._16_trash)
            TSB_DelSig.Image = InvertImageColors(My.Resources.RisorseBT._16_trash)
            TSB_Duplica.Image = InvertImageColors(My.Resources.RisorseBT._16_clone)

            ' In the dark theme, the ListView grid lines are switched off below, and the
            ' DrawSubItem handler draws each cell's border with temaSelezionato.pennaGriglia in
            ' their place.
            UseImmersiveDarkMode(Me.Handle, True)

            ApplicaSchemaColori(Me, Me.Controls)
            lvSegnali.GridLines = False
            lvFonti.GridLines = False
        Else
            TSB_Duplica.Image = My.Resources.RisorseBT._16_clone
            TSB_Topmost.Image = My.Resources.RisorseBT._16_topmost
            TSB_Delete.Image = My.Resources.RisorseBT._16_trash
            TSB_DelSig.Image = My.Resources.RisorseBT._16_trash
        End If
        TSB_Duplica.ToolTipText = My.Resources.RisorseBT.Segnali_Duplica_Titolo
        TSB_SigEdit.Image = My.Resources.RisorseBT._16_edit

        Call CaricaElencoSport()

        ' The help namespace is the value returned by AESD for a string chosen by mode and
        ' jurisdiction; for IT, or an unmatched jurisdiction, it is left unset.
        If MODOXTRADER Then
            HelpProvider1.HelpNamespace = AESD("YfHNu06RfX5l9cLj9uZCXk==4lTl7AKE9EA1GeFXC0yy835Ah5WdSiLDqecm1gm98bh4tL+Cx3Cl5xWILLJ/ytUsgevF5uZcTr1zsJ6xmwKI0XD35n66MrotsjWuJHspqWg=", API_KEY)
        ElseIf ExchangeJurisdiction = "IT" Then
            ' IT:
            '       Help non disponibile
        ElseIf ExchangeJurisdiction = "COM" Then
            ' COM:
            HelpProvider1.HelpNamespace = AESD("cruMIffnBEBhST7v8xdIWn==/qtV67Jbs+c9LUe4+jKC9bT7nn6bJFzU/48+aIA/2uAe1THxEpl2U8OPzUjfVf9ZpzwA6gNNMzynE+a6vow42JrRn/7Tt+3XEwC+xCbZNHR=", API_KEY)
        ElseIf ExchangeJurisdiction = "ES" Then
            ' ES:
            HelpProvider1.HelpNamespace = AESD("GPRD+3XNUGG0ukwPJXEYis==Nx4V/pkUgj7qvzvrCspHQ634o0B0N8nR1cs8D8o3mft9GsDMzyNDEr8t4Wh3ebBkkgoBBeVessd8sbAPoVGALbLR9Nrw6ZAKHnwMfXd7Gtb=", API_KEY)
        End If

    End Sub

    Private Sub CaricaElencoSport()
        Try

            ' The list is emptied first so each call rebuilds the menu from scratch instead of
            ' adding duplicate entries.
            If TSDD_Sport.DropDownItems IsNot Nothing Then TSDD_Sport.DropDownItems.Clear()

            ' This first entry has an empty Tag, so clicking it sets m_idsportfiltro to "" through
            ' the same click handler as the sport entries.
            Dim tutti As New ToolStripMenuItem
            tutti.Text = My.Resources.RisorseBT.Tutti_Tipi_Evento
            tutti.Image = Nothing
            tutti.Tag = ""
            Dim d As EventHandler = AddressOf SportFiltroClick
            AddHandler tutti.Click, d
            TSDD_Sport.DropDownItems.Add(tutti)


            For i As Integer = 1 To listasports.Count
                Dim id As String = listasports.Item(i - 1).eventType.id
                ' An empty FavEventTypeIds list means there are no favourites, so every sport is
                ' listed; otherwise only favourite ids get an entry.
                If BTOptions.Generale.FavEventTypeIds.Contains(id) Or BTOptions.Generale.FavEventTypeIds.Count = 0 Then
                    Dim nomesport As String = getSportNameById(id)
                    ' If getSportNameById returns an empty name, the event type's own name from
                    ' listasports is used.
                    If nomesport.Length = 0 Then nomesport = listasports.Item(i - 1).eventType.name

                    Dim NuovoSport As New ToolStripMenuItem
                    NuovoSport.Text = nomesport
                    NuovoSport.Image = getImageBySportId(id)
                    NuovoSport.Tag = id
                    Dim d2 As EventHandler = AddressOf SportFiltroClick
                    AddHandler NuovoSport.Click, d2
                    TSDD_Sport.DropDownItems.Add(NuovoSport)
                End If

            Next
            ' The drop-down starts out showing the first entry, which is the "all" item, matching
            ' the initial empty m_idsportfiltro.
            If TSDD_Sport.DropDownItems.Count > 0 Then
                TSDD_Sport.Image = TSDD_Sport.DropDownItems(0).Image
                TSDD_Sport.Text = TSDD_Sport.DropDownItems(0).Text
                TSDD_Sport.Visible = True
            Else

                TSDD_Sport.Visible = False
            End If

        Catch ex As Exception
            ErrHandler(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub SportFiltroClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' sender is typed Object, so Tag, Image and Text are read through late binding from
            ' the clicked ToolStripMenuItem.
            m_idsportfiltro = sender.tag
            TSDD_Sport.Image = sender.image
            TSDD_Sport.Tag = sender.tag
            TSDD_Sport.Text = sender.text
            ' The filter id and the drop-down's caption are set before this call.
            AggiornaListaSegnali()
        Catch ex As Exception
            ErrHandler(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub


    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        ' Both tool strips get a clBTRender renderer after the base OnLoad has run.
        ToolStrip1.Renderer = New clBTRender
        ToolStrip2.Renderer = New clBTRender
    End Sub

    ''' <summary>
    ''' Holds 21 SortOrder entries, each starting as SortOrder.None.
    ''' </summary>
    Dim ordinamento_LVSegnali() As SortOrder = Enumerable.Repeat(SortOrder.None, 21).ToArray
    Dim font9Bold As New Font("Segoe UI", 9, FontStyle.Bold, GraphicsUnit.Point)

    ''' <summary>
    ''' Whole rows keep default drawing. lvSegnali's cells are then painted by
    ''' lvSegnali_DrawSubItem; lvFonti has no sub-item handler in this class.
    ''' </summary>
    Private Sub lvSegnali_DrawItem(sender As Object, e As DrawListViewItemEventArgs) Handles lvSegnali.DrawItem, lvFonti.DrawItem
        ' 	Occurs when an owner-drawn ListView is redrawn. 
        e.DrawDefault = True
    End Sub

    Private Sub lvSegnali_DrawSubItem(sender As Object, e As DrawListViewSubItemEventArgs) Handles lvSegnali.DrawSubItem

        ''Occurs when an owner-drawn ListView is redrawn.
        Try
            ' The selection highlight is painted only when the row is selected and the list has
            ' focus; otherwise the normal background is drawn.
            If e.ColumnIndex = 3 Then
                'Sport Icon
                If e.Item.Selected And sender.Focused Then
                    e.Graphics.FillRectangle(BRUSHSYSTEMHIGHLIGHT, e.Bounds)
                Else
                    e.DrawBackground()
                End If

                Dim icona1 As Image = getImageBySportId(e.SubItem.Tag)
                If icona1 IsNot Nothing Then
                    ' The icon is COL_MAXPRICE square and centred horizontally. For example, a
                    ' 40-pixel cell with COL_MAXPRICE 16 puts it at X + 12.
                    e.Graphics.DrawImage(icona1, e.Bounds.X + CInt((e.Bounds.Width - COL_MAXPRICE) / 2), e.Bounds.Y, COL_MAXPRICE, COL_MAXPRICE)
                End If

                If GLOB_ISTEMASCURO Then
                    e.Graphics.DrawRectangle(temaSelezionato.pennaGriglia, e.Bounds)
                End If

            ElseIf e.ColumnIndex = 8 Then
                'azioni aperte
                Dim BrushSoldi As Brush = New SolidBrush(e.SubItem.ForeColor)
                ' When selected, the custom brush is disposed and replaced with the shared
                ' Brushes.White. The check at 177 keeps that shared brush from ever being
                ' disposed.
                If e.Item.Selected And sender.Focused Then
                    e.Graphics.FillRectangle(BRUSHSYSTEMHIGHLIGHT, e.Bounds)
                    BrushSoldi.Dispose()
                    BrushSoldi = Brushes.White
                Else
                    e.DrawBackground()
                End If

                ' The Tag is used as the key into frmMain.ImlFlags, and the flag is drawn at the
                ' left edge of the cell.
                If e.SubItem.Tag IsNot Nothing AndAlso e.SubItem.Tag.Length > 0 Then
                    Dim icona1 As Image = My.Forms.frmMain.ImlFlags.Images.Item(e.SubItem.Tag)
                    If icona1 IsNot Nothing Then
                        e.Graphics.DrawImage(icona1, e.Bounds.X, e.Bounds.Y, COL_MAXPRICE, COL_MAXPRICE)
                    End If
                End If

                Dim txtratingRect As Rectangle = e.Bounds
                ' The text rectangle is moved right and narrowed by COL_BETID so the text starts
                ' after the flag image.
                txtratingRect.X += COL_BETID
                txtratingRect.Width -= COL_BETID
                e.Graphics.DrawString(e.SubItem.Text, sender.font, BrushSoldi, txtratingRect, GLOB_sf_centrosx)
                If BrushSoldi IsNot Brushes.White Then BrushSoldi.Dispose()

                If GLOB_ISTEMASCURO Then
                    e.Graphics.DrawRectangle(temaSelezionato.pennaGriglia, e.Bounds)
                End If

            ElseIf e.ColumnIndex = COL_BETTYPE Then

                ' This column always draws the plain background, even for a selected row, and
                ' centres its bold text.
                e.DrawBackground()
                Using BrushTipo As New SolidBrush(e.SubItem.ForeColor)
                    e.Graphics.DrawString(e.SubItem.Text, font9Bold, BrushTipo, e.Bounds, GLOB_sf_centrato)
                End Using

                If GLOB_ISTEMASCURO Then
                    e.Graphics.DrawRectangle(temaSelezionato.pennaGriglia, e.Bounds)
                End If

            ElseIf e.ColumnIndex = COL_SELECTIONNAME Then
                'Nome Runner e Data evento
                Dim BrushTitolo As Brush = New SolidBrush(e.SubItem.ForeColor)
                If e.Item.Selected And sender.Focused Then
                    e.Graphics.FillRectangle(BRUSHSYSTEMHIGHLIGHT, e.Bounds)
                    BrushTitolo.Dispose()
                    BrushTitolo = Brushes.White
                Else
                    e.DrawBackground()
                End If

                e.Graphics.DrawString(e.SubItem.Text, font9Bold, BrushTitolo, e.Bounds, GLOB_sf_centrosx)
                If BrushTitolo IsNot Brushes.White Then BrushTitolo.Dispose()

                If GLOB_ISTEMASCURO Then
                    e.Graphics.DrawRectangle(temaSelezionato.pennaGriglia, e.Bounds)
                End If

            Else
                ' All other columns are drawn by the shared helper with fixed option flags.
                lv_DrawSubItemCustom(sender, e, True, False, 0, True, False, False)

            End If

        Catch ex As Exception
            ErrHandler(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub
End Class
