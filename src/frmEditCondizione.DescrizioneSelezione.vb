' Builds short text descriptions of the market and selection choices made in the condition editor,
' and owner-draws the entries of the condition-type combo. Each description function reads one
' selection user control (Selezione1, SelezioneB, SelezioneS or SelezioneV) and maps its combo
' index to text: the combo caption plus either a name textbox or a numeric up-down value. The
' DrawItem handler compares each item's idselezione with STRTG_tipoCondizione member names. From
' that match it picks a background brush and an optional sport icon. It then draws a border, the
' bold description and a grey letter tag on the right.
Imports System.Reflection
Imports SyriRen.modMain
Imports SyriRen.modStrategie

Partial Public Class frmEditCondizione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns a market suffix to append to a description, or the empty string when no other market
    ''' is in play.
    ''' </summary>
    Private Function getDescrizioneMercato() As String
        ' VB's And evaluates both operands, so Checked and Visible are always read; only True for
        ' both reaches the combo check.
        Select Case rbAltroMercato.Checked And GroupMercato.Visible
            Case True
                ' Index 0 counts as no market chosen; e.g. index 2 with SelectedValue "X" gives "
                ' | X".
                If CmbSceltaMercato.SelectedIndex > 0 Then
                    Return " | " & CmbSceltaMercato.SelectedValue
                Else
                    Return ""
                End If
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Describes the choice in Selezione1: for index 3 with an up-down value of 2 the result is the
    ''' combo caption, a space, then "2".
    ''' </summary>
    Private Function GetDescrizioneSelezione() As String
        Try

            Dim Rtrn As String = ""

            ' Index 0, -1 (nothing selected) and anything above 11 match no case and leave the
            ' result empty.
            Select Case Selezione1.CmbSelezione.SelectedIndex
                Case 6, 8
                    Rtrn &= Selezione1.CmbSelezione.Text & " " & Selezione1.txtNomeSelezione.Text
                ' Covers 1 to 5, 7, 9 and 10, all of which pair the caption with the numeric value
                ' rather than the name textbox.
                Case 1 To 5, 7, 9 To 10
                    Rtrn &= Selezione1.CmbSelezione.Text & " " & Selezione1.NUP_Selezione.Value.ToString
                ' Index 11 uses only the manual-choice combo's text, without the main caption.
                Case 11
                    Rtrn &= Selezione1.cmbSceltaSelManuale.Text
            End Select

            Return Rtrn
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
            ' Any exception yields Nothing rather than ""; VB's & operator treats Nothing as
            ' empty, so callers that concatenate see no difference.
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Same mapping as GetDescrizioneSelezione but for SelezioneB, and with no Try. Indexes 7 and 9
    ''' to 11 give "" here.
    ''' </summary>
    Private Function GetDescrizioneSelezione2() As String

        Dim Rtrn As String = ""

        Select Case SelezioneB.CmbSelezione.SelectedIndex
            Case 6, 8
                Rtrn &= SelezioneB.CmbSelezione.Text & " " & SelezioneB.txtNomeSelezione.Text
            Case 1 To 5
                Rtrn &= SelezioneB.CmbSelezione.Text & " " & SelezioneB.NUP_Selezione.Value.ToString
        End Select

        Return Rtrn
    End Function
    ''' <summary>
    ''' Same index mapping as GetDescrizioneSelezione2, applied to the SelezioneS control.
    ''' </summary>
    Private Function GetDescrizioneSelezione2ConfrSt() As String

        Dim Rtrn As String = ""

        Select Case SelezioneS.CmbSelezione.SelectedIndex
            Case 6, 8
                Rtrn &= SelezioneS.CmbSelezione.Text & " " & SelezioneS.txtNomeSelezione.Text
            Case 1 To 5
                Rtrn &= SelezioneS.CmbSelezione.Text & " " & SelezioneS.NUP_Selezione.Value.ToString
        End Select

        Return Rtrn
    End Function

    ''' <summary>
    ''' Same index mapping as GetDescrizioneSelezione2, applied to the SelezioneV control.
    ''' </summary>
    Private Function GetDescrizioneSelezione2Vol() As String

        Dim Rtrn As String = ""

        Select Case SelezioneV.CmbSelezione.SelectedIndex
            Case 6, 8
                Rtrn &= SelezioneV.CmbSelezione.Text & " " & SelezioneV.txtNomeSelezione.Text
            Case 1 To 5
                Rtrn &= SelezioneV.CmbSelezione.Text & " " & SelezioneV.NUP_Selezione.Value.ToString
        End Select

        Return Rtrn
    End Function
#Region "FUNZIONI COMBO TIPO CONDIZIONE"
    ''' <summary>
    ''' Paints one combo entry in three layers: a category background and icon, a border, then the
    ''' text and a tag. Later draws land on top of earlier ones.
    ''' </summary>
    Private Sub CmbTipoCondizione_DrawItem(sender As Object, e As DrawItemEventArgs) Handles CmbTipoCondizione.DrawItem
        Try

            ' Anti-aliasing is set before any drawing so that the description and tag text both
            ' use it.
            e.Graphics.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias

            ' The item is late-bound, so each entry must expose idselezione and Description. If
            ' e.Index is -1, this lookup throws and the Catch ends the draw with nothing painted.
            Dim valtype As Object = CType(sender, ComboBox).Items(e.Index).idselezione
            ' Cases compare against enum member names, so an entry only gets a category colour
            ' when its idselezione holds that exact name. Anything else falls to WhiteSmoke.
            Select Case valtype
                Case STRTG_tipoCondizione.CashoutDisponibile.ToString,
                     STRTG_tipoCondizione.ContaScommesse.ToString,
                     STRTG_tipoCondizione.ProfittoPerdita.ToString,
                     STRTG_tipoCondizione.PosizioneTradingSelezione.ToString,
                     STRTG_tipoCondizione.SaldoContoBetfair.ToString,
                     STRTG_tipoCondizione.PosizioneMieScommesse.ToString,
                     STRTG_tipoCondizione.TempoUltimoAbbin.ToString,
                     STRTG_tipoCondizione.PL_Conto.ToString,
                     STRTG_tipoCondizione.ScommessaInPiazzamento.ToString
                    e.Graphics.FillRectangle(COLORECONDIZIONI_POSIZ_ECON, e.Bounds)
                Case STRTG_tipoCondizione.RisultatoPartita.ToString,
                     STRTG_tipoCondizione.NumeroGoalsPartita.ToString,
                     STRTG_tipoCondizione.RelazioneGoals.ToString,
                     STRTG_tipoCondizione.EventiSquadra.ToString,
                     STRTG_tipoCondizione.TempoPartita.ToString,
                     STRTG_tipoCondizione.CalcioGoalSegnato.ToString
                    e.Graphics.FillRectangle(COLORECONDIZIONI_RIS_CALCIO, e.Bounds)
                    ' The 12-pixel icon is centred vertically: with a 20-pixel row, (20-12)/2 = 4,
                    ' so it sits at Y+4. CInt rounds halves to even, so 2.5 becomes 2.
                    e.Graphics.DrawImage(My.Resources.RisorseBT._16_SOCCER, e.Bounds.X + 4, e.Bounds.Y + CInt((e.Bounds.Height - 12) / 2), 12, 12)
                Case STRTG_tipoCondizione.TennisPunteggio.ToString,
                     STRTG_tipoCondizione.TennisServizio.ToString,
                     STRTG_tipoCondizione.TennisPuntoVinto.ToString,
                     STRTG_tipoCondizione.TennisPunteggioRel.ToString
                    e.Graphics.FillRectangle(COLORECONDIZIONI_RIS_TENNIS, e.Bounds)
                    e.Graphics.DrawImage(My.Resources.RisorseBT._16_tennis, e.Bounds.X + 4, e.Bounds.Y + CInt((e.Bounds.Height - 12) / 2), 12, 12)

                Case STRTG_tipoCondizione.ErisultatoImpossibile.ToString()
                    ' This brush is created and disposed per draw, unlike the shared
                    ' COLORECONDIZIONI brushes, which are used without being disposed here.
                    Using brImpossibile As New SolidBrush(System.Drawing.Color.FromArgb(255, 180, 180))
                        e.Graphics.FillRectangle(brImpossibile, e.Bounds)
                    End Using
                    e.Graphics.DrawImage(My.Resources.RisorseBT._16_tennis, e.Bounds.X + 4, e.Bounds.Y + CInt((e.Bounds.Height - 12) / 2), 12, 12)
                    ' The second icon is offset 5 pixels right and 5 down, so it overlaps the
                    ' tennis icon drawn just before it.
                    e.Graphics.DrawImage(My.Resources.RisorseBT._16_SOCCER, e.Bounds.X + 9, e.Bounds.Y + CInt((e.Bounds.Height - 12) / 2 + 5), 12, 12)
                Case STRTG_tipoCondizione.NumeroEsecRegola.ToString,
                     STRTG_tipoCondizione.StrategiaApplicata.ToString
                    e.Graphics.FillRectangle(COLORECONDIZIONI_STRAT, e.Bounds)
                Case STRTG_tipoCondizione.Formula.ToString
                    e.Graphics.FillRectangle(COLORECONDIZIONI_FORMULA, e.Bounds)
                Case STRTG_tipoCondizione.ValoreMemorizzato.ToString
                    e.Graphics.FillRectangle(COLORECONDIZIONI_VALOREMEM, e.Bounds)

                Case STRTG_tipoCondizione.Racestatus.ToString,
                     STRTG_tipoCondizione.RaceTimer.ToString
                    e.Graphics.FillRectangle(COLORECONDIZIONI_CAVALLI, e.Bounds)
                    ' The icon comes from modSports for the sport id "7" and is placed like the
                    ' other 12-pixel icons.
                    e.Graphics.DrawImage(modSports.getImageBySportId("7"), e.Bounds.X + 4, e.Bounds.Y + CInt((e.Bounds.Height - 12) / 2), 12, 12)
                Case STRTG_tipoCondizione.Indefinita.ToString
                    e.Graphics.FillRectangle(Brushes.White, e.Bounds)
                Case Else
                    e.Graphics.FillRectangle(Brushes.WhiteSmoke, e.Bounds)
            End Select

            ' The highlight frame is drawn only while the list is open; the closed combo's own box
            ' always gets the plain grey border.
            If CmbTipoCondizione.DroppedDown And (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
                ' The rectangle is moved in by 1 pixel and shrunk by 1 so the 2-pixel pen stays
                ' inside the item's bounds.
                Dim r2 As Rectangle = e.Bounds
                r2.X += 1
                r2.Y += 1
                r2.Width -= 1
                r2.Height -= 1
                Using penSel As New Pen(SystemBrushes.MenuHighlight, 2)
                    e.Graphics.DrawRectangle(penSel, r2)
                End Using
            Else
                e.Graphics.DrawRectangle(Pens.DarkGray, e.Bounds)
            End If

            ' The bold font is disposed after both the description and the tag have been drawn
            ' with it.
            Using fntBold As New Font(e.Font, FontStyle.Bold)
                ' Text starts at X+20, past the icon area, which ends at X+16 (X+4 plus 12), and
                ' past the second icon, which ends at X+21.
                e.Graphics.DrawString(CType(sender, ComboBox).Items(e.Index).Description, fntBold, Brushes.Black, e.Bounds.X + 20, e.Bounds.Y)

                ' A second match on the same id picks the right-side tag; ids not listed get no
                ' tag, and one id can get both a colour and a tag.
                Select Case CType(sender, ComboBox).Items(e.Index).idselezione
                    Case STRTG_tipoCondizione.QuotaPrimoLivBook.ToString,
                 STRTG_tipoCondizione.SpreadPuntaBancaSelezione.ToString,
                STRTG_tipoCondizione.VolumePercentuale.ToString,
                 STRTG_tipoCondizione.ValoreScambiatoSelezione.ToString,
                 STRTG_tipoCondizione.ConfrontaQuoteSelezioni.ToString,
                 STRTG_tipoCondizione.ConfrontoQuoteStorico.ToString,
                 STRTG_tipoCondizione.ConfrontaVolumeSelezioni.ToString,
                 STRTG_tipoCondizione.PosizioneTradingSelezione.ToString,
                 STRTG_tipoCondizione.PosizioneMieScommesse.ToString,
                 STRTG_tipoCondizione.ErisultatoImpossibile.ToString,
                 STRTG_tipoCondizione.StatoSelezione.ToString(),
                 STRTG_tipoCondizione.PosSelOrd.ToString
                        ' The tag is drawn over the whole bounds and positioned by
                        ' GLOB_sf_centrodx, so it can overlap a long description.
                        e.Graphics.DrawString("S", fntBold, Brushes.Gray, e.Bounds, GLOB_sf_centrodx)
                    Case STRTG_tipoCondizione.TempoNonSospesoMKT.ToString(),
                    STRTG_tipoCondizione.PercentualeBookMKT.ToString(),
                    STRTG_tipoCondizione.StatoMercato.ToString(),
                                  STRTG_tipoCondizione.MercatoInGioco.ToString(),
                                  STRTG_tipoCondizione.TipoMercato.ToString(),
                                  STRTG_tipoCondizione.NumeroSelezioniMercato.ToString(),
                                  STRTG_tipoCondizione.Formula.ToString,
                                  STRTG_tipoCondizione.StrategiaApplicata.ToString
                        e.Graphics.DrawString("M", fntBold, Brushes.Gray, e.Bounds, GLOB_sf_centrodx)
                    Case STRTG_tipoCondizione.LiquiditaDisponibile.ToString,
                         STRTG_tipoCondizione.VolumeScambiato.ToString,
                         STRTG_tipoCondizione.CashoutDisponibile.ToString,
                         STRTG_tipoCondizione.ContaScommesse.ToString,
                         STRTG_tipoCondizione.ProfittoPerdita.ToString,
                         STRTG_tipoCondizione.ScommessaInPiazzamento.ToString,
                         STRTG_tipoCondizione.TempoUltimoAbbin.ToString,
                         STRTG_tipoCondizione.ValoreMemorizzato.ToString
                        e.Graphics.DrawString("MS", fntBold, Brushes.Gray, e.Bounds, GLOB_sf_centrodx)
                End Select
            End Using

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
        End Try
    End Sub
#End Region
End Class
