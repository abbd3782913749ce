' Drives a market selector window. The constructor loads icons, fills the sport menu, restores the
' saved sport and window options from the INI section MKTSELCFGSEC, and applies dark-theme
' styling. Each filter control (in-play, BSP, operativity combo, time radio buttons, market-type
' checklist) calls AggiornaListaSelettore, unless m_selezione_filtro_predef is True. The three
' Get... functions turn the checked items of the nation, competition and market-type lists into id
' lists, which SalvaSelezioni stores per sport. The m_blocca_... flags let the ItemCheck handler
' tell bulk, code-driven check changes apart from user clicks.
Imports System.Reflection
Imports SyriRen.modOpzioni
Imports SyriRen.modSuggerimenti
Imports Betfair.ESAClient.Protocol
Imports Betfair.ESAClient.Cache

Partial Public Class frmSelettore

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' While True, FiltriStato_CheckedChanged, RBTime6_CheckedChanged and BtnNeTipiMerc_Click
    ''' return without refreshing the list, so several controls can be changed without one
    ''' AggiornaListaSelettore call per change.
    ''' </summary>
    Private m_selezione_filtro_predef As Boolean = False
#Region "selettore"

    Private m_blocca_listanaz_ItemChecked As Boolean = False
    ''' <summary>
    ''' Raised by the select-all and clear-all market-type buttons around their loops, so
    ''' listTipiMercato_ItemCheck does not set m_premutocheck_tipimkt for those code-driven changes.
    ''' </summary>
    Private m_blocca_listatipimkt_ItemChecked As Boolean = False
    Private m_blocca_listacomp_ItemChecked As Boolean = False

    Private lastcolsorted As Integer = 1
    Private lastsortorder As System.Windows.Forms.SortOrder = SortOrder.Ascending

    '**aggiunto 20201010
    Private sortOrderLVSelettore(8) As SortOrder
#End Region

    ''' <summary>
    ''' Order matters here: controls must exist before anything touches them, and setting
    ''' cmbOperativita.SelectedIndex already triggers a list refresh. After that, the saved sport
    ''' overrides the default that ElencaSports picked.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' It also runs before the cmbOperativita.SelectedIndex assignment further down, which
        ' already triggers a list refresh inside the constructor.
        InitAggiornaDebounce() 'tale codice va posto dopo initializecomponents anche se non agisce su oggett grafici bensi su collezioni di parametri

        ' DoubleBuffered is protected on ListView, so it is set through reflection with NonPublic
        ' and Instance flags to cut flicker when the list redraws.
        ListSelettore.GetType.GetProperty("DoubleBuffered",
                                          BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(
            ListSelettore, True, Nothing)

        ' Sets SportTSMI to the first listed sport. The INI sport read below then replaces its
        ' Tag, Text and Image.
        ElencaSports()


        ' In the dark theme the list view is shown without grid lines.
        If GLOB_ISTEMASCURO Then ListSelettore.GridLines = False

        'carichiamo le icone
        BtnDelete.Image = My.Resources.RisorseBT._16_trash
        BtnSave.Image = My.Resources.RisorseBT._16_save
        BtnAdd.Image = My.Resources.RisorseBT._16_addfiltro
        BtnRename.Image = My.Resources.RisorseBT._16_rename

        TSB_Aggiorna.Image = My.Resources.RisorseBT._16_refresh
        TSBAddMonitor.Image = My.Resources.RisorseBT._16_addmonitor
        TSB_SelezionaNessuno.Image = My.Resources.RisorseBT._16_sel_nothing
        TSB_SelezionaTutti.Image = My.Resources.RisorseBT._16_selectall

        ' Both list views share frmMain's flag image list, so an image index or key means the same
        ' flag in each.
        ListSelettore.SmallImageList = frmMain.ImlFlags
        listaNazioni.SmallImageList = frmMain.ImlFlags

        TSBAddPreferiti.Image = My.Resources.RisorseBT._16_pref_add
        BtnFiltroSelezioni.Image = My.Resources.RisorseBT._16_filtro
        TSB_ResetFilters.Image = My.Resources.RisorseBT._16_deleteall


        MonitorMercatiTSMI.Image = My.Resources.RisorseBT._16_monitor
        ProcessorsMercatiTSMI.Image = My.Resources.RisorseBT._16_processors
        MercatiPreferitiTSMI.Image = My.Resources.RisorseBT._16_fav_win
        TabelloneMercatiTSMI.Image = My.Resources.RisorseBT._16_tabellone_mercati

        ' Setting SelectedIndex raises SelectedIndexChanged, which FiltriStato_CheckedChanged
        ' handles, so AggiornaListaSelettore runs while the constructor is still going.
        With cmbOperativita
            .Items.Add(My.Resources.RisorseBT.Operativita_1)
            .Items.Add(My.Resources.RisorseBT.Operativita_2)
            .Items.Add(My.Resources.RisorseBT.Operativita_3)
            .SelectedIndex = 0
        End With


        ' The sport id stays a string, defaulting to "1". The same key is written back by
        ' SalvaSelezioni.
        Dim sportOBJ = leggiChiaveINI(MKTSELCFGSEC, "SportId", "1")

        SportTSMI.Tag = sportOBJ
        Dim sportnome = getSportNameById(sportOBJ)

        ' Fallback for sports with no local name: the Betfair event type name from listasports
        ' with the same id is used. If no id matches, the text stays empty.
        If sportnome.Length = 0 Then

            For zz As Integer = 1 To listasports.Count
                If listasports(zz - 1).eventType.id = sportOBJ Then
                    sportnome = listasports(zz - 1).eventType.name
                    Exit For
                End If
            Next


        End If

        SportTSMI.Text = sportnome
        SportTSMI.Image = getImageBySportId(sportOBJ)

        ' The nation filter appears only for sports that getNazioniSupportateBySportID accepts.
        ' The market-type filter appears only for sport id "1".
        TSMI_FiltroNazioni.Visible = getNazioniSupportateBySportID(sportOBJ)
        TSMI_FiltroTipiMercato.Visible = (sportOBJ = "1") ' solo soccer

        ' m_idsport decides which sport GetListaNazioniSelezionate and SalvaSelezioni work on.
        m_idsport = sportOBJ

        ' The stored value goes through CDbl: "1" gives 1 > 0, so the window is topmost, and "0"
        ' leaves it normal. SalvaSelezioni writes exactly these two values.
        Me.TopMost = CDbl(leggiChiaveINI(MKTSELCFGSEC, "AlwaysOnTop", "1")) > 0
        SempreInPrimoPianoToolStripMenuItem.Checked = Me.TopMost

        ' The stake label shows the currency symbol from the number format held in BTNUMBERFORMAT.
        lbleuro.Text = BTNUMBERFORMAT.CurrencySymbol

        AggiornaListaFiltriPredef()

#Region "gestione tema scuro UI"

        ' Dark mode: the title bar is switched through UseImmersiveDarkMode, the colour scheme is
        ' applied to every control, ToolStripMenuItem1 gets a custom separator painter, and the
        ' trash and clear-text icons are colour-inverted.
        If GLOB_ISTEMASCURO Then
            UseImmersiveDarkMode(Me.Handle, True)
            ApplicaSchemaColori(Me, Me.Controls)
            AddHandler ToolStripMenuItem1.Paint, AddressOf MenuSeparator_Paint

            btnDelTXT.Image = InvertImageColors(btnDelTXT.Image)
            BtnDelete.Image = InvertImageColors(BtnDelete.Image)

        End If

#End Region

        ' QuestoFiltroMercati is created before the help branches below, so it exists whichever
        ' Exit Sub is taken.
        QuestoFiltroMercati = New clFiltroMercati

        ' The help file is chosen by priority: MODOXTRADER first, then the jurisdiction IT, COM or
        ' ES. Each path is decrypted through AESD with API_KEY. For any other jurisdiction
        ' HelpNamespace is left unset.
        If MODOXTRADER Then
            HelpProvider1.HelpNamespace = AESD("UdUKqE1u416/oc1zSEkI1g==RZ3285sIOvbTs48h8S1aKVHFaAIBbHneyFFmp9GN2Lew121abnuiPQj8mV1tFKze1JA9FafMEOX6Ax4JQjeFoyTTTCk2iJ5dEQgkg+N7YN+b1/4HND3VHbIyz59mBSaGhoThH1Xx8L208BpHS4uZ2I==", API_KEY)
            Exit Sub
        End If

        If ExchangeJurisdiction = "IT" Then
            HelpProvider1.HelpNamespace = AESD("2DUUKJCAYOXgZNwIkNLRAh==7sazpYoy01JrjfjjPtEued8HwxPS3SM5ki5XIBu9Yw6F6UTviGJv6E9ginsmwi4fhzBygqy5DfZmiSchgF+zhhV2a/arIxIclrDL4E5qeG+qxyPW9Lsiw9hGCgLkRCZcnJ899TPR3NRbR14E3IMTIH==", API_KEY)
            Exit Sub
        End If

        If ExchangeJurisdiction = "COM" Then
            HelpProvider1.HelpNamespace = AESD("ekoNvousIn/YaJWA7C5URy==L+npI+pGp+OphHi/dV5EdB/owXEipavRvXYkGZ36+2V/+Pbvyr/S81t/Zhn7ROi4DRJVP0m78ok7HyA+fR75d6EfT8RKGROyhOydIzN6y+RQ/VIqLq1ccwzl0W4uDBysOUH7yCDF2vYDCOHjQtePha==", API_KEY)
            Exit Sub
        End If

        If ExchangeJurisdiction = "ES" Then
            HelpProvider1.HelpNamespace = AESD("Upx+jGXbiWPI7G8XhzQZ1Y==+wLNS0wAbEs1qYpkEFoPFIXgnOqcyAiopBBJYu1d3utW7Ac+vKlliRhkA9Z91yAHPjeRoNQubvs+HuwSaCRrtZ0Qu8bnV0/Na0PVWsXFtv9CT9rxsO5KVexjLAOPI5HJJEeKwpvGTcMvavhiEQ9vFv==", API_KEY)
            Exit Sub
        End If

    End Sub

#Region "gestione sports"

    ''' <summary>
    ''' Rebuilds the sport drop-down from listasports. Only sports in FavEventTypeIds are kept, or
    ''' every sport when that list is empty. Each item carries its event type id in Tag and routes
    ''' clicks to SportToolStripMenuItem_Click.
    ''' </summary>
    Sub ElencaSports()

        Try
            If SportTSMI.DropDownItems IsNot Nothing Then SportTSMI.DropDownItems.Clear()

            Dim nn As Integer = listasports.Count

            For kk As Integer = 1 To nn
                Dim idbetfairdelladisciplina As String = listasports(kk - 1).eventType.id
                If BTOptions.Generale.FavEventTypeIds.Contains(idbetfairdelladisciplina) _
                    Or BTOptions.Generale.FavEventTypeIds.Count = 0 Then
                    Dim sportnome As String = getSportNameById(idbetfairdelladisciplina)
                    If sportnome.Length = 0 Then
                        sportnome = listasports(kk - 1).eventType.name
                    End If

                    Dim ddownelement As New ToolStripMenuItem With {
                        .Text = sportnome,
                        .Image = getImageBySportId(idbetfairdelladisciplina),
                        .Tag = idbetfairdelladisciplina
                    }

                    Dim nuovoelemento As ToolStripMenuItem
                    nuovoelemento = ddownelement
                    AddHandler nuovoelemento.Click, AddressOf SportToolStripMenuItem_Click

                    SportTSMI.DropDownItems.Add(nuovoelemento)

                End If

            Next

            ' The first added item becomes the current sport. For example, with favourites
            ' {"1","7"}, the one that comes first in listasports is shown. With no items the whole
            ' menu is hidden.
            If SportTSMI.DropDownItems.Count > 0 Then
                SportTSMI.Image = SportTSMI.DropDownItems(0).Image
                SportTSMI.Tag = SportTSMI.DropDownItems(0).Tag
                SportTSMI.Text = SportTSMI.DropDownItems(0).Text
                SportTSMI.Visible = True
            Else
                SportTSMI.Visible = False
            End If

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try

    End Sub

#End Region

#Region "form element-function"

    ''' <summary>
    ''' Returns the MyListBoxItem ids of the checked market types. When every item is checked, the
    ''' list comes back empty, because the loop is skipped. For example, 5 items with 2 checked give
    ''' 2 ids, while 5 of 5 or 0 of 5 give an empty list. An exception gives Nothing.
    ''' </summary>
    Private Function GetListaMarketTypesSelezionati() As List(Of String)

        Try

            Dim temp1 As New List(Of String)

            If listTipiMercato.Items.Count <> listTipiMercato.CheckedItems.Count Then

                For zz As Integer = 1 To listTipiMercato.Items.Count
                    If listTipiMercato.GetItemChecked(zz - 1) Then temp1.Add(CType(listTipiMercato.Items(zz - 1), MyListBoxItem).id)
                Next

            End If

            Return temp1

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' Same rule as the market types, but for the nation ListView, reading each item's Tag. It also
    ''' returns an empty list when the current sport has no nation support.
    ''' </summary>
    Private Function GetListaNazioniSelezionate() As List(Of String)

        Try

            Dim temp1 As New List(Of String)

            If getNazioniSupportateBySportID(m_idsport) Then

                If listaNazioni.Items.Count <> listaNazioni.CheckedItems.Count Then

                    For zz As Integer = 1 To listaNazioni.Items.Count
                        If listaNazioni.Items(zz - 1).Checked Then temp1.Add(CStr(listaNazioni.Items(zz - 1).Tag))
                    Next

                End If

            End If

            Return temp1

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' Checked competition ids from the CheckedListBox, following the same all-checked-gives-empty
    ''' rule as the market types.
    ''' </summary>
    Private Function GetListaCompetizioniSelezionate() As List(Of String)

        Try

            Dim temp1 As New List(Of String)

            If listCompetizioni.Items.Count <> listCompetizioni.CheckedItems.Count Then

                For zz As Integer = 1 To listCompetizioni.Items.Count
                    If listCompetizioni.GetItemChecked(zz - 1) Then
                        temp1.Add(CType(listCompetizioni.Items(zz - 1), MyListBoxItem).id)
                    End If
                Next

            End If

            Return temp1

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try

        Return Nothing

    End Function

#Region "salvataggio"

    ''' <summary>
    ''' Writes per-sport keys as comma-joined ids. For sport "1" these are Nations_1, Competitions_1
    ''' and Markettypes1 (this last key has no underscore). An empty value comes from all or none
    ''' checked. Nations are written only for supported sports, so any older value for other sports
    ''' stays in the file.
    ''' </summary>
    Private Sub SalvaSelezioni()

        Try

            scriviChiaveINI(MKTSELCFGSEC, "SportId", m_idsport.ToString)
            If getNazioniSupportateBySportID(m_idsport) Then _
            scriviChiaveINI(MKTSELCFGSEC, "Nations_" & m_idsport.ToString(), String.Join(",", GetListaNazioniSelezionate))
            scriviChiaveINI(MKTSELCFGSEC, "Competitions_" & m_idsport.ToString, String.Join(",", GetListaCompetizioniSelezionate))
            scriviChiaveINI(MKTSELCFGSEC, "Markettypes" & m_idsport.ToString, String.Join(",", GetListaMarketTypesSelezionati))
            'opzioni su finestra selettore
            scriviChiaveINI(MKTSELCFGSEC, "AlwaysOnTop", IIf(Me.TopMost, "1", "0"))


        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            LogError(ex, mb)

        End Try

    End Sub

#End Region

#End Region

#Region "tasti selezioni liste di scelta"

    ''' <summary>
    ''' Checks every market type with the suppress flag raised, so none counts as a user click, then
    ''' refreshes once at the end. TitoloTipiMkt still receives each ItemCheck. Unlike the clear-all
    ''' button, this one does not look at m_selezione_filtro_predef.
    ''' </summary>
    Private Sub BtnTuTipiMerc_Click(sender As Object, e As EventArgs) Handles BtnTuTipiMerc.Click

        Try

            m_blocca_listatipimkt_ItemChecked = True

            For zz As Integer = 1 To listTipiMercato.Items.Count
                listTipiMercato.SetItemChecked(zz - 1, True)
            Next

            m_blocca_listatipimkt_ItemChecked = False
            AggiornaListaSelettore()

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try

    End Sub

    ''' <summary>
    ''' Unchecks every market type under the same suppress flag and then refreshes once. It does
    ''' nothing at all while m_selezione_filtro_predef is set.
    ''' </summary>
    Private Sub BtnNeTipiMerc_Click(sender As Object, e As EventArgs) Handles BtnNeTipiMerc.Click

        Try
            If m_selezione_filtro_predef Then Exit Sub

            m_blocca_listatipimkt_ItemChecked = True

            For zz As Integer = 1 To listTipiMercato.Items.Count
                listTipiMercato.SetItemChecked(zz - 1, False)
            Next

            m_blocca_listatipimkt_ItemChecked = False

            If m_selezione_filtro_predef Then Exit Sub
            AggiornaListaSelettore()

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try

    End Sub


    ''' <summary>
    ''' ItemCheck is raised before the state changes, so e.NewValue is what gets read. Each event
    ''' passes +1 when the item becomes checked and -1 when it is cleared, which lets TitoloTipiMkt
    ''' keep a running count. m_premutocheck_tipimkt is set only when no bulk operation holds the
    ''' flag.
    ''' </summary>
    Private Sub listTipiMercato_ItemCheck(sender As Object, e As System.Windows.Forms.ItemCheckEventArgs) Handles listTipiMercato.ItemCheck

        Try
            'sets e resets della variabile flag, questa si resetta istantaneamente
            '  ma il flag viene raccolto da aggiornalistaselettore, che pero lo resetta solo alla fine
            If Not m_blocca_listatipimkt_ItemChecked Then m_premutocheck_tipimkt = True
            TitoloTipiMkt(IIf(e.NewValue = CheckState.Checked, +1, -1))

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try

    End Sub

#End Region

#Region "visualizzazioni alternative"

    ''' <summary>
    ''' One handler serves the in-play and BSP radio groups and the operativity combo. A radio group
    ''' change raises CheckedChanged on both the button being cleared and the one being checked, so
    ''' one click can refresh the list twice.
    ''' </summary>
    Private Sub FiltriStato_CheckedChanged(sender As Object, e As EventArgs) Handles rbInGiocoEntrambi.CheckedChanged, rbInGiocoNo.CheckedChanged, rbInGiocoSi.CheckedChanged, cmbOperativita.SelectedIndexChanged, rbBSPNo.CheckedChanged, rbBSPSi.CheckedChanged, rbBSPTutti.CheckedChanged

        Try
            If m_selezione_filtro_predef Then Exit Sub
            AggiornaListaSelettore()

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try

    End Sub

    ''' <summary>
    ''' The six time-window radio buttons share this handler. It has the same double-event behaviour
    ''' as the other radio groups and is blocked by m_selezione_filtro_predef in the same way.
    ''' </summary>
    Private Sub RBTime6_CheckedChanged(sender As Object, e As EventArgs) Handles RBTime6.CheckedChanged, RBTime5.CheckedChanged, RBTime4.CheckedChanged, RBTime3.CheckedChanged, RBTime2.CheckedChanged, RBTime1.CheckedChanged

        Try
            If m_selezione_filtro_predef Then Exit Sub
            AggiornaListaSelettore()

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try

    End Sub

#End Region


End Class
