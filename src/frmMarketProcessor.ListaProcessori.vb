Imports System.IO

Partial Public Class frmMarketProcessor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' MyBase.OnLoad raises the Load event, so frmMarketProcessor_Load has already read and listed
    ''' the processors before the ToolStrip gets its renderer.
    ''' </summary>
    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        'STERILIZZA IL RENDERER TOOSTRIP, solo lo strettamente necessario!!
        ToolStrip1.Renderer = New clBTRender()
    End Sub

    ''' <summary>
    ''' Handles LogAggiunto for every processor loaded in LeggiListaProcessori. It shows an entry
    ''' only when the raising processor is the one currently selected, so other processors' logs
    ''' never reach lvLog. It takes the last element of listalog as the new entry. A sender of
    ''' another type or an empty log list throws and lands in the Catch, which writes nothing.
    ''' </summary>
    Public Sub EventoAggiuntoLog(ByRef oggetto As Object)
        Try

            If DirectCast(oggetto, clMKTProcessor).id = IDProcessoreAttuale Then

                Dim lstelmt As clMKTProcLogElement = DirectCast(oggetto, clMKTProcessor).listalog.Last

                Dim itm As ListViewItem = lvLog.Items.Add(lstelmt.dataora.ToString(BTDATEFORMAT))
                ' Turning off the item style lets each subitem keep its own colours when the
                ' custom DrawSubItem handler paints the row.
                itm.UseItemStyleForSubItems = False
                itm.SubItems.Add(lstelmt.descrizione)

                ' In the dark theme the list view is repainted past its header after each append.
                If GLOB_ISTEMASCURO Then
                    forzaRidisegnoOltreHeader(lvLog)
                End If
            End If

        Catch ex As Exception
            Dim msg As String = System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.FullName &
                "." & System.Reflection.MethodBase.GetCurrentMethod().Name & "(" &
                String.Join(",", System.Reflection.MethodBase.GetCurrentMethod().GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray()) & ")"
        End Try
    End Sub

    ''' <summary>
    ''' Builds the form's controls and fills them. bloccaagg stays True from here to the end, so
    ''' control changes made during setup happen while it is raised. The processor list starts empty
    ''' here and is replaced from disk in the Load handler.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        GLOB_listaProcessori = New List(Of clMKTProcessor)

        NumericUpDown1.Value = 5
        cmbDurataInrRif.SelectedIndex = 0
        bloccaagg = True
        Dim items As List(Of ElementoComboConTag) = New Global.System.Collections.Generic.List(Of ElementoComboConTag)
        With items
            ' Index 0 is a placeholder with an empty tag, and it is the item selected below.
            .Add(New ElementoComboConTag("<" & My.Resources.RisorseBT.Selezionare & ">", ""))

            ' The loop is 1-based, so i - 1 reads listasports from its first element to its last.
            For i As Integer = 1 To listasports.Count
                Dim id As String = listasports(i - 1).eventType.id
                .Add(New ElementoComboConTag(getSportNameById(id), id))
            Next

        End With
        With CmbTipoEvento
            .DataSource = items
            .DisplayMember = "Description"
            .ValueMember = "idSelezione"
            .SelectedIndex = 0
        End With

        'Popolo l'elenco dei tipi di mercato
        For Each tps As String In [Enum].GetNames(GetType(STRTG_tipoMercato)).OrderBy(Function(x) x.ToString())
            If Not tps = "NONSELEZIONATO" Then chkListTipi.Items.Add(tps)
        Next
        'Tichetto tutte le voci di CheckListBox
        bloccachklist = True
        For idx As Integer = 0 To chkListTipi.Items.Count - 1
            chkListTipi.SetItemChecked(idx, True)
        Next
        bloccachklist = False
        ' This reads listasports(0) outside any Try, so the constructor throws if the sports list
        ' is empty.
        Call AggiornaListaFiltriPredef(listasports(0).eventType.id)

        TSB_Monitor.Image = My.Resources.RisorseBT._16_monitor
        TSB_FiltroMercati.Image = frmMain.TSMI_MarketsFilter.Image

        ' Dark mode switches the title bar, recolours the controls, inverts the topmost icon and
        ' hides the grid lines of both list views.
        If GLOB_ISTEMASCURO Then
            UseImmersiveDarkMode(Me.Handle, True)
            ApplicaSchemaColori(Me, Me.Controls)
            TS_Ontop.Image = InvertImageColors(My.Resources.RisorseBT._16_topmost)
            lvProcessori.GridLines = False
            lvLog.GridLines = False
        Else
            TS_Ontop.Image = My.Resources.RisorseBT._16_topmost
        End If


        ' The help namespace depends on the mode and the exchange jurisdiction. For IT or any
        ' other unmatched jurisdiction, it is left unset.
        If MODOXTRADER Then
            HelpProvider1.HelpNamespace = AESD("X1p0VasSfWPysgLHbR/nBF==SRZk4m3GlI3qx1pUSCqnVeu1OLLq6V0m5Z2ugM7ETn3dL9jemBxzNzRvPpBDi5mhLjnhjpkHg3krrzw7jZPhLG7/dLJa5vE9naZ6aub2YYhejH/cgTRb7Fv5qeU7VZhxP6Ns8cSeQf4gnPjOeQknJj==", API_KEY)
        Else
            If Not ExchangeJurisdiction = "IT" Then
                If ExchangeJurisdiction = "ES" Then
                    HelpProvider1.HelpNamespace = AESD("RGUXkcyAKgMzUCwV4MidWa==FkdYEBxegHtwAUcYoFSyryM6cNfHD1epOcR61GT1eKcQDvSq8q/3TEk9uwfJS32JSverhKdlqh+m09kjRXGRNKVs007/2fC0jYEaR5rZjWlgUu4Qr1/5wg6zfgTZWKRW+5TalGHEsWt77SPiZA17TehZ81rtO1FV51KxcqubxE1=", API_KEY)
                ElseIf ExchangeJurisdiction = "COM" Then
                    HelpProvider1.HelpNamespace = AESD("TzrlljTYRV230WhoHiBI8Z==wIB1WLo3vbHPOO52YmAIE6b7mxNWG8vgZMf3anNqtzT9qY412pEEDx0UIaurorYkommoDmzWJCupe5/WrBYj08zjYHkxKHScPW2kVyae0incXx2e3CHn3YW3jA+u8iyfgFnvAkmdSUSWFOE0V9HyZl==", API_KEY)
                End If
            End If
        End If

        'Gestione Simulazione
        With TSL_Simulazione
            .BackColor = Color.DarkOrange
            .Text = My.Resources.RisorseBT.Simul_Attivata
            ' The banner shows only when simulation is on and its details are not suppressed.
            .Visible = ModoSIMULAZIONE And Not NoSimulationDetails
        End With

        bloccaagg = False
    End Sub

    ''' <summary>
    ''' Order matters. Loading fills GLOB_listaProcessori, listing reads it, and only then does
    ''' Timer1 start. A failure in either step leaves the timer stopped.
    ''' </summary>
    Private Sub frmMarketProcessor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            LeggiListaProcessori()
            elencaProcessori()
            Timer1.Start()
        Catch ex As Exception
            Dim msg As String = System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.FullName &
                "." & System.Reflection.MethodBase.GetCurrentMethod().Name & "(" &
                String.Join(",", System.Reflection.MethodBase.GetCurrentMethod().GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray()) & ")"

        End Try
    End Sub

    ''' <summary>
    ''' A user close only hides the form, so its processors and state survive. Other close reasons,
    ''' such as application exit, let it close.
    ''' </summary>
    Private Sub frmMarketProcessor_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds lvProcessori from GLOB_listaProcessori. Each row's Tag holds the processor id so
    ''' that rows can be matched back to processors.
    ''' </summary>
    Private Sub elencaProcessori()
        Try
            lvProcessori.Items.Clear()

            Dim activecount As Integer
            For Each mp As clMKTProcessor In GLOB_listaProcessori
                Dim itm As ListViewItem = lvProcessori.Items.Add(mp.name)
                itm.UseItemStyleForSubItems = False
                ' IIf returns Object, and the cell shows ON or OFF from status.
                itm.SubItems.Add(IIf(mp.status, "ON", "OFF"))
                itm.SubItems.Add(mp.nomestrategia)
                'Tag
                itm.Tag = mp.id
                If mp.status Then activecount += 1
            Next

            TSL_Quanti.Text = String.Format(My.Resources.RisorseBT.Processors_contatore,
                                                lvProcessori.Items.Count.ToString,
                                                activecount.ToString)

            ' The main form's label text changes only when some processor is active. With zero
            ' active it is just hidden, so it keeps its old text.
            If activecount > 0 Then
                frmMain.TSSL_Processors.Text = String.Format(My.Resources.RisorseBT.Processors_Operativi, activecount.ToString)
            End If

            frmMain.TSSL_Processors.Visible = activecount > 0

            TSB_ArrestaTutti.Enabled = GLOB_listaProcessori.Count > 0

            coloraProcessorAttuale()
        Catch ex As Exception
            ScriviLogFile("Error", ex.Message & " (elencaProcessori)", "")
            Dim msg As String = System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.FullName &
                "." & System.Reflection.MethodBase.GetCurrentMethod().Name & "(" &
                String.Join(",", System.Reflection.MethodBase.GetCurrentMethod().GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray()) & ")"

        End Try

    End Sub
    ''' <summary>
    ''' The global list is replaced by an empty one first. A missing file, a zero-length file or a
    ''' failing Deserialize therefore leaves no processors, not stale ones.
    ''' </summary>
    Private Sub LeggiListaProcessori()
        Try
            Dim nomefile = GLOBAL_cartellafilescomuni & "MKTProcessors.dat"
            GLOB_listaProcessori = New List(Of clMKTProcessor)

            If File.Exists(nomefile) Then

                Dim formatter As Runtime.Serialization.Formatters.Binary.BinaryFormatter = New Runtime.Serialization.Formatters.Binary.BinaryFormatter()
                ' Type resolution during Deserialize goes through the custom binder set here.
                formatter.Binder = New BinderTipiConsentiti

                Dim stream As FileStream = New FileStream(nomefile, FileMode.Open, FileAccess.Read)

                Try
                    If stream.Length > 0 Then
                        stream.Position = 0
                        GLOB_listaProcessori = formatter.Deserialize(stream)
                    End If
                Finally
                    ' The stream is closed in Finally, so it is released even when Deserialize
                    ' throws.
                    stream.Close()
                End Try

                'decorazione processor dopo lettura (IMPORTANTISSIMA)
                'resetto lo stato dei processor (tutti spenti)
                For Each mk As clMKTProcessor In GLOB_listaProcessori
                    AddHandler mk.LogAggiunto, AddressOf EventoAggiuntoLog
                    mk.status = False
                    'se questa roba non esiste allora lo inizializzo
                    If mk.iniziotraore = 0 Then
                        mk.iniziotraore = 2
                    End If
                Next

            End If

            If GLOB_ISTEMASCURO Then
                forzaRidisegnoOltreHeader(lvProcessori)
            End If

        Catch ex As Exception
            ScriviLogFile("Error", ex.Message & " (MKTProcessors.dat)", "")
            Dim msg As String = System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.FullName &
                "." & System.Reflection.MethodBase.GetCurrentMethod().Name & "(" &
                String.Join(",", System.Reflection.MethodBase.GetCurrentMethod().GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray()) & ")"

        End Try
    End Sub

    ''' <summary>
    ''' Checks the fields in a fixed order and stops at the first failure, putting its message in
    ''' dettaglierrore. True means every check passed. With usasegnali True, the filter checks are
    ''' skipped. An exception returns False with its message.
    ''' </summary>
    Public Function VerificaCompletezza(processore As clMKTProcessor, ByRef dettaglierrore As String) As Boolean

        Try
            If processore.idSport = Nothing OrElse processore.idSport = "" Then
                dettaglierrore = My.Resources.RisorseBT.DM_Processor_Sport
                Return False
            End If

            If Not processore.usasegnali Then
                If processore.idFiltro = Nothing OrElse processore.idFiltro = "" Then
                    dettaglierrore = My.Resources.RisorseBT.DM_Filtro_Non_Specificato
                    Return False
                End If

                If ListaFiltriMercati Is Nothing Then
                    dettaglierrore = My.Resources.RisorseBT.DM_Filtro_Non_Trovato
                    Return False
                End If
                If ListaFiltriMercati.Find(Function(x) x.id = processore.idFiltro) Is Nothing Then
                    dettaglierrore = My.Resources.RisorseBT.DM_Filtro_Non_Trovato
                    Return False
                End If
            End If

            ' For these numeric fields, = Nothing compares against the default 0, so both halves
            ' of each test catch zero.
            If processore.refreshrateSeconds = Nothing OrElse processore.refreshrateSeconds = 0 Then
                dettaglierrore = My.Resources.RisorseBT.DM_Processor_RefreshRate
                Return False
            End If

            If processore.refTimeSeconds = Nothing OrElse processore.refTimeSeconds = 0 Then
                dettaglierrore = My.Resources.RisorseBT.DM_Processor_RefPeriod
                Return False
            End If

            If processore.maxmarketsinreftime = Nothing OrElse processore.maxmarketsinreftime = 0 Then
                dettaglierrore = My.Resources.RisorseBT.DM_Processor_MaxMkt
                Return False
            End If

            If processore.percorsostrategia = "" Then
                dettaglierrore = My.Resources.RisorseBT.DM_Processor_Strategia
                Return False
            End If

            ' The strategy path must point to an existing file at validation time, and an empty
            ' path was already rejected above.
            If Not File.Exists(processore.percorsostrategia) Then
                dettaglierrore = My.Resources.RisorseBT.DM_Processor_File_Strategia
                Return False
            End If

            ' This reads the form's current checklist, not a field of the processor. A
            ' signal-based processor fails when no market type is ticked.
            If processore.usasegnali And chkListTipi.CheckedItems.Count = 0 Then
                dettaglierrore = My.Resources.RisorseBT.DM_Processor_TipiMercato
                Return False
            End If

            Return True
        Catch ex As Exception
            dettaglierrore = ex.Message
            Return False
        End Try

    End Function

    ''' <summary>
    ''' FileMode.Create truncates any existing file before writing. Errors are logged, and the
    ''' stream is closed in either branch.
    ''' </summary>
    Private Sub SalvaListaProcessori()
        Dim nomefile As String = GLOBAL_cartellafilescomuni & "MKTProcessors.dat"

        Dim formatter As Runtime.Serialization.Formatters.Binary.BinaryFormatter = New Runtime.Serialization.Formatters.Binary.BinaryFormatter()

        Dim stream As FileStream = New FileStream(nomefile, FileMode.Create, FileAccess.Write)

        Try
            'Decorazione Dopo Serializz Obbligatoria!!
            For Each mk As clMKTProcessor In GLOB_listaProcessori
                ' Detaching the handler before Serialize keeps the form's log callback out of what
                ' the formatter writes. No handler is attached again in this method.
                RemoveHandler mk.LogAggiunto, AddressOf EventoAggiuntoLog
            Next
            formatter.Serialize(stream, GLOB_listaProcessori)
            stream.Close()
            stream.Dispose()
        Catch ex As Exception
            ScriviLogFile("Error", ex.Message & " (MKTProcessors.dat)", "")
            If stream IsNot Nothing Then
                stream.Close()
                stream.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Rows use default drawing, while subitems and headers of both list views go through the
    ''' shared custom painters.
    ''' </summary>
    Private Sub lvProcessori_DrawItem(sender As Object, e As DrawListViewItemEventArgs) Handles lvProcessori.DrawItem, lvLog.DrawItem
        e.DrawDefault = True
    End Sub
    Private Sub lvProcessori_DrawSubItem(sender As Object, e As DrawListViewSubItemEventArgs) Handles lvProcessori.DrawSubItem, lvLog.DrawSubItem
        lv_DrawSubItemCustom(sender, e, True, True, 0, False, False, False)
    End Sub
    Private Sub lvProcessori_DrawColumnHeader(sender As Object, e As DrawListViewColumnHeaderEventArgs) Handles lvProcessori.DrawColumnHeader, lvLog.DrawColumnHeader
        ' The column's DisplayIndex is passed, so header painting follows the columns after the
        ' user reorders them.
        BT_LV_DrawColumnHeader(sender, e, sender.Columns(e.ColumnIndex).DisplayIndex)
    End Sub


End Class
