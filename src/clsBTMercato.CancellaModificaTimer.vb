' Cancels and reprices orders through the Betfair Sports API using hand-built JSON-RPC strings,
' and runs the market's periodic timer work. Cancellation returns either the bet ids that were
' cancelled or a message prefixed with "#", so callers tell the two apart by that first character.
' Each timer tick may fire a "starting soon" sound once, refreshes the market book, ends expired
' runner highlights, and matches locally pending order ids against the confirmed and failed order
' lists. The SP modify routine finds a bet in the cached market book, shows a dialog where only
' the price can change, then sends replaceOrders with the chosen price.
Imports System.Linq
Imports System.Numerics
Imports Betfair.ESAClient.Cache
Imports Microsoft.VisualBasic.FileIO
Imports System.Web
Imports Betfair.ESAClient.Protocol
Imports System.Text.Json
Imports System.Threading.Tasks
Imports System.Reflection
Imports ScottPlot
Imports Betfair.ESASwagger.Model
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Runtime.CompilerServices
Imports SyriRen.ModApiBetfair

Partial Public Class clsBTMercato
    ''' <summary>
    ''' Builds a cancelOrders request from the parameters; every failure path, including exceptions,
    ''' returns "#" plus a message instead of throwing.
    ''' </summary>
    Private Async Function API_CancellaScommessaAsync(ByVal parametri As ParametriCancellaOrdine) As Task(Of String)
        Try


            Dim sizeReduction As String = ""
            ' The reduction is added only for a positive quantity, and a decimal comma becomes a
            ' dot so the JSON number stays valid in comma locales, e.g. 2,5 becomes 2.5.
            If parametri.qtaDaCancellare > 0 Then sizeReduction = ",""sizeReduction"": " & parametri.qtaDaCancellare.ToString().Replace(",", ".")


            Dim listaBetId As String = ""
            ' Every bet id gets the same sizeReduction fragment, so one quantity applies to all
            ' listed bets.
            For Each idgioc In parametri.listaidgiocate
                listaBetId = listaBetId & "{""betId"": """ & idgioc & """" & sizeReduction & " },"
            Next

            ' Drops the trailing comma left by the loop, e.g. "{a},{b}," becomes "{a},{b}"; an
            ' empty list is left as it is.
            If listaBetId.Length > 0 Then listaBetId = Mid(listaBetId, 1, listaBetId.Length - 1)

            Dim jsonToSend As String
            ' With no bet ids the request is still sent, with an empty instructions array.
            If parametri.listaidgiocate.Count > 0 Then
                jsonToSend = "{""jsonrpc"": ""2.0"", ""method"": ""SportsAPING/v1.0/cancelOrders"", ""params"":{""marketId"": """ & parametri.idMercato & """ , ""instructions"":[" & listaBetId & "]}, ""id"": 1}"
            Else
                jsonToSend = "{""jsonrpc"": ""2.0"", ""method"": ""SportsAPING/v1.0/cancelOrders"", ""params"":{""marketId"": """ & parametri.idMercato & """ , ""instructions"":[ ]}, ""id"": 1}"
            End If

            Dim myResponse As String = Await PostHttpClientRequest(jsonToSend)

            If myResponse = "" Then Return "#" & My.Resources.RisorseBT.MSGERR_NESSUNA_RISPOSTA

            ' An error payload is spotted by substring before the normal parse, because an
            ' exception body has no result to read.
            If myResponse.Contains("APINGException") Then
                Dim errore As BFAPIError = Newtonsoft.Json.JsonConvert.DeserializeObject(Of BFAPIError)(myResponse)
                If errore IsNot Nothing Then
                    Return "#" & errore.ErroreBF.data.APINGException.errorCode
                Else
                    Return "#" & My.Resources.RisorseBT.MSGERR_NESSUNA_RISPOSTA
                End If
            End If

            Dim oroot = Newtonsoft.Json.JsonConvert.DeserializeObject(Of CancelExecutionReportRoot)(myResponse)

            If oroot Is Nothing Then Return "#" & My.Resources.RisorseBT.MSGERR_NESSUNA_RISPOSTA
            If oroot.result Is Nothing Then Return "#" & My.Resources.RisorseBT.MSGERR_NESSUNA_RISPOSTA

            If oroot.result.status = InstructionReportStatus.SUCCESS Then
                Dim lstr As New List(Of String)

                ' Only instructions reported as successful are collected, so the returned list can
                ' be a subset of the requested ids, or an empty string.
                For Each o In oroot.result.instructionReports.FindAll(Function(c) c.status = InstructionReportStatus.SUCCESS)
                    lstr.Add(o.instruction.betId)
                Next
                If GLOB_mymarkets IsNot Nothing Then GLOB_mymarkets.prenotato = True
                Return String.Join(", ", lstr)
            Else
                If oroot.result.status = ExecutionReportStatus.FAILURE Then
                    ' Only the first instruction's error code is translated and reported, even
                    ' when several instructions failed.
                    Return "#" & TraduzioneErroreAPI(oroot.result.instructionReports(0).errorCode.ToString())
                Else
                    Return "#" & My.Resources.RisorseBT.Errore
                End If
            End If

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Dim msgLog As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", (From p In mb.GetParameters() Select String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
            Return "#" & ex.Message
        End Try
    End Function
    ''' <summary>
    ''' Does nothing while the internet connection is flagged down or there is no session token.
    ''' </summary>
    Private Async Sub MainMarketTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If Not modMain.StatoConnessioneInternet OrElse sessToken.Length = 0 Then Exit Sub

            ' The flag is set once the sound fires, so it plays at most once for this market
            ' object.
            If m_suono_sta_per_ini_suonato = False And GLOB_DisabilitaSuoni = False Then
                ' And binds tighter than OrElse, so this reads as (market option and market window
                ' open) or (monitor option and monitor flag).
                If modOpzioni.BTOptions.Suoni.Suono9_prossimoinizio_MKT = True And listaIDFinestreMercato.Contains(idMercato) OrElse modOpzioni.BTOptions.Suoni.Suono9_prossimoinizio_MON = True And monitor = True Then

                    ' Time left until the market starts; it is negative once the start has passed,
                    ' so no sound fires after that.
                    Dim tmp As TimeSpan = btMarketcatalogue.marketStartTime.ToLocalTime - Now

                    If tmp.TotalMilliseconds > 0 Then
                        Select Case modOpzioni.BTOptions.Suoni.Suono9_UnitaMisuraTempo
                            Case SyriRen.modStrategie.STRTG_tipoUnitaTempo.secondi
                                ' CInt rounds, so a tick at 30.4 s matches a setting of 30; a tick
                                ' has to fall inside that rounded second or the sound is missed.
                                If CInt(tmp.TotalSeconds) = modOpzioni.BTOptions.Suoni.Suono9_QtaTempo Then
                                    RaiseEvent EventoSuonoStaPerIniziare(Me)
                                    m_suono_sta_per_ini_suonato = True
                                End If
                            Case SyriRen.modStrategie.STRTG_tipoUnitaTempo.minuti
                                ' Also requires the seconds component to be zero: at 5:00.7 left,
                                ' TotalMinutes rounds to 5 and Seconds is 0, so it matches; at
                                ' 4:59.x Seconds is 59, so it does not.
                                If CInt(tmp.TotalMinutes) = modOpzioni.BTOptions.Suoni.Suono9_QtaTempo AndAlso tmp.Seconds = 0 Then
                                    RaiseEvent EventoSuonoStaPerIniziare(Me)
                                    m_suono_sta_per_ini_suonato = True
                                End If
                            Case SyriRen.modStrategie.STRTG_tipoUnitaTempo.ore
                                If CInt(tmp.TotalHours) = modOpzioni.BTOptions.Suoni.Suono9_QtaTempo AndAlso tmp.Minutes = 0 AndAlso tmp.Seconds = 0 Then
                                    RaiseEvent EventoSuonoStaPerIniziare(Me)
                                    m_suono_sta_per_ini_suonato = True
                                End If
                        End Select
                    End If
                End If
            End If

            ' Refreshes the book before the steps below, which rely on its current state.
            AggiornaMarkeBook()

            'NASCONDI EVIDENZIAZIONE
            For i = 1 To numero_runners
                If BTRunner(i).EVIDENZIA_Attivo = True Then
                    Dim tempo As Double = (Now - BTRunner(i).EVIDENZIA_Data).TotalSeconds
                    If tempo >= BTRunner(i).EVIDENZIA_DURATASEC Then BTRunner(i).EVIDENZIA_Attivo = False
                End If
            Next


            ' Runs only when something is pending and at least one outcome list has entries.
            If m_OrdiniDaConfermare.Count > 0 And (m_OrdiniBuonFine.Count > 0 Or m_OrdiniFalliti.Count > 0) Then
                ' Iterates a snapshot because ids are removed from the pending list inside the
                ' loop.
                For Each idlocale In m_OrdiniDaConfermare.ToList()
                    Dim oc As clOrdineScommessa = m_OrdiniBuonFine.Find(Function(c) c.idBT = idlocale)
                    If oc IsNot Nothing Then
                        ' A confirmed order raises the event with success and its Betfair bet id,
                        ' then marks its log entry green.
                        RaiseEvent EventoOrdineConfermato(Me, idlocale, True, oc.idBF)

                        Dim elemlst As cl_ElementoLogMercato = ListaLog.Find(Function(c) c.idOperazione = idlocale)
                        If elemlst IsNot Nothing Then
                            elemlst.DataOraDiConferma = Now
                            elemlst.coloreTesto = temaSelezionato.testoLVverde
                            elemlst.BetIdBF = oc.idBF
                        End If

                        m_OrdiniDaConfermare.Remove(idlocale)

                    Else
                        ' Failure is checked only when the id is not confirmed; ids found in
                        ' neither list stay pending for a later tick.
                        If m_OrdiniFalliti.Contains(idlocale) Then
                            RaiseEvent EventoOrdineConfermato(Me, idlocale, False, "")
                            Dim elemlst As cl_ElementoLogMercato = ListaLog.Find(Function(c) c.idOperazione = idlocale)
                            If elemlst IsNot Nothing Then
                                elemlst.coloreTesto = temaSelezionato.testoLVrosso
                                elemlst.BetIdBF = My.Resources.RisorseBT.Fallito
                            End If
                            m_OrdiniDaConfermare.Remove(idlocale)
                        End If
                    End If
                Next

            End If

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Dim msgLog As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", (From p In mb.GetParameters() Select String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only when replaceOrders reports success; cancelling the dialog leaves through
    ''' Exit Function, which yields the default False.
    ''' </summary>
    Public Async Function MKT_gestisciModificaScommessaSP(ByVal betid As String) As Task(Of Boolean)
        Try

            Dim iRunner As Integer
            Dim Price As Decimal
            Dim sidescm As ModApiBetfair.Side
            Dim staketmp As Decimal
            ' Searches every runner's orders for the bet id; if none matches, iRunner, Price and
            ' the stake stay at zero.
            For Each ru In btMarketbook.runners
                Dim ord As BookOrder = ru.orders?.Find(Function(c) c.betId = betid)
                If ord IsNot Nothing Then
                    Dim selID As Long = ru.selectionId
                    Dim ha As Decimal = ru.handicap
                    iRunner = getiBTRDaIdeHandicap(selID, ha)
                    Price = ord.price
                    sidescm = ord.side
                    ' The stake control is filled from the order's BSP liability.
                    staketmp = ord.bspLiability
                    Exit For
                End If
            Next

            Dim oFrmScommessaSP As New frmScommessaSP

            ' For sport id "7", the runner's image is shown when one exists; otherwise a colour
            ' identifies the selection.
            If idSport = "7" AndAlso pettorine IsNot Nothing AndAlso pettorine(iRunner) IsNot Nothing Then
                oFrmScommessaSP.pbSimboloRunner.BackgroundImage = pettorine(iRunner)
                oFrmScommessaSP.pbSimboloRunner.BackgroundImageLayout = ImageLayout.Center
                oFrmScommessaSP.pbSimboloRunner.BorderStyle = BorderStyle.None
            Else
                oFrmScommessaSP.pbSimboloRunner.BackColor = GetColoreSelezione(iRunner)
            End If

            oFrmScommessaSP.Text = My.Resources.RisorseBT.Titolo_Modifica_Sc_SP
            oFrmScommessaSP.lblSelezione.Text = BTRunner(iRunner).selectionNameWH
            oFrmScommessaSP.rbPunta.Checked = sidescm = Side.BACK
            oFrmScommessaSP.rbBanca.Checked = sidescm = Side.LAY
            ' A back bet's price goes in as the maximum odds and a lay bet's price as the minimum
            ' odds.
            If sidescm = Side.BACK Then
                oFrmScommessaSP.quotamax = Price
            Else
                oFrmScommessaSP.quotamin = Price
            End If
            ' Side, odds-limit check and stake are locked, leaving the price as the only value the
            ' user can change.
            oFrmScommessaSP.rbPunta.Enabled = False
            oFrmScommessaSP.rbBanca.Enabled = False
            oFrmScommessaSP.chkSetOddLimit.Checked = True
            oFrmScommessaSP.chkSetOddLimit.Enabled = False
            Dim quo As String = Price.ToString("#0.##")
            oFrmScommessaSP.UDQuota1.SelectedItem = quo
            oFrmScommessaSP.CtlUpDownStake1.Value = staketmp
            oFrmScommessaSP.CtlUpDownStake1.Enabled = False
            oFrmScommessaSP.ShowDialog()

            If oFrmScommessaSP.DialogResult <> DialogResult.OK Then
                oFrmScommessaSP.Dispose()
                Exit Function
            End If

            Dim jsonToSend As String
            ' The chosen price is parsed, rounded to two decimals and given a dot separator, e.g.
            ' 3.456 is sent as 3.46.
            jsonToSend = "{""betId"": """ & betid & """, ""newPrice"": " & Math.Round(ValoreDecDaTXT(oFrmScommessaSP.UDQuota1.SelectedItem.ToString()), 2).ToString("#0.##").Replace(",", ".") & "}"
            oFrmScommessaSP.Dispose()

            ' marketVersion is appended only when the option is on, taken from the currently
            ' cached book's version.
            Dim myResponse As String = Await PostHttpClientRequest("{""jsonrpc"": ""2.0"", ""method"": ""SportsAPING/v1.0/replaceOrders"", ""params"":{""marketId"": """ & idMercato & """ , ""instructions"":[ " & jsonToSend & "]" & IIf(modOpzioni.BTOptions.Betfair.UsaMarketVersion, ",""marketVersion"":{""version"":" & btMarketbook.version.ToString() & "}", "") & "},""id"": 1 }")

            If myResponse = "" Then
                MessaggioErroreTemporizzato(My.Resources.RisorseBT.MSGERR_NESSUNA_RISPOSTA, 300, 220, 10000, -1, -1, False)
                Return False
            Else
                Dim oroot = Newtonsoft.Json.JsonConvert.DeserializeObject(Of replaceExecutionReport_Root)(myResponse)
                If oroot IsNot Nothing Then
                    If oroot.result.status = InstructionReportStatus.SUCCESS Then
                        Return True
                    Else
                        ' Shows a timed error built from the first instruction's error code.
                        MessaggioErroreTemporizzato(TraduzioneErroreAPI(oroot.result.instructionReports(0).errorCode.ToString()), 300, 220, 10000, -1, -1, False)
                        Return False
                    End If
                Else
                    MessaggioErroreTemporizzato(My.Resources.RisorseBT.MSGERR_NESSUNA_RISPOSTA, 300, 220, 10000, -1, -1, False)
                    Return False
                End If
            End If

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Dim msgLog As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", (From p In mb.GetParameters() Select String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
            Return False
        End Try
    End Function
End Class
