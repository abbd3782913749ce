''' <summary>
''' A results window that holds six plot controls, a ranking list view and a tab control, with
''' custom drawing and sizing for each. The constructor turns off mouse interaction on every plot
''' and styles their legends. It also applies the dark theme when it is active and picks the help
''' namespace from the trading mode or exchange jurisdiction. Resize, Load and tab changes all go
''' through one layout routine. That routine shares the plots across the width of their tab pages.
''' The list view and tab control are owner-drawn, using the shared theme brushes and string
''' formats.
''' </summary>
Public Class frmTipster


    Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Detaches each plot's built-in right-click handler, so right-clicking any of the six
        ' plots no longer runs that default behaviour.
        RemoveHandler FormsPlot1.RightClicked, AddressOf FormsPlot1.DefaultRightClickEvent
        RemoveHandler FormsPlot2.RightClicked, AddressOf FormsPlot2.DefaultRightClickEvent
        RemoveHandler FormsPlot3.RightClicked, AddressOf FormsPlot3.DefaultRightClickEvent
        RemoveHandler FormsPlot4.RightClicked, AddressOf FormsPlot4.DefaultRightClickEvent
        RemoveHandler FormsPlot5.RightClicked, AddressOf FormsPlot5.DefaultRightClickEvent
        RemoveHandler FormsPlot6.RightClicked, AddressOf FormsPlot6.DefaultRightClickEvent
        With FormsPlot1
            ' Panning, box zoom and wheel zoom are disabled on every plot, so what the user sees
            ' is fixed by code rather than by the mouse.
            .Configuration.Pan = False
            .Configuration.Zoom = False
            ' Only the first plot has an X-axis boundary, which keeps its horizontal range inside
            ' 0 to 5.
            .Plot.XAxis.SetBoundary(0, 5)


            ' Each plot's legend gets white text on a transparent fill, and the same block is
            ' repeated for all six plots.
            With .Plot.Legend()
                .FontColor = Color.White
                .FillColor = Color.Transparent
            End With

            .Configuration.ScrollWheelZoom = False
        End With
        With FormsPlot2
            .Configuration.Pan = False
            .Configuration.Zoom = False
            .Configuration.ScrollWheelZoom = False

            With .Plot.Legend()
                .FontColor = Color.White
                .FillColor = Color.Transparent
            End With
        End With
        With FormsPlot3
            .Configuration.Pan = False
            .Configuration.Zoom = False
            .Configuration.ScrollWheelZoom = False

            With .Plot.Legend()
                .FontColor = Color.White
                .FillColor = Color.Transparent
            End With
        End With
        With FormsPlot4
            .Configuration.Pan = False
            .Configuration.Zoom = False
            .Configuration.ScrollWheelZoom = False

            With .Plot.Legend()
                .FontColor = Color.White
                .FillColor = Color.Transparent
            End With
        End With
        With FormsPlot5
            .Configuration.Pan = False
            .Configuration.Zoom = False
            .Configuration.ScrollWheelZoom = False

            With .Plot.Legend()
                .FontColor = Color.White
                .FillColor = Color.Transparent
            End With
        End With
        With FormsPlot6
            .Configuration.Pan = False
            .Configuration.Zoom = False
            .Configuration.ScrollWheelZoom = False

            With .Plot.Legend()
                .FontColor = Color.White
                .FillColor = Color.Transparent
            End With
        End With


        ' The dark title bar and colour scheme are applied only when the global dark-theme flag is
        ' set, and this runs after all plot setup.
        If GLOB_ISTEMASCURO Then

            UseImmersiveDarkMode(Handle, True)
            ApplicaSchemaColori(Me, Controls)

        End If

        ' Trading mode takes priority: its help namespace is set and Exit Sub skips the
        ' jurisdiction checks below.
        If MODOXTRADER Then
            HelpProvider1.HelpNamespace = AESD("1p+5lmxwph1r/l3GgJ1u2H==6gTiaOeu/as1yxACv70znDwrLGd7kTmj/+1prqsO/a1g4oR4u68//xKi5oQDKCldvqepzvKqk9pMzWXUuSLKIP7PhilSSKvNlWsmKefPwv3EOxD8ebbKmiYJ2hlMv4ZUSFLJbtfInNCXVGN5yP5akY==", API_KEY)
            Exit Sub

        End If

        ' If the jurisdiction is none of IT, COM or ES, HelpNamespace keeps whatever value it
        ' already had.
        If ExchangeJurisdiction = "IT" Then
            HelpProvider1.HelpNamespace = AESD("7yB3vc7qkoF7e+9DLQ9W6d==fzMUHw9vtfyPw7pJTtudjuFEhzsG9RJUr07ieoCgAb0swLdCf513MHM1iXctTpF1BTF6zfir3gWmqNTnAeJ8btuogcBVnRYCHFSHZIKnClkbNGJu0Hat61n9Gsg8R1l3U0zbzzTY1ZYzYnWQMsnkhl==", API_KEY)
        ElseIf ExchangeJurisdiction = "COM" Then
            HelpProvider1.HelpNamespace = AESD("4A2DoqUn23sbygsyVVOHOk==r+hRu4khFscImZk+ACYwjrqzDyGntX0fPEEEella3efGIdP8+4jE5DLMK9XCfW0sGbP8WcIENT5oWMRPBKY1uZy+s1MApK7aEdLTb5Iaa+CK+AIl+4MBY/4efr8aRHkLsfZxkgeJcIFHXFf0LFTe4W==", API_KEY)
        ElseIf ExchangeJurisdiction = "ES" Then
            HelpProvider1.HelpNamespace = AESD("gGgKS8Seh1pmcRSAA92+ZJ==jxM7dmm8oEkPksgybjj2nu9ovgr59Hi7ME1CqFRGSZdGPYwv2Dv61g2UcMtvHYy2BD28CTj0FudLBpfNszdUIqs6tBFS0fjWShaWWXRGbTUUog1gE5l9F1ZtP7DUkLTzUBVL3+bbM/6nhePmVjGCqP==", API_KEY)
        End If

    End Sub
    Public idevento As String
    Public idleague As Integer
    Private Sub frmTipster_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        Try
            ' The three plots on the second tab page stretch from their own top down to the page
            ' bottom and share the full TabControl width in thirds. For example, a width of 901
            ' gives 300.33, stored as 300, so the lefts are 0, 300 and 600 and one pixel is left
            ' over.
            FormsPlot4.Height = TabControl1.TabPages.Item(1).Height - FormsPlot4.Top
            FormsPlot5.Height = FormsPlot4.Height
            FormsPlot6.Height = FormsPlot4.Height
            FormsPlot4.Width = TabControl1.Width / 3
            FormsPlot5.Width = TabControl1.Width / 3
            FormsPlot6.Width = TabControl1.Width / 3

            FormsPlot4.Left = 0
            ' Each left edge is derived from the previous plot's left plus its width, so the plots
            ' sit edge to edge in order 4, 5, 6.
            FormsPlot5.Left = FormsPlot4.Left + FormsPlot4.Width
            FormsPlot6.Left = FormsPlot5.Left + FormsPlot5.Width

            ' The first tab page holds two plots, each half the TabControl width. With
            ' Double-to-Integer rounding to even, a width of 901 gives 450.5, stored as 450, so
            ' the second plot starts at 450.
            FormsPlot2.Height = TabControl1.TabPages.Item(0).Height - FormsPlot2.Top
            FormsPlot3.Height = FormsPlot2.Height
            FormsPlot2.Width = TabControl1.Width / 2
            FormsPlot3.Width = TabControl1.Width / 2
            FormsPlot2.Left = 0
            FormsPlot3.Left = FormsPlot2.Left + FormsPlot2.Width


        Catch ex As Exception
            Dim My_Simple_Exception = ex

            Dim currentMethod As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()

            String.Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name,
                String.Join(",", currentMethod.GetParameters().Select(Function(o) String.Format("{0} {1}",
                o.ParameterType, o.Name)).ToArray()))


        End Try
    End Sub
    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        Try
            ' Re-runs the layout whenever the page changes, so the plots on the newly shown page
            ' get sized against the current TabControl size.
            frmTipster_Resize(Me, EventArgs.Empty)
            ' Page index 2 is the one whose list view gets the dark-theme repaint when it is
            ' selected.
            If TabControl1.SelectedIndex = 2 AndAlso GLOB_ISTEMASCURO Then
                forzaRidisegnoOltreHeader(ListViewClassifica)
            End If
        Catch ex As Exception
            Dim My_Simple_Exception = ex

            Dim currentMethod As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()

            String.Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name,
                String.Join(",", currentMethod.GetParameters().Select(Function(o) String.Format("{0} {1}",
                o.ParameterType, o.Name)).ToArray()))


        End Try
    End Sub
    Private Sub frmTipster_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Runs the layout once before the form is first shown, so the plots are sized even if no
        ' resize event fires.
        frmTipster_Resize(Me, EventArgs.Empty)
    End Sub

    Private Sub ListViewClassifica_DrawColumnHeader(ByVal sender As Object, ByVal e As DrawListViewColumnHeaderEventArgs) Handles ListViewClassifica.DrawColumnHeader
        ' Passes the column's DisplayIndex, so header drawing follows the column's on-screen
        ' position after any reordering, not its creation order.
        BT_LV_DrawColumnHeader(sender, e, sender.Columns(e.ColumnIndex).DisplayIndex)
    End Sub

    Private Sub ListViewClassifica_DrawItem(ByVal sender As Object, ByVal e As DrawListViewItemEventArgs) Handles ListViewClassifica.DrawItem
        e.DrawDefault = True
    End Sub

    Private Sub ListViewClassifica_DrawSubItem(ByVal sender As Object, ByVal e As DrawListViewSubItemEventArgs) Handles ListViewClassifica.DrawSubItem
        ' The first column is painted by hand: the default background, then the item text in the
        ' item's own colour, centred by GLOB_sf_centrato. Every other column falls back to default
        ' drawing.
        If e.ColumnIndex = 0 Then
            e.DrawBackground()
            Using pennello As New SolidBrush(e.Item.ForeColor)
                e.Graphics.DrawString(e.Item.Text, e.Item.Font, pennello, e.Bounds, GLOB_sf_centrato)
            End Using
            Exit Sub
        End If
        e.DrawDefault = True
    End Sub

    Private Sub TabControl1_DrawItem(sender As Object, e As DrawItemEventArgs) Handles TabControl1.DrawItem

        Try
            ' The whole client area is filled with the theme background first. Each tab rectangle
            ' is then drawn over it, with the selected tab getting the highlight brush.
            e.Graphics.FillRectangle(temaSelezionato.TabControlBG, sender.clientrectangle)
            For i As Integer = 0 To sender.TabPages.Count - 1
                Dim r As Rectangle = sender.GetTabRect(i)

                If sender.SelectedIndex = i Then e.Graphics.FillRectangle(temaSelezionato.TabControlBGSel, r)
                ' Moving X right by 3 and shrinking Width by 3 insets the text on the left only,
                ' so the right edge stays where it was.
                r.X += 3
                r.Width -= 3
                e.Graphics.DrawString(sender.TabPages(i).Text, e.Font, temaSelezionato.brush_genericFG, r, GLOB_sf_centrosx)
            Next
        Catch ex As Exception
        End Try

    End Sub
    Private Sub ListViewClassifica_Resize(sender As Object, e As EventArgs) Handles ListViewClassifica.Resize
        Try
            ' Under the dark theme, resizing the ranking list also triggers the same forced
            ' repaint used when its tab is selected.
            If GLOB_ISTEMASCURO Then
                forzaRidisegnoOltreHeader(ListViewClassifica)
            End If
        Catch ex As Exception
            Dim My_Simple_Exception = ex

            Dim currentMethod As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()

            String.Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name,
                String.Join(",", currentMethod.GetParameters().Select(Function(o) String.Format("{0} {1}",
                o.ParameterType, o.Name)).ToArray()))


        End Try
    End Sub
End Class
