' Builds the market selector's three filter lists (nations, competitions or venues, and market
' types) from Betfair API queries, then re-checks items from INI keys saved per sport.
' InizializzaElenchi fixes the order: nations first, then the middle list filtered by the checked
' nations, then market types filtered by both, because each later query reads the checks of the
' earlier lists. The m_blocca_* flags are raised while code sets checks and are lowered
' afterwards, including on the error paths. The menu handlers open other windows, reusing global
' form instances where they exist.
Imports SyriRen.ModApiBetfair

Partial Public Class frmSelettore
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' List entry for the checked lists: ToString supplies the visible text, and id holds the key
    ''' that saved INI selections and API filters are compared against.
    ''' </summary>
    Private Class MyListBoxItem
        Public Property descrizione As String
        Public Property id As String
        Public Overrides Function ToString() As String
            Return descrizione
        End Function
    End Class


#Region "Elementi di controllo"

    Private Sub MonitorMercatiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MonitorMercatiTSMI.Click
        Try
            frmMain.CreaFrmMonitor(True)
        Catch ex As Exception
            Dim currentMethod = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim msg As String = $"{currentMethod.ReflectedType.FullName}.{currentMethod.Name}({String.Join(",", currentMethod.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray())})"
        End Try
    End Sub

    Private Sub MercatiPreferitiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MercatiPreferitiTSMI.Click
        Try
            ' A single global frmPreferiti is created on the first click and reused afterwards, so
            ' repeated clicks only show it and bring it to the front.
            If GLOB_frmpreferiti Is Nothing Then
                GLOB_frmpreferiti = New frmPreferiti()
            End If
            GLOB_frmpreferiti.Show()
            GLOB_frmpreferiti.BringToFront()
            ' The dark-theme redraw runs only after Show, so the list already exists on screen
            ' when forzaRidisegnoOltreHeader receives it.
            If GLOB_ISTEMASCURO Then forzaRidisegnoOltreHeader(GLOB_frmpreferiti.ListPreferiti)
        Catch ex As Exception
            Dim currentMethod = System.Reflection.MethodInfo.GetCurrentMethod()
            LogError(ex, currentMethod)
            ' Errors are logged and shown in a timed message instead of escaping the click
            ' handler.
            MessaggioErroreTemporizzato(ex.Message, 300, 220, 10000, -1, -1, False)
        End Try
    End Sub

    Private Sub ProcessorsMercatiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProcessorsMercatiTSMI.Click
        Try
            ' Same reuse pattern as the favourites window: the processor form is created once and
            ' kept in a global.
            If GLOB_MKTProcessor Is Nothing Then
                GLOB_MKTProcessor = New frmMarketProcessor()
            End If
            GLOB_MKTProcessor.Show()
            GLOB_MKTProcessor.BringToFront()
        Catch ex As Exception
            Dim currentMethod = System.Reflection.MethodInfo.GetCurrentMethod()
            LogError(ex, currentMethod)
            MessaggioErroreTemporizzato(ex.Message, 300, 220, 10000, -1, -1, False)
        End Try
    End Sub

    Private Sub TabelloneMercatiTSMI_Click(sender As Object, e As EventArgs) Handles TabelloneMercatiTSMI.Click
        Try
            frmMain.InvocaFormWatchList()
        Catch ex As Exception
            Dim currentMethod = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim msg As String = $"{currentMethod.ReflectedType.FullName}.{currentMethod.Name}({String.Join(",", currentMethod.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray())})"
        End Try
    End Sub

#End Region

#Region "Finestra"

    ''' <summary>
    ''' Async Sub cannot be awaited by its caller, so every failure must be caught here; otherwise
    ''' it would surface on the UI thread unhandled.
    ''' </summary>
    Private Async Sub InizializzaElenchi()

        Try

            Dim s As String = ""

            ' Stays raised while all three lists are rebuilt and their saved checks restored. It
            ' is lowered when every step completes, or when a step fails.
            m_blocca_aggLista = True

            ' nazioni
            If getNazioniSupportateBySportID(m_idsport) Then

                ' The nation list is rebuilt and its checks restored only when
                ' getNazioniSupportateBySportID returns True; otherwise it keeps its current
                ' items.
                Await Me.CreaListaNazioni()

                ' Saved nations are one comma-separated string of item Tags under "Nations_" plus
                ' the sport id, e.g. "A,B" checks the items whose Tag is A or B.
                s = leggiChiaveINI(MKTSELCFGSEC, "Nations_" & m_idsport.ToString, "")
                Me.m_blocca_listanaz_ItemChecked = True
                If s.Length > 0 Then
                    Dim aSel As String() = Split(s, ",")
                    ' The loop runs from 1 to Count and indexes with i - 1, so an empty list skips
                    ' it entirely.
                    For i As Integer = 1 To Me.listaNazioni.Items.Count
                        If aSel.Contains(CStr(Me.listaNazioni.Items(i - 1).Tag)) Then
                            Me.listaNazioni.Items(i - 1).Checked = True
                        End If
                    Next
                End If
                Me.m_blocca_listanaz_ItemChecked = False

            End If

            ' venues o competizioni
            If m_idsport = "7" Or m_idsport = "4339" Then
                ' For sports "7" and "4339" the middle list is filled with venues instead of
                ' competitions. Both fill listCompetizioni, so the restore below works for either.
                Await Me.CreaListaVenues(False)
            Else
                Await Me.CreaListaCompetizioni(False)
            End If

            ' Venues and competitions share the "Competitions_" key and are matched on
            ' MyListBoxItem.id, which for venues is the venue name.
            s = leggiChiaveINI(MKTSELCFGSEC, "Competitions_" & m_idsport.ToString, "")
            Me.m_blocca_listacomp_ItemChecked = True
            If s.Length > 0 Then
                Dim aSel As String() = Split(s, ",")
                For i As Integer = 1 To Me.listCompetizioni.Items.Count
                    If aSel.Contains(CType(Me.listCompetizioni.Items(i - 1), MyListBoxItem).id) Then
                        Me.listCompetizioni.SetItemChecked(i - 1, True)
                    End If
                Next
            End If
            Me.m_blocca_listacomp_ItemChecked = False

            ' tipi mercato
            Await Me.CreaListatipimercati(False)

            Me.m_blocca_listatipimkt_ItemChecked = True
            ' This key is "Markettypes" joined directly to the sport id, with no separator.
            s = leggiChiaveINI(MKTSELCFGSEC, "Markettypes" & m_idsport.ToString, "")
            If s.Length > 0 Then
                Dim aSel As String() = Split(s, ",")
                For i As Integer = 1 To Me.listTipiMercato.Items.Count
                    If aSel.Contains(CType(Me.listTipiMercato.Items(i - 1), MyListBoxItem).id) Then
                        Me.listTipiMercato.SetItemChecked(i - 1, True)
                    End If
                Next
            End If
            Me.m_blocca_listatipimkt_ItemChecked = False

            ' Lowered only after all three lists are built and restored, so it covers the whole
            ' chain of awaits.
            m_blocca_aggLista = False

        Catch ex As Exception
            Dim currentMethod = System.Reflection.MethodInfo.GetCurrentMethod()
            ' Every flag is reset here so none stays raised after a failed step.
            Me.m_blocca_listanaz_ItemChecked = False
            Me.m_blocca_listacomp_ItemChecked = False
            Me.m_blocca_listatipimkt_ItemChecked = False
            m_blocca_aggLista = False
            LogError(ex, currentMethod)
        End Try

    End Sub

    Private Async Function CreaListatipimercati(mantieniselezioniprec As Boolean) As Task

        Dim inAggiornamento As Boolean = False
        Try

            ' Current checks are read before Items.Clear discards them. They are reapplied only
            ' when mantieniselezioniprec is True.
            Dim iMercatiSelezionati As List(Of String) = GetListaMarketTypesSelezionati()

            ' The query is filtered by the nations and competitions checked at this moment, which
            ' is why InizializzaElenchi builds this list last.
            Dim ltypes As listMarketTypes_Root = Await ModApiBetfair.ListMarketTypes(m_idsport, GetListaNazioniSelezionate(), GetListaCompetizioniSelezionate())

            Dim sTipoMkt As String
            ' On a Nothing response the list keeps its old items, but TitoloTipiMkt(0) still runs.
            If Not ltypes Is Nothing Then
                listTipiMercato.BeginUpdate()
                ' inAggiornamento records that BeginUpdate has run, so the catch calls EndUpdate
                ' only when a matching BeginUpdate exists.
                inAggiornamento = True
                listTipiMercato.Items.Clear()
                m_blocca_listatipimkt_ItemChecked = True
                If Not ltypes.result Is Nothing Then
                    For Each c As MarketTypeResult In ltypes.result
                        ' RadioButton1 chooses between the translated name and the raw code for
                        ' display. id is always the raw code, so saved checks match in either
                        ' mode.
                        If RadioButton1.Checked = True Then
                            sTipoMkt = ModApiBetfair.TraduciMarketType(c.marketType)
                        Else
                            sTipoMkt = c.marketType
                        End If
                        ' The text is name plus count, e.g. a type with marketCount 12 reads "name
                        ' (12)". The second argument is the starting check state.
                        listTipiMercato.Items.Add(New MyListBoxItem With {.descrizione = String.Concat(sTipoMkt, " (", c.marketCount.ToString(), ")"), .id = c.marketType}, mantieniselezioniprec And iMercatiSelezionati.Contains(c.marketType))
                    Next
                End If
                m_blocca_listatipimkt_ItemChecked = False
                listTipiMercato.EndUpdate()
                inAggiornamento = False
            End If

            TitoloTipiMkt(0)

        Catch ex As Exception
            Dim currentMethod = System.Reflection.MethodInfo.GetCurrentMethod()
            If inAggiornamento Then
                m_blocca_listatipimkt_ItemChecked = False
                listTipiMercato.EndUpdate()
            End If
            LogError(ex, currentMethod)
        End Try
    End Function

    Private Async Function CreaListaVenues(mantieniselezioniprec As Boolean) As Task

        Dim inAggiornamento As Boolean = False
        Try

            ' Checked nations are converted into the string form that listVenues takes. The empty
            ' string and Date.MinValue fill its remaining filter arguments.
            Dim snaz = GetStringaVirgoletteFromList(GetListaNazioniSelezionate())
            ' Competition checks are captured before the clear so they can be matched against
            ' venue names when mantieniselezioniprec is True.
            Dim scomp As List(Of String) = GetListaCompetizioniSelezionate()

            Dim lvenue As listVenuesResult = Await listVenues(m_idsport, snaz, "", Date.MinValue, Date.MinValue)
            If Not lvenue Is Nothing Then

                listCompetizioni.BeginUpdate()
                inAggiornamento = True

                Me.listCompetizioni.Items.Clear()

                If Not lvenue.result Is Nothing Then
                    For Each c As VenueResult In lvenue.result
                        Me.listCompetizioni.Items.Add(New MyListBoxItem With {.descrizione = String.Concat(c.venue, " (", c.marketCount.ToString(), ")"), .id = c.venue}, mantieniselezioniprec And scomp.Contains(c.venue))
                    Next
                End If

                listCompetizioni.EndUpdate()
                inAggiornamento = False

            End If

        Catch ex As Exception
            Dim currentMethod = System.Reflection.MethodInfo.GetCurrentMethod()
            ' EndUpdate runs only when the matching BeginUpdate was reached.
            If inAggiornamento Then listCompetizioni.EndUpdate()
            LogError(ex, currentMethod)
        End Try
    End Function

#End Region

End Class
