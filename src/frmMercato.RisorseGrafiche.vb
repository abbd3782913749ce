' Builds and frees the form's shared drawing objects (brushes, pens, fonts) and sets the toolbar
' images. InitializeGraphicsResources derives colours from the selected theme and the colour
' options, and ReleaseGraphicsResources disposes those GDI+ objects. Drawing code reads the fields
' in between, so initialization must come before any painting that uses them.
Imports BTAdapters
Imports Newtonsoft.Json
Imports System.Windows.Forms.DataVisualization.Charting

Partial Public Class frmMercato
    Inherits Form

    ''' <summary>
    ''' WithEvents lets methods of this form subscribe to the engine's events through Handles
    ''' clauses.
    ''' </summary>
    Private WithEvents m_btmercato As clsBTMercato ' è il motore del mercato in corso

    Private Sub ReleaseGraphicsResources(
                                    )
        '####################################################################################################################################
        Try

            ' The ?. operator skips fields that are still Nothing, so release works even if
            ' initialization never ran or stopped partway.
            m_brushSfondoScalperScuro?.Dispose()
            m_brushSfondoScalperChiaro?.Dispose()
            m_brush_timer_pink?.Dispose()
            m_brush_timer_blue?.Dispose()


            font7small?.Dispose()
            font7bold?.Dispose()
            font8bold?.Dispose()
            font8regular?.Dispose()
            font9bold?.Dispose()
            font9regular?.Dispose()
            font10bold?.Dispose()
            font12Bold?.Dispose()
            m_pennaevid?.Dispose()
            m_pennaGraficoGrid?.Dispose()
            m_pennaGraficoGridInPlay?.Dispose()
            m_penSospesoTratt?.Dispose()
            m_penChiusoTratt?.Dispose()
            m_peninizioGrafico?.Dispose()
            m_penna_griglia_grafico?.Dispose()
            m_penna_bordo?.Dispose()

            m_pennablusp2?.Dispose()
            m_pennabiancasp2?.Dispose()
            m_pennagiallasp2?.Dispose()

            ' The colour m_colore_tabcontrolBG and the toolbar images are not released here; only
            ' the brushes, pens and fonts are.
            m_brushtestobanca?.Dispose()
            m_brushtestopunta?.Dispose()
            m_brushfavorita?.Dispose()

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


    Private Sub InitializeGraphicsResources(
                                           )
        '####################################################################################################################################
        Try
            ' Both brushes lighten the same theme background. With ControlPaint.Light, a
            ' percentage closer to 1 moves nearer the lightest tint, so 0.9 gives a paler shade
            ' than 0.6.
            m_brushSfondoScalperScuro = New SolidBrush(ControlPaint.Light(temaSelezionato.listvwlighterBG, 0.9))
            m_brushSfondoScalperChiaro = New SolidBrush(ControlPaint.Light(temaSelezionato.listvwlighterBG, 0.6))
            m_brush_timer_pink = New SolidBrush(ChangeColorBrightness(Color.Pink, 0.2))
            m_brush_timer_blue = New SolidBrush(ChangeColorBrightness(Color.DodgerBlue, 0.2))

            ' The text brushes are computed from the back and lay background colours once, at this
            ' point. A later change to those options is not reflected until the brushes are
            ' created again.
            m_brushtestobanca = New SolidBrush(IdealTextColor(BTOptions.Colori.COLORESFONDOBANCA))
            m_brushtestopunta = New SolidBrush(IdealTextColor(BTOptions.Colori.COLORESFONDOPUNTA))
            m_brushfavorita = New SolidBrush(BTOptions.Colori.COLORESELEZFAVORITA)

            m_pennaGraficoGrid = New Pen(temaSelezionato.testoLVblu)
            m_pennaGraficoGridInPlay = New Pen(Brushes.Blue)
            ' DashOffset 8 shifts where the dash-dot-dot pattern starts along the line. The offset
            ' is measured in pen widths, so with width 1 it is 8 pixels.
            m_peninizioGrafico = New Pen(Brushes.Blue) With {.Width = 1, .DashStyle = Drawing2D.DashStyle.DashDotDot, .DashOffset = 8}
            m_penna_griglia_grafico = New Pen(temaSelezionato.listvwdarkerBG)
            ' The border is orange and 2 pixels wide only when simulation mode is on and its
            ' details are not suppressed. Every other combination gets a 1-pixel dark gray border.
            If ModoSIMULAZIONE = False Or NoSimulationDetails = True Then
                m_penna_bordo = New Pen(Brushes.DarkGray, 1)
            Else
                m_penna_bordo = New Pen(Brushes.DarkOrange, 2)
            End If

            m_pennablusp2 = New Pen(Brushes.Blue) With {.Width = 2}
            m_pennabiancasp2 = New Pen(Brushes.White) With {.Width = 2}
            m_pennagiallasp2 = New Pen(Brushes.Yellow, 2)

            ' This stores a plain Color rather than a disposable object.
            m_colore_tabcontrolBG = ColoreDaBrush(temaSelezionato.TabControlBG)

            ' If no font family called "Small" is installed, GDI+ falls back to a default family
            ' instead of failing.
            font7small = New Font("Small", 7, FontStyle.Regular, GraphicsUnit.Point)

            font7bold = New Font("Segoe UI", 7, FontStyle.Bold, GraphicsUnit.Point)
            font8bold = New Font("Segoe UI", 8, FontStyle.Bold, GraphicsUnit.Point)
            font8regular = New Font("Segoe UI", 8, FontStyle.Regular, GraphicsUnit.Point)
            font9bold = New Font("Segoe UI", 9, FontStyle.Bold, GraphicsUnit.Point)
            font9regular = New Font("Segoe UI", 9, FontStyle.Regular, GraphicsUnit.Point)

            font10bold = New Font("Segoe UI", 10, FontStyle.Bold, GraphicsUnit.Point)
            ' With no unit given, the size defaults to points, the same unit as the fonts above.
            font12Bold = New Font("Segoe UI", 12, FontStyle.Bold)

            ' The toolbar images are assigned here, alongside the drawing objects, from the
            ' embedded resources.
            TSL_STRATPLAY.Image = My.Resources.RisorseBT._16_automazione_play
            TSL_STRATSTOP.Image = My.Resources.RisorseBT._16_automazione_stop

            TSB_Dutching_Button.Image = My.Resources.RisorseBT._16_Dutching
            TSB_ScommMulti.Image = My.Resources.RisorseBT._16_scomm_multi
            TSB_Nota.Image = My.Resources.RisorseBT._16_edit


        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

End Class
