' Loads, opens and saves strategy files with the "bts" extension for this form, and keeps the
' window layout between sessions. On load, the strategies folder is created if needed, every file
' in it is read into ElencoFilesStrategie, and sizes are restored from INI keys. ApriStrategia
' first copies a file from outside the folder held in lvfile.Tag into that folder, then updates or
' appends its list entry, sets m_IndiceSelezionato and shows it through SetStrategiaAttuale.
' SalvaStrategia writes the entry at m_IndiceSelezionato, honouring the m_strategiabloccata flag
' set by SetStrategiaAttuale. Closing checks for unsaved entries before writing the layout keys.
Imports System.ComponentModel
Imports System.Reflection

Partial Public Class frmGestStrategie
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' INI section holding the form and splitter sizes; the TopMost flag is stored under a
    ''' different section.
    ''' </summary>
    Private Const CFTSECT As String = "AutomationEditor"


    ''' <summary>
    ''' An empty filename opens a dialog on the shared strategies folder; cancelling it leaves
    ''' filename empty, so nothing below runs.
    ''' </summary>
    Public Sub ApriStrategia(Optional ByVal filename As String = "")
        Try


            If filename = "" Then
                With OpenFileDialog1
                    .Title = My.Resources.RisorseBT.DIALOG_Apri
                    .InitialDirectory = GLOBAL_cartellafilescomuni & GLOB_STRATEGIES_FOLDER_NAME
                    .FileName = ""
                    .Filter = My.Resources.RisorseBT.File_Strategia_Filter
                    .DefaultExt = "bts"

                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        filename = .FileName
                    Else
                        filename = ""
                    End If
                End With
            End If


            If filename.Length > 0 Then
                ' Case-insensitive check of whether the file already sits directly in the folder
                ' shown in lvfile.Tag. With Tag "C:\S", "c:\s\a.bts" matches and is opened in
                ' place, while "D:\x\a.bts" does not and is copied to "C:\S\a.bts".
                If (lvfile.Tag & "\" & System.IO.Path.GetFileName(filename)).ToLower <> (filename.ToLower) Then ' sono esternamente al LV,, devo copiarlo
                    ' A Cancel result aborts the whole open, so nothing is copied or loaded.
                    If ShowBT_MSGBOX(Me, My.Resources.RisorseBT.STRTG_Apri_Esterno, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 0, 250, False, "") = MsgBoxResult.Cancel Then
                        Return
                    Else
                        Dim dirtowrite As String = lvfile.Tag & "\" & System.IO.Path.GetFileName(filename)
                        ' devo copiare il file
                        ' chiedo se sovrascrivere se c'è
                        ' se voglio sovrascrivere chiedi nome e percorso diversi
                        ' altrimenti usa quello preso in input.
                        If System.IO.File.Exists(dirtowrite) Then
                            ' Overwriting an existing file of the same name needs a second
                            ' confirmation; Cancel keeps the folder copy and loads nothing.
                            If ShowBT_MSGBOX(Me, My.Resources.RisorseBT.STRG_Apri_FileEsiste, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 0, 250, False, "") = MsgBoxResult.Cancel Then
                                Return
                            End If
                            System.IO.File.Delete(dirtowrite)
                        End If
                        ' The delete above followed by an overwriting copy ensures the destination
                        ' ends up as an exact copy of the chosen file.
                        System.IO.File.Copy(filename, dirtowrite, True)
                        ' From here on only the internal copy is used, so the list entry and later
                        ' saves point inside the folder.
                        filename = dirtowrite ' mi scarico quello esterno e leggo il copiato in interno
                    End If

                    ' se lo apri esternamente è un casino dopo salvarlo.
                End If

                If System.IO.File.Exists(filename) Then
                    Dim strat As clStrategia

                    ' A Nothing result leaves the list, the selection and the view unchanged.
                    strat = LeggiStrategiaDaFile(filename)
                    If strat IsNot Nothing Then
                        Dim idx As Integer
                        Dim trovato As Boolean
                        Dim ks As clStrategiaFile

                        ' idx counts the loop position so that a match by file name (ignoring
                        ' case) gives the list index to select. A match replaces the entry's
                        ' strategy and marks it saved, discarding any in-memory changes to it.
                        idx = -1
                        trovato = False
                        For Each ks In ElencoFilesStrategie
                            idx += 1
                            If ks.strategia.FileName.ToLower = filename.ToLower Then
                                ks.strategia = strat
                                ks.salvato = True
                                trovato = True
                                m_IndiceSelezionato = idx
                                Exit For
                            End If
                        Next

                        If Not trovato Then
                            ks = New clStrategiaFile
                            ks.strategia = strat
                            ks.salvato = True

                            ElencoFilesStrategie.Add(ks)
                            ' For an appended entry the index comes from getIndexromTag with the
                            ' file name, not from the list count.
                            m_IndiceSelezionato = getIndexromTag(filename)
                        End If

                        ' The strategy is shown before the file list is refreshed. The two Enabled
                        ' lines after this override whatever SetStrategiaAttuale chose for the
                        ' save buttons.
                        SetStrategiaAttuale(strat)
                        AggiornaLVStrategie(lvfile.Tag, "")

                        TSB_Save.Enabled = True
                        SalvaToolStripMenuItem.Enabled = True
                    End If
                End If
            End If
        Catch ex As Exception
            Dim currentMethod = MethodBase.GetCurrentMethod()
            Dim parameters = currentMethod.GetParameters()
            Dim methodName = String.Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name, String.Join(",", parameters.Select(Function(x) $"{x.ParameterType} {x.Name}").ToArray()))
            ' Any failure in the dialog, copy or read ends up here. A copy already made stays on
            ' disk even if loading then fails.
            ShowBT_MSGBOX(Me, ex.Message, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
        End Try
    End Sub

    ''' <summary>
    ''' Makes strat the current strategy and picks one of three views from PWprotected(True), kpw
    ''' and kFDH. Locked hides the tree and Panel2 and sets both flags. A non-empty kpw with kFDH =
    ''' 2, when not MyUnlocked, shows only the label and description and sets both flags. Otherwise
    ''' the tree is built, and m_strategiabloccata is set only for kFDH = 1 under the same password
    ''' condition.
    ''' </summary>
    Private Sub SetStrategiaAttuale(strat As clStrategia)
        Try
            Me.GESTSTRTG_strategia = strat
            ' Both flags are reset first so the previous strategy's protection state cannot carry
            ' over.
            m_strategiabloccata = False
            m_strategianascosta = False

            SplitContainer1.Panel1Collapsed = False
            Dim statoPW As STRTG_protectionStatus = GESTSTRTG_strategia.PWprotected(True)
            Select Case statoPW
                Case STRTG_protectionStatus.Locked
                    SplitContainer1.Panel2Collapsed = True
                    lblProtected.Text = My.Resources.RisorseBT.PW_Strategia_Non_Accessibile
                    lblProtected.Visible = True
                    tree.Visible = False
                    m_strategiabloccata = True
                    m_strategianascosta = True
                Case Else
                    ' gestisco carica la strategia
                    If GESTSTRTG_strategia.kpw IsNot Nothing AndAlso GESTSTRTG_strategia.kpw <> "" AndAlso GESTSTRTG_strategia.kFDH = 2 AndAlso Not statoPW = STRTG_protectionStatus.MyUnlocked Then
                        lblProtected.Text = My.Resources.RisorseBT.PW_Strategia_Nascosta

                        lblProtected.Visible = True
                        tree.Visible = False

                        SplitContainer1.Panel2Collapsed = False  ' è da capire se lasciare in piedi il panel2
                        ShowStrategia(GESTSTRTG_strategia, txtDescrizione, True)

                        m_strategiabloccata = True
                        m_strategianascosta = True
                    Else
                        m_strategianascosta = False
                        lblProtected.Visible = False
                        tree.Visible = True

                        ' The tree is rebuilt only in the visible case; in the other two cases it
                        ' is hidden, not cleared.
                        showStrategyTree(tree, GESTSTRTG_strategia, "", Nothing, Nothing)
                        SplitContainer1.Panel2Collapsed = False

                        ShowStrategia(GESTSTRTG_strategia, txtDescrizione, True)
                        ' Stays True until the end of the method, covering the code-driven
                        ' assignment of the description text below.
                        m_notextchangeddescr = True

                        m_strategiabloccata = GESTSTRTG_strategia.kpw IsNot Nothing AndAlso GESTSTRTG_strategia.kpw <> "" AndAlso
                                                GESTSTRTG_strategia.kFDH = 1 AndAlso Not statoPW = STRTG_protectionStatus.MyUnlocked


                        txtdescrizionestrategia.Text = GESTSTRTG_strategia.descrizione
                        ' A signed strategy (firmato) gets a read-only description with no
                        ' placeholder and the lighter theme background.
                        txtdescrizionestrategia.ReadOnly = GESTSTRTG_strategia.firmato
                        If txtdescrizionestrategia.ReadOnly Then
                            txtdescrizionestrategia.PlaceholderText = ""
                            txtdescrizionestrategia.BackColor = temaSelezionato.listvwlighterBG
                        Else
                            txtdescrizionestrategia.PlaceholderText = My.Resources.RisorseBT.Strategia_Indicare_Descrizione
                            txtdescrizionestrategia.BackColor = temaSelezionato.listvwdarkerBG
                        End If
                    End If

                    ' Save stays disabled until the strategy has a file name; SalvaStrategia would
                    ' otherwise have to ask for one.
                    If Me.GESTSTRTG_strategia.FileName = "" Then
                        Me.TSS_Nomefile.Text = My.Resources.RisorseBT.File_non_salvato
                        TSB_Save.Enabled = False
                        SalvaToolStripMenuItem.Enabled = False
                    Else
                        Me.TSS_Nomefile.Text = Me.GESTSTRTG_strategia.FileName
                        TSB_Save.Enabled = True
                        SalvaToolStripMenuItem.Enabled = True
                    End If

                    SplitContainerDescr.Panel1Collapsed = False
            End Select

            ' The editing buttons are hidden after every switch, whichever protection case
            ' applied.
            TSB_NuovaRegola.Visible = False
            TSB_Edit.Visible = False
            TSB_NuovaCondizione.Visible = False
            TSB_NuovaAzione.Visible = False
            TSB_NuovoNodoCondiz.Visible = False
            TSB_NuovoVP.Visible = False
            TSB_MoveDown.Visible = False
            TSB_MoveUP.Visible = False

            Me.Text = m_titolobase & " | " & Me.GESTSTRTG_strategia.nome
            m_notextchangeddescr = False
        Catch ex As Exception
            Dim currentMethod = MethodBase.GetCurrentMethod()
            Dim parameters = currentMethod.GetParameters()
            Dim methodName = String.Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name, String.Join(",", parameters.Select(Function(x) $"{x.ParameterType} {x.Name}").ToArray()))
        End Try
    End Sub


    ''' <summary>
    ''' Handles the Open toolbar button by calling ApriStrategia with no file name, so the file
    ''' dialog is always shown.
    ''' </summary>
    Private Sub TSB_Open_Click(sender As System.Object, e As System.EventArgs) Handles TSB_Open.Click
        ApriStrategia()
    End Sub


    Private Sub TSB_Save_Click(sender As System.Object, e As System.EventArgs) Handles TSB_Save.Click
        ' False saves in place; SalvaStrategia still shows the dialog when the entry has no file
        ' name yet.
        SalvaStrategia(False)
    End Sub

    ''' <summary>
    ''' Replaces the whole list, so any unsaved entries are dropped. Only files directly in the
    ''' folder are read, and files for which LeggiStrategiaDaFile returns Nothing are skipped.
    ''' m_IndiceSelezionato is not reset here.
    ''' </summary>
    Private Sub LeggiListaFilesStrategie(cartellastart As String)
        Try
            ElencoFilesStrategie = New List(Of clStrategiaFile)

            For Each filekey In System.IO.Directory.GetFiles(cartellastart, "*.bts")
                Dim strnew As clStrategia
                strnew = LeggiStrategiaDaFile(filekey)
                If strnew IsNot Nothing Then
                    Dim stratNew As clStrategiaFile

                    stratNew = New clStrategiaFile
                    stratNew.strategia = strnew
                    stratNew.salvato = True
                    ' StartDaSelezione is copied from the strategy when the list is built;
                    ' ApriStrategia and SalvaStrategia do not set it on the entries they create.
                    stratNew.StartDaSelezione = strnew.StrategiaRichiedeStartDaSelezione

                    ElencoFilesStrategie.Add(stratNew)
                End If
            Next
            AggiornaLVStrategie(cartellastart, "")

        Catch ex As Exception
            Dim currentMethod = MethodBase.GetCurrentMethod()
            Dim parameters = currentMethod.GetParameters()
            Dim methodName = String.Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name, String.Join(",", parameters.Select(Function(x) $"{x.ParameterType} {x.Name}").ToArray()))
            ShowBT_MSGBOX(Me, ex.Message, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
        End Try
    End Sub

    Private Sub SalvaStrategia(ConNome As Boolean)
        Try
            ' A blocked strategy (see SetStrategiaAttuale) is never written; the user only gets a
            ' warning.
            If m_strategiabloccata Then
                ShowBT_MSGBOX(Me, My.Resources.RisorseBT.PW_Strategia_Disabled, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                Return
            End If
            ' A negative index means no entry is selected, so there is nothing to save.
            If m_IndiceSelezionato < 0 Then
                Return
            End If

            Dim nomefile As String
            Dim salva As Boolean
            Dim nuovafonte As Boolean

            nomefile = ""
            ' This is computed before ConNome may be forced below. For an entry at "C:\S\a.bts"
            ' with ConNome True it is True, so the save creates a separate entry. For an unnamed
            ' entry it is False, so the dialog result is saved into the same entry.
            nuovafonte = (ElencoFilesStrategie(m_IndiceSelezionato).strategia.FileName.Length > 0) And ConNome
            If ElencoFilesStrategie(m_IndiceSelezionato).strategia.FileName.Length = 0 Then
                ConNome = True ' sono False solo per salva senza nome.
            End If

            If ConNome Then
                With SaveFileDialog1
                    .Title = My.Resources.RisorseBT.DIALOG_Salva
                    .InitialDirectory = lvfile.Tag
                    If ElencoFilesStrategie(m_IndiceSelezionato).strategia.FileName.Length > 0 Then
                        .FileName = System.IO.Path.GetFileName(ElencoFilesStrategie(m_IndiceSelezionato).strategia.FileName)
                    Else
                        ' An unnamed strategy proposes its nome as the default file name.
                        .FileName = GESTSTRTG_strategia.nome
                    End If
                    .Filter = My.Resources.RisorseBT.File_Strategia_Filter
                    .DefaultExt = "bts"

                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        nomefile = .FileName
                        salva = True
                    Else
                        salva = False
                    End If
                End With
            Else
                nomefile = ElencoFilesStrategie(m_IndiceSelezionato).strategia.FileName
                salva = True
            End If

            If salva Then
                ' se è nuovo id = 0

                Dim strattosave As clStrategia

                If nuovafonte Then
                    ' invece se cambia nome non va bene.
                    strattosave = GESTSTRTG_strategia.Clone
                    strattosave.id = staccaID()
                Else
                    ' The strategy currently shown is what gets written, and the entry is then
                    ' pointed at it.
                    strattosave = GESTSTRTG_strategia
                End If
                ' If SalvaStrategiaSuFile returns False, the list, buttons and selection stay as
                ' they were.
                If SalvaStrategiaSuFile(nomefile, strattosave) Then
                    TSS_Nomefile.Text = nomefile
                    If nuovafonte Then
                        Dim nuovoFileStrategia As New clStrategiaFile
                        nuovoFileStrategia.salvato = True
                        nuovoFileStrategia.strategia = strattosave
                        nuovoFileStrategia.nuovoFileNonSalvato = False
                        nuovoFileStrategia.idnuovofile = "0"
                        ElencoFilesStrategie.Add(nuovoFileStrategia)
                        ' The new entry's FileName is set only after a successful write, so it
                        ' refers to the new path while the original entry is untouched.
                        ElencoFilesStrategie.Last.strategia.FileName = nomefile
                    Else
                        With ElencoFilesStrategie(m_IndiceSelezionato)
                            .salvato = True
                            .strategia = strattosave
                            .nuovoFileNonSalvato = False
                            .idnuovofile = "0"
                        End With
                    End If
                    TSB_Save.Enabled = False
                    SalvaToolStripMenuItem.Enabled = False
                    AggiornaLVStrategie(lvfile.Tag, nomefile)
                    ' The index is taken again after the list refresh, so in the save-as case it
                    ' moves to the new entry.
                    m_IndiceSelezionato = getIndexromTag(nomefile)
                End If
            End If
        Catch ex As Exception
            Dim currentMethod = MethodBase.GetCurrentMethod()
            Dim parameters = currentMethod.GetParameters()
            Dim methodName = String.Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name, String.Join(",", parameters.Select(Function(x) $"{x.ParameterType} {x.Name}").ToArray()))
            ShowBT_MSGBOX(Me, ex.Message, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
        End Try
    End Sub

    Private Sub frmGestStrategie_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' The TopMost state is read with default "0" and applied to the form at once.
            TSB_TopMost.Checked = leggiChiaveINI("TopMostForms", "StratManager", "0")
            Me.TopMost = TSB_TopMost.Checked

            ' The folder is created first so the file listing below does not fail on a first run.
            If Not System.IO.Directory.Exists(GLOBAL_cartellafilescomuni & GLOB_STRATEGIES_FOLDER_NAME) Then
                System.IO.Directory.CreateDirectory(GLOBAL_cartellafilescomuni & GLOB_STRATEGIES_FOLDER_NAME)
            End If

            LeggiListaFilesStrategie(GLOBAL_cartellafilescomuni & GLOB_STRATEGIES_FOLDER_NAME)

            Dim hc As Integer
            ' Each stored size defaults to the current value, so a missing key changes nothing.
            ' Values of zero or less are ignored.
            hc = BTCint(leggiChiaveINI(CFTSECT, "FormWidth", Me.Width.ToString))
            If hc > 0 Then
                Me.Width = hc
            End If
            hc = BTCint(leggiChiaveINI(CFTSECT, "FormHeight", Me.Height.ToString))
            If hc > 0 Then
                Me.Height = hc
            End If

            hc = BTCint(leggiChiaveINI(CFTSECT, "PanelFilesWidth", Me.SplitContainerTot.SplitterDistance.ToString))
            If hc > 0 Then
                Me.SplitContainerTot.SplitterDistance = hc
                ' Panel1 is fixed only when a stored splitter width was applied, keeping that
                ' width while the form is resized.
                Me.SplitContainerTot.FixedPanel = Windows.Forms.FixedPanel.Panel1
            End If
            hc = BTCint(leggiChiaveINI(CFTSECT, "PanelTreeWidth", Me.SplitContainer1.SplitterDistance.ToString))
            If hc > 0 Then
                Me.SplitContainer1.SplitterDistance = hc
                Me.SplitContainer1.FixedPanel = Windows.Forms.FixedPanel.Panel1
            End If

        Catch ex As Exception
            Dim currentMethod = MethodBase.GetCurrentMethod()
            Dim parameters = currentMethod.GetParameters()
            Dim methodName = String.Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name, String.Join(",", parameters.Select(Function(x) $"{x.ParameterType} {x.Name}").ToArray()))
            ShowBT_MSGBOX(Me, ex.Message, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
        End Try
    End Sub

    Private Sub frmGestStrategie_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try

            ' If any entry is still unsaved, a Cancel answer keeps the form open and skips writing
            ' the layout keys.
            If ElencoFilesStrategie.Find(Function(ef) ef.salvato = False) IsNot Nothing Then
                If ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Strategie_non_salvate & vbNewLine & vbNewLine & My.Resources.RisorseBT.QST_Proseguire_senza_salvare, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 0, 250, False, "") = MsgBoxResult.Cancel Then
                    e.Cancel = True
                    Return
                End If
            End If

            ' TopMost and the four size keys are written on every close that goes ahead, so the
            ' next Load restores them.
            scriviChiaveINI("TopMostForms", "StratManager", IIf(TSB_TopMost.Checked, "1", "0"))
            '----------------------------------
            scriviChiaveINI(CFTSECT, "PanelFilesWidth", Me.SplitContainerTot.SplitterDistance.ToString)
            scriviChiaveINI(CFTSECT, "PanelTreeWidth", Me.SplitContainer1.SplitterDistance.ToString)

            scriviChiaveINI(CFTSECT, "FormWidth", Me.Width.ToString)
            scriviChiaveINI(CFTSECT, "FormHeight", Me.Height.ToString)

        Catch ex As Exception
            Dim currentMethod = MethodBase.GetCurrentMethod()
            Dim parameters = currentMethod.GetParameters()
            Dim methodName = String.Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name, String.Join(",", parameters.Select(Function(x) $"{x.ParameterType} {x.Name}").ToArray()))
        End Try
    End Sub

End Class
