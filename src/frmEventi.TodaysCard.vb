' Event handlers on the events form that switch between the normal event listing and a "today's
' card" mode for sport ids "7" and "4339". The shared flag modotodays decides the path: when it is
' off, filter changes reload events through SR_LeggiListaEventi. When it is on, they re-filter the
' card already held in todayscard_horse or todayscard_greyhounds by nation and venue, with no new
' download. m_idsport chooses which of the two cards is used.
Imports Betfair.ESAClient.Protocols
Imports SyriRen.Modulo

Partial Public Class frmEventi
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any key press counts as user activity, but only Enter starts a reload.
    ''' </summary>
    Private Async Sub TS_TextRis_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TS_TextRis.KeyUp
        LASTACTIVITYTIME = Now

        ' KeyValue 13 is the Enter key.
        If e.KeyValue = 13 Then
            Await SR_LeggiListaEventi()
        End If
    End Sub

    ''' <summary>
    ''' Menu shortcut that runs the same event reload as pressing Enter in the text box.
    ''' </summary>
    Private Async Sub EventiSenzaRisultatoTSMI_Click(sender As Object, e As EventArgs) Handles EventiSenzaRisultatoTSMI.Click
        Await SR_LeggiListaEventi()
    End Sub

    ''' <summary>
    ''' Works as a toggle. The first click downloads the card for the current sport and enters
    ''' today's mode, and a later click while in the mode goes to SR_cambiatiFiltri.
    ''' </summary>
    Private Async Sub BtnTodaysCard_Click(sender As Object, e As EventArgs) Handles BtnTodaysCard.Click
        Try
            If modotodays = False Then
                ' The download is awaited before the card field for the sport is checked, so the
                ' check sees the data this call just fetched.
                Await modApiBetfairRace.OttieniTodaysRaceCard(m_idsport)

                If m_idsport = "7" Then
                    ' With no card, the handler exits before modotodays is set and the button is
                    ' not highlighted, so the next click tries the download again.
                    If todayscard_horse Is Nothing Then Exit Sub
                    ''''''''''''''''''''''''''''''''''        '  AVVIO   SCARICO TODAYS CARD

                    modotodays = True
                    BtnTodaysCard.BackColor = Color.Gold
                    BtnTodaysCard.ForeColor = Color.Black

                    'SVUOTA LISTVIEW CATALOGO
                    SR_ScriviListaCatalogoMercati(False, FiltraListaMKTCATNazEVenue(todayscard_horse), "")
                    ' The normal event list is hidden while the filtered card is shown in the
                    ' catalogue list.
                    lvEventi.Visible = False
                    lblTitoloEventi.Text = ""

                    ' With the dark theme on, the icon's colours are inverted to match it.
                    If GLOB_ISTEMASCURO = True Then
                        picEvento.Image = InvertImageColors(My.Resources.RisorseBT._16_today)
                    Else
                        picEvento.Image = My.Resources.RisorseBT._16_today
                    End If
                ElseIf m_idsport = "4339" Then
                    ' Same early exit for the other sport's card, again leaving the mode off.
                    If todayscard_greyhounds Is Nothing Then Exit Sub
                    ''''''''''''''''''''''''''''''''        '  AVVIO   SCARICO TODAYS CARD

                    modotodays = True
                    BtnTodaysCard.BackColor = Color.Gold
                    BtnTodaysCard.ForeColor = Color.Black

                    'SVUOTA LISTVIEW CATALOGO
                    SR_ScriviListaCatalogoMercati(False, FiltraListaMKTCATNazEVenue(todayscard_greyhounds), "")
                    lvEventi.Visible = False
                    lblTitoloEventi.Text = ""

                    If GLOB_ISTEMASCURO = True Then
                        picEvento.Image = InvertImageColors(My.Resources.RisorseBT._16_today)
                    Else
                        picEvento.Image = My.Resources.RisorseBT._16_today
                    End If
                End If
            Else
                ' Reached only when today's mode is already on.
                SR_cambiatiFiltri()
            End If 'todacards

        Catch ex As Exception
            ' The failing method is passed to LogError, and the error text is also shown in a
            ' timed message box.
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            LogError(ex, mb)
            MessaggioErroreTemporizzato(ex.Message, 300, 220, 10000, -1, -1, False)
        End Try

    End Sub

    ''' <summary>
    ''' Contains no Await, so it runs SR_cambiatiFiltri synchronously and returns an already
    ''' completed task.
    ''' </summary>
    Public Async Function ResetSimulazione() As Task
        SR_cambiatiFiltri()
    End Function

    Private Async Sub listaNazioni_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles listaNazioni.ItemChecked
        Try
            ' While m_nocheckListaNazioni is set, check changes are ignored and nothing is
            ' reloaded.
            If m_nocheckListaNazioni = False Then
                LASTACTIVITYTIME = Now

                'AGGIORNO LISTA DELLE COMPETIZIONI
                Await SR_AggiornaListaCompetizioni(False)

                ' This check runs after the competition list has been rebuilt for the new nation
                ' selection, so the event read sees the updated competitions.
                If modotodays = False Then
                    'LEGGO LISTA EVENTI
                    Await SR_LeggiListaEventi()
                Else  'se sono in modo today allora ho già scaricato tutte le cards
                    'SVUOTA LISTVIEW CATALOGO E METTERO' TUTTI GLI EVENTI


                    If m_idsport = "4339" Then
                        ' In today's mode, the cached card is filtered again instead of being
                        ' fetched.
                        SR_ScriviListaCatalogoMercati(False, FiltraListaMKTCATNazEVenue(todayscard_greyhounds), "")
                    ElseIf m_idsport = "7" Then
                        SR_ScriviListaCatalogoMercati(False, FiltraListaMKTCATNazEVenue(todayscard_horse), "")
                    End If
                End If
                ' Redraws the tab control after the lists have changed.
                TabControl1.Invalidate()
            End If

        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            LogError(ex, mb)
            MessaggioErroreTemporizzato(ex.Message, 300, 220, 10000, -1, -1, False)
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as the nation handler, but it does not rebuild the competition list.
    ''' </summary>
    Private Async Sub ListaCompetizioni_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles ListaCompetizioni.ItemChecked
        Try
            If m_nocheckListaCompetizioni = False Then
                LASTACTIVITYTIME = Now

                If modotodays = False Then
                    'LEGGO LISTA EVENTI
                    Await SR_LeggiListaEventi()
                Else  'se sono in modo today allora ho già scaricato tutte le cards
                    'SVUOTA LISTVIEW CATALOGO E METTERO' TUTTI GLI EVENTI
                    If m_idsport = "4339" Then
                        SR_ScriviListaCatalogoMercati(False, FiltraListaMKTCATNazEVenue(todayscard_greyhounds), "")
                    ElseIf m_idsport = "7" Then
                        SR_ScriviListaCatalogoMercati(False, FiltraListaMKTCATNazEVenue(todayscard_horse), "")
                    End If
                End If
                TabControl1.Invalidate()
            End If

        Catch ex As Exception
            ' Unlike the other handlers, this one only logs the error and shows no message to the
            ' user.
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            LogError(ex, mb)
        End Try

    End Sub

End Class
