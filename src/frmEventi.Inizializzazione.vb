' Builds the events form's starting state and fills its sport selector. The constructor sets up
' the lists' double buffering, icons, combo boxes and theme colours, and reads saved choices from
' the INI section SELECTORCFGSECT. It sets m_caricamento to True before any combo gets a
' SelectedIndex, so cambiamentofiltri ignores the change events those assignments raise.
' SR_ElencaSports keeps the cmbSport items and m_listaidEventiCombo in step, so an item's index in
' the combo is also its sport id's index in the list. Once loading ends, every filter control
' saves the configuration and then reapplies the filters.
Imports System.Reflection
Imports SyriRen.modOpzioni

Partial Public Class frmEventi
    Inherits System.Windows.Forms.Form

    Dim m_prenotaridis_tema_scuro As Boolean = False

    Public m_modoricerca As modoRicerca = modoRicerca.normale

    Dim CORRECT_SCORE_MAXGOALS As Integer = 3

    ''' <summary>
    ''' Both bounds run from 0 to 4, giving a 5 by 5 table of 25 entries; CORRECT_SCORE_altriHDA has
    ''' three entries, indices 0 to 2.
    ''' </summary>
    Dim CORRECT_SCORE_idmktcatb1(4, 4) As Integer
    Dim CORRECT_SCORE_altriHDA(2) As Integer

    Dim m_idevento_tab_mercati As String = ""

    ''' <summary>
    ''' All three start at -1, which is outside any valid row or column index.
    ''' </summary>
    Dim m_RigaEvidMercati As Integer = -1
    Dim m_RigaEvidEventi As Integer = -1
    Dim m_ColonnaEvidOverUnder As Integer = -1

    ''' <summary>
    ''' Several of these share column index 3, so they all read or write the same lvMercati column.
    ''' </summary>
    Dim COLEVENTINMERCATI As Integer = 3
    Dim COLONNAMKTEVENTONOME As Integer = 2
    Dim COLONNAMKTINIZIO As Integer = 3
    Dim COLONNAMKTRISULTATO As Integer = 3
    Dim COLONNAMKTTEMPOPARTITA As Integer = 3
    Dim COLONNAMKTINGIOCO As Integer = 3
    Dim COLONNAMKTBETTINGTYPE As Integer = 4
    Dim COLONNAMKTORDATT As Integer = 5
    Dim COLONNAMKTORDPART As Integer = 6
    Dim COLONNAMKTORDESEG As Integer = 7
    Dim COLONNAMKTMAXMINPL As Integer = 8
    Dim COLONNAMKTMATCHED As Integer = 9
    Dim COLONNAMKTLIQ As Integer = 10
    Dim COLONNAMKTNRORUNNERS As Integer = 11
    Dim COLONNAMKTNOMEVINCENTE As Integer = 12
    Dim COLONNAMKTMINPUNTA As Integer = 13
    Dim COLONNAMKTMINBANCA As Integer = 14
    Dim COLONNAMKTPERCPUNTA As Integer = 15
    Dim COLONNAMKTPERCBANCA As Integer = 16

    ''' <summary>
    ''' Each array starts with every entry at SortOrder.None. For lvMercati, the 17 entries cover
    ''' column indices 0 through 16, the highest being COLONNAMKTPERCBANCA.
    ''' </summary>
    Dim ordinamento_LVEventi() As SortOrder = Enumerable.Repeat(SortOrder.None, 7).ToArray
    Dim ordinamento_LVPreferiti() As SortOrder = Enumerable.Repeat(SortOrder.None, 6).ToArray
    Dim ordinamento_LVMercati() As SortOrder = Enumerable.Repeat(SortOrder.None, 17).ToArray

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_inizializzato = True
        m_listaidEventiCombo = New List(Of String)
        m_lvOverUnderClickEnabled = True

        m_pairEventCompetition = New Dictionary(Of String, String)

        ' DoubleBuffered is a protected Control property, so it is set through reflection with
        ' NonPublic binding flags to cut flicker when the list repaints.
        lvEventi.GetType() _
        .GetProperty("DoubleBuffered", BindingFlags.Instance Or BindingFlags.NonPublic) _
        .SetValue(lvEventi, True, Nothing)

        lvMercati.GetType() _
        .GetProperty("DoubleBuffered", BindingFlags.Instance Or BindingFlags.NonPublic) _
        .SetValue(lvMercati, True, Nothing)

        lvPreferiti.GetType() _
        .GetProperty("DoubleBuffered", BindingFlags.Instance Or BindingFlags.NonPublic) _
        .SetValue(lvPreferiti, True, Nothing)

        lvOverUnder.GetType() _
        .GetProperty("DoubleBuffered", BindingFlags.Instance Or BindingFlags.NonPublic) _
        .SetValue(lvOverUnder, True, Nothing)

        ' The same value is passed as both mask and style, so that one extended-style bit is
        ' turned on and no other tree view style is changed.
        SendMessage(TreeView1.Handle, TVM_SETEXTENDEDSTYLE, CType(4, IntPtr), CType(4, IntPtr))

        Me.DoubleBuffered = True

        ' This must be set before the combo boxes below get their SelectedIndex. Those assignments
        ' raise SelectedIndexChanged, and cambiamentofiltri only acts while m_caricamento is
        ' False.
        m_caricamento = True

        BtnNotaPref.Image = My.Resources.RisorseBT._16_note
        BtnAddPref.Image = My.Resources.RisorseBT._16_pref_add
        BtnElimina.Image = My.Resources.RisorseBT._16_trash
        BtnRefreshEventi.Image = My.Resources.RisorseBT._16_refresh

        btnPreferiti.Image = My.Resources.RisorseBT._16_pref

        BtnAddMonitor.Image = My.Resources.RisorseBT._16_addmonitor

        BtnTuNaz.Image = My.Resources.RisorseBT._16_selectall
        BtnNeNaz.Image = My.Resources.RisorseBT._16_sel_nothing

        BtnTuComp.Image = My.Resources.RisorseBT._16_selectall
        BtnNeComp.Image = My.Resources.RisorseBT._16_sel_nothing

        BtnSelPrefTutti.Image = My.Resources.RisorseBT._16_selectall

        ' The flag images come from the main form's ImlFlags, so the same image list is shared
        ' here and not built again.
        lvEventi.SmallImageList = GLOB_MAINFORM.ImlFlags
        lvEventi.GroupImageList = GLOB_MAINFORM.ImlFlags

        listaNazioni.SmallImageList = GLOB_MAINFORM.ImlFlags

        lvPreferiti.SmallImageList = GLOB_MAINFORM.ImlFlags

        ' The Interval is in milliseconds, so this is 30 seconds.
        tmrUpdateMarkets.Interval = 30000

        ' These tabs start disabled.
        TabPage1.Enabled = False
        Tab_Preferiti.Enabled = False
        Tab_Nazioni.Enabled = False
        Tab_Competizioni.Enabled = False

        With cmbOperativita
            .Items.Add(My.Resources.RisorseBT.Operativita_1)
            .Items.Add(My.Resources.RisorseBT.Operativita_2)
            .Items.Add(My.Resources.RisorseBT.Operativita_3)
            .SelectedIndex = 0
        End With
        With cmbRaggruppa
            .Items.Add(My.Resources.RisorseBT.NO)
            .Items.Add(My.Resources.RisorseBT.Per_Nazione)
            .Items.Add(My.Resources.RisorseBT.Per_Orario)
            ' The saved index is clamped into the item range. With three items, a saved 5 becomes
            ' Min(2, 5) = 2, and a saved -1 becomes Max(0, -1) = 0.
            .SelectedIndex = Math.Max(0, Math.Min(.Items.Count - 1, BTCint(modMain.leggiChiaveINI(SELECTORCFGSECT, "EventsGrouping", "0"))))
        End With

        TSB_AddMonitor.Image = My.Resources.RisorseBT._16_addmonitor
        TSB_AddPref.Image = My.Resources.RisorseBT._16_pref_add

        TSB_AddMonitor.ToolTipText = My.Resources.RisorseBT.Aggiungi_Mkt_A_Monitor
        TSB_AddPref.ToolTipText = My.Resources.RisorseBT.Preferiti_Aggiunta

        With CmbOverUnder
            .Items.Add("Over/Under")
            .Items.Add(My.Resources.RisorseBT.Radar_Risultati)
            ' The same clamping applies with only two items, so any saved value ends up as 0 or 1.
            .SelectedIndex = Math.Max(0, Math.Min(.Items.Count - 1, BTCint(modMain.leggiChiaveINI(SELECTORCFGSECT, "OverUnderRadar", "0"))))
        End With

        PALI_imagelist = New ImageList
        With PALI_imagelist
            .ColorDepth = ColorDepth.Depth24Bit

            ' Fixed icons take indices 0 to 4. The loop then adds 39 sport images keyed by sport
            ' id, for 44 images in total.
            .Images.Add(My.Resources.RisorseBT._16_clock)
            .Images.Add(My.Resources.RisorseBT._16_mercato)
            .Images.Add(My.Resources.RisorseBT._16_evento)
            .Images.Add(My.Resources.RisorseBT._16_folder)
            .Images.Add(My.Resources.RisorseBT._16_flag_blue)

            For i As Integer = 0 To 38
                PALI_imagelist.Images.Add(getOrderedSportID(i), getImageBySportId(getOrderedSportID(i)))
            Next

        End With

        TreeView1.ImageList = PALI_imagelist

        TS_TEXT.Invalidate()

        If GLOB_ISTEMASCURO Then
            modDark.UseImmersiveDarkMode(Me.Handle, True)
            ApplicaSchemaColori(Me, Me.Controls)
            ApplicaSchemaColoriAControllo(ContextMenuStrip1)
            ApplicaSchemaColoriAControllo(ContextMenu_TipiMKT)
        End If

        RenameDefaultGroup(lvEventi, My.Resources.RisorseBT.Mondo)

        AddHandler modPreferiti.AggiornatiPreferiti, AddressOf Me.AggiornatiPreferiti

        AddHandler modPreferiti.AggiornatoNotePreferiti, AddressOf Me.SR_PREFERITI_AggiornaNotePref

        ' In dark mode both lists take lvEventi's own colours for group headings. The expand and
        ' collapse icons are colour-inverted so they stay visible on a dark background.
        If GLOB_ISTEMASCURO Then
            lvEventi._groupHeadingBackColor = lvEventi.BackColor
            lvEventi._groupHeadingForeColor = lvEventi.ForeColor

            lvMercati._groupHeadingBackColor = lvEventi.BackColor
            lvMercati._groupHeadingForeColor = lvEventi.ForeColor

            lvMercati._separatorColor = Color.WhiteSmoke
            lvEventi._separatorColor = Color.WhiteSmoke

            TSB_ExpandAll.Image = InvertImageColors(My.Resources.RisorseBT._16_expand)
            TSB_CollapseAll.Image = InvertImageColors(My.Resources.RisorseBT._16_collapse)

        Else
            ' In light mode the heading background still follows lvEventi. The heading text and
            ' separators use fixed blue tones in both lists.
            lvEventi._groupHeadingBackColor = lvEventi.BackColor
            lvMercati._groupHeadingBackColor = lvEventi.BackColor

            lvEventi._groupHeadingForeColor = Color.Blue
            lvEventi._separatorColor = Color.DarkBlue

            lvMercati._groupHeadingForeColor = Color.Blue
            lvMercati._separatorColor = Color.DarkBlue

            TSB_ExpandAll.Image = My.Resources.RisorseBT._16_expand
            TSB_CollapseAll.Image = My.Resources.RisorseBT._16_collapse

        End If

        Tab_Palinsesto.Enabled = False
    End Sub

    ''' <summary>
    ''' The three fonts created here are released by disposeGraphicResources, which checks each one
    ''' for Nothing first.
    ''' </summary>
    Private Sub initializeGraphicResources()
        m_fontBoldOverUnder = New Font(lvOverUnder.Font, FontStyle.Bold)
        m_fontRIS = New Font("Segoe UI", 9, FontStyle.Bold, GraphicsUnit.Point)
        m_fontPERC = New Font("Segoe UI", 7, FontStyle.Regular, GraphicsUnit.Point)
    End Sub

    Private Sub disposeGraphicResources()
        If m_fontBoldOverUnder IsNot Nothing Then
            m_fontBoldOverUnder.Dispose()
        End If
        If m_fontRIS IsNot Nothing Then
            m_fontRIS.Dispose()
        End If
        If m_fontPERC IsNot Nothing Then
            m_fontPERC.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Elenca gli sports nel combobox frmeventi
    ''' </summary>
    Public Sub SR_ElencaSports(conservapreselezionato As Boolean)
        Try
            With Me.cmbSport
                ' The combo and the id list are cleared together because later code reads
                ' m_listaidEventiCombo by the combo's SelectedIndex.
                .Items.Clear()
                Me.m_listaidEventiCombo = New List(Of String)
                ' With no sport list, the combo is disabled and m_idsport is left unchanged.
                If modSports.listasports Is Nothing Then
                    cmbSport.Enabled = False
                    Exit Sub
                End If
                For i As Integer = 0 To modSports.listasports.Count - 1
                    ' An empty FavEventTypeIds list lets every sport through; otherwise only the
                    ' listed event type ids are shown.
                    If BTOptions.Generale.FavEventTypeIds.Contains(modSports.listasports(i).eventType.id) Or BTOptions.Generale.FavEventTypeIds.Count = 0 Then
                        'ricevo dal database il nome personalizzato
                        Dim lv_nome = modSports.getSportNameById(modSports.listasports(i).eventType.id)
                        ' A name from getSportNameById is used when it is not empty; otherwise the
                        ' eventType name is shown.
                        If lv_nome.Length > 0 Then
                            cmbSport.Items.Add(lv_nome)
                        Else
                            cmbSport.Items.Add(modSports.listasports(i).eventType.name)
                        End If

                        Me.m_listaidEventiCombo.Add(modSports.listasports(i).eventType.id)

                    End If
                Next
                ' If the filter removes every sport, m_idsport is cleared and no selection is
                ' made.
                If cmbSport.Items.Count = 0 Then
                    Me.m_idsport = ""
                    Exit Sub
                End If
                ' Index 0 is selected first so the combo has a selection even if the earlier sport
                ' is not found.
                cmbSport.SelectedIndex = 0

                Dim idsportold As String = ""
                ' The sport to restore is either the current m_idsport or the one saved under
                ' SelectedSport, with "1" as the default.
                If conservapreselezionato Then
                    idsportold = Me.m_idsport
                Else
                    idsportold = leggiChiaveINI(SELECTORCFGSECT, "SelectedSport", "1")
                End If


                Dim preseleditem As Boolean = False
                If idsportold <> "" Then
                    ' c counts only sports that pass the same filter as the first loop, so it
                    ' matches the combo index. For example, with ids A, B, C and favourites {A,
                    ' C}, the combo holds A and C. Looking for C, A gives c = 0, B is skipped, and
                    ' C gives c = 1, so index 1 is selected.
                    Dim c As Integer = -1
                    For i As Integer = 0 To modSports.listasports.Count - 1
                        If BTOptions.Generale.FavEventTypeIds.Contains(modSports.listasports(i).eventType.id) Or BTOptions.Generale.FavEventTypeIds.Count = 0 Then
                            c = c + 1
                            If modSports.listasports(i).eventType.id = idsportold Then
                                cmbSport.SelectedIndex = c

                                preseleditem = True

                                Exit For
                            End If
                        End If
                    Next
                End If
                If preseleditem = False Then
                    cmbSport.SelectedIndex = 0
                End If

                ' The chosen combo index is also the index into the parallel id list.
                Me.m_idsport = Me.m_listaidEventiCombo(cmbSport.SelectedIndex)

            End With
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try
    End Sub

    Private Sub cambiamentofiltri(sender As Object, e As EventArgs) Handles rbIngiocoEntrambi.Click, rbIngiocoNo.Click, rbIngiocoSi.Click, chkMieScommesse.Click, BtnRefreshEventi.Click, cmbSport.SelectedIndexChanged, cmbOperativita.SelectedIndexChanged, DateTimePicker1.ValueChanged, cmbRaggruppa.SelectedIndexChanged
        ' Nothing happens while the form is still loading. After that, the configuration is saved
        ' before the filters are reapplied.
        If m_caricamento = False Then
            SR_AggiornamentoCFG(True, False, False, False, False)

            SR_cambiatiFiltri()
        End If
    End Sub

    Private Sub lvEventi_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvEventi.ColumnClick
        ' The click time is stored in LASTACTIVITYTIME before lvEventi is sorted by the clicked
        ' column.
        LASTACTIVITYTIME = Now
        OrdinaColonnaEventi(e.Column, False)

    End Sub
End Class
