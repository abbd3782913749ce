' Mirrors the live market into an attached Excel worksheet and runs the custom title bar of the
' borderless market window, which can be embedded in the main form's Panel2 or detached as a
' top-level window. ExcelUpdate reads m_btmercato's market book and runners and writes them to
' fixed cells. Before each write pass, ExcelIsAlive probes the sheet. If the probe fails, the
' connection fields are cleared the same way as the toolbar's manual disconnect. The maximize,
' drag and detach handlers finish with UpdateBtnWindowMaxImage so the maximize icon follows
' WindowState.
Imports System.Reflection

Imports Betfair.ESAClient.Protocol

Partial Public Class frmMercato
    Inherits Form

    ''' <summary>
    ''' Windows message for a left-button press in the non-client area; sending it with hit-test
    ''' code 2 (caption) makes the system run its own window drag.
    ''' </summary>
    Private Const WM_NCLBUTTONDOWN As Integer = &HA1

    ''' <summary>
    ''' Reading the sheet's Name is only a probe and its value is discarded. If the sheet can no
    ''' longer be reached, or myExcelSheet is Nothing, the access throws and the result is False.
    ''' </summary>
    Private Function ExcelIsAlive() As Boolean
        Try
            Dim t As String
            t = myExcelSheet.Name
            Return True
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fixed layout: B2 timestamp, B3 market status, B4 in-play text, B5 total matched, B6 runner
    ''' count, B7 active runners, C8:E8 bet counts. Each runner then gets two rows from row 11,
    ''' prices on the first and sizes on the second. For example, runner 3 uses rows 11+(3-1)*2 = 15
    ''' and 16.
    ''' </summary>
    Private Sub ExcelUpdate()
        Try

            ' Exits before probing, so a disconnected form pays no cost per update.
            If myExcelSheet Is Nothing Then Exit Sub

            ' Clears the state exactly as the manual disconnect does, so later calls stop at the
            ' Nothing check above instead of probing a dead sheet every time.
            If ExcelIsAlive() = False Then
                m_ExcelConnected = False
                TSB_Excel.Checked = False
                myExcelSheet = Nothing
                myExcelBook = Nothing
                Exit Sub
            End If

            With myExcelSheet

                .Cells(2, 2) = Now()

                'Stato mercato
                .Cells(3, 2) = m_btmercato.btMarketbook.status.ToString

                If m_btmercato.btMarketbook.inplay Then
                    .Cells(4, 2) = My.Resources.RisorseBT.IN_GIOCO
                Else
                    .Cells(4, 2) = My.Resources.RisorseBT.NON_IN_GIOCO
                End If

                ' Row 8 takes its counts from BTRunner(0), an entry that the runner loop below,
                ' which starts at 1, never touches.
                .Cells(6, 2) = m_numero_runners
                .Cells(7, 2) = m_btmercato.btMarketbook.numberOfActiveRunners
                .Cells(8, 3) = m_btmercato.BTRunner(0).NroScNonAbbinate
                .Cells(8, 4) = m_btmercato.BTRunner(0).NroScAbbinateParzialmente
                .Cells(8, 5) = m_btmercato.BTRunner(0).NroScAbbinateTotalmente

                'Runners
                Dim jrunn As Integer
                ' BTRunner is 1-based here. For each runner, idB0SuMarketBook gives its index into
                ' btMarketbook.runners, and -1 sends it to the blanking branch.
                For irunn As Integer = 1 To m_numero_runners

                    'Trova runner
                    jrunn = m_btmercato.BTRunner(irunn).idB0SuMarketBook

                    ' The profit/loss cell in column B is written even when the runner is missing
                    ' from the market book.
                    .Cells(11 + (irunn - 1) * 2, 2) = m_btmercato.BTRunner(irunn).PLSeVince

                    'Se ok
                    If jrunn > -1 Then

                        'Back
                        For jcell As Integer = 1 To Math.Min(3, m_btmercato.btMarketbook.runners(jrunn).ex.availableToBack.Count)
                            ' Back levels run right to left from column E (6-1=5), so the best
                            ' back price sits in E, the next in D and the third in C. Math.Min
                            ' caps the ladder at three levels, and values are rounded to two
                            ' decimals.
                            .Cells(11 + (irunn - 1) * 2, 6 - jcell) = Math.Round(m_btmercato.btMarketbook.runners(jrunn).ex.availableToBack(jcell - 1).price, 2)
                            .Cells(11 + (irunn - 1) * 2 + 1, 6 - jcell) = Math.Round(m_btmercato.btMarketbook.runners(jrunn).ex.availableToBack(jcell - 1).size, 2)
                        Next

                        'Cancella colonne avanzate
                        For jcell As Integer = m_btmercato.btMarketbook.runners(jrunn).ex.availableToBack.Count + 1 To 3
                            ' Blanks levels the book no longer offers so prices from the previous
                            ' update don't linger. With Count=1, jcell runs 2 to 3 and clears
                            ' columns D and C. With Count of 3 or more, the loop doesn't run.
                            .Cells(11 + (irunn - 1) * 2, 6 - jcell) = ""
                            .Cells(11 + (irunn - 1) * 2 + 1, 6 - jcell) = ""
                        Next

                        'Lay
                        For jcell As Integer = 1 To Math.Min(3, m_btmercato.btMarketbook.runners(jrunn).ex.availableToLay.Count)
                            ' Lay levels run left to right from column F (5+1=6), mirroring the
                            ' back side, so the best back and best lay prices sit side by side in
                            ' E and F.
                            .Cells(11 + (irunn - 1) * 2, 5 + jcell) = Math.Round(m_btmercato.btMarketbook.runners(jrunn).ex.availableToLay(jcell - 1).price, 2)
                            .Cells(11 + (irunn - 1) * 2 + 1, 5 + jcell) = Math.Round(m_btmercato.btMarketbook.runners(jrunn).ex.availableToLay(jcell - 1).size, 2)
                        Next
                        'Cancella colonne avanzate
                        For jcell As Integer = m_btmercato.btMarketbook.runners(jrunn).ex.availableToLay.Count + 1 To 3
                            ' Same stale-level clearing as on the back side, for columns G and H.
                            .Cells(11 + (irunn - 1) * 2, 5 + jcell) = ""
                            .Cells(11 + (irunn - 1) * 2 + 1, 5 + jcell) = ""
                        Next

                        .Cells(11 + (irunn - 1) * 2, 9) = m_btmercato.btMarketbook.runners(jrunn).lastPriceTraded
                        .Cells(11 + (irunn - 1) * 2, 10) = m_btmercato.btMarketbook.runners(jrunn).totalMatched

                    Else

                        'Cancella colonne avanzate
                        For jcell = 1 To 3
                            .Cells(11 + (irunn - 1) * 2, 6 - jcell) = ""
                            .Cells(11 + (irunn - 1) * 2 + 1, 6 - jcell) = ""
                        Next

                        For jcell = 1 To 3
                            .Cells(11 + (irunn - 1) * 2, 5 + jcell) = ""
                            .Cells(11 + (irunn - 1) * 2 + 1, 5 + jcell) = ""
                        Next

                        .Cells(11 + (irunn - 1) * 2, 9) = ""
                        .Cells(11 + (irunn - 1) * 2, 10) = ""
                    End If

                Next

                .Cells(5, 2) = m_btmercato.btMarketbook.totalMatched

                ' F2 and F3 are written only when risCalcio exists; otherwise they keep whatever
                ' they held before.
                If risCalcio IsNot Nothing Then
                    .Cells(2, 6) = risCalcio.GetRisultato
                    .Cells(3, 6) = risCalcio.MinutoVero
                End If
            End With

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' The button's Checked state doubles as the connection flag shown to the user. It is set only
    ''' when ExcelConnect reports success, so a failed connect leaves it unchecked.
    ''' </summary>
    Private Sub TSB_Excel_Click(sender As Object, e As EventArgs) Handles TSB_Excel.Click
        Try

            If TSB_Excel.Checked = False Then
                If ExcelConnect() Then
                    TSB_Excel.Checked = True
                End If
            Else
                ' The connection is dropped only when the dialog returns MsgBoxResult.Ok; any
                ' other result leaves it intact.
                If ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Excel_Disconnetti, My.Resources.RisorseBT.Conferma_disconnessione, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 0, 0, False, "") = MsgBoxResult.Ok Then
                    m_ExcelConnected = False
                    TSB_Excel.Checked = False
                    myExcelSheet = Nothing
                    myExcelBook = Nothing
                End If
            End If

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try
    End Sub

    Private Sub BtnWindowClose_Click(sender As Object, e As EventArgs) Handles BtnWindowClose.Click
        Me.Close()
    End Sub

    Private Sub BtnWindowMin_Click(sender As Object, e As EventArgs) Handles BtnWindowMin.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub BtnWindowMax_Click(sender As Object, e As EventArgs) Handles BtnWindowMax.Click
        Try

            If Me.WindowState = FormWindowState.Normal Then

                Me.WindowState = FormWindowState.Maximized

            Else

                Me.WindowState = FormWindowState.Normal

                ' When still embedded, restoring recentres the form in Panel2. For example, a
                ' panel width of 1000 and a form width of 600 give Left = 200. The division yields
                ' a Double that VB rounds to even on conversion, so 601/2 = 300.5 becomes 300.
                If Me.Parent IsNot Nothing Then
                    Me.Left = (GLOB_MAINFORM.SplitContainerMain.Panel2.Width - Me.Width) / 2
                    Me.Top = (GLOB_MAINFORM.SplitContainerMain.Panel2.Height - Me.Height) / 2
                End If

            End If

            UpdateBtnWindowMaxImage()

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub PanelTitolo_MouseDown(sender As Object, e As MouseEventArgs) Handles PanelTitolo.MouseDown
        Try

            ' The double-click test comes first, so the second click of a double-click toggles
            ' maximize instead of starting a drag.
            If e.Clicks = 2 Then

                If Me.WindowState = FormWindowState.Normal Then
                    Me.WindowState = FormWindowState.Maximized
                Else
                    Me.WindowState = FormWindowState.Normal
                End If

            ElseIf e.Button = MouseButtons.Left Then

                ' The control captured the mouse on press; releasing it lets the system-driven
                ' caption drag started by the next call receive mouse input.
                ReleaseCapture()
                SendMessage(Me.Handle, WM_NCLBUTTONDOWN, 2, 0)

            End If

            UpdateBtnWindowMaxImage()

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' When maximized, the button shows the restore image (_12_normal); otherwise it shows the
    ''' maximize image. With the dark theme, both are colour-inverted.
    ''' </summary>
    Private Sub UpdateBtnWindowMaxImage()
        Try
            ' The suspend/resume pair keeps the image swap from triggering a layout pass before
            ' the method finishes.
            Me.SuspendLayout()
            If Me.WindowState = FormWindowState.Maximized Then
                If GLOB_ISTEMASCURO Then
                    BtnWindowMax.Image = InvertImageColors(My.Resources.RisorseBT._12_normal)
                Else
                    BtnWindowMax.Image = My.Resources.RisorseBT._12_normal
                End If
            Else
                If GLOB_ISTEMASCURO Then
                    BtnWindowMax.Image = InvertImageColors(My.Resources.RisorseBT._12_maximize)
                Else
                    BtnWindowMax.Image = My.Resources.RisorseBT._12_maximize
                End If
            End If
            Me.ResumeLayout()
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Draws a one-pixel frame because the window has no system border.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(e As PaintEventArgs)

        Try
            MyBase.OnPaintBackground(e)

            'Bordo
            Dim rct As New Rectangle(0, 0, Me.ClientSize.Width - 1, Me.ClientSize.Height - 1)
            ' The rectangle is one pixel smaller than the client area because DrawRectangle paints
            ' the right and bottom edges at x+width and y+height, which would otherwise fall
            ' outside the visible area.
            e.Graphics.DrawRectangle(m_penna_bordo, rct)
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors PanelTitolo_MouseDown so that the title label also acts as a drag and double-click
    ''' area.
    ''' </summary>
    Private Sub lblWindowTitolo_MouseDown(sender As Object, e As MouseEventArgs) Handles lblWindowTitolo.MouseDown

        Try

            If e.Clicks = 2 Then

                If Me.WindowState = FormWindowState.Normal Then
                    Me.WindowState = FormWindowState.Maximized
                Else
                    Me.WindowState = FormWindowState.Normal
                End If

            ElseIf e.Button = MouseButtons.Left Then

                ReleaseCapture()
                SendMessage(Me.Handle, WM_NCLBUTTONDOWN, 2, 0)

            End If

            UpdateBtnWindowMaxImage()

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Below 1000, the volume is shown as whole currency units. From 1000 up, it is shown in
    ''' thousands with one decimal, e.g. 12345 gives the symbol, then 12.3, then K. The symbol comes
    ''' from BTNUMBERFORMAT, but FormatNumber uses the current culture's separators. On error the
    ''' result is an empty string.
    ''' </summary>
    Private Function formattaVolumeK(volume As Decimal) As String
        Try
            If volume < 1000 Then
                formattaVolumeK = volume.ToString("C0", BTNUMBERFORMAT)
            Else
                formattaVolumeK = BTNUMBERFORMAT.CurrencySymbol & FormatNumber(volume / 1000, 1) & "K"
            End If
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            formattaVolumeK = ""
        End Try
    End Function

    'Set as toplevel window
    Private Sub BtnWindowDetach_Click(sender As Object, e As EventArgs) Handles BtnWindowDetach.Click
        Try

            ' The screen position must be taken while the form still has its parent. Once Parent
            ' is cleared, Location is read as screen coordinates.
            Dim pos As Point = Me.Parent.PointToScreen(Me.Location)
            GLOB_MAINFORM.SplitContainerMain.Panel2.Controls.Remove(Me)
            Me.Visible = True
            Me.Parent = Nothing
            Me.TopLevel = True
            ' Once the form is top-level, the detach button no longer applies, and the topmost
            ' toggle becomes visible with its image and TopMost state restored from eratopmost.
            BtnWindowDetach.Visible = False
            Me.WindowState = FormWindowState.Normal
            UpdateBtnWindowMaxImage()

            RiposizionaControlliForm()

            BtnTopMost.Visible = True
            Me.TopMost = eratopmost

            If GLOB_ISTEMASCURO Then
                If eratopmost Then
                    BtnTopMost.Image = InvertImageColors(My.Resources.RisorseBT._12_topmost)
                Else
                    BtnTopMost.Image = InvertImageColors(My.Resources.RisorseBT._12_notopmost)
                End If
            Else
                If eratopmost Then
                    BtnTopMost.Image = My.Resources.RisorseBT._12_topmost
                Else
                    BtnTopMost.Image = My.Resources.RisorseBT._12_notopmost
                End If
            End If

            'Ricalcola posizione
            pos.X = pos.X - 10     'Per simulare bordo
            ' The 10-pixel shift is clamped to the screen origin. For example, a panel point at
            ' screen (5, 200) becomes (-5, 190) and then (0, 190).
            pos.Y = pos.Y - 10     'Per simulare bordo
            pos.X = Math.Max(pos.X, 0)
            pos.Y = Math.Max(pos.Y, 0)
            Me.Location = pos

            Me.Show()

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' The star icon follows whether the sport/event/market triple is already stored. Unlike the
    ''' title-bar icons, it is not inverted for the dark theme.
    ''' </summary>
    Private Sub AggiornatiPreferiti()
        If PREF_GiaPreferito(FRMMKT_idsport, FRMMKT_idevento, FRMMKT_idMercato) Then
            BtnPreferiti.Image = My.Resources.RisorseBT._12_pref_on
        Else
            BtnPreferiti.Image = My.Resources.RisorseBT._12_pref_off
        End If
    End Sub

    Private Sub BtnPreferiti_Click(sender As Object, e As EventArgs) Handles BtnPreferiti.Click
        Try
            ' The market start time is converted to local time before being stored with the
            ' favourite.
            PREF_Toggle(FRMMKT_idsport, FRMMKT_idevento, FRMMKT_idMercato, m_btmercato.btMarketcatalogue.marketName, m_btmercato.btMarketcatalogue.marketStartTime.ToLocalTime, True)
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Both bet labels make the same call, on both sides (Entrambi) with the fixed values 1.01 and
    ''' 1000. Only the fifth argument differs: 1 here and 2 in lblScommesseP_Click.
    ''' </summary>
    Private Sub lblScommesseA_Click(sender As Object, e As EventArgs) Handles lblScommesseA.Click

        Try

            m_btmercato.GestisciCancellaScommesse(0, STRTG_tipoLato.Entrambi, 1.01D, 1000, 1, "")

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub lblScommesseP_Click(sender As Object, e As EventArgs) Handles lblScommesseP.Click

        Try

            m_btmercato.GestisciCancellaScommesse(0, STRTG_tipoLato.Entrambi, 1.01D, 1000, 2, "")

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

End Class
