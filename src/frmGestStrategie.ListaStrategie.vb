' Manages the strategy file list of the strategy editor form. The constructor sets images, the
' dark theme and the help namespace. AggiornaLVStrategie rebuilds lvfile from the folder held in
' lvfile.Tag, listing subfolders, strategies read from .bts files and in-memory strategies that
' were never saved. CreaNuovaStrategia and EliminaStrategia add an entry to or remove one from
' ElencoFilesStrategie, then refresh the list through AggiornaLVStrategie. Each item's Tag holds a
' folder path, a file path or a new file's id, and that Tag is passed to getIndexromTag to find
' the entry.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Web
Imports System.Reflection
Imports MimeKit.Cryptography

Partial Public Class frmGestStrategie
    Inherits System.Windows.Forms.Form

    Private m_PrevieniEspandiNodo As Boolean = False

    Private m_prenotaridis_tema_scuro As Boolean = False

    ''' <summary>
    ''' Index into ElencoFilesStrategie of the entry being deleted, found from the selected item's
    ''' Tag; it is -1 when no entry is held and is reset to -1 after a deletion.
    ''' </summary>
    Private m_IndiceSelezionato As Integer = -1

    Private m_font8Bold As New Font("Segoe UI", 8, FontStyle.Bold, GraphicsUnit.Point)

    ''' <summary>
    ''' Tree-view message for setting extended styles; in the handler below, wParam (the style mask)
    ''' and lParam (the style value) are both 4.
    ''' </summary>
    Private Const TVM_SETEXTENDEDSTYLE As Integer = &H112C

    ''' <summary>
    ''' Builds the form, fills the toolbar and menu images and creates an empty
    ''' ElencoFilesStrategie, which CreaNuovaStrategia and AggiornaLVStrategie both use.
    ''' </summary>
    Public Sub New()

        InitializeComponent()
        Me.StratPredef1_TSMI.Image = My.Resources.RisorseBT._16_strat1
        Me.StratPredef2_TSMI.Image = My.Resources.RisorseBT._16_strat2
        Me.StratPredef3_TSMI.Image = My.Resources.RisorseBT._16_strat3
        Me.StratPredef4_TSMI.Image = My.Resources.RisorseBT._16_strat4
        Me.StratPredef5_TSMI.Image = My.Resources.RisorseBT._16_strat5

        ' Enable TVS_EX_DOUBLEBUFFER on the treeview once its handle is made, inside its panel.
        AddHandler tree.HandleCreated, Sub() SendMessage(tree.Handle, TVM_SETEXTENDEDSTYLE, CType(4, IntPtr), CType(4, IntPtr))
        Me.lvfile.SmallImageList = Me.ImageList1
        ElencoFilesStrategie = New List(Of clStrategiaFile)
        NuovaRegolaToolStripMenuItem.Image = Me.TSB_NuovaRegola.Image
        Me.TSB_Save.Image = My.Resources.RisorseBT._16_save
        TSB_Open.Image = My.Resources.RisorseBT._16_open
        TSB_SalvaConNome.Image = My.Resources.RisorseBT._16_save_as
        ' Keeps the title set by the designer, before any other code changes it.
        m_titolobase = Me.Text

        ' With the dark theme, the title bar, the form's controls and both menu strips are
        ' recoloured, and the TopMost icon is inverted so it stays visible.
        If GLOB_ISTEMASCURO Then
            UseImmersiveDarkMode(Me.Handle, True)
            ApplicaSchemaColori(Me, Me.Controls)
            ApplicaSchemaColoriAControllo(MenuStripStrategie)
            ApplicaSchemaColoriAControllo(MenuStripNodo)
            TSB_TopMost.Image = InvertImageColors(TSB_TopMost.Image)
            lvfile.GridLines = False ' non funziona in dark mode
        End If

        ' The help file depends on MODOXTRADER first, then on ExchangeJurisdiction; for any other
        ' jurisdiction the designer's HelpNamespace is kept.
        If MODOXTRADER Then
            HelpProvider1.HelpNamespace = AESD("rPhIuc7KkVTWehdJjfhBPK==28KDtIxIeXNdlC+etGOzGlEw+qIbgf9aCRt4NEnej60LUM7o/+QoUv9E+CvbU0zBPWjILqIRLyXm/PAy4Sgkj6bvuZqcs6GDCypejfs3ESEjcucewWnFqwsSIHKXQFolww+3/Q4Hk2TMhH5UFuUwNp==", API_KEY)
        Else
            If ExchangeJurisdiction = "IT" Then
                HelpProvider1.HelpNamespace = AESD("YcTBWgwQwNXgmI4SkyQUfu==4etCOSQfB2Mrv333jvnpHN/Y21SFpb2A82R+Yr24g7gxonSPi7iX7yOs45eotz9waKPpTyLsT8DvGn5TtHFQqhVVP34yhokgBlJL//J3E3gm2i9ClLri8+2tl6HK1xzEQ8G1i9OvXfo1NBtpN7RrTG==", API_KEY)
            ElseIf ExchangeJurisdiction = "COM" Then
                HelpProvider1.HelpNamespace = AESD("RJTrXidTRYG2AVzXLYYuxm==NOxqSnDSE4EfLPYkX/AOwCRX+3ZDOgxcalpAVLFcV1A6t99ZblFx5RlerDTLcNBiddKUEaoPpa+Mi1PA2t/u02D1bCJKrEjDJuxs3R0thVfYDAEY82pX/1OdWlIjB3orz+AH408iQUT163EGR65O1p==", API_KEY)
            ElseIf ExchangeJurisdiction = "ES" Then
                HelpProvider1.HelpNamespace = AESD("C6VYpL3ZaJV1GaduVqfjHa==lu0gUiwUuuiF7bR+a6eYmaiqdcQ7NNOtb0MNawlGEY9Rgv85EIrx/fcHZ/YY6NK6RTf+QCR7kE/kBa9KkzjTYmkWy0wtlP9x6SB1i9Kr7KUYS18HMDEnyBGjk1AAS1iUZaQhFhaCvPp80ZRGI+vQOc==", API_KEY)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Creates an unsaved strategy with one active rule and adds it to ElencoFilesStrategie; the
    ''' counter goes up on each call, so the names run "#1", "#2", and so on.
    ''' </summary>
    Private Sub CreaNuovaStrategia()
        Try
            Dim nuovaStrategia As New clStrategia
            m_contatoreNuoveStrat += 1
            nuovaStrategia.nome = My.Resources.RisorseBT.Nuova_Strategia + " #" + m_contatoreNuoveStrat.ToString
            nuovaStrategia.FileName = ""
            Dim nuovaRegola = New clRegola With {.attiva = True, .nome = My.Resources.RisorseBT.Nuova_Regola + " #1"}
            nuovaStrategia.regole.Add(nuovaRegola)

            ' The new strategy has no file name yet, so Save is disabled and the node-editing
            ' buttons are hidden.
            TSB_Save.Enabled = False
            SalvaToolStripMenuItem.Enabled = False
            TSB_NuovaRegola.Visible = False
            TSB_Edit.Visible = False
            TSB_NuovaCondizione.Visible = False
            TSB_NuovaAzione.Visible = False
            TSB_NuovoNodoCondiz.Visible = False
            TSB_NuovoVP.Visible = False

            m_strategiabloccata = False
            m_strategianascosta = False

            ScriviTXTDescr(txtDescrizione, My.Resources.RisorseBT.Strategia_Creata, True, True, temaSelezionato.testoLVblu, 10)
            ScriviTXTDescr(txtDescrizione, My.Resources.RisorseBT.Selezionare_Nodo, True, True, temaSelezionato.testoLVblu, 10)
            ' The id from staccaID becomes the list item's Tag, because the strategy has no path
            ' to use instead.
            Dim nuovofile As New clStrategiaFile With {.strategia = nuovaStrategia, .salvato = False, .nuovoFileNonSalvato = True, .idnuovofile = staccaID()}
            ElencoFilesStrategie.Add(nuovofile)
            ' The refresh puts unsaved new strategies after all disk entries, in list order, so
            ' the last item is the one just created.
            AggiornaLVStrategie(CStr(lvfile.Tag))
            lvfile.Items(lvfile.Items.Count - 1).Selected = True
            lvfile.Items(lvfile.Items.Count - 1).EnsureVisible()
            lvfile.Focus()
        Catch ex As Exception
            ' Builds a "Type.Method(params)" label for the warning, then refreshes the list so it
            ' matches ElencoFilesStrategie again.
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Dim methodName As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            AggiornaLVStrategie(CStr(lvfile.Tag))
            ShowBT_MSGBOX(Me, methodName + vbCrLf + ex.Message, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
        End Try
    End Sub
    ''' <summary>
    ''' Clears and rebuilds lvfile for one folder, marks changed strategies with "*", enables Save
    ''' All when anything is unsaved, and selects the file given by selezionanomefile (compared
    ''' ignoring case).
    ''' </summary>
    Private Sub AggiornaLVStrategie(nomefolder As String, Optional selezionanomefile As String = "")
        Dim isModificato As Boolean = False
        Try
            ' In VB an empty string also equals Nothing, so both fall back to the root strategies
            ' folder.
            If nomefolder = Nothing Then
                nomefolder = GLOBAL_cartellafilescomuni + GLOB_STRATEGIES_FOLDER_NAME
            End If
            lvfile.BeginUpdate()
            lvfile.Tag = nomefolder
            lvfile.Items.Clear()
            ' The file-name column is re-added on each refresh and removed when chkNomiFiles is
            ' unchecked, while the list is still empty.
            If Not lvfile.Columns.Contains(CHNomeFile) Then
                Me.lvfile.Columns.Add(CHNomeFile)
            End If
            If chkNomiFiles.Checked = False Then lvfile.Columns.Remove(CHNomeFile)

            'CARTELLE
            'salgo se non sono in root
            If nomefolder <> GLOBAL_cartellafilescomuni + GLOB_STRATEGIES_FOLDER_NAME AndAlso Directory.GetParent(nomefolder) IsNot Nothing Then
                ' A ".." entry, tagged with the parent path, appears only outside the root folder.
                Dim ls = lvfile.Items.Add("")
                ls.ImageKey = "folder"
                ls.Text = ".."
                ls.Tag = Directory.GetParent(nomefolder).FullName
                ls.SubItems.Add("")
            End If

            Dim direct As New DirectoryInfo(nomefolder)
            For Each folder In direct.EnumerateDirectories
                Dim ls = lvfile.Items.Add("")
                ' Shows the count of .bts files directly inside the folder, for example "Rules [3
                ' files]".
                ls.Text = folder.Name + " [" + folder.EnumerateFiles("*.bts").Count.ToString + " files]"
                ls.Tag = folder.FullName
                ls.ImageKey = "folder"
                ls.SubItems.Add("")
            Next

            'FILES
            Dim elencofile As New Dictionary(Of String, String)

            ' Files are read in path order; a file whose strategy loads as Nothing is left out,
            ' and the dictionary is keyed by path.
            For Each file As String In Directory.GetFiles(nomefolder, "*.bts").OrderBy(Function(s) s).ToList()

                Dim strat As clStrategia = LeggiStrategiaDaFile(file)
                If strat IsNot Nothing Then
                    elencofile.Add(file, strat.nome)
                End If
            Next
            Dim selezionaIndex As Integer = -1
            ' Files are listed by strategy name rather than by file name.
            For Each a As KeyValuePair(Of String, String) In elencofile.OrderBy(Function(d) d.Value).ToList()
                Dim li As ListViewItem
                li = lvfile.Items.Add("")
                li.Text = a.Value
                li.UseItemStyleForSubItems = False
                li.ImageKey = "strat"
                li.Tag = a.Key
                li.SubItems.Add(Path.GetFileName(a.Key))
                If a.Key.ToLower = selezionanomefile.ToLower Then selezionaIndex = li.Index
                ' The first entry with the same path, ignoring case, decides: saved leaves the
                ' text as it is, unsaved adds "*" and turns on Save All.
                For Each x In ElencoFilesStrategie
                    If x.strategia.FileName.ToLower = a.Key.ToLower Then
                        If x.salvato = True Then
                            Exit For
                        Else
                            li.Text += "*"
                            isModificato = True
                            Exit For
                        End If
                    End If
                Next
            Next

            ' Aggiungo eventuali files con nome non salvati
            For Each fileNuovo In ElencoFilesStrategie.FindAll(Function(s) s.nuovoFileNonSalvato = True)
                ' New strategies never saved have no file-name subitem, and their Tag is their id.
                Dim li = lvfile.Items.Add("")
                li.Text = fileNuovo.strategia.nome + "*"
                li.UseItemStyleForSubItems = False
                li.ImageKey = "strat"
                li.Tag = fileNuovo.idnuovofile
                isModificato = True
            Next

            TSB_SalvaTutte.Enabled = isModificato
            SalvaTutteToolStripMenuItem.Enabled = isModificato

            ' With the file-name column two columns share the width, so a width of 400 gives 185
            ' each; otherwise one column takes the width minus 30.
            If lvfile.Columns.Count = 2 Then
                lvfile.Columns(0).Width = CInt((lvfile.Width / 2)) - 15
                lvfile.Columns(1).Width = CInt((lvfile.Width / 2)) - 15
            Else
                lvfile.Columns(0).Width = lvfile.Width - 30
            End If
            ' The flag stays True while the selection is set and until EndUpdate, and it is also
            ' cleared in the catch block.
            m_notextchangeddescr = True
            If selezionaIndex > -1 Then
                lvfile.Items(selezionaIndex).Selected = True
                lvfile.Items(selezionaIndex).EnsureVisible()
            End If
            lvfile.EndUpdate()
            m_notextchangeddescr = False
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Dim methodName As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            lvfile.EndUpdate()
            m_notextchangeddescr = False
            ShowBT_MSGBOX(Me, methodName + vbCrLf + ex.Message, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
        End Try

    End Sub

    Private Sub TSB_EliminaStrat_Click(sender As Object, e As EventArgs) Handles TSB_EliminaStrat.Click
        EliminaStrategia()
    End Sub


    ''' <summary>
    ''' Works only with exactly one selected item. After confirmation it removes the entry and its
    ''' file, then reselects the same position.
    ''' </summary>
    Private Sub EliminaStrategia()
        Try
            Dim desc As String = ""
            Dim filestrategia As String
            If lvfile.SelectedItems.Count = 1 Then
                Dim indice As Integer = lvfile.SelectedItems(0).Index
                m_IndiceSelezionato = getIndexromTag(CStr(lvfile.SelectedItems(0).Tag))
                filestrategia = ElencoFilesStrategie.Item(m_IndiceSelezionato).strategia.FileName
                ' The disk-deletion notice and file name are added only when the strategy has a
                ' file that still exists.
                If filestrategia <> "" AndAlso File.Exists(filestrategia) Then
                    desc = vbCrLf + vbCrLf + My.Resources.RisorseBT.Disclaimer_Elim_Strategia + vbCrLf + vbCrLf + "<" + Path.GetFileName(filestrategia) + ">"
                End If
                ' The answer counts as confirmation only when the dialog returns MsgBoxResult.Ok.
                If ShowBT_MSGBOX(Me, String.Format(My.Resources.RisorseBT.QST_Conferma_Elim_Strategia, vbCrLf + "<" + ElencoFilesStrategie.Item(m_IndiceSelezionato).strategia.nome + ">") + desc, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 0, 250, False, "") = MsgBoxResult.Ok Then
                    ' The entry is removed from the list first, then its file is deleted if it
                    ' exists.
                    ElencoFilesStrategie.Remove(ElencoFilesStrategie.Item(m_IndiceSelezionato))
                    If filestrategia.Length > 0 AndAlso File.Exists(filestrategia) Then File.Delete(filestrategia)
                    m_IndiceSelezionato = -1
                    AggiornaLVStrategie(CStr(lvfile.Tag))
                    ' Keeps the position but limits it to the shorter list: deleting item 4 of 5
                    ' leaves 4 items, so item 3 is selected.
                    If indice >= lvfile.Items.Count Then indice = lvfile.Items.Count - 1
                    If lvfile.Items.Count > 0 Then
                        lvfile.Items(indice).Selected = True
                        lvfile.Items(indice).EnsureVisible()
                        lvfile.Focus()
                    Else
                        ' With nothing left to select, the detail panels are collapsed and the
                        ' description is cleared.
                        SplitContainer1.Panel1Collapsed = True
                        SplitContainerDescr.Panel1Collapsed = True
                        txtDescrizione.Text = ""
                    End If
                End If
            End If
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Dim methodName As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            AggiornaLVStrategie(CStr(lvfile.Tag))
            ShowBT_MSGBOX(Me, methodName + vbCrLf + ex.Message, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
        End Try
    End Sub

    Private Sub TSB_New_Click(sender As Object, e As EventArgs) Handles TSB_New.Click
        CreaNuovaStrategia()
    End Sub

End Class
