' Shared UI and data helpers for grids, list views, theme colours, odds selectors and the market
' list. The update helpers write a value or colour only when it differs from what is shown, and
' return whether anything changed. The odds routines fill a DomainUpDown with a descending list of
' prices and snap typed text onto it. The module-level temaSelezionato, temaStandard,
' BTListaMercati and BTNUMBERFORMAT are read but never assigned here. Every routine catches its
' own exceptions, builds a reflection signature of itself, and returns a fallback instead of
' rethrowing.
Partial Public Module modMain


  ''' <summary>
  ''' Returns True when the cell's text, fore colour or background was actually rewritten.
  ''' Out-of-range columns and rows past the end return False without touching the grid.
  ''' </summary>
  Public Function aggCella(ByRef grid As DataGridView, ByVal riga As Integer, ByVal colonna As Integer, ByVal valore As String, Optional ByVal ColoreTesto As Color = Nothing, Optional ByVal ColoreSfondo As Color = Nothing, Optional ByVal ColoreBlinkaSeCambiato As Color = Nothing) As Boolean
    ' ATTENZIONE colonna e riga partono da ZERO! quindi sono una in meno rispetto a quanto vedi stampato (perchè il conteggio parte da 0).
    Dim veracambiamento, verosfondo As Boolean
    ' esegue l'aggiornamento e ritorna se sono state effettuate modifiche
    Try
      Dim ritorno As Boolean = False
      If colonna < 0 Then Return False
      If colonna > (grid.ColumnCount - 1) Then Return False
      If riga > (grid.RowCount - 1) Then Return False
      verosfondo = False
      ' An empty cell receiving an empty valore stays Nothing and reports no change. A first fill
      ' never sets veracambiamento, so it never blinks.
      If grid.Rows(riga).Cells(colonna).Value Is Nothing Then
        If valore <> "" Then
          grid.Rows(riga).Cells(colonna).Value = valore
          ritorno = True
        End If
      Else
        ' Compares by string form, so a cell holding "2.5" that receives "2.50" counts as changed
        ' and is rewritten.
        If grid.Rows(riga).Cells(colonna).Value.ToString <> valore Then
          veracambiamento = True
          grid.Rows(riga).Cells(colonna).Value = valore
          ritorno = True
        End If
      End If
      ' An omitted Color argument equals Nothing, so that colour is left as it is rather than
      ' reset.
      If ColoreTesto <> Nothing Then
        If grid.Rows(riga).Cells(colonna).Style.ForeColor <> ColoreTesto Then
          grid.Rows(riga).Cells(colonna).Style.ForeColor = ColoreTesto
          ritorno = True
        End If
      End If
      ' The blink colour applies only when an existing value changed. It also forces black text
      ' over any ColoreTesto set just above. ritorno is already True in that case, so it is not
      ' set again.
      If ColoreBlinkaSeCambiato <> Nothing Then
        If veracambiamento = True Then
          grid.Rows(riga).Cells(colonna).Style.BackColor = ColoreBlinkaSeCambiato
          grid.Rows(riga).Cells(colonna).Style.ForeColor = Color.Black

          verosfondo = True
        End If
      End If
      ' When the blink colour was applied, ColoreSfondo is skipped. The next call with an
      ' unchanged value restores the normal background.
      If ColoreSfondo <> Nothing And verosfondo = False Then
        If grid.Rows(riga).Cells(colonna).Style.BackColor <> ColoreSfondo Then
          grid.Rows(riga).Cells(colonna).Style.BackColor = ColoreSfondo
          ritorno = True
        End If
      End If
      Return ritorno
    Catch ex As Exception
      ' Builds a text signature from the reflected type name, the method name and the
      ' comma-separated "type name" pairs of its parameters; the Catch then returns the fallback.
      Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
      Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Same change-detecting update as aggCella, applied to a ListView sub-item, including its bold
  ''' state.
  ''' </summary>
  Public Function SetLVSubItem(ByVal lis As ListViewItem.ListViewSubItem, ByVal valore As String, Optional ByVal ColoreSfondo As Color = Nothing, Optional ByVal ColoreCarattere As Color = Nothing, Optional ByVal in_grassetto As Boolean = False) As Boolean
    Dim cambiato As Boolean
    Try
      If lis.Text <> valore Then
        lis.Text = valore
        cambiato = True
      End If

      If ColoreSfondo <> Nothing Then
        If lis.BackColor <> ColoreSfondo Then
          lis.BackColor = ColoreSfondo
          cambiato = True
        End If
      End If
      If ColoreCarattere <> Nothing Then
        If lis.ForeColor <> ColoreCarattere Then
          lis.ForeColor = ColoreCarattere
          cambiato = True
        End If
      End If
      ' in_grassetto defaults to False, so callers that omit it clear the bold. The new Font carries
      ' only the one style, so any other style on the sub-item is dropped.
      If in_grassetto = True And lis.Font.Bold = False Then
        lis.Font = New Font(lis.Font, FontStyle.Bold)
        cambiato = True
      ElseIf in_grassetto = False And lis.Font.Bold = True Then
        lis.Font = New Font(lis.Font, FontStyle.Regular)
        cambiato = True
      End If

      Return cambiato
    Catch ex As Exception
      Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
      Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Checks how much rounding the profit to cents distorts it. For example, sizescommessa 0.5 and
  ''' price 0.99 give 0.005, which rounds to 0.01, so the ratio is 1 and the result is False. With
  ''' 10 and 1.5 the product is -5, the ratio is 0 and the result is True.
  ''' </summary>
  Public Function VerificaProfitRatioLay(ByVal price As Decimal, ByVal sizescommessa As Decimal) As Boolean
    Try
      Dim maxprofittoLay = Math.Round(sizescommessa * (1 - price), 2, MidpointRounding.AwayFromZero)
      Dim maxlosstoLay = sizescommessa * (1 - price)
      ' A zero product, from size 0 or price 1, would divide by zero, so it is accepted outright.
      ' Unlike the back check, the upper bound 0.25 is excluded here.
      If maxlosstoLay <> 0 Then
        Dim ratio = maxprofittoLay / maxlosstoLay - 1
        Return ratio >= -0.2 And ratio < 0.25
      Else
        Return True
      End If
    Catch ex As Exception
      Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
      Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
      Return True
    End Try
  End Function

  ''' <summary>
  ''' Same rounding check on sizescommessa*(price-1). For example, 0.3 at 1.01 gives 0.003, which
  ''' rounds to 0.00, so the ratio is -1 and the result is False. With 2 at 1.01 the product is
  ''' 0.02, the ratio is 0 and the result is True.
  ''' </summary>
  Public Function VerificaProfitRatioBack(ByVal price As Decimal, ByVal sizescommessa As Decimal) As Boolean
    Try
      Dim maxprofittoBack = Math.Round(sizescommessa * (price - 1), 2, MidpointRounding.AwayFromZero)
      Dim maxlosstoBack = sizescommessa * (price - 1)
      If maxlosstoBack <> 0 Then
        Dim ratio = maxprofittoBack / maxlosstoBack - 1
        Return ratio >= -0.2 And ratio <= 0.25
      Else
        Return True
      End If
    Catch ex As Exception
      Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
      Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
      Return True
    End Try
  End Function
  ''' <summary>
  ''' Maps sign to theme colour: positive gives testoLVverde, negative gives testoLVrosso, zero
  ''' gives genericFG. Both branches read temaSelezionato, so forzacoloristd does not alter the
  ''' result.
  ''' </summary>
  Public Function getColorFromDecimal(ByVal valore As Decimal, Optional ByVal forzacoloristd As Boolean = False) As Color
    Try
      If forzacoloristd = True Then
        If valore > 0 Then
          Return temaSelezionato.testoLVverde
        ElseIf valore < 0 Then
          Return temaSelezionato.testoLVrosso
        Else
          Return temaSelezionato.genericFG
        End If
      Else
        If valore > 0 Then
          Return temaSelezionato.testoLVverde
        ElseIf valore < 0 Then
          Return temaSelezionato.testoLVrosso
        Else
          Return temaSelezionato.genericFG
        End If
      End If
    Catch ex As Exception
      Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
      Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
      Return Color.Black
    End Try
  End Function
  ''' <summary>
  ''' Same sign mapping as getColorFromDecimal, but forzacoloristd switches to the temaStandard
  ''' brushes instead of temaSelezionato's.
  ''' </summary>
  Public Function getBrushFromDecimal(ByVal valore As Decimal, Optional ByVal forzacoloristd As Boolean = False) As Brush
    Try
      If forzacoloristd = True Then
        If valore > 0 Then
          Return temaStandard.brush_testoLVverde
        ElseIf valore < 0 Then
          Return temaStandard.brush_testoLVrosso
        Else
          Return temaStandard.brush_genericFG
        End If
      Else
        If valore > 0 Then
          Return temaSelezionato.brush_testoLVverde
        ElseIf valore < 0 Then
          Return temaSelezionato.brush_testoLVrosso
        Else
          Return temaSelezionato.brush_genericFG
        End If
      End If
    Catch ex As Exception
      Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
      Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
      Return Brushes.Black
    End Try
  End Function

  ''' <summary>
  ''' A negative factor scales each channel toward black. A positive factor moves it that fraction
  ''' of the way toward 255. Alpha is kept.
  ''' </summary>
  Public Function ChangeColorBrightness(ByVal color As Color, ByVal correctionFactor As Decimal) As Color
    Try
      ' Gets colors relevant components
      Dim red As Decimal = CDec(color.R)
      Dim green As Decimal = CDec(color.G)
      Dim blue As Decimal = CDec(color.B)

      ' With -0.25 the channels are multiplied by 0.75, so R 200 becomes 150. A factor below -1
      ' makes channels negative, FromArgb throws, and the Catch returns the input colour.
      If (correctionFactor < 0) Then
        correctionFactor = 1 + correctionFactor
        red *= correctionFactor
        green *= correctionFactor
        blue *= correctionFactor
      Else
        ' With 0.5 and R 100 the result is 155*0.5+100 = 177.5, which CInt rounds to even, giving
        ' 178. Factors above 1 are capped by Math.Min.
        red = (255 - red) * correctionFactor + red
        green = (255 - green) * correctionFactor + green
        blue = (255 - blue) * correctionFactor + blue
      End If

      ' Creates and returns new color from old one with adjusted brightness
      Return Color.FromArgb(color.A, CInt(Math.Min(red, 255)), CInt(Math.Min(green, 255)), CInt(Math.Min(blue, 255)))
    Catch ex As Exception
      Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
      Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
      Return color
    End Try
  End Function
  ''' <summary>
  ''' Fills the control with prices from 1000 downward, formatted with "#.##", so 1000 shows as
  ''' "1000" and 2.5 as "2.5".
  ''' </summary>
  Public Sub fillUPDownQuote(ByRef myupdown As DomainUpDown, ByVal classicladder As Boolean)
    Try
      Dim dec As Decimal = 1000

      myupdown.Items.Clear()
      If classicladder = True Then
        Do
          myupdown.Items.Add(dec.ToString("#.##", BTNUMBERFORMAT))
          ' The step depends on the value before subtracting. At 100 the step is 5, giving 95. At
          ' 3 it is 0.02, giving 2.98. Below or at 2 it is 0.01.
          If dec > 100 Then
            dec -= 10
          ElseIf dec > 50 Then
            dec -= 5
          ElseIf dec > 30 Then
            dec -= 2
          ElseIf dec > 20 Then
            dec -= 1
          ElseIf dec > 10 Then
            dec -= 0.5
          ElseIf dec > 6 Then
            dec -= 0.2
          ElseIf dec > 4 Then
            dec -= 0.1
          ElseIf dec > 3 Then
            dec -= 0.05
          ElseIf dec > 2 Then
            dec -= 0.02
          Else
            dec -= 0.01
          End If
          dec = Math.Round(dec, 2)
        Loop Until dec <= 1
      Else
        ' The non-classic ladder lists every hundredth from 1000 down to 1.01, which is 99,900
        ' items.
        Do
          myupdown.Items.Add(dec.ToString("#.##", BTNUMBERFORMAT))
          dec -= 0.01
          dec = Math.Round(dec, 2)
        Loop Until dec <= 1
      End If
    Catch ex As Exception
      Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
      Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
    End Try
  End Sub

  ''' <summary>
  ''' Linear scan returning True on the first id match. When considerasolomonitorati is True, only
  ''' markets with monitor set count. An empty list gives False.
  ''' </summary>
  Public Function CeMercatoInBTListaMercati(ByVal idmercato As String, ByVal considerasolomonitorati As Boolean) As Boolean
    Try
      For Each m In BTListaMercati
        If m.idMercato = idmercato And (considerasolomonitorati = False Or m.monitor = True) Then
          Return True
        End If
      Next
      Return False
    Catch ex As Exception
      Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
      Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
      Return False
    End Try
  End Function
  ''' <summary>
  ''' List.Find returns the first matching market, or Nothing when none matches.
  ''' </summary>
  Public Function getBTMercatobyID(ByVal idmercato As String) As clsBTMercato
    Try
      If BTListaMercati IsNot Nothing Then
        Dim classetrovata As clsBTMercato = BTListaMercati.Find(Function(m) m.idMercato = idmercato)
        Return classetrovata
      Else
        Return Nothing
      End If
    Catch ex As Exception
      Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
      Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
      Return Nothing
    End Try
  End Function

  ''' <summary>
  ''' Nothing and "" both give 0.
  ''' </summary>
  Public Function ValoreDecDaTXT(ByVal testo As String) As Decimal
    Try
      If IsNothing(testo) Then Return 0
      If testo.Length > 0 Then
        Dim valorecifrato As Decimal
        ' On a failed parse TryParse leaves valorecifrato at 0, so unparseable text is
        ' indistinguishable from "0". NumberStyles.Any also accepts currency symbols, group
        ' separators, exponents and parentheses.
        Decimal.TryParse(testo, Globalization.NumberStyles.Any, BTNUMBERFORMAT, valorecifrato)
        Return valorecifrato
      Else
        Return 0
      End If
    Catch ex As Exception
      Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
      Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
      Return 0
    End Try
  End Function

  ''' <summary>
  ''' Shows a non-modal warning popup, or an info popup when iconainfo is set, with the given size,
  ''' passing timeout_ms to the form's TIMEOUT.
  ''' </summary>
  Public Sub MessaggioErroreTemporizzato(ByVal messaggio As String, Optional ByVal larghezza As Integer = 300, Optional ByVal altezza As Integer = 220, Optional ByVal timeout_ms As Long = 10000, Optional ByVal posizionex As Integer = -1, Optional ByVal posizioney As Integer = -1, Optional ByVal iconainfo As Boolean = False)
    Try
      Dim popup As New frmMSG

      popup.picwarning.Visible = True
      popup.TIMEOUT = timeout_ms
      popup.Height = altezza
      popup.Width = larghezza
      popup.lblmsg.Text = messaggio
      If iconainfo = True Then
        popup.PicInfo.Visible = True
        popup.picwarning.Visible = False
      End If
      popup.Show()
      ' Position is set after Show so it overrides the form's start position. Both coordinates
      ' must be above 0; the -1 defaults keep the form's own placement.
      If posizionex > 0 And posizioney > 0 Then
        popup.Top = posizioney
        popup.Left = posizionex
      End If
      ' Clears only the local reference; the shown form stays open.
      popup = Nothing
    Catch ex As Exception
      Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
      Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
    End Try
  End Sub
  ''' <summary>
  ''' Snaps the typed price onto the value returned by QuotaValidaPiuVicina for the chosen ladder.
  ''' </summary>
  Public Sub ValidaUDQuota(ByRef sender As DomainUpDown, ByVal ladderclassica As Boolean)
    Try

      ' Reads the edit box at Controls(1) as a TextBox, taking its current text before it is
      ' committed to the control.
      Dim temp As Decimal = ValoreDecDaTXT(CType(sender.Controls(1), TextBox).Text)

      ' Even when the typed text is already an item, the selection still goes through
      ' QuotaValidaPiuVicina. Otherwise the snapped text is written to Text first and then
      ' selected.
      If Not sender.Items.Contains(temp.ToString("#.##", BTNUMBERFORMAT)) Then
        sender.Text = QuotaValidaPiuVicina(temp, ladderclassica).ToString("#.##", BTNUMBERFORMAT)
        sender.SelectedItem = sender.Text
      Else
        sender.SelectedItem = QuotaValidaPiuVicina(temp, ladderclassica).ToString("#.##", BTNUMBERFORMAT)
      End If
    Catch ex As Exception
      Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
      Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
    End Try

  End Sub
  ''' <summary>
  ''' DoubleBuffered is a protected Control property, so it is set through reflection with NonPublic
  ''' instance binding to reduce repaint flicker. If the property is not found, pi is Nothing and
  ''' the call falls to the Catch.
  ''' </summary>
  Public Sub GridEnableDoubleBuffered(ByVal dgv As DataGridView)
    Try

      Dim dgvt As Type = dgv.[GetType]()
      Dim pi As System.Reflection.PropertyInfo = dgvt.GetProperty("DoubleBuffered", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)
      pi.SetValue(dgv, True, Nothing)
    Catch ex As Exception
      Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
      Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
    End Try
  End Sub
End Module
