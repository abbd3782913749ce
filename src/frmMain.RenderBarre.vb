' Handles a few toolbar and status-bar events of the main form and defines CustomRenderer, a
' ToolStripProfessionalRenderer that repaints backgrounds, separators, text and borders of tool
' strips and menus. Each override reads shared state (GLOB_ISTEMASCURO, temaSelezionato,
' GLOB_sf_centrosx, ModoSIMULAZIONE, NoSimulationDetails) at paint time and either draws with
' those brushes and pens or defers to the base renderer. Painting therefore follows whatever those
' globals hold when the strip is next redrawn. The event handlers and most overrides catch every
' exception, so a failure does not reach the caller.
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.VisualBasic.FileIO
Imports System.Drawing.Drawing2D
Imports System.Drawing.Font

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opening the form goes through InvocaFormWatchList; any exception from it is caught here, so
    ''' a click does not raise an error.
    ''' </summary>
    Private Sub TSB_TabelloneMercati_Click(sender As Object, e As EventArgs) Handles TSB_TabelloneMercati.Click
        Try
            InvocaFormWatchList()

        Catch ex As Exception
            ' Builds text of the form "<type full name>.TSB_TabelloneMercati_Click(System.Object
            ' sender,System.EventArgs e)" from reflection; the same block is repeated in every
            ' catch below, each time naming its own method.
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub TSSL_Segnali_MouseDown(sender As Object, e As MouseEventArgs) Handles TSSL_Segnali.MouseDown

        Try
            ' Any mouse press on the label, including a single click, updates the activity
            ' timestamp.
            LASTACTIVITYTIME = Now
            ' Only a double click (Clicks = 2) fires the menu item's Click through PerformClick,
            ' so it runs the same handler as choosing that menu item.
            If e.Clicks = 2 Then SegnaliMenuTSMI.PerformClick()
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only if attached with AddHandler.
    ''' </summary>
    Private Sub Panel2_DragEnter(sender As Object, e As Windows.Forms.DragEventArgs)
        Try
            ' Payloads offering text get the Move cursor; all others get None, which refuses the
            ' drop.
            If e.Data.GetDataPresent(DataFormats.Text) Then
                e.Effect = DragDropEffects.Move
            Else
                e.Effect = DragDropEffects.None
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Record pairing a timestamp with two Decimal amounts; Serializable lets serializers that need
    ''' the attribute persist it, and its DateTime and Decimal fields are serializable as they are.
    ''' </summary>
    <Serializable>
    Private Class rigaSaldo
        Public data As DateTime
        Public saldotot As Decimal
        Public esposizione As Decimal
    End Class

    ''' <summary>
    ''' ToolStrip painting calls each override for the matching part of a strip; any case not
    ''' handled explicitly falls back to MyBase so the default professional look is kept.
    ''' </summary>
    Private Class CustomRenderer
        Inherits ToolStripProfessionalRenderer

        Protected Overrides Sub OnRenderButtonBackground(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)
            Try
                If TypeOf e.Item Is System.Windows.Forms.ToolStripButton Then 'serve per selezionare un bottone nella toolbar
                    ' CheckOnClick buttons act as toggles: a checked one gets a gold fill instead
                    ' of the base hover or pressed painting, whatever GLOB_ISTEMASCURO says.
                    If CType(e.Item, ToolStripButton).CheckOnClick Then
                        If CType(e.Item, ToolStripButton).Checked Then
                            e.Graphics.FillRectangle(Brushes.Gold, CType(e.Item, ToolStripButton).ContentRectangle)
                        Else
                            MyBase.OnRenderButtonBackground(e)
                        End If
                    Else
                        ' For non-toggle buttons only disabled ones are repainted when
                        ' GLOB_ISTEMASCURO is set; enabled ones keep the base hover highlight.
                        If GLOB_ISTEMASCURO And Not e.Item.Enabled Then
                            e.Graphics.FillRectangle(temaSelezionato.brush_menuItemBG, e.Item.ContentRectangle)
                        Else
                            MyBase.OnRenderButtonBackground(e)
                        End If

                    End If
                Else
                    MyBase.OnRenderButtonBackground(e)
                End If
            Catch ex As Exception
                Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
                Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            End Try
        End Sub

        ''' <summary>
        ''' Unlike the other overrides this one has no Try block, so an exception here reaches the
        ''' paint call.
        ''' </summary>
        Protected Overrides Sub OnRenderSeparator(e As ToolStripSeparatorRenderEventArgs)
            If GLOB_ISTEMASCURO Then
                ' The casts only widen e to its base class to reach Item and Graphics, so they
                ' always succeed.
                If TypeOf CType(e, ToolStripItemRenderEventArgs).Item Is ToolStripSeparator Then
                    If e.Vertical Then
                        ' Fills the current clip region, then draws a centred vertical line from
                        ' y=3 to Height-6; with Width 7 and Height 25, 7/2=3.5 converts to 4
                        ' (banker's rounding), giving x=4 from y=3 to y=19.
                        CType(e, ToolStripItemRenderEventArgs).Graphics.FillRectangle(temaSelezionato.brush_menuItemBG, CType(e, ToolStripItemRenderEventArgs).Graphics.ClipBounds)
                        CType(e, ToolStripItemRenderEventArgs).Graphics.DrawLine(temaSelezionato.menuItemSeparator, CType(CType(e, ToolStripItemRenderEventArgs).Item.Width / 2, Integer), 3, CType(CType(e, ToolStripItemRenderEventArgs).Item.Width / 2, Integer), CType(e, ToolStripItemRenderEventArgs).Item.Height - 6)
                    Else
                        ' Horizontal case: a line at mid-height inset 4 px at each end; with Width
                        ' 120 and Height 7 it runs from (4,4) to (116,4).
                        CType(e, ToolStripItemRenderEventArgs).Graphics.FillRectangle(temaSelezionato.brush_menuItemBG, CType(e, ToolStripItemRenderEventArgs).Graphics.ClipBounds)
                        CType(e, ToolStripItemRenderEventArgs).Graphics.DrawLine(temaSelezionato.menuItemSeparator, 4, CType(CType(e, ToolStripItemRenderEventArgs).Item.Height / 2, Integer), CType(e, ToolStripItemRenderEventArgs).Item.Width - 4, CType(CType(e, ToolStripItemRenderEventArgs).Item.Height / 2, Integer))
                    End If
                Else
                    MyBase.OnRenderSeparator(e)
                End If
            Else
                MyBase.OnRenderSeparator(e)
            End If
        End Sub

        ''' <summary>
        ''' Only calls the base renderer.
        ''' </summary>
        Protected Overrides Sub OnRenderToolStripStatusLabelBackground(e As ToolStripItemRenderEventArgs)
            MyBase.OnRenderToolStripStatusLabelBackground(e)

        End Sub

        ''' <summary>
        ''' Checks run in order: disabled, then open drop-down, then hovered. An open menu keeps the
        ''' plain background instead of the highlight while it is shown.
        ''' </summary>
        Protected Overrides Sub OnRenderDropDownButtonBackground(e As ToolStripItemRenderEventArgs)
            Try
                If GLOB_ISTEMASCURO Then
                    If Not CType(e.Item, ToolStripDropDownButton).Enabled Then
                        e.Graphics.FillRectangle(temaSelezionato.brush_menuItemBG, e.Item.ContentRectangle)
                    Else
                        If CType(e.Item, ToolStripDropDownButton).DropDown.Visible Then
                            e.Graphics.FillRectangle(temaSelezionato.brush_menuItemBG, e.Item.ContentRectangle)
                        Else
                            ' A closed, hovered button gets the lighter brush; otherwise the base
                            ' painting is used.
                            If e.Item.Selected Then
                                e.Graphics.FillRectangle(temaSelezionato.brush_listvwlighterBG, e.Item.ContentRectangle)
                            Else
                                MyBase.OnRenderDropDownButtonBackground(e)
                            End If
                        End If

                    End If

                Else
                    MyBase.OnRenderDropDownButtonBackground(e)
                End If
            Catch ex As Exception
                Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
                Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            End Try
        End Sub

        Protected Overrides Sub OnRenderItemText(ByVal e As System.Windows.Forms.ToolStripItemTextRenderEventArgs)
            Try
                If TypeOf e.Item Is ToolStripMenuItem Then
                    If Not CType(e.Item, ToolStripMenuItem).Enabled Then
                        ' Disabled menu items always use the disabled brush and GLOB_sf_centrosx,
                        ' even when GLOB_ISTEMASCURO is not set.
                        e.Graphics.DrawString(e.Item.Text, e.Item.Font, temaSelezionato.menuitemFGDisabled, e.TextRectangle, GLOB_sf_centrosx)
                    Else
                        MyBase.OnRenderItemText(e)
                    End If
                ElseIf TypeOf e.Item Is ToolStripButton Then
                    ' Hovered buttons draw black text (disabled ones excepted). The text rectangle
                    ' is widened by 2 px, for example 40 to 42, giving DrawString a little more
                    ' layout width.
                    If CType(e.Item, ToolStripButton).Selected Then
                        Dim rett As Rectangle = e.TextRectangle
                        rett.Width += 2
                        If Not CType(e.Item, ToolStripButton).Enabled Then
                            e.Graphics.DrawString(e.Item.Text, e.Item.Font, temaSelezionato.menuitemFGDisabled, rett, GLOB_sf_centrosx)
                        Else
                            e.Graphics.DrawString(e.Item.Text, e.Item.Font, Brushes.Black, rett, GLOB_sf_centrosx)
                        End If
                    ElseIf CType(e.Item, ToolStripButton).Checked Then
                        Dim rett As Rectangle = e.TextRectangle
                        rett.Width += 2
                        e.Graphics.DrawString(e.Item.Text, e.Item.Font, Brushes.Black, rett, GLOB_sf_centrosx)
                    Else
                        ' The widened rectangle is used only for disabled buttons; enabled ones go
                        ' to the base renderer with the original TextRectangle.
                        Dim rett As Rectangle = e.TextRectangle
                        rett.Width += 2
                        If Not CType(e.Item, ToolStripButton).Enabled Then
                            e.Graphics.DrawString(e.Item.Text, e.Item.Font, temaSelezionato.menuitemFGDisabled, rett, GLOB_sf_centrosx)
                        Else
                            MyBase.OnRenderItemText(e)
                        End If
                    End If
                Else
                    MyBase.OnRenderItemText(e)
                End If
            Catch ex As Exception
                Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
                Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            End Try
        End Sub

        ''' <summary>
        ''' The image margin is the left column of drop-down menus; filling it makes it match the
        ''' menu background.
        ''' </summary>
        Protected Overrides Sub OnRenderImageMargin(ByVal e As System.Windows.Forms.ToolStripRenderEventArgs)
            Try
                If GLOB_ISTEMASCURO Then
                    e.Graphics.FillRectangle(temaSelezionato.brush_menuItemBG, e.AffectedBounds)
                Else
                    MyBase.OnRenderImageMargin(e)
                End If
            Catch ex As Exception
                Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
                Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            End Try
        End Sub

        ''' <summary>
        ''' Fills the whole strip area given by AffectedBounds before the items are painted over it.
        ''' </summary>
        Protected Overrides Sub OnRenderToolStripBackground(ByVal e As System.Windows.Forms.ToolStripRenderEventArgs)
            Try
                If GLOB_ISTEMASCURO Then
                    e.Graphics.FillRectangle(temaSelezionato.brush_menuItemBG, e.AffectedBounds)
                Else
                    MyBase.OnRenderToolStripBackground(e)
                End If
            Catch ex As Exception
                Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
                Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            End Try
        End Sub

        ''' <summary>
        ''' Paints whether or not GLOB_ISTEMASCURO is set: fills the item and draws the 12-px image
        ''' at x=0, vertically centred; for Height 25, (25-12)/2 = 6.5 is passed to BTCint.
        ''' </summary>
        Protected Overrides Sub OnRenderOverflowButtonBackground(e As ToolStripItemRenderEventArgs)
            Try
                e.Graphics.FillRectangle(temaSelezionato.brush_menuItemBG, e.Item.Bounds)
                e.Graphics.DrawImage(My.Resources.RisorseBT._12_down, 0, BTCint((e.Item.Bounds.Height - 12) / 2))
            Catch ex As Exception
                Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
                Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            End Try
        End Sub

        ''' <summary>
        ''' DrawRectangle with a 1-px pen covers Width+1 by Height+1 pixels, so shrinking both sizes
        ''' by 1 keeps the orange frame's right and bottom edges inside the bounds.
        ''' </summary>
        Protected Overrides Sub OnRenderToolStripBorder(e As ToolStripRenderEventArgs)
            If ModoSIMULAZIONE And Not NoSimulationDetails Then
                Dim rett As Rectangle = e.AffectedBounds
                rett.Width -= 1
                rett.Height -= 1
                e.Graphics.DrawRectangle(Pens.DarkOrange, rett)
            Else
                Dim rett As Rectangle = e.AffectedBounds
                ' Moving Y up by 1 pushes the top edge outside the bounds, so only the sides and
                ' bottom show: bounds (0,0,200,25) become (0,-1,199,25), with the bottom line on
                ' row 24.
                rett.Y -= 1
                rett.Width = e.AffectedBounds.Width - 1
                If GLOB_ISTEMASCURO Then
                    e.Graphics.DrawRectangle(Pens.Gray, rett)
                Else
                    e.Graphics.DrawRectangle(Pens.LightGray, rett)
                End If
            End If
        End Sub

        ''' <summary>
        ''' With GLOB_ISTEMASCURO set, a hovered or pressed menu item gets the lighter brush; Or
        ''' evaluates both properties, and all other items use the base painting.
        ''' </summary>
        Protected Overrides Sub OnRenderMenuItemBackground(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)
            Try
                If GLOB_ISTEMASCURO Then
                    If TypeOf e.Item Is System.Windows.Forms.ToolStripMenuItem Then
                        If e.Item.Selected Or e.Item.Pressed Then
                            e.Graphics.FillRectangle(temaSelezionato.brush_listvwlighterBG, e.Item.ContentRectangle)
                        Else
                            MyBase.OnRenderMenuItemBackground(e)
                        End If
                    Else
                        MyBase.OnRenderMenuItemBackground(e)
                    End If
                Else
                    MyBase.OnRenderMenuItemBackground(e)
                End If
            Catch ex As Exception
                Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
                Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            End Try
        End Sub

    End Class

End Class
