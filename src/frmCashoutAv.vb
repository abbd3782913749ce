''' <summary>
''' Shows a cash-out calculator for one runner: from the runner's two outcome figures it sizes a
''' single back or lay bet so that the result if the runner wins and the result if it loses stand in
''' the ratio picked on the trackbar. setMKT must be called first; it stores the market, runner
''' index and owner form, then runs valutaFlussi and ricalcolaCO, and the same pair reruns on every
''' ElaboratoBook event from the market. getParameters holds the stake formula and is shared by the
''' live preview, the five preset rows of the list and the OK button, which places the bet. The form
''' closes and disposes itself when OK succeeds and whenever it loses focus.
''' </summary>
Public Class frmCashoutAv


    ''' <summary>
    ''' Declared WithEvents so ElaboratoBook refreshes the figures; assigning Nothing on close also
    ''' detaches that handler.
    ''' </summary>
    Private WithEvents m_mercato As clsBTMercato
    ''' <summary>
    ''' Owner window that is brought back to the front when this form closes or loses focus.
    ''' </summary>
    Private RIFOWNER As Windows.Forms.Form


    ''' <summary>
    ''' Starting figures for getParameters: m_F1 seeds the win-side result (sv) and m_F2 the
    ''' lose-side result (sp); both are refilled by valutaFlussi.
    ''' </summary>
    Private m_F1 As Decimal
    Private m_F2 As Decimal

    ''' <summary>
    ''' Index into BTRunner; in a two-runner market the other runner is found as 3 minus this value,
    ''' so indices there are 1 and 2.
    ''' </summary>
    Private m_runnerindex As Integer

    ''' <summary>
    ''' Holds Value / (100 - Value); for example 75 gives 3, so the win-side result is to be three
    ''' times the lose-side result.
    ''' </summary>
    Private kscroll As Decimal 'serve per valorizzare il rapporto di scroll del Trackbar1
    ''' <summary>
    ''' Created on first use in ScriviTXTScomm and disposed in the Disposed handler.
    ''' </summary>
    Private m_fontGrassetto As Drawing.Font
    Private m_fontNormale As Drawing.Font

    Public Sub New()

        Me.InitializeComponent()

        ' DoubleBuffered is protected on Control, so reflection is used to switch it on and reduce
        ' flicker when rows are rewritten on each book update.
        ListView1.GetType().GetProperty("DoubleBuffered", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(ListView1, True, Nothing)

        If GLOB_ISTEMASCURO Then
            modDark.UseImmersiveDarkMode(Me.Handle, True)
            modOpzioni.ApplicaSchemaColori(Me, Me.Controls)
        End If
    End Sub


    Private Sub frmCashoutAv_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Try

            ' The five preset labels must stay in step with the pworst ratios in ricalcolaCO and
            ' the trackbar values in ListView1_MouseClick.
            SetLVSubItem(ListView1.Items(0).SubItems(0), "0% - 100%", temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, False)
            SetLVSubItem(ListView1.Items(1).SubItems(0), "25% - 75%", temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, False)
            SetLVSubItem(ListView1.Items(2).SubItems(0), "50% - 50%", temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, False)
            SetLVSubItem(ListView1.Items(3).SubItems(0), "75% - 25%", temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, False)
            SetLVSubItem(ListView1.Items(4).SubItems(0), "100% - 0%", temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, False)

            lblRapporto.Text = TrackBar1.Value.ToString + " % - " + (100 - TrackBar1.Value).ToString + " %"
            ' At 100 the divisor would be zero; a very large k instead drives the lose-side result
            ' to about zero in getParameters, because the stake tends to minus m_F2.
            If TrackBar1.Value = 100 Then
                kscroll = 1000000000000000000D
            Else
                kscroll = TrackBar1.Value / (100 - TrackBar1.Value)
            End If

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub
    ''' <summary>
    ''' Only references are kept; the title shows the runner's name, then the figures are computed
    ''' once before any book update arrives.
    ''' </summary>
    Public Sub setMKT(ByRef mkt As clsBTMercato, ByVal iBTR As Integer, ByRef ownerform As Form)
        Try
            m_mercato = mkt
            m_runnerindex = iBTR
            RIFOWNER = ownerform

            Text = "Cash Out" & " | " & m_mercato.BTRunner(iBTR).selectionNameWH

            valutaFlussi()
            ricalcolaCO()

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub
    ''' <summary>
    ''' In a two-runner market the other runner's second figure is added to this runner's first and
    ''' its first to this runner's second, each rounded to cents. For example, own figures 10 and -5
    ''' with other figures 3 and 4 give m_F1 = 14 and m_F2 = -2.
    ''' </summary>
    Private Sub valutaFlussi()
        Try
            m_F1 = m_mercato.BTRunner(m_runnerindex).FLUSSICASHOUT(1)
            m_F2 = m_mercato.BTRunner(m_runnerindex).FLUSSICASHOUT(2)

            If m_mercato.btMarketcatalogue.runners.Count = 2 Then
                Dim altro_runnerindex As Integer
                altro_runnerindex = 3 - m_runnerindex
                m_F1 += Math.Round(m_mercato.BTRunner(altro_runnerindex).FLUSSICASHOUT(2), 2)
                m_F2 += Math.Round(m_mercato.BTRunner(altro_runnerindex).FLUSSICASHOUT(1), 2)
            End If

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub
    ''' <summary>
    ''' Runs on each book the market processes, so both prices and flows stay current while the form
    ''' is open.
    ''' </summary>
    Private Sub m_mercato_ElaboratoBook(ByRef sender As Object) Handles m_mercato.ElaboratoBook
        Try

            valutaFlussi()
            ricalcolaCO()
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub

    Private Sub TrackBar1_Scroll(ByVal sender As Object, ByVal e As EventArgs) Handles TrackBar1.Scroll
        Try

            ' Same ratio update as in Load and ListView1_MouseClick, followed by a recalculation.
            lblRapporto.Text = TrackBar1.Value.ToString + " % - " + (100 - TrackBar1.Value).ToString + " %"
            If TrackBar1.Value = 100 Then
                kscroll = 1000000000000000000D
            Else
                kscroll = TrackBar1.Value / (100 - TrackBar1.Value)
            End If
            ricalcolaCO()
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the whole display: the bet line and win/lose results for the trackbar ratio, then
    ''' the five preset rows, then the enabled state of OK and the list.
    ''' </summary>
    Private Sub ricalcolaCO()
        Try

            Dim quota As Decimal
            Dim deltaSeVince As Decimal
            Dim deltaSePerde As Decimal
            Dim stakecalcolato As Decimal
            Dim mtobTemp As Boolean

            ' Cleared because ScriviTXTScomm only appends.
            rtfGiocata.Text = ""

            getParameters(kscroll, quota, stakecalcolato, deltaSeVince, deltaSePerde, mtobTemp)

            ' Nothing is described when no positive stake exists for this ratio; the labels are
            ' blanked instead. The line's background colour follows the bet side.
            If quota > 0 And stakecalcolato > 0 Then
                If mtobTemp Then
                    ScriviTXTScomm(My.Resources.RisorseBT.Pos_Trading_P & " " & stakecalcolato.ToString("C2", BTNUMBERFORMAT) & " @ " & quota.ToString, True, Drawing.Color.Black, BTOptions.Colori.COLORESFONDOPUNTA)
                Else
                    ScriviTXTScomm(My.Resources.RisorseBT.Pos_Trading_B & " " & stakecalcolato.ToString("C2", BTNUMBERFORMAT) & " @ " & quota.ToString, True, Drawing.Color.Black, BTOptions.Colori.COLORESFONDOBANCA)
                End If


                lblSV.Text = deltaSeVince.ToString("C2", BTNUMBERFORMAT)
                lblSV.ForeColor = getColorFromDecimal(deltaSeVince, False)
                lblSP.Text = deltaSePerde.ToString("C2", BTNUMBERFORMAT)
                lblSP.ForeColor = getColorFromDecimal(deltaSePerde, False)
            Else
                lblSV.Text = ""
                lblSP.Text = ""
            End If

            Dim ind As Integer
            Dim pworst As Decimal
            Dim quotaworst As Decimal, svworst As Decimal, spworst As Decimal, stakeworst As Decimal
            Dim staketobackworst As Boolean

            ' Each preset row runs the same calculation with a fixed ratio: 25/75 is one third,
            ' 75/25 is 3, and row 4 uses the same large value as a trackbar at 100.
            For ind = 0 To 4
                Select Case ind
                    Case 0
                        pworst = 0
                    Case 1
                        pworst = 25 / 75
                    Case 2
                        pworst = 50 / 50
                    Case 3
                        pworst = 75 / 25
                    Case 4
                        pworst = 1000000000000000000D
                End Select

                ' Reset on every pass so each row starts from zero rather than the previous row's
                ' outputs.
                svworst = 0
                spworst = 0
                quotaworst = 0
                stakeworst = 0
                getParameters(pworst, quotaworst, stakeworst, svworst, spworst, staketobackworst)

                ' The last argument is true only for the 50/50 row.
                SetLVSubItem(ListView1.Items(ind).SubItems(1), svworst.ToString("C2", BTNUMBERFORMAT), Nothing, getColorFromDecimal(svworst, False), ind = 2)
                SetLVSubItem(ListView1.Items(ind).SubItems(2), spworst.ToString("C2", BTNUMBERFORMAT), Nothing, getColorFromDecimal(spworst, False), ind = 2)
            Next

            ' OK needs a positive stake and a market book with status OPEN; the preset list is
            ' likewise disabled unless the market is open.
            BtnOk.Enabled = quota > 0 AndAlso stakecalcolato > 0 AndAlso
                            Not (m_mercato.btMarketbook Is Nothing) AndAlso
                            m_mercato.btMarketbook.status = MarketStatus.OPEN

            ListView1.Enabled = Not (m_mercato.btMarketbook Is Nothing) AndAlso
                                m_mercato.btMarketbook.status = MarketStatus.OPEN

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub
    ''' <summary>
    ''' Tries the bet side first that matches which figure is larger, and switches side only if that
    ''' stake comes out zero or negative. The stake solves sv = k * sp after the bet, rounded to
    ''' cents. For example m_F1 = 100, m_F2 = -20, lay price 2, k = 1: stake = (-20 - 100) / (1 - 2
    ''' - 1) = 60, so sv = 100 - 60 = 40 and sp = -20 + 60 = 40.
    ''' </summary>
    Private Sub getParameters(ByVal k As Decimal, ByRef quota As Decimal, ByRef stakecalcolato As Decimal, ByRef sv As Decimal, ByRef sp As Decimal, ByRef scommessatipoback As Boolean)
        Try

            sv = m_F1
            sp = m_F2

            ' Equal figures also take the lay branch first.
            If m_F1 >= m_F2 Then
                scommessatipoback = False
                quota = m_mercato.getBestAvToLay(m_runnerindex, False)
                ' With no lay price 1000 is used so the figures can still be shown; BtnOk refuses
                ' to place a bet in that case.
                If quota = 0 Then quota = 1000

                ' A lay of stake s at price q gives sv = m_F1 - s(q-1) and sp = m_F2 + s; setting
                ' sv = k * sp and solving for s gives this expression.
                stakecalcolato = (k * m_F2 - m_F1) / (1 - quota - k)
                stakecalcolato = Math.Round((stakecalcolato), 2)

                ' The win-side change is rounded to cents separately from the stake, so sv and sp
                ' can differ from the exact ratio by a cent.
                If stakecalcolato > 0 Then
                    sv -= Math.Round((stakecalcolato * (quota - 1)), 2)
                    sp += stakecalcolato
                Else
                    scommessatipoback = True
                    quota = m_mercato.getBestAvToBack(m_runnerindex, False)
                    ' With no back price 1.01 is used; BtnOk checks the real price before placing.
                    If quota = 0 Then quota = 1.01

                    stakecalcolato = (-k * m_F2 + m_F1) / (1 - quota - k)
                    stakecalcolato = Math.Round((stakecalcolato), 2)
                    'non ci dovrebbe mai entrare
                    sv += Math.Round((stakecalcolato * (quota - 1)), 2)
                    sp -= stakecalcolato
                End If

            ElseIf m_F1 < m_F2 Then
                ' A back of stake s at price q gives sv = m_F1 + s(q-1) and sp = m_F2 - s; sv = k
                ' * sp gives the stake below.
                quota = m_mercato.getBestAvToBack(m_runnerindex, False)
                If quota = 0 Then quota = 1.01
                scommessatipoback = True

                stakecalcolato = (-k * m_F2 + m_F1) / (1 - quota - k)
                stakecalcolato = Math.Round((stakecalcolato), 2)

                If stakecalcolato > 0 Then
                    sv += Math.Round((stakecalcolato * (quota - 1)), 2)
                    sp -= stakecalcolato
                Else
                    ' Falls back to a lay with the lay formula when the back stake is not
                    ' positive.
                    quota = m_mercato.getBestAvToLay(m_runnerindex, False)
                    If quota = 0 Then quota = 1000
                    scommessatipoback = False
                    'non ci dovrebbe mai entrare
                    stakecalcolato = (k * m_F2 - m_F1) / (1 - quota - k)
                    stakecalcolato = Math.Round((stakecalcolato), 2)

                    sv -= Math.Round((stakecalcolato * (quota - 1)), 2)
                    sp += stakecalcolato
                End If


            End If


        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub
    ''' <summary>
    ''' Appends text to the bet box in the given colours; an omitted background (the empty Color)
    ''' takes the box's own background colour.
    ''' </summary>
    Private Sub ScriviTXTScomm(ByVal testo As String, ByVal bold As Boolean, ByVal colore As Color, Optional ByVal colorebk As Color = Nothing)
        Try

            rtfGiocata.SelectionColor = colore
            If Not (colorebk = Nothing) Then
                rtfGiocata.SelectionBackColor = colorebk
            Else
                rtfGiocata.SelectionBackColor = rtfGiocata.BackColor
            End If

            ' The box keeps the font it is given (Mono draws with it later), so the two fonts are
            ' made once and released when the form is disposed.
            If m_fontGrassetto Is Nothing Then
                m_fontGrassetto = New Drawing.Font(rtfGiocata.Font, Drawing.FontStyle.Bold)
                m_fontNormale = New Drawing.Font(rtfGiocata.Font, Drawing.FontStyle.Regular)
            End If
            rtfGiocata.SelectionFont = If(bold, m_fontGrassetto, m_fontNormale)
            rtfGiocata.AppendText(testo)


        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub

    ''' <summary>
    ''' Clearing the WithEvents field stops further ElaboratoBook recalculations once the form has
    ''' closed.
    ''' </summary>
    Private Sub frmCashoutAv_Closed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Closed

        m_mercato = Nothing

    End Sub

    Private Sub frmCashoutAv_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        ' Both fonts are created together, so testing one covers both.
        If Not m_fontGrassetto Is Nothing Then
            m_fontGrassetto.Dispose()
            m_fontNormale.Dispose()
        End If
    End Sub

    Private Sub ListView1_DrawColumnHeader(ByVal sender As Object, ByVal e As DrawListViewColumnHeaderEventArgs) Handles ListView1.DrawColumnHeader

        ' Header drawing is passed the column's display index, which can differ from its position
        ' in Columns.
        modMain.BT_LV_DrawColumnHeader(sender, e, sender.Columns(e.ColumnIndex).DisplayIndex)

    End Sub

    Private Sub ListView1_DrawItem(ByVal sender As Object, ByVal e As DrawListViewItemEventArgs) Handles ListView1.DrawItem

        ' Rows and cells are drawn by the list itself; only the headers are custom drawn.
        e.DrawDefault = True

    End Sub

    Private Sub ListView1_DrawSubItem(ByVal sender As Object, ByVal e As DrawListViewSubItemEventArgs) Handles ListView1.DrawSubItem
        e.DrawDefault = True
    End Sub

    ''' <summary>
    ''' Clicking a preset row moves the trackbar to that row's value. Setting Value from code does
    ''' not raise Scroll, so the ratio update and recalculation are repeated here.
    ''' </summary>
    Private Sub ListView1_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles ListView1.MouseClick
        Try

            If ListView1.SelectedItems.Count = 1 Then
                Select Case ListView1.SelectedItems(0).Index
                    Case 0
                        TrackBar1.Value = 0
                    Case 1
                        TrackBar1.Value = 25
                    Case 2
                        TrackBar1.Value = 50
                    Case 3
                        TrackBar1.Value = 75
                    Case 4
                        TrackBar1.Value = 100
                End Select

                lblRapporto.Text = TrackBar1.Value.ToString + " % - " + (100 - TrackBar1.Value).ToString + " %"
                If TrackBar1.Value = 100 Then
                    kscroll = 1000000000000000000D
                Else
                    kscroll = TrackBar1.Value / (100 - TrackBar1.Value)
                End If
                ricalcolaCO()

            End If

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub

    Private Sub BtnOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnOk.Click
        Try

            Dim sv, sp As Decimal

            Dim BACKLAY As Boolean
            Dim quota As Decimal
            Dim stakecalcolato As Decimal

            getParameters(kscroll, quota, stakecalcolato, sv, sp, BACKLAY)

            ' Recomputed with current prices. If the stake is not positive or the chosen side has
            ' no real price (1.01 or 1000 was used), the display is refreshed and no bet is
            ' placed.
            If stakecalcolato <= 0 OrElse If(BACKLAY, m_mercato.getBestAvToBack(m_runnerindex, False), m_mercato.getBestAvToLay(m_runnerindex, False)) = 0 Then
                ricalcolaCO()
                Exit Sub
            End If

            ' Open bets on this runner are cancelled on both sides across the 1.01 to 1000 price
            ' range before the cash-out bet is placed.
            m_mercato.GestisciCancellaScommesse(m_runnerindex, STRTG_tipoLato.Entrambi, 1.01D, 1000D, 0, "")

            m_mercato.MKT_gestisciPiazzaScommessa("Cash Out", Me, quota, IIf(BACKLAY, Side.BACK, Side.LAY), stakecalcolato, m_runnerindex, False, GLOB_MAINFORM.getTipoPersistenzaSel(), False, False, False, True, False)

            ' Released before closing so no book event recalculates on a closing form.
            m_mercato = Nothing

            Close()
            Dispose()

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub

    ''' <summary>
    ''' The form works as a popup: losing focus closes and disposes it, then the main form and owner
    ''' are raised.
    ''' </summary>
    Private Sub frmCashoutAv_Deactivate(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Deactivate
        Try

            m_mercato = Nothing
            Close()
            GLOB_MAINFORM.BringToFront()
            RIFOWNER.BringToFront()
            Dispose()

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub


    Private Sub frmCashoutAv_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Try

            ' The main form is activated first, then the owner's parent or a detached window's
            ' market form when either is not an MDI child of the main form, and finally the owner
            ' itself, so the owner ends on top.
            GLOB_MAINFORM.Activate()
            If Not RIFOWNER.ParentForm Is Nothing AndAlso
               Not GLOB_MAINFORM.MdiChildren.Contains(RIFOWNER.ParentForm) Then
                RIFOWNER.ParentForm.BringToFront()
            End If
            If TypeOf (RIFOWNER) Is frmDetached AndAlso
               Not GLOB_MAINFORM.MdiChildren.Contains(CType(RIFOWNER, frmDetached).rifFRMMercato) Then
                CType(RIFOWNER, frmDetached).rifFRMMercato.BringToFront()
            End If
            RIFOWNER.BringToFront()

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub

    ''' <summary>
    ''' In the dark theme the list is redrawn once the form is visible so the area beyond the
    ''' headers takes the scheme colours.
    ''' </summary>
    Private Sub frmCashoutAv_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown

        If GLOB_ISTEMASCURO Then
            modListViewHeader.forzaRidisegnoOltreHeader(ListView1)
        End If
    End Sub

End Class
