' Fills the football event's home and away pennant images, paints a possession bar split between
' the home and away shares, and resizes the ladder columns of this market form. CaricaGagliardetti
' reads the shared pennant list by event id, and lblPossesso_Paint reads the percentages in
' risCalcio on every repaint. FMKT_RidimensionaLadders sets the column widths, then the scroll
' size from those widths, then tells this form's detached ladder windows to refit. Each method
' catches its own exceptions, so a failure leaves the form as it was.
Imports System.Drawing.Drawing2D

Partial Public Class frmMercato
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Cerca nella lista dei gagliardetti i gagliardetti dell'evento calcio
    ''' </summary>
    ''' <returns>true se trovato uno dei due gagliardetti , false altrimenti</returns>
    Private Function CaricaGagliardetti() As Boolean

        Try
            ' Find gives the first entry for this event whose sport id is the string "1", or
            ' Nothing. And, not AndAlso, so both tests always run.
            Dim oggCalcio As modMain.clGaglEventoCalcio = modMain.listaGaglEventiCalcio.Find(Function(scr)
                                                                                                 Return scr.eventId = m_btmercato.idEvento And scr.sportid = "1"
                                                                                             End Function)
            Dim bret As Boolean = False
            If Not oggCalcio Is Nothing Then
                ' Only an empty picture box is filled, so a later call never replaces a shown
                ' image. The result is True only if at least one side was filled during this call,
                ' so it is False once both are already set.
                If Not oggCalcio.imagehome Is Nothing And pichome.Image Is Nothing Then
                    pichome.Image = oggCalcio.imagehome
                    pichome.Visible = True
                    bret = True
                End If
                If Not oggCalcio.imageaway Is Nothing And picaway.Image Is Nothing Then
                    picaway.Image = oggCalcio.imageaway
                    picaway.Visible = True
                    bret = True
                End If

            End If
            Return bret


        Catch exc As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ' Any exception makes the method report that nothing was loaded.
            Return False
        End Try


    End Function

    Private Sub lblPossesso_Paint(sender As Object, e As PaintEventArgs) Handles lblPossesso.Paint


        Try
            If Me.risCalcio IsNot Nothing Then
                ' Both bars are drawn only when the home share is above zero. A zero home share
                ' draws nothing, even if the away share is positive.
                If Me.risCalcio.RIS_possperc_home > 0 Then
                    Dim rect As Rectangle = New Rectangle()
                    rect.X = 0
                    rect.Y = 0
                    ' Example: 60% on a 200 px label gives a 120 px home bar. An away share of 40%
                    ' gives 80 px, starting at X = 120.
                    rect.Width = CInt(Me.risCalcio.RIS_possperc_home / 100 * Me.lblPossesso.Width)
                    ' Two pixels less than the label height keeps the bottom edge of the DarkGray
                    ' outline visible.
                    rect.Height = Me.lblPossesso.Height - 2

                    ' Rectangle is a structure, so this is a copy that keeps Y and Height and can
                    ' change without touching rect.
                    Dim rectAW As Rectangle = rect
                    rectAW.Width = CInt(Me.risCalcio.RIS_possperc_away / 100 * Me.lblPossesso.Width)
                    rectAW.X = rect.Width
                    ' Home uses selected colour 1 and away uses colour 2. Each shades vertically
                    ' from the colour to a 40% lighter tint. Each brush is disposed right after
                    ' filling.
                    Dim br As LinearGradientBrush = New LinearGradientBrush(rect, BTOptions.Colori.ColoriSel(1), ControlPaint.Light(BTOptions.Colori.ColoriSel(1), 0.4), LinearGradientMode.Vertical)
                    e.Graphics.FillRectangle(br, rect)
                    br.Dispose()
                    e.Graphics.DrawRectangle(Pens.DarkGray, rect)

                    Dim msbar As LinearGradientBrush = Nothing

                    msbar = New LinearGradientBrush(rectAW, BTOptions.Colori.ColoriSel(2), ControlPaint.Light(BTOptions.Colori.ColoriSel(2), 0.4), LinearGradientMode.Vertical)

                    e.Graphics.FillRectangle(msbar, rectAW)
                    msbar.Dispose()
                    e.Graphics.DrawRectangle(Pens.DarkGray, rectAW)



                End If
            End If


        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub
    ''' <summary>
    ''' Calcolo Larghezza ladders rispetto alla dimensione totale
    ''' </summary>
    Public Sub FMKT_RidimensionaLadders()


        Try
            If modo_FinMercato = modMain.modoFinMercato.sololadder Then Exit Sub 'non calcola nulla se non presenti tutte le parti del frm mercato
            ' Layout is held while the columns change, so the panel lays out once. The Finally
            ' block resumes it even if a column update throws.
            Me.TableLayoutPanel_Ladders.SuspendLayout()


            Try
                For Each curbl As bookladder In listaladders
                    If TypeOf (curbl.Parent) Is TableLayoutPanel Then
                        ' A ladder hosted in the panel gets its own width plus 6 px. Any other
                        ' ladder has its column collapsed to zero.
                        TableLayoutPanel_Ladders.ColumnStyles(TableLayoutPanel_Ladders.GetCellPosition(curbl).Column).Width = curbl.getLarghezzaTot() + 6
                    Else
                        TableLayoutPanel_Ladders.ColumnStyles(TableLayoutPanel_Ladders.GetCellPosition(curbl).Column).Width = 0
                    End If
                Next
            Finally
                Me.TableLayoutPanel_Ladders.ResumeLayout()
            End Try
            ' Mono leaves the docked ladders out of the scroll area: it takes the width of their columns.
            TableLayoutPanel_Ladders.AutoScrollMinSize = New Size(CInt(TableLayoutPanel_Ladders.ColumnStyles.Cast(Of ColumnStyle).Where(Function(c) c.SizeType = SizeType.Absolute).Sum(Function(c) c.Width)), TableLayoutPanel_Ladders.AutoScrollMinSize.Height)

            ' After the widths change, only detached ladder windows that belong to this form are
            ' told to refit.
            For Each frmdet As frmDetached In Application.OpenForms.OfType(Of frmDetached)
                If frmdet.rifFRMMercato Is Me AndAlso frmdet.tipo = tipoFinestraStaccata.bookladder Then frmdet.RiadattaLarghezzaDaLadder()
            Next

        Catch exc As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try


    End Sub

End Class
