' Event handlers for the bookladder control. Mouse handlers scroll the ladder by passing a new
' first row to SetPrimaRigaVisibile, and they highlight or cancel bets in lvMyBets. Market events
' from BL_BTmercato refresh the win button or the automation picture. Other handlers draw themed
' tabs, open the cash-out form below its button, and append formatted text to the bet box. Every
' handler with a Try block swallows its exceptions, so a failure leaves the UI unchanged rather
' than crashing the host form.
Imports System.Drawing.Drawing2D
Imports System.Reflection
Imports SyriRen.clsBTMercato
Imports SyriRen.modOpzioni


Partial Public Class bookladder
  Inherits System.Windows.Forms.UserControl

  ''' <summary>
  ''' Tracks which row's cancel cell is under the pointer in m_lvmybets_evid_row, where -1 means
  ''' none. DirtyLV makes sure the list repaints only when that index actually changes, so moving
  ''' within the same cell causes no redraw.
  ''' </summary>
  Private Sub lvMyBets_MouseMove(sender As Object, e As MouseEventArgs) Handles lvMyBets.MouseMove
    Dim DirtyLV As Boolean
    Try
      If BL_BTmercato Is Nothing Then Exit Sub

      ' If rows were removed and the stored index now points past the end, the highlight is
      ' dropped.
      If Me.m_lvmybets_evid_row >= lvMyBets.Items.Count Then
        Me.m_lvmybets_evid_row = -1
        DirtyLV = True
      End If

      'posso evidenziare riga
      Dim HTI As ListViewHitTestInfo = lvMyBets.HitTest(e.X, e.Y)
      If HTI.Item IsNot Nothing Then
        If HTI.Item.Index > -1 AndAlso HTI.SubItem IsNot Nothing Then
          ' Only a non-empty cancel cell counts. For example, hovering the cancel cell of row 2
          ' sets the index to 2, and moving onto any other column resets it to -1.
          If HTI.SubItem Is HTI.Item.SubItems(COLONNAMYBETSCANCELLA) AndAlso HTI.SubItem.Text <> "" Then
            If Me.m_lvmybets_evid_row <> HTI.Item.Index Then
              Me.m_lvmybets_evid_row = HTI.Item.Index
              DirtyLV = True
            End If
          Else
            If Me.m_lvmybets_evid_row > -1 Then
              Me.m_lvmybets_evid_row = -1
              DirtyLV = True
            End If
          End If
        End If
      Else
        ' The pointer is over empty list space, so any existing highlight is cleared.
        If Me.m_lvmybets_evid_row > -1 Then
          Me.m_lvmybets_evid_row = -1
          DirtyLV = True
        End If
      End If
      If DirtyLV Then Me.lvMyBets.Invalidate()

    Catch ex As Exception
      Dim mb As MethodBase = MethodBase.GetCurrentMethod()
      Dim st1 As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o As ParameterInfo) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
    End Try
  End Sub

  ''' <summary>
  ''' Cancels one bet when its non-empty cancel cell is clicked, and only while the market is OPEN.
  ''' The item's Tag is used as the bet id and is sent as a one-element list together with the
  ''' configured bet tag.
  ''' </summary>
  Private Sub lvMyBets_MouseUp(sender As Object, e As MouseEventArgs) Handles lvMyBets.MouseUp
    Try
      If Me.BL_BTmercato.btMarketbook.status = MarketStatus.OPEN Then
        Dim HTI As ListViewHitTestInfo = lvMyBets.HitTest(e.X, e.Y)
        If HTI.Item IsNot Nothing AndAlso HTI.Item.Index > -1 AndAlso HTI.SubItem Is HTI.Item.SubItems(COLONNAMYBETSCANCELLA) AndAlso HTI.SubItem.Text <> "" Then
          Dim lstDaCan As New List(Of String)
          lstDaCan.Add(HTI.Item.Tag)
          Me.BL_BTmercato.CancellaScommesseConID(BTOptions.Trading.BetTag, lstDaCan, "", False)
        End If
      End If

    Catch ex As Exception
      Dim mb As MethodBase = MethodBase.GetCurrentMethod()
      Dim st1 As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o As ParameterInfo) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
    End Try
  End Sub


  ''' <summary>
  ''' Appends text to rtfScommessa in the given colour, weight and optional background. The
  ''' selection formatting is set before AppendText so that the new text takes it on. Callers build
  ''' multi-coloured messages by calling this once per segment.
  ''' </summary>
  Public Sub ScriviTXTScomm(ByVal testo As String, ByVal bold As Boolean, ByVal colore As Color, Optional colorebk As Color = Nothing)
    Try
      Me.rtfScommessa.SelectionColor = colore

      ' If no background is passed, the default colour is used and the system control colour is
      ' applied instead.
      If colorebk <> Nothing Then
        Me.rtfScommessa.SelectionBackColor = colorebk
      Else
        Me.rtfScommessa.SelectionBackColor = SystemColors.Control
      End If
      If bold = True Then
        Me.rtfScommessa.SelectionFont = New Font(Me.rtfScommessa.Font, FontStyle.Bold)
      Else
        Me.rtfScommessa.SelectionFont = New Font(Me.rtfScommessa.Font, FontStyle.Regular)
      End If
      Me.rtfScommessa.AppendText(testo)
    Catch ex As Exception
      Dim mb As MethodBase = MethodBase.GetCurrentMethod()
      Dim st1 As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o As ParameterInfo) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
    End Try
  End Sub

  ''' <summary>
  ''' Keeps at most one cash-out form open. Any existing instances are closed and disposed first;
  ''' ToList copies the collection so that closing forms does not change OpenForms while it is being
  ''' looped over.
  ''' </summary>
  Private Sub BtnCashoutAv_Click(sender As Object, e As EventArgs) Handles BtnCashoutAv.Click
    Try
      For Each frm As frmCashoutAv In Application.OpenForms.OfType(Of frmCashoutAv)().ToList()
        frm.Close()
        frm.Dispose()
      Next

      Dim FR As New frmCashoutAv
      FR.setMKT(Me.BL_BTmercato, Me.iBTR_selezionato, Me.ParentForm)

      FR.StartPosition = FormStartPosition.Manual
      ' Places the form just below the button. If it would run past the screen's right edge, it is
      ' shifted left. For example, with a screen width of 1920, a form width of 400 and X at 1700,
      ' X becomes 1520.
      FR.Location = Me.PointToScreen(Me.BtnCashoutAv.Location) + New Drawing.Size(0, Me.BtnCashoutAv.Height)
      If FR.Location.X + FR.Size.Width > Screen.GetBounds(Me.ParentForm).Width Then
        FR.Location = New Drawing.Point(Screen.GetBounds(Me.ParentForm).Width - FR.Size.Width, FR.Location.Y)
      End If
      FR.Show(Me.ParentForm)
      ' With the dark theme on, the form's list is forced to redraw beyond its header after it is
      ' shown.
      If GLOB_ISTEMASCURO Then
        forzaRidisegnoOltreHeader(FR.ListView1)
      End If
    Catch ex As Exception
      Dim mb As MethodBase = MethodBase.GetCurrentMethod()
      Dim st1 As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o As ParameterInfo) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
    End Try
  End Sub

  Private Sub PicGrid_MouseDown(sender As Object, e As MouseEventArgs) Handles PicGrid.MouseDown
    ' Stores the click point in PicGrid's client coordinates, converted from the screen mouse
    ' position, for later use.
    Me.m_picgridposclick = sender.PointToClient(Control.MousePosition)
  End Sub

  ''' <summary>
  ''' The list is owner-drawn, but items and subitems are left to default rendering.
  ''' </summary>
  Private Sub lvMatched_DrawItem(sender As Object, e As DrawListViewItemEventArgs) Handles lvMatched.DrawItem
    e.DrawDefault = True
  End Sub

  Private Sub lvMatched_DrawSubItem(sender As Object, e As DrawListViewSubItemEventArgs) Handles lvMatched.DrawSubItem
    e.DrawDefault = True
  End Sub

  ''' <summary>
  ''' Paints the whole tab strip. The background is filled first, then for each tab the selected one
  ''' gets its highlight brush and every caption is drawn with the theme brush. When ItemSize.Height
  ''' is 1 or less, only the background is painted.
  ''' </summary>
  Private Sub TabGrafico_DrawItem(sender As Object, e As DrawItemEventArgs) Handles TabGrafico.DrawItem
    Try
      e.Graphics.FillRectangle(temaSelezionato.TabControlBG, sender.clientrectangle)
      If Me.TabGrafico.ItemSize.Height > 1 Then
        'DISEGNO IL BG DELLA TABPAGE
        Dim indicetabpage As Integer
        For indicetabpage = 0 To sender.TabPages.Count - 1

          Dim tabpage As TabPage = sender.TabPages(indicetabpage)
          Dim tabrectangle As Rectangle = sender.GetTabRect(indicetabpage)
          If sender.SelectedIndex = indicetabpage Then
            e.Graphics.FillRectangle(temaSelezionato.TabControlBGSel, tabrectangle)
          End If
          e.Graphics.DrawString(sender.TabPages(indicetabpage).Text, e.Font, temaSelezionato.brush_genericFG, tabrectangle, GLOB_sf_centrosx)
        Next
      End If

    Catch ex As Exception
      Dim mb As MethodBase = MethodBase.GetCurrentMethod()
      Dim st1 As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o As ParameterInfo) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
    End Try
  End Sub

  ''' <summary>
  ''' Both the expected-win change and a match event refresh the win button through
  ''' AggPulsanteVincita.
  ''' </summary>
  Private Sub BL_BTmercato_CambiataPrevisioneVincita(ByRef sender As Object) Handles BL_BTmercato.CambiataPrevisioneVincita
    Try
      Me.AggPulsanteVincita()
    Catch ex As Exception
      Dim mb As MethodBase = MethodBase.GetCurrentMethod()
      Dim st1 As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o As ParameterInfo) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
    End Try
  End Sub

  Private Sub BL_BTmercato_EV_AUTOM_VariataStrategia(ByRef sender As Object, indice1to5 As Integer, tipovariazione As eventiVariazioneStrategia) Handles BL_BTmercato.EV_AUTOM_VariataStrategia
    Try
      ' A hidden automation picture is not repainted.
      If Me.Pic_Automazione.Visible Then
        Me.Pic_Automazione.Invalidate()
      End If

    Catch ex As Exception
      Dim mb As MethodBase = MethodBase.GetCurrentMethod()
      Dim st1 As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o As ParameterInfo) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
    End Try
  End Sub

  Private Sub BL_BTmercato_EventoAbbinamentoAvvenuto(ByRef sender As Object) Handles BL_BTmercato.EventoAbbinamentoAvvenuto
    Try
      Me.AggPulsanteVincita()
    Catch ex As Exception
      Dim mb As MethodBase = MethodBase.GetCurrentMethod()
      Dim st1 As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o As ParameterInfo) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
    End Try
  End Sub

  Private Sub btnChartClose_Click(sender As Object, e As EventArgs) Handles btnChartClose.Click
    ' Closing the chart only unchecks its menu item, so whatever reacts to that item's state does
    ' the hiding.
    Me.PannelloInferioreTSMI.Checked = False
  End Sub

  Private Sub BtnUP_Click(sender As Object, e As EventArgs) Handles BtnUP.Click
    Try
      ' Scrolls one row up; the down button scrolls one row down. Range limits are left to
      ' SetPrimaRigaVisibile.
      Me.SetPrimaRigaVisibile(Me.m_primariga - 1)
    Catch ex As Exception
      Dim mb As MethodBase = MethodBase.GetCurrentMethod()
      Dim st1 As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o As ParameterInfo) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
    End Try
  End Sub

  Private Sub BtnDOWN_Click(sender As Object, e As EventArgs) Handles BtnDOWN.Click
    Try
      Me.SetPrimaRigaVisibile(Me.m_primariga + 1)
    Catch ex As Exception
      Dim mb As MethodBase = MethodBase.GetCurrentMethod()
      Dim st1 As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o As ParameterInfo) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
    End Try
  End Sub

  Private Sub picBook_MouseMove(sender As Object, e As MouseEventArgs) Handles picBook.MouseMove
    Try
      ' Dragging with the middle button maps the pointer's height onto the whole ladder. For
      ' example, with a height of 500, Y at 250 and RigaLadderMax at 350, the first row becomes
      ' 175. The float result is rounded when it is assigned to an Integer.
      If Me.BL_BTmercato.btMarketbook.status = MarketStatus.OPEN AndAlso e.Button = Windows.Forms.MouseButtons.Middle Then
        Dim primariga As Integer = e.Y / Me.picBook.Height * Me.BL_BTmercato.RigaLadderMax
        Me.SetPrimaRigaVisibile(primariga)
      End If
    Catch ex As Exception
      Dim mb As MethodBase = MethodBase.GetCurrentMethod()
      Dim st1 As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o As ParameterInfo) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
    End Try
  End Sub

  Private Sub picBook_MouseWheel(sender As Object, e As MouseEventArgs) Handles picBook.MouseWheel, PicGrid.MouseWheel
    Try
      If Me.BL_BTmercato.btMarketbook.status = MarketStatus.OPEN Then
        ' One wheel notch (Delta 120) moves five rows, and rolling up moves toward row 0. For
        ' example, a Delta of -240 adds 10 to m_primariga.
        Me.SetPrimaRigaVisibile(Me.m_primariga - 5 * e.Delta / 120)
      End If
    Catch ex As Exception
      Dim mb As MethodBase = MethodBase.GetCurrentMethod()
      Dim st1 As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o As ParameterInfo) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
    End Try
  End Sub

  Private Sub BtnDOWN_To1_Click(sender As Object, e As EventArgs) Handles BtnDOWN_To1.Click
    ' Jumps to the last row, m_RigaLadderMax, while the other button jumps to row 0. On load the
    ' ladder also starts at the last row.
    Me.SetPrimaRigaVisibile(Me.m_RigaLadderMax)
  End Sub

  Private Sub BtnUPTo1000_Click(sender As Object, e As EventArgs) Handles BtnUPTo1000.Click
    Me.SetPrimaRigaVisibile(0)
  End Sub

  Private Sub picBook_DoubleClick(sender As Object, e As EventArgs) Handles picBook.DoubleClick
    Me.CentraLadder()
  End Sub

  Private Sub bookladder_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    Me.SetPrimaRigaVisibile(Me.m_RigaLadderMax)
  End Sub

End Class
