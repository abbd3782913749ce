Imports System.Threading
Imports Betfair.ESAClient.Protocol
Imports Betfair.ESASwagger.Model
Imports SyriRen.modMercato
Imports SyriRen.modOpzioni
Imports ScottPlot.Plottable

''' <summary>
''' Module-level state for trading signals: the shared manager instance, the two reserved source ids
''' that mark hand-made and file-imported signals, the timestamp that paces the periodic existence
''' check, and the CSV field splitter that the manager's import routine relies on.
''' </summary>
Public Module modSegnali
    Public GLOB_GestoreSegnali As clGestoreSegnali
    ''' <summary>
    ''' Reserved source id. AggiornaSegnaliDaFontiEValida never reloads a source with this id, and
    ''' LeggiFontiESegnali uses it to decide which stored signals take their matching method from
    ''' their source.
    ''' </summary>
    Public Const IDFONTEIMPORTATI As String = "-1"
    ''' <summary>
    ''' Reserved source id given to every signal built through CreaSegnale or duplicated in
    ''' EditaSegnale, so these signals can be told apart from ones loaded from a URL or file.
    ''' </summary>
    Public Const IDFONTECREATI As String = "-2"
    Public prenota_Agg_bet_segnali As Boolean
    ''' <summary>
    ''' Starts at Date.MinValue, so the difference to Now in m_timerTick is far above the interval
    ''' on the first tick and the existence check runs immediately after start-up.
    ''' </summary>
    Private ULTIMAVERESIST As Date = Date.MinValue
    ''' <summary>
    ''' m_timerTick compares with a strict greater-than, so a new check starts on the first tick
    ''' after more than 10 whole minutes have passed since the previous one started.
    ''' </summary>
    Private Const INTERVALLOMINVERIFICAESIST As Integer = 10 'minimo intervallo di verifica esistenza segnali (minuti)
    ''' <summary>
    ''' Splits one CSV line into trimmed fields using a small state machine on inQuotes: quotes open
    ''' and close quoted text and are not kept, commas inside quotes are data, and a doubled quote
    ''' inside quotes becomes one literal quote. Example: x, "a ""b"",c" ,y gives x, then a "b",c,
    ''' then y.
    ''' </summary>
    Private Function SplitCsvLine(line As String) As String()
        Try
            Dim result As New List(Of String)
            Dim currentField As New System.Text.StringBuilder
            Dim inQuotes = False

            Dim i As Integer = 0
            ' A null line yields an empty array rather than a single empty field.
            If line Is Nothing Then Return {}

            While i < line.Length
                Select Case line(i)
                    Case """"c
                        ' Inside quotes, a quote is either the first half of an escaped pair or
                        ' the closing quote; the lookahead tells them apart.
                        If inQuotes Then
                            ' Check if the next character is also a double quote (escaped quote)
                            If i + 1 < line.Length AndAlso line(i + 1) = """"c Then
                                currentField.Append(""""c)
                                ' Skips the second quote of the pair so it is not read again as a
                                ' closing quote.
                                i += 1
                            Else
                                inQuotes = False
                            End If
                        Else
                            ' A quote always switches to quoted mode, even in the middle of
                            ' unquoted text, so ab"c,d" is read as the single field abc,d.
                            inQuotes = True
                        End If
                    Case ","c
                        If inQuotes Then
                            currentField.Append(","c)
                        Else
                            ' Only an unquoted comma ends a field; the builder is cleared so the
                            ' next field starts empty.
                            result.Add(currentField.ToString)
                            currentField.Clear()
                        End If
                    Case Else
                        currentField.Append(line(i))
                End Select
                i += 1
            End While

            ' The final field is always added, so "a," gives two fields ("a" and an empty one) and
            ' an empty line gives one empty field; ImportaDaRigheCSV skips blank lines before
            ' calling here.
            result.Add(currentField.ToString) ' Add the last field

            ' Trim whitescapes from each field
            For n = 0 To result.Count - 1
                result(n) = result(n).Trim()
            Next

            Return result.ToArray
        Catch ex As Exception
            Dim metodo = Reflection.MethodBase.GetCurrentMethod()
            Dim firma = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Function

    ''' <summary>
    ''' Persisted with BinaryFormatter to tipssources.dat by SalvaFontiESegnali and read back in
    ''' LeggiFontiESegnali, so field names and types form part of that file's format.
    ''' </summary>
    <Serializable>
    Public Class cl_Segnali_Fonte
        ''' <summary>
        ''' A new id is taken at construction; signals imported from this source copy it into
        ''' cl_Segnale.sourceid, which is how pruning and reloading find a source's signals.
        ''' </summary>
        Public id As String = modMain.staccaID 'se -1 = importati da file
        Public nomeservizio As String 'nome del servizio
        ''' <summary>
        ''' editFonte keeps url and nomefile mutually exclusive by clearing the other one;
        ''' AggiornaSegnaliDaFonte checks url first.
        ''' </summary>
        Public url As String
        Public nomefile As String
        ''' <summary>
        ''' Together with aggautodeltat and lastupdate, this drives AggiornaFontiTimer1sec: an
        ''' enabled source is reloaded once the seconds since lastupdate reach aggautodeltat, so a
        ''' zero interval reloads it on every one-second tick.
        ''' </summary>
        Public aggautoattivo As Boolean
        ''' <summary>
        ''' editFonte stores only hours, minutes and seconds from a time picker, so the interval
        ''' ranges from 0 to 23:59:59.
        ''' </summary>
        Public aggautodeltat As TimeSpan
        ''' <summary>
        ''' Without an initializer this is Date.MinValue, so a newly enabled source is loaded on the
        ''' first timer tick.
        ''' </summary>
        Public lastupdate As Date
        ''' <summary>
        ''' When True, ValidaListasegnali removes this source's signals that are not valid or whose
        ''' start time is more than 8 hours in the past.
        ''' </summary>
        Public validonly As Boolean = True 'Solo eventi validi
        ''' <summary>
        ''' Copied into every signal imported from this source. editFonte maps it to and from the
        ''' combo index directly, so the enum values must stay equal to the combo positions.
        ''' </summary>
        Public metodoriconosc As SEGNALI_Riconoscimento
        ''' <summary>
        ''' One of en, it or es. LeggiFontiESegnali sets it to en when a stored source has no value.
        ''' </summary>
        Public linguariconosc As String = "en"
        Public visualizzasegnali As Boolean
    End Class

    ''' <summary>
    ''' The two ways ValidaListasegnali matches a signal to a live market: by market id and
    ''' selection id, or by event name, market type and selection name in a chosen language. The
    ''' numeric values are persisted and used as combo indexes.
    ''' </summary>
    Public Enum SEGNALI_Riconoscimento
        idmkt_idsel = 0
        eventname_mkttype_selname = 1
    End Enum


    ''' <summary>
    ''' Persisted with BinaryFormatter to tipslist.dat. Fields are filled from CSV columns, dialogs
    ''' or the market catalogue, and the validation flags below decide whether a signal is counted,
    ''' kept or deleted.
    ''' </summary>
    <Serializable>
    Public Class cl_Segnale
        ''' <summary>
        ''' Unique per instance; EditaSegnale and ValidaListasegnali(idspecifico) look signals up by
        ''' it, and the name-based duplicate test uses it to exclude the signal itself.
        ''' </summary>
        Public id As String = modMain.staccaID
        Public sourceid As String = ""
        Public sourcename As String = "" 'URL o nome fonte
        Public eventTypeId As String = "" 'inserito dopo
        Public provider As String = "" 'message provider
        ''' <summary>
        ''' With marketID, handicap, provider and betType, this forms the duplicate key used by
        ''' CreaSegnale, EditaSegnale, the id-based import and the name-based validation.
        ''' </summary>
        Public selectionID As Long = 0
        Public handicap As Decimal = 0
        ''' <summary>
        ''' Empty for name-matched signals until ValidaListasegnali finds the market, then set from
        ''' the catalogue.
        ''' </summary>
        Public marketID As String = "" 'inizialmente vuoto perchè non riconosciuto
        Public selectionName As String = "" 'nome selezione
        Public marketName As String = "" 'nome mercato
        Public marketType As String = ""
        ''' <summary>
        ''' Normalised to BACK or LAY; any other value, including the empty string import writes for
        ''' unknown words, is skipped by both validation passes, so such a signal never becomes
        ''' valid.
        ''' </summary>
        Public betType As String = "" 'punta o banca
        ''' <summary>
        ''' Set True only by ValidaListasegnali when both the market and the runner are found. The
        ''' counters, the existence check and auto-monitoring consider valid signals only.
        ''' </summary>
        Public valido As Boolean 'se non validò = false
        ''' <summary>
        ''' When True, both validation passes skip the signal. It is set when the runner is missing
        ''' or a name match fails, and cleared by an edit or three minutes after the market closes.
        ''' </summary>
        Public nonrivalidare As Boolean = False
        ''' <summary>
        ''' Signals with this flag are removed near the end of ValidaListasegnali. It is set when
        ''' the market id is absent from a non-empty loaded catalogue, or when a name match lands on
        ''' a key another signal already holds.
        ''' </summary>
        Public dacancellare As Boolean 'Dato auto da cancellare
        ''' <summary>
        ''' Left at the Date default until NotificaChiusuraMercato stamps it. ValidaListasegnali
        ''' treats the default as "not closed".
        ''' </summary>
        Public marketcloseddate As Date = Nothing 'è popolato quando il mercato si chiude
        Public eventName As String = ""
        Public eventId As String = ""
        Public starttime As Date
        ''' <summary>
        ''' The -1 default and the 0 that dialogs store when a box is unchecked both read as unset:
        ''' EditaSegnale shows a price only when it is above 0, and import keeps -1 unless the value
        ''' is in the range (1, 1000].
        ''' </summary>
        Public Price As Decimal = -1  'Se <= 1 = non impostato
        Public minPrice As Decimal = -1
        Public maxPrice As Decimal = -1
        ''' <summary>
        ''' Import accepts any value above 0, but EditaSegnale loads it into the dialog only when it
        ''' is in the range (0, 500].
        ''' </summary>
        Public points As Decimal = -1
        ''' <summary>
        ''' Shown read-only in the edit dialog together with strategyname and lastBetDateTime; all
        ''' three are reset when the dialog's bet id box is empty.
        ''' </summary>
        Public betID As String = "" 'id ordine
        Public strategyname As String = "" 'nome strategia dell'ultima bet su BT
        ''' <summary>
        ''' Date.MinValue means no bet has been recorded; EditaSegnale then shows an empty date.
        ''' </summary>
        Public lastBetDateTime As Date = Date.MinValue
        ''' <summary>
        ''' Set to the creation time when a signal is built in code.
        ''' </summary>
        Public creationDateTime As Date = Now()
        Public metodoriconosc As SEGNALI_Riconoscimento
        Public linguariconosc As String = "en"
        ''' <summary>
        ''' Event country code when the catalogue has one; otherwise a key from
        ''' GetImageKeyFromCompetition for the competition name; otherwise empty.
        ''' </summary>
        Public flagkey As String = ""
    End Class

    ''' <summary>
    ''' Owns the source and signal lists. The constructor loads both from disk and starts a
    ''' one-second timer that refreshes auto-update sources and periodically drops vanished markets.
    ''' Dialogs and imports add signals and then call ValidaListasegnali, and Dispose stops the
    ''' timer and writes both lists back.
    ''' </summary>
    Public Class clGestoreSegnali
        Implements IDisposable

        ''' <summary>
        ''' A Windows Forms timer raises Tick on the UI thread. The async handlers interleave only
        ''' at their Await points, so the lists can change between an Await and the code after it.
        ''' </summary>
        Private m_timer As Windows.Forms.Timer
        Private m_Fonti As List(Of cl_Segnali_Fonte)
        Private m_listasegnali As List(Of cl_Segnale)
        Private disposedValue As Boolean

        ''' <summary>
        ''' Returns the live list itself, so callers that add or remove items change the manager's
        ''' state directly.
        ''' </summary>
        Public Function getListaSegnali() As List(Of cl_Segnale)
            Return m_listasegnali
        End Function

        ''' <summary>
        ''' Returns the live source list, not a snapshot.
        ''' </summary>
        Public Function getListaFonti() As List(Of cl_Segnali_Fonte)
            Return m_Fonti
        End Function

        ''' <summary>
        ''' Lists are created before LeggiFontiESegnali, which replaces them from disk. It contains
        ''' no Await, so it finishes before the timer is created and the first tick sees the loaded
        ''' data.
        ''' </summary>
        Public Sub New()
            m_listasegnali = New List(Of cl_Segnale)
            m_Fonti = New List(Of cl_Segnali_Fonte)
            LeggiFontiESegnali()
            m_timer = New Windows.Forms.Timer With {
                .Interval = 1000
            }
            AddHandler m_timer.Tick, AddressOf m_timerTick
            m_timer.Start()
        End Sub

        ''' <summary>
        ''' Removes by reference; cl_Segnale does not override Equals, so the exact instance from
        ''' the list must be passed.
        ''' </summary>
        Public Sub removeSegnale(ByRef sig As cl_Segnale)
            m_listasegnali.Remove(sig)
        End Sub

        ''' <summary>
        ''' Opens the signal dialog prefilled from a market catalogue entry, with event and market
        ''' fields locked and one combo entry per runner. On OK it builds a signal with source
        ''' IDFONTECREATI and id-based matching, rejects duplicates with a warning, and otherwise
        ''' adds it and validates only that signal.
        ''' </summary>
        Public Sub CreaSegnale(ByRef btMarketcatalogue As MarketCatalogue, ByRef frmchiamante As Form)
            Try
                Dim f As New frmSegnaleEdit
                f.modoadd = True
                f.txtProvider.Text = GLOB_APPNAME
                f.txtEventId.Text = btMarketcatalogue.event.id
                f.txtEventId.ReadOnly = True
                f.txtEventId.BorderStyle = BorderStyle.None
                f.txtEventName.Text = btMarketcatalogue.event.name
                f.txtEventName.ReadOnly = True
                f.txtEventName.BorderStyle = BorderStyle.None
                f.txtMarketId.Text = btMarketcatalogue.marketId
                f.txtMarketId.ReadOnly = True
                f.txtMarketId.BorderStyle = BorderStyle.None
                f.txtMarketName.Text = btMarketcatalogue.marketName
                f.txtMarketName.ReadOnly = True
                f.txtMarketName.BorderStyle = BorderStyle.None
                f.txtMarketType.Text = btMarketcatalogue.description.marketType
                f.txtMarketType.ReadOnly = True
                f.txtMarketType.BorderStyle = BorderStyle.None
                f.txtSelectionId.ReadOnly = True
                f.NUD_Handicap.Enabled = False
                f.txtSelectionId.BorderStyle = BorderStyle.None
                f.txtSelectionName.ReadOnly = True
                f.txtSelectionName.BorderStyle = BorderStyle.None
                ' The placeholder takes combo index 0, so runner n appears at index n while
                ' idselezioni and handicapselezioni hold it at n-1; the dialog must subtract one
                ' when mapping the selection.
                f.CmbSelezione.Items.Add("<" + My.Resources.RisorseBT.Selezionare + ">")

                For n = 1 To btMarketcatalogue.runners.Count
                    ' In handicap markets the same runner name can appear with several handicaps,
                    ' so the handicap is appended to the label to keep the entries distinct.
                    If btMarketcatalogue.description.marketType = "HANDICAP" Or btMarketcatalogue.description.marketType = "ASIAN_HANDICAP" Then
                        f.CmbSelezione.Items.Add(btMarketcatalogue.runners(n - 1).runnerName + " " + btMarketcatalogue.runners(n - 1).handicap.ToString)
                    Else
                        f.CmbSelezione.Items.Add(btMarketcatalogue.runners(n - 1).runnerName)
                    End If
                    f.idselezioni.Add(btMarketcatalogue.runners(n - 1).selectionId)
                    f.handicapselezioni.Add(btMarketcatalogue.runners(n - 1).handicap)
                Next

                f.CmbSelezione.SelectedIndex = 0
                f.lblStartTime.Text = btMarketcatalogue.marketStartTime.ToString("dd/MM/yyyy HH:mm")

                ' Preselects the recognition language from the application language: en → 0, it →
                ' 1, es → 2, and anything else falls back to 0.
                Select Case BTOptions.Generale.language.ToLower
                    Case "en" : f.CmbLingua.SelectedIndex = 0
                    Case "it" : f.CmbLingua.SelectedIndex = 1
                    Case "es" : f.CmbLingua.SelectedIndex = 2
                    Case Else : f.CmbLingua.SelectedIndex = 0
                End Select

                If f.ShowDialog(frmchiamante) = DialogResult.OK Then
                    Dim nuovosegnale As New cl_Segnale
                    nuovosegnale.sourceid = IDFONTECREATI
                    nuovosegnale.provider = f.txtProvider.Text.Trim
                    nuovosegnale.eventTypeId = btMarketcatalogue.eventType.Id
                    nuovosegnale.eventId = f.txtEventId.Text.Trim
                    nuovosegnale.eventName = f.txtEventName.Text.Trim
                    nuovosegnale.marketID = f.txtMarketId.Text.Trim
                    nuovosegnale.marketName = f.txtMarketName.Text.Trim
                    nuovosegnale.marketType = f.txtMarketType.Text.Trim
                    ' The text is converted to Long implicitly; non-numeric text throws, the Catch
                    ' absorbs it, and no signal is added.
                    nuovosegnale.selectionID = f.txtSelectionId.Text.Trim
                    nuovosegnale.handicap = f.NUD_Handicap.Value
                    nuovosegnale.selectionName = f.txtSelectionName.Text.Trim
                    nuovosegnale.starttime = btMarketcatalogue.marketStartTime
                    nuovosegnale.metodoriconosc = SEGNALI_Riconoscimento.idmkt_idsel
                    ' The lower-cased combo text is stored and later compared against en, it and
                    ' es by the name-based validation pass.
                    nuovosegnale.linguariconosc = f.CmbLingua.SelectedItem.ToString.ToLower

                    If f.chkPrice.Checked Then
                        nuovosegnale.Price = ValoreDecDaTXT(f.UDPrice.Text)
                    Else
                        ' Nothing for a Decimal is 0, not the -1 field default; both values are
                        ' treated as unset wherever prices are read in this module.
                        nuovosegnale.Price = Nothing 'default value
                    End If

                    If f.chkMinPrice.Checked Then
                        nuovosegnale.minPrice = ValoreDecDaTXT(f.UDMinPrice.Text)
                    Else
                        nuovosegnale.minPrice = Nothing 'default value
                    End If

                    If f.chkMaxPrice.Checked Then
                        nuovosegnale.maxPrice = ValoreDecDaTXT(f.UDMaxPrice.Text)
                    Else
                        nuovosegnale.maxPrice = Nothing 'default value
                    End If

                    If f.chkPoints.Checked Then
                        nuovosegnale.points = f.NUD_Points.Value
                    Else
                        nuovosegnale.points = Nothing
                    End If

                    If f.rbPunta.Checked Then
                        nuovosegnale.betType = "BACK"
                    Else
                        nuovosegnale.betType = "LAY"
                    End If
                    nuovosegnale.sourcename = My.Resources.RisorseBT.Segnali_Creati
                    'valido viene verificato alla creazione
                    'verifichiamo se duplicato
                    If m_listasegnali.Find(Function(als) als.provider = nuovosegnale.provider AndAlso als.marketID = nuovosegnale.marketID AndAlso als.selectionID = nuovosegnale.selectionID AndAlso als.handicap = nuovosegnale.handicap AndAlso als.betType = nuovosegnale.betType AndAlso als.id <> nuovosegnale.id) Is Nothing Then
                        m_listasegnali.Add(nuovosegnale)
                        ' Validation is limited to this id so only its market is fetched. It is
                        ' started without Await, so the dialog is closed before the catalogue
                        ' reply arrives.
                        ValidaListasegnali(nuovosegnale.id) 'procedura su un mercato specifico
                    Else
                        ShowBT_MSGBOX(frmchiamante, My.Resources.RisorseBT.Segnali_Duplica_Esiste, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 400, 250, True, "")
                    End If
                End If
                f.Close()
                f.Dispose()
            Catch ex As Exception
                Dim metodo = Reflection.MethodBase.GetCurrentMethod()
                Dim firma = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            End Try
        End Sub

        'Resituisce True se tutto OK altrimenti false se l'elemento copiato non esiste più
        Public Function EditaSegnale(idsegnale As String, ByRef frmchiamante As Form, mododuplica As Boolean) As Boolean

            Try
                Dim Segnale = m_listasegnali.Find(Function(s) s.id = idsegnale)
                If Segnale IsNot Nothing Then
                    Dim f As New frmSegnaleEdit
                    ' The runner combo is hidden because the selection comes from the stored id
                    ' and name, not from a catalogue.
                    f.CmbSelezione.Visible = False 'in modalità edit (path in Edit) non è disponibile il combo
                    ' Any method other than idmkt_idsel maps to combo index 1.
                    If Segnale.metodoriconosc = SEGNALI_Riconoscimento.idmkt_idsel Then
                        f.CmbRiconosc.SelectedIndex = 0
                    Else
                        f.CmbRiconosc.SelectedIndex = 1
                    End If

                    'lingua
                    Select Case Segnale.linguariconosc
                        Case "en" : f.CmbLingua.SelectedIndex = 0
                        Case "it" : f.CmbLingua.SelectedIndex = 1
                        Case "es" : f.CmbLingua.SelectedIndex = 2
                    End Select

                    If mododuplica Then
                        f.Text = My.Resources.RisorseBT.Segnali_Duplica_Titolo
                    Else
                        f.Text = My.Resources.RisorseBT.Segnali_Modifica_Segnale
                    End If

                    f.modoadd = True
                    f.txtProvider.Text = Segnale.provider
                    f.txtEventId.Text = Segnale.eventId
                    f.txtEventName.Text = Segnale.eventName
                    f.txtMarketId.Text = Segnale.marketID
                    f.txtMarketName.Text = Segnale.marketName
                    f.txtMarketType.Text = Segnale.marketType
                    f.txtSelectionId.Text = Segnale.selectionID.ToString
                    f.NUD_Handicap.Value = Segnale.handicap
                    f.txtSelectionName.Text = Segnale.selectionName
                    f.lblStartTime.Text = Segnale.starttime.ToString("dd/MM/yyyy HH:mm")

                    'segnala solo se non nuovo
                    f.gbStrategia.Visible = True
                    f.txtStrategia.Text = Segnale.strategyname
                    f.txtBetId.Text = Segnale.betID
                    ' Date.MinValue is the "no bet yet" marker, shown as an empty box.
                    If Segnale.lastBetDateTime > Date.MinValue Then
                        f.txtDataOra.Text = Segnale.lastBetDateTime.ToString("G")
                    Else
                        f.txtDataOra.Text = ""
                    End If

                    f.rbPunta.Checked = Segnale.betType = "BACK"
                    f.rbBanca.Checked = Segnale.betType <> "BACK"
                    If Segnale.Price > 0 Then
                        ' The stored price goes through QuotaValidaPiuVicina and is formatted with
                        ' "#.##" so the string can match an item in the up-down list; a result of
                        ' 2.50 formats as "2.5".
                        f.UDPrice.SelectedItem = QuotaValidaPiuVicina(Segnale.Price, True).ToString("#.##")
                        f.chkPrice.Checked = True
                    End If

                    If Segnale.maxPrice > 0 Then
                        f.UDMaxPrice.SelectedItem = QuotaValidaPiuVicina(Segnale.maxPrice, True).ToString("#.##")
                        f.chkMaxPrice.Checked = True
                    End If

                    If Segnale.minPrice > 0 Then
                        f.UDMinPrice.SelectedItem = QuotaValidaPiuVicina(Segnale.minPrice, True).ToString("#.##")
                        f.chkMinPrice.Checked = True
                    End If


                    ' Points outside the range (0, 500] are not loaded, so the checkbox stays
                    ' clear and saving the dialog stores 0 for them.
                    If (Segnale.points > 0 And Segnale.points <= 500) Then
                        f.NUD_Points.Value = Segnale.points
                        f.chkPoints.Checked = True
                    End If


                    Dim riprova = False
                    ' The dialog is reshown only when riprova is set; Cancel or any other non-OK
                    ' result leaves the loop at once and keeps the user's changes out of the list.
                    Do
                        If f.ShowDialog(frmchiamante) <> DialogResult.OK Then Exit Do
                        ' Reset on each pass so that only a fresh duplicate hit reopens the
                        ' dialog.
                        riprova = False
                        If mododuplica Then
                            Dim nuovosegnale As New cl_Segnale
                            nuovosegnale.sourceid = IDFONTECREATI
                            nuovosegnale.sourcename = My.Resources.RisorseBT.Segnali_Creati
                            nuovosegnale.provider = f.txtProvider.Text
                            nuovosegnale.eventId = f.txtEventId.Text
                            nuovosegnale.eventName = f.txtEventName.Text
                            nuovosegnale.marketID = f.txtMarketId.Text
                            nuovosegnale.marketName = f.txtMarketName.Text
                            nuovosegnale.marketType = f.txtMarketType.Text
                            nuovosegnale.selectionID = f.txtSelectionId.Text
                            nuovosegnale.handicap = f.NUD_Handicap.Value
                            nuovosegnale.selectionName = f.txtSelectionName.Text
                            ' Start time and validity are cleared; ValidaListasegnali fills them
                            ' again when the market and runner are found.
                            nuovosegnale.starttime = Nothing
                            nuovosegnale.valido = False

                            If f.chkPrice.Checked Then
                                nuovosegnale.Price = ValoreDecDaTXT(f.UDPrice.Text)
                            Else
                                nuovosegnale.Price = Nothing
                            End If

                            If f.chkMinPrice.Checked Then
                                nuovosegnale.minPrice = ValoreDecDaTXT(f.UDMinPrice.Text)
                            Else
                                nuovosegnale.minPrice = Nothing
                            End If

                            If f.chkMaxPrice.Checked Then
                                nuovosegnale.maxPrice = ValoreDecDaTXT(f.UDMaxPrice.Text)
                            Else
                                nuovosegnale.maxPrice = Nothing
                            End If

                            If f.chkPoints.Checked Then
                                nuovosegnale.points = f.NUD_Points.Value
                            Else
                                nuovosegnale.points = Nothing
                            End If

                            If f.rbPunta.Checked Then
                                nuovosegnale.betType = "BACK"
                            Else
                                nuovosegnale.betType = "LAY"
                            End If

                            ' Bet details are reset only when the bet id box is empty. On this
                            ' path the new instance already holds these defaults.
                            If f.txtBetId.Text.Length = 0 Then
                                nuovosegnale.betID = ""
                                nuovosegnale.lastBetDateTime = Date.MinValue
                                nuovosegnale.strategyname = ""
                            End If

                            If f.CmbRiconosc.SelectedIndex = 0 Then
                                nuovosegnale.metodoriconosc = SEGNALI_Riconoscimento.idmkt_idsel
                            Else
                                nuovosegnale.metodoriconosc = SEGNALI_Riconoscimento.eventname_mkttype_selname
                            End If
                            ' Stored in lower case so it matches the en, it and es strings used by
                            ' the per-language validation pass.
                            nuovosegnale.linguariconosc = f.CmbLingua.SelectedItem.ToString.ToLower
                            nuovosegnale.nonrivalidare = False

                            'verifichiamo se duplicato
                            If m_listasegnali.Find(Function(als) als.provider = nuovosegnale.provider AndAlso als.marketID = nuovosegnale.marketID AndAlso als.selectionID = nuovosegnale.selectionID AndAlso als.handicap = nuovosegnale.handicap AndAlso als.betType = nuovosegnale.betType) IsNot Nothing Then
                                ShowBT_MSGBOX(frmchiamante, My.Resources.RisorseBT.Segnali_Duplica_Esiste, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 400, 250, True, "")
                                ' Keeps the dialog open with the user's entries so the key can be
                                ' changed instead of losing the input.
                                riprova = True
                            Else
                                m_listasegnali.Add(nuovosegnale)
                                ' Started without Await; the loop and the method return before
                                ' validation completes.
                                ValidaListasegnali(nuovosegnale.id) 'procedura su un mercato specifico
                            End If

                        Else
                            ' Edit mode overwrites the existing instance, so every reference to
                            ' it, such as list views, sees the new values.
                            Segnale.provider = f.txtProvider.Text
                            Segnale.eventId = f.txtEventId.Text
                            Segnale.eventName = f.txtEventName.Text
                            Segnale.marketID = f.txtMarketId.Text
                            Segnale.marketName = f.txtMarketName.Text
                            Segnale.marketType = f.txtMarketType.Text
                            Segnale.selectionID = f.txtSelectionId.Text.Trim
                            Segnale.handicap = f.NUD_Handicap.Value
                            Segnale.selectionName = f.txtSelectionName.Text
                            Segnale.starttime = Nothing
                            Segnale.valido = False

                            If f.chkPrice.Checked Then
                                Segnale.Price = ValoreDecDaTXT(f.UDPrice.Text)
                            Else
                                Segnale.Price = Nothing
                            End If

                            If f.chkMinPrice.Checked Then
                                Segnale.minPrice = ValoreDecDaTXT(f.UDMinPrice.Text)
                            Else
                                Segnale.minPrice = Nothing
                            End If

                            If f.chkMaxPrice.Checked Then
                                Segnale.maxPrice = ValoreDecDaTXT(f.UDMaxPrice.Text)
                            Else
                                Segnale.maxPrice = Nothing
                            End If

                            If f.chkPoints.Checked Then
                                Segnale.points = f.NUD_Points.Value
                            Else
                                Segnale.points = Nothing
                            End If

                            If f.rbPunta.Checked Then
                                Segnale.betType = "BACK"
                            Else
                                Segnale.betType = "LAY"
                            End If

                            ' When the bet id box still has text, the recorded bet, strategy and
                            ' time are kept unchanged.
                            If f.txtBetId.Text.Length = 0 Then
                                Segnale.betID = ""
                                Segnale.lastBetDateTime = Date.MinValue
                                Segnale.strategyname = ""
                            End If

                            If f.CmbRiconosc.SelectedIndex = 0 Then
                                Segnale.metodoriconosc = SEGNALI_Riconoscimento.idmkt_idsel
                            Else
                                Segnale.metodoriconosc = SEGNALI_Riconoscimento.eventname_mkttype_selname
                            End If

                            Segnale.linguariconosc = f.CmbLingua.SelectedItem.ToString.ToLower

                            ' Cleared so the next validation pass looks this signal up again even
                            ' if it was earlier flagged as unmatched.
                            Segnale.nonrivalidare = False
                            ValidaListasegnali(Segnale.id)
                        End If
                    Loop While riprova
                    f.Close()
                    f.Dispose()
                    Return True
                Else
                    Return False 'evento non trovato
                End If
            Catch ex As Exception
                Dim metodo = Reflection.MethodBase.GetCurrentMethod()
                Dim firma = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            End Try
        End Function

        ''' <summary>
        ''' An empty id creates a new source; otherwise the source is looked up, and an unknown id
        ''' returns False without opening the dialog. A new source is appended only after OK, and
        ''' the method returns True only on OK.
        ''' </summary>
        Public Function editFonte(id As String, ByRef riffrm As Form) As Boolean
            Try
                Dim c As New frmSegnaliFonteEdit
                Dim fonte As cl_Segnali_Fonte
                If id = "" Then
                    fonte = New cl_Segnali_Fonte
                    ' Today's date at midnight, so the time picker shows a zero auto-update
                    ' interval for a new source.
                    c.DateTimePicker1.Value = Convert.ToDateTime("00:00:00")
                    c.CmbLingua.SelectedIndex = 0
                Else
                    fonte = m_Fonti.Find(Function(s) s.id = id)
                    If fonte IsNot Nothing Then
                        ' The radio buttons follow whichever of url or nomefile is non-empty;
                        ' editFonte itself never leaves both filled.
                        c.rbUrl.Checked = fonte.url.Length > 0
                        c.rbNomeFile.Checked = fonte.nomefile.Length > 0
                        c.txtNomeFile.Text = fonte.nomefile
                        c.txtURL.Text = fonte.url
                        c.txtNomeServizio.Text = fonte.nomeservizio
                        ' A date string and a time string are joined and converted to a Date,
                        ' giving today at the interval's hours, minutes and seconds; an interval
                        ' of 1:30:00 shows as 01:30:00. Any days part of the TimeSpan is not
                        ' shown.
                        c.DateTimePicker1.Value = DateSerial(Now.Year, Now.Month, Now.Day) & " " & TimeSerial(fonte.aggautodeltat.Hours, fonte.aggautodeltat.Minutes, fonte.aggautodeltat.Seconds)
                        c.chkAggAuto.Checked = fonte.aggautoattivo
                        c.chkEscludiNonValidati.Checked = fonte.validonly 'Solo eventi validi
                        ' The enum value is used directly as the combo index (idmkt_idsel = 0,
                        ' eventname_mkttype_selname = 1).
                        c.CmbRiconosc.SelectedIndex = fonte.metodoriconosc
                        Select Case fonte.linguariconosc
                            Case "en" : c.CmbLingua.SelectedIndex = 0
                            Case "it" : c.CmbLingua.SelectedIndex = 1
                            Case "es" : c.CmbLingua.SelectedIndex = 2
                        End Select
                    Else
                        c = Nothing
                        Return (False)
                    End If

                End If

                c.ShowDialog(riffrm)
                If c.DialogResult = DialogResult.OK Then
                    fonte.validonly = c.chkEscludiNonValidati.Checked
                    fonte.metodoriconosc = c.CmbRiconosc.SelectedIndex
                    fonte.nomeservizio = c.txtNomeServizio.Text.Trim
                    ' Only the checked input is kept and the other is blanked, so a source never
                    ' carries both a URL and a file name; if neither is checked, both stay as they
                    ' were.
                    If c.rbUrl.Checked Then
                        fonte.url = c.txtURL.Text.Trim
                        fonte.nomefile = ""
                    ElseIf c.rbNomeFile.Checked Then
                        fonte.nomefile = c.txtNomeFile.Text.Trim
                        fonte.url = ""
                    End If
                    fonte.aggautoattivo = c.chkAggAuto.Checked
                    ' The picker's time of day becomes the interval, so the longest interval that
                    ' can be set is 23:59:59.
                    fonte.aggautodeltat = New TimeSpan(c.DateTimePicker1.Value.Hour, c.DateTimePicker1.Value.Minute, c.DateTimePicker1.Value.Second)

                    If m_Fonti Is Nothing Then m_Fonti = New List(Of cl_Segnali_Fonte)

                    If id = "" Then m_Fonti.Add(fonte)

                    ' Maps the combo index back to a language code; with no selection (-1) the
                    ' previous value is kept.
                    Select Case c.CmbLingua.SelectedIndex
                        Case 0 : fonte.linguariconosc = "en"
                        Case 1 : fonte.linguariconosc = "it"
                        Case 2 : fonte.linguariconosc = "es"
                    End Select

                    c.Dispose()
                    Return True
                End If
                c.Dispose()
            Catch ex As Exception
                Dim metodo = Reflection.MethodBase.GetCurrentMethod()
                Dim firma = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            End Try
            Return (False)
        End Function

        ''' <summary>
        ''' Only the source is removed. Its signals stay until AggiornaSegnaliDaFonte is called with
        ''' the same id, which then deletes every signal carrying it. Returns False when the id is
        ''' unknown.
        ''' </summary>
        Public Function RemoveFonteId(idfonte As String) As Boolean
            Try
                Dim f = m_Fonti.Find(Function(s) s.id = idfonte)
                If f IsNot Nothing Then
                    m_Fonti.Remove(f)
                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception
                Dim metodo = Reflection.MethodBase.GetCurrentMethod()
                Dim firma = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Counts the valid signals on one runner, keyed by market, selection and handicap, and
        ''' splits them by bet type. Example: two valid BACK and one invalid LAY give contapunta 2
        ''' and contabanca 0. Other bet types are counted in neither.
        ''' </summary>
        Public Sub contaSegnaliSelezione(idmercato As String, idselezione As Long, handicap As Decimal, ByRef contapunta As Integer, ByRef contabanca As Integer)
            Try
                ' Outputs are reset first, so callers always get fresh totals rather than adding
                ' to their own values.
                contapunta = 0
                contabanca = 0
                For Each s In m_listasegnali.FindAll(Function(sig) sig.marketID = idmercato AndAlso sig.selectionID = idselezione AndAlso sig.handicap = handicap AndAlso sig.valido)
                    If s.betType = "BACK" Then
                        contapunta += 1
                    ElseIf s.betType = "LAY" Then
                        contabanca += 1
                    End If
                Next
            Catch ex As Exception
                Dim metodo = Reflection.MethodBase.GetCurrentMethod()
                Dim firma = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            End Try
        End Sub

        ''' <summary>
        ''' Writes each list to its own file in the shared folder. FileMode.Create replaces the
        ''' previous content, and a null list leaves its file untouched. Errors are logged and shown
        ''' as a timed message.
        ''' </summary>
        Public Sub SalvaFontiESegnali()
            Try
                If m_Fonti IsNot Nothing Then
                    Dim nome As String = GLOBAL_cartellafilescomuni & "tipssources.dat"
                    Dim formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
                    Dim stream As New IO.FileStream(nome, IO.FileMode.Create, IO.FileAccess.Write)
                    formatter.Serialize(stream, m_Fonti)
                    stream.Close()
                    stream.Dispose()
                End If
                If m_listasegnali IsNot Nothing Then
                    Dim nome As String = GLOBAL_cartellafilescomuni & "tipslist.dat"
                    Dim formatter2 As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
                    Dim stream2 As New IO.FileStream(nome, IO.FileMode.Create, IO.FileAccess.Write)
                    formatter2.Serialize(stream2, m_listasegnali)
                    stream2.Close()
                    stream2.Dispose()
                End If
            Catch ex As Exception
                Dim metodo = Reflection.MethodBase.GetCurrentMethod()
                LogError(ex, metodo)
                MessaggioErroreTemporizzato(ex.Message, 300, 220, 10000, -1, -1, False)
            End Try
        End Sub

        ''' <summary>
        ''' Number of valid signals whose eventId equals the given id; returns 0 on error.
        ''' </summary>
        Public Function ContaSegnaliValidiEvento(idevento As String) As Integer
            Try
                Return m_listasegnali.FindAll(Function(s) s.valido And s.eventId = idevento).Count
            Catch ex As Exception
                Dim metodo = Reflection.MethodBase.GetCurrentMethod()
                Dim firma = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
                Return 0
            End Try
        End Function

        ''' <summary>
        ''' Stamps the closing time on every signal of that market and event. ValidaListasegnali
        ''' uses the stamp to release nonrivalidare three minutes later.
        ''' </summary>
        Public Sub NotificaChiusuraMercato(idmercato As String, idevento As String)
            Try
                For Each s In m_listasegnali.FindAll(Function(sig) sig.marketID = idmercato And sig.eventId = idevento).ToList
                    s.marketcloseddate = Now()
                Next
            Catch ex As Exception
                Dim metodo = Reflection.MethodBase.GetCurrentMethod()
                Dim firma = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            End Try
        End Sub

        ''' <summary>
        ''' Number of valid signals on the market; returns 0 on error.
        ''' </summary>
        Public Function ContaSegnaliValidiMercato(idmercato As String) As Integer
            Try
                Return m_listasegnali.FindAll(Function(s) s.valido And s.marketID = idmercato).Count
            Catch ex As Exception
                Dim metodo = Reflection.MethodBase.GetCurrentMethod()
                Dim firma = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
                Return 0
            End Try
        End Function

        ''' <summary>
        ''' The first row is the header; each later non-blank row becomes a signal when its field
        ''' count equals the header's. Columns are matched by name, ignoring case and quotes, and
        ''' unknown columns are skipped. The source's matching method decides the duplicate key, and
        ''' a duplicate row is dropped. Fewer than two rows imports nothing.
        ''' </summary>
        Public Sub ImportaDaRigheCSV(righe As List(Of String), ByRef fonte As cl_Segnali_Fonte)
            Dim contaimportati As Integer
            Try
                If righe.Count > 1 Then
                    ' The header is split on every comma with no quote handling, so column names
                    ' must not contain commas.
                    Dim intest() = righe(0).Split({","}, StringSplitOptions.None)
                    For nriga = 1 To righe.Count - 1
                        If righe(nriga).Trim.Length > 0 Then
                            Dim campi As String() = SplitCsvLine(righe(nriga))
                            ' A row with too many or too few fields is skipped, which also drops
                            ' rows whose text has an unbalanced quote.
                            If campi.Length = intest.Length Then
                                Dim newsegnale As New cl_Segnale
                                newsegnale.sourceid = fonte.id
                                newsegnale.sourcename = fonte.nomeservizio
                                newsegnale.metodoriconosc = fonte.metodoriconosc
                                newsegnale.linguariconosc = fonte.linguariconosc
                                For ncampo = 0 To campi.Length - 1
                                    ' Example: a header cell "SelectionId" becomes selectionid and
                                    ' fills selectionID.
                                    Select Case intest(ncampo).Replace("""", "").ToLower
                                        Case "provider" : newsegnale.provider = campi(ncampo).Replace("""", "")
                                        Case "selectionid"
                                            If campi(ncampo).Replace("""", "").Length > 0 Then
                                                ' Long.TryParse writes 0 when parsing fails, so a
                                                ' non-numeric id becomes 0.
                                                Long.TryParse(campi(ncampo).Replace("""", ""), newsegnale.selectionID)
                                            Else
                                                newsegnale.selectionID = 0
                                            End If
                                        Case "marketid" : newsegnale.marketID = campi(ncampo).Replace("""", "")
                                        Case "selectionname" : newsegnale.selectionName = campi(ncampo).Replace("""", "")
                                        Case "marketname" : newsegnale.marketName = campi(ncampo).Replace("""", "")
                                        Case "markettype" : newsegnale.marketType = campi(ncampo).Replace("""", "")
                                        Case "eventtypeid" : newsegnale.eventTypeId = campi(ncampo).Replace("""", "")
                                        Case "bettype"
                                            newsegnale.betType = campi(ncampo).Replace("""", "").ToUpper
                                            ' Accepted words: PUNTA, FAVOR or BACK become BACK;
                                            ' BANCA, CONTRA or LAY become LAY; comparison is after
                                            ' upper-casing, so "back" is accepted.
                                            If newsegnale.betType = "PUNTA" Or newsegnale.betType = "FAVOR" Or newsegnale.betType = "BACK" Then
                                                newsegnale.betType = "BACK"
                                            ElseIf newsegnale.betType = "BANCA" Or newsegnale.betType = "CONTRA" Or newsegnale.betType = "LAY" Then
                                                newsegnale.betType = "LAY"
                                            Else
                                                newsegnale.betType = "" 'invalido
                                            End If
                                        Case "eventname" : newsegnale.eventName = campi(ncampo).Replace("""", "")
                                        Case "eventid" : newsegnale.eventId = campi(ncampo).Replace("""", "")
                                        Case "handicap"
                                            ' Both '.' and ',' are turned into the application's
                                            ' decimal separator before parsing, so "-1.5" and
                                            ' "-1,5" read the same. A value with a thousands
                                            ' separator ends up with two decimal separators.
                                            Dim hand As Decimal = ValoreDecDaTXT(campi(ncampo).Replace("""", "").Replace(".", BTNUMBERFORMAT.NumberDecimalSeparator).Replace(",", BTNUMBERFORMAT.NumberDecimalSeparator))
                                            newsegnale.handicap = hand
                                        Case "minprice"
                                            If campi(ncampo).Length > 0 Then
                                                Dim quota As Decimal = ValoreDecDaTXT(campi(ncampo).Replace("""", "").Replace(".", BTNUMBERFORMAT.NumberDecimalSeparator).Replace(",", BTNUMBERFORMAT.NumberDecimalSeparator))
                                                ' Only prices in the range (1, 1000] are kept:
                                                ' "1.00" leaves the -1 default, and "1.01" is
                                                ' stored.
                                                If quota > 1 And quota <= 1000 Then
                                                    newsegnale.minPrice = quota
                                                End If
                                            End If
                                        Case "maxprice"
                                            If campi(ncampo).Length > 0 Then
                                                Dim quota As Decimal = ValoreDecDaTXT(campi(ncampo).Replace("""", "").Replace(".", BTNUMBERFORMAT.NumberDecimalSeparator).Replace(",", BTNUMBERFORMAT.NumberDecimalSeparator))
                                                If quota > 1 And quota <= 1000 Then
                                                    newsegnale.maxPrice = quota
                                                End If
                                            End If
                                        Case "price"
                                            If campi(ncampo).Length > 0 Then
                                                Dim quota As Decimal = ValoreDecDaTXT(campi(ncampo).Replace("""", "").Replace(".", BTNUMBERFORMAT.NumberDecimalSeparator).Replace(",", BTNUMBERFORMAT.NumberDecimalSeparator))
                                                If quota > 1 And quota <= 1000 Then
                                                    newsegnale.Price = quota
                                                End If
                                            End If
                                        Case "points"
                                            If campi(ncampo).Length > 0 Then
                                                Dim punti As Decimal = ValoreDecDaTXT(campi(ncampo).Replace("""", "").Replace(".", BTNUMBERFORMAT.NumberDecimalSeparator).Replace(",", BTNUMBERFORMAT.NumberDecimalSeparator))
                                                ' Only positive points are kept; there is no upper
                                                ' bound here.
                                                If punti > 0 Then
                                                    newsegnale.points = punti
                                                End If
                                            End If
                                    End Select
                                Next
                                ' Name-matched sources dedupe on provider, event name, market
                                ' type, selection name and bet type, because market and selection
                                ' ids may still be empty.
                                If fonte.metodoriconosc = SEGNALI_Riconoscimento.eventname_mkttype_selname Then
                                    'verifichiamo se duplicato
                                    If m_listasegnali.Find(Function(als) als.provider = newsegnale.provider AndAlso als.eventName = newsegnale.eventName AndAlso als.marketType = newsegnale.marketType AndAlso als.selectionName = newsegnale.selectionName AndAlso als.betType = newsegnale.betType) Is Nothing Then
                                        m_listasegnali.Add(newsegnale)
                                        contaimportati += 1
                                    End If
                                Else
                                    'verifichiamo se duplicato
                                    If m_listasegnali.Find(Function(als) als.provider = newsegnale.provider AndAlso als.marketID = newsegnale.marketID AndAlso als.selectionID = newsegnale.selectionID AndAlso als.handicap = newsegnale.handicap AndAlso als.betType = newsegnale.betType) Is Nothing Then
                                        m_listasegnali.Add(newsegnale)
                                        contaimportati += 1
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            Catch ex As Exception
                Dim metodo = Reflection.MethodBase.GetCurrentMethod()
                Dim firma = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            End Try
        End Sub

        ''' <summary>
        ''' The timer is stopped first so no tick changes the lists while they are being written;
        ''' disposedValue makes the save happen once even if Dispose is called again.
        ''' </summary>
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not disposedValue Then
                'stop timer
                m_timer.Stop()
                m_timer.Dispose()
                'salva
                SalvaFontiESegnali()
                disposedValue = True
            End If
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Non modificare questo codice. Inserire il codice di pulitura in Dispose(disposing As Boolean).
            Dispose(disposing:=True)
            GC.SuppressFinalize(Me)
        End Sub


        ''' <summary>
        ''' Loads sources and signals from the shared folder with a type binder on the formatter. A
        ''' missing file gives an empty list, and a file that fails to deserialize is replaced in
        ''' memory by an empty list. It then fixes older records and shows the totals in the status
        ''' bar. It contains no Await, so it runs to completion inside the constructor.
        ''' </summary>
        Private Async Sub LeggiFontiESegnali()
            Try
                Dim nome As String = GLOBAL_cartellafilescomuni & "tipssources.dat"
                If IO.File.Exists(nome) Then
                    Dim formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
                    formatter.Binder = New BinderTipiConsentiti
                    Dim stream As New IO.FileStream(nome, IO.FileMode.Open, IO.FileAccess.Read)
                    stream.Position = 0
                    Try
                        m_Fonti = formatter.Deserialize(stream)
                    Catch ex As Exception
                        LogError(ex, Reflection.MethodBase.GetCurrentMethod())
                        m_Fonti = New List(Of cl_Segnali_Fonte)
                    End Try
                    stream.Close()
                    stream.Dispose()

                    For Each f In m_Fonti
                        ' Sources stored before the language field existed come back with Nothing,
                        ' so they default to en.
                        If f.linguariconosc Is Nothing Then
                            f.linguariconosc = "en" 'di default
                        End If
                    Next
                Else
                    m_Fonti = New List(Of cl_Segnali_Fonte)
                End If

                nome = GLOBAL_cartellafilescomuni & "tipslist.dat"
                If IO.File.Exists(nome) Then
                    Dim formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
                    formatter.Binder = New BinderTipiConsentiti
                    Dim stream As New IO.FileStream(nome, IO.FileMode.Open, IO.FileAccess.Read)
                    stream.Position = 0
                    Try
                        m_listasegnali = formatter.Deserialize(stream)
                    Catch ex As Exception
                        m_listasegnali = New List(Of cl_Segnale)
                    End Try
                    stream.Close()
                    stream.Dispose()

                    ' Only signals marked for id matching whose source id is reserved or empty are
                    ' changed: they take the method and language of a source with that id when one
                    ' is in m_Fonti, else fall back to id matching in the application language.
                    For Each s As cl_Segnale In m_listasegnali
                        If s.creationDateTime = Date.MinValue Then s.creationDateTime = Nothing 'legacy code
                        'INFO su metodoriconosc: > 0 era prima, poi sostituito da id mercato. Ora ripassiamo al metodo della fonte (solo se impotato idmkt)
                        If s.metodoriconosc = SEGNALI_Riconoscimento.idmkt_idsel Then
                            If s.sourceid = IDFONTEIMPORTATI Or s.sourceid = IDFONTECREATI Or s.sourceid = "" Then
                                'era o doveva essere impostato in automatico rispetto alla fonte
                                Dim fonte = m_Fonti.Find(Function(f) f.id = s.sourceid)
                                If fonte IsNot Nothing Then
                                    s.metodoriconosc = fonte.metodoriconosc
                                    s.linguariconosc = fonte.linguariconosc
                                Else 'fonte rimossa
                                    s.metodoriconosc = SEGNALI_Riconoscimento.idmkt_idsel 'lo mettiamo di default id mkt e sel
                                    s.linguariconosc = BTOptions.Generale.language
                                End If
                            End If
                        End If
                    Next
                Else
                    m_listasegnali = New List(Of cl_Segnale)
                End If
                ' Status bar text: a "none" message, or the total and valid counts formatted into
                ' the resource string.
                If m_listasegnali.Count = 0 Then
                    frmMain.TSSL_Segnali.Text = My.Resources.RisorseBT.Segnali_Nessun_Segnale
                Else
                    frmMain.TSSL_Segnali.Text = String.Format(My.Resources.RisorseBT.Segnali_Contatore_Totali, m_listasegnali.Count.ToString, m_listasegnali.FindAll(Function(s) s.valido).Count.ToString)
                End If
                frmMain.TSSL_Segnali.Visible = True

            Catch ex As Exception
                Dim metodo = Reflection.MethodBase.GetCurrentMethod()
                Dim firma = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            End Try
        End Sub

        ''' <summary>
        ''' Called on every tick without Await. Each auto-update source whose interval has elapsed
        ''' is reloaded, and if any was reloaded the whole list is validated once and the source
        ''' tabs are rebuilt.
        ''' </summary>
        Private Async Sub AggiornaFontiTimer1sec()
            Try
                'resettiamo segnali dalle fonti
                If m_Fonti IsNot Nothing AndAlso m_Fonti.Count > 0 Then
                    Dim aggiornato As Boolean
                    'carica dati dalle fonti
                    For Each fonte In m_Fonti.FindAll(Function(f) f.aggautoattivo)
                        'se ora e lastupdate > intervallo selezionato
                        If (Now() - fonte.lastupdate).TotalSeconds >= fonte.aggautodeltat.TotalSeconds Then
                            ' lastupdate is set before the Await, so ticks that arrive while the
                            ' download is pending see the interval as not elapsed and do not start
                            ' the same source again.
                            fonte.lastupdate = Now()
                            Await AggiornaSegnaliDaFonte(fonte.id, True)
                            aggiornato = True
                        End If
                    Next

                    If aggiornato Then
                        Await ValidaListasegnali()
                        GLOB_frmSegnaliLista?.ricreaTabFonti()
                    End If
                End If
            Catch ex As Exception
                Dim metodo = Reflection.MethodBase.GetCurrentMethod()
                Dim firma = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            End Try
        End Sub

        ''' <summary>
        ''' Reloads the listed sources, skipping the two reserved ids, which have no URL or file of
        ''' their own, and then validates every signal.
        ''' </summary>
        Public Async Sub AggiornaSegnaliDaFontiEValida(listafonti As List(Of String))
            Try
                'carica dati dalle fonti
                For Each fonte In m_Fonti
                    If listafonti.Contains(fonte.id) Then
                        If fonte.id <> IDFONTECREATI And fonte.id <> IDFONTEIMPORTATI Then 'id creati e importati da file non li elaboreremo
                            Await AggiornaSegnaliDaFonte(fonte.id, False)
                        End If
                    End If
                Next


                'validiamo
                Await ValidaListasegnali()

            Catch ex As Exception
                Dim metodo = Reflection.MethodBase.GetCurrentMethod()
                Dim firma = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            End Try
        End Sub

        ''' <summary>
        ''' Works through the valid signals in batches. Each signal adds its market, event and event
        ''' type ids to one list until about 200 ids are collected, and that list is sent to
        ''' ListMarketCatalogue in the position where ValidaListasegnali passes market ids. Signals
        ''' in the batch whose market is absent from the reply are removed.
        ''' </summary>
        Public Async Function VerificaEsistenzaValidi() As Task
            Try
                ' Kept across batches so each signal is queued once; when a pass adds no new ids,
                ' the loop stops.
                Dim listaidsegele As New List(Of String)
                Do
                    Dim listaidmkevento As New List(Of String)
                    Dim listaidtipoele As New List(Of String)
                    Dim listaid As New List(Of String)
                    Dim blocco As New List(Of cl_Segnale)
                    For Each s In m_listasegnali.FindAll(Function(f) f.valido)
                        If listaidsegele.Contains(s.id) = False Then
                            If listaidmkevento.Contains(s.marketID) = False Then listaidmkevento.Add(s.marketID)
                            If listaidmkevento.Contains(s.eventId) = False Then listaidmkevento.Add(s.eventId)
                            If listaidmkevento.Contains(s.eventTypeId) = False Then listaidmkevento.Add(s.eventTypeId)
                            listaidsegele.Add(s.id)
                            blocco.Add(s)
                            ' Three ids can be added before this test, so a batch can reach 202
                            ' ids; the signals not yet queued are picked up by the next batch.
                            If listaidmkevento.Count >= 200 Then Exit For
                        End If

                    Next
                    If listaidmkevento.Count <= 0 Then Exit Do

                    'mercati
                    Dim mercati As List(Of MarketCatalogue) = Await ModApiBetfair.ListMarketCatalogue("", listaid, listaidtipoele, listaidmkevento, Nothing, Nothing, Nothing, Nothing, "", 0, "", "", False, False, False, False, "", 1000, Nothing, Nothing, False, False)

                    ' Only signals from the current batch are tested, so a reply that covers part
                    ' of the list cannot remove signals that were not asked about.
                    For Each s In blocco.FindAll(Function(f) f.valido)
                        If mercati.Find(Function(m) m.marketId = s.marketID) Is Nothing Then
                            m_listasegnali.Remove(s)
                        End If
                    Next

                Loop

                ULTIMAVERESIST = Now()
                Exit Function
            Catch ex As Exception
                Dim metodo = Reflection.MethodBase.GetCurrentMethod()
                Dim firma = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            End Try
        End Function

        ''' <summary>
        ''' Starts the source refresh without waiting. The existence check is stamped before its
        ''' Await, so ticks that come during a long check do not start a second one.
        ''' </summary>
        Private Async Sub m_timerTick(sender As Object, e As EventArgs)
            AggiornaFontiTimer1sec()
            'avviamo verifica esistenza
            If (Now() - ULTIMAVERESIST).TotalMinutes > INTERVALLOMINVERIFICAESIST Then
                ULTIMAVERESIST = Now()
                Await VerificaEsistenzaValidi()
            End If

        End Sub

        'aggiornaselaquando è impostato un qualunque evento
        Public Async Function ValidaListasegnali(Optional idspecifico As String = "") As Task
            Try

                'INIZIO aggiornare lo stato della chiusura del mercato : verificare la cancellazione dei mercati monitorati
                For Each s In m_listasegnali.FindAll(Function(sig) (Now() - sig.marketcloseddate).TotalMinutes > 3 AndAlso sig.marketcloseddate <> Nothing AndAlso sig.nonrivalidare = True)
                    s.nonrivalidare = False 'resettiamo ma dopo una certa ora non gli facciamo piu ripartire la rinalisi
                Next
                'FINE aggiornare lo stato della chiusura del mercato

                'Qui verifichiamo solo quei mercati in base al segnale
                Dim listaemercati As New List(Of String)
                Dim listaeventypeid As New List(Of String)
                Dim lsegdacaricare As New List(Of cl_Segnale)
                ' The id pass takes only id-matched signals with a BACK or LAY bet type, not
                ' flagged nonrivalidare, and limited to idspecifico when one is given.
                For Each s In m_listasegnali.FindAll(Function(sig) sig.metodoriconosc = SEGNALI_Riconoscimento.idmkt_idsel And (sig.betType = "BACK" Or sig.betType = "LAY") And (idspecifico = "" Or sig.id = idspecifico) And sig.nonrivalidare = False)
                    ' A signal with no market id still adds its event type but is not queued for
                    ' matching.
                    If s.marketID IsNot Nothing AndAlso s.marketID.Length > 0 Then
                        If Not listaemercati.Contains(s.marketID) Then listaemercati.Add(s.marketID)
                        lsegdacaricare.Add(s)
                    End If
                    If s.eventTypeId IsNot Nothing AndAlso s.eventTypeId.Length > 0 Then
                        If Not listaeventypeid.Contains(s.eventTypeId) Then listaeventypeid.Add(s.eventTypeId)
                    End If
                Next
                Dim mercatiloadedcache As New List(Of MarketCatalogue)
                'carica per id
                Dim subid As New List(Of String)
                For Each idmercato In listaemercati
                    subid.Add(idmercato)
                    ' Markets are fetched in chunks of 1000; 2300 ids give calls of 1000, 1000 and
                    ' 300.
                    If subid.Count = 1000 Then 'fetchiamo 1000 mercati alla volta
                        Dim mkload = Await ModApiBetfair.ListMarketCatalogue("", listaeventypeid, Nothing, subid, Nothing, Nothing, Nothing, Nothing, "", 0, "", "", False, False, False, False, "", 1000, Nothing, Nothing, False, False)
                        If mkload IsNot Nothing Then
                            For Each m In mkload
                                mercatiloadedcache.Add(m)
                            Next
                        End If
                        subid = New List(Of String)
                    End If

                Next

                If subid.Count > 0 Then
                    Dim mkload = Await ModApiBetfair.ListMarketCatalogue("", Nothing, Nothing, subid, Nothing, Nothing, Nothing, Nothing, "", 0, "", "", False, False, False, False, "", 1000, Nothing, Nothing, False, False)
                    If mkload IsNot Nothing Then
                        For Each m In mkload
                            mercatiloadedcache.Add(m)
                        Next
                    End If
                End If

                ' When no catalogue data came back at all, no signal in this pass changes state,
                ' so a failed request does not mark every signal for deletion.
                If mercatiloadedcache.Count > 0 Then
                    For Each sg In lsegdacaricare
                        Dim mercatoevento = mercatiloadedcache.Find(Function(m) m.marketId = sg.marketID)
                        If mercatoevento IsNot Nothing Then
                            ' The runner is found by selection id only; the stored handicap is not
                            ' compared.
                            Dim sel = mercatoevento.runners.Find(Function(r) r.selectionId = sg.selectionID)
                            If sel IsNot Nothing Then
                                With sg
                                    .marketName = mercatoevento.marketName
                                    .eventId = mercatoevento.event.id
                                    .eventName = mercatoevento.event.name
                                    .selectionName = sel.runnerName
                                    .starttime = mercatoevento.marketStartTime
                                    .eventTypeId = mercatoevento.eventType.Id
                                    If mercatoevento.event.countryCode IsNot Nothing AndAlso mercatoevento.event.countryCode <> "" Then
                                        .flagkey = mercatoevento.event.countryCode
                                    Else
                                        If mercatoevento.competition IsNot Nothing Then
                                            .flagkey = GetImageKeyFromCompetition(mercatoevento.competition.name)
                                        Else
                                            .flagkey = ""
                                        End If
                                    End If
                                    .valido = True
                                End With
                            Else
                                ' The market exists but the runner does not, so the signal is kept
                                ' but made invalid and left out of later passes until it is
                                ' released or edited.
                                sg.valido = False
                                sg.nonrivalidare = True
                            End If
                        Else
                            ' The market id did not come back while others did, so the signal is
                            ' removed at the end of this method.
                            sg.dacancellare = True
                            sg.valido = False
                        End If
                    Next

                End If

                'ricerca per nome evento
                Dim linguaric As String() = {"en", "it", "es"}
                For Each l In linguaric
                    Dim listaemercati2 As New List(Of String)
                    Dim listaeventypeid2 As New List(Of String)
                    Dim lsegdacaricare2 As New List(Of cl_Segnale)
                    For Each s In m_listasegnali.FindAll(Function(sig) sig.metodoriconosc = SEGNALI_Riconoscimento.eventname_mkttype_selname And sig.linguariconosc.ToLower = l And (sig.betType = "BACK" Or sig.betType = "LAY") And (idspecifico = "" Or sig.id = idspecifico) And sig.nonrivalidare = False)
                        ' Signals without a market type cannot be matched by name and are not
                        ' queued.
                        If s.marketType.Length > 0 Then
                            If s.marketType <> "" And Not listaemercati2.Contains(s.marketType) Then listaemercati2.Add(s.marketType)
                            If s.eventTypeId <> "" And Not listaeventypeid2.Contains(s.eventTypeId) Then listaeventypeid2.Add(s.eventTypeId)
                            lsegdacaricare2.Add(s)
                        End If
                    Next
                    If listaemercati2.Count > 0 Then
                        ' Window in UTC from 2 hours before now to 22 hours after; at 12:00 UTC it
                        ' covers 10:00 today to 10:00 tomorrow, so matches that started up to two
                        ' hours ago are still found.
                        Dim dataoraora As Date = Now().ToUniversalTime 'mettiamo la +2h perchè passato
                        Dim date1 = dataoraora.AddHours(-2)
                        Dim date2 = date1.AddHours(24)
                        ' A hand-built JSON fragment for the marketStartTime filter, with both
                        ' bounds formatted by daDataAStringa.
                        Dim marketstarttime As String = """marketStartTime"" : {""from"":""" & ModApiBetfair.daDataAStringa(date1) & """,""to"":""" & ModApiBetfair.daDataAStringa(date2) & """}"

                        'selezione codice paese
                        Dim catalogo As List(Of MarketCatalogue) = Await ModApiBetfair.ListMarketCatalogue("", listaeventypeid2, Nothing, Nothing, Nothing, Nothing, Nothing, listaemercati2, "", 0, "", marketstarttime, False, False, False, False, l, 1000, Nothing, Nothing, False, False)

                        If catalogo IsNot Nothing Then

                            'raggruppiamo per 200 mercati per volta
                            Do While catalogo.Count > 0
                                Dim GROUPLIST As New List(Of String)
                                For Each mc In catalogo.ToList
                                    GROUPLIST.Add(mc.marketId)
                                    catalogo.Remove(mc) 'li togliamo per segnare le chiamate anche negativo
                                    If GROUPLIST.Count = 200 Then Exit For
                                Next

                                'ricaviamo tutti i market id secondo la lingua definita
                                Dim catalogo2 As List(Of MarketCatalogue) = Await ModApiBetfair.ListMarketCatalogue("", listaeventypeid2, Nothing, GROUPLIST, Nothing, Nothing, Nothing, listaemercati2, "", 0, "", marketstarttime, False, False, True, False, l, 1000, Nothing, Nothing, False, False)

                                'poi andiamo a ricercare uno ad uno gli id
                                If catalogo2 IsNot Nothing Then
                                    For Each sg In lsegdacaricare2
                                        ' The first market in the group with the same market type
                                        ' and exactly the same event name is used; a signal that
                                        ' finds nothing in this group can still match in a later
                                        ' group.
                                        Dim mercatoevento = catalogo2.Find(Function(m) m.description.marketType = sg.marketType And m.event.name = sg.eventName)

                                        If mercatoevento IsNot Nothing Then
                                            'poi cerchiamo l'handicap ecc.. con il tipo di selezione
                                            For Each RR In mercatoevento.runners
                                                ' Runner names are changed in place on the fetched
                                                ' objects, replacing " v " with " - " so they
                                                ' compare the same way as the normalised selection
                                                ' name.
                                                RR.runnerName = RR.runnerName.Replace(" v ", " - ")
                                            Next
                                            Dim selectionname As String = sg.selectionName.Replace(" v ", " - ")
                                            ' A two-word name without " - " is reduced to its
                                            ' second word; "Manchester United" becomes "United"
                                            ' and then matches the runner "Manchester United" via
                                            ' Contains. The match is a case-sensitive substring
                                            ' test and picks the first runner that contains it.
                                            If Not sg.selectionName.Contains(" - ") AndAlso sg.selectionName.Contains(" ") Then
                                                Dim splttd = sg.selectionName.Split({" "}, StringSplitOptions.None)
                                                If splttd.Length = 2 Then selectionname = splttd(1)
                                            End If

                                            Dim sel = mercatoevento.runners.Find(Function(r) r.runnerName.Contains(selectionname))
                                            If sel IsNot Nothing Then
                                                With sg
                                                    .marketName = mercatoevento.marketName
                                                    .marketID = mercatoevento.marketId
                                                    .eventId = mercatoevento.event.id
                                                    .starttime = mercatoevento.marketStartTime
                                                    .eventTypeId = mercatoevento.eventType.Id
                                                    .selectionID = sel.selectionId
                                                    .handicap = sel.handicap
                                                    If mercatoevento.event.countryCode IsNot Nothing AndAlso mercatoevento.event.countryCode <> "" Then
                                                        .flagkey = mercatoevento.event.countryCode
                                                    Else
                                                        If mercatoevento.competition IsNot Nothing Then
                                                            .flagkey = GetImageKeyFromCompetition(mercatoevento.competition.name)
                                                        Else
                                                            .flagkey = ""
                                                        End If
                                                    End If

                                                    'qui ora verifichiamo che non esiste lo stesso segnale già validato in precedenza per idmkt_idsel
                                                    If m_listasegnali.Find(Function(als) als.provider = sg.provider AndAlso als.marketID = sg.marketID AndAlso als.selectionID = sg.selectionID AndAlso als.handicap = sg.handicap AndAlso als.betType = sg.betType AndAlso als.id <> sg.id) Is Nothing Then 'non esiste
                                                        .valido = True
                                                        .metodoriconosc = SEGNALI_Riconoscimento.idmkt_idsel
                                                    Else
                                                        .dacancellare = True
                                                    End If
                                                End With
                                            End If
                                        End If
                                    Next
                                End If
                            Loop 'elaboriamo la lista di 200 alla volta

                        End If
                    End If

                    'i segnali non riconosciuti non vengono rivalidati
                    For Each s In lsegdacaricare2.FindAll(Function(sig) Not sig.valido)
                        s.nonrivalidare = True
                    Next
                Next

                'verifica le fonti: solo validi se ha valid only, e comunque entro 8 ore dalla partenza

                For Each f In m_Fonti
                    ' Two rules per source: with validonly, drop signals that are invalid or
                    ' started more than 8 hours ago; for every source, drop signals with a set
                    ' start time more than 8 hours in the past. A 12:00 start is dropped at the
                    ' first pass after 20:00. Signals whose sourceid matches no entry in m_Fonti
                    ' are not touched by either rule.
                    m_listasegnali.FindAll(Function(s) s.sourceid = f.id And f.validonly = True And (Not s.valido Or s.starttime.AddHours(8) < Now)).ForEach(Sub(s) m_listasegnali.Remove(s))
                    'se non esclude allora cancelliamo la partita prima di 8 ore
                    m_listasegnali.FindAll(Function(s) s.sourceid = f.id And s.starttime > Date.MinValue And s.starttime.AddHours(8) < Now).ForEach(Sub(s) m_listasegnali.Remove(s))
                Next
                'rimuoviamo per riprovare a cancellare
                m_listasegnali.FindAll(Function(s) s.dacancellare).ToList.ForEach(Sub(e) m_listasegnali.Remove(e))

                'frmSegnaliLista
                GLOB_frmSegnaliLista?.AggiornaListaSegnali()
                'Aggiorna colori segnali su frmMercato
                For Each c As frmMercato In Application.OpenForms.OfType(Of frmMercato)
                    ' Each open market window re-reads the signal state so its colours follow the
                    ' new validity.
                    c.verificaPresenzaSegnali()
                Next
                'frmEventiWatchList
                GLOB_frmwatchlist?.verificaPresenzaSegnali()

                'Aggiorna stato segnali nella lista eventi
                GLOB_frmeventi.SR_Segnali_AggiornaStatoSegnali()
                'Aggiungiamo a monitorati
                If BTOptions.Segnali IsNot Nothing AndAlso BTOptions.Segnali.AutoAddToMonitor Then
                    Dim limitelistaraggiunto As Boolean = False
                    Dim contanuovi As Integer = 0

                    For Each als As cl_Segnale In m_listasegnali.FindAll(Function(s) s.valido)
                        If Not limitelistaraggiunto Then
                            If BTMercatiMonitorConta() >= BTOptions.Generale.NMAXmktMonitor Then
                                MessaggioErroreTemporizzato(String.Format(My.Resources.RisorseBT.Segnali_AddMktMonitor_Failed, BTOptions.Generale.NMAXmktMonitor.ToString), 300, 220, 10000, -1, -1, False)
                                limitelistaraggiunto = True
                                Continue For 'usciamo
                            Else
                                'prima di aggiungere confermare che non existe gia
                                Dim btm = getBTMercatobyID(als.marketID)

                                If btm Is Nothing Then
                                    btm = New clsBTMercato
                                    ' Signals whose market cannot be created are skipped without
                                    ' changing their validity.
                                    If Not Await btm.CreaMercato(als.eventTypeId, als.marketID, als.eventId) Then
                                        btm = Nothing 'se non riuscito a estrarlo
                                        Continue For 'saltiamo
                                    End If
                                    BTListaMercati.Add(btm)
                                    btm.monitor = True
                                    contanuovi += 1
                                Else
                                    If btm.monitor = False Then
                                        btm.monitor = True
                                        contanuovi += 1
                                    End If
                                End If

                            End If
                        End If
                    Next
                    If contanuovi > 0 Then
                        ' Subscriptions are refreshed once after the loop, through the stream or
                        ' the polling timers depending on the connection mode, and only when at
                        ' least one market was newly monitored.
                        If BTOptions.Betfair.modoESA Then ResubscribeMarkets() Else RicalcolaTimersMonitoratiNG()
                        GLOB_PrenotaNotificaVarMercMonitor = True
                    End If
                End If


                'mainSTATUS word
                If m_listasegnali.Count = 0 Then
                    frmMain.TSSL_Segnali.Text = My.Resources.RisorseBT.Segnali_Nessun_Segnale
                Else
                    frmMain.TSSL_Segnali.Text = String.Format(My.Resources.RisorseBT.Segnali_Contatore_Totali, m_listasegnali.Count.ToString, m_listasegnali.FindAll(Function(s) s.valido).Count.ToString)
                End If
                frmMain.TSSL_Segnali.Visible = True


            Catch ex As Exception
                Dim metodo = Reflection.MethodBase.GetCurrentMethod()
                Dim firma = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            End Try
        End Function

        'Restituisce True se tutto OK
        Public Async Function AggiornaSegnaliDaFonte(idFonte As String, silente As Boolean) As Task(Of Boolean)
            Dim fonte As cl_Segnali_Fonte = m_Fonti.Find(Function(f) f.id = idFonte)
            Try
                If fonte IsNot Nothing Then
                    'remove dalla lista i segnali non validi importati dalla fonte
                    For Each s In m_listasegnali.FindAll(Function(seg) seg.sourceid = idFonte And Not seg.valido).ToList
                        m_listasegnali.Remove(s)
                    Next

                    'lista Csv
                    Dim ListaCSV As New List(Of String)
                    ' The URL wins when both are set; with neither set, no lines are read, nothing
                    ' is imported, and the method still returns True.
                    If fonte.url.Length > 0 Then
                        Using client As New Net.Http.HttpClient()
                            ' No-cache asks intermediate caches not to serve an older copy of the
                            ' CSV.
                            client.DefaultRequestHeaders.CacheControl = New Net.Http.Headers.CacheControlHeaderValue With {.NoCache = True}

                            Dim stream As IO.Stream = Await client.GetStreamAsync(fonte.url)
                            ' The response is always decoded as UTF-8.
                            Using reader As New IO.StreamReader(stream, System.Text.Encoding.UTF8)
                                Do While (reader.EndOfStream = False)
                                    ListaCSV.Add(reader.ReadLine)
                                Loop
                                reader.Close()
                            End Using
                        End Using
                    ElseIf fonte.nomefile.Length > 0 Then
                        Try
                            Using file As IO.StreamReader = IO.File.OpenText(fonte.nomefile)
                                Do While (file.EndOfStream = False)
                                    ListaCSV.Add(file.ReadLine)
                                Loop
                                file.Close()
                            End Using
                        Catch ex As Exception
                            ' File errors are handled here and return False without changing
                            ' lastupdate, so an auto-update source keeps the value the timer
                            ' stamped and retries after its interval.
                            If Not silente Then ShowBT_MSGBOX(frmMain, ex.Message, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 400, 250, True, "")
                            Return False 'unable to find or read or open the csv file
                        End Try
                    End If

                    ImportaDaRigheCSV(ListaCSV, fonte)
                    ' Stamped after a successful import; the auto-update timer has already stamped
                    ' the time it started.
                    fonte.lastupdate = Now()

                Else
                    For Each s In m_listasegnali.FindAll(Function(seg) seg.sourceid = idFonte).ToList
                        m_listasegnali.Remove(s)
                    Next
                End If
                Return True
            Catch ex As Exception
                Dim metodo = Reflection.MethodBase.GetCurrentMethod()
                Dim firma = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
                ' Download and import errors still stamp lastupdate, so a failing URL waits a full
                ' interval before the timer tries it again.
                fonte.lastupdate = Now()
                If Not silente Then ShowBT_MSGBOX(frmMain, ex.Message, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 400, 250, True, "")
                Return False
            End Try
        End Function


    End Class


End Module
