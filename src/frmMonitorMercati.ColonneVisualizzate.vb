' Rebuilds the optional columns of the lvmonitor list view from a saved list of column tags and
' widths, then refreshes the list. AggiornaColonneVisualizzate keeps the first four columns and
' removes the rest. It resets every COLONNA position field to -1, then re-inserts the form's own
' ColumnHeader objects in the order given by listaTAGColonneVis, recording each column's position
' in its field. Widths come from listaWIDTHColonneVis, read in step with the tags, and fall back
' to per-column w_ defaults. Rows are then padded and recoloured with temaSelezionato, the list is
' cleared, MonitorAggiornaLista runs and the favourites handler is re-attached. ShowScrollBar
' wraps the Win32 call so that user32 is reached only on Win32NT platforms.
Partial Public Class frmMonitorMercati
    Inherits Form

    Private Sub AggiornaColonneVisualizzate()
        Try
            ' Painting is suspended while dozens of columns may be removed and inserted. The
            ' matching EndUpdate comes near the end of the Try block, after the items have been
            ' padded and cleared.
            lvmonitor.BeginUpdate()
            ' ToList takes a snapshot of the headers first. Removing from lvmonitor.Columns while
            ' enumerating it directly would change the collection under the loop and stop the
            ' enumeration with an exception.
            For Each col As ColumnHeader In lvmonitor.Columns.Cast(Of ColumnHeader).ToList()
                ' Indexes 0 to 3 are the fixed leading columns and are never touched. Every later
                ' column goes, whether or not it is about to be re-added. This gives the insert
                ' loop below a known starting count of four.
                If col.Index > 3 Then
                    lvmonitor.Columns.Remove(col)
                End If
            Next
            ' Every position field is reset before the rebuild. A column missing from the tag list
            ' therefore reads -1, not a stale position from an earlier call. Each of the 36 fields
            ' reset here is set again by exactly one Case in the loop below.
            COLONNAINPLAY = -1
            COLONNASTATO = -1
            COLONNAPERCPUNTA = -1
            COLONNAPERCBANCA = -1
            COLONNAVOLUMI = -1
            COLONNADELAY = -1
            COLONNAMINPL = -1
            COLONNAMAXPL = -1
            COLONNACASHOUT = -1
            COLONNAPL = -1
            COLONNASCOMM_NA = -1
            COLONNASCOMM_AP = -1
            COLONNASCOMM_A = -1
            COLONNASCOMM_TR = -1
            COLONNASCOMM_SL = -1
            COLONNARIS = -1
            COLONNAHT = -1
            COLONNATEMPO = -1
            COLONNALASTAGG = -1

            COLONNASTRAT = -1
            COLONNASTATOSTRAT = -1
            COLONNALOGSTRAT = -1
            COLONNADATACH = -1

            COLONNAWINNER = -1
            COLONNAFORMULA1 = -1
            COLONNAFORMULA2 = -1
            COLONNAFORMULA3 = -1
            COLONNASEL1 = -1
            COLONNASEL2 = -1
            COLONNASEL3 = -1
            COLONNASEL4 = -1
            COLONNASEL5 = -1
            COLONNACOMPETITION = -1
            COLONNANOTA = -1
            COLONNALASTSUSP = -1
            COLONNARACESTATUS = -1
            ' The counter starts at 3 and is increased before each insert. The first tag therefore
            ' lands at index 4, directly after the four kept columns. Each later tag lands one
            ' place further right.
            Dim indice As Integer = 3
            For Each ctag As String In listaTAGColonneVis
                ' The counter also advances for a tag that matches no Case. The width entry read
                ' for a tag (indice - 4) therefore stays equal to that tag's position in
                ' listaTAGColonneVis.
                indice += 1
                ' Select Case on strings follows the file's Option Compare setting, which is
                ' Binary unless it is changed. The tag text must therefore match these literals
                ' exactly, including mixed-case ones such as "CHTime" and "CHStratLog".
                Select Case ctag
                    Case "CHINGIOCO"
                        ' The header inserted is the form's existing CHINGIOCO object, not a new
                        ' one. The same object is detached by the removal loop and can be inserted
                        ' again on the next call.
                        lvmonitor.Columns.Insert(indice, CHINGIOCO)
                        ' The field receives the display index where the column was just inserted.
                        ' With CHINGIOCO as the first tag, COLONNAINPLAY becomes 4. The tag and
                        ' the field have different names, so searching for one will not find the
                        ' other.
                        COLONNAINPLAY = indice
                        ' A saved width is used only when the width list holds an entry at
                        ' indice - 4; otherwise the column's w_ default applies. Example: with 5
                        ' saved widths, the column at indice 6 reads entry 2, but the one at
                        ' indice 9 falls back to its default.
                        If listaWIDTHColonneVis.Count > indice - 4 Then
                            ' A stored width of zero or less counts as "not saved". Such a value
                            ' is replaced by the column's default rather than producing a column
                            ' of zero width.
                            If listaWIDTHColonneVis(indice - 4) > 0 Then
                                CHINGIOCO.Width = listaWIDTHColonneVis(indice - 4)
                            Else
                                CHINGIOCO.Width = w_COLONNAINPLAY
                            End If
                        Else
                            CHINGIOCO.Width = w_COLONNAINPLAY
                        End If
                    Case "CHSTATO"
                        lvmonitor.Columns.Insert(indice, CHSTATO)
                        COLONNASTATO = indice
                        If listaWIDTHColonneVis.Count > indice - 4 Then
                            If listaWIDTHColonneVis(indice - 4) > 0 Then
                                CHSTATO.Width = listaWIDTHColonneVis(indice - 4)
                            Else
                                CHSTATO.Width = w_COLONNASTATO
                            End If
                        Else
                            CHSTATO.Width = w_COLONNASTATO
                        End If
                    Case "CHBOOKP"
                        lvmonitor.Columns.Insert(indice, CHBOOKP)
                        ' The tag CHBOOKP writes COLONNAPERCPUNTA, and CHBOOKB below writes
                        ' COLONNAPERCBANCA. These fields are named differently from their tags.
                        COLONNAPERCPUNTA = indice
                        If listaWIDTHColonneVis.Count > indice - 4 Then
                            If listaWIDTHColonneVis(indice - 4) > 0 Then
                                CHBOOKP.Width = listaWIDTHColonneVis(indice - 4)
                            Else
                                CHBOOKP.Width = w_COLONNAPERCPUNTA
                            End If
                        Else
                            CHBOOKP.Width = w_COLONNAPERCPUNTA
                        End If

                    Case "CHBOOKB"
                        lvmonitor.Columns.Insert(indice, CHBOOKB)
                        COLONNAPERCBANCA = indice
                        If listaWIDTHColonneVis.Count > indice - 4 Then
                            If listaWIDTHColonneVis(indice - 4) > 0 Then
                                CHBOOKB.Width = listaWIDTHColonneVis(indice - 4)
                            Else
                                CHBOOKB.Width = w_COLONNAPERCBANCA
                            End If
                        Else
                            CHBOOKB.Width = w_COLONNAPERCBANCA
                        End If

                    Case "CHVOLUME"
                        lvmonitor.Columns.Insert(indice, CHVOLUME)
                        ' CHVOLUME records its position in COLONNAVOLUMI. The field's name does
                        ' not simply repeat the tag.
                        COLONNAVOLUMI = indice
                        If listaWIDTHColonneVis.Count > indice - 4 Then
                            If listaWIDTHColonneVis(indice - 4) > 0 Then
                                CHVOLUME.Width = listaWIDTHColonneVis(indice - 4)
                            Else
                                CHVOLUME.Width = w_COLONNAVOLUMI
                            End If
                        Else
                            CHVOLUME.Width = w_COLONNAVOLUMI
                        End If
                    Case "CHDELAY"
                        lvmonitor.Columns.Insert(indice, CHDELAY)
                        COLONNADELAY = indice
                        If listaWIDTHColonneVis.Count > indice - 4 Then
                            If listaWIDTHColonneVis(indice - 4) > 0 Then
                                CHDELAY.Width = listaWIDTHColonneVis(indice - 4)
                            Else
                                CHDELAY.Width = w_COLONNADELAY
                            End If
                        Else
                            CHDELAY.Width = w_COLONNADELAY
                        End If
                    Case "CHMINPL"
                        lvmonitor.Columns.Insert(indice, CHMINPL)
                        ' CHMINPL and CHMAXPL each have a field and a default of their own.
                        ' Because each case is handled separately, showing one of them never
                        ' implies the other.
                        COLONNAMINPL = indice
                        If listaWIDTHColonneVis.Count > indice - 4 Then
                            If listaWIDTHColonneVis(indice - 4) > 0 Then
                                CHMINPL.Width = listaWIDTHColonneVis(indice - 4)
                            Else
                                CHMINPL.Width = w_COLONNAMINPL
                            End If
                        Else
                            CHMINPL.Width = w_COLONNAMINPL
                        End If
                    Case "CHMAXPL"
                        lvmonitor.Columns.Insert(indice, CHMAXPL)
                        COLONNAMAXPL = indice
                        If listaWIDTHColonneVis.Count > indice - 4 Then
                            If listaWIDTHColonneVis(indice - 4) > 0 Then
                                CHMAXPL.Width = listaWIDTHColonneVis(indice - 4)
                            Else
                                CHMAXPL.Width = w_COLONNAMAXPL
                            End If
                        Else
                            CHMAXPL.Width = w_COLONNAMAXPL
                        End If
                    Case "CHCASHOUT"
                        lvmonitor.Columns.Insert(indice, CHCASHOUT)
                        COLONNACASHOUT = indice
                        If listaWIDTHColonneVis.Count > indice - 4 Then
                            If listaWIDTHColonneVis(indice - 4) > 0 Then
                                CHCASHOUT.Width = listaWIDTHColonneVis(indice - 4)
                            Else
                                CHCASHOUT.Width = w_COLONNACASHOUT
                            End If
                        Else
                            CHCASHOUT.Width = w_COLONNACASHOUT
                        End If
                    Case "CHPL"
                        lvmonitor.Columns.Insert(indice, CHPL)
                        COLONNAPL = indice
                        If listaWIDTHColonneVis.Count > indice - 4 Then
                            If listaWIDTHColonneVis(indice - 4) > 0 Then
                                CHPL.Width = listaWIDTHColonneVis(indice - 4)
                            Else
                                CHPL.Width = w_COLONNAPL
                            End If
                        Else
                            CHPL.Width = w_COLONNAPL
                        End If
                    Case "CHNONABB"
                        lvmonitor.Columns.Insert(indice, CHNONABB)
                        ' CHNONABB, CHABBPARZ, CHABB, CHTR and CHSL record their positions in the
                        ' COLONNASCOMM_ fields with the suffixes NA, AP, A, TR and SL. The tags
                        ' and fields share no common name.
                        COLONNASCOMM_NA = indice
                        If listaWIDTHColonneVis.Count > indice - 4 Then
                            If listaWIDTHColonneVis(indice - 4) > 0 Then
                                CHNONABB.Width = listaWIDTHColonneVis(indice - 4)
                            Else
                                CHNONABB.Width = w_COLONNASCOMM_NA
                            End If
                        Else
                            CHNONABB.Width = w_COLONNASCOMM_NA
                        End If
                    Case "CHABBPARZ"
                        lvmonitor.Columns.Insert(indice, CHABBPARZ)
                        COLONNASCOMM_AP = indice
                        If listaWIDTHColonneVis.Count > indice - 4 Then
                            If listaWIDTHColonneVis(indice - 4) > 0 Then
                                CHABBPARZ.Width = listaWIDTHColonneVis(indice - 4)
                            Else
                                CHABBPARZ.Width = w_COLONNASCOMM_AP
                            End If
                        Else
                            CHABBPARZ.Width = w_COLONNASCOMM_AP
                        End If
                    Case "CHABB"
                        lvmonitor.Columns.Insert(indice, CHABB)
                        COLONNASCOMM_A = indice
                        If listaWIDTHColonneVis.Count > indice - 4 Then
                            If listaWIDTHColonneVis(indice - 4) > 0 Then
                                CHABB.Width = listaWIDTHColonneVis(indice - 4)
                            Else
                                CHABB.Width = w_COLONNASCOMM_A
                            End If
                        Else
                            CHABB.Width = w_COLONNASCOMM_A
                        End If
                    Case "CHTR"
                        lvmonitor.Columns.Insert(indice, CHTR)
                        COLONNASCOMM_TR = indice
                        If listaWIDTHColonneVis.Count > indice - 4 Then
                            If listaWIDTHColonneVis(indice - 4) > 0 Then
                                CHTR.Width = listaWIDTHColonneVis(indice - 4)
                            Else
                                CHTR.Width = w_COLONNASCOMM_TR
                            End If
                        Else
                            CHTR.Width = w_COLONNASCOMM_TR
                        End If
                    Case "CHSL"
                        lvmonitor.Columns.Insert(indice, CHSL)
                        COLONNASCOMM_SL = indice
                        If listaWIDTHColonneVis.Count > indice - 4 Then
                            If listaWIDTHColonneVis(indice - 4) > 0 Then
                                CHSL.Width = listaWIDTHColonneVis(indice - 4)
                            Else
                                CHSL.Width = w_COLONNASCOMM_SL
                            End If
                        Else
                            CHSL.Width = w_COLONNASCOMM_SL
                        End If
                    Case "CHHT"
                        lvmonitor.Columns.Insert(indice, CHHT)
                        ' The tag for COLONNAHT is handled before CHRIS here, while the reset list
                        ' above resets COLONNARIS first. The order of cases has no effect, because
                        ' only the order of tags in the list decides where columns are placed.
                        COLONNAHT = indice
                        If listaWIDTHColonneVis.Count > indice - 4 Then
                            If listaWIDTHColonneVis(indice - 4) > 0 Then
                                CHHT.Width = listaWIDTHColonneVis(indice - 4)
                            Else
                                CHHT.Width = w_COLONNAHT
                            End If
                        Else
                            CHHT.Width = w_COLONNAHT
                        End If

                    Case "CHRIS"
                        lvmonitor.Columns.Insert(indice, CHRIS)
                        COLONNARIS = indice
                        If listaWIDTHColonneVis.Count > indice - 4 Then
                            If listaWIDTHColonneVis(indice - 4) > 0 Then
                                CHRIS.Width = listaWIDTHColonneVis(indice - 4)
                            Else
                                CHRIS.Width = w_COLONNARIS
                            End If
                        Else
                            CHRIS.Width = w_COLONNARIS
                        End If
                    Case "CHTime"
                        lvmonitor.Columns.Insert(indice, CHTime)
                        ' CHTime records its position in COLONNATEMPO, and its default width is
                        ' w_COLONNATEMPO.
                        COLONNATEMPO = indice
                        If listaWIDTHColonneVis.Count > indice - 4 Then
                            If listaWIDTHColonneVis(indice - 4) > 0 Then
                                CHTime.Width = listaWIDTHColonneVis(indice - 4)
                            Else
                                CHTime.Width = w_COLONNATEMPO
                            End If
                        Else
                            CHTime.Width = w_COLONNATEMPO
                        End If
                    Case "CHLASTAGG"
                        lvmonitor.Columns.Insert(indice, CHLASTAGG)
                        COLONNALASTAGG = indice
                        If listaWIDTHColonneVis.Count > indice - 4 Then
                            If listaWIDTHColonneVis(indice - 4) > 0 Then
                                CHLASTAGG.Width = listaWIDTHColonneVis(indice - 4)
                            Else
                                CHLASTAGG.Width = w_COLONNALASTAGG
                            End If
                        Else
                            CHLASTAGG.Width = w_COLONNALASTAGG
                        End If
                    Case "CHStrategia"
                        lvmonitor.Columns.Insert(indice, CHStrategia)
                        ' CHStrategia, CHStratStato and CHStratLog record their positions in
                        ' COLONNASTRAT, COLONNASTATOSTRAT and COLONNALOGSTRAT. In the second and
                        ' third names the word order is reversed compared with the tags.
                        COLONNASTRAT = indice
                        If listaWIDTHColonneVis.Count > indice - 4 Then
                            If listaWIDTHColonneVis(indice - 4) > 0 Then
                                CHStrategia.Width = listaWIDTHColonneVis(indice - 4)
                            Else
                                CHStrategia.Width = w_COLONNASTRAT
                            End If
                        Else
                            CHStrategia.Width = w_COLONNASTRAT
                        End If
                    Case "CHStratStato"
                        lvmonitor.Columns.Insert(indice, CHStratStato)
                        COLONNASTATOSTRAT = indice
                        If listaWIDTHColonneVis.Count > indice - 4 Then
                            If listaWIDTHColonneVis(indice - 4) > 0 Then
                                CHStratStato.Width = listaWIDTHColonneVis(indice - 4)
                            Else
                                CHStratStato.Width = w_COLONNASTATOSTRAT
                            End If
                        Else
                            CHStratStato.Width = w_COLONNASTATOSTRAT
                        End If
                    Case "CHStratLog"
                        lvmonitor.Columns.Insert(indice, CHStratLog)
                        COLONNALOGSTRAT = indice
                        If listaWIDTHColonneVis.Count > indice - 4 Then
                            If listaWIDTHColonneVis(indice - 4) > 0 Then
                                CHStratLog.Width = listaWIDTHColonneVis(indice - 4)
                            Else
                                CHStratLog.Width = w_COLONNALOGSTRAT
                            End If
                        Else
                            CHStratLog.Width = w_COLONNALOGSTRAT
                        End If
                    Case "CHDataCH"
                        lvmonitor.Columns.Insert(indice, CHDataCH)
                        ' CHDataCH is the last of the four columns whose fields are reset together
                        ' in the second group above.
                        COLONNADATACH = indice
                        If listaWIDTHColonneVis.Count > indice - 4 Then
                            If listaWIDTHColonneVis(indice - 4) > 0 Then
                                CHDataCH.Width = listaWIDTHColonneVis(indice - 4)
                            Else
                                CHDataCH.Width = w_COLONNADATACH
                            End If
                        Else
                            CHDataCH.Width = w_COLONNADATACH
                        End If

                    Case "CHWinner"
                        lvmonitor.Columns.Insert(indice, CHWinner)
                        ' From here on, each tag's field name follows the tag closely:
                        ' COLONNAWINNER, the FORMULA and SEL series, COMPETITION, NOTA, LASTSUSP
                        ' and RACESTATUS.
                        COLONNAWINNER = indice
                        If listaWIDTHColonneVis.Count > indice - 4 Then
                            If listaWIDTHColonneVis(indice - 4) > 0 Then
                                CHWinner.Width = listaWIDTHColonneVis(indice - 4)
                            Else
                                CHWinner.Width = w_COLONNAWINNER
                            End If
                        Else
                            CHWinner.Width = w_COLONNAWINNER
                        End If
                    Case "CHFormula1"
                        lvmonitor.Columns.Insert(indice, CHFormula1)
                        COLONNAFORMULA1 = indice
                        If listaWIDTHColonneVis.Count > indice - 4 Then
                            If listaWIDTHColonneVis(indice - 4) > 0 Then
                                CHFormula1.Width = listaWIDTHColonneVis(indice - 4)
                            Else
                                CHFormula1.Width = w_COLONNAFORMULA1
                            End If
                        Else
                            CHFormula1.Width = w_COLONNAFORMULA1
                        End If

                    Case "CHFormula2"
                        lvmonitor.Columns.Insert(indice, CHFormula2)
                        COLONNAFORMULA2 = indice
                        If listaWIDTHColonneVis.Count > indice - 4 Then
                            If listaWIDTHColonneVis(indice - 4) > 0 Then
                                CHFormula2.Width = listaWIDTHColonneVis(indice - 4)
                            Else
                                CHFormula2.Width = w_COLONNAFORMULA2
                            End If
                        Else
                            CHFormula2.Width = w_COLONNAFORMULA2
                        End If

                    Case "CHFormula3"
                        lvmonitor.Columns.Insert(indice, CHFormula3)
                        COLONNAFORMULA3 = indice
                        If listaWIDTHColonneVis.Count > indice - 4 Then
                            If listaWIDTHColonneVis(indice - 4) > 0 Then
                                CHFormula3.Width = listaWIDTHColonneVis(indice - 4)
                            Else
                                CHFormula3.Width = w_COLONNAFORMULA3
                            End If
                        Else
                            CHFormula3.Width = w_COLONNAFORMULA3
                        End If
                    ' CHSel1 to CHSel5 are five separate cases with their own headers, fields and
                    ' defaults. They are placed independently, so any subset of them can be shown
                    ' in any order.
                    Case "CHSel1"
                        lvmonitor.Columns.Insert(indice, CHSel1)
                        COLONNASEL1 = indice
                        If listaWIDTHColonneVis.Count > indice - 4 Then
                            If listaWIDTHColonneVis(indice - 4) > 0 Then
                                CHSel1.Width = listaWIDTHColonneVis(indice - 4)
                            Else
                                CHSel1.Width = w_COLONNASEL1
                            End If
                        Else
                            CHSel1.Width = w_COLONNASEL1
                        End If
                    Case "CHSel2"
                        lvmonitor.Columns.Insert(indice, CHSel2)
                        COLONNASEL2 = indice
                        If listaWIDTHColonneVis.Count > indice - 4 Then
                            If listaWIDTHColonneVis(indice - 4) > 0 Then
                                CHSel2.Width = listaWIDTHColonneVis(indice - 4)
                            Else
                                CHSel2.Width = w_COLONNASEL2
                            End If
                        Else
                            CHSel2.Width = w_COLONNASEL2
                        End If
                    Case "CHSel3"
                        lvmonitor.Columns.Insert(indice, CHSel3)
                        COLONNASEL3 = indice
                        If listaWIDTHColonneVis.Count > indice - 4 Then
                            If listaWIDTHColonneVis(indice - 4) > 0 Then
                                CHSel3.Width = listaWIDTHColonneVis(indice - 4)
                            Else
                                CHSel3.Width = w_COLONNASEL3
                            End If
                        Else
                            CHSel3.Width = w_COLONNASEL3
                        End If
                    Case "CHSel4"
                        lvmonitor.Columns.Insert(indice, CHSel4)
                        COLONNASEL4 = indice
                        If listaWIDTHColonneVis.Count > indice - 4 Then
                            If listaWIDTHColonneVis(indice - 4) > 0 Then
                                CHSel4.Width = listaWIDTHColonneVis(indice - 4)
                            Else
                                CHSel4.Width = w_COLONNASEL4
                            End If
                        Else
                            CHSel4.Width = w_COLONNASEL4
                        End If
                    Case "CHSel5"
                        lvmonitor.Columns.Insert(indice, CHSel5)
                        COLONNASEL5 = indice
                        If listaWIDTHColonneVis.Count > indice - 4 Then
                            If listaWIDTHColonneVis(indice - 4) > 0 Then
                                CHSel5.Width = listaWIDTHColonneVis(indice - 4)
                            Else
                                CHSel5.Width = w_COLONNASEL5
                            End If
                        Else
                            CHSel5.Width = w_COLONNASEL5
                        End If
                    Case "CHCompetition"
                        lvmonitor.Columns.Insert(indice, CHCompetition)
                        COLONNACOMPETITION = indice
                        If listaWIDTHColonneVis.Count > indice - 4 Then
                            If listaWIDTHColonneVis(indice - 4) > 0 Then
                                CHCompetition.Width = listaWIDTHColonneVis(indice - 4)
                            Else
                                CHCompetition.Width = w_COLONNACOMPETITION
                            End If
                        Else
                            CHCompetition.Width = w_COLONNACOMPETITION
                        End If
                    Case "CHNota"
                        lvmonitor.Columns.Insert(indice, CHNota)
                        COLONNANOTA = indice
                        If listaWIDTHColonneVis.Count > indice - 4 Then
                            If listaWIDTHColonneVis(indice - 4) > 0 Then
                                CHNota.Width = listaWIDTHColonneVis(indice - 4)
                            Else
                                CHNota.Width = w_COLONNANOTA
                            End If
                        Else
                            CHNota.Width = w_COLONNANOTA
                        End If
                    Case "CHLastSusp"
                        lvmonitor.Columns.Insert(indice, CHLastSusp)
                        COLONNALASTSUSP = indice
                        If listaWIDTHColonneVis.Count > indice - 4 Then
                            If listaWIDTHColonneVis(indice - 4) > 0 Then
                                CHLastSusp.Width = listaWIDTHColonneVis(indice - 4)
                            Else
                                CHLastSusp.Width = w_COLONNALASTSUSP
                            End If
                        Else
                            CHLastSusp.Width = w_COLONNALASTSUSP
                        End If
                    Case "CHRaceStatus"
                        lvmonitor.Columns.Insert(indice, CHRaceStatus)
                        ' If a tag appears more than once, its field keeps the position of the
                        ' last occurrence, because each match overwrites the field.
                        COLONNARACESTATUS = indice
                        If listaWIDTHColonneVis.Count > indice - 4 Then
                            If listaWIDTHColonneVis(indice - 4) > 0 Then
                                CHRaceStatus.Width = listaWIDTHColonneVis(indice - 4)
                            Else
                                CHRaceStatus.Width = w_COLONNARACESTATUS
                            End If
                        Else
                            CHRaceStatus.Width = w_COLONNARACESTATUS
                        End If
                End Select
            Next
            ' Each existing row is brought into line with the new column layout. The row is first
            ' padded with empty subitems, and then every column from index 4 onward is blanked.
            For Each item As ListViewItem In lvmonitor.Items
                ' The padding loop adds Columns.Count - SubItems.Count entries. For example, a row
                ' with 4 subitems and 10 columns gets ct = 5, the loop runs from 5 to 10, and it
                ' adds 6 entries to reach 10. A row that already has enough subitems gets none.
                Dim ct As Integer = item.SubItems.Count + 1
                For n As Integer = ct To lvmonitor.Columns.Count
                    item.SubItems.Add("")
                Next
                ' Only subitems from index 4 up are reset. Each gets empty text and the theme's
                ' background and text colours. The four fixed columns keep their contents.
                For k As Integer = 4 To lvmonitor.Columns.Count - 1
                    SetLVSubItem(item.SubItems(k), "", temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, False)
                Next
            Next
            ' The list is resized to end 2 pixels above the status strip, measured from its
            ' current Top.
            lvmonitor.Height = StatusStrip1.Top - lvmonitor.Top - 2

            ' A wBar of 0 asks for the horizontal bar on the list's window handle. The Boolean
            ' result is ignored here, so it makes no difference when the wrapper returns False.
            ShowScrollBar(lvmonitor.Handle, 0, True)
            ' All rows are removed before drawing resumes. The padded rows from the loop above are
            ' therefore not what appears after this method returns.
            lvmonitor.Items.Clear()
            ' Drawing resumes here, before MonitorAggiornaLista runs.
            lvmonitor.EndUpdate()
            ' MonitorAggiornaLista is called only after the columns and position fields have been
            ' rebuilt. Any code it runs that reads the COLONNA fields therefore sees the new
            ' layout.
            MonitorAggiornaLista()

            ' Subscribes AggiornatiPreferiti to the favourites-updated event of modPreferiti. This
            ' is done on every call, after the columns and list are set up; any earlier
            ' subscription is removed first so the handler is attached only once.
            RemoveHandler modPreferiti.AggiornatiPreferiti, AddressOf AggiornatiPreferiti
            AddHandler modPreferiti.AggiornatiPreferiti, AddressOf AggiornatiPreferiti
        Catch ex As Exception
            ' On any exception the rebuild stops at the failing step. This block then builds the
            ' method's signature text in the form "Namespace.Class.Method(type name,...)". For
            ' this parameterless method that is
            ' "SyriRen.frmMonitorMercati.AggiornaColonneVisualizzate()".
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            ' Each parameter would be formatted as its type followed by its name, and the parts
            ' are joined with commas. With no parameters, Join returns an empty string.
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' EntryPoint binds the managed name ShowScrollBarWin32 to the user32 export named
    ''' ShowScrollBar. This leaves the name ShowScrollBar free for the platform-checking wrapper
    ''' below. By default, the Boolean arguments and result are marshalled as the 4-byte Win32 BOOL.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("user32.dll", EntryPoint:="ShowScrollBar")>
    Private Shared Function ShowScrollBarWin32(ByVal hWnd As IntPtr, ByVal wBar As Integer, ByVal bShow As Boolean) As Boolean
    End Function

    ''' <summary>
    ''' ShowScrollBar di Win32 (wBar 0 barra orizzontale, 1 verticale). Fuori da Windows non c'è
    ''' user32: non fa nulla e le barre restano quelle che la lista mostra da sé.
    ''' </summary>
    Private Shared Function ShowScrollBar(ByVal hWnd As IntPtr, ByVal wBar As Integer, ByVal bShow As Boolean) As Boolean
        ' The check runs before the P/Invoke is ever called. On other platforms, user32.dll is
        ' therefore never loaded, and False is returned just as it would be for a failed Win32
        ' call.
        If Environment.OSVersion.Platform <> PlatformID.Win32NT Then Return False
        ' The handle and both arguments are passed unchanged. The result is whatever Win32 reports
        ' for the call.
        Return ShowScrollBarWin32(hWnd, wBar, bShow)
    End Function

End Class
