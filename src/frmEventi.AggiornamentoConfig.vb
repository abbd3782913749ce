' Reapplies the user's saved options to the events form. It can reload the sports list, switch the
' result columns on or off, rebuild the market list view's columns in the saved order, refresh
' button tooltips with active shortcut keys, and reload the markets. The column rebuild stores
' each optional column's position in a COLONNAMKT field, or -1 when the column is left out, and
' gives leftover width to the market-name column. The markets reload runs only after the columns
' and panel layout are set, and result updates and theme styling come last. An error at any step
' is logged and skips every later step.
Imports Betfair
Imports Betfair.ESAClient
Imports Betfair.ESAClient.Auth
Imports Betfair.ESAClient.Cache
Imports Betfair.ESAClient.Protocol
Imports SyriRen.frmThreadStarts
Imports SyriRen.typeStateSelezione
Imports SyriRen.typeTipoMarket
Imports System.Data.Common
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Net.Http
Imports Microsoft.Web.WebView2.Core

Partial Public Class frmEventi
    Inherits System.Windows.Forms.Form

#Region "Init OPZIONI E INTERFACCIA"

    ''' <summary>
    ''' Because this is an Async Sub, callers cannot await it. The code before the first Await runs
    ''' synchronously on the caller's thread, and the rest resumes later. Exceptions, including
    ''' those from awaited calls, end up in this method's own handler.
    ''' </summary>
    Public Async Sub SR_AggiornamentoCFG(ByVal editatecolonneSR As Boolean, ByVal editatishortcuts As Boolean, ByVal aggiornamercati As Boolean, ByVal ricaricasports As Boolean, ByVal afterlogin As Boolean)
        Try

            ' afterlogin takes precedence over ricaricasports, so when both are true only the call
            ' with False runs. When both are false, the sports list is left as it is.
            If afterlogin Then
                SR_ElencaSports(False)
            ElseIf ricaricasports Then
                SR_ElencaSports(True)
            End If

            ' The result columns are switched only when the wanted state differs from
            ' m_colonneRisultatiAttive, so repeated calls don't add or remove them twice.
            ' VariazioneTipsters still runs on every call while the columns are wanted, even if
            ' they are already active.
            If Me.DevonoEsserciColonneRis = True Then
                If m_colonneRisultatiAttive = False Then 'oppure è la prima volta
                    Me.SR_SetColonneRisAttive(True)
                End If
                Me.VariazioneTipsters()
            Else
                If m_colonneRisultatiAttive = True Then
                    'le disattivo
                    Me.SR_SetColonneRisAttive(False)
                End If

            End If


            ' Text colours for punta and banca cells are recomputed from the configured background
            ' colours on every call, so a changed background colour takes effect the next time
            ' this runs.
            m_colore_testopunta = IdealTextColor(BTOptions.Colori.COLORESFONDOPUNTA)
            m_colore_testobanca = IdealTextColor(BTOptions.Colori.COLORESFONDOBANCA)


            ' lunghezzaout adds up the width of every column placed, and the step after the loop
            ' uses it to give the market-name column whatever space is left.
            Dim lunghezzaout As Integer = 0

            With lvMercati.Columns
                ' The column collection is emptied and rebuilt from the same header objects each
                ' time, so calling again never duplicates columns. The three fixed columns always
                ' sit at positions 0, 1 and 2, with widths totalling 205.
                .Clear()
                .Add(MKTCH_ApriMerc)
                .Add(MKTCH_Stato)
                .Add(MKTCH_Mercato)
                MKTCH_ApriMerc.Width = 20
                lunghezzaout += 20
                MKTCH_Stato.Width = 55
                lunghezzaout += 55
                MKTCH_Mercato.Width = 130
                lunghezzaout += 130


                Dim arrsortorder() As String
                ' ColSelOrder is a comma-separated list of column names that sets the display
                ' order of the optional columns.
                arrsortorder = BTOptions.Generale.ColSelOrder.Split(",")

                ' Only the number of names is compared with the 18 default names. A saved list
                ' with any other count is replaced entirely by the default order.
                If arrsortorder.Count <> "EventName,StartTime,Score,MatchTime,Live,BT,OrdA,OrdP,OrdE,PL,VolAbb,Liq,NroSel,SF,QP,QB,PercBookP,PercBookB".Split(",").Count Then
                    'alcune colonne sono state aggiunte, mettendo il default
                    arrsortorder = "EventName,StartTime,Score,MatchTime,Live,BT,OrdA,OrdP,OrdE,PL,VolAbb,Liq,NroSel,SF,QP,QB,PercBookP,PercBookB".Split(",")
                End If


                ' nindex holds the index of the last column placed, and each enabled column
                ' increments it before inserting. The first optional column therefore lands at 3,
                ' right after the fixed ones, and each Insert appends at the current end. Disabled
                ' columns don't use up an index. Example: in filter mode with only EventName and
                ' Live enabled, COLONNAMKTEVENTONOME is 3, COLONNAMKTINGIOCO is 4, and every other
                ' COLONNAMKT field is -1.
                Dim nindex As Integer = 2 '0 1 2 per apri stato mercato
                For Each valore As String In arrsortorder
                    Select Case valore
                        Case "EventName"
                            ' The event-name column needs both filter mode and its option. In any
                            ' other mode its index is forced to -1 whatever the option says.
                            If m_modoricerca = modoRicerca.filtro Then
                                If BTOptions.Generale.ColSelR_EventName = True Then
                                    nindex += 1

                                    COLONNAMKTEVENTONOME = nindex
                                    lvMercati.Columns.Insert(nindex, MKTCH_Evento)
                                    MKTCH_Evento.Width = 120
                                    lunghezzaout += 120
                                Else
                                    COLONNAMKTEVENTONOME = -1
                                End If
                            Else
                                COLONNAMKTEVENTONOME = -1
                            End If
                        Case "StartTime"
                            ' The start-time column follows the same two checks as the event name:
                            ' filter mode first, then its own option.
                            If m_modoricerca = modoRicerca.filtro Then
                                If BTOptions.Generale.ColSelR_StartTime = True Then
                                    nindex += 1
                                    COLONNAMKTINIZIO = nindex
                                    lvMercati.Columns.Insert(nindex, MKTCH_Inizio)
                                    MKTCH_Inizio.Width = 110
                                    lunghezzaout += 110
                                Else
                                    COLONNAMKTINIZIO = -1
                                End If
                            Else
                                COLONNAMKTINIZIO = -1
                            End If
                        Case "Score"
                            If m_modoricerca = modoRicerca.filtro Then
                                ' The score column needs three things: filter mode, a sport id of
                                ' "1", "2" or "7522", and its option. If any one fails, the index
                                ' is -1.
                                If m_idsport = "1" Or m_idsport = "2" Or m_idsport = "7522" Then
                                    If BTOptions.Generale.ColSelR_Score = True Then
                                        nindex += 1
                                        COLONNAMKTRISULTATO = nindex
                                        lvMercati.Columns.Insert(nindex, MKTCH_Risultato)
                                        MKTCH_Risultato.Width = 60
                                        lunghezzaout += 60
                                    Else
                                        COLONNAMKTRISULTATO = -1
                                    End If
                                Else
                                    COLONNAMKTRISULTATO = -1
                                End If
                            Else
                                COLONNAMKTRISULTATO = -1
                            End If

                        Case "MatchTime"
                            If m_modoricerca = modoRicerca.filtro Then
                                ' The match-time column uses the same three checks as the score
                                ' column.
                                If m_idsport = "1" Or m_idsport = "2" Or m_idsport = "7522" Then
                                    If BTOptions.Generale.ColSelR_MatchTime = True Then
                                        nindex += 1
                                        COLONNAMKTTEMPOPARTITA = nindex
                                        lvMercati.Columns.Insert(nindex, MKTCH_TempoPartita)
                                        MKTCH_TempoPartita.Width = 80
                                        lunghezzaout += 80
                                    Else
                                        COLONNAMKTTEMPOPARTITA = -1
                                    End If
                                Else
                                    COLONNAMKTTEMPOPARTITA = -1
                                End If
                            Else
                                COLONNAMKTTEMPOPARTITA = -1
                            End If
                        Case "Live"
                            ' From this column onward, each column depends only on its own option
                            ' and appears in every search mode.
                            If BTOptions.Generale.ColSelR_Live = True Then
                                nindex += 1
                                COLONNAMKTINGIOCO = nindex
                                lvMercati.Columns.Insert(nindex, MKTCH_InGioco)
                                MKTCH_InGioco.Width = 45
                                lunghezzaout += 45
                            Else
                                COLONNAMKTINGIOCO = -1
                            End If
                        Case "BT"
                            If BTOptions.Generale.ColSelR_BT = True Then
                                nindex += 1
                                COLONNAMKTBETTINGTYPE = nindex
                                lvMercati.Columns.Insert(nindex, MKTCH_BETTINGTYPE)
                                MKTCH_BETTINGTYPE.Width = 25
                                lunghezzaout += 25
                            Else
                                COLONNAMKTBETTINGTYPE = -1
                            End If
                        Case "OrdA" '"OrdA,OrdP,OrdE,PL,VolAbb,Liq,NroSel,SF,QP,QB,PercBookP,PercBookB"
                            If BTOptions.Generale.ColSelR_OrdA = True Then
                                nindex += 1
                                COLONNAMKTORDATT = nindex
                                lvMercati.Columns.Insert(nindex, MKTCH_ORDATT)
                                MKTCH_ORDATT.Width = 22
                                lunghezzaout += 22
                            Else
                                COLONNAMKTORDATT = -1
                            End If
                        Case "OrdP"
                            If BTOptions.Generale.ColSelR_OrdP = True Then
                                nindex += 1
                                COLONNAMKTORDPART = nindex
                                lvMercati.Columns.Insert(nindex, MKTCH_ORDPART)
                                MKTCH_ORDPART.Width = 22
                                lunghezzaout += 22
                            Else
                                COLONNAMKTORDPART = -1
                            End If
                        Case "OrdE"
                            If BTOptions.Generale.ColSelR_OrdE = True Then
                                nindex += 1
                                COLONNAMKTORDESEG = nindex
                                lvMercati.Columns.Insert(nindex, MKTCH_ORDESEG)
                                MKTCH_ORDESEG.Width = 22
                                lunghezzaout += 22
                            Else
                                COLONNAMKTORDESEG = -1
                            End If
                        Case "PL"
                            If BTOptions.Generale.ColSelR_PL = True Then
                                nindex += 1
                                COLONNAMKTMAXMINPL = nindex
                                lvMercati.Columns.Insert(nindex, MKTCH_PL)
                                MKTCH_PL.Width = 80
                                lunghezzaout += 80
                            Else
                                COLONNAMKTMAXMINPL = -1
                            End If
                        Case "VolAbb"
                            If BTOptions.Generale.ColSelR_VolAbb = True Then
                                nindex += 1
                                COLONNAMKTMATCHED = nindex
                                lvMercati.Columns.Insert(nindex, MKTCH_Abbinate)
                                MKTCH_Abbinate.Width = 80
                                lunghezzaout += 80
                            Else
                                COLONNAMKTMATCHED = -1
                            End If
                        Case "Liq"
                            If BTOptions.Generale.ColSelR_Liq = True Then
                                nindex += 1
                                COLONNAMKTLIQ = nindex
                                lvMercati.Columns.Insert(nindex, MKTCH_Liq)
                                MKTCH_Liq.Width = 80
                                lunghezzaout += 80
                            Else
                                COLONNAMKTLIQ = -1
                            End If
                        Case "NroSel"
                            If BTOptions.Generale.ColSelR_NroSel = True Then
                                nindex += 1
                                COLONNAMKTNRORUNNERS = nindex
                                lvMercati.Columns.Insert(nindex, MKTCH_NSel)
                                MKTCH_NSel.Width = 43
                                lunghezzaout += 43
                            Else
                                COLONNAMKTNRORUNNERS = -1
                            End If

                        Case "SF"
                            If BTOptions.Generale.ColSelR_SF = True Then
                                nindex += 1
                                COLONNAMKTNOMEVINCENTE = nindex
                                lvMercati.Columns.Insert(nindex, MKTCH_Vincente)
                                MKTCH_Vincente.Width = 90
                                lunghezzaout += 90
                            Else
                                COLONNAMKTNOMEVINCENTE = -1
                            End If

                        Case "QP"
                            If BTOptions.Generale.ColSelR_QP = True Then
                                nindex += 1
                                COLONNAMKTMINPUNTA = nindex
                                lvMercati.Columns.Insert(nindex, MKTCH_VincentelQPunta)
                                MKTCH_VincentelQPunta.Width = 55
                                lunghezzaout += 55
                            Else
                                COLONNAMKTMINPUNTA = -1
                            End If


                        Case "QB"
                            If BTOptions.Generale.ColSelR_QB = True Then
                                nindex += 1
                                COLONNAMKTMINBANCA = nindex
                                lvMercati.Columns.Insert(nindex, MKTCH_VincenteQBanca)
                                MKTCH_VincenteQBanca.Width = 55
                                lunghezzaout += 55
                            Else
                                COLONNAMKTMINBANCA = -1
                            End If


                        Case "PercBookP"
                            If BTOptions.Generale.ColSelR_PercBookP = True Then
                                nindex += 1
                                COLONNAMKTPERCPUNTA = nindex
                                lvMercati.Columns.Insert(nindex, MKTCH_BookPunta)
                                MKTCH_BookPunta.Width = 50
                                lunghezzaout += 50
                            Else
                                COLONNAMKTPERCPUNTA = -1
                            End If


                        Case "PercBookB"
                            If BTOptions.Generale.ColSelR_PercBookB = True Then
                                nindex += 1
                                COLONNAMKTPERCBANCA = nindex
                                lvMercati.Columns.Insert(nindex, MKTCH_BookBanca)
                                MKTCH_BookBanca.Width = 50
                                lunghezzaout += 50
                            Else
                                COLONNAMKTPERCBANCA = -1
                            End If


                    End Select
                Next
                ' The market-name column receives the remaining space: the view width minus all
                ' placed columns minus a 50-pixel margin. Example: with EventName and Live
                ' enabled, the total is 205+120+45=370, so an 800-wide view adds 380 and the
                ' column grows from 130 to 510. When the remainder is zero or negative, the column
                ' stays at 130.
                If lvMercati.Width - lunghezzaout - 50 > 0 Then
                    MKTCH_Mercato.Width += (lvMercati.Width - lunghezzaout - 50)
                End If


            End With

            ' When a shortcut is active, its key text is appended in square brackets to the
            ' tooltip. Otherwise the plain label is shown. The three buttons below follow the same
            ' pattern, each with its own shortcut tag.
            If BTOptions.getShortcutByTag("Mkt_AddMarketToMonitor").attivo = True Then
                Me.ToolTip1.SetToolTip(BtnAddMonitor, My.Resources.RisorseBT.Aggiungi_Mkt_A_Monitor & " [" & BTOptions.getShortcutByTag("Mkt_AddMarketToMonitor").GetString & "]")
            Else
                Me.ToolTip1.SetToolTip(BtnAddMonitor, My.Resources.RisorseBT.Aggiungi_Mkt_A_Monitor)
            End If

            If BTOptions.getShortcutByTag("Mkt_AddMarketToFav").attivo = True Then
                Me.ToolTip1.SetToolTip(BtnAddPref, My.Resources.RisorseBT.Preferiti_Aggiunta & " [" & BTOptions.getShortcutByTag("Mkt_AddMarketToFav").GetString & "]")
            Else
                Me.ToolTip1.SetToolTip(BtnAddPref, My.Resources.RisorseBT.Preferiti_Aggiunta)
            End If

            If BTOptions.getShortcutByTag("QP_RemoveMarketFav").attivo = True Then
                Me.ToolTip1.SetToolTip(BtnRemovePref, My.Resources.RisorseBT.Preferiti_Rimozione & " [" & BTOptions.getShortcutByTag("QP_RemoveMarketFav").GetString & "]")
            Else
                Me.ToolTip1.SetToolTip(BtnRemovePref, My.Resources.RisorseBT.Preferiti_Rimozione)
            End If


            ' The over/under panel stays open only for sport id "1" with TabellaOverUnderCalcio on
            ' and the plain search mode. Any one condition failing collapses it.
            SplitContainer2.Panel2Collapsed = (m_idsport <> "1" Or BTOptions.Generale.TabellaOverUnderCalcio = False Or Me.m_modoricerca <> modoRicerca.normale)

            ' Markets are reloaded only on request, and only after the columns and their indices
            ' have been rebuilt above. In modotodays mode, only sport ids "4339" and "7" refill
            ' the list, from todayscard_greyhounds and todayscard_horse filtered through
            ' FiltraListaMKTCATNazEVenue. Any other sport id leaves the list unchanged.
            If aggiornamercati = True Then
                If modotodays = True Then
                    If m_idsport = "4339" Then
                        SR_ScriviListaCatalogoMercati(False, FiltraListaMKTCATNazEVenue(todayscard_greyhounds), "")
                    ElseIf m_idsport = "7" Then
                        SR_ScriviListaCatalogoMercati(False, FiltraListaMKTCATNazEVenue(todayscard_horse), "")
                    End If


                Else
                    ' Outside modotodays, filter mode reruns the filter search, and every other
                    ' mode rereads the catalogue for m_idevento_tab_mercati. Both calls are
                    ' awaited, so the remaining steps wait until the reload finishes.
                    If m_modoricerca = modoRicerca.filtro Then
                        Await SR_RicercaFiltri(False)
                    Else
                        Await SR_LeggiCatalogoMercati(False, m_idevento_tab_mercati)
                    End If
                End If

            End If


            ' Runs on every call that gets this far, after any markets reload.
            SR_VariazioneRisultati()


            ' Grid lines are turned off in the dark theme and on otherwise, for all six list views
            ' together.
            If GLOB_ISTEMASCURO = True Then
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

            If GLOB_ISTEMASCURO = True Then

                ' The dark title bar is requested through the window handle, and then colours are
                ' applied to the form's controls. The two context menus are passed separately
                ' because a ContextMenuStrip is not part of the form's Controls collection.
                UseImmersiveDarkMode(Me.Handle, True)

                ApplicaSchemaColori(Me, Me.Controls)
                ApplicaSchemaColoriAControllo(Me.ContextMenuStrip1)
                ApplicaSchemaColoriAControllo(Me.ContextMenu_TipiMKT)
            End If

        Catch ex As Exception
            ' The exception is logged with the current method's reflection info and is not
            ' rethrown. The caller sees no error, and every step after the failing one is skipped.
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            LogError(ex, metodo)
        End Try

    End Sub

#End Region

End Class
