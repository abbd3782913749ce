Imports System.Net.Sockets
Imports SyriRen.BTConstants
Imports Betfair.ESAClient.Protocol
Imports System.Math
Imports Betfair.ESAClient.Cache
Imports Betfair.ESASwagger.Model

Partial Public Class frmEventi
    Inherits System.Windows.Forms.Form

#Region "Variabili"

    ' COLONNE LISTVIEW MERCATI

    ' Dichiaro un array con il tipo di ordinamento ASC / DESC per ogni colonna della lista

    ' Dichiaro un array con il tipo di ordinamento ASC / DESC per ogni colonna della lista

#End Region

#Region "Funzioni Generiche"

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Ordinamento lista eventi
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' colonna (indice) da ordinare, forzaAscending = forza ordinamento crescente
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub OrdinaColonnaEventi(ByVal colonna As Integer, ByVal forzaAscending As Boolean)

        Try

            ' Determina il tipo di ordinamento
            If forzaAscending Then
                ' Forcing ascending ignores the stored order. Otherwise, a column never sorted
                ' (None) or last sorted descending goes ascending, and an ascending one flips to
                ' descending. The order array needs an entry for every column; an index past its
                ' end throws, and no sort happens.
                ordinamento_LVEventi(colonna) = SortOrder.Ascending
            Else
                If ordinamento_LVEventi(colonna) = SortOrder.Descending Or ordinamento_LVEventi(colonna) = SortOrder.None Then ' Crescente
                    ordinamento_LVEventi(colonna) = SortOrder.Ascending
                Else ' decrescente
                    ordinamento_LVEventi(colonna) = SortOrder.Descending
                End If
            End If


            ' Specifica il valore da utilizzare per il confronto
            Dim ordinamento As New clsListViewItemComparer(colonna)

            ' Indica se stiamo ordinando un campo decimale
            ordinamento.isDecimal = (colonna = CHNumMerc.Index)
            ' Column 2 is compared as a date and the market-count column as a decimal. All other
            ' columns compare as text.
            ordinamento.isDate = (colonna = 2)
            ' Specifica il tipo di ordinamento
            ordinamento.sortOrder = ordinamento_LVEventi(colonna)

            ' Specifica l'oggetto deputato all'ordinamento
            lvEventi.ListViewItemSorter = ordinamento

            ' Ordina che sia bello e fatto!
            lvEventi.Sort()

            ' Remove item sorter so to not interfere with manual adding/inserting of items
            lvEventi.ListViewItemSorter = Nothing

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Ordina colonne lista mercati
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub lvMercati_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles lvMercati.ColumnClick

        Try

            ModMain.LASTACTIVITYTIME = Now

            'Se è la colonna anteprima non fa nulla
            If e.Column = 0 Then Exit Sub

            ' Determine the new sort order.
            Dim sort_order As SortOrder
            ' The first click on a column sorts it ascending, and each later click reverses it.
            ' The order is kept per column, so switching columns does not reset the others.
            If ordinamento_LVMercati(e.Column) = SortOrder.Descending Or ordinamento_LVMercati(e.Column) = SortOrder.None Then ' Crescente
                sort_order = SortOrder.Ascending
            Else ' decrescente
                sort_order = SortOrder.Descending
            End If


            ' Save the new sort order.
            ordinamento_LVMercati(e.Column) = sort_order

            ' Specifica il valore da utilizzare per il confronto
            Dim ordinamento As New clsListViewItemComparer(e.Column)

            ' Indica se stiamo ordinando un campo decimale
            ordinamento.isDecimal = (e.Column = COLONNAMKTNRORUNNERS Or e.Column = COLONNAMKTMATCHED Or e.Column = COLONNAMKTLIQ Or e.Column = COLONNAMKTMINPUNTA Or e.Column = COLONNAMKTMINBANCA Or e.Column = COLONNAMKTPERCPUNTA Or e.Column = COLONNAMKTPERCBANCA Or e.Column = COLONNAMKTORDATT Or e.Column = COLONNAMKTORDESEG Or e.Column = COLONNAMKTORDPART Or e.Column = COLONNAMKTMAXMINPL)
            ' Specifica il tipo di ordinamento
            ordinamento.sortOrder = ordinamento_LVMercati(e.Column)


            ' Specifica l'oggetto deputato all'ordinamento
            lvMercati.ListViewItemSorter = ordinamento

            ' Ordina che sia bello e fatto!
            lvMercati.Sort()

            ' Remove item sorter so to not interfere with manual adding/inserting of items
            lvMercati.ListViewItemSorter = Nothing

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

#End Region

#Region "Lista Preferiti"

#Region "Gestione Lista Preferiti"



#End Region

#End Region

#Region "Lista OVER UNDER"

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Aggiorna i prezzi over under
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' market = oggetto mercato da aggiornare
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub OVERUNDER_Fill(ByRef m As MarketBook)

        Try

            Dim col As Integer

            ' Columns 1 to 9 each show one market, matched through the column Tag holding its
            ' market id. A column whose Tag is still empty matches no market. The loop does not
            ' stop at the first match, so every column bound to this market is updated.
            For col = 1 To 9
                ' Se questo mercato esiste come colonna del mio LV
                If lvOverUnder.Columns(col).Tag = m.marketId Then
                    Select Case m.status

                        ' aperto
                        Case MarketStatus.OPEN

                            ' Rows 0 and 1 take the first back and lay price of runner 0, and rows
                            ' 3 and 4 those of runner 1, so the market must have at least two
                            ' runners. An empty ladder blanks the cell rather than leaving the old
                            ' price.
                            If m.runners(0).ex.availableToBack.Count > 0 Then
                                SetLVSubItem(lvOverUnder.Items(0).SubItems(col), m.runners(0).ex.availableToBack.Item(0).price.ToString(), BTOptions.Colori.COLORESFONDOPUNTA, m_colore_testopunta, False)
                            Else
                                SetLVSubItem(lvOverUnder.Items(0).SubItems(col), "", BTOptions.Colori.COLORESFONDOPUNTA, m_colore_testopunta, False)
                            End If

                            If m.runners.Item(0).ex.availableToLay.Count > 0 Then
                                SetLVSubItem(lvOverUnder.Items(1).SubItems(col), m.runners(0).ex.availableToLay.Item(0).price.ToString(), BTOptions.Colori.COLORESFONDOBANCA, m_colore_testobanca, False)
                            Else
                                SetLVSubItem(lvOverUnder.Items(1).SubItems(col), "", BTOptions.Colori.COLORESFONDOBANCA, m_colore_testobanca, False)
                            End If

                            ' se disponibile il valore, cambia prezzo punta e banca
                            ' del secondo runner
                            If m.runners(1).ex.availableToBack.Count > 0 Then
                                SetLVSubItem(lvOverUnder.Items(3).SubItems(col), m.runners(1).ex.availableToBack.Item(0).price.ToString(), BTOptions.Colori.COLORESFONDOPUNTA, m_colore_testopunta, False)
                            Else
                                SetLVSubItem(lvOverUnder.Items(3).SubItems(col), "", BTOptions.Colori.COLORESFONDOPUNTA, m_colore_testopunta, False)
                            End If

                            If m.runners(1).ex.availableToLay.Count > 0 Then
                                SetLVSubItem(lvOverUnder.Items(4).SubItems(col), m.runners(1).ex.availableToLay.Item(0).price.ToString(), BTOptions.Colori.COLORESFONDOBANCA, m_colore_testobanca, False)
                            Else
                                SetLVSubItem(lvOverUnder.Items(4).SubItems(col), "", BTOptions.Colori.COLORESFONDOBANCA, m_colore_testobanca, False)
                            End If

                            ' sospeso
                        Case MarketStatus.SUSPENDED

                            ' Row 2 holds the goal-line labels, so it keeps its text when the
                            ' market is suspended or closed. Any other status leaves the cells as
                            ' they were.
                            For i = 0 To 4
                                If i <> 2 Then SetLVSubItem(lvOverUnder.Items(i).SubItems(col), "S", BTOptions.Colori.COLOREMERCATOSOSPESO, IdealTextColor(BTOptions.Colori.COLOREMERCATOSOSPESO), False)
                            Next

                            ' Chiuso
                        Case MarketStatus.CLOSED

                            For i = 0 To 4
                                If i <> 2 Then SetLVSubItem(lvOverUnder.Items(i).SubItems(col), "C", BTOptions.Colori.COLOREMERCATOCHIUSO, IdealTextColor(BTOptions.Colori.COLOREMERCATOCHIUSO), False)
                            Next

                    End Select

                End If
            Next
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Crea la lista delle OVER UNDER completa
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub OVERUNDER_Crea()

        ' This builds five rows of ten cells. OVERUNDER_Fill addresses rows 0, 1, 3 and 4 by
        ' index, so the row order here must stay fixed.
        Dim ListItem As ListViewItem

        Try
            lvOverUnder.Tag = "" 'Non ci sono campioni aperti
            lvOverUnder.Items.Clear() ' Svuoto la lista

            'Pulisco le colonne
            For i As Integer = 1 To 9
                ' Clearing the column Tags unbinds every market until a column is assigned again.
                lvOverUnder.Columns(i).Tag = "" 'Non ci sono campioni aperti
            Next i

            ' Automatic sorting would reorder the rows and break the index-based addressing used
            ' when prices arrive.
            lvOverUnder.Sorting = SortOrder.None

            'Creo la prima riga (descrizioni mr)
            ListItem = lvOverUnder.Items.Add(My.Resources.RisorseBT.Under_DescrMercato)
            ' Without this, subitems take the item's colours and font, and the per-cell back and
            ' lay colouring would not show.
            ListItem.UseItemStyleForSubItems = False
            For i As Integer = 1 To 9 ' (colonna) da 1 a 9 
                ListItem.SubItems.Add("")
            Next i

            'Creo la riga sottostante che serve solo come separatore fra le 2 righe
            ListItem = lvOverUnder.Items.Add("")
            ListItem.UseItemStyleForSubItems = False
            For i As Integer = 1 To 9 ' (colonna) da 1 a 9 
                ListItem.SubItems.Add("")
            Next i

            'Crezione scritture della terza riga
            ListItem = lvOverUnder.Items.Add("")
            ListItem.UseItemStyleForSubItems = False
            For i As Integer = 1 To 9 ' (colonna) da 1 a 9 
                ' Labels run from "0,5" in column 1 to "8,5" in column 9. The comma is fixed text,
                ' not the current culture's separator. Add returns the new subitem, so its back
                ' colour is set in the same statement.
                ListItem.SubItems.Add((i - 1).ToString + ",5").BackColor = System.Drawing.SystemColors.Control
                ListItem.SubItems(i).Font = m_fontBoldOverUnder
                ListItem.SubItems(i).ForeColor = System.Drawing.Color.Black ' Il testo è di colore nero
            Next i

            'Crezione scritture della quarta riga
            ListItem = lvOverUnder.Items.Add(My.Resources.RisorseBT.Over_DescrMercato)
            ListItem.UseItemStyleForSubItems = False
            For i As Integer = 1 To 9 ' (colonna) da 1 a 9 
                ListItem.SubItems.Add("")
            Next i

            'Creo l'ultima riga vuota
            ListItem = lvOverUnder.Items.Add("")
            ListItem.UseItemStyleForSubItems = False
            For i As Integer = 1 To 9 ' (colonna) da 1 a 9 
                ListItem.SubItems.Add("")
            Next i


        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

#End Region

    Private Sub RenameDefaultGroup(ByRef lv As ListView, ByVal newText As String)

        Try

            ' DefaultGroup is not public on ListView, so it is read by reflection. If the property
            ' is not found or its value is Nothing, the exception is caught and the header keeps
            ' its text.
            Dim currInfo = lv.GetType.GetProperty("DefaultGroup", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            Dim grp As ListViewGroup = currInfo.GetValue(lv)
            grp.Header = newText

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Mercato selezionato
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub lvMercati_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvMercati.SelectedIndexChanged

        Dim market As clsBTMercato
        Dim idEvento As String

        Try

            ModMain.LASTACTIVITYTIME = Now

            ' Abilita o disabilita i pulsanti in base alla selezione
            Select Case lvMercati.SelectedItems.Count
                Case 1
                    'Se il mercato selezionato è già monitorato disattivo il pulsante monitor
                    market = getBTMercatobyID(lvMercati.SelectedItems(0).Tag)
                    ' A market not found by id can still be monitored, so the button is enabled.
                    If market Is Nothing Then
                        BtnAddMonitor.Enabled = True
                    Else
                        BtnAddMonitor.Enabled = Not market.monitor
                    End If

                    'se il mercato è già presente all'interno dei preferiti accendo il tasto di rimozione da preferiti
                    ' il tag della subitem 0 contiene l'id evento in seconda posizione
                    idEvento = lvMercati.SelectedItems(0).SubItems(0).Tag.Split(",")(1)
                    If PREF_GiaPreferito(m_idsport, idEvento, lvMercati.SelectedItems(0).Tag) Then
                        BtnAddPref.Enabled = False
                        BtnRemovePref.Enabled = True
                    Else
                        BtnAddPref.Enabled = True
                        BtnRemovePref.Enabled = False
                    End If
                Case Else
                    ' With nothing selected, all three buttons are disabled. With several
                    ' selected, all are enabled without checking monitor or favourite state.
                    BtnAddMonitor.Enabled = lvMercati.SelectedItems.Count > 0
                    BtnAddPref.Enabled = lvMercati.SelectedItems.Count > 0
                    BtnRemovePref.Enabled = lvMercati.SelectedItems.Count > 0
            End Select

            ' Disegno eventuali intestazioni cambiate.
            If GLOB_ISTEMASCURO Then
                forzaRidisegnoOltreHeader(lvMercati)
            End If

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

#Region "Gestione Appena Arriva uno Smartposting e/o un Aggiornamento Ordini"

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Aggiorna la colonna con gli ordini a lista mercati se necessario 
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' mercato = oggetto mercato
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub SR_NOTIFICA_UpdateBetsOnMarketList(ByRef mercato As clsBTMercato)

        Dim BetfairScAttive As Integer
        Dim BetfairSCAbbinaTot As Integer
        Dim BetfairSCAbinaParz As Integer
        Dim dblGuadagnoMin As Decimal
        Dim dblGuadagnoMax As Decimal
        Dim listitem As ListViewItem

        Try

            ' The bet counts come from runner 0 only. A market without runners throws, and its row
            ' is left unchanged.
            BetfairScAttive = mercato.BTRunner(0).NroScNonAbbinate
            BetfairSCAbinaParz = mercato.BTRunner(0).NroScAbbinateParzialmente
            BetfairSCAbbinaTot = mercato.BTRunner(0).NroScAbbinateTotalmente
            dblGuadagnoMax = mercato.MKT_MaxPL
            dblGuadagnoMin = mercato.MKT_MinPL

            ' Prendo la riga mercato dal LV
            listitem = GetLVItembyTag(lvMercati, mercato.idMercato)
            If Not listitem Is Nothing Then
                ' Update del count della riga mercato
                If COLONNAMKTORDATT >= 0 Then SetLVSubItem(listitem.SubItems(COLONNAMKTORDATT), BetfairScAttive.ToString, Nothing, Nothing, BetfairScAttive > 0)
                If COLONNAMKTORDPART >= 0 Then SetLVSubItem(listitem.SubItems(COLONNAMKTORDPART), BetfairSCAbinaParz.ToString, Nothing, Nothing, BetfairSCAbinaParz > 0)
                If COLONNAMKTORDESEG >= 0 Then SetLVSubItem(listitem.SubItems(COLONNAMKTORDESEG), BetfairSCAbbinaTot.ToString, Nothing, Nothing, BetfairSCAbbinaTot > 0)

                ' Update della colonna PL min - max
                ' Imposta i PL massimi e minimi tenendo conto delle commissioni
                If BTOptions.Generale.PLNETTO Then
                    ' Commission is taken only from positive outcomes, so a loss keeps its value.
                    ' For example, with a multiplier of 0.95 a profit of 10.00 becomes 9.50, while
                    ' -4.00 stays -4.00. This runs before the equality test, so the net figures
                    ' are the ones compared.
                    If dblGuadagnoMin > 0 Then dblGuadagnoMin *= mercato.MoltiplicatoreCommissioni
                    If dblGuadagnoMax > 0 Then dblGuadagnoMax *= mercato.MoltiplicatoreCommissioni
                End If

                ' Se esiste una pl max/min crea la stringa di testo in formato
                ' numerico pulito se min e max coincidono, altrimenti nel formato x / y
                If dblGuadagnoMin <> Decimal.Zero Or dblGuadagnoMax <> Decimal.Zero Then
                    ' Min and max count as one value when they differ by less than 0.01, the
                    ' precision shown. For example, 4.996 and 5.004 both show as 5.00, so the cell
                    ' reads "5.00" in the colour for its sign, and is bold only if some bet is
                    ' partly or fully matched. Otherwise the cell reads "min / max" in the theme
                    ' text colour and is never bold.
                    If CDbl(Abs(dblGuadagnoMin - dblGuadagnoMax)) < 0.01 Then
                        SetLVSubItem(listitem.SubItems(COLONNAMKTMAXMINPL), FormatNumber(dblGuadagnoMin, 2), Nothing, getColorFromDecimal(dblGuadagnoMin, False), BetfairSCAbinaParz + BetfairSCAbbinaTot > 0)
                    Else
                        SetLVSubItem(listitem.SubItems(COLONNAMKTMAXMINPL), FormatNumber(dblGuadagnoMin, 2) & " / " & FormatNumber(dblGuadagnoMax, 2), Nothing, temaSelezionato.listviewTesto, False)
                    End If


                Else
                    SetLVSubItem(listitem.SubItems(COLONNAMKTMAXMINPL), "", Nothing, Nothing, False)
                End If
            End If

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            LogError(ex, metodo)
        End Try

    End Sub

#Region "Gestione Lista Preferiti"



#End Region

#End Region

    Public Sub SetRicevitore(ByRef ricevitore As cl_ricevitoreRIS)
        ' Assigning the WithEvents field connects any Handles clauses for m_ricevitoreris to the
        ' new receiver and disconnects those of the previous one.
        m_ricevitoreris = ricevitore
        ' Grid lines are hidden under the dark theme and shown otherwise, for all six lists alike.
        If GLOB_ISTEMASCURO Then
            lvEventi.GridLines = False
            lvMercati.GridLines = False
            lvPreferiti.GridLines = False
            lvOverUnder.GridLines = False
            ListaCompetizioni.GridLines = False
            listaNazioni.GridLines = False
        Else
            lvEventi.GridLines = True
            lvMercati.GridLines = True
            lvPreferiti.GridLines = True
            lvOverUnder.GridLines = True
            ListaCompetizioni.GridLines = True
            listaNazioni.GridLines = True
        End If
    End Sub

#Region "Stato/Segnale"

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Aggiorna il marker di trend (T) nelle liste eventi e mercati
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub SR_Segnali_AggiornaStatoSegnali()

        Try
            'AGGIORANMENTO LISTA EVENTI
            For Each Item As ListViewItem In lvEventi.Items
                'Se l'evento ha segnali in corso
                If GLOB_GestoreSegnali.ContaSegnaliValidiEvento(Item.Tag) <> 0 Then
                    ' se non vi è la T nello stato eventi inserisci la T
                    If Not Item.SubItems(1).Tag.Contains("T") Then
                        ' The T is appended only once. Removal replaces every T, so the status tag
                        ' must not use the letter for anything else. Event status tags must
                        ' already be strings here, whereas market tags may be Nothing.
                        Item.SubItems(1).Tag &= "T"
                    End If

                    'l'evento non ha segnali in corso
                Else
                    'rimuovo il marker di trend dal valore dello stato
                    If Item.SubItems(1).Tag.Contains("T") Then
                        ' Changing a Tag does not repaint the row, which is why each list is
                        ' invalidated after its loop.
                        Item.SubItems(1).Tag = Item.SubItems(1).Tag.Replace("T", "")
                    End If

                End If

            Next

            ' Visualizza i cambiamenti fatti sull'interfaccia grafica
            lvEventi.Invalidate()

            'AGGIORNAMENTO LISTA MERCATI
            For Each Item As ListViewItem In lvMercati.Items
                'Se il mercato ha segnali in corso
                If GLOB_GestoreSegnali.ContaSegnaliValidiMercato(Item.Tag) > 0 Then
                    ' se non vi è la T nello stato mercato inserisci la T
                    If Item.SubItems(2).Tag Is Nothing Then
                        ' A market row with no status tag gets one holding just the marker.
                        Item.SubItems(2).Tag = "T"
                    ElseIf Not Item.SubItems(2).Tag.Contains("T") Then
                        Item.SubItems(2).Tag &= "T"
                    End If

                    'il mercato non ha segnali in corso
                Else
                    'rimuovo il marker di trend dal valore dello stato
                    If Item.SubItems(2).Tag IsNot Nothing AndAlso Item.SubItems(2).Tag.Contains("T") Then
                        Item.SubItems(2).Tag = Item.SubItems(2).Tag.Replace("T", "")
                    End If

                End If

            Next

            ' Visualizza i cambiamenti fatti sull'interfaccia grafica
            lvMercati.Invalidate()


        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

#End Region

End Class
