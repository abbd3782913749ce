' Draws ToolStrip and menu elements to match the application's light or dark theme. Each override
' checks the global dark-theme flag GLOB_ISTEMASCURO and paints with brushes and pens from the
' shared temaSelezionato object. Otherwise it hands the call to ToolStripProfessionalRenderer, so
' the light theme mostly keeps the stock professional look. Two cases differ: items tagged "simul"
' and the simulation-mode border are drawn in orange whatever the theme. Nearly every override
' wraps its drawing in a Try block, so an exception while painting stays inside the renderer and
' is not raised from the paint event.
Imports System.Drawing.Drawing2D
Imports System.Reflection

''' <summary>
''' A ToolStrip uses these colours only after an instance is assigned to its Renderer property. The
''' globals it reads can change at run time, and each paint picks up their current values.
''' </summary>
Public Class clBTRender
    Inherits ToolStripProfessionalRenderer

    ''' <summary>
    ''' Disegna il background delle labels dentro una toolstrip
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnRenderLabelBackground(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)
        Try

            ' Tag is Object and is compared late-bound, so the Nothing test comes first and only
            ' tagged labels reach the string comparison.
            If e.Item.Tag IsNot Nothing Then
                If e.Item.Tag = "simul" Then
                    ' Labels tagged "simul" get a solid dark orange fill in both themes; all other
                    ' labels keep the base background.
                    e.Graphics.FillRectangle(Brushes.DarkOrange, e.Item.ContentRectangle)
                Else
                    MyBase.OnRenderLabelBackground(e)
                End If
            Else
                MyBase.OnRenderLabelBackground(e)
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Disegna il background dei buttons dentro una toolstrip
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnRenderButtonBackground(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)
        Try

            Dim btn As ToolStripButton

            ' The branches run in priority order: disabled, then checked, then hovered. A checked
            ' button that is also hovered stays gold, and a disabled button never shows its
            ' checked or hover state.
            If TypeOf e.Item Is ToolStripButton Then
                btn = e.Item

                If Not (btn.Enabled) Then
                    ' A disabled button gets the plain menu background, so it shows no highlight
                    ' at all.
                    e.Graphics.FillRectangle(temaSelezionato.brush_menuItemBG, e.Item.ContentRectangle)
                ElseIf btn.Checked Then
                    ' The gold fill with a cornflower-blue outline marks a toggled button and does
                    ' not depend on the theme.
                    e.Graphics.FillRectangle(Brushes.Gold, e.Item.ContentRectangle)
                    e.Graphics.DrawRectangle(Pens.CornflowerBlue, e.Item.ContentRectangle)
                ElseIf e.Item.Selected Then
                    e.Graphics.FillRectangle(temaSelezionato.brush_listvwlighterBG, e.Item.ContentRectangle)
                Else
                    MyBase.OnRenderButtonBackground(e)
                End If
            Else
                MyBase.OnRenderButtonBackground(e)
            End If

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Disegna i separatori dentro una toolstrip
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnRenderSeparator(ByVal e As System.Windows.Forms.ToolStripSeparatorRenderEventArgs)
        Try
            ' Se siamo in tema scuro, allora creiamo da zero i separatori del menu (che di solito sono bianchi)

            If GLOB_ISTEMASCURO Then
                ' In the dark theme, the item's back colour is painted over the whole clip area
                ' first, which hides the stock separator before the themed line is drawn on top.
                If TypeOf e.Item Is ToolStripSeparator Then
                    Using b As New System.Drawing.SolidBrush(e.Item.BackColor)
                        e.Graphics.FillRectangle(b, e.Graphics.ClipBounds)
                    End Using

                    If e.Vertical Then
                        ' A vertical separator is a line down the horizontal centre, inset 3
                        ' pixels from the top and 6 from the bottom. For example, width 6 and
                        ' height 20 draws from (3,3) to (3,14).
                        e.Graphics.DrawLine(temaSelezionato.menuItemSeparator, CSng(e.Item.Width / 2), 3, CSng(e.Item.Width / 2), e.Item.Height - 6)
                    Else
                        ' A horizontal separator is a line across the vertical centre, inset 4
                        ' pixels at each end. For example, width 100 and height 6 draws from (4,3)
                        ' to (96,3).
                        e.Graphics.DrawLine(temaSelezionato.menuItemSeparator, 4, CSng(e.Item.Height / 2), e.Item.Width - 4, CSng(e.Item.Height / 2))
                    End If
                Else
                    MyBase.OnRenderSeparator(e)
                End If
            Else
                MyBase.OnRenderSeparator(e)
            End If

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Disegna il background dei bottoni DD nei menu strip
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnRenderDropDownButtonBackground(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)
        Try

            ' Only the dark theme repaints drop-down buttons; in the light theme the base renderer
            ' draws them unchanged.
            If GLOB_ISTEMASCURO Then
                Dim tsb As ToolStripDropDownButton = e.Item

                If Not (tsb.Enabled) Then
                    e.Graphics.FillRectangle(temaSelezionato.brush_menuItemBG, e.Item.ContentRectangle)
                ElseIf tsb.DropDown.Visible Then
                    e.Graphics.FillRectangle(temaSelezionato.brush_listvwlighterBG, e.Item.ContentRectangle)
                ElseIf e.Item.Selected Then
                    e.Graphics.FillRectangle(temaSelezionato.brush_listvwlighterBG, e.Item.ContentRectangle)
                Else
                    e.Graphics.FillRectangle(temaSelezionato.brush_menuItemBG, e.Item.ContentRectangle)
                End If
            Else
                MyBase.OnRenderDropDownButtonBackground(e)
            End If

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Disegna il margine delle immagini nei menu
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnRenderImageMargin(ByVal e As System.Windows.Forms.ToolStripRenderEventArgs)
        Try

            ' In the dark theme, the image column on the left of menus is filled with the menu
            ' background, so it blends into the item rows.
            If GLOB_ISTEMASCURO Then
                e.Graphics.FillRectangle(temaSelezionato.brush_menuItemBG, e.AffectedBounds)
            Else
                MyBase.OnRenderImageMargin(e)
            End If

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Disegna il background del content panel della toolstrip
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnRenderToolStripContentPanelBackground(ByVal e As System.Windows.Forms.ToolStripContentPanelRenderEventArgs)
        ' Passes the call straight to the base renderer. It leaves a single place to theme the
        ' content panel later.
        MyBase.OnRenderToolStripContentPanelBackground(e)
    End Sub

    ''' <summary>
    ''' Disegna il background della toolstrip
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnRenderToolStripBackground(ByVal e As System.Windows.Forms.ToolStripRenderEventArgs)
        Try

            ' In the dark theme, the strip's whole affected area is filled with the menu
            ' background before its items are drawn over it.
            If GLOB_ISTEMASCURO Then
                e.Graphics.FillRectangle(temaSelezionato.brush_menuItemBG, e.AffectedBounds)
            Else
                MyBase.OnRenderToolStripBackground(e)
            End If

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Disegna lo sfondo del toolstrippanel
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnRenderToolStripPanelBackground(ByVal e As System.Windows.Forms.ToolStripPanelRenderEventArgs)
        MyBase.OnRenderToolStripPanelBackground(e)
    End Sub

    ''' <summary>
    ''' Disegna i bordi delle toolstrip
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnRenderToolStripBorder(ByVal e As System.Windows.Forms.ToolStripRenderEventArgs)
        Try
            Dim rct As Rectangle = e.AffectedBounds
            ' Shrinking by 1 pixel on each side keeps the border inside the strip. For example,
            ' bounds (0,0,100,25) become (1,1,98,23).
            rct.Inflate(-1, -1)


            Dim penColor As Color

            ' Simulation mode takes priority over the theme, giving an orange border unless
            ' NoSimulationDetails is set. Otherwise the dark theme uses gray and the light theme
            ' light gray.
            If ModoSIMULAZIONE And Not NoSimulationDetails Then
                penColor = Color.DarkOrange
            Else
                If GLOB_ISTEMASCURO Then
                    penColor = Color.Gray
                Else
                    penColor = Color.LightGray
                End If
            End If

            Using p As New Pen(penColor, 1)
                ' Inset alignment draws the 1-pixel pen inside the rectangle, which together with
                ' the shrink keeps the line within the strip.
                p.Alignment = Drawing.Drawing2D.PenAlignment.Inset
                e.Graphics.DrawRectangle(p, rct)
            End Using

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Disegna il background del bottone di overflow
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnRenderOverflowButtonBackground(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)
        Try
            ' The fill starts at Point.Empty and uses the item's own size, because item graphics
            ' are drawn in item-local coordinates. This covers the whole overflow button in every
            ' theme.
            e.Graphics.FillRectangle(temaSelezionato.brush_menuItemBG, New Rectangle(Point.Empty, e.Item.Bounds.Size))
            Using img As Image = My.Resources.RisorseBT._12_down
                ' The image is drawn at the left edge, and the 12 subtracted from the height
                ' centres it vertically. For example, a height of 24 places it at y = 6.
                e.Graphics.DrawImage(img, 0, BTCint((e.Item.Bounds.Height - 12) / 2))
            End Using
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Disegna il background degli items dei menu (quelli normali, non in overflow)
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnRenderItemBackground(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)
        ' The base background is drawn first, and then progress bars alone are covered with a
        ' fixed light-gray fill (RGB 240,240,240) in both themes.
        MyBase.OnRenderItemBackground(e)

        'Aggiungo il progressbar in toolstrip, con il nuovo background
        If TypeOf e.Item Is ToolStripProgressBar Then
            Dim pb As ToolStripProgressBar = e.Item

            Using b As New SolidBrush(Color.FromArgb(CInt(240), CInt(240), CInt(240)))
                e.Graphics.FillRectangle(b, New Rectangle(Point.Empty, pb.Bounds.Size))
            End Using
        End If

    End Sub

    Protected Overrides Sub OnRenderToolStripStatusLabelBackground(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)
        MyBase.OnRenderToolStripStatusLabelBackground(e)
    End Sub

    Protected Overrides Sub OnRenderItemText(ByVal e As System.Windows.Forms.ToolStripItemTextRenderEventArgs)
        Try

            ' In the dark theme, text is drawn here with DrawString and the GLOB_sf_centrosx
            ' format, and the base call is skipped. Enabled plain buttons and remaining enabled
            ' items are the exception: they still go to the base renderer.
            If GLOB_ISTEMASCURO Then
                If TypeOf e.Item Is ToolStripButton Then
                    Dim tsb As ToolStripButton = e.Item

                    ' A hovered or checked button shows a light background from the background
                    ' overrides above, so its text switches to black to stay readable. A hovered
                    ' but disabled button uses the disabled colour instead.
                    If tsb.Selected Then
                        Dim rect As Rectangle
                        rect = e.TextRectangle
                        ' Each hand-drawn text rectangle is widened by 2 pixels, giving the string
                        ' slightly more room than the base layout rectangle.
                        rect.Width += 2
                        If Not (tsb.Enabled) Then
                            e.Graphics.DrawString(e.Item.Text, e.Item.Font, temaSelezionato.menuitemFGDisabled, rect, GLOB_sf_centrosx)
                        Else
                            e.Graphics.DrawString(e.Item.Text, e.Item.Font, Brushes.Black, rect, GLOB_sf_centrosx)
                        End If
                    ElseIf tsb.Checked Then
                        Dim rect As Rectangle
                        rect = e.TextRectangle
                        rect.Width += 2
                        e.Graphics.DrawString(e.Item.Text, e.Item.Font, Brushes.Black, rect, GLOB_sf_centrosx)

                    Else
                        Dim rect As Rectangle
                        rect = e.TextRectangle
                        rect.Width += 2
                        If Not tsb.Enabled Then
                            e.Graphics.DrawString(e.Item.Text, e.Item.Font, temaSelezionato.menuitemFGDisabled, rect, GLOB_sf_centrosx)
                        Else
                            MyBase.OnRenderItemText(e)
                        End If
                    End If
                ElseIf TypeOf e.Item Is ToolStripMenuItem Then
                    ' Menu items are always drawn by hand in the dark theme: the generic
                    ' foreground brush when enabled, the disabled brush otherwise.
                    Dim tsb As ToolStripMenuItem = e.Item
                    Dim rect As Rectangle = e.TextRectangle
                    rect.Width += 2
                    If Not tsb.Enabled Then
                        e.Graphics.DrawString(e.Item.Text, e.Item.Font, temaSelezionato.menuitemFGDisabled, rect, GLOB_sf_centrosx)
                    Else
                        e.Graphics.DrawString(e.Item.Text, e.Item.Font, temaSelezionato.brush_genericFG, rect, GLOB_sf_centrosx)
                    End If
                ElseIf TypeOf e.Item Is ToolStripItem Then
                    ' Any other item kind reaching this branch, such as labels or drop-down
                    ' buttons, is hand-drawn only when disabled; enabled ones use the base text.
                    Dim tsb As ToolStripItem = e.Item
                    If Not tsb.Enabled Then
                        e.Graphics.DrawString(e.Item.Text, e.Item.Font, temaSelezionato.menuitemFGDisabled, e.TextRectangle, GLOB_sf_centrosx)
                    Else
                        MyBase.OnRenderItemText(e)
                    End If
                Else
                    MyBase.OnRenderItemText(e)
                End If
            Else
                MyBase.OnRenderItemText(e)
            End If

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Protected Overrides Sub OnRenderMenuItemBackground(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)
        Try

            If GLOB_ISTEMASCURO Then
                If TypeOf e.Item Is ToolStripMenuItem Then
                    ' A menu item that is hovered or pressed gets the lighter background in the
                    ' dark theme, and its text is then drawn by OnRenderItemText with the theme
                    ' foreground.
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
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

End Class
