' Places a starting-price order asynchronously and sends the outcome to one of three shared lists
' (m_OrdiniDaConfermare, m_OrdiniBuonFine, m_OrdiniFalliti). The order ID is queued for
' confirmation and monitoring starts before the awaited placement call. The returned string
' decides the outcome: a leading "#" means a rejection with a reason, any other non-empty text is
' the bet ID, and an empty string is a failure with no reason. Because this is an Async Sub,
' callers cannot await it, so exceptions are caught, logged and recorded here.
Partial Public Class clsBTMercato
    ' ********* AVVIA API_PiazzaSP (monitor) ****************************************************************************
    ' **********************************************************************************************************
    Public Async Sub API_PiazzaSP_Caller(ByVal parametriscPiazza As ParametriPiazzaOrdine)

        Try
            ' richiama API_PiazzaSP
            m_OrdiniDaConfermare.Add(parametriscPiazza.id)
            ' Monitoring starts before the await, so it runs while the placement is still in
            ' flight.
            performMonitorOnBet()
            Dim eId As String = Await API_PiazzaScommessaAsync(parametriscPiazza)
            ' An empty result means failure with no reason given, so it gets only a market log
            ' entry, with no popup or log file. A Nothing result throws here and ends in the
            ' Catch, which also adds the order to the failed list.
            If eId.Length > 0 Then
                ' A leading "#" marks a rejection with a reason, and Substring(1) strips the
                ' marker, so "#X" is reported as "X".
                If eId.StartsWith("#") Then
                    ' ordine NON piazzato causa betfair
                    Dim messaggioErrore As String = My.Resources.RisorseBT.PIAZZA_SCOMMESSA & " SP | MarketId: " & idMercato.ToString() & vbCrLf & GetTestoParametriOrdine(parametriscPiazza) & vbCrLf & My.Resources.RisorseBT.Errore.ToUpper() & ": " & eId.Substring(1)
                    ' A timed popup is shown, and the same text is also written to the error log
                    ' file.
                    MessaggioErroreTemporizzato(messaggioErrore, 300, 220, 10000, -1, -1, False)
                    ScriviLogFile("Error", messaggioErrore, idMercato)
                    AddLogMercato(parametriscPiazza.id, My.Resources.RisorseBT.PIAZZA_SCOMMESSA & ": " & eId.Substring(1) & vbCrLf & vbCrLf & GetTestoParametriOrdine(parametriscPiazza), temaSelezionato.testoLVrosso, False, BTOptions.Trading.BetTag, "")

                    ' The order counts as failed even though the call itself returned normally.
                    m_OrdiniFalliti.Add(parametriscPiazza.id)

                Else
                    ' ordine PIAZZATO
                    AddLogMercato(parametriscPiazza.id, My.Resources.RisorseBT.PIAZZA_SCOMMESSA & " SP: " & parametriscPiazza.tipoOrdine.ToString & " " & parametriscPiazza.Size.ToString & IIf(parametriscPiazza.tipoOrdine = ModApiBetfair.OrderType.LIMIT_ON_CLOSE, " @ " & parametriscPiazza.quota.ToString("#0.##"), "").ToString, temaSelezionato.testoLVrosso, False, BTOptions.Trading.BetTag, "")
                    ' The log line ends with the returned bet ID, linking the local order ID to
                    ' its exchange ID.
                    ScriviLogFile("Trading", My.Resources.RisorseBT.PIAZZA_SCOMMESSA & " SP | " & GetTestoParametriOrdine(parametriscPiazza) & " | " & My.Resources.RisorseBT.Successo.ToUpper() & " | Bet Id: " & eId, idMercato)

                    ' The iBTR value comes from the selection ID together with the handicap, so
                    ' two runners sharing a selection ID but with different handicaps get separate
                    ' values.
                    Dim iBTR As Integer = getiBTRDaIdeHandicap(parametriscPiazza.selectionID, parametriscPiazza.handicap)
                    ' The success record pairs the local ID (idBT) with the exchange ID (idBF) and
                    ' timestamps it with the local placement time.
                    m_OrdiniBuonFine.Add(New modMain.clOrdineScommessa With {.idBT = parametriscPiazza.id, .idBF = eId, .iBTR = iBTR, .placedate = Now})
                    ' se la notifica su ordini piazzati automticamente è attiva, suona notifica add ordini con filtro finestra attiva (da 1.2.1635)
                    If Not GLOB_DisabilitaSuoni AndAlso ((BTOptions.Suoni.Suono2_placed_MKT And listaIDFinestreMercato.Contains(idMercato)) Or (BTOptions.Suoni.Suono2_placed_MON And m_monitor)) AndAlso System.IO.File.Exists(BTOptions.Suoni.FileWav2.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni)) Then
                        PlayWavAsync(BTOptions.Suoni.FileWav2.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni))
                    End If

                    ' forza ag. ordini attuali
                    PRENOTA_AggOrdiniAttuali = True

                End If
            Else
                AddLogMercato(parametriscPiazza.id, My.Resources.RisorseBT.PIAZZA_SCOMMESSA & " SP: " & My.Resources.RisorseBT.Errore, temaSelezionato.testoLVrosso, False, BTOptions.Trading.BetTag, "")
                m_OrdiniFalliti.Add(parametriscPiazza.id)
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            ' Builds a signature such as Type.Method(ParamType name) and adds it to the error
            ' message.
            Dim firmaMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Dim messaggioEccezione As String = My.Resources.RisorseBT.PIAZZA_SCOMMESSA & " SP | MarketId: " & idMercato.ToString() & " | " & firmaMetodo & vbCrLf & My.Resources.RisorseBT.Errore.ToUpper() & ": " & ex.Message
            ScriviLogFile("Error", messaggioEccezione, idMercato)
            MessaggioErroreTemporizzato(messaggioEccezione, 300, 220, 10000, -1, -1, False)
            ' parametriscPiazza may itself be Nothing and cause the exception, and then there is
            ' no order ID to log or mark as failed.
            If parametriscPiazza IsNot Nothing Then
                AddLogMercato(parametriscPiazza.id, My.Resources.RisorseBT.PIAZZA_SCOMMESSA & " SP: " & My.Resources.RisorseBT.Errore & ": " & ex.Message, temaSelezionato.testoLVrosso, False, BTOptions.Trading.BetTag, "")
                m_OrdiniFalliti.Add(parametriscPiazza.id)
            End If
        End Try

    End Sub

End Class
