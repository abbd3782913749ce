' Holds the general actions a strategy executor can run when a rule fires: bookmark a market, send
' a Telegram message or an email, stop strategies, queue a market window, pause or toggle a rule,
' and highlight runners. Each action reads its own parameter object from az.ParametriAz and writes
' a readable summary into the ByRef summary argument. Each returns True on success. On failure it
' returns False and usually sets stopparegola. Most actions first resolve the target market:
' either the other market named by the action or the executor's own m_mercato. Side effects go
' into shared state such as flags, booking lists, rule fields and runner properties, and other
' code acts on them later.
Imports System.Net.Http
Imports System.Threading
Imports Betfair.ESAClient.Protocol
Imports Betfair.ESASwagger.Model
Imports MailKit.Net.Smtp
Imports MimeKit

Partial Public Class clsEsecutoreStrat


#Region "AZIONI STRATEGIA"
    ''' <summary>
    ''' Adds the target market to favourites. It returns True only when PREF_AddPreferito accepts
    ''' it, and False when the market is already there. A market that cannot be resolved, or any
    ''' exception, also sets stopparegola so the calling rule stops.
    ''' </summary>
    Private Function Azione_AddPreferiti(ByRef az As modStrategie.clAzione, ByRef stopparegola As Boolean, ByRef sintesiazione As String) As Boolean
        Try
            Dim P As modStrategie.clPA_AggPreferiti = az.ParametriAz
            Dim BTM As clsBTMercato = Nothing

            ' When the action points at another market, that market is looked up by id. If it is
            ' not loaded, the rule stops instead of falling back to the current market.
            If az.AltroMercato Then
                BTM = getBTMercatobyID(az.EXEC_AltroMercatoId)
                If BTM Is Nothing Then
                    sintesiazione = My.Resources.RisorseBT.STRTG_ERRORE_MERCATO
                    stopparegola = True
                    Return False
                End If
            Else
                BTM = m_mercato
            End If

            ' If the parameters are Nothing, nothing is added and the function ends at the final
            ' Return False without a summary.
            If BTM IsNot Nothing And P IsNot Nothing Then

                If PREF_AddPreferito(BTM.idSport, BTM.idEvento, BTM.idMercato, BTM.btMarketcatalogue.marketName, BTM.btMarketcatalogue.marketStartTime.ToLocalTime,
                               P.nota) Then
                    sintesiazione = BTM.getTitoloMercato(False) & " - " & My.Resources.RisorseBT.Aggiunto_A_Preferiti
                    ' Only raises a flag here; the favourites refresh is left to whatever code
                    ' later reads m_prenotaAggPreferiti.
                    Me.m_prenotaAggPreferiti = True
                    Return True
                Else
                    ' A False result from PREF_AddPreferito is reported as already present,
                    ' without stopping the rule.
                    sintesiazione = String.Format(My.Resources.RisorseBT.Preferiti_Gia_Presente, BTM.getTitoloMercato(False))
                    Return False
                End If
            End If
            Return False
        Catch ex As Exception
            sintesiazione = ex.Message
            stopparegola = True
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sends the action's text as a Telegram message through an HTTP GET. It needs a non-empty
    ''' Telegram id in the general options. Without one it returns False but does not stop the rule.
    ''' </summary>
    Private Function Azione_MSGTelegram(ByRef az As modStrategie.clAzione, ByRef stopparegola As Boolean, ByRef sintesiazione As String) As Boolean
        Try
            Dim MG As modStrategie.clPA_Messaggio = az.ParametriAz

            If BTOptions.Generale.idTelegram.Length > 0 Then
                Dim BTM As clsBTMercato = Nothing

                If az.AltroMercato Then
                    BTM = getBTMercatobyID(az.EXEC_AltroMercatoId)
                    If BTM Is Nothing Then
                        sintesiazione = My.Resources.RisorseBT.STRTG_ERRORE_MERCATO
                        stopparegola = True
                        Return False
                    End If
                Else
                    BTM = m_mercato
                End If

                ' Placeholders in the text are filled from the target market, the current market
                ' and this executor. An application footer is appended, and the whole text is
                ' URL-encoded so it can be placed into the query string.
                Dim MSG As String = System.Web.HttpUtility.UrlEncode(BTM.FillVariabiliEmail(MG.testo, m_mercato, Me) & vbCrLf & vbCrLf & "[" & String.Format(My.Resources.RisorseBT.Footer_Email, GLOB_APPNAME) & "]")
                ' AESD with API_KEY yields a URL template, with a different template depending on
                ' MODOXTRADER. %1 is replaced by the Telegram id and %2 by the encoded message.
                Dim url As String = AESD(IIf(MODOXTRADER, "RzdrIM/CZscfwieORw3A6Q==G+gG2uPCp44VsP2GVnzIafShhQ+vCiRqHUzCmoBVkXRxcoiCqQbrkjOqKdmH7IMRa9MwTBwb2wB5hjJlu6lX7wrPC3lAqPkIbINx7MR7fbLdjREDQyYWnDxKOgaL84hMhzDIvkAhFywj1Er8ju+aIq==", "85QuRkRBxkp4H6SdpUGp7c==9eMN2WncLVPVWVeTcYDrhU4krsRuSbhSziJx2I0aROqrOR0cU1UWvZSiTgAAaiDOK/AgnmnaTMGxkUSRVNIK9QqAxIRWVgENSAAmp4tvDXhTydVU0IPqMjOFJC6ef9pS4Ai1dWB9cCpepMOsTPnxhB=="), API_KEY).Replace("%1", BTOptions.Generale.idTelegram).Replace("%2", MSG)

                Using curr_client As New HttpClient With {.Timeout = TimeSpan.FromSeconds(12)}
                    ' The call blocks until the reply arrives or the 12-second timeout runs out,
                    ' and the reply body is ignored. A timeout or an unsuccessful HTTP status
                    ' surfaces as an exception, which the Catch turns into the summary and a
                    ' stopped rule.
                    Dim res As String = curr_client.GetStringAsync(url).Result
                End Using

                sintesiazione = My.Resources.RisorseBT.Messaggio_Telegram_Inviato
                Return True
            Else
                sintesiazione = My.Resources.RisorseBT.Err_IDTelegram
                Return False
            End If
        Catch ex As Exception
            sintesiazione = ex.Message
            stopparegola = True
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds a plain-text email from the action's parameters and sends it over SMTP with MailKit.
    ''' If PAR.allegasintesiregola is set, the calling rule's summary is appended. Any connection,
    ''' authentication or send error stops the rule.
    ''' </summary>
    Private Function Azione_InviaEmail(ByRef az As modStrategie.clAzione, ByRef stopparegola As Boolean, ByRef sintesiazione As String, ByVal sintesiregola As String) As Boolean
        Try

            Dim BTM As clsBTMercato = Nothing

            If az.AltroMercato Then
                BTM = getBTMercatobyID(az.EXEC_AltroMercatoId)
                If BTM Is Nothing Then
                    sintesiazione = My.Resources.RisorseBT.STRTG_ERRORE_MERCATO
                    stopparegola = True
                    Return False
                End If
            Else
                BTM = m_mercato
            End If

            Dim PAR As modStrategie.clPA_Email = az.ParametriAz
            Using mailMsg As MimeMessage = New MimeMessage()

            '   imposta mittente e destinatario
            mailMsg.From.Add(New MailboxAddress(PAR.fromName, PAR.fromAddress))
            ' The recipient is added with an empty display name, so only the address is used.
            mailMsg.To.Add(New MailboxAddress("", PAR.toAddress))

            mailMsg.Subject = BTM.FillVariabiliEmail(PAR.subject, m_mercato, Me)
            ' Subject and body are both run through FillVariabiliEmail so that market placeholders
            ' are replaced. The body then gets two line breaks, the optional rule summary and the
            ' application footer.
            Dim msg As String = BTM.FillVariabiliEmail(PAR.message, m_mercato, Me) & vbCrLf & vbCrLf
            If PAR.allegasintesiregola Then msg = msg & sintesiregola & vbCrLf & vbCrLf
            msg = msg & String.Format(My.Resources.RisorseBT.Footer_Email, GLOB_APPNAME)
            mailMsg.Body = New TextPart(MimeKit.Text.TextFormat.Plain) With {.Text = msg}

            '   connect to the SMTP server and send message
            Using smtp As SmtpClient = New SmtpClient()
            ' SslOnConnect opens TLS at connect time, which suits ports like 465. None sends
            ' everything unencrypted, with no STARTTLS upgrade.
            If PAR.useSSLTLS Then
                smtp.Connect(PAR.SMTP_Server, PAR.SMTP_Port, MailKit.Security.SecureSocketOptions.SslOnConnect)
            Else
                smtp.Connect(PAR.SMTP_Server, PAR.SMTP_Port, MailKit.Security.SecureSocketOptions.None)
            End If
            ' Authentication is always attempted, so an empty username or password surfaces as an
            ' exception from the server.
            smtp.Authenticate(PAR.username, PAR.password)
            smtp.Send(mailMsg)
            smtp.Disconnect(True)

            End Using
            End Using
            '   --------------------
            sintesiazione = String.Format(My.Resources.RisorseBT.Email_Inviata_A, PAR.toAddress)
            Return True
        Catch ex As Exception
            sintesiazione = ex.Message
            stopparegola = True
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Stops strategy executors by clearing StatoStrategia, with the scope chosen by
    ''' PAR.qualemercato, and reports how many were stopped. stoppaquestastrategia is set only by
    ''' modes 3 and 0; in modes 1 and 2 this executor is stopped only if it appears in the scanned
    ''' lists. Any other value changes nothing and still returns True without a summary.
    ''' </summary>
    Private Function Azione_ArrestaStrategia(ByRef az As modStrategie.clAzione, ByRef stopparegola As Boolean, ByRef stoppaquestastrategia As Boolean, ByRef sintesiazione As String) As Boolean
        Dim PAR As modStrategie.clPA_ArrestaStrategia = az.ParametriAz
        Dim conta As Integer = 0
        Try
            ' Mode 1 scans every loaded market that shares the current market's event id. With a
            ' match result market and an over/under market of the same event, running executors on
            ' both are stopped.
            If PAR.qualemercato = 1 Then 'UNO SPECIFICO
                For Each oM As clsBTMercato In BTListaMercati.FindAll(Function(m As clsBTMercato) m.idEvento = m_mercato.idEvento)
                    ' Only running executors are counted, so ones already stopped do not inflate
                    ' the number shown in the summary.
                    For Each exec As clsEsecutoreStrat In oM.EsecutoriStrategia.FindAll(Function(e As clsEsecutoreStrat) e.StatoStrategia)
                        exec.StatoStrategia = False
                        conta = conta + 1
                    Next
                Next
                sintesiazione = String.Format(My.Resources.RisorseBT.Strategie_Arrestate, conta.ToString)
            ElseIf PAR.qualemercato = 3 Then 'QUELLA CORRENTE
                For Each exec As clsEsecutoreStrat In m_mercato.EsecutoriStrategia.FindAll(Function(e As clsEsecutoreStrat) e.StatoStrategia)
                    exec.StatoStrategia = False
                    conta = conta + 1
                Next
                stoppaquestastrategia = True
                sintesiazione = String.Format(My.Resources.RisorseBT.Strategie_Arrestate, conta.ToString)
            ElseIf PAR.qualemercato = 2 Then 'TUTTI
                For Each oM As clsBTMercato In BTListaMercati
                    For Each exec As clsEsecutoreStrat In oM.EsecutoriStrategia.FindAll(Function(e As clsEsecutoreStrat) e.StatoStrategia)
                        exec.StatoStrategia = False
                        conta = conta + 1
                    Next
                Next
                sintesiazione = String.Format(My.Resources.RisorseBT.Strategie_Arrestate, conta.ToString)
            ElseIf PAR.qualemercato = 0 Then 'AUTO
                sintesiazione = My.Resources.RisorseBT.Strategia_arrestata
                stoppaquestastrategia = True
            End If
            Return True
        Catch ex As Exception
            sintesiazione = ex.Message
            stopparegola = True
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Books a market window to be opened by adding an entry to listaidmercatiaprifinestra; the
    ''' list is created on first use. It does not open a window itself.
    ''' </summary>
    Private Function Azione_ApriFinestraMercato(ByRef az As modStrategie.clAzione, ByRef stopparegola As Boolean, ByRef sintesiazione As String) As Boolean
        Try
            Dim rif_mkt As clsBTMercato = Nothing

            Dim PAR As modStrategie.clPA_ApriFinestraMkt = az.ParametriAz

            rif_mkt = Nothing


            If az.AltroMercato Then
                rif_mkt = getBTMercatobyID(az.EXEC_AltroMercatoId)
                If rif_mkt Is Nothing Then
                    sintesiazione = My.Resources.RisorseBT.STRTG_ERRORE_MERCATO
                    stopparegola = True
                    Return False
                End If
            Else
                rif_mkt = m_mercato
            End If


            If rif_mkt IsNot Nothing Then

                Dim tp As String = ""
                Dim modo As modoFinMercato = modoFinMercato.normale
                ' Pages 0 to 2 pick a tab name and keep the normal mode. Pages 3 and 4 leave the
                ' tab name empty and choose a ladder-only or grid-only mode. Any other value keeps
                ' an empty tab name and the normal mode.
                Select Case PAR.pagina
                    Case = 0
                        tp = "TP_Griglia"
                    Case = 1
                        tp = "TP_Ladder"
                    Case = 2
                        tp = "TP_Traderscopio"
                    Case = 3 'SOLO LADDER
                        modo = modoFinMercato.sololadder
                    Case = 4 'SOLO GRIGLIA
                        modo = modoFinMercato.sologriglia
                End Select

                Dim f As cl_prenotazFinestra = Nothing
                If listaidmercatiaprifinestra IsNot Nothing Then
                    ' A booking already present for the same event and market is kept as it is,
                    ' even if the page or mode differ, and the action still reports success.
                    f = listaidmercatiaprifinestra.Find(Function(x) x.idEvento = rif_mkt.idEvento And x.idMercato = rif_mkt.idMercato)
                End If


                If f Is Nothing Then
                    If listaidmercatiaprifinestra Is Nothing Then listaidmercatiaprifinestra = New List(Of cl_prenotazFinestra)
                    listaidmercatiaprifinestra.Add(New cl_prenotazFinestra With {.idevento = rif_mkt.idEvento, .idmercato = rif_mkt.idMercato, .idsport = rif_mkt.idSport, .titolopagina = tp, .modotrading = modo})
                End If

                sintesiazione = My.Resources.RisorseBT.Apertura_Finestra_Mercato & ": " & rif_mkt.getTitoloMercato(False)

                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            sintesiazione = ex.Message
            stopparegola = True
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Pauses one rule of this strategy by setting ESEC_SospesaFinoA to now plus PAR.pausa_ms. For
    ''' example, 1500 ms gives a time 1.5 s ahead and "1.5" seconds in the summary.
    ''' </summary>
    Private Function Azione_SospendiRegola(ByRef az As modStrategie.clAzione, ByRef stopparegola As Boolean, ByRef sintesi As String) As Boolean
        Try
            Dim PAR As modStrategie.clPA_SospendiRegola = az.ParametriAz
            ' Lookup is by rule id and only among this strategy's rules.
            Dim regctrl As modStrategie.clRegola = Me.m_strategiaMercato.regole.Find(Function(x) x.id = PAR.idregola)
            If regctrl IsNot Nothing Then
                regctrl.ESEC_SospesaFinoA = Now.AddMilliseconds(PAR.pausa_ms)
                ' The division yields a Double, so fractional seconds show up in the summary,
                ' formatted by the current culture.
                sintesi = String.Format(My.Resources.RisorseBT.Regola_X_Sospesa_Per_Y_Secondi, " [" & regctrl.nome & "] ", (PAR.pausa_ms / 1000).ToString)
                Return True
            Else
                sintesi = My.Resources.RisorseBT.Regola_Non_Trovata
                stopparegola = True
                Return False
            End If
        Catch ex As Exception
            sintesi = ex.Message
            stopparegola = True
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes PAR.stato straight into the rule's attiva flag, so running the action twice with the
    ''' same state has no further effect.
    ''' </summary>
    Private Function Azione_AttivaDisattivaRegola(ByRef az As modStrategie.clAzione, ByRef stopparegola As Boolean, ByRef sintesi As String) As Boolean
        Try
            Dim PAR As modStrategie.clPA_ResettaEsecRegola = az.ParametriAz
            ' Same id lookup as the pause action; a missing rule stops the calling rule.
            Dim regctrl As modStrategie.clRegola = Me.m_strategiaMercato.regole.Find(Function(x) x.id = PAR.idregola)
            If regctrl IsNot Nothing Then
                regctrl.attiva = PAR.stato

                sintesi = My.Resources.RisorseBT.STRTG_Regola & " " & regctrl.nome & ": "
                If PAR.stato Then
                    sintesi = sintesi & My.Resources.RisorseBT.STRTG_Regola_Attiva
                Else
                    sintesi = sintesi & My.Resources.RisorseBT.STRTG_Regola_Disattiva
                End If

                Return True
            Else
                sintesi = My.Resources.RisorseBT.Regola_Non_Trovata
                stopparegola = True
                Return False
            End If
        Catch ex As Exception
            sintesi = ex.Message
            stopparegola = True
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Marks the chosen runners of the target market for timed highlighting. This action has no Try
    ''' block, so any exception goes to the caller.
    ''' </summary>
    Private Function Azione_EvidenziaSelezione(ByRef az As modStrategie.clAzione, ByRef stopparegola As Boolean, ByRef sintesi As String) As Boolean
        Dim PAR As modStrategie.clPA_EvidenziaSelezione = az.ParametriAz

        Dim rif_mkt As clsBTMercato = Nothing

        If az.AltroMercato Then
            rif_mkt = getBTMercatobyID(az.EXEC_AltroMercatoId)
            If rif_mkt Is Nothing Then
                stopparegola = True
                sintesi = My.Resources.RisorseBT.STRTG_ERRORE_MERCATO
                Return False
            End If
        Else
            rif_mkt = m_mercato
        End If

        Dim selid As New List(Of Integer)
        ' GetSelIDSbyPAR fills selid with the runners chosen by the parameters. Its entries are
        ' then used as indices into BTRunner.
        If Not GetSelIDSbyPAR(selid, rif_mkt, PAR) Then
            ' A failed manual selection does not stop the rule. It reports the 1-based position,
            ' so SelezioneManuale 0 shows as "Sel. 1". Other selection failures stop the rule.
            If PAR.sceltaSelezione = modStrategie.STRTG_tipoSelezione.SceltaManuale Then
                sintesi = My.Resources.RisorseBT.STRTG_ERRORE_SELEZIONE_MANUALE & " (Sel. " & (PAR.SelezioneManuale + 1).ToString & ")"
                stopparegola = False
            Else
                sintesi = My.Resources.RisorseBT.STRTG_ERRORE_SELEZIONE
                stopparegola = True
            End If

            Return False
        Else
            '   EVIDENZIAZIONE 
            For Each iInd As Integer In selid

                Dim rmkk As clBT_Runner = rif_mkt.BTRunner(iInd)
                rmkk.EVIDENZIA_Attivo = True
                ' Each runner gets a new brush of the chosen colour, together with a start time
                ' and a duration in seconds. These let the display end the highlight once
                ' DurataSec has passed since EVIDENZIA_Data.
                rmkk.EVIDENZIA_Brush = New SolidBrush(PAR.Colore)
                rmkk.EVIDENZIA_Data = Now
                rmkk.EVIDENZIA_DURATASEC = PAR.DurataSec

            Next

            Return True
        End If

    End Function

#End Region

End Class
