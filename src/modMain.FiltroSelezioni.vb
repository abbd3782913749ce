' The code works out whether a market passes its selection filters, keeps a short log of played
' sounds so that an alert for the same event and cause can be held back, and owner-draws ListView
' subitems and group box borders using the shared theme. For each selection filter, the market
' filter either requires some runner to pass, or picks one runner by a ranking and tests only that
' runner. The ranking can be catalogue order, name match, best back price, best lay price, last
' traded price or matched volume. The per-filter results are folded together with AND or OR,
' stopping early. The two sound routines share listaRegistroSuoni, and all of the routines swallow
' their exceptions.
Imports System.Drawing.Drawing2D
Imports System.Net.NetworkInformation
Imports Betfair.ESAClient.Logger
Imports Betfair.ESAClient.Protocol
Imports System.Runtime.CompilerServices
Imports System.Web
Imports System.Security.Cryptography
Imports Betfair.ESAClient.Cache
Imports SyriRen.modVenue
Imports System.Net.Http
Imports System.Runtime.InteropServices
Imports System.Net.Mail
Imports System.Net.Mime
Imports MimeKit
Imports MailKit
Imports MailKit.Net.Smtp
Imports MailKit.Security

Partial Public Module modMain


#Region "Funzioni di Utilità"

    ''' <summary>
    ''' Runners are handed to ApplicaFiltroSelezioniARunner by 1-based position in mc.runners, so
    ''' every ranking built from mb ends by mapping a selectionId back to that catalogue position.
    ''' </summary>
    Public Function ApplicaFiltroSelezioniAMkt(ByRef mb As MarketBook, ByRef mc As MarketCatalogue, ByRef fm As clFiltroMercati) As Boolean
        ' The accumulator starts at True, so an empty listaFiltriSelezioni makes the market pass.
        Dim rispfiltro As Boolean = True
        Dim rispfiltrosel As Boolean = True


        ' Filters are evaluated in list order; the loop may stop before the last one, depending on
        ' the logical operator at the bottom.
        For Each filtrosel In fm.listaFiltriSelezioni
            ' With "any selection" the filter passes as soon as one runner, tried in catalogue
            ' order 1..Count, satisfies it; with no runners it fails.
            If filtrosel.SEL_sceltaSelezione = FiltroSel_TipoSelezione.QualsiasiSelezione Then
                rispfiltrosel = False
                'verifico che almeno una selezione soddisfi il filtro
                For j = 1 To mc.runners.Count
                    If ApplicaFiltroSelezioniARunner(filtrosel, mb, mc, fm, j) Then
                        rispfiltrosel = True
                        Exit For
                    End If
                Next
            Else
                ' Zero means that no runner was chosen, which makes this filter fail further down
                ' without calling the runner check.
                Dim indicescelta As Integer = 0
                Select Case filtrosel.SEL_sceltaSelezione
                ' Catalogue position. When inverted, it counts from the end: with 8 runners,
                ' valorepos 1 gives 8 and valorepos 3 gives 6. Values past the runner count are
                ' not bounded here.
                Case FiltroSel_TipoSelezione.PosizioneBF
                    If filtrosel.SEL_invertipos Then
                        indicescelta = mc.runners.Count - filtrosel.SEL_valorepos + 1
                    Else
                        indicescelta = filtrosel.SEL_valorepos
                    End If
                ' The first runner in catalogue order whose name contains the text wins.
                ' String.Contains is case-sensitive and ordinal.
                Case FiltroSel_TipoSelezione.NomeContiene
                    For k = 0 To mc.runners.Count - 1
                        If mc.runners(k).runnerName.Contains(filtrosel.SEL_nomecontiene) Then
                            indicescelta = k + 1
                            Exit For
                        End If
                    Next
                ' Best-back ranking. Each pass of the loop picks the cheapest remaining best back
                ' price, building listaid from lowest to highest price. Runners with no back
                ' offers are left out. Ties go to the earlier runner in mb order, because the
                ' comparison is strict. Example: prices A=2.5, B=1.8, C none, D=4.0 give [B, A,
                ' D], so valorepos 2 picks A.
                Case FiltroSel_TipoSelezione.PosizioneQP
                    Dim listaid As New List(Of String)
                    Dim i As Integer = 0
                    Do
                        i += 1
                        'cerco il minimo
                        Dim minquota As Decimal = 1001
                        Dim idmin As String = ""
                        For k = 1 To mb.runners.Count
                            If mb.runners(k - 1).ex.availableToBack.Count > 0 And Not listaid.Contains(mb.runners(k - 1).selectionId) Then
                                If mb.runners(k - 1).ex.availableToBack(0).price < minquota Then
                                    minquota = mb.runners(k - 1).ex.availableToBack(0).price
                                    idmin = mb.runners(k - 1).selectionId
                                End If
                            End If
                        Next
                        ' A pass that finds no candidate means every priced runner is already
                        ' ranked, which ends the loop; the whole ranking is quadratic in the
                        ' runner count.
                        If idmin = "" Then Exit Do Else listaid.Add(idmin)
                    Loop
                    Dim indicesortito As Integer
                    ' Inversion counts from mc.runners.Count, not from the number of ranked
                    ' runners. With 5 runners of which 4 have prices, inverted valorepos 1 gives
                    ' 5, which exceeds listaid.Count, so nothing is chosen and the filter fails.
                    If filtrosel.SEL_invertipos Then
                        indicesortito = mc.runners.Count + 1 - filtrosel.SEL_valorepos
                    Else
                        indicesortito = filtrosel.SEL_valorepos
                    End If
                    ' Both bounds are checked before indexing listaid, so position 0, negative
                    ' positions and positions past the ranked runners all leave indicescelta at 0.
                    If indicesortito > 0 AndAlso listaid.Count >= indicesortito Then
                        Dim id As String = listaid(indicesortito - 1)
                        'lo scelgo come posizione
                        For k = 1 To mc.runners.Count
                            If mc.runners(k - 1).selectionId = id Then
                                indicescelta = k
                                Exit For
                            End If
                        Next

                    End If
                ' Same ranking as above, but on the best available lay price: lowest lay first,
                ' runners without lay offers left out.
                Case FiltroSel_TipoSelezione.PosizioneQB
                    Dim listaid As New List(Of String)
                    Dim i As Integer = 0
                    Do
                        i += 1
                        'cerco il minimo
                        Dim minquota As Decimal = 1001
                        Dim idmin As String = ""
                        For k = 1 To mb.runners.Count
                            If mb.runners(k - 1).ex.availableToLay.Count > 0 And Not listaid.Contains(mb.runners(k - 1).selectionId) Then
                                If mb.runners(k - 1).ex.availableToLay(0).price < minquota Then
                                    minquota = mb.runners(k - 1).ex.availableToLay(0).price
                                    idmin = mb.runners(k - 1).selectionId
                                End If
                            End If
                        Next
                        If idmin = "" Then Exit Do Else listaid.Add(idmin)
                    Loop
                    Dim indicesortito As Integer
                    If filtrosel.SEL_invertipos Then
                        indicesortito = mc.runners.Count + 1 - filtrosel.SEL_valorepos
                    Else
                        indicesortito = filtrosel.SEL_valorepos
                    End If
                    If indicesortito > 0 AndAlso listaid.Count >= indicesortito Then
                        Dim id As String = listaid(indicesortito - 1)
                        'lo scelgo come posizione
                        For k = 1 To mc.runners.Count
                            If mc.runners(k - 1).selectionId = id Then
                                indicescelta = k
                                Exit For
                            End If
                        Next

                    End If
                ' Ranking by last traded price, lowest first; only runners whose lastPriceTraded
                ' is above zero take part.
                Case FiltroSel_TipoSelezione.PosizioneUQS
                    Dim listaid As New List(Of String)
                    Dim i As Integer = 0
                    Do
                        i += 1
                        'cerco il ultimo ma con quota
                        Dim minquota As Decimal = 1001
                        Dim idmin As String = ""
                        For k = 1 To mb.runners.Count
                            If mb.runners(k - 1).lastPriceTraded > 0 And Not listaid.Contains(mb.runners(k - 1).selectionId) Then
                                If mb.runners(k - 1).lastPriceTraded < minquota Then
                                    minquota = mb.runners(k - 1).lastPriceTraded
                                    idmin = mb.runners(k - 1).selectionId
                                End If
                            End If
                        Next
                        If idmin = "" Then Exit Do Else listaid.Add(idmin)
                    Loop
                    Dim indicesortito As Integer
                    If filtrosel.SEL_invertipos Then
                        indicesortito = mc.runners.Count + 1 - filtrosel.SEL_valorepos
                    Else
                        indicesortito = filtrosel.SEL_valorepos
                    End If
                    If indicesortito > 0 AndAlso listaid.Count >= indicesortito Then
                        Dim id As String = listaid(indicesortito - 1)
                        'lo scelgo come posizione
                        For k = 1 To mc.runners.Count
                            If mc.runners(k - 1).selectionId = id Then
                                indicescelta = k
                                Exit For
                            End If
                        Next

                    End If
                ' Volume ranking runs the other way, highest totalMatched first. Because the
                ' running maximum starts at 0 and the comparison is strict, runners with nothing
                ' matched are never ranked.
                Case FiltroSel_TipoSelezione.PosizioneVolumi
                    Dim listaid As New List(Of String)
                    Dim i As Integer = 0
                    Do
                        i += 1
                        Dim maxmatched As Decimal = 0
                        Dim idmin As String = ""
                        For k = 1 To mb.runners.Count
                            If Not listaid.Contains(mb.runners(k - 1).selectionId) Then
                                If mb.runners(k - 1).totalMatched > maxmatched Then
                                    maxmatched = mb.runners(k - 1).totalMatched
                                    idmin = mb.runners(k - 1).selectionId
                                End If
                            End If
                        Next
                        ' idmin here holds the id with the largest volume; the name is shared with
                        ' the minimum-price loops.
                        If idmin = "" Then Exit Do Else listaid.Add(idmin)
                    Loop
                    Dim indicesortito As Integer
                    If filtrosel.SEL_invertipos Then
                        indicesortito = mc.runners.Count + 1 - filtrosel.SEL_valorepos
                    Else
                        indicesortito = filtrosel.SEL_valorepos
                    End If
                    If indicesortito > 0 AndAlso listaid.Count >= indicesortito Then
                        Dim id As String = listaid(indicesortito - 1)
                        'lo scelgo come posizione
                        For k = 1 To mc.runners.Count
                            If mc.runners(k - 1).selectionId = id Then
                                indicescelta = k
                                Exit For
                            End If
                        Next

                    End If

                End Select
                ' Only the single runner picked by the ranking is tested against the filter's
                ' conditions.
                If indicescelta > 0 Then
                    rispfiltrosel = ApplicaFiltroSelezioniARunner(filtrosel, mb, mc, fm, indicescelta)
                Else
                    rispfiltrosel = False
                End If
            End If
            'calcola rispfiltro con cond. and o or
            If fm.operatorelogicofiltrisel = FiltriComboLogicOp.FILTROCOMBOOP_AND Then
                rispfiltro = rispfiltro And rispfiltrosel
                'se allora è uscito (false and true...), esco subito fuori dal ciclo
                If Not rispfiltrosel Then Exit For
            Else
                ' In OR mode the loop stops at the first filter that passes.
                rispfiltro = rispfiltro Or rispfiltrosel
                'se allora è uscito (true or false...), esco subito fuori dal ciclo
                If rispfiltrosel Then Exit For
            End If

        Next

        Return rispfiltro
    End Function

    ''' <summary>
    ''' verifica se c'è stata una decina di secondi prima un suono registrato automatico  per lo stesso evento e dovuto a cause simili
    ''' per esmpio separare gol della casa da gol trasferta
    ''' </summary>
    Public Function GiaSuonatoEvento(ByVal idevento As String, ByVal motivo As String, ByVal xms As Integer) As Boolean
        ' The search covers every log entry whose event id and reason both match, and returns True
        ' if any of them is at most xms milliseconds old, measured against the local clock (Now).
        Try
            Dim nella = From pd In listaRegistroSuoni
                        Where pd.idEvento = idevento And pd.motivo = motivo
                        Select pd

            For Each n In nella
                ' The entry's age is Now minus its dataora; for example, with xms = 10000 a sound
                ' logged 9.5 s ago counts, and one logged 10.5 s ago does not.
                If (Now - n.dataora).TotalMilliseconds <= xms Then
                    Return True
                End If
            Next

            Return False
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim outST = $"{metodo.ReflectedType.FullName}.{metodo.Name}({String.Join(",", metodo.GetParameters().[Select](Function(o) $"{o.ParameterType} {o.Name}").ToArray())})"
            ' On any error the answer is False, so the caller treats the sound as not yet played.
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Adds the entry that GiaSuonatoEvento later searches, stamped with the local time Now.
    ''' </summary>
    Public Sub addRegistroSuoni(ByVal idevento As String, ByVal motivo As String)
        Try
            listaRegistroSuoni.Add(New registrosuono With {.dataora = Now, .idEvento = idevento, .motivo = motivo})
            ' The log is capped: once it passes 200 entries, the element returned by First is
            ' removed, so the list stays at 200.
            If listaRegistroSuoni.Count > 200 Then
                listaRegistroSuoni.Remove(listaRegistroSuoni.First)
            End If

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim outST = $"{metodo.ReflectedType.FullName}.{metodo.Name}({String.Join(",", metodo.GetParameters().[Select](Function(o) $"{o.ParameterType} {o.Name}").ToArray())})"
        End Try
    End Sub
#End Region

#Region "funzioni di disegno icone"
    ''' <summary>
    ''' Owner-draws one ListView subitem. The background is chosen first, then the checkbox and icon
    ''' in column 0 are drawn, and the text goes into whatever width is left. sender is late-bound,
    ''' so Focused, CheckBoxes, enabled and SmallImageList are resolved at run time on the actual
    ''' ListView.
    ''' </summary>
    Public Sub lv_DrawSubItemCustom(ByVal sender As Object, ByVal e As DrawListViewSubItemEventArgs, ByVal colorealternato As Boolean, ByVal disegnacoloreoriginale As Boolean, ByVal offsettesto As Integer, ByVal disegnaiconacol0 As Boolean, ByVal iconacentrata As Boolean, Optional ByVal evidenzia As Boolean = False)
        Try
            ' Background priority: selected and focused gets the system highlight; otherwise the
            ' highlight flag gives yellow; otherwise the default background when asked for;
            ' otherwise the theme's alternating colours by row parity (odd rows darker); otherwise
            ' the default background.
            If e.Item.Selected And sender.Focused Then
                e.Graphics.FillRectangle(BRUSHSYSTEMHIGHLIGHT, e.Bounds)
                e.DrawFocusRectangle(e.Bounds)


            Else
                If evidenzia Then
                    e.Graphics.FillRectangle(Brushes.Yellow, e.Bounds)
                Else
                    If disegnacoloreoriginale Then
                        e.DrawBackground()
                    Else
                        If colorealternato Then
                            If e.ItemIndex Mod 2 = 1 Then
                                e.Graphics.FillRectangle(temaSelezionato.brush_listvwdarkerBG, e.Bounds)

                            Else
                                e.Graphics.FillRectangle(temaSelezionato.brush_listvwSfondo, e.Bounds)


                            End If
                        Else
                            e.DrawBackground()
                        End If
                    End If
                End If
            End If

            Dim offsetcheckbox As Integer = 0
            If (sender.CheckBoxes) And e.ColumnIndex = 0 Then
                ' This centers the 14-px checkbox glyph vertically. The division yields a Double
                ' that is rounded to Integer: a height of 20 gives Y+3, and 21 gives 3.5, which
                ' rounds to Y+4.
                Dim yc As Integer = e.Bounds.Y + (e.Bounds.Height - 14) / 2
                If sender.enabled Then
                    If e.Item.Checked Then
                        Windows.Forms.CheckBoxRenderer.DrawCheckBox(e.Graphics, New Point(e.Bounds.X + 2, yc), Windows.Forms.VisualStyles.CheckBoxState.CheckedNormal)
                    Else
                        Windows.Forms.CheckBoxRenderer.DrawCheckBox(e.Graphics, New Point(e.Bounds.X + 2, yc), Windows.Forms.VisualStyles.CheckBoxState.UncheckedNormal)
                    End If
                Else
                    If e.Item.Checked Then
                        Windows.Forms.CheckBoxRenderer.DrawCheckBox(e.Graphics, New Point(e.Bounds.X + 2, yc), Windows.Forms.VisualStyles.CheckBoxState.CheckedDisabled)
                    Else
                        Windows.Forms.CheckBoxRenderer.DrawCheckBox(e.Graphics, New Point(e.Bounds.X + 2, yc), Windows.Forms.VisualStyles.CheckBoxState.UncheckedDisabled)
                    End If
                End If
                ' The 18 px reserved for the checkbox cover the 2-px margin, the 14-px glyph and a
                ' small gap; both the icon x position and the text rectangle shift by this amount.
                offsetcheckbox = 18
            End If

            Dim offsDrawIcon As Integer = 0

            If e.ColumnIndex = 0 Then
                If disegnaiconacol0 Then
                    ' The 22 px for the icon are reserved whenever column 0 is set to draw an
                    ' icon, even if no image is found, so the text keeps the same indent on every
                    ' row.
                    Dim yc As Integer = e.Bounds.Y + (e.Bounds.Height - 16) / 2
                    offsDrawIcon = 22
                    ' A non-empty ImageKey takes precedence over ImageIndex; only the index path
                    ' checks that SmallImageList exists.
                    If e.Item.ImageKey.Length > 0 Then

                        If Not sender.SmallImageList.Images(e.Item.ImageKey) Is Nothing Then
                            Dim xc As Integer = e.Bounds.X
                            If iconacentrata Then
                                ' A centered icon is placed in the middle of the cell, so a width
                                ' of 100 puts it at X+42, ignoring any checkbox offset.
                                xc += (e.Bounds.Width - 16) / 2
                            Else
                                xc += (offsetcheckbox + 1)
                            End If
                            e.Graphics.DrawImage(sender.SmallImageList.Images(e.Item.ImageKey), xc, yc, 16, 16)
                        End If
                    Else
                        If Not sender.SmallImageList Is Nothing Then
                            If e.Item.ImageIndex >= 0 Then
                                If Not sender.SmallImageList.Images(e.Item.ImageIndex) Is Nothing Then
                                    Dim xc As Integer = e.Bounds.X
                                    If iconacentrata Then
                                        xc += (e.Bounds.Width - 16) / 2
                                    Else
                                        xc += (offsetcheckbox + 1)
                                    End If
                                    e.Graphics.DrawImage(sender.SmallImageList.Images(e.Item.ImageIndex), xc, yc, 16, 16)

                                End If
                            End If
                        End If
                    End If
                End If

            End If

            ' With neither Right nor Center set, the text stays left-aligned, because the Left
            ' flag is zero.
            Dim tf As TextFormatFlags = Nothing
            Select Case e.Header.TextAlign
                Case HorizontalAlignment.Right
                    tf = tf Or TextFormatFlags.Right

                Case HorizontalAlignment.Center
                    tf = tf Or TextFormatFlags.HorizontalCenter
            End Select


            tf = tf Or TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPadding
            Dim r As Rectangle = e.Bounds
            ' Example: with offsettesto 0, a checkbox and an icon, the text starts 2+22+18 = 42 px
            ' in, and the width shrinks by 44, leaving a 2-px margin on each side.
            r.X += (2 + offsettesto + offsDrawIcon + offsetcheckbox)
            r.Width -= (4 + offsettesto + offsDrawIcon + offsetcheckbox)

            Dim fc As Color
            ' The text colour follows the background: black on the yellow highlight, system
            ' highlight text on the selection, and otherwise the subitem's own colour.
            If evidenzia Then
                fc = Color.Black
            Else
                If e.Item.Selected And sender.Focused Then
                    fc = SystemColors.HighlightText
                Else
                    fc = e.SubItem.ForeColor

                End If
            End If

            TextRenderer.DrawText(e.Graphics, e.SubItem.Text, e.SubItem.Font, r, fc, tf)
            ' In the dark theme each cell gets a grid border drawn over its bounds.
            If GLOB_ISTEMASCURO Then
                e.Graphics.DrawRectangle(temaSelezionato.pennaGriglia, e.Bounds)
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim outST = $"{metodo.ReflectedType.FullName}.{metodo.Name}({String.Join(",", metodo.GetParameters().[Select](Function(o) $"{o.ParameterType} {o.Name}").ToArray())})"
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the group box painting. The whole client area is cleared to the back colour and a
    ''' single border is drawn, inset 3 px, so no caption text is painted here.
    ''' </summary>
    Public Sub Custom_GroupBox_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        Try
            Dim penna As Pen
            ' Is compares references, so only the exact standard theme object gets the thin
            ' light-gray pen; any other theme gets the 2-px gray pen.
            If temaSelezionato Is temaStandard Then
                penna = New Pen(Brushes.LightGray, 1)
            Else
                penna = New Pen(Color.FromArgb(150, 150, 150), 2)
            End If
            Dim rett As Rectangle = DirectCast(sender, Control).ClientRectangle
            rett.Inflate(-3, -3)
            e.Graphics.Clear(sender.BackColor)
            e.Graphics.DrawRectangle(penna, rett)
            penna.Dispose()
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim outST = $"{metodo.ReflectedType.FullName}.{metodo.Name}({String.Join(",", metodo.GetParameters().[Select](Function(o) $"{o.ParameterType} {o.Name}").ToArray())})"
        End Try
    End Sub
#End Region

#Region "VARIE"
    Public Class cl_pin
        Public riga As Integer
        Public penna As Pen
    End Class


    Public Class OrdTotAbb
        Public betid As String
        Public quotarich As Decimal
        Public quotamediaabb As Decimal
        Public datatotabb As Date
        Public simulationmode As Boolean
    End Class

    Public Class OrdParzAbb
        Public betid As String
        Public sizeabb As Decimal
        Public quotarich As Decimal
        Public quotamediaabb As Decimal
        Public datalastabb As Date
        Public simulationmode As Boolean
    End Class


#End Region

    ''' <summary>
    ''' One log entry: GiaSuonatoEvento matches entries on idEvento and motivo and measures their
    ''' age from dataora.
    ''' </summary>
    Public Class registrosuono
        Public dataora As Date
        Public motivo As String
        Public idEvento As String
    End Class

#Region "Gestione Eventi Calcio"
    Partial Public Class clGaglEventoCalcio
        Public Const STD_TIMER_imminenza_sec As Integer = 60   'attesa standard prima di verificare se il risultato e' imminente
        Public datainizio As Date
        Public eventId As String
        Public sportid As String
        Public imagehome As Image
        Public imageaway As Image

        ''' <summary>
        ''' The constructor sets only the ids and the start date; the two image fields stay Nothing
        ''' until something assigns them.
        ''' </summary>
        Public Sub New(ByVal idevento As String, ByVal idsport As String, ByVal datainizioin As Date)
            eventId = idevento
            sportid = idsport
            datainizio = datainizioin
        End Sub
    End Class

#End Region

End Module
