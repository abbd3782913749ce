' Displays and controls the automated strategy for one of five executor slots of a market. It
' loads a strategy file into the slot, starts and stops it, and shows the strategy's tree, a
' timestamped log and combos for manual runner choices. setMercato must be called first: it binds
' the market object, whose events then drive most updates, and each handler filters them by the
' 1-based slot number kept in the form. Strategy files come from a file dialog or from a menu
' rebuilt from the strategies folder, are read with LeggiStrategiaDaFile and are handed to the
' market through setStrategia. Tree nodes carry their kind in ImageKey and the item's id in Tag,
' which the handlers use to look items up in the slot's strategy.
Imports System
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Text.Encoding
Imports SyriRen.My.Resources.RisorseBT

''' <summary>
''' The form is tied to one market object and one slot. Every access to the slot's executor goes
''' through myBTMKT.EsecutoriStrategia(m_slot1to5 - 1), so slot 3 reads index 2.
''' </summary>
Public Class frmAutomazioneExec

    ''' <summary>
    ''' 1-based slot number received in setMercato. It stays 0 until setMercato runs, so handlers
    ''' that index the executors expect setMercato to have been called first.
    ''' </summary>
    Private m_slot1to5 As Integer ' lo slot per cui si esegue
    ''' <summary>
    ''' INI section under which the three log column widths are saved on closing and read back on
    ''' load.
    ''' </summary>
    Const CFGSECT As String = "AUTOMEXFORM" ' sezione sul file ini
    ''' <summary>
    ''' Set by PreparaInterfacciaStrategia. While True, the tree is replaced by a label, and the
    ''' action, rule and condition handlers return early because no tree nodes exist to update.
    ''' </summary>
    Private m_nascosta As Boolean 'true se la strategia è nascosta (da PW)
    ''' <summary>
    ''' Guard flag. While setSelezioniPredefinite refills and preselects the five combos, the
    ''' SelectedIndexChanged handler returns at once, so the refill does not push runner changes
    ''' back to the executor.
    ''' </summary>
    Private m_caricamentocombosel As Boolean 'true se sono in fase di caricamento delle combo selezione
    Public eratopmost As Boolean 'TRUE se la strategi era TOPMOST
    ''' <summary>
    ''' Win32 SendMessage import. The constructor uses it to send TreeView extended-style messages
    ''' to the strategy tree.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="SendMessage")>
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wp As IntPtr, ByVal lp As IntPtr) As IntPtr
    End Function
    ''' <summary>
    ''' TreeView messages are numbered from 0x1100 (TV_FIRST). The offset 44 gives
    ''' TVM_SETEXTENDEDSTYLE, whose wParam is the mask and lParam the new value.
    ''' </summary>
    Private Const TVM_SETEXTENDEDSTYLE As Integer = &H1100 + 44
    Private Const TVM_GETEXTENDEDSTYLE As Integer = &H1100 + 45
    ''' <summary>
    ''' TVS_EX_DOUBLEBUFFER makes the tree paint through an off-screen buffer. This cuts flicker
    ''' when node texts and colours change on every executor event.
    ''' </summary>
    Private Const TVS_EX_DOUBLEBUFFER As Integer = &H4

    ''' <summary>
    ''' Declared WithEvents so the Handles myBTMKT.EV_AUTOM_* handlers below attach as soon as
    ''' setMercato assigns it. Because the market raises these events for every slot, each handler
    ''' compares the executor's slot with m_slot1to5.
    ''' </summary>
    Private WithEvents myBTMKT As clsBTMercato
    Private listanomifiles As List(Of String)
    ''' <summary>
    ''' Regular and bold fonts for action branch nodes. They are created once, on the first action
    ''' event, and then reused, so a new Font is not allocated for every executed action.
    ''' </summary>
    Private m_fontNodoNormale As Font
    Private m_fontNodoGrassetto As Font

    ''' <summary>
    ''' Constructor. The designer controls must exist before the tree handle and the list view are
    ''' touched. Afterwards it applies the theme, fills the strategies menu and picks the toolbar
    ''' icons and the help namespace.
    ''' </summary>
    Public Sub New()
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        ' Reading MKTtreeStrategia.Handle forces the native tree to be created. Passing
        ' TVS_EX_DOUBLEBUFFER as both mask and value turns on only that extended style and leaves
        ' the others unchanged.
        SendMessage(MKTtreeStrategia.Handle, TVM_SETEXTENDEDSTYLE, TVS_EX_DOUBLEBUFFER, TVS_EX_DOUBLEBUFFER)
        ' DoubleBuffered is a protected ListView property, so it is set through reflection with
        ' NonPublic|Instance binding flags. This stops the log list flickering as rows are
        ' appended.
        lvLogStrategia.[GetType]().GetProperty("DoubleBuffered", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(lvLogStrategia, True, Nothing)
        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        If GLOB_ISTEMASCURO Then
            ' In dark mode the native title bar is switched to the dark style, and then every
            ' child control is recoloured by ApplicaSchemaColori.
            UseImmersiveDarkMode(Me.Handle, True)
            ApplicaSchemaColori(Me, Me.Controls)
        End If
        ' The strategies menu is built once here. It is rebuilt whenever the dropdown opens, and
        ' if the strategies folder does not exist a warning box is shown during construction.
        RicreaMenuStrategie()
        TSB_Strat_Apri.Image = My.Resources.RisorseBT._16_open
        If GLOB_ISTEMASCURO Then
            ' Dark mode uses colour-inverted copies of the three toolbar icons so they stay
            ' visible on a dark background. The open icon is the same in both themes.
            TSB_OnTop.Image = InvertImageColors(My.Resources.RisorseBT._16_topmost)
            TSB_RaggruppaNodi.Image = InvertImageColors(My.Resources.RisorseBT._16_collapse)
            TSB_Espandi.Image = InvertImageColors(My.Resources.RisorseBT._16_expand)
        Else
            TSB_OnTop.Image = My.Resources.RisorseBT._16_topmost
            TSB_RaggruppaNodi.Image = My.Resources.RisorseBT._16_collapse
            TSB_Espandi.Image = My.Resources.RisorseBT._16_expand
        End If
        If GLOB_ISTEMASCURO Then
            ' Grid lines are switched off in dark mode only. The light theme keeps the designer
            ' setting.
            lvLogStrategia.GridLines = False
        End If
        ' The help namespace is chosen with MODOXTRADER taking precedence over the exchange
        ' jurisdiction. Each value is produced by AESD from a stored string and API_KEY. When no
        ' branch matches, the designer's HelpNamespace stays in place.
        If MODOXTRADER Then
            HelpProvider1.HelpNamespace = AESD("5H+1EwjnD1uHinw6ZC/1mh==giUhNEKam54vcj97+zvZncQAfCnJaaAdEiz8zJ9zStIrwBBKx5oGrnTkdEw9hj54O96YhIkvTmEhYn7hS7QyCLzFhR2LOlony7gNNVNO1J1AkymmU2AmAfgICelSpj3H8TrX5GdoSFJTEa8Fi0LkBkKI8pdWM9HAM+dS9iAoGsTwTSYmq1Q2cBEGZJa7G8Z3INRaPba6gk2dULQ4cGP5iV==", API_KEY)
        ElseIf ExchangeJurisdiction = "IT" Then
            HelpProvider1.HelpNamespace = AESD("/CkMWT28dertmU+9nS+lFC==9YotzglxoepfM1ovWWzEGB0ckt/s2elcvshAnUhKlqNgN7morz12wEtSqhEvdNLrdvu11Ao9BYfTY1y4nspdqLEEcBY0NWswYZOw/gn1N4/yQXMRHCDy4AFE4H6ejjjGw6ob0zPibDD11ARuPD3Etf6kOwpm3u9jTeE6Ln3CQnTrk8aMR4Urta5BLyKUGQ035pWF8/f6OlcLLC/skY+Zsv==", API_KEY)
        ElseIf ExchangeJurisdiction = "ES" Then
            HelpProvider1.HelpNamespace = AESD("0UD68lUoi2YtL6xLyE9Cry==fKSa3DpHfeK++FsP+E1F50pQFogRUkrO8amPAi5+I90gd6koW+nA5QuOFPuv+eTgutGRLRbD2kDlHwqouW9bh8Hq0Qk6IOGz83VyU3sYtAkApDldM8V9hrc82UeJkrrO83L/MZ1R0Ro3iut4GIRF9u9T9e/V5lurAk0gMvZI/WnsK5bfnsw5t3panV0gt4Iv", API_KEY)
        ElseIf ExchangeJurisdiction = "COM" Then
            HelpProvider1.HelpNamespace = AESD("tactgGlJpSZJvopOBygf6v==wxxDyUqP22npY+oeRJohoPBHyITcHEuqL+mvQRNdyvcf1ik54ShV8jfKZdJ4SLpEXpWjOJPFdHkSv/PZsGJaHj83cw33iA6fKOIcD1RJorq/6CuowFr7/7TPV/usOostbN0vFWVo8UUqGwkNRgp3ydoZ6WoVnAD17sWAfTUfCuegywCpwYvGLJTsfOZrdJskDPd6B0vbIezJZGcgHUKAJT==", API_KEY)
        End If
    End Sub

    ''' <summary>
    ''' Binds the form to a market and slot and restores what the slot already holds. It sets the
    ''' title and slot label, replays the executor's stored log, rebuilds the tree, sets the running
    ''' or stopped label and Play/Stop, and enables "Aggiorna" only if the file on disk is newer
    ''' than the loaded copy.
    ''' </summary>
    Public Sub setMercato(ByRef mkt As clsBTMercato, slot1to5 As Integer)
        Try
            myBTMKT = mkt
            m_slot1to5 = slot1to5
            Text = myBTMKT.getTitoloMercato(False)
            TSL_Slot.Text = "Slot " & slot1to5.ToString
            ' An empty executor list means there is nothing to restore, so the form keeps its
            ' empty-strategy look. A slot counts as holding a strategy only when its executor's
            ' strategy is present and has a non-empty FileName.
            If myBTMKT.EsecutoriStrategia.Count > 0 Then
                If myBTMKT.EsecutoriStrategia(m_slot1to5 - 1)(False) IsNot Nothing Then
                    If myBTMKT.EsecutoriStrategia(m_slot1to5 - 1)(False).FileName.Length > 0 Then
                        InterfacciaCeStrategia(True)
                        If myBTMKT.EsecutoriStrategia(m_slot1to5 - 1).logStrategia IsNot Nothing Then
                            ' Log entries kept by the executor are copied into the list view, so
                            ' reopening the window shows the history collected while it was
                            ' hidden. Each row holds date, rule name and description.
                            For Each logStrat In myBTMKT.EsecutoriStrategia(m_slot1to5 - 1).logStrategia
                                Dim k = lvLogStrategia.Items.Add(logStrat.data.ToString("G", BTDATEFORMAT))
                                ' Turning off UseItemStyleForSubItems lets each sub-item keep its
                                ' own style. The custom sub-item drawing relies on this.
                                k.UseItemStyleForSubItems = False
                                k.SubItems.Add(logStrat.nomeregola)
                                k.SubItems.Add(logStrat.decrizione)
                                k.EnsureVisible()
                            Next
                        End If
                        Dim q = myBTMKT.EsecutoriStrategia(m_slot1to5 - 1)(False)
                        ' PreparaInterfacciaStrategia must run before the m_nascosta checks below,
                        ' because it is what sets m_nascosta for this strategy.
                        PreparaInterfacciaStrategia(q)
                        If myBTMKT.EsecutoriStrategia(m_slot1to5 - 1).StatoStrategia Then
                            ' When the strategy is hidden, no tree has been built, so the strategy
                            ' node is left alone and only the buttons are updated.
                            If Not m_nascosta Then
                                Dim stratnode = TreeGetStrategyNode(MKTtreeStrategia)
                                If stratnode IsNot Nothing Then
                                    stratnode.Text = q.nome & " | " & StatoStrat_InEsecuzione
                                    stratnode.ForeColor = temaSelezionato.testoLVverde
                                End If
                            End If
                            TS_Strat_Stop.Enabled = True
                            TS_Strat_Play.Enabled = False
                        Else
                            If Not m_nascosta Then
                                Dim stratnode = TreeGetStrategyNode(MKTtreeStrategia)
                                If stratnode IsNot Nothing Then
                                    stratnode.Text = q.nome & " | " & StatoStrat_Arrestata
                                    stratnode.ForeColor = temaSelezionato.testoLVblu
                                End If
                            End If
                            TS_Strat_Stop.Enabled = False
                            TS_Strat_Play.Enabled = True
                        End If
                        ' The file is read again only to compare save stamps. For example, if the
                        ' file was saved after the copy in the slot, w.dataLastSave is greater and
                        ' reloading is allowed. If the read returns Nothing, the member access
                        ' throws and the catch ends the method with the button unchanged.
                        Dim w = LeggiStrategiaDaFile(myBTMKT.EsecutoriStrategia(m_slot1to5 - 1)(False).FileName)
                        TSB_Strat_Aggiorna.Enabled = w.dataLastSave > myBTMKT.EsecutoriStrategia(m_slot1to5 - 1)(False).dataLastSave
                        w = Nothing
                    End If
                End If
            End If
        Catch ex As Exception
            Dim currentMethod = MethodBase.GetCurrentMethod()
            Dim paramList = String.Join(",", currentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())
            Dim firmaMetodo = $"{currentMethod.ReflectedType.FullName}.{currentMethod.Name}({paramList})"
        End Try

    End Sub

    ''' <summary>
    ''' Opening from the toolbar passes no file name, so ApriStrategia asks for one with the file
    ''' dialog.
    ''' </summary>
    Private Sub TSB_Strat_Apri_Click(sender As Object, e As EventArgs) Handles TSB_Strat_Apri.Click
        ApriStrategia()
    End Sub

    ''' <summary>
    ''' Sub ApriStrategia() - Legge una strategia da file
    ''' </summary>
    Private Sub ApriStrategia(Optional nomefile As String = "")
        ' Loads a strategy from the given path, or from a dialog when the path is empty, and
        ' applies it to this slot through setStrategia. The interface is switched on only when the
        ' slot ends up holding the strategy. A read that returns Nothing clears the interface and
        ' shows an error text instead.
        Try
            Dim nomefilestrategia As String
            ' An empty name means an interactive pick. The dialog opens in the shared strategies
            ' folder and filters for .bts files.
            If nomefile.Length = 0 Then
                'Legge la strategia da un file
                OpenFileDialog1.InitialDirectory = GLOBAL_cartellafilescomuni & GLOB_STRATEGIES_FOLDER_NAME
                OpenFileDialog1.FileName = ""
                OpenFileDialog1.Filter = File_Strategia_Filter
                OpenFileDialog1.DefaultExt = "bts"
                If OpenFileDialog1.ShowDialog = DialogResult.OK Then
                    nomefilestrategia = OpenFileDialog1.FileName
                Else
                    ' If the dialog is cancelled the name is empty, File.Exists returns False, and
                    ' the form is left exactly as it was.
                    nomefilestrategia = ""
                End If
            Else
                nomefilestrategia = nomefile
            End If
            If File.Exists(nomefilestrategia) Then
                Dim temporaneo = LeggiStrategiaDaFile(nomefilestrategia)
                If temporaneo IsNot Nothing Then
                    ' setStrategia applies a Clone of the loaded strategy to the executor. The
                    ' original instance read here is used only to fill the description box.
                    If setStrategia(temporaneo, nomefilestrategia) Then
                        InterfacciaCeStrategia(True)
                        ShowStrategia(temporaneo, txtDescrStrategia, False)
                        ' Sets the global GLOB_PrenotaMonitorAggLista flag, which other code reads
                        ' to refresh its list after a strategy change.
                        GLOB_PrenotaMonitorAggLista = True
                        ' The strategy was just read from disk, so the slot matches the file and
                        ' there is nothing newer to reload.
                        TSB_Strat_Aggiorna.Enabled = False
                    Else
                        InterfacciaCeStrategia(False)
                    End If
                Else
                    InterfacciaCeStrategia(False)
                    txtDescrStrategia.Text = STRTG_Errore_File
                End If
            End If
        Catch ex As Exception
            ' Any exception while loading is shown to the user with the file-error text followed
            ' by the exception message.
            ShowBT_MSGBOX(Me, STRTG_Errore_File & vbCrLf & ex.Message, Errore, BTMSGBoxIcon.errore, "", "", Nothing, 0, 0, True, "")
            Dim currentMethod = MethodBase.GetCurrentMethod()
            Dim paramList = String.Join(",", currentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())
            Dim firmaMetodo = $"{currentMethod.ReflectedType.FullName}.{currentMethod.Name}({paramList})"
        End Try
    End Sub
    ''' <summary>
    ''' Shows or hides the strategy-related controls according to ce. It also shows only the
    ''' manual-selection combos that the slot's strategy uses while running, and when ce is False it
    ''' clears the log, the tree and the description.
    ''' </summary>
    Private Sub InterfacciaCeStrategia(ce As Boolean)
        Try
            TSB_ChiudiStrategia.Enabled = ce
            TSB_ApriFileInEditor.Visible = ce
            TSSep_ApriEditor.Visible = ce
            TSB_Espandi.Enabled = ce
            TSB_RaggruppaNodi.Enabled = ce
            TSB_ApriFileInEditor.Enabled = ce
            TSBDeselTuR.Enabled = ce
            TSBSelTutteR.Enabled = ce
            'Impostazione enable su voci combo selezione
            Dim elencoselman As List(Of Integer)
            ' The list of manual-selection indices (1 to 5) comes from the slot's strategy. An
            ' empty slot gives an empty list, which hides all five combos and their label.
            If myBTMKT.EsecutoriStrategia(m_slot1to5 - 1)(False) IsNot Nothing Then
                elencoselman = myBTMKT.EsecutoriStrategia(m_slot1to5 - 1)(False).StrategiaCoinvolgeSceltaManInEsec()
            Else
                elencoselman = New List(Of Integer)
            End If
            If elencoselman.Count = 0 Then
                TSCMB1.Visible = False
                TSCMB2.Visible = False
                TSCMB3.Visible = False
                TSCMB4.Visible = False
                TSCMB5.Visible = False
                ToolStripLabel1.Visible = False
            Else
                ToolStripLabel1.Visible = True
                ' Each combo is shown only when ce is True and its number is in the list. For
                ' example, a list of {2, 5} with ce True shows TSCMB2 and TSCMB5 and hides the
                ' other three. When ce is False the items are also removed.
                With TSCMB1
                    .Visible = ce AndAlso (elencoselman.Contains(1))
                    If Not ce Then
                        .Items.Clear()
                    End If
                End With
                With TSCMB2
                    .Visible = ce AndAlso (elencoselman.Contains(2))
                    If Not ce Then
                        .Items.Clear()
                    End If
                End With
                With TSCMB3
                    .Visible = ce AndAlso (elencoselman.Contains(3))
                    If Not ce Then
                        .Items.Clear()
                    End If
                End With
                With TSCMB4
                    .Visible = ce AndAlso (elencoselman.Contains(4))
                    If Not ce Then
                        .Items.Clear()
                    End If
                End With
                With TSCMB5
                    .Visible = ce AndAlso (elencoselman.Contains(5))
                    If Not ce Then
                        .Items.Clear()
                    End If
                End With
            End If

            ' With a strategy present, the label shows its name with the file name as tooltip, and
            ' Play/Stop follow the executor's StatoStrategia.
            If ce Then
                TSL_Nome_Strat.Text = myBTMKT.EsecutoriStrategia(m_slot1to5 - 1)(False).nome
                TSL_Nome_Strat.ToolTipText = Path.GetFileName(myBTMKT.EsecutoriStrategia(m_slot1to5 - 1)(False).FileName)
                TS_Strat_Stop.Enabled = myBTMKT.EsecutoriStrategia(m_slot1to5 - 1).StatoStrategia
                TS_Strat_Play.Enabled = Not myBTMKT.EsecutoriStrategia(m_slot1to5 - 1).StatoStrategia
            Else
                TSL_Nome_Strat.Text = Nessuna_Strategia_Applicata
                TSL_Nome_Strat.ToolTipText = ""
                TS_Strat_Stop.Enabled = False
                TS_Strat_Play.Enabled = False
                lvLogStrategia.Items.Clear()
                MKTtreeStrategia.Nodes.Clear()
                txtDescrStrategia.Text = ""
            End If
        Catch ex As Exception
            Dim currentMethod = MethodBase.GetCurrentMethod()
            Dim paramList = String.Join(",", currentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())
            Dim firmaMetodo = $"{currentMethod.ReflectedType.FullName}.{currentMethod.Name}({paramList})"
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the slot's strategy from its own file. The slot is emptied first and the file is
    ''' reopened through ApriStrategia, then a "reloaded from file" row is added to the log. If the
    ''' file has disappeared, a message box is shown and the slot keeps its current strategy.
    ''' </summary>
    Private Sub TSB_Strat_Aggiorna_Click(sender As Object, e As EventArgs) Handles TSB_Strat_Aggiorna.Click
        Try
            If myBTMKT.EsecutoriStrategia(m_slot1to5 - 1)(False) IsNot Nothing Then
                Dim nomefilestrategia As String
                'Legge la strategia da un file
                nomefilestrategia = myBTMKT.EsecutoriStrategia(m_slot1to5 - 1)(False).FileName
                If File.Exists(nomefilestrategia) Then
                    ' The slot's strategy is cleared before reopening, so the freshly read copy
                    ' replaces the running one rather than sitting beside it.
                    myBTMKT.EsecutoriStrategia(m_slot1to5 - 1)(False) = Nothing
                    ApriStrategia(nomefilestrategia)
                    Dim logitem = lvLogStrategia.Items.Add(Now.ToString("G", BTDATEFORMAT))
                    logitem.UseItemStyleForSubItems = False
                    logitem.SubItems.Add("")
                    logitem.SubItems.Add(LOG_Strategia_Agg_Da_File)
                    logitem.EnsureVisible()
                Else
                    ShowBT_MSGBOX(Me, File_Strategia_Non_Trovato, Errore, BTMSGBoxIcon.errore, "", "", Nothing, 0, 0, True, "")
                End If
            End If
        Catch ex As Exception
            Dim currentMethod = MethodBase.GetCurrentMethod()
            Dim paramList = String.Join(",", currentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())
            Dim firmaMetodo = $"{currentMethod.ReflectedType.FullName}.{currentMethod.Name}({paramList})"
        End Try
    End Sub

    ''' <summary>
    ''' Applies a checkbox change on a tree node to the matching strategy item, found by the id in
    ''' node.Tag, and recolours the node. It then shows the item's description. The kind of item is
    ''' read from ImageKey.
    ''' </summary>
    Private Sub MKTtreeStrategia_AfterCheck(sender As Object, e As TreeViewEventArgs) Handles MKTtreeStrategia.AfterCheck
        Try
            ' While the tree's Tag is "Ridis", check changes are ignored, so setting checkboxes
            ' during a tree rebuild does not write back into the strategy.
            If MKTtreeStrategia.Tag <> "Ridis" Then
                'e' stato chekkato o deckekkato un elemento
                Select Case e.Node.ImageKey
                    Case "R"
                        Dim regola = myBTMKT.EsecutoriStrategia(m_slot1to5 - 1)(False).getRegolaById(e.Node.Tag)
                        regola.attiva = e.Node.Checked
                        ' Color is a structure, so comparing it with Nothing compares with its
                        ' default value (Color.Empty). A rule with a custom background keeps that
                        ' background, and its text uses IdealTextColor for contrast while the rule
                        ' is active.
                        If regola.EDIT_ColoreSfondo <> Nothing Then
                            e.Node.BackColor = regola.EDIT_ColoreSfondo
                            If regola.attiva Then
                                e.Node.ForeColor = IdealTextColor(e.Node.BackColor)
                            Else
                                e.Node.ForeColor = temaSelezionato.genericDisabledFG
                            End If
                        Else
                            If regola.attiva Then
                                e.Node.ForeColor = temaSelezionato.genericFG
                            Else
                                e.Node.ForeColor = temaSelezionato.genericDisabledFG
                            End If
                        End If
                        ShowRegola(regola, txtDescrStrategia)
                    ' Both condition kinds ("CN" and "C") are looked up with getCondizioneById. An
                    ' unchecked condition is drawn with the theme's disabled foreground.
                    Case "CN", "C"
                        Dim strategia = myBTMKT.EsecutoriStrategia(m_slot1to5 - 1)(False)
                        Dim condizione = strategia.getCondizioneById(e.Node.Tag)
                        condizione.attiva = e.Node.Checked
                        If Not condizione.attiva Then
                            e.Node.ForeColor = temaSelezionato.genericDisabledFG
                        Else
                            e.Node.ForeColor = temaSelezionato.genericFG
                        End If
                        ShowCondizione(strategia, condizione, txtDescrStrategia)
                    ' The last argument to ShowAzione is True only when the action hangs under an
                    ' "AZ" branch node, so the description can tell the two action branches apart.
                    Case "A"
                        Dim strategia = myBTMKT.EsecutoriStrategia(m_slot1to5 - 1)(False)
                        Dim azione = strategia.getAzioneById(e.Node.Tag)
                        azione.attiva = e.Node.Checked
                        If Not azione.attiva Then
                            e.Node.ForeColor = temaSelezionato.genericDisabledFG
                        Else
                            e.Node.ForeColor = temaSelezionato.genericFG
                        End If
                        ShowAzione(strategia, azione, txtDescrStrategia, e.Node.Parent.ImageKey = "AZ") '"sotto AZ" altrimento 'sotto CE'
                    ' Condition group nodes (AND, OR, MINMAX) use the attivo flag of the condition
                    ' node object rather than attiva.
                    Case "AND", "OR", "MINMAX"
                        Dim NodoCond = myBTMKT.EsecutoriStrategia(m_slot1to5 - 1)(False).getNodoCondById(e.Node.Tag)
                        NodoCond.attivo = e.Node.Checked
                        If Not NodoCond.attivo Then
                            e.Node.ForeColor = temaSelezionato.genericDisabledFG
                        Else
                            e.Node.ForeColor = temaSelezionato.genericFG
                        End If
                        ShowNodoCondizioni(NodoCond, txtDescrStrategia)
                    Case Else
                End Select
            End If
        Catch ex As Exception
            Dim currentMethod = MethodBase.GetCurrentMethod()
            Dim paramList = String.Join(",", currentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())
            Dim firmaMetodo = $"{currentMethod.ReflectedType.FullName}.{currentMethod.Name}({paramList})"
        End Try
    End Sub

    ''' <summary>
    ''' Play/Stop are flipped before starting. If the slot is empty, AvviaStrategia does nothing and
    ''' the buttons stay flipped.
    ''' </summary>
    Private Sub TS_Strat_Play_Click(sender As Object, e As EventArgs) Handles TS_Strat_Play.Click
        Try
            TS_Strat_Stop.Enabled = True
            TS_Strat_Play.Enabled = False
            AvviaStrategia()
        Catch ex As Exception
            Dim currentMethod = MethodBase.GetCurrentMethod()
            Dim paramList = String.Join(",", currentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())
            Dim firmaMetodo = $"{currentMethod.ReflectedType.FullName}.{currentMethod.Name}({paramList})"
        End Try
    End Sub

    Private Sub TS_Strat_Stop_Click(sender As Object, e As EventArgs) Handles TS_Strat_Stop.Click
        Try
            TS_Strat_Stop.Enabled = False
            TS_Strat_Play.Enabled = True
            ' Stopping only clears StatoStrategia on the executor. The strategy stays loaded, so
            ' Play can start it again.
            If myBTMKT.EsecutoriStrategia(m_slot1to5 - 1)(False) IsNot Nothing Then
                myBTMKT.EsecutoriStrategia(m_slot1to5 - 1).StatoStrategia = False
            End If
        Catch ex As Exception
            Dim currentMethod = MethodBase.GetCurrentMethod()
            Dim paramList = String.Join(",", currentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())
            Dim firmaMetodo = $"{currentMethod.ReflectedType.FullName}.{currentMethod.Name}({paramList})"
        End Try
    End Sub

    ''' <summary>
    ''' After confirmation, the slot's strategy is closed and its file is opened in the automation
    ''' editor window. The dialog result must be Ok for anything to happen.
    ''' </summary>
    Private Sub TSB_ApriFileInEditor_Click(sender As Object, e As EventArgs) Handles TSB_ApriFileInEditor.Click
        Try
            If ShowBT_MSGBOX(Me, STRTG_ApriEditor, Avvertenza, BTMSGBoxIcon.question, NO, SI, Nothing, 0, 250, False, "") = MsgBoxResult.Ok Then
                ' The file name is read before closing, because closing sets the slot's strategy
                ' to Nothing and its FileName would no longer be reachable.
                Dim nomefile = myBTMKT.EsecutoriStrategia(m_slot1to5 - 1)(False).FileName
                TSB_ChiudiStrategia.PerformClick()

                GLOB_MAINFORM.chiamaFinestraAutomazione(nomefile)
            End If

        Catch ex As Exception
            Dim currentMethod = MethodBase.GetCurrentMethod()
            Dim paramList = String.Join(",", currentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())
            Dim firmaMetodo = $"{currentMethod.ReflectedType.FullName}.{currentMethod.Name}({paramList})"
        End Try
    End Sub

    ''' <summary>
    ''' A single click only shows a description for the clicked node. Nothing in the strategy is
    ''' changed here, and node kinds not listed are ignored.
    ''' </summary>
    Private Sub MKTtreeStrategia_NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles MKTtreeStrategia.NodeMouseClick
        Try
            'Prima i nodi selezionabili genrici
            Select Case e.Node.ImageKey
                Case "VP"
                    ShowValoriPredefiniti(myBTMKT.EsecutoriStrategia(m_slot1to5 - 1)(False), txtDescrStrategia)
                ' For single default-value nodes ("VPS" and "VPP"), the node Tag is passed through
                ' to pick which value to describe.
                Case "VPS", "VPP"
                    ShowValorePredefinito(myBTMKT.EsecutoriStrategia(m_slot1to5 - 1)(False), e.Node.Tag, txtDescrStrategia)
                Case "S"
                    ShowStrategia(myBTMKT.EsecutoriStrategia(m_slot1to5 - 1)(False), txtDescrStrategia, False)
                Case "R"
                    Dim regola = myBTMKT.EsecutoriStrategia(m_slot1to5 - 1)(False).getRegolaById(e.Node.Tag)
                    ShowRegola(regola, txtDescrStrategia)
                Case "CN", "C"
                    Dim strategia = myBTMKT.EsecutoriStrategia(m_slot1to5 - 1)(False)
                    Dim condizione = strategia.getCondizioneById(e.Node.Tag)

                    ShowCondizione(strategia, condizione, txtDescrStrategia)
                Case "A"
                    Dim strategia = myBTMKT.EsecutoriStrategia(m_slot1to5 - 1)(False)
                    Dim azione = strategia.getAzioneById(e.Node.Tag)
                    ShowAzione(strategia, azione, txtDescrStrategia, e.Node.Parent.ImageKey = "AZ") '"sotto AZ" altrimento 'sotto CE'

            End Select
        Catch ex As Exception
            Dim currentMethod = MethodBase.GetCurrentMethod()
            Dim paramList = String.Join(",", currentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())
            Dim firmaMetodo = $"{currentMethod.ReflectedType.FullName}.{currentMethod.Name}({paramList})"
        End Try
    End Sub

    ''' <summary>
    ''' Saves the three log column widths and the topmost flag, then hides the form and cancels the
    ''' close. The form instance and its market binding therefore survive for the next showing. The
    ''' topmost flag is stored as "1" or "0".
    ''' </summary>
    Private Sub frmAutomazioneExec_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        Try
            scriviChiaveINI(CFGSECT, "CHDateWidth", CHData.Width.ToString)
            scriviChiaveINI(CFGSECT, "CHRuleWidth", ChRegola.Width.ToString)
            scriviChiaveINI(CFGSECT, "CHEventWidth", CHEvento.Width.ToString)
            scriviChiaveINI("TopMostForms", "AutomExec", IIf(TSB_OnTop.Checked, "1", "0"))
            Me.Hide()
            ' Cancelling is what keeps the form alive. An exception before this line skips it, and
            ' the close goes ahead.
            e.Cancel = True
        Catch ex As Exception
            Dim currentMethod = MethodBase.GetCurrentMethod()
            Dim paramList = String.Join(",", currentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())
            Dim firmaMetodo = $"{currentMethod.ReflectedType.FullName}.{currentMethod.Name}({paramList})"
        End Try
    End Sub

    ''' <summary>
    ''' Detaches the strategy from the slot, stopping it first if it is running, and resets the
    ''' interface. The interface is reset even when the slot was already empty.
    ''' </summary>
    Private Sub TSB_ChiudiStrategia_Click(sender As Object, e As EventArgs) Handles TSB_ChiudiStrategia.Click
        Try
            If myBTMKT.EsecutoriStrategia(m_slot1to5 - 1)(False) IsNot Nothing Then
                setStrategia(Nothing, "")
            End If
            InterfacciaCeStrategia(False)
        Catch ex As Exception
            Dim currentMethod = MethodBase.GetCurrentMethod()
            Dim paramList = String.Join(",", currentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())
            Dim firmaMetodo = $"{currentMethod.ReflectedType.FullName}.{currentMethod.Name}({paramList})"
        End Try
    End Sub

    ''' <summary>
    ''' Owner-draws the log column headers: an orange fill with a red border in simulation mode, or
    ''' the theme header brush with a light grey border otherwise. The header text is drawn centred.
    ''' </summary>
    Private Sub lvLogStrategia_DrawColumnHeader(sender As Object, e As DrawListViewColumnHeaderEventArgs) Handles lvLogStrategia.DrawColumnHeader
        Try
            Dim rect As Rectangle = e.Bounds
            ' The rectangle is shrunk by 2 pixels because DrawRectangle draws one pixel beyond
            ' Width and Height. Without the shrink, the border would fall outside the header
            ' bounds.
            rect.Width -= 2 : rect.Height -= 2
            If ModoSIMULAZIONE Then
                e.Graphics.FillRectangle(Brushes.DarkOrange, rect)
                e.Graphics.DrawRectangle(Pens.Red, rect)
            Else
                e.Graphics.FillRectangle(temaSelezionato.brush_listviewSfondoIntestazione, rect)
                e.Graphics.DrawRectangle(Pens.LightGray, rect)

            End If
            ' Only the last column triggers DisegnaOltreHeader, which paints the empty header area
            ' to the right of the final column.
            If e.ColumnIndex = sender.Columns.Count - 1 Then '"End Of ListviewHeaderRectangle")
                DisegnaOltreHeader(sender, (e.Bounds))
            End If
            ' Draw the text
            If ModoSIMULAZIONE Then
                e.Graphics.DrawString(e.Header.Text, e.Font, Brushes.Black, e.Bounds, GLOB_sf_centrato)
            Else
                e.Graphics.DrawString(e.Header.Text, e.Font, temaSelezionato.listviewTestoBrush, e.Bounds, GLOB_sf_centrato)
            End If
        Catch ex As Exception
            Dim currentMethod = MethodBase.GetCurrentMethod()
            Dim paramList = String.Join(",", currentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())
            Dim firmaMetodo = $"{currentMethod.ReflectedType.FullName}.{currentMethod.Name}({paramList})"
        End Try
    End Sub

    Private Sub lvLogStrategia_DrawItem(sender As Object, e As DrawListViewItemEventArgs) Handles lvLogStrategia.DrawItem
        ' Rows are drawn by the system. Only the sub-items get custom drawing.
        e.DrawDefault = True
    End Sub

    Private Sub lvLogStrategia_DrawSubItem(sender As Object, e As DrawListViewSubItemEventArgs) Handles lvLogStrategia.DrawSubItem
        lv_DrawSubItemCustom(sender, e, True, False, 0, False, False, False)
    End Sub

    ''' <summary>
    ''' Gives the third (description) log column all the width left over. For example, a client
    ''' width of 800 with columns of 140 and 160 gives 800 - 140 - 160 - 20 = 480. A result of 0 or
    ''' less leaves the column as it was.
    ''' </summary>
    Private Sub frmAutomazioneExec_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try
            Dim w As Integer = Me.ClientRectangle.Width
            w -= lvLogStrategia.Columns(0).Width
            w -= lvLogStrategia.Columns(1).Width
            w -= 20
            If w > 0 Then
                lvLogStrategia.Columns.Item(2).Width = w
            End If
            ' In dark mode, the area beyond the last header must be repainted after a size change,
            ' or it would keep the light default.
            If GLOB_ISTEMASCURO Then
                forzaRidisegnoOltreHeader(lvLogStrategia)
            End If
        Catch ex As Exception
            Dim currentMethod = MethodBase.GetCurrentMethod()
            Dim paramList = String.Join(",", currentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())
            Dim firmaMetodo = $"{currentMethod.ReflectedType.FullName}.{currentMethod.Name}({paramList})"
        End Try
    End Sub

    ''' <summary>
    ''' Restores the topmost state and the column widths saved by the Closing handler. The stored
    ''' "1"/"0" converts to True/False when assigned to Checked. Widths default to the current ones,
    ''' and only positive values are applied.
    ''' </summary>
    Private Sub frmAutomazioneExec_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            TSB_OnTop.Checked = leggiChiaveINI("TopMostForms", "AutomExec", "0")
            Me.TopMost = TSB_OnTop.Checked
            Dim I = BTCint(leggiChiaveINI(CFGSECT, "CHDateWidth", CHData.Width.ToString))
            If I > 0 Then CHData.Width = I
            I = BTCint(leggiChiaveINI(CFGSECT, "CHRuleWidth", ChRegola.Width.ToString))
            If I > 0 Then ChRegola.Width = I
            I = BTCint(leggiChiaveINI(CFGSECT, "CHEventWidth", CHEvento.Width.ToString))
            If I > 0 Then CHEvento.Width = I
            ' With Panel2 fixed, resizing the form changes only Panel1's size, and Panel2 keeps
            ' its height or width.
            SplitContainer1.FixedPanel = FixedPanel.Panel2
        Catch ex As Exception
            Dim currentMethod = MethodBase.GetCurrentMethod()
            Dim paramList = String.Join(",", currentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())
            Dim firmaMetodo = $"{currentMethod.ReflectedType.FullName}.{currentMethod.Name}({paramList})"
        End Try
    End Sub

    ''' <summary>
    ''' Fills a menu level from a folder and recurses into subfolders. Subfolders come first as
    ''' submenus, then the folder's .bts strategies sorted by strategy name, each tagged with its
    ''' full path. Each file is parsed every time the menu is rebuilt.
    ''' </summary>
    Private Sub CreaMenuCartellaStrategie(cartella As String, ByRef dditems As ToolStripItemCollection)
        Try
            Dim nomiStrategiePerFile As New Dictionary(Of String, String) ' key = percorso/nome del file, value = nome della strategia
            For Each sottocartella In Directory.GetDirectories(cartella)
                ' A submenu is added for every subfolder, including empty ones, and the recursive
                ' call fills it. The recursive call has its own Try, so a failing subfolder does
                ' not stop the rest of the parent folder.
                Dim cartella_x = CType(dditems.Add(Path.GetFileName(sottocartella)), ToolStripMenuItem)
                cartella_x.Image = My.Resources.RisorseBT._16_folder
                cartella_x.ForeColor = temaSelezionato.menuItemFG
                cartella_x.BackColor = temaSelezionato.menuItemBG
                cartella_x.ImageScaling = ToolStripItemImageScaling.None
                CreaMenuCartellaStrategie(sottocartella, cartella_x.DropDownItems)
            Next
            ' Files are read in path order. A file is listed only if it loads, is not Locked, is
            ' not marked NascondiDaMenuApplicazione, and does not require starting from a
            ' selection. The plain And evaluates both tests.
            For Each fileStrategia In Directory.GetFiles(cartella, "*.bts").OrderBy(Function(s) s).ToList
                Dim strategia = LeggiStrategiaDaFile(fileStrategia)
                If strategia IsNot Nothing Then
                    If strategia.PWprotected(False) <> STRTG_protectionStatus.Locked Then
                        If Not strategia.NascondiDaMenuApplicazione And Not strategia.StrategiaRichiedeStartDaSelezione() Then
                            ' The dictionary key is the file path, which is unique within a
                            ' folder. Two files holding strategies with the same name both appear.
                            nomiStrategiePerFile.Add(fileStrategia, strategia.nome)
                        End If
                    End If
                End If
            Next
            ' Menu entries are ordered by strategy name, not file name. The path stays in Tag for
            ' the click handler.
            For Each chiave In nomiStrategiePerFile.OrderBy(Function(d) d.Value)
                Dim cmd = dditems.Add(chiave.Value)
                cmd.Tag = chiave.Key
                ' The path is lower-cased before being compared with the five entries of
                ' GLOB_strategieImmediate. A matching path gets that slot's numbered icon, and any
                ' other path gets the generic automation icon.
                If chiave.Key.ToLower = GLOB_strategieImmediate(1) Then
                    cmd.Image = My.Resources.RisorseBT._16_strat1
                ElseIf chiave.Key.ToLower = GLOB_strategieImmediate(2) Then
                    cmd.Image = My.Resources.RisorseBT._16_strat2
                ElseIf chiave.Key.ToLower = GLOB_strategieImmediate(3) Then
                    cmd.Image = My.Resources.RisorseBT._16_strat3
                ElseIf chiave.Key.ToLower = GLOB_strategieImmediate(4) Then
                    cmd.Image = My.Resources.RisorseBT._16_strat4
                ElseIf chiave.Key.ToLower = GLOB_strategieImmediate(5) Then
                    cmd.Image = My.Resources.RisorseBT._16_strat5
                Else
                    cmd.Image = My.Resources.RisorseBT._16_automaz
                End If
                cmd.ImageScaling = ToolStripItemImageScaling.None
                cmd.ForeColor = temaSelezionato.menuItemFG
                cmd.BackColor = temaSelezionato.menuItemBG
                ' Every strategy entry shares one click handler, which finds the file through the
                ' item's Tag.
                AddHandler cmd.Click, AddressOf TSDDB_Strategie_Clicked
            Next
        Catch ex As Exception
            Dim currentMethod = MethodBase.GetCurrentMethod()
            Dim paramList = String.Join(",", currentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())
            Dim firmaMetodo = $"{currentMethod.ReflectedType.FullName}.{currentMethod.Name}({paramList})"
        End Try
    End Sub
    ''' <summary>
    ''' Opens the strategy whose path is stored in the clicked menu item's Tag. The file is checked
    ''' again because it may have been removed since the menu was built.
    ''' </summary>
    Private Sub TSDDB_Strategie_Clicked(sender As Object, e As EventArgs)
        Try
            Dim nomefile As String = CType(sender, ToolStripItem).Tag
            If nomefile.Length > 0 Then
                If File.Exists(nomefile) Then
                    ApriStrategia(nomefile)
                End If
            End If

        Catch ex As Exception
            Dim currentMethod = MethodBase.GetCurrentMethod()
            Dim paramList = String.Join(",", currentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())
            Dim firmaMetodo = $"{currentMethod.ReflectedType.FullName}.{currentMethod.Name}({paramList})"
        End Try
    End Sub
    ''' <summary>
    ''' Toggles the topmost button by hand and mirrors it to TopMost. The Closing handler saves the
    ''' state.
    ''' </summary>
    Private Sub TSB_OnTop_Click(sender As Object, e As EventArgs) Handles TSB_OnTop.Click
        TSB_OnTop.Checked = Not TSB_OnTop.Checked
        Me.TopMost = TSB_OnTop.Checked
    End Sub

    ''' <summary>
    ''' Starts the slot's strategy. If the market monitor is off, it first switches the monitor on
    ''' and sets up the monitor window. It does nothing when the slot is empty.
    ''' </summary>
    Private Sub AvviaStrategia()
        Try
            If myBTMKT.EsecutoriStrategia(m_slot1to5 - 1)(False) IsNot Nothing Then
                ' In a single-line If, every colon-separated statement belongs to the condition.
                ' All four run only when the monitor was off: the monitor flag, the notification
                ' flag, creating the monitor form, and the list-refresh flag.
                If Not myBTMKT.monitor Then myBTMKT.monitor = True : GLOB_PrenotaNotificaVarMercMonitor = True : GLOB_MAINFORM.CreaFrmMonitor(False) : GLOB_PrenotaMonitorAggLista = True
                myBTMKT.EsecutoriStrategia(m_slot1to5 - 1).StatoStrategia = True
            End If
        Catch ex As Exception
            Dim currentMethod = MethodBase.GetCurrentMethod()
            Dim paramList = String.Join(",", currentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())
            Dim firmaMetodo = $"{currentMethod.ReflectedType.FullName}.{currentMethod.Name}({paramList})"
        End Try
    End Sub

    ''' <summary>
    ''' Puts a strategy into the slot, or empties it when strategia is Nothing, stopping any running
    ''' strategy first. If ESA mode has a subscription pending, the markets are resubscribed.
    ''' Returns whether the slot holds a strategy afterwards, and False if an exception occurs.
    ''' </summary>
    Private Function setStrategia(strategia As clStrategia, nomefile As String) As Boolean
        Try
            ' A running strategy is stopped and its slot cleared through the True-indexed accessor
            ' before a new one is applied.
            If myBTMKT.EsecutoriStrategia(m_slot1to5 - 1).StatoStrategia Then
                myBTMKT.EsecutoriStrategia(m_slot1to5 - 1).StatoStrategia = False
                myBTMKT.EsecutoriStrategia(m_slot1to5 - 1)(True) = Nothing
            End If
            If strategia IsNot Nothing Then
                ' Unlike the indexer, ApplicaEdEseguiStrat takes the 1-based slot number. The
                ' strategy's Clone is passed, not the instance the caller read.
                myBTMKT.ApplicaEdEseguiStrat(m_slot1to5, strategia.Clone, False, True, True, False)
            Else
                myBTMKT.EsecutoriStrategia(m_slot1to5 - 1)(True) = Nothing
            End If
            If BTOptions.Betfair.modoESA Then
                If GLOB_PrenotaSottoscrizioneESA Then
                    ResubscribeMarkets()
                End If
            End If
            Return myBTMKT.EsecutoriStrategia(m_slot1to5 - 1)(False) IsNot Nothing
        Catch ex As Exception
            Dim currentMethod = MethodBase.GetCurrentMethod()
            Dim paramList = String.Join(",", currentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())
            Dim firmaMetodo = $"{currentMethod.ReflectedType.FullName}.{currentMethod.Name}({paramList})"
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reacts to this slot's strategy being loaded, started, stopped or cancelled. "Caricata"
    ''' rebuilds the whole interface. "Avviata" clears the log and relabels the tree green as
    ''' running, and "arrestata" relabels it blue as stopped. Events for other slots are ignored.
    ''' </summary>
    Private Sub myBTMKT_EV_AUTOM_VariataStrategia(ByRef sender As Object, indice1to5 As Integer, tipovariazione As eventiVariazioneStrategia) Handles myBTMKT.EV_AUTOM_VariataStrategia
        Try
            If indice1to5 = m_slot1to5 Then
                Dim strategia = myBTMKT.EsecutoriStrategia(indice1to5 - 1)(False)
                If tipovariazione = eventiVariazioneStrategia.caricata Then
                    PreparaInterfacciaStrategia(strategia)
                    InterfacciaCeStrategia(strategia IsNot Nothing)
                ElseIf tipovariazione = eventiVariazioneStrategia.avviata Then
                    TS_Strat_Stop.Enabled = True
                    TS_Strat_Play.Enabled = False
                    lvLogStrategia.Items.Clear()
                    If Not m_nascosta Then
                        ' The tree is rebuilt on start and on stop so node checks and stored
                        ' values match the executor. The strategy node's text is then overwritten
                        ' with the state label.
                        showStrategyTree(MKTtreeStrategia, strategia, "", myBTMKT.EsecutoriStrategia(m_slot1to5 - 1).ValoriMemorizzatiStrategia, myBTMKT)
                        Dim stratnode = TreeGetStrategyNode(MKTtreeStrategia)
                        If stratnode IsNot Nothing Then
                            stratnode.Text = strategia.nome & " | " & StatoStrat_InEsecuzione
                            stratnode.ForeColor = temaSelezionato.testoLVverde
                        End If
                    End If
                ElseIf tipovariazione = eventiVariazioneStrategia.arrestata Then
                    TS_Strat_Stop.Enabled = False
                    TS_Strat_Play.Enabled = True
                    If Not m_nascosta Then
                        showStrategyTree(MKTtreeStrategia, strategia, "", myBTMKT.EsecutoriStrategia(m_slot1to5 - 1).ValoriMemorizzatiStrategia, myBTMKT)
                        Dim stratnode = TreeGetStrategyNode(MKTtreeStrategia)
                        If stratnode IsNot Nothing Then
                            stratnode.Text = strategia.nome & " | " & StatoStrat_Arrestata
                            stratnode.ForeColor = temaSelezionato.testoLVblu
                        End If
                    End If
                ElseIf tipovariazione = eventiVariazioneStrategia.annullata Then
                    ' After a cancellation, the interface follows whether the slot still holds a
                    ' strategy.
                    InterfacciaCeStrategia(myBTMKT.EsecutoriStrategia(m_slot1to5 - 1)(False) IsNot Nothing)
                End If
                strategia = Nothing
            End If
        Catch ex As Exception
            Dim currentMethod = MethodBase.GetCurrentMethod()
            Dim paramList = String.Join(",", currentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())
            Dim firmaMetodo = $"{currentMethod.ReflectedType.FullName}.{currentMethod.Name}({paramList})"
        End Try
    End Sub

    ''' <summary>
    ''' Fills the selection combos and decides whether the strategy must stay hidden. Only when it
    ''' is visible does it build the tree and label the strategy node as applied. m_nascosta is
    ''' reset first, so a hidden strategy from before does not hide a new one.
    ''' </summary>
    Private Sub PreparaInterfacciaStrategia(ByRef questastrategia As clStrategia)
        Try
            setSelezioniPredefinite(questastrategia)
            m_nascosta = False
            ' The strategy is hidden only when kpw is non-empty, kFDH equals 2, and the protection
            ' state is not MyUnlocked. A strategy with an empty kpw is never hidden.
            If questastrategia.kpw IsNot Nothing AndAlso questastrategia.kpw <> "" AndAlso questastrategia.kFDH = 2 Then
                If questastrategia.PWprotected(False) <> STRTG_protectionStatus.MyUnlocked Then
                    m_nascosta = True
                End If
            End If
            ShowStrategia(questastrategia, txtDescrStrategia, False)
            ' The tree-related buttons and separators follow the hidden state, so the expand,
            ' collapse and select-all controls cannot act on a tree that was never built.
            TSB_RaggruppaNodi.Visible = Not m_nascosta
            TSB_Espandi.Visible = Not m_nascosta
            TSBSelTutteR.Visible = Not m_nascosta
            TSBDeselTuR.Visible = Not m_nascosta
            ToolStripSeparator4.Visible = Not m_nascosta
            TSSep_ApriEditor.Visible = Not m_nascosta
            If m_nascosta Then
                MKTtreeStrategia.Visible = False
                lblNascosta.Text = PW_Strategia_Nascosta
                lblNascosta.Visible = True
            Else
                MKTtreeStrategia.Visible = True
                lblNascosta.Visible = False
                showStrategyTree(MKTtreeStrategia, questastrategia, "", myBTMKT.EsecutoriStrategia(m_slot1to5 - 1).ValoriMemorizzatiStrategia, myBTMKT)
                Dim stratnode = TreeGetStrategyNode(MKTtreeStrategia)
                If stratnode IsNot Nothing Then
                    stratnode.Text = questastrategia.nome & " | " & LOG_Strategia_Applicata
                    stratnode.ForeColor = temaSelezionato.testoLVblu
                End If
            End If
        Catch ex As Exception
            Dim currentMethod = MethodBase.GetCurrentMethod()
            Dim paramList = String.Join(",", currentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())
            Dim firmaMetodo = $"{currentMethod.ReflectedType.FullName}.{currentMethod.Name}({paramList})"
        End Try
    End Sub

    ''' <summary>
    ''' Marks an executed action in the tree. The action node gets the outcome, the time and the
    ''' summary, in green for success or red for failure. Its branch is then highlighted green and
    ''' bold, and the opposite branch under the same parent goes back to normal. Events for other
    ''' slots, or for a hidden strategy, are ignored.
    ''' </summary>
    Private Sub myBTMKT_EV_AUTOM_EseguitaAzione(ByRef sender As Object, ByRef esecutore As Object, idazione As Long, nomeazione As String, esito As Boolean, sintesi As String, percondtrue As Boolean) Handles myBTMKT.EV_AUTOM_EseguitaAzione
        Try
            If m_nascosta Then Exit Sub
            If CType(esecutore, clsEsecutoreStrat).indiceEsecutore1to5 = m_slot1to5 Then
                ' BeginUpdate/EndUpdate batch the node changes into a single repaint.
                MKTtreeStrategia.BeginUpdate()
                If esito Then
                    STRTG_AggiornaNodoItem(MKTtreeStrategia, (nomeazione & " [" & EseguitaSI & ": " & Now.ToString("T") & "] " & sintesi), idazione.ToString, temaSelezionato.testoLVverde)
                Else
                    STRTG_AggiornaNodoItem(MKTtreeStrategia, (nomeazione & " [" & EseguitaNo & ": " & Now.ToString("T") & "] " & sintesi), idazione.ToString, temaSelezionato.testoLVrosso)
                End If
                ' The action node is found by its id, as a string, in the node Tags. The branch
                ' logic below assumes the action sits at least two levels deep, under a branch
                ' node under a parent.
                Dim azione = TreeGetNodeByTag(MKTtreeStrategia, Nothing, idazione.ToString)
                If azione IsNot Nothing Then
                    'trova il figlio "diverso" del padre di azione
                    Dim chiaveRamoOpposto As String
                    ' For an action under "AZ", the sibling branch with key "AZFALSE" is reset.
                    ' For an action under any other branch, the sibling "AZ" is reset. Only the
                    ' first sibling with that key is touched.
                    If azione.Parent.ImageKey = "AZ" Then
                        chiaveRamoOpposto = "AZFALSE" ''"SOTTO AZ"
                    Else
                        chiaveRamoOpposto = "AZ"      ''"SOTTO CE"
                    End If
                    For Each Aquestolivello As TreeNode In azione.Parent.Parent.Nodes
                        If Aquestolivello.ImageKey = chiaveRamoOpposto Then
                            Aquestolivello.ForeColor = temaSelezionato.treeviewFG
                            If m_fontNodoNormale Is Nothing Then m_fontNodoNormale = New Font(MKTtreeStrategia.Font, Drawing.FontStyle.Regular)
                            Aquestolivello.NodeFont = m_fontNodoNormale
                            Exit For
                        End If
                    Next
                    'sbianca quella vecchia
                    azione.Parent.ForeColor = temaSelezionato.testoLVverde
                    ' The bold font is built from the tree's font on first use and cached, like
                    ' the regular font above.
                    If m_fontNodoGrassetto Is Nothing Then m_fontNodoGrassetto = New Font(MKTtreeStrategia.Font, Drawing.FontStyle.Bold)
                    azione.Parent.NodeFont = m_fontNodoGrassetto
                End If
                MKTtreeStrategia.EndUpdate()
            End If
        Catch ex As Exception
            Dim currentMethod = MethodBase.GetCurrentMethod()
            Dim paramList = String.Join(",", currentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())
            Dim firmaMetodo = $"{currentMethod.ReflectedType.FullName}.{currentMethod.Name}({paramList})"
        End Try
    End Sub

    ''' <summary>
    ''' Updates a rule's node text to its name plus the text supplied by the executor, in the colour
    ''' the executor chose. The node is found by the rule id.
    ''' </summary>
    Private Sub myBTMKT_EV_AUTOM_ElaborataRegola(ByRef sender As Object, ByRef esecutore As Object, ByRef regola As clRegola, colore As System.Drawing.Color, testo As String) Handles myBTMKT.EV_AUTOM_ElaborataRegola
        Try
            If m_nascosta Then Exit Sub
            If CType(esecutore, clsEsecutoreStrat).indiceEsecutore1to5 = m_slot1to5 Then
                STRTG_AggiornaNodoItem(MKTtreeStrategia, regola.nome & testo, regola.id.ToString, colore)
            End If
        Catch ex As Exception
            Dim currentMethod = MethodBase.GetCurrentMethod()
            Dim paramList = String.Join(",", currentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())
            Dim firmaMetodo = $"{currentMethod.ReflectedType.FullName}.{currentMethod.Name}({paramList})"
        End Try
    End Sub

    ''' <summary>
    ''' Writes a condition's result into its node as "name [OK time] summary" or "name [KO time]
    ''' summary", in green or red. IIf evaluates both branches and returns Object, which is then
    ''' converted to text and to Color.
    ''' </summary>
    Private Sub myBTMKT_EV_AUTOM_ElaborataCondizione(ByRef sender As Object, ByRef esecutore As Object, idcondizione As Long, nomecondizione As String, verificata As Boolean, sintesi As String) Handles myBTMKT.EV_AUTOM_ElaborataCondizione
        Try
            If m_nascosta Then Exit Sub
            If CType(esecutore, clsEsecutoreStrat).indiceEsecutore1to5 = m_slot1to5 Then
                STRTG_AggiornaNodoItem(MKTtreeStrategia, nomecondizione & " [" & IIf(verificata, "OK ", "KO ").ToString & Now.ToString("T") & "] " & sintesi, idcondizione.ToString, IIf(verificata, temaSelezionato.testoLVverde, temaSelezionato.testoLVrosso))
            End If
        Catch ex As Exception
            Dim currentMethod = MethodBase.GetCurrentMethod()
            Dim paramList = String.Join(",", currentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())
            Dim firmaMetodo = $"{currentMethod.ReflectedType.FullName}.{currentMethod.Name}({paramList})"
        End Try
    End Sub

    ''' <summary>
    ''' Appends a timestamped row with the rule name and text for this slot and scrolls to it. There
    ''' is no m_nascosta check here, so the log fills even for hidden strategies.
    ''' </summary>
    Private Sub myBTMKT_EV_AUTOM_Log(ByRef sender As Object, ByRef esecutore As Object, nomeregola As String, testo As String) Handles myBTMKT.EV_AUTOM_Log
        Try
            If CType(esecutore, clsEsecutoreStrat).indiceEsecutore1to5 = m_slot1to5 Then
                Dim li = lvLogStrategia.Items.Add(Now.ToString("G", BTDATEFORMAT))
                li.UseItemStyleForSubItems = False
                li.SubItems.Add(nomeregola)
                li.SubItems.Add(testo)
                li.EnsureVisible()
            End If
        Catch ex As Exception
            Dim currentMethod = MethodBase.GetCurrentMethod()
            Dim paramList = String.Join(",", currentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())
            Dim firmaMetodo = $"{currentMethod.ReflectedType.FullName}.{currentMethod.Name}({paramList})"
        End Try
    End Sub

    ''' <summary>
    ''' Collapses the children of the first root node and leaves the root expanded. With an empty
    ''' tree, Nodes(0) throws and the catch ends the method.
    ''' </summary>
    Private Sub TSB_RaggruppaNodi_Click(sender As Object, e As EventArgs) Handles TSB_RaggruppaNodi.Click
        Try
            For Each nodo As TreeNode In MKTtreeStrategia.Nodes(0).Nodes
                nodo.Collapse()
            Next
        Catch ex As Exception
            Dim currentMethod = MethodBase.GetCurrentMethod()
            Dim paramList = String.Join(",", currentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())
            Dim firmaMetodo = $"{currentMethod.ReflectedType.FullName}.{currentMethod.Name}({paramList})"
        End Try
    End Sub

    Private Sub TSB_Espandi_Click(sender As Object, e As EventArgs) Handles TSB_Espandi.Click
        MKTtreeStrategia.ExpandAll()
    End Sub

    ''' <summary>
    ''' Rebuilds the strategies dropdown from the shared strategies folder, clearing the old entries
    ''' first. If the folder does not exist, a warning box is shown instead.
    ''' </summary>
    Private Sub RicreaMenuStrategie()
        Try
            If TSDD_Seleziona.DropDownItems IsNot Nothing Then TSDD_Seleziona.DropDownItems.Clear()
            If Directory.Exists(GLOBAL_cartellafilescomuni & GLOB_STRATEGIES_FOLDER_NAME) Then
                CreaMenuCartellaStrategie(GLOBAL_cartellafilescomuni & GLOB_STRATEGIES_FOLDER_NAME, TSDD_Seleziona.DropDownItems)
            Else
                ShowBT_MSGBOX(Me, Warning_Monitor_Cartella_Strategie_Mancante, Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
            End If
        Catch ex As Exception
            Dim currentMethod = MethodBase.GetCurrentMethod()
            Dim paramList = String.Join(",", currentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())
            Dim firmaMetodo = $"{currentMethod.ReflectedType.FullName}.{currentMethod.Name}({paramList})"
        End Try
    End Sub
    ''' <summary>
    ''' The menu is rebuilt every time it opens, so strategy files added, removed or edited since
    ''' the last opening show up.
    ''' </summary>
    Private Sub TSDD_Seleziona_DropDownOpening(sender As Object, e As EventArgs) Handles TSDD_Seleziona.DropDownOpening
        RicreaMenuStrategie()
    End Sub

    ''' <summary>
    ''' Sends a manual runner choice from one of the five combos to the executor. The sender tells
    ''' which selection number (1-5), and the combo index is the runner position because the items
    ''' follow the market's runner order. For example, picking the third runner in TSCMB3 calls
    ''' cambiaRunnerSpecificoStrategia(3, 3).
    ''' </summary>
    Private Sub cmbSel1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TSCMB5.SelectedIndexChanged, TSCMB4.SelectedIndexChanged, TSCMB3.SelectedIndexChanged, TSCMB2.SelectedIndexChanged, TSCMB1.SelectedIndexChanged
        Try
            If m_caricamentocombosel Then
                Exit Sub
            End If
            Dim indice1a5 As Integer
            If sender Is TSCMB1 Then
                indice1a5 = 1
            ElseIf sender Is TSCMB2 Then
                indice1a5 = 2
            ElseIf sender Is TSCMB3 Then
                indice1a5 = 3
            ElseIf sender Is TSCMB4 Then
                indice1a5 = 4
            ElseIf sender Is TSCMB5 Then
                indice1a5 = 5
            End If
            If myBTMKT IsNot Nothing Then
                If myBTMKT.EsecutoriStrategia(m_slot1to5 - 1)(False) IsNot Nothing Then
                    ' Index 0 is the "<Selezionare>" placeholder and is sent as 0, meaning no
                    ' runner. SelectedIndex is read late-bound through the Object sender.
                    If sender.SelectedIndex = 0 Then ' non c'è selezione
                        myBTMKT.EsecutoriStrategia(m_slot1to5 - 1).cambiaRunnerSpecificoStrategia(indice1a5, 0)
                    Else
                        myBTMKT.EsecutoriStrategia(m_slot1to5 - 1).cambiaRunnerSpecificoStrategia(indice1a5, sender.SelectedIndex)
                    End If
                End If
            End If
        Catch ex As Exception
            Dim currentMethod = MethodBase.GetCurrentMethod()
            Dim paramList = String.Join(",", currentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())
            Dim firmaMetodo = $"{currentMethod.ReflectedType.FullName}.{currentMethod.Name}({paramList})"
        End Try
    End Sub

    'gestione selezioni da finestra
    Private Sub mybtmkt_EV_AUTOM_CambiatoRunnersSpecificiStrategia(ByRef sender As Object, ByRef esecutore As clsEsecutoreStrat, indice1a5 As Integer, indicerunnerb1 As Integer) Handles myBTMKT.EV_AUTOM_CambiatoRunnersSpecificiStrategia
        ' Reflects a runner change made elsewhere by moving the matching combo. Setting
        ' SelectedIndex raises SelectedIndexChanged, and because the loading flag is not set, that
        ' handler sends the same index back to the executor. A selection number outside 1-5 leaves
        ' cmbsel Nothing, and the assignment throws into the catch.
        Try
            If esecutore.indiceEsecutore1to5 = m_slot1to5 Then
                Dim cmbsel As ToolStripComboBox = Nothing
                If indice1a5 = 1 Then
                    cmbsel = TSCMB1
                ElseIf indice1a5 = 2 Then
                    cmbsel = TSCMB2
                ElseIf indice1a5 = 3 Then
                    cmbsel = TSCMB3
                ElseIf indice1a5 = 4 Then
                    cmbsel = TSCMB4
                ElseIf indice1a5 = 5 Then
                    cmbsel = TSCMB5
                End If
                cmbsel.SelectedIndex = indicerunnerb1
            End If
        Catch ex As Exception
            Dim currentMethod = MethodBase.GetCurrentMethod()
            Dim paramList = String.Join(",", currentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())
            Dim firmaMetodo = $"{currentMethod.ReflectedType.FullName}.{currentMethod.Name}({paramList})"
        End Try
    End Sub

    ''' <summary>
    ''' Activates every rule of the slot's strategy, then rebuilds the tree so the checkboxes show
    ''' the new state.
    ''' </summary>
    Private Sub TSBSelTutteR_Click(sender As Object, e As EventArgs) Handles TSBSelTutteR.Click
        Try
            If myBTMKT.EsecutoriStrategia(m_slot1to5 - 1)(False) IsNot Nothing Then
                For Each regola In myBTMKT.EsecutoriStrategia(m_slot1to5 - 1)(False).regole
                    regola.attiva = True
                Next
                Dim strategia = myBTMKT.EsecutoriStrategia(m_slot1to5 - 1)(False)
                showStrategyTree(MKTtreeStrategia, strategia, "", myBTMKT.EsecutoriStrategia(m_slot1to5 - 1).ValoriMemorizzatiStrategia, myBTMKT)
            End If
        Catch ex As Exception
            Dim currentMethod = MethodBase.GetCurrentMethod()
            Dim paramList = String.Join(",", currentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())
            Dim firmaMetodo = $"{currentMethod.ReflectedType.FullName}.{currentMethod.Name}({paramList})"
        End Try
    End Sub

    ''' <summary>
    ''' Deactivates every rule, then rebuilds the tree in the same way as the select-all button.
    ''' </summary>
    Private Sub TSBDeselTuR_Click(sender As Object, e As EventArgs) Handles TSBDeselTuR.Click
        Try
            If myBTMKT.EsecutoriStrategia(m_slot1to5 - 1)(False) IsNot Nothing Then
                For Each regola In myBTMKT.EsecutoriStrategia(m_slot1to5 - 1)(False).regole
                    regola.attiva = False
                Next
                Dim strategia = myBTMKT.EsecutoriStrategia(m_slot1to5 - 1)(False)
                showStrategyTree(MKTtreeStrategia, strategia, "", myBTMKT.EsecutoriStrategia(m_slot1to5 - 1).ValoriMemorizzatiStrategia, myBTMKT)
            End If
        Catch ex As Exception
            Dim currentMethod = MethodBase.GetCurrentMethod()
            Dim paramList = String.Join(",", currentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())
            Dim firmaMetodo = $"{currentMethod.ReflectedType.FullName}.{currentMethod.Name}({paramList})"
        End Try
    End Sub


    ''' <summary>
    ''' Delegates owner drawing of a combo item to the shared BT_COMBO_DrawItem routine.
    ''' </summary>
    Private Sub cmbSel1_DrawItem(sender As Object, e As DrawItemEventArgs)
        BT_COMBO_DrawItem(sender, e)
    End Sub
    ''' <summary>
    ''' Refills the five combos with a placeholder followed by the market's runners, so combo index
    ''' n is runner n. It then preselects each combo from the executor's stored manual selections,
    ''' using the loading flag to keep these changes from reaching the executor. Returns at once for
    ''' Nothing.
    ''' </summary>
    Public Sub setSelezioniPredefinite(ByRef strategia As clStrategia)
        Try
            If strategia Is Nothing Then Exit Sub
            m_caricamentocombosel = True

            For Each comboelem As ToolStripComboBox In {TSCMB1, TSCMB2, TSCMB3, TSCMB4, TSCMB5}
                With comboelem
                    .Items.Clear()
                    .Items.Add("<" & Selezionare & ">")
                    ' Runners are numbered 1 to numero_runners. For example, with 4 runners each
                    ' combo holds 5 items: the placeholder at index 0 and runners 1-4 at indices
                    ' 1-4.
                    For ind As Integer = 1 To myBTMKT.numero_runners
                        .Items.Add(myBTMKT.BTRunner(ind).selectionNameWH)
                    Next
                    .Enabled = True
                End With
            Next


            With myBTMKT.EsecutoriStrategia(m_slot1to5 - 1)(False)
                ' A stored index greater than 0 means that selection was set. getiBTRDaIdeHandicap
                ' turns the stored L and H pair into the runner's position, which is also its
                ' combo index. Otherwise the placeholder is selected.
                If .indexSelezioniManualiL(1) > 0 Then
                    TSCMB1.SelectedIndex = myBTMKT.getiBTRDaIdeHandicap(.indexSelezioniManualiL(1), .indexSelezioniManualiH(1))
                Else
                    TSCMB1.SelectedIndex = 0
                End If
                If .indexSelezioniManualiL(2) > 0 Then
                    TSCMB2.SelectedIndex = myBTMKT.getiBTRDaIdeHandicap(.indexSelezioniManualiL(2), .indexSelezioniManualiH(2))
                Else
                    TSCMB2.SelectedIndex = 0
                End If
                If .indexSelezioniManualiL(3) > 0 Then
                    TSCMB3.SelectedIndex = myBTMKT.getiBTRDaIdeHandicap(.indexSelezioniManualiL(3), .indexSelezioniManualiH(3))
                Else
                    TSCMB3.SelectedIndex = 0
                End If
                If .indexSelezioniManualiL(4) > 0 Then
                    TSCMB4.SelectedIndex = myBTMKT.getiBTRDaIdeHandicap(.indexSelezioniManualiL(4), .indexSelezioniManualiH(4))
                Else
                    TSCMB4.SelectedIndex = 0
                End If
                If .indexSelezioniManualiL(5) > 0 Then
                    TSCMB5.SelectedIndex = myBTMKT.getiBTRDaIdeHandicap(.indexSelezioniManualiL(5), .indexSelezioniManualiH(5))
                Else
                    TSCMB5.SelectedIndex = 0
                End If
            End With
            ' The flag is cleared only after all five combos are set, so none of the preselections
            ' is treated as a user choice.
            m_caricamentocombosel = False
        Catch ex As Exception
            Dim currentMethod = MethodBase.GetCurrentMethod()
            Dim paramList = String.Join(",", currentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())
            Dim firmaMetodo = $"{currentMethod.ReflectedType.FullName}.{currentMethod.Name}({paramList})"
        End Try
    End Sub

    ''' <summary>
    ''' MyBase.OnLoad raises the Load event, so frmAutomazioneExec_Load runs before the custom
    ''' renderers are assigned to both toolbars.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        ToolStrip1.Renderer = New clBTRender
        ToolStrip2.Renderer = New clBTRender
    End Sub

    ''' <summary>
    ''' When the list view itself is resized in dark mode, the area beyond the last header is
    ''' repainted. This is skipped while the form is not visible.
    ''' </summary>
    Private Sub lvLogStrategia_Resize(sender As Object, e As EventArgs) Handles lvLogStrategia.Resize
        Try
            If Me.Visible Then
                If GLOB_ISTEMASCURO Then
                    forzaRidisegnoOltreHeader(lvLogStrategia)
                End If
            End If
        Catch ex As Exception
            Dim currentMethod = MethodBase.GetCurrentMethod()
            Dim paramList = String.Join(",", currentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())
            Dim firmaMetodo = $"{currentMethod.ReflectedType.FullName}.{currentMethod.Name}({paramList})"
        End Try
    End Sub

    ''' <summary>
    ''' Clicking the button opens its dropdown directly. The menu is rebuilt here only if it has no
    ''' item collection, because DropDownOpening rebuilds it anyway.
    ''' </summary>
    Private Sub TSDD_Seleziona_Click(sender As Object, e As EventArgs) Handles TSDD_Seleziona.Click
        If TSDD_Seleziona.DropDownItems Is Nothing Then
            RicreaMenuStrategie()
        End If
        TSDD_Seleziona.DropDown.Show()
    End Sub

    ''' <summary>
    ''' Shows the executor's stored values under a node tagged "VM". The node is reused and emptied
    ''' if it exists, or inserted as the strategy node's second child otherwise. Its text gives the
    ''' count, with one child per value, formatted and iconed by type.
    ''' </summary>
    Private Sub myBTMKT_EV_AUTOM_VariatoSV_STRAT(ByRef sender As Object, ByRef esecutore As Object, soloaggiornato As Boolean) Handles myBTMKT.EV_AUTOM_VariatoSV_STRAT
        Try
            Dim nodovaloriprec = TreeGetNodeByTag(MKTtreeStrategia, Nothing, "VM")

            If nodovaloriprec IsNot Nothing Then
                nodovaloriprec.Nodes.Clear()
            Else
                nodovaloriprec = TreeGetStrategyNode(MKTtreeStrategia).Nodes.Insert(1, STRTG_Valori_mem_della_strategia & " | " & myBTMKT.EsecutoriStrategia(m_slot1to5 - 1).ValoriMemorizzatiStrategia.Count.ToString)
                nodovaloriprec.Tag = "VM"
                nodovaloriprec.ImageKey = "VM"
                nodovaloriprec.SelectedImageKey = nodovaloriprec.ImageKey
                nodovaloriprec.ForeColor = temaSelezionato.genericFG
                HideCheckBox(MKTtreeStrategia, nodovaloriprec)
            End If
            nodovaloriprec.Text = STRTG_Valori_mem_della_strategia & " | " & myBTMKT.EsecutoriStrategia(m_slot1to5 - 1).ValoriMemorizzatiStrategia.Count.ToString
            For Each coppiachiave In myBTMKT.EsecutoriStrategia(m_slot1to5 - 1).ValoriMemorizzatiStrategia
                Dim nodoelemento = nodovaloriprec.Nodes.Add(coppiachiave.nome)
                ' Each stored value shows as "name | value" with the image key for its type.
                ' Decimals and odds use BTNUMBERFORMAT and dates use the general "G" pattern. A
                ' type not listed gets no value suffix and an empty image key.
                Select Case coppiachiave.tipo
                    Case STRTG_TipoStoredValue.tipo_string
                        nodoelemento.Text &= " | " & coppiachiave.valorestr
                        nodoelemento.ImageKey = "STR"
                    Case STRTG_TipoStoredValue.tipo_integer
                        nodoelemento.Text &= " | " & coppiachiave.valoreint.ToString
                        nodoelemento.ImageKey = "INT"
                    Case STRTG_TipoStoredValue.tipo_decimal
                        nodoelemento.Text &= " | " & coppiachiave.valoredec.ToString(BTNUMBERFORMAT)
                        nodoelemento.ImageKey = "DEC"
                    Case STRTG_TipoStoredValue.tipo_odd
                        nodoelemento.Text &= " | " & coppiachiave.valoreodd.ToString(BTNUMBERFORMAT)
                        nodoelemento.ImageKey = "ODD"
                    Case STRTG_TipoStoredValue.tipo_DateTime
                        nodoelemento.Text &= " | " & coppiachiave.valoredatetime.ToString("G")
                        nodoelemento.ImageKey = "DATETIME"
                End Select
                nodoelemento.SelectedImageKey = nodoelemento.ImageKey
                HideCheckBox(MKTtreeStrategia, nodoelemento)
            Next
        Catch ex As Exception
            Dim currentMethod = MethodBase.GetCurrentMethod()
            Dim paramList = String.Join(",", currentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())
            Dim firmaMetodo = $"{currentMethod.ReflectedType.FullName}.{currentMethod.Name}({paramList})"
        End Try
    End Sub

    ''' <summary>
    ''' Shows the executor's selection-id dictionary under a node tagged "IDSEL", created at
    ''' position 1 of the strategy node if missing. Each entry becomes a child reading "key = ids"
    ''' joined by commas, so a key holding 12 and 15 reads "key = 12,15", with the key kept in the
    ''' node's Tag.
    ''' </summary>
    Private Sub myBTMKT_EV_AUTOM_VariatoIDSEL_STRAT(ByRef sender As Object, ByRef esecutore As Object) Handles myBTMKT.EV_AUTOM_VariatoIDSEL_STRAT
        Try
            Dim nodovaloriprec = TreeGetNodeByTag(MKTtreeStrategia, Nothing, "IDSEL")

            If nodovaloriprec IsNot Nothing Then
                nodovaloriprec.Nodes.Clear()
            Else
                nodovaloriprec = TreeGetStrategyNode(MKTtreeStrategia).Nodes.Insert(1, SELEZIONI & " | " & myBTMKT.EsecutoriStrategia(m_slot1to5 - 1)(False).ESEC_dicSelIDS.Count.ToString)
                nodovaloriprec.Tag = "IDSEL"
                nodovaloriprec.ImageKey = "IDSELMAIN"
                nodovaloriprec.SelectedImageKey = nodovaloriprec.ImageKey
                nodovaloriprec.ForeColor = temaSelezionato.genericFG
                HideCheckBox(MKTtreeStrategia, nodovaloriprec)
            End If
            nodovaloriprec.Text = SELEZIONI & " | " & myBTMKT.EsecutoriStrategia(m_slot1to5 - 1)(False).ESEC_dicSelIDS.Count.ToString
            For Each coppiachiave In myBTMKT.EsecutoriStrategia(m_slot1to5 - 1)(False).ESEC_dicSelIDS
                Dim nodoelemento = nodovaloriprec.Nodes.Add(coppiachiave.Key & " = " & String.Join(",", coppiachiave.Value))
                nodoelemento.Tag = coppiachiave.Key
                nodoelemento.ImageKey = "LISTIDSEL"
                nodoelemento.SelectedImageKey = nodoelemento.ImageKey
                HideCheckBox(MKTtreeStrategia, nodoelemento)
            Next
        Catch ex As Exception
            Dim currentMethod = MethodBase.GetCurrentMethod()
            Dim paramList = String.Join(",", currentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())
            Dim firmaMetodo = $"{currentMethod.ReflectedType.FullName}.{currentMethod.Name}({paramList})"
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the tree panel. Showing it rebuilds the tree from the slot's strategy so it reflects
    ''' changes made while it was collapsed. Hiding it only collapses the panel.
    ''' </summary>
    Private Sub TSB_ShowTree_Click(sender As Object, e As EventArgs) Handles TSB_ShowTree.Click
        TSB_ShowTree.Checked = Not TSB_ShowTree.Checked
        SplitContainerOrizz.Panel1Collapsed = Not TSB_ShowTree.Checked
        If TSB_ShowTree.Checked Then
            showStrategyTree(MKTtreeStrategia, myBTMKT.EsecutoriStrategia(m_slot1to5 - 1)(False), "", myBTMKT.EsecutoriStrategia(m_slot1to5 - 1).ValoriMemorizzatiStrategia, myBTMKT)
        End If
    End Sub
End Class
