' Loads the betting catalogue into the events tree, opens a market window when a market node is
' double-clicked, reloads the tree on F5, and fills the market-type context menu for the current
' sport. compilaPalinsesto awaits the catalogue from modApiBetfair, passes each top-level node to
' PALI_esplodiBFnode under one root node, then shows the PALI_ counters in the status bar. Each
' method catches its own exceptions, and compilaPalinsesto reports a failure as False.
Imports System.Runtime.InteropServices
Imports SyriRen.modMain
Imports SyriRen.modOpzioni
Imports SyriRen.ModApiBetfair
Imports ESAClient.Enums
Imports ESAClient.Models
Imports ScottPlot
Partial Public Class frmEventi
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Refresh paints the loading label at once, before the awaited download starts, instead of
    ''' when the message loop next runs.
    ''' </summary>
    Public Async Function compilaPalinsesto() As Task(Of Boolean)
        Try
            TreeView1.Nodes.Clear()
            TreeView1.Invalidate()
            lblLoading.Text = My.Resources.RisorseBT.Caricamento
            lblLoading.Visible = True
            lblLoading.Refresh()

            ' The counters are zeroed here and shown in the status bar after the tree is built, so
            ' totals from an earlier load do not carry over.
            PALI_totevents = 0
            PALI_totmarkets = 0
            PALI_totevtypes = 0

            Dim cat = Await modApiBetfair.getPalinsesto
            ' Returning here leaves the tree cleared; the loading label is hidden first.
            If cat Is Nothing Then
                lblLoading.Visible = False
                Return False
            End If
            ' Hiding the tree and wrapping the additions in BeginUpdate/EndUpdate avoids a repaint
            ' for every added node.
            TreeView1.Visible = False
            TreeView1.BeginUpdate()
            TreeView1.Nodes.Clear()
            Dim Miei As TreeNode
            Miei = TreeView1.Nodes.Add(My.Resources.RisorseBT.Tutti_gli_eventi)
            ' A fresh dictionary replaces the old one before the traversal, discarding entries
            ' from an earlier load.
            EventiInEventi = New Dictionary(Of String, List(Of String))
            For Each pri As BetfairNode In cat.children
                PALI_esplodiBFnode(pri, Miei, "", "")
            Next
            TreeView1.EndUpdate()
            TSL_Eventi.Text = PALI_totevents.ToString & " " & My.Resources.RisorseBT.Eventi
            TSL_Mercati.Text = PALI_totmarkets.ToString & " " & My.Resources.RisorseBT.Mercati
            TSL_Sports.Text = PALI_totevtypes.ToString & " " & My.Resources.RisorseBT.Tipi_Evento
            TreeView1.Nodes(0).Expand()
            TreeView1.Visible = True
            lblLoading.Visible = False
            TS_TEXT.TextBox.BackColor = temaSelezionato.listvwlighterBG
            Tab_Palinsesto.Enabled = True
            Tab_Palinsesto.Invalidate()
            Return TreeView1.Nodes.Count > 0
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return False
        End Try
    End Function

    Private Async Sub TreeView1_NodeMouseDoubleClick(sender As Object, e As TreeNodeMouseClickEventArgs) _
        Handles TreeView1.NodeMouseDoubleClick
        Try
            ' Market nodes carry a Tag starting with "mkt" followed by at least three
            ' "|"-separated fields, which become the first three arguments of creaFinestraMercato.
            ' Replace removes every "mkt" in the Tag, not only the prefix. A Tag with fewer than
            ' three fields throws, and the Catch swallows the exception.
            If e.Node.Tag <> "" AndAlso e.Node.Tag.StartsWith("mkt") Then
                Dim separatore() As String = e.Node.Tag.Replace("mkt", "").Split("|")
                Await GLOB_MAINFORM.creaFinestraMercato(separatore(0).Trim, separatore(1).Trim, separatore(2).Trim, "", "", modoFinMercato.indefinito)
            End If

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Async Sub TreeView1_KeyUp(sender As Object, e As KeyEventArgs) _
        Handles TreeView1.KeyUp
        Try
            ' Any key press in the tree updates LASTACTIVITYTIME, but only F5 reloads the tree.
            ' lastPalinsesto is set only when the reload returns True.
            LASTACTIVITYTIME = Now()
            If e.KeyValue = Keys.F5 Then
                If Await compilaPalinsesto() Then lastPalinsesto = Now()
            End If

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Async Sub CreaMenuTipiMercati()
        Try
            ' If the call returns Nothing, the existing menu items are left untouched.
            Dim getm = Await modApiBetfair.ListMarketTypes(m_idsport, Nothing, Nothing)
            If getm IsNot Nothing Then
                ContextMenu_TipiMKT.Items.Clear()
                m_listaMarketTypesSel = New List(Of String)
                Dim prevMKTgbg As Boolean = False
                If getm.result IsNot Nothing Then
                    ' Sorting puts all GAME_BY_GAME types next to each other, so after the first
                    ' one the flag skips the rest and they collapse into one item. For example,
                    ' GAME_BY_GAME_01, GAME_BY_GAME_02 and MATCH_ODDS give the items GAME_BY_GAME
                    ' and MATCH_ODDS, and the first item takes its image from GAME_BY_GAME_01.
                    For Each mkt As MarketTypeResult In getm.result.OrderBy(Function(m) m.marketType).ToList
                        If prevMKTgbg And mkt.marketType.StartsWith("GAME_BY_GAME") Then
                            Continue For
                        Else
                            Dim label As String = mkt.marketType
                            If mkt.marketType.StartsWith("GAME_BY_GAME") Then
                                prevMKTgbg = True
                                label = "GAME_BY_GAME"
                            End If
                            Dim t2 As ToolStripMenuItem
                            t2 = ContextMenu_TipiMKT.Items.Add(label)
                            ' The Tag is the label, so the collapsed item carries "GAME_BY_GAME"
                            ' rather than a single type name. Every item starts checked.
                            t2.Tag = label
                            t2.Image = getImageMarket(mkt.marketType)
                            t2.Checked = True
                            If GLOB_ISTEMASCURO Then
                                ApplicaSchemaColoriAControllo(t2)
                            End If
                            AddHandler t2.Click, AddressOf mnumercati_click
                        End If
                    Next
                End If

                Dim t As ToolStripSeparator
                ' Adding the text "-" to a ToolStrip item collection creates a separator, which is
                ' why the result is typed ToolStripSeparator.
                t = ContextMenu_TipiMKT.Items.Add("-")
                Dim tt As ToolStripMenuItem
                ' These fixed commands share mnumercati_click with the market-type items and are
                ' told apart by their Tags "TU", "TUOU" and "NE".
                tt = ContextMenu_TipiMKT.Items.Add(My.Resources.RisorseBT.Seleziona_Tutti)
                tt.Tag = "TU"
                tt.Image = My.Resources.RisorseBT._16_selectall
                If GLOB_ISTEMASCURO Then
                    ApplicaSchemaColoriAControllo(tt)
                End If
                AddHandler tt.Click, AddressOf mnumercati_click
                ' The "TUOU" item is added only when m_idsport is "1".
                If m_idsport = "1" Then   'solo per il calcio
                    tt = ContextMenu_TipiMKT.Items.Add(My.Resources.RisorseBT.Seleziona_Tutti_Over_Under)
                    tt.Tag = "TUOU"
                    tt.Image = My.Resources.RisorseBT._16_overunder
                    If GLOB_ISTEMASCURO Then
                        ApplicaSchemaColoriAControllo(tt)
                    End If
                    AddHandler tt.Click, AddressOf mnumercati_click
                End If
                tt = ContextMenu_TipiMKT.Items.Add(My.Resources.RisorseBT.Rimuovi_Tutti)
                tt.Tag = "NE"
                tt.Image = My.Resources.RisorseBT._16_sel_nothing
                If GLOB_ISTEMASCURO Then
                    ApplicaSchemaColoriAControllo(tt)
                End If
                AddHandler tt.Click, AddressOf mnumercati_click
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

End Class
