' Hosts content detached from the main market form (a book ladder, a chart, the order list, one
' tab page, or a periodically downloaded price chart) in a standalone window and puts that content
' back when the window closes. The field tipo picks the kind of content and so picks the restore
' path in FormClosing; the rif* fields point at the owners that receive the content back. For the
' downloaded chart, the timer and a right-click both call LoadImageGrafico, which cancels any
' request still running and shows the new image as the form's background. The always-on-top choice
' is read from the INI file on Load and written back on FormClosed.
#Region "IMPORTS"
Imports System.Net.Http

#End Region
Public Class frmDetached
    ''' <summary>
    ''' Chooses which branch of FormClosing puts the hosted content back, and for tab pages which
    ''' "detached" flag on the market form gets cleared.
    ''' </summary>
    Public tipo As tipoFinestraStaccata
    Public rifFRMMercato As frmMercato
    Public rifCTLMarketGrid As ctlMarketGrid
    Public rifCTLTS As ctlTraderscopio
    Public eratopmost As Boolean
    ''' <summary>
    ''' Bitmap currently shown as BackgroundImage; the form owns it and disposes it when a newer
    ''' chart replaces it.
    ''' </summary>
    Private m_image_grafico As Bitmap
    ''' <summary>
    ''' With grafico_idmercato and grafico_handicapsel, fills the format placeholders of the chart
    ''' URL: market id is argument 0, selection id 1, handicap 2.
    ''' </summary>
    Public grafico_idsel As String 'per grafico BF
    Public grafico_idmercato As String
    Public grafico_handicapsel As String
    Private m_clientgrafico As HttpClient 'per grafico BF
    ''' <summary>
    ''' Source for the request in flight; each LoadImageGrafico call cancels and replaces it, so an
    ''' older download cannot overwrite a newer one.
    ''' </summary>
    Dim m_grafBF_Cts As Threading.CancellationTokenSource = Nothing
    ''' <summary>
    ''' False requests the price chart and True the probability chart; a right-click on the form
    ''' toggles it.
    ''' </summary>
    Private graficoBF_Prob As Boolean = False
    Public rifBL As bookladder

    ''' <summary>
    ''' Used only to set the minimum height in RiadattaLarghezzaDaLadder (255 + 60 = 315 pixels).
    ''' </summary>
    Private Const ALTEZZAGRAFICO As Int32 = 255

    Public Sub New()
        InitializeComponent()
        ' A 5 second timeout keeps a slow chart server from piling up requests, given that the
        ' timer calls again later; when it expires, the call fails as a TaskCanceledException,
        ' which LoadImageGrafico handles.
        m_clientgrafico = New HttpClient() With {.Timeout = TimeSpan.FromSeconds(5)}
        If GLOB_ISTEMASCURO Then
            UseImmersiveDarkMode(Me.Handle, True)
            Call ApplicaSchemaColori(Me, Me.Controls)
        End If
    End Sub

    Private Sub frmBookLadder_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try

            ' Only the first bookladder found is moved back, into row 0 of the ladder table at its
            ' own column; Exit For also stops the enumeration right after the control has left
            ' Panel1.Controls.
            If tipo = tipoFinestraStaccata.bookladder Then 'bookladder

                For Each child As Control In Panel1.Controls
                    If TypeOf (child) Is bookladder Then
                        Me.rifFRMMercato.TableLayoutPanel_Ladders.Controls.Add(child, CType(child, bookladder).colonnaPosizionamento, 0)
                        Me.rifFRMMercato.FMKT_RidimensionaLadders()

                        CType(child, bookladder).staccato = False
                        Exit For
                    End If
                Next

            ElseIf tipo = tipoFinestraStaccata.graficoladder Then 'grafico ladder

                ' A TabControl with no pages is left where it is; one with pages goes back into
                ' the ladder's lower split panel, which is then expanded again and its menu item
                ' and close button restored.
                For Each child As Control In Me.Controls
                    If TypeOf (child) Is TabControl Then
                        If CType(child, TabControl).TabPages.Count > 0 Then
                            child.Dock = DockStyle.Fill
                            Me.rifBL.SplitContainer1.Panel2.Controls.Add(child)
                            Me.rifBL.SplitContainer1.Panel2Collapsed = False
                            Me.rifBL.pannelloInfStaccato = False
                            Me.rifBL.PannelloInferioreTSMI.Enabled = True
                            Me.rifBL.btnChartClose.Visible = True
                            Me.rifBL.ForzaResize()
                        End If
                    End If
                Next

            ElseIf tipo = tipoFinestraStaccata.graficoBF Then 'grafico BF staccato

                ' Stopping the timer first means no further tick can start a download after the
                ' HTTP client is disposed.
                Me.Timer1.Stop()
                Me.m_clientgrafico.Dispose() 'libera risorse

            ElseIf tipo = tipoFinestraStaccata.lvordini Then 'quando il form con la lista ordini viene chiuso rimetti lista e bottoni sotto LV ordini
                ' The ListView goes back to fill the trading split panel, and the ToolStrip is
                ' added after it and docked to the top, so the confirm buttons sit above the list
                ' again.
                For Each child As Control In Me.Controls
                    If TypeOf (child) Is ListView Then
                        child.Dock = DockStyle.Fill
                        CType(Me.rifFRMMercato.SplitTrading.Panel2, SplitterPanel).Controls.Add(child)
                        Me.rifFRMMercato.SplitTrading.Panel2Collapsed = False
                        Me.rifFRMMercato.TSB_LVOrdiniDetach.Visible = True
                        Me.rifFRMMercato.lvordinistaccata = False
                    End If
                Next
                'bottoni conferma ordini
                For Each child As Control In Me.Controls
                    If TypeOf (child) Is ToolStrip Then
                        Me.rifFRMMercato.SplitTrading.Panel2.Controls.Add(child)
                        child.Dock = DockStyle.Top
                    End If
                Next

            ElseIf tipo = tipoFinestraStaccata.tab_ladder Or
                tipo = tipoFinestraStaccata.tab_log Or
                tipo = tipoFinestraStaccata.tab_griglia Or
                tipo = tipoFinestraStaccata.tab_casi Or
                tipo = tipoFinestraStaccata.tab_inattesa Or
                tipo = tipoFinestraStaccata.tab_predictor Or
                tipo = tipoFinestraStaccata.tab_storedvalues Or
                tipo = tipoFinestraStaccata.tab_statistiche Or
                tipo = tipoFinestraStaccata.tab_quoteEQ Or
                tipo = tipoFinestraStaccata.tab_traderscopio Then
                'ripristina il tabpage ed accodalo
                rifFRMMercato.TabControl1.TabPages.Add(Me.TabControl1.TabPages(0))
            End If

            ' Clears the flag that marked the tab as detached; for the ladder tab the market form
            ' also closes its separate ladder window.
            If tipo = tipoFinestraStaccata.tab_predictor Then
                Me.rifFRMMercato.tabPredictor_staccata = False
            ElseIf tipo = tipoFinestraStaccata.tab_log Then
                Me.rifFRMMercato.tabLog_staccata = False
            ElseIf tipo = tipoFinestraStaccata.tab_griglia Then
                Me.rifFRMMercato.tabGrid_staccata = False
            ElseIf tipo = tipoFinestraStaccata.tab_traderscopio Then
                Me.rifFRMMercato.tabTS_staccata = False
            ElseIf tipo = tipoFinestraStaccata.tab_casi Then
                Me.rifFRMMercato.tabCasi_staccata = False
            ElseIf tipo = tipoFinestraStaccata.tab_quoteEQ Then
                Me.rifFRMMercato.tabQE_staccata = False
            ElseIf tipo = tipoFinestraStaccata.tab_storedvalues Then
                Me.rifFRMMercato.tabVM_staccata = False
            ElseIf tipo = tipoFinestraStaccata.tab_statistiche Then
                Me.rifFRMMercato.tabStat_staccata = False
            ElseIf tipo = tipoFinestraStaccata.tab_ladder Then
                rifFRMMercato.tabLadder_staccata = False
                Me.rifFRMMercato.richiudiFRMLadderstaccata()
            ElseIf tipo = tipoFinestraStaccata.tab_inattesa Then
                Me.rifFRMMercato.tabInAttesa_staccata = False
            End If

        Catch ex As Exception
            LogError($"{System.Reflection.MethodInfo.GetCurrentMethod().GetFullName}: {ex.ToString}")
        End Try
    End Sub

    ''' <summary>
    ''' imposta la larghezza del form in base a quella del bookladder che è contenuto in questo
    ''' </summary>
    Public Sub RiadattaLarghezzaDaLadder()
        Try
            For Each child As Control In Me.Controls
                If TypeOf child Is bookladder Then
                    'adatta
                    Me.MinimumSize = New Size(CType(child, bookladder).getLarghezzaTot + 40, ALTEZZAGRAFICO + 60)
                    Me.Size = New Size(Me.MinimumSize.Width, Me.Height)

                    Exit For
                End If
            Next
        Catch ex As Exception
            LogError($"{System.Reflection.MethodInfo.GetCurrentMethod().GetFullName}: {ex.ToString}")
        End Try
    End Sub

    Private Sub chkONTOP_CheckedChanged(sender As Object, e As EventArgs) Handles chkONTOP.CheckedChanged
        Try
            ' Image 0 of ImageList1 marks on-top and image 1 marks normal; in the dark theme their
            ' colours are inverted so they stay visible.
            Me.TopMost = chkONTOP.Checked
            If chkONTOP.Checked Then
                If GLOB_ISTEMASCURO Then
                    chkONTOP.Image = InvertImageColors(ImageList1.Images.Item(0))
                Else
                    chkONTOP.Image = ImageList1.Images.Item(0)
                End If
            Else
                If GLOB_ISTEMASCURO Then
                    chkONTOP.Image = InvertImageColors(ImageList1.Images.Item(1))
                Else
                    chkONTOP.Image = ImageList1.Images.Item(1)
                End If
            End If
        Catch ex As Exception
            LogError($"{System.Reflection.MethodInfo.GetCurrentMethod().GetFullName}: {ex.ToString}")
        End Try
    End Sub

    Private Sub frmDetached_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' The stored "0" or "1" string is converted to Boolean. If the value does not change
            ' Checked, CheckedChanged does not fire, which is why the steps below set TopMost and
            ' the image again.
            chkONTOP.Checked = leggiChiaveINI("TopMostForms", "Detached", "0")
            Me.TopMost = chkONTOP.Checked
            If chkONTOP.Checked Then
                If GLOB_ISTEMASCURO Then
                    chkONTOP.Image = InvertImageColors(ImageList1.Images.Item(0))
                Else
                    chkONTOP.Image = ImageList1.Images.Item(0)
                End If
            Else
                If GLOB_ISTEMASCURO Then
                    chkONTOP.Image = InvertImageColors(ImageList1.Images.Item(1))
                Else
                    chkONTOP.Image = ImageList1.Images.Item(1)
                End If
            End If
        Catch ex As Exception
            LogError($"{System.Reflection.MethodInfo.GetCurrentMethod().GetFullName}: {ex.ToString}")
        End Try
    End Sub

    Private Sub frmDetached_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Writes the same "1"/"0" format that Load reads back, so the on-top choice carries over
        ' to the next window.
        scriviChiaveINI(Sezione:="TopMostForms", Chiave:="Detached", Valore:=IIf(chkONTOP.Checked, "1", "0"))
    End Sub

    ''' <summary>
    ''' Disegna solo i tabs senza imbarcarsi nella logica dello ZoomFactor di default
    ''' </summary>
    Private Sub TabControl1_DrawItem(sender As Object, e As DrawItemEventArgs) Handles TabControl1.DrawItem
        Try
            'riempi tab
            e.Graphics.FillRectangle(temaSelezionato.TabControlBG, sender.clientrectangle)

            For i As Integer = 0 To sender.TabPages.Count - 1
                Dim oTabPage As TabPage = sender.TabPages.Item(i)
                Dim oTabRectangle As Rectangle = sender.GetTabRect(i)
                'tab selezionato, disegnamolo
                If sender.SelectedIndex = i Then e.Graphics.FillRectangle(temaSelezionato.TabControlBGSel, oTabRectangle)
                ' Moves the text 3 pixels right and shrinks the width by the same amount, so the
                ' right edge of the text area stays on the tab's edge.
                oTabRectangle.X += 3
                oTabRectangle.Width -= 3
                e.Graphics.DrawString(sender.TabPages(i).Text, e.Font, temaSelezionato.brush_genericFG, oTabRectangle, GLOB_sf_centrosx)
            Next
        Catch ex As Exception
            LogError($"{System.Reflection.MethodInfo.GetCurrentMethod().GetFullName}: {ex.ToString}")
        End Try
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Try
            MyBase.OnPaintBackground(e)
            ' The -1 on each size is needed because DrawRectangle with a 1 pixel pen covers
            ' width+1 by height+1 pixels; without it, the right and bottom lines would fall
            ' outside the client area.
            Dim borderRectangle As System.Drawing.Rectangle = New Rectangle(0, 0, Me.ClientSize.Width - 1, Me.ClientSize.Height - 1)
            Using p As New System.Drawing.Pen(Brushes.LightGray, 1)
                e.Graphics.DrawRectangle(p, borderRectangle)
            End Using
        Catch ex As Exception
            LogError($"{System.Reflection.MethodInfo.GetCurrentMethod().GetFullName}: {ex.ToString}")
        End Try
    End Sub

    Private Sub frmDetached_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try
            ' Insets Panel1 by 2 pixels on every side so the light grey border drawn in
            ' OnPaintBackground stays visible; a 300 x 200 client gives a panel at (2,2) sized 296
            ' x 196. Invalidate repaints the border at the new size.
            Me.Panel1.Left = 2
            Me.Panel1.Width = Me.ClientSize.Width - 4
            Me.Panel1.Top = 2
            Me.Panel1.Height = Me.ClientSize.Height - 4
            Me.Invalidate()
        Catch ex As Exception
            LogError($"{System.Reflection.MethodInfo.GetCurrentMethod().GetFullName}: {ex.ToString}")
        End Try
    End Sub

    Public Sub ForzaResize()
        ' Lets callers apply the panel layout again without a real resize, for example after
        ' putting new content into the form.
        frmDetached_Resize(Me, EventArgs.Empty)
    End Sub

#Region "GRAFICO BESTPRICES BETFAIR"
    ''' <summary>
    ''' Scarica l'immagine del grafico (prezzi o probabilità, a seconda della modalità scelta) e la imposta come sfondo del form; il timer la riaggiorna ogni 10 secondi.
    ''' </summary>
    Public Async Function LoadImageGrafico() As Task(Of Boolean)
        ' --- Cancella precedenti task di aggiornamento grafico
        Try
            ' Cancels the previous download, so it ends in the OperationCanceledException branch
            ' of its own call and returns False without touching the image.
            m_grafBF_Cts?.Cancel()
            m_grafBF_Cts?.Dispose()
        Catch
            ' ignore any exception if already disposed
        End Try

        m_grafBF_Cts = New Threading.CancellationTokenSource()
        Dim cts_token As Threading.CancellationToken = m_grafBF_Cts.Token

        ' These checks come after the new token source has been created, so a call made while the
        ' form is hidden or has no handle still cancels the older request.
        If Me.IsHandleCreated = False Then Return False
        If Me.Visible = False Then Return False

        Try
            Dim targeturl As String
            If Me.graficoBF_Prob = True Then
                targeturl = String.Format(AESD("vsPg4SRSfqOxDHay5YWXMY==3aoacLyYoUimC3aSBErHImOIammb6ZQL1JisR5/45ZXWsOARVLS0Egzh4d5fA1deIAdKxl391yc9lDDi6DzJDlrj3SyQl6U+MwfBJaiFrgKK3eeAkrJY0SBzrXEN3SanYmoS/bQphlJ0pV0gicVCaz==", API_KEY), Me.grafico_idmercato, Me.grafico_idsel, Me.grafico_handicapsel)
            Else
                targeturl = String.Format(AESD("k42AAAj645H8OuPh2C6bnP==LXgPWp1VF13tp+lQ48sVTmXE/zKPJHQa4bT/V0ERfKzfcxrFOO7QcJVQk4v51d1wlxY+o0T25likm4eUr4suMhORE9j/fnVBUnHPMqYinli0OLrBko0v/EwNTVpD5V9C", API_KEY), Me.grafico_idmercato, Me.grafico_idsel, Me.grafico_handicapsel)
            End If

            ' ResponseHeadersRead returns as soon as headers arrive, so the body is read as a
            ' stream; a status that is not successful falls through to Return False.
            Using response As HttpResponseMessage = Await m_clientgrafico.GetAsync(targeturl, HttpCompletionOption.ResponseHeadersRead, cts_token)
                If response.IsSuccessStatusCode Then
                    Using stream As System.IO.Stream = Await response.Content.ReadAsStreamAsync(cts_token)
                        Using bitmap As Image = Image.FromStream(stream)
                            ' Copying into a new Bitmap makes the image independent of the stream;
                            ' Image.FromStream needs its stream to stay open for the image's
                            ' lifetime, and here the stream is closed when the Using block ends.
                            Dim newBitmap As New Bitmap(bitmap)
                            ' After an Await, execution may continue off the UI thread; in that
                            ' case the swap of the background image is queued to the UI thread
                            ' with BeginInvoke.
                            If Me.IsHandleCreated AndAlso Me.InvokeRequired Then
                                Me.BeginInvoke(Sub()
                                                   Try
                                                       'disposa vecchio grafico se presente
                                                       If Not m_image_grafico Is Nothing Then
                                                           Try
                                                               m_image_grafico.Dispose()
                                                           Catch
                                                           End Try
                                                       End If
                                                       m_image_grafico = newBitmap
                                                       Me.BackgroundImageLayout = ImageLayout.Stretch
                                                       Me.BackgroundImage = m_image_grafico
                                                       Me.Refresh()
                                                   Catch exInvoke As Exception
                                                   End Try
                                               End Sub)
                            Else
                                'disposa vecchio grafico se presente
                                If Not m_image_grafico Is Nothing Then
                                    Try
                                        m_image_grafico.Dispose()
                                    Catch
                                    End Try
                                End If
                                m_image_grafico = newBitmap
                                Me.BackgroundImageLayout = ImageLayout.Stretch
                                Me.BackgroundImage = m_image_grafico
                                Me.Refresh()
                            End If
                            ' True means the image was decoded and its display was applied or
                            ' queued; when BeginInvoke was used, the repaint may not have happened
                            ' yet.
                            Return True
                        End Using
                    End Using
                End If
            End Using
            Return False
        Catch tcEx As TaskCanceledException
            ' TaskCanceledException covers both the client's 5 second timeout and cancellation by
            ' a newer call; neither case is logged.
            Return False
        Catch ocEx As OperationCanceledException
            Return False
        Catch ex As Exception
            LogError($"{System.Reflection.MethodInfo.GetCurrentMethod().GetFullName}: {ex.ToString}")
            Return False
        End Try
    End Function

    Private Async Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Fire-and-forget handler; the Boolean result is ignored, and the timer does not wait for
        ' the download before its next tick.
        Await LoadImageGrafico()
    End Sub

    Private Async Sub frmDetached_MouseDown(sender As Object, e As MouseEventArgs) Handles Me.MouseDown
        If e.Button = MouseButtons.Right Then
            ' Toggles between the price and probability chart, then reloads at once instead of
            ' waiting for the next tick; the reload cancels any download still running in the old
            ' mode.
            Me.graficoBF_Prob = Not Me.graficoBF_Prob
            Await LoadImageGrafico()
        End If
    End Sub

#End Region

End Class
