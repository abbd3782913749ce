Imports System.ComponentModel
Imports System.IO
Imports ScottPlot
Imports ScottPlot.Plottable

Public Class frmTT
    ''' <summary>
    ''' Public flag meant to hold whether the form was topmost; nothing in this class reads or
    ''' writes it.
    ''' </summary>
    Public eratopmost As Boolean '   serve x ricordare lo status topmost della maschera
    ''' <summary>
    ''' Raised by ApriFileTabella and TSB_Nuovo_Click while they load the three up-downs from the
    ''' table, so one ValueChanged does not rebuild the view while the other two still hold old
    ''' values. RicalcolaTabella copies all three up-downs back into the table, so an early rebuild
    ''' would overwrite the loaded percentages.
    ''' </summary>
    Private noricalcolo As Boolean  '   serve x dire al ricalcolo di NON avvenire al change dei valori dei tre up-down
    ''' <summary>
    ''' The table being shown. RicalcolaTabella reads its days and writes the three settings into
    ''' it, and TTSalva serializes it as a whole.
    ''' </summary>
    Private m_TabellaTrader As clTT
    Private m_nomefile As String = ""
    ''' <summary>
    ''' Row index whose sessions cell (column 1) is under the mouse, or -1 for none.
    ''' ListTT_DrawSubItem reads it to draw the hot or pressed button, and RicalcolaTabella,
    ''' MouseMove and MouseLeave reset it.
    ''' </summary>
    Private rigaselezionata As Integer = -1
    ''' <summary>
    ''' True when nothing is left to save. TTApri, TSB_Nuovo_Click and the Closing handler check it
    ''' before discarding the table, and the Save button is enabled only while it is False.
    ''' </summary>
    Private m_salvato As Boolean
    ''' <summary>
    ''' Created on the first rebuild that has days. After that the same plottables are updated in
    ''' place, so the plot never holds two copies of a series.
    ''' </summary>
    Private scplotCassaAtt As ScatterPlot
    Private scplotCassaTgt As ScatterPlot
    ''' <summary>
    ''' Donut chart on FormsPlot2. Like the scatter plots, it is created once and then only has its
    ''' values replaced.
    ''' </summary>
    Private pie As ScottPlot.Plottable.PiePlot
    ''' <summary>
    ''' X values for both scatter series: one OLE Automation date per day, in the same order as
    ''' giorniTT and as the two cash arrays.
    ''' </summary>
    Private AO_date() As Double
    ''' <summary>
    ''' Counts entries into the save dialog during this session. It numbers the suggested file name,
    ''' so the first new table saved is offered the name with 1.
    ''' </summary>
    Private newfilescount As Integer = 0

    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        ' titolo
        Me.Text = My.Resources.RisorseBT.TT_Nome_Funz & " - " & My.Resources.RisorseBT.File_non_salvato

        ' aggiunge doublebuffered a listview
        ListTT.GetType().GetProperty("DoubleBuffered", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic).SetValue(ListTT, True, Nothing)

        ' elimina il popup menu dei grafici
        RemoveHandler FormsPlot1.RightClicked, AddressOf FormsPlot1.DefaultRightClickEvent
        ' Dropping the default right-click handlers takes away the plots' built-in context menu.
        RemoveHandler FormsPlot2.RightClicked, AddressOf FormsPlot2.DefaultRightClickEvent

        ' loads images
        TSB_Salva.Image = My.Resources.RisorseBT._16_save
        ' Toolbar icons that do not depend on the theme are set here. The ones that do are chosen
        ' at the end of the constructor.
        TSB_Apri.Image = My.Resources.RisorseBT._16_open
        TSB_SalvaConNome.Image = My.Resources.RisorseBT._16_save_as

        ' TAB 2 GRAFICI
        FormsPlot2.Configuration.Pan = False

        ' FormsPlot1 shows cash over time, so its X axis is formatted as dates in day/month/year
        ' form.
        FormsPlot1.Plot.Style(Style.Blue1)
        FormsPlot1.Plot.XAxis.DateTimeFormat(True)
        FormsPlot1.Plot.XAxis.TickLabelFormat("dd/MM/yy", True)
        ' Watermark made of the current year, a non-breaking space and the application name. The
        ' alignment passed here is replaced by LowerLeft a few lines below.
        Dim ann1 As Annotation = FormsPlot1.Plot.AddAnnotation("© " & Now.Year.ToString & ChrW(160) & GLOB_APPNAME, Alignment.UpperLeft)
        ann1.MarginX = 0
        ann1.MarginY = 0
        ann1.Alignment = Alignment.LowerLeft
        ann1.BackgroundColor = Color.Transparent
        ann1.Font.Size = 9
        ann1.Font.Color = Color.White
        ann1.Border = False

        ' Same watermark on the pie chart, but drawn black on white to match that chart's light
        ' style.
        Dim ann2 As Annotation = FormsPlot2.Plot.AddAnnotation("© " & Now.Year.ToString & ChrW(160) & GLOB_APPNAME, Alignment.UpperLeft)
        ann2.MarginX = 0
        ann2.MarginY = 0
        ann2.Alignment = Alignment.LowerLeft
        ann2.BackgroundColor = Color.White
        ann2.Font.Size = 9
        ann2.Font.Color = Color.Black
        ann2.Border = False
        ' The legend names the two cash series added later by RicalcolaTabella. It sits top-left
        ' on a dark blue fill.
        Dim l As ScottPlot.Renderable.Legend = FormsPlot1.Plot.Legend(False, Alignment.LowerCenter)
        l.Location = Alignment.UpperLeft
        l.FillColor = Color.FromArgb(0, 0, 70)
        l.FontColor = Color.WhiteSmoke
        l.IsVisible = True
        l.AntiAlias = True

        ' carica l'ultimo file usato
        m_salvato = True

        Dim v As String
        ' The path comes from the INI key that the Closing handler writes. An empty value, a
        ' missing file, an unreadable file or a currency mismatch all leave lett False.
        v = leggiChiaveINI("TabellaTrader", "lastFile", "")
        Dim lett As Boolean = False
        If v.Length > 0 Then
            If System.IO.File.Exists(v) Then
                lett = ApriFileTabella(v)
            End If
        End If
        ' m_salvato was set True just above, so the click runs TSB_Nuovo_Click without the
        ' unsaved-changes question.
        If Not lett Then
            ' nuovo file
            TSB_Nuovo.PerformClick()
            ' No row can be selected yet, so deleting starts disabled. ListTT_SelectedIndexChanged
            ' turns it back on.
            TSB_EliminaGiorno.Enabled = False
        End If

        ' copia negli appunti
        TSB_Copy.Image = My.Resources.RisorseBT._16_copy

        ' imposta i colori
        If GLOB_ISTEMASCURO Then
            ' In the dark theme the icons are inverted to white, and the list's grid lines are
            ' dropped because DrawSubItem outlines the custom cells with the theme pen.
            UseImmersiveDarkMode(Me.Handle, True)
            ApplicaSchemaColori(Me, Me.Controls)
            ' load images (white)
            Me.TSB_OnTop.Image = InvertImageColors(My.Resources.RisorseBT._16_topmost)
            Me.TSB_EliminaGiorno.Image = InvertImageColors(My.Resources.RisorseBT._16_trash)
            Me.TSDD_SelectAll.Image = InvertImageColors(My.Resources.RisorseBT._16_selectall)
            ' gridlines
            ListTT.GridLines = False
        Else
            ' load images (black)
            Me.TSB_EliminaGiorno.Image = My.Resources.RisorseBT._16_trash
            Me.TSB_OnTop.Image = My.Resources.RisorseBT._16_topmost
            Me.TSDD_SelectAll.Image = My.Resources.RisorseBT._16_selectall
        End If

    End Sub

    ''' <summary>
    ''' One handler serves all three up-downs. Any change rebuilds the whole table unless a caller
    ''' is loading values under noricalcolo.
    ''' </summary>
    Private Sub NUP_ValueChanged(sender As Object) Handles NUP_CassaIni.ValueChanged, NUP_ImportoPerc.ValueChanged, NUP_TargetPerc.ValueChanged
        If Not noricalcolo Then RicalcolaTabella()
    End Sub

    ''' <summary>
    ''' Rebuilds the list, the statistics labels and both charts from m_TabellaTrader and the
    ''' up-downs. Days are walked in stored order. The target cash compounds by the target
    ''' percentage each day, and the actual cash adds each day's session total plus its deposit or
    ''' withdrawal. Example: start 1000, target 2%, stake 5%, day 1 sessions +30. Required 20,
    ''' target 1020, actual 1030, next stake 51.50, return 3.00 %, margin -10 so reached, gap +10.
    ''' </summary>
    Private Sub RicalcolaTabella()
        Dim profMax As Decimal = 0
        Dim profMaxDate As New Date
        Dim perdMax As Decimal = 0
        Dim perdMaxDate As New Date
        Dim vintiNum As Integer = 0
        Dim perdNum As Integer = 0
        Dim rendGiorniPrec As Decimal
        ' The rows are being rebuilt, so any hover index from the old rows no longer applies.
        rigaselezionata = -1

        ' Cleared before the null check, so a missing table still leaves an empty list.
        ListTT.Items.Clear()

        If Not m_TabellaTrader Is Nothing Then
            ' riporta i settaggi iniziali
            Dim cassainiziale As Decimal = NUP_CassaIni.Value
            ' The up-downs hold percentages and the math uses fractions: 2 becomes 0.02.
            Dim targetPerc As Decimal = NUP_TargetPerc.Value / 100
            Dim importoPerc As Decimal = NUP_ImportoPerc.Value / 100
            Dim ImprovCass As Decimal = 0

            ' Writing the current settings into the table here is what lets a later save keep
            ' them.
            m_TabellaTrader.cassaini = cassainiziale
            m_TabellaTrader.targetperc = targetPerc
            m_TabellaTrader.importoperc = importoPerc

            Dim CassaAtt As Decimal = cassainiziale '   cassattuale al primo giorno è uguale alla cassainiziale
            Dim CassaTgt As Decimal = cassainiziale


            ' definisce i dati x i plottable
            Dim PosiCassaAtt() As Double = Nothing
            Dim PosiCassaTarget() As Double = Nothing
            ' The arrays are sized only when there are days. With none they stay Nothing, but the
            ' loop below never runs and the chart branch is skipped.
            If m_TabellaTrader.giorniTT.Count > 0 Then
                ReDim PosiCassaAtt(m_TabellaTrader.giorniTT.Count - 1)
                ReDim PosiCassaTarget(m_TabellaTrader.giorniTT.Count - 1)
            End If

            ' index is shared by the list row, the two cash arrays and AO_date, so all of them
            ' stay aligned by day.
            Dim index As Integer = -1

            For Each g As clgiornoTT In m_TabellaTrader.giorniTT
                Dim itm As ListViewItem

                index = index + 1

                itm = ListTT.Items.Add(g.data.ToString("d"))
                ' The Tag carries the day id. EditSessione and TSB_EliminaGiorno_Click use it to
                ' find the clgiornoTT behind a row.
                itm.Tag = g.id
                ' Needed so the bold font and today's back colour set on single cells are not
                ' overridden by the item style.
                itm.UseItemStyleForSubItems = False
                ' sessioni
                itm.SubItems.Add(g.sessioni.Count.ToString)

                ' calcola la progressione target cassa
                Dim Rendimento As Decimal = targetPerc * CassaTgt  ' guadagno in percentuale sulla cassa al giorno prima 
                CassaTgt = CassaTgt * (1 + targetPerc)  ' cassa aggiornata da aggiungere alla forecast
                PosiCassaTarget(index) = CassaTgt

                ' somma gli importi (vinto / perso)
                Dim guadagnoperd As Decimal = 0
                ' A day with no sessions sums to 0.
                For Each s As clSessioneTT In g.sessioni
                    guadagnoperd = guadagnoperd + s.importo
                Next
                ' conteggio giorni positivi
                If guadagnoperd > 0 Then
                    vintiNum += 1
                End If
                ' conteggio giorni negativi
                If guadagnoperd < 0 Then
                    perdNum += 1
                End If

                ' aggiornamento più alta vincita
                If guadagnoperd > profMax Then
                    profMax = guadagnoperd
                    profMaxDate = g.data
                End If
                ' aggiornamento più alta perdita
                If guadagnoperd < perdMax Then
                    perdMax = guadagnoperd
                    perdMaxDate = g.data
                End If

                ' calcola la progressione reale cassa
                rendGiorniPrec = CassaAtt
                ' Deposits and withdrawals move the actual cash but are not part of the day's gain
                ' or of the win/loss counts.
                CassaAtt = CassaAtt + (guadagnoperd + g.deposito_prelievo)
                PosiCassaAtt(index) = CassaAtt


                ' calcola importo  x prossima sessione
                Dim importo As Decimal = CassaAtt * importoPerc


                ' colonne
                ' target
                itm.SubItems.Add(CassaTgt.ToString("C2", BTNUMBERFORMAT))
                ' importo sessioni
                itm.SubItems.Add(importo.ToString("C2", BTNUMBERFORMAT))
                ' profitto richiesto
                itm.SubItems.Add(Rendimento.ToString("C2", BTNUMBERFORMAT))
                ' guadagno
                itm.SubItems.Add(guadagnoperd.ToString("C2", BTNUMBERFORMAT))
                ' cassa reale
                itm.SubItems.Add(CassaAtt.ToString("C2", BTNUMBERFORMAT))
                ' Only today's real-cash cell turns bold. Dates are stored without a time, so they
                ' compare equal to today's DateSerial.
                If g.data = DateSerial(Now.Year, Now.Month, Now.Day) Then
                    itm.SubItems(itm.SubItems.Count - 1).Font = New Font(itm.SubItems(itm.SubItems.Count - 1).Font, FontStyle.Bold)
                End If
                ' rendimento
                Dim rend As Decimal
                ' A zero or negative base would make the percentage meaningless or divide by zero,
                ' so it shows 0 instead.
                If rendGiorniPrec > 0 Then
                    rend = (guadagnoperd / rendGiorniPrec) * 100
                Else
                    rend = 0
                End If
                ' The " %" suffix is stripped again in ListTT_DrawSubItem before the text is
                ' parsed to choose a colour.
                itm.SubItems.Add(FormatNumber(rend, 2) & " %")
                ' marghine su target
                Dim margine As Decimal = Rendimento - guadagnoperd
                ' A positive margin means the gain fell short of the required profit. Zero or
                ' below counts as reached.
                If margine > 0 Then
                    itm.SubItems.Add(String.Format(My.Resources.RisorseBT.TT_Ancora, margine.ToString("C2", BTNUMBERFORMAT)))
                Else
                    itm.SubItems.Add(My.Resources.RisorseBT.TT_Raggiunto)
                End If
                ' progressivo scarto
                Dim progdiff As Decimal = CassaAtt - CassaTgt
                ' Running difference between actual and target cash: 1030 - 1020 = +10 after day 1
                ' of the example.
                itm.SubItems.Add(progdiff.ToString("C2", BTNUMBERFORMAT))
                ' deposito o prelievo
                itm.SubItems.Add(g.deposito_prelievo.ToString("C2", BTNUMBERFORMAT))
                ' Net deposits are summed so they can be taken out of the overall return below.
                ImprovCass = ImprovCass + g.deposito_prelievo

                ' stabilisce il colore x eventuale giorno corrente
                If DateSerial(g.data.Year, g.data.Month, g.data.Day) = DateSerial(Now.Year, Now.Month, Now.Day) Then
                    Dim cGG As Color
                    If GLOB_ISTEMASCURO Then
                        cGG = Color.DarkBlue
                    Else
                        cGG = Color.Lavender
                    End If
                    ' riga
                    itm.BackColor = cGG
                    ' colonne
                    For ic = 1 To itm.SubItems.Count - 1
                        itm.SubItems(ic).BackColor = cGG
                    Next
                End If
            Next

            ' inserite le variazioni x cassa iniziale
            If cassainiziale > 0 Then
                ' aggiorna la cassa attuale
                lblRendAtt.Text = (CassaAtt - cassainiziale - ImprovCass).ToString("C2", BTNUMBERFORMAT)
                ' Return excludes deposits. With start 1000, final cash 1100 and deposits 50, it
                ' shows 50 and 5.00%. The division is guarded by the cassainiziale > 0 test.
                lblRendAttPerc.Text = FormatNumber(((CassaAtt - cassainiziale - ImprovCass) / cassainiziale) * 100, 2) & "%"
                lblRendAtt.ForeColor = getColorFromDecimal(CassaAtt - cassainiziale - ImprovCass, False)
                lblRendAttPerc.ForeColor = lblRendAtt.ForeColor
            Else
                lblRendAtt.Text = "-"
                lblRendAttPerc.Text = "-"
            End If
            lbltotdepositiprel.Text = ImprovCass.ToString("C2", BTNUMBERFORMAT)

            ' GRAFICO cassa attuale e cassa target
            If m_TabellaTrader.giorniTT.Count > 0 Then
                ' Dates are rebuilt on every pass so they stay as long as the cash arrays after
                ' days are added or removed.
                ReDim AO_date(m_TabellaTrader.giorniTT.Count - 1)
                For dateindex = 0 To m_TabellaTrader.giorniTT.Count - 1
                    AO_date(dateindex) = m_TabellaTrader.giorniTT(dateindex).data.ToOADate
                Next
                ' The first pass with data creates both series. Later passes only swap in the new
                ' arrays, which must all have the same length.
                If scplotCassaAtt Is Nothing Then
                    ' not created yet - add and initialize it
                    scplotCassaAtt = FormsPlot1.Plot.AddScatter(AO_date, PosiCassaAtt, Color.LightGreen, 2, 0, MarkerShape.filledCircle, LineStyle.Solid, My.Resources.RisorseBT.TT_Cassa_Attuale)
                    ' Tells ScottPlot to leave a gap at any NaN value rather than join across it.
                    scplotCassaAtt.OnNaN = Plottable.ScatterPlot.NanBehavior.Gap
                    scplotCassaTgt = FormsPlot1.Plot.AddScatter(AO_date, PosiCassaTarget, Color.LightBlue, 2, 0, MarkerShape.filledCircle, LineStyle.Solid, My.Resources.RisorseBT.TT_Cassa_Target)
                    scplotCassaTgt.OnNaN = Plottable.ScatterPlot.NanBehavior.Gap
                Else
                    ' already created - only update its current data
                    scplotCassaAtt.Update(AO_date, PosiCassaAtt)
                    scplotCassaTgt.Update(AO_date, PosiCassaTarget)
                End If
                ' Rescales the axes to the new data before redrawing.
                FormsPlot1.Plot.AxisAuto()
                FormsPlot1.Refresh()
                FormsPlot1.Visible = True
            Else
                ' With no days the chart is hidden, and the series keep whatever data they had
                ' until the next update.
                FormsPlot1.Visible = False
            End If

            ' inserite le statistiche
            If m_TabellaTrader.giorniTT.Count > 0 Then
                TSSL_GiorniElencati.Text = String.Format(My.Resources.RisorseBT.TT_Stat, ListTT.Items.Count.ToString)
                lblPositive.Text = String.Format(My.Resources.RisorseBT.TT_Stat_Positive, vintiNum.ToString)
                lblNegative.Text = String.Format(My.Resources.RisorseBT.TT_Stat_Negative, perdNum.ToString)
                ' An unassigned Date equals Nothing, the minimum date, so this test is true only
                ' if some day had a strictly positive total.
                If profMaxDate > Nothing Then
                    lblMigliorProfitto.Text = String.Format(My.Resources.RisorseBT.TT_Stat_Migliore, profMaxDate.ToString("d"), profMax.ToString("C2", BTNUMBERFORMAT))
                    lblMigliorProfitto.Visible = True
                Else
                    lblMigliorProfitto.Text = ""
                    lblMigliorProfitto.Visible = False
                End If
                If perdMaxDate > Nothing Then
                    lblPeggiorPerdita.Text = String.Format(My.Resources.RisorseBT.TT_Stat_Peggiore, perdMaxDate.ToString("d"), perdMax.ToString("C2", BTNUMBERFORMAT))
                    lblPeggiorPerdita.Visible = True
                Else
                    lblPeggiorPerdita.Text = ""
                    lblPeggiorPerdita.Visible = False
                End If

                ' GRAFICO torta vittorie / sconfitte / pareggi
                Dim ValoriPie As Double() = New Double(2) {}
                ValoriPie(0) = vintiNum
                ValoriPie(1) = perdNum
                ValoriPie(2) = m_TabellaTrader.giorniTT.Count - vintiNum - perdNum

                ' The legend is turned on only when the pie is first created. Later passes replace
                ' just the values.
                If pie Is Nothing Then
                    pie = FormsPlot2.Plot.AddPie(ValoriPie, True)
                    FormsPlot2.Plot.Legend(True, Alignment.LowerCenter)
                Else
                    pie.Values = ValoriPie
                End If
                pie.DonutSize = 0.5
                pie.DonutLabel = m_TabellaTrader.giorniTT.Count.ToString & vbCrLf & My.Resources.RisorseBT.Giorni
                pie.CenterFont.Size = 20
                pie.SliceFont.Size = 16
                pie.OutlineSize = 0
                pie.SliceFillColors = {Color.ForestGreen, Color.Red, Color.LightSlateGray}
                pie.Explode = True
                ' Each label shows its share of all days, for example 3 positive of 4 days gives
                ' 75.00 %. The count is above zero in this branch, so the division is defined.
                pie.SliceLabels = {My.Resources.RisorseBT.TT_Chart_Positive & " " & FormatNumber((vintiNum / m_TabellaTrader.giorniTT.Count) * 100, 2) & " %", My.Resources.RisorseBT.TT_Chart_Negative & " " & FormatNumber((perdNum / m_TabellaTrader.giorniTT.Count) * 100, 2) & " %", My.Resources.RisorseBT.TT_Chart_Neutre & " " & FormatNumber(((m_TabellaTrader.giorniTT.Count - vintiNum - perdNum) / m_TabellaTrader.giorniTT.Count) * 100, 2) & " %"}
                pie.SliceLabelColors = {Color.White, Color.White, Color.White}
                pie.ShowPercentages = False
                pie.ShowValues = False

                FormsPlot2.Refresh()
                FormsPlot2.Visible = True

                ' modifica la variabile che indicea che le tabella non è stata salvata
                m_salvato = False
                ' Any rebuild with days marks the table as changed. ApriFileTabella and
                ' TSB_Nuovo_Click set m_salvato back to True after calling this.
                TSB_Salva.Enabled = Not m_salvato

            Else
                ' nasconde al grafico
                FormsPlot2.Visible = False
                lblPeggiorPerdita.Visible = False
                lblMigliorProfitto.Visible = False
                lblNegative.Text = ""
                ' With no data the positive label is reused for the no-data message.
                lblPositive.Text = My.Resources.RisorseBT.TT_Chart_No_Dati
            End If

        End If

    End Sub

    Private Sub ListTT_DrawColumnHeader(sender As Object, e As DrawListViewColumnHeaderEventArgs) Handles ListTT.DrawColumnHeader
        ' The column's display index is passed along so header drawing follows the columns' visual
        ' order.
        BT_LV_DrawColumnHeader(sender, e, sender.Columns(e.ColumnIndex).DisplayIndex)
    End Sub

    Private Sub ListTT_DrawItem(sender As Object, e As DrawListViewItemEventArgs) Handles ListTT.DrawItem
        ' The item itself is drawn by the control. The individual cells are painted in
        ' ListTT_DrawSubItem.
        e.DrawDefault = True
    End Sub

    Private Sub ListTT_DrawSubItem(sender As Object, e As DrawListViewSubItemEventArgs) Handles ListTT.DrawSubItem
        ' http://msdn.microsoft.com/en-us/library/system.windows.forms.listview.drawsubitem(v=vs.110).aspx
        If e.ItemIndex >= 0 Then
            ' The sessions cell is drawn as a push button: pressed while hovered with the left
            ' button down, hot while hovered, and normal otherwise.
            If e.ColumnIndex = 1 Then
                If rigaselezionata = e.ItemIndex Then
                    If Control.MouseButtons.HasFlag(Windows.Forms.MouseButtons.Left) Then
                        ButtonRenderer.DrawButton(e.Graphics, e.Bounds, Windows.Forms.VisualStyles.PushButtonState.Pressed)
                        e.Graphics.DrawString(e.SubItem.Text, ListTT.Font, Brushes.White, e.Bounds, GLOB_sf_centrato)
                    Else
                        ButtonRenderer.DrawButton(e.Graphics, e.Bounds, Windows.Forms.VisualStyles.PushButtonState.Hot)
                        e.Graphics.DrawString(e.SubItem.Text, ListTT.Font, Brushes.Blue, e.Bounds, GLOB_sf_centrato)
                    End If
                Else
                    ButtonRenderer.DrawButton(e.Graphics, e.Bounds, Windows.Forms.VisualStyles.PushButtonState.Normal)
                    e.Graphics.DrawString(e.SubItem.Text, ListTT.Font, Brushes.Black, e.Bounds, GLOB_sf_centrato)
                End If
                ' gestione temi scuro/chiaro
                If GLOB_ISTEMASCURO Then
                    e.Graphics.DrawRectangle(temaSelezionato.pennaGriglia, e.Bounds)
                End If
            ElseIf e.ColumnIndex = 5 Or e.ColumnIndex = 7 Or e.ColumnIndex = 9 Or e.ColumnIndex = 10 Then
                e.DrawBackground()
                e.DrawFocusRectangle(e.Bounds)
                Using fnt As New Font(e.SubItem.Font, FontStyle.Bold)
                    e.Graphics.DrawString(e.SubItem.Text, fnt, getBrushFromDecimal(ValoreDecDaTXT(e.SubItem.Text.Replace(" %", "")), False), e.Bounds, GLOB_sf_centrodx)
                End Using
                ' gestione temi scuro/chiaro
                If GLOB_ISTEMASCURO Then
                    e.Graphics.DrawRectangle(temaSelezionato.pennaGriglia, e.Bounds)
                End If
            Else
                ' Every other cell goes through the shared custom drawing helper.
                lv_DrawSubItemCustom(sender, e, False, False, 0, False, False, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The invalidate redraws the whole list so the sessions button switches to its pressed look at
    ''' once.
    ''' </summary>
    Private Sub ListTT_MouseDown(sender As Object, e As MouseEventArgs) Handles ListTT.MouseDown
        ' al click di un dropdown esegue una ridisegnazione codata di tutta la listview
        sender.invalidate()
    End Sub


    ''' <summary>
    ''' Opens the sessions dialog for the day with this id. On OK it replaces the day's note,
    ''' sessions and deposit with the dialog's contents and rebuilds. If several days share the id,
    ''' the last one found is edited, and an unknown id does nothing.
    ''' </summary>
    Private Sub EditSessione(idsessione As Long)
        ' edita la cella sessione
        Dim tmpgiornoTT As clgiornoTT = Nothing
        For Each g As clgiornoTT In m_TabellaTrader.giorniTT
            If g.id = idsessione Then
                tmpgiornoTT = g
            End If
        Next

        If Not tmpgiornoTT Is Nothing Then
            ' Topmost windows are lowered while the modal dialog is open and restored afterwards
            ' by ReTopMostAll.
            UnTopMostAll()
            Dim newsess As New frmTTSessioni
            ' Session rows in the dialog are numbered from 1 in stored order.
            Dim index = 0
            newsess.data = tmpgiornoTT.data
            newsess.txtNota.Text = tmpgiornoTT.nota
            newsess.Text = String.Format(My.Resources.RisorseBT.TT_Sessioni_Del_Giorno, tmpgiornoTT.data.ToString("d"))
            newsess.NUP_Dep_Prel.Value = tmpgiornoTT.deposito_prelievo
            For Each s As clSessioneTT In tmpgiornoTT.sessioni
                index = index + 1
                Dim item As ListViewItem = newsess.lvSessioni.Items.Add(index.ToString)
                item.UseItemStyleForSubItems = False
                item.SubItems.Add("")
                ' The amount is shown as formatted currency, coloured by sign. It is parsed back
                ' from this text on OK.
                SetLVSubItem(item.SubItems(1), s.importo.ToString("C2", BTNUMBERFORMAT), Nothing, getColorFromDecimal(s.importo, False), True)
                item.SubItems.Add(s.nota)
            Next
            newsess.AggStatus()
            newsess.ShowDialog()
            If newsess.DialogResult = Windows.Forms.DialogResult.OK Then
                ' modifica i dati

                ' rimuove le sessioni della tabella
                tmpgiornoTT.nota = newsess.txtNota.Text
                ' The session list is rebuilt wholesale from the dialog rows, so their order and
                ' count replace the old ones entirely.
                tmpgiornoTT.sessioni.Clear()
                For Each li As ListViewItem In newsess.lvSessioni.Items
                    Dim news As New clSessioneTT
                    ' Column 1 holds currency text, so ValoreDecDaTXT turns it back into a
                    ' Decimal.
                    news.importo = ValoreDecDaTXT(li.SubItems(1).Text)
                    news.nota = li.SubItems(2).Text
                    tmpgiornoTT.sessioni.Add(news)
                Next

                tmpgiornoTT.deposito_prelievo = newsess.NUP_Dep_Prel.Value
                RicalcolaTabella()

                ' modifica la variabile che indicea che le tabella non è stata salvata
                m_salvato = False
                TSB_Salva.Enabled = Not m_salvato
            End If
            ' The dialog is closed and disposed whatever its result was.
            newsess.Close()
            newsess.Dispose()
            ReTopMostAll(Me)
        End If
    End Sub

    Private Sub ListTT_MouseLeave(sender As Object, e As EventArgs) Handles ListTT.MouseLeave
        ' Leaving the list clears the hover so no button is left drawn hot.
        rigaselezionata = -1
        sender.invalidate()
    End Sub

    ''' <summary>
    ''' Tracks which row's sessions cell is under the mouse. It repaints only when that row changes,
    ''' not on every mouse move.
    ''' </summary>
    Private Sub ListTT_MouseMove(sender As Object, e As MouseEventArgs) Handles ListTT.MouseMove
        Dim sh As ListViewHitTestInfo = ListTT.HitTest(e.X, e.Y)
        Dim ridisegno As Boolean
        If sh.Item Is Nothing Then
            If rigaselezionata <> -1 Then
                rigaselezionata = -1
                ridisegno = True
            End If
        Else
            ' Only the sessions column (sub-item 1) counts as a hover. Any other cell clears it.
            If sh.Item.Index > -1 AndAlso sh.SubItem Is sh.Item.SubItems(1) Then
                If rigaselezionata <> sh.Item.Index Then
                    rigaselezionata = sh.Item.Index
                    ridisegno = True
                End If
            Else
                If rigaselezionata <> -1 Then
                    rigaselezionata = -1
                    ridisegno = True
                End If
            End If
        End If

        If ridisegno Then
            sender.invalidate()
        End If
    End Sub

    Private Sub TSB_Apri_Click(sender As Object, e As EventArgs) Handles TSB_Apri.Click
        TTApri()
    End Sub

    ''' <summary>
    ''' The folder for these tables is used as the start folder when it exists, otherwise the shared
    ''' files folder.
    ''' </summary>
    Private Sub TTApri()
        ' apre una tabella
        If Directory.Exists(GLOBAL_cartellafilescomuni & GLOB_Cartella_TT_FOLDER_NAME) Then
            OpenFileDialog1.InitialDirectory = GLOBAL_cartellafilescomuni & GLOB_Cartella_TT_FOLDER_NAME
        Else
            OpenFileDialog1.InitialDirectory = GLOBAL_cartellafilescomuni
        End If
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = My.Resources.RisorseBT.File_Tabella_Trader
        OpenFileDialog1.DefaultExt = "tat"
        ' Short-circuit order: a saved table skips the question, a Cancel answer stops before the
        ' dialog opens, and only then is a file asked for.
        If (m_salvato OrElse ShowBT_MSGBOX(Me, My.Resources.RisorseBT.TT_Non_Salvata, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 400, 200, False, "") <> vbCancel) AndAlso OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim filename As String = OpenFileDialog1.FileName
            If filename.Length > 0 Then
                If System.IO.File.Exists(filename) Then
                    ApriFileTabella(filename)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the file deserializes and its currency is empty or matches the
    ''' account currency. On False the current table and file name are left as they were.
    ''' </summary>
    Private Function ApriFileTabella(filename As String) As Boolean
        Dim tw As clTT
        tw = TTLeggiDaFile(filename)
        If Not tw Is Nothing Then
            If tw.valuta <> "" And tw.valuta <> ACCOUNTCURRENCY Then
                ShowBT_MSGBOX(Me, My.Resources.RisorseBT.TT_Valuta_Incompatibile, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                Return False
            End If
            m_nomefile = filename
            m_TabellaTrader = tw
            ' setta i parametri
            noricalcolo = True
            NUP_CassaIni.Value = m_TabellaTrader.cassaini
            ' Stored fractions become percentages for the up-downs: 0.02 shows as 2.
            NUP_TargetPerc.Value = m_TabellaTrader.targetperc * 100
            NUP_ImportoPerc.Value = m_TabellaTrader.importoperc * 100
            noricalcolo = False

            RicalcolaTabella()

            ' modifica la variabile che indicea che le tabella non è stata salvata
            m_salvato = True
            ' The rebuild above marked the table as changed, but it was just loaded, so it is
            ' reset to saved.
            TSB_Salva.Enabled = Not m_salvato

            Me.Text = My.Resources.RisorseBT.TT_Nome_Funz & " - " & Path.GetFileName(m_nomefile)
            Return True
        End If
        Return False
    End Function

    Private Sub TSB_Salva_Click(sender As Object, e As EventArgs) Handles TSB_Salva.Click
        TTSalva(False)
    End Sub

    ''' <summary>
    ''' Writes the table with BinaryFormatter. FileMode.Create replaces any existing file. A failure
    ''' shows the message and returns False.
    ''' </summary>
    Private Function TTSalvaSuFile(nomefile As String, ByRef tt As clTT) As Boolean
        ' salva su disco
        Try
            Dim interf_formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            ' Open the file that will contain the serialized data.
            Using fs As New System.IO.FileStream(nomefile, FileMode.Create, FileAccess.Write)

            ' Serialize the object to the file

            interf_formatter.Serialize(fs, tt)
            ' Close the file.
            End Using
            Return True
        Catch ex As Exception
            ShowBT_MSGBOX(Me, ex.Message, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads a table with BinaryFormatter, with the custom binder BinderTipiConsentiti set before
    ''' deserializing. Any failure is logged, a timed message is shown, and the function returns
    ''' Nothing.
    ''' </summary>
    Private Function TTLeggiDaFile(nomefile As String) As clTT
        Try
            ' deserializza il file e lo carica in TabellaTrader
            Dim interf_formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            interf_formatter.Binder = New BinderTipiConsentiti
            ' Open the file containing the serialized data.
            Using fs As New FileStream(nomefile, FileMode.Open, FileAccess.Read)
            Dim tts As New clTT
            If File.Exists(nomefile) Then
                ' It's a valid file name - read from the file
                fs.Position = 0
                ' Deserialization
                tts = interf_formatter.Deserialize(fs)
                Return tts
            End If
            End Using
        Catch ex As Exception
            LogError(ex, System.Reflection.MethodBase.GetCurrentMethod())
            MessaggioErroreTemporizzato(ex.Message)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Asks for a name when called for Save As or when the table has never been saved. Otherwise it
    ''' overwrites the current file. State changes only after a successful write.
    ''' </summary>
    Private Sub TTSalva(ConNome As Boolean)
        Dim nomef As String = ""
        Dim procedi As Boolean
        If ConNome Or m_nomefile.Length = 0 Then
            ' The counter goes up even if the dialog is then cancelled, so the next suggested name
            ' skips a number.
            newfilescount += 1
            If Directory.Exists(GLOBAL_cartellafilescomuni & GLOB_Cartella_TT_FOLDER_NAME) Then
                SaveFileDialog1.InitialDirectory = GLOBAL_cartellafilescomuni & GLOB_Cartella_TT_FOLDER_NAME
            Else
                SaveFileDialog1.InitialDirectory = GLOBAL_cartellafilescomuni
            End If
            SaveFileDialog1.FileName = String.Format(My.Resources.RisorseBT.TT_New_File, newfilescount.ToString)
            SaveFileDialog1.Filter = My.Resources.RisorseBT.File_Tabella_Trader
            SaveFileDialog1.DefaultExt = "tat"
            If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                nomef = SaveFileDialog1.FileName
                procedi = True
            Else
                procedi = False
            End If
        Else
            nomef = m_nomefile
            procedi = True
        End If
        If procedi Then
            ' On failure TTSalvaSuFile has already shown the error, and the name, title and saved
            ' flag stay unchanged.
            If TTSalvaSuFile(nomef, m_TabellaTrader) Then
                TSB_Salva.Enabled = False
                m_nomefile = nomef

                ' modifica la variabile che indicea che le tabella non è stata salvata
                m_salvato = True
                TSB_Salva.Enabled = Not m_salvato

                Me.Text = My.Resources.RisorseBT.TT_Nome_Funz & " - " & Path.GetFileName(nomef)
            End If
        End If
    End Sub

    Private Sub TSB_Nuovo_Click(sender As Object, e As EventArgs) Handles TSB_Nuovo.Click
        ' Only an explicit No keeps the current table. This question uses MsgBox Yes/No, not the
        ' custom box.
        If m_salvato OrElse MsgBox(My.Resources.RisorseBT.TT_Non_Salvata, vbQuestion + vbYesNo, My.Resources.RisorseBT.Avvertenza) <> vbNo Then
            m_TabellaTrader = New clTT
            m_TabellaTrader.valuta = ACCOUNTCURRENCY
            ' OK sets the starting cash to account balance plus exposure. Any other answer keeps
            ' the default of a new clTT.
            Dim r = ShowBT_MSGBOX(Me, My.Resources.RisorseBT.TT_Cassa_Iniziale, My.Resources.RisorseBT.TT_Nuova, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 0, 200, False, "")
            If r = MsgBoxResult.Ok Then
                m_TabellaTrader.cassaini = GLOB_AccountSaldo + GLOB_AccountEsposizione
            End If
            ' setta i parametri
            noricalcolo = True
            ' Same reason as in ApriFileTabella: the three values are loaded without triggering a
            ' rebuild for each one.
            NUP_CassaIni.Value = m_TabellaTrader.cassaini
            NUP_TargetPerc.Value = m_TabellaTrader.targetperc * 100
            NUP_ImportoPerc.Value = m_TabellaTrader.importoperc * 100
            noricalcolo = False


            RicalcolaTabella()

            Me.Text = My.Resources.RisorseBT.TT_Nome_Funz & " - " & My.Resources.RisorseBT.File_non_salvato

            ' modifica la variabile che indicea che le tabella non è stata salvata
            m_salvato = True
            ' A new table counts as saved until a day is added or a setting changes.
            TSB_Salva.Enabled = Not m_salvato
        End If
    End Sub

    ''' <summary>
    ''' Proposes today for an empty table, or the day after the last stored day. It then inserts one
    ''' day or a run of consecutive days, keeping giorniTT in ascending date order.
    ''' </summary>
    Private Sub TSB_NuovoGiorno_Click(sender As Object, e As EventArgs) Handles TSB_NuovoGiorno.Click
        ' aggiunge una nuova giornata
        ' viene proposta una data maggiore dell'ultima data in lista
        Dim newsess As New frmGiornoTT
        Dim tmptop As Boolean


        ' The current topmost state is saved so the dialog can come to the front, and it is
        ' restored at the end.
        tmptop = Me.TopMost
        Dim newdata As Date

        If m_TabellaTrader.giorniTT.Count = 0 Then
            ' propone la data odierna
            newdata = Nothing
            newsess.DTP_Data.Value = DateSerial(Now.Year, Now.Month, Now.Day)
        Else
            newdata = m_TabellaTrader.giorniTT.Last.data
            newsess.DTP_Data.Value = DateAdd(DateInterval.Day, 1, m_TabellaTrader.giorniTT.Last.data)
        End If

        Me.TopMost = False
        newsess.ShowDialog()
        If newsess.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim newdatef As Date = DateSerial(newsess.DTP_Data.Value.Year, newsess.DTP_Data.Value.Month, newsess.DTP_Data.Value.Day)
            ' Single day: insert before the first later date. Example: days 1, 2, 5 and new day 3
            ' give lastcont 2, so the list becomes 1, 2, 3, 5. An existing date shows a warning
            ' and nothing is added.
            If newsess.rbSingolo.Checked Then
                ' singola data
                Dim newdatef2 As Date = DateSerial(newsess.DTP_Data.Value.Year, newsess.DTP_Data.Value.Month, newsess.DTP_Data.Value.Day)
                Dim newgiornatt As New clgiornoTT
                Dim inserito As Boolean = False
                newgiornatt.data = newdatef2
                Dim lastcont As Integer = 0
                ' The loop walks a copy so inserting into giorniTT cannot break the enumeration.
                For Each g As clgiornoTT In m_TabellaTrader.giorniTT.ToList
                    If g.data > newdatef2 Then
                        ' inserirlo prima di g
                        m_TabellaTrader.giorniTT.Insert(lastcont, newgiornatt)
                        inserito = True
                        Exit For
                    ElseIf g.data = newdatef2 Then
                        ShowBT_MSGBOX(Me, My.Resources.RisorseBT.TT_Err_G_Esiste, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                        ' inserito is set here too, but only so the duplicate is not appended
                        ' after the loop.
                        inserito = True
                        Exit For
                    End If
                    lastcont = lastcont + 1
                Next
                If Not inserito Then
                    ' aggiunge in coda
                    m_TabellaTrader.giorniTT.Add(newgiornatt)
                End If
            Else
                ' più giorni XMULTI
                Dim gi_esistenti As Boolean = False
                Dim curdt As Date = DateSerial(newsess.DTP_Data.Value.Year, newsess.DTP_Data.Value.Month, newsess.DTP_Data.Value.Day)
                ' Several days: NUP_NumeroGG consecutive dates from the chosen one. Dates already
                ' present are skipped quietly and reported once after the loop.
                For gr = 1 To CType(newsess.NUP_NumeroGG.Value, Integer)
                    Dim inserito As Boolean = False
                    Dim lastcont As Integer = 0
                    Dim newgiornatt As New clgiornoTT
                    newgiornatt.data = curdt
                    For Each g As clgiornoTT In m_TabellaTrader.giorniTT.ToList
                        If g.data > curdt Then
                            ' inserirlo prima di g
                            m_TabellaTrader.giorniTT.Insert(lastcont, newgiornatt)
                            inserito = True
                            Exit For
                        ElseIf g.data = curdt Then
                            gi_esistenti = True
                            inserito = True
                            Exit For
                        End If
                        lastcont = lastcont + 1
                    Next
                    If Not inserito Then
                        ' aggiunge in coda
                        m_TabellaTrader.giorniTT.Add(newgiornatt)
                    End If
                    ' Each day added pauses 10 ms and processes pending messages, so N days take
                    ' at least N×10 ms.
                    Threading.Thread.Sleep(10)
                    Application.DoEvents()
                    curdt = curdt.AddDays(1)
                Next
                If gi_esistenti Then
                    ShowBT_MSGBOX(Me, My.Resources.RisorseBT.TT_Err_GG_Esistono, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                End If
            End If
            ' ------------------------------------------------------
            RicalcolaTabella()
            ' modifica la variabile che indicea che le tabella non è stata salvata
            m_salvato = False
            TSB_Salva.Enabled = Not m_salvato
        End If
        ' chiude la form dxf e la rilascia
        newsess.Close()
        newsess.Dispose()
        ' The main form is brought forward after the dialog closes.
        frmMain.BringToFront()

        Me.TopMost = tmptop

    End Sub

    ''' <summary>
    ''' Removes every selected row's day, matched by the id in its Tag, after a Yes/No confirmation
    ''' that shows how many rows are selected.
    ''' </summary>
    Private Sub TSB_EliminaGiorno_Click(sender As Object, e As EventArgs) Handles TSB_EliminaGiorno.Click
        ' elimina una giornata
        If ListTT.SelectedItems.Count > 0 Then
            If MsgBox(String.Format(My.Resources.RisorseBT.TT_Conferma_Rimozione_GG, ListTT.SelectedItems.Count.ToString), vbQuestion + vbYesNo, My.Resources.RisorseBT.Avvertenza) = vbYes Then
                ' remove
                For Each l As ListViewItem In ListTT.SelectedItems
                    ' Walking a copy lets Remove run during the loop.
                    For Each g As clgiornoTT In m_TabellaTrader.giorniTT.ToList
                        If g.id = l.Tag Then m_TabellaTrader.giorniTT.Remove(g)
                    Next
                Next
                RicalcolaTabella()
                ' modifica la variabile che indicea che le tabella non è stata salvata
                m_salvato = False
                TSB_Salva.Enabled = Not m_salvato
            End If
        End If
    End Sub

    ''' <summary>
    ''' If the table is unsaved, Cancel keeps the form open. Otherwise the current file name is
    ''' stored for the next start. An unsaved new table stores an empty name, so the next start
    ''' opens a new table.
    ''' </summary>
    Private Sub frmTT_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' chiude il form
        If Not m_salvato Then
            If ShowBT_MSGBOX(Me, My.Resources.RisorseBT.TT_Non_Salvata, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 400, 200, False, "") = vbCancel Then
                e.Cancel = True
                Exit Sub
            End If
        End If
        scriviChiaveINI("TabellaTrader", "lastFile", m_nomefile)

        ' libera la variabile della maschera principale che indica la maschera come attiva
        GLOB_frmTT = Nothing

    End Sub

    Private Sub TSB_SalvaConNome_Click(sender As Object, e As EventArgs) Handles TSB_SalvaConNome.Click
        TTSalva(True)
    End Sub


    Private Sub ListTT_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListTT.SelectedIndexChanged
        ' Delete is enabled only while at least one row is selected.
        TSB_EliminaGiorno.Enabled = ListTT.SelectedItems.Count > 0
    End Sub

    ''' <summary>
    ''' Selecting every row raises SelectedIndexChanged, which also enables Delete.
    ''' </summary>
    Private Sub ToolStripDropDownButton1_Click(sender As Object, e As EventArgs) Handles TSDD_SelectAll.Click
        Dim li As ListViewItem
        For Each li In ListTT.Items
            li.Selected = True
        Next

    End Sub

    Private Sub TSB_OnTop_Click(sender As Object, e As EventArgs) Handles TSB_OnTop.Click
        ' modifica la proprietà topmost della maschera
        Me.TopMost = TSB_OnTop.Checked
    End Sub

    ''' <summary>
    ''' A button release over a sessions cell opens that day's editor. Acting on release lets the
    ''' pressed look show during the click.
    ''' </summary>
    Private Sub ListTT_MouseUp(sender As Object, e As MouseEventArgs) Handles ListTT.MouseUp
        Dim sh As ListViewHitTestInfo = ListTT.HitTest(e.X, e.Y)
        ' click sulla cella delle sessioni: apre la modifica delle sessioni del giorno
        If Not sh.Item Is Nothing Then
            If sh.Item.Index > -1 AndAlso sh.SubItem Is sh.Item.SubItems(1) Then
                EditSessione(sh.Item.Tag)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only the dark theme paints separators here, as a line halfway across from 4 px below the top
    ''' to 8 px above the bottom. The light theme keeps the default look.
    ''' </summary>
    Private Sub ToolStripSeparators_Paint(sender As Object, e As PaintEventArgs) Handles ToolStripSeparator1.Paint, ToolStripSeparator2.Paint
        If GLOB_ISTEMASCURO Then
            '   disegna un separatore più corto del normale
            e.Graphics.FillRectangle(New SolidBrush(sender.backcolor), e.ClipRectangle)
            e.Graphics.DrawLine(temaSelezionato.menuItemSeparator, CSng(e.ClipRectangle.Width / 2), 4, CSng(e.ClipRectangle.Width / 2), e.ClipRectangle.Height - 8)
        End If
    End Sub


#Disable Warning IDE1006 ' Naming Styles

    ''' <summary>
    ''' Paints the tab strip in the theme colours and highlights the selected tab. The text is inset
    ''' by 3 px. Any exception during painting is ignored.
    ''' </summary>
    Private Sub TabControl1_DrawItem(sender As Object, e As DrawItemEventArgs) Handles TabControl1.DrawItem
        Try
            e.Graphics.FillRectangle(temaSelezionato.TabControlBG, sender.clientrectangle)
            For i As Integer = 0 To sender.TabPages.Count() - 1
                Dim tabRectangle As Rectangle = sender.GetTabRect(i)
                If sender.SelectedIndex = i Then
                    e.Graphics.FillRectangle(temaSelezionato.TabControlBGSel, tabRectangle)
                End If
                ' evita un problema di disegno con la prima tab
                tabRectangle.X += 3
                tabRectangle.Width -= 3

                e.Graphics.DrawString(sender.TabPages(i).Text, e.Font, temaSelezionato.brush_genericFG, tabRectangle, GLOB_sf_centrosx)
            Next

        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmTT_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' fix disegno completo header listview
        Try
            ' When the form becomes visible, the list is forced to repaint beyond its header.
            If Me.Visible Then
                forzaRidisegnoOltreHeader(ListTT)
            End If
        Catch ex As Exception

        End Try
    End Sub
#Enable Warning IDE1006 ' Naming Styles

    Private Sub frmTT_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        ' fix disegno completo header listview
        Try
            ' On resize the same forced repaint runs, but only in the dark theme.
            If GLOB_ISTEMASCURO AndAlso Me.Visible Then
                forzaRidisegnoOltreHeader(ListTT)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        ' The custom renderer is set after the base load so the toolbar is drawn with the
        ' application's theme.
        ToolStrip1.Renderer = New clBTRender
    End Sub

    ''' <summary>
    ''' Copies the list as tab-separated text: a header row from the column captions, then one line
    ''' per row. Every field, the last included, is followed by a tab. Any exception is ignored.
    ''' </summary>
    Private Sub TSB_Copy_Click(sender As Object, e As EventArgs) Handles TSB_Copy.Click
        ' copia negli appunti il contenuto
        Try
            Dim s As String = ""
            For Each c As ColumnHeader In ListTT.Columns
                s = s & c.Text & vbTab
            Next
            s = s & vbCrLf
            For Each i As ListViewItem In ListTT.Items
                For Each si As ListViewItem.ListViewSubItem In i.SubItems
                    s = s & si.Text & vbTab
                Next
                s = s & vbCrLf
            Next
            Clipboard.SetText(s)
        Catch ex As Exception

        End Try
    End Sub

End Class
