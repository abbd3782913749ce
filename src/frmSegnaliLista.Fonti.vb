' Handles the signal-sources tab and the signal-list toolbar of the signals form. ricreaTabFonti
' rebuilds lvFonti from GLOB_GestoreSegnali's source list, keeping two fixed rows tagged "-1" and
' "-2" for imported and created signals, and the add, edit and delete handlers for sources call it
' again once GLOB_GestoreSegnali reports a change. The signal handlers delete, edit, sort and
' filter rows of lvSegnali, and each of those paths ends with a single AggiornaListaSegnali call,
' with m_sospendi_agglista set while the removals run. The enabled state of the toolbar buttons
' follows the current selection in each list. Closing the form hides it rather than closing it, so
' the same instance and its lists stay alive.
Imports System.Net.Mail
Imports SyriRen.mod_Directory_Shared_Variables
Imports SyriRen.modExcel
Imports SyriRen.modGoogle
Imports SyriRen.modSegnali
Imports FlowLayoutPanel
Imports Microsoft.Web.WebView2.Core
Imports MimeKit
Imports QuickStart

Partial Public Class frmSegnaliLista
    Inherits System.Windows.Forms.Form

#Disable Warning IDE1006 ' Stili di denominazione
#Enable Warning IDE1006 ' Stili di denominazione

    ''' <summary>
    ''' Rebuilds the sources list in place: it drops every source row, keeps or re-creates the two
    ''' fixed rows, then adds one row per source with six subitems (file or URL, auto-update on/off,
    ''' update interval, valid-only, recognition method, last update).
    ''' </summary>
    Public Sub ricreaTabFonti()
        ' Tracks whether BeginUpdate has run without a matching EndUpdate, so the error path can
        ' close the update block only when one is still open.
        Dim inAggiornamento As Boolean = False
        Try
            ' The flag stays set while rows are removed, added and checked below, and it is
            ' cleared when the rebuild ends, after an error too.
            m_bloccaagglista_check = True
            lvFonti.BeginUpdate()
            inAggiornamento = True
            'svuoto lista fonti
            For Each litem As ListViewItem In lvFonti.Items.Cast(Of ListViewItem).ToList()
                ' The fixed rows are kept rather than removed, so their Checked state set by the
                ' user survives each rebuild.
                If litem.Tag <> "-1" And litem.Tag <> "-2" Then litem.Remove()
            Next

            Dim itmNuovi As ListViewItem
            ' The fixed rows are created, and checked, only when no row with that tag exists yet,
            ' which in practice is the first rebuild.
            If GetLVItembyTag(lvFonti, "-1") Is Nothing Then
                itmNuovi = lvFonti.Items.Add(My.Resources.RisorseBT.Segnali_Importati)
                itmNuovi.Tag = "-1"
                itmNuovi.UseItemStyleForSubItems = False
                ' Six empty subitems give the fixed rows the same column count as the source rows
                ' added below.
                For i = 1 To 6
                    itmNuovi.SubItems.Add("")
                Next
                itmNuovi.Checked = True
            End If
            If GetLVItembyTag(lvFonti, "-2") Is Nothing Then
                itmNuovi = lvFonti.Items.Add(My.Resources.RisorseBT.Segnali_Creati)
                itmNuovi.Tag = "-2"
                itmNuovi.UseItemStyleForSubItems = False
                For i = 1 To 6
                    itmNuovi.SubItems.Add("")
                Next
                itmNuovi.Checked = True
            End If

            If GLOB_GestoreSegnali.getListaFonti IsNot Nothing Then
                For Each fonte As cl_Segnali_Fonte In GLOB_GestoreSegnali.getListaFonti
                    Dim itm As ListViewItem = lvFonti.Items.Add(fonte.nomeservizio)
                    itm.UseItemStyleForSubItems = False
                    If fonte.visualizzasegnali Then itm.Checked = True
                    ' The source id becomes the row tag, and the edit and delete handlers pass it
                    ' back to GLOB_GestoreSegnali.
                    itm.Tag = fonte.id
                    ' A source loaded from a file shows its file name; when nomefile is empty, its
                    ' URL is shown in the same column.
                    If fonte.nomefile.Length > 0 Then
                        itm.SubItems.Add(fonte.nomefile)
                    Else
                        itm.SubItems.Add(fonte.url)
                    End If

                    If fonte.aggautoattivo Then
                        itm.SubItems.Add(My.Resources.RisorseBT.SI)
                    Else
                        itm.SubItems.Add(My.Resources.RisorseBT.NO)
                    End If

                    ' The escaped colons print the interval as hours, minutes and seconds, so an
                    ' interval of 90 seconds shows as 00:01:30.
                    itm.SubItems.Add(fonte.aggautodeltat.ToString("hh\:mm\:ss"))

                    If fonte.validonly Then
                        itm.SubItems.Add(My.Resources.RisorseBT.SI)
                    Else
                        itm.SubItems.Add(My.Resources.RisorseBT.NO)
                    End If

                    ' Only the two recognition methods tested here get a label in this column.
                    If fonte.metodoriconosc = SEGNALI_Riconoscimento.idmkt_idsel Then
                        itm.SubItems.Add("MarketId,SelectionId")
                    ElseIf fonte.metodoriconosc = SEGNALI_Riconoscimento.eventname_mkttype_selname Then
                        itm.SubItems.Add("EventName,MarketType,SelectionName")
                    End If

                    ' A lastupdate equal to the type's default value is shown as a dash instead of
                    ' a formatted date.
                    If fonte.lastupdate = Nothing Then
                        itm.SubItems.Add("-")
                    Else
                        itm.SubItems.Add(fonte.lastupdate.ToString("G"))
                    End If

                Next
            End If


            inAggiornamento = False
            lvFonti.EndUpdate()
            ' With the dark theme, the list is redrawn beyond its header once the update block has
            ' ended.
            If GLOB_ISTEMASCURO = True Then
                forzaRidisegnoOltreHeader(lvFonti)
            End If
            m_bloccaagglista_check = False
        Catch ex As Exception
            ' Closes the update block left open by an exception thrown between BeginUpdate and
            ' EndUpdate, and clears the flag so later check events are not ignored.
            If inAggiornamento Then lvFonti.EndUpdate()
            m_bloccaagglista_check = False
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            LogError(ex, metodo)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the source editor for a new source and rebuilds the list only when editFonte returns
    ''' True.
    ''' </summary>
    Private Sub TSBNuova_Click(sender As Object, e As EventArgs) Handles TSBNuova.Click
        Try
            If GLOB_GestoreSegnali.editFonte("", Me) Then 'strnull = nuova
                ricreaTabFonti()
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray))
        End Try
    End Sub

    Private Sub TSB_Edit_Click(sender As Object, e As EventArgs) Handles TSB_Edit.Click
        Try
            ' Editing needs exactly one selected row, and the selected row's tag identifies the
            ' source to open.
            If lvFonti.SelectedItems.Count = 1 Then
                If GLOB_GestoreSegnali.editFonte(lvFonti.SelectedItems(0).Tag, Me) Then 'strnull = nuova
                    ricreaTabFonti()
                End If
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray))
        End Try
    End Sub

    Private Sub TSB_Delete_Click(sender As Object, e As EventArgs) Handles TSB_Delete.Click
        Try
            ' Deletion goes ahead only when the confirmation dialog returns Ok.
            If ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Segnali_Fonti_Eliminazione, My.Resources.RisorseBT.Segnali_Fonti_Eliminazione_Titolo, BTMSGBoxIcon.question,
                             My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 300, 230, False, "") = MsgBoxResult.Ok Then
                For Each litem As ListViewItem In lvFonti.SelectedItems
                    ' Sources are removed through GLOB_GestoreSegnali by their tag, while each
                    ' selected fixed row only produces a warning naming it. lvFonti is not changed
                    ' inside the loop, so enumerating SelectedItems stays valid.
                    If litem.Tag <> "-2" And litem.Tag <> "-1" Then
                        GLOB_GestoreSegnali.RemoveFonteId(litem.Tag)
                    Else
                        ShowBT_MSGBOX(Me, String.Format(My.Resources.RisorseBT.Segnali_Fonte_Non_Eliminabile, litem.Text), My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 400, 250, True, "")
                    End If
                Next
                ' One rebuild after the loop brings the list in line with the sources that are
                ' left.
                ricreaTabFonti()
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray))
        End Try
    End Sub

    Private Sub lvFonti_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvFonti.SelectedIndexChanged
        Try
            ' Edit requires a single selection that is not a fixed row. Delete and update accept
            ' any selection, fixed rows included, and the delete handler turns those into
            ' warnings.
            TSB_Edit.Enabled = lvFonti.SelectedItems.Count = 1 AndAlso lvFonti.SelectedItems(0).Tag <> "-2" AndAlso lvFonti.SelectedItems(0).Tag <> "-1"
            TSB_Delete.Enabled = lvFonti.SelectedItems.Count >= 1
            TSB_Update.Enabled = lvFonti.SelectedItems.Count >= 1
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray))
        End Try
    End Sub

    Private Sub lvFonti_DoubleClick(sender As Object, e As EventArgs) Handles lvFonti.DoubleClick
        If lvFonti.SelectedItems.Count = 1 Then
            ' Routes the double-click through the Edit button, so it is subject to the same
            ' selection rule that sets that button's enabled state.
            TSB_Edit.PerformClick()
        End If
    End Sub

#Disable Warning IDE1006 ' Stili di denominazione
    Private Sub frmSegnaliLista_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Cancelling the close and hiding the form keeps this instance and its lists, so the next
        ' time it is shown it still has its state.
        e.Cancel = True
        Hide()
    End Sub
#Enable Warning IDE1006 ' Stili di denominazione

    Private Sub lvFonti_DrawSubItem(sender As Object, e As DrawListViewSubItemEventArgs) Handles lvFonti.DrawSubItem
        Try
            ' Every subitem of lvFonti is painted by the shared custom-draw routine.
            lv_DrawSubItemCustom(sender, e, False, False, 0, False, False, False)
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray))
        End Try
    End Sub

    Private Sub TSB_DeleteNonV_Click(sender As Object, e As EventArgs) Handles TSB_DeleteNonV.Click
        Try
            If ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Segnali_Elimina_NV, My.Resources.RisorseBT.Segnali_Elimina_Conferma, BTMSGBoxIcon.question,
                             My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 300, 230, False, "") = MsgBoxResult.Ok Then
                ' Refreshing the signal list is suspended while the loop removes signals, and a
                ' single AggiornaListaSegnali call redraws it afterwards.
                m_sospendi_agglista = True
                ' The ToList snapshot lets removeSegnale change the manager's list while this loop
                ' walks the copy.
                For Each sig As cl_Segnale In GLOB_GestoreSegnali.getListaSegnali.ToList
                    If sig.valido = False Then
                        GLOB_GestoreSegnali.removeSegnale(sig)
                    End If
                Next
                m_sospendi_agglista = False
                AggiornaListaSegnali()
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray))
        End Try
    End Sub

    Private Sub TSB_DelSig_Click(sender As Object, e As EventArgs) Handles TSB_DelSig.Click
        Try
            ' Nothing happens without a selection. When the dialog is declined, the flag is still
            ' cleared and the list is refreshed.
            If lvSegnali.SelectedItems.Count > 0 Then
                m_sospendi_agglista = True
                If ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Segnali_Elimina_Selezionati, My.Resources.RisorseBT.Segnali_Elimina_Conferma, BTMSGBoxIcon.question,
                                 My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 300, 230, False, "") = MsgBoxResult.Ok Then
                    For Each selitm As ListViewItem In lvSegnali.SelectedItems
                        ' Each selected row is matched to its signal by id through the row tag,
                        ' and rows with no matching signal are skipped.
                        Dim itm As cl_Segnale = GLOB_GestoreSegnali.getListaSegnali.Find(Function(s) s.id = selitm.Tag)
                        If itm IsNot Nothing Then
                            GLOB_GestoreSegnali.removeSegnale(itm)
                        End If
                    Next
                End If
                m_sospendi_agglista = False
                AggiornaListaSegnali()
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray))
        End Try
    End Sub

#Disable Warning IDE1006 ' Stili di denominazione
    Private Sub lvSegnali_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvSegnali.SelectedIndexChanged
#Enable Warning IDE1006 ' Stili di denominazione
        Try
            TSB_DelSig.Enabled = lvSegnali.SelectedItems.Count > 0
            ' Editing needs exactly one selected signal, while deletion accepts any number.
            TSB_SigEdit.Enabled = (lvSegnali.SelectedItems.Count = 1)

            If lvSegnali.SelectedItems.Count = 1 Then
                ' Duplicate is enabled only when the single selected row matches a signal whose
                ' valido flag is True.
                Dim sig As cl_Segnale = GLOB_GestoreSegnali.getListaSegnali.Find(Function(s) s.id = lvSegnali.SelectedItems(0).Tag And s.valido)
                If sig IsNot Nothing Then
                    TSB_Duplica.Enabled = True
                Else
                    TSB_Duplica.Enabled = False
                End If
            Else
                TSB_Duplica.Enabled = False
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray))
        End Try
    End Sub
#Disable Warning IDE1006 ' Stili di denominazione
    Private Sub TSB_SigEdit_Click(sender As Object, e As EventArgs) Handles TSB_SigEdit.Click
#Enable Warning IDE1006 ' Stili di denominazione
        Try
            If lvSegnali.SelectedItems.Count = 1 Then
                ' The list is refreshed only when EditaSegnale reports a change.
                If GLOB_GestoreSegnali.EditaSegnale(lvSegnali.SelectedItems(0).Tag, Me, False) = True Then AggiornaListaSegnali()
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray))
        End Try
    End Sub

    ''' <summary>
    ''' Index of the start-time column in lvSegnali, which is sorted as a date like column 2.
    ''' </summary>
    Private Const COL_STARTTIME As Integer = 12
#Disable Warning IDE1006 ' Stili di denominazione
    Private Sub lvSegnali_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles lvSegnali.ColumnClick
#Enable Warning IDE1006 ' Stili di denominazione
        Try
            ' Builds a comparer for the clicked column, and values in column 2 and COL_STARTTIME
            ' are compared as dates.
            Dim ls As New clsListViewItemComparer(e.Column)
            ls.isDate = e.Column = 2 Or e.Column = COL_STARTTIME

            ' Each column remembers its own order: a first click, or a click after Descending,
            ' sorts Ascending, and a click after Ascending sorts Descending. Three clicks on one
            ' column therefore give Ascending, Descending, Ascending.
            If ordinamento_LVSegnali(e.Column) = SortOrder.Descending Or ordinamento_LVSegnali(e.Column) = SortOrder.None Then
                ordinamento_LVSegnali(e.Column) = SortOrder.Ascending
            Else
                ordinamento_LVSegnali(e.Column) = SortOrder.Descending
            End If

            ls.sortOrder = ordinamento_LVSegnali(e.Column)

            lvSegnali.ListViewItemSorter = ls
            lvSegnali.Sort()
            ' Clearing the sorter after the one-off Sort stops the ListView from re-sorting as
            ' items are added during later refreshes.
            lvSegnali.ListViewItemSorter = Nothing
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray))
        End Try
    End Sub

#Disable Warning IDE1006 ' Stili di denominazione
    ''' <summary>
    ''' One handler serves the three filter boxes, and sender is the box whose text changed.
    ''' </summary>
    Private Sub TSTB_FiltroProvider_TextChanged(sender As Object, e As EventArgs) Handles TSTB_FiltroProvider.TextChanged, TSTB_FitroNomeMercato.TextChanged, TSTB_FitroMarketId.TextChanged
#Enable Warning IDE1006 ' Stili di denominazione
        Try
            ' The signal list is refreshed on every keystroke in a filter box.
            AggiornaListaSegnali()
            ' A box whose text is empty or only whitespace goes back to the theme colours. Any
            ' other text marks the filter as active with black text on yellow.
            If sender.text.trim = "" Then
                sender.backcolor = temaSelezionato.txtboxBG
                sender.forecolor = temaSelezionato.txtboxFG
            Else
                sender.backcolor = Color.Yellow
                sender.forecolor = Color.Black
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray))
        End Try
    End Sub
End Class
