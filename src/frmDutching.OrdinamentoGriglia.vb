' Reorders the runner rows of DataGridView1 to follow a ranking picked in cmbOrdinaGrid, and
' passes result-change events from m_ricevitoreris on to the form. The click handler maps the
' combo index to a criterion and a sort direction. The sort method then reads each active runner's
' position from m_btmkt and moves the row whose Tag holds that runner's index into place. It ends
' by calling rimappaRunners. Rows are moved rather than rebuilt, and sorting only happens while
' the market book is OPEN.
Imports Betfair.ESAClient.Enums

Imports TbList = SyriRen.modStrategie.STRTG_tipoSelezione

Partial Public Class frmDutching
    Inherits System.Windows.Forms.Form


    Private Sub OrdinaSelezioniGrigliaPerPosizione(tipoposizione As TbList, discendente As Boolean)

        Try

            If m_btmkt Is Nothing Then Return

            If m_btmkt.btMarketbook.status <> MarketStatus.OPEN Then Return

            ' The count of active runners sets how many slots are filled, and it is also the base
            ' for reversing positions.
            Dim numerosel As Integer = m_btmkt.btMarketbook.numberOfActiveRunners

            Dim indice As Integer

            Dim selezionetrovata As Boolean
            ' Holds the runner indices already placed at the top of the grid, in order. In the
            ' fallback, its Count is the next free row index.
            Dim selnonordinabili As New List(Of Integer)

            ' Position tables for these four criteria are built on demand when their availability
            ' flag is False. The other criteria are read as they stand.
            If tipoposizione = TbList.SaddleClothNumber Then
                If m_btmkt.ordinamentoSaddleClothDisp = False Then m_btmkt.CalcolaPosizioniSaddleClothN()
            ElseIf tipoposizione = TbList.StallNumber Then
                If m_btmkt.ordinamentoStallNDisp = False Then m_btmkt.CalcolaPosizioniStallN()
            ElseIf tipoposizione = TbList.PosUQS Then
                If m_btmkt.ordinamentoUQSDisp = False Then m_btmkt.CalcolaPosizioniUQS()
            ElseIf tipoposizione = TbList.PosVolume Then
                If m_btmkt.ordinamentoVolumiDisp = False Then m_btmkt.CalcolaPosizioniVolumi()
            End If


            ' Slot i goes to the active runner whose position equals i, so after pass i the first
            ' i rows are in their final order.
            For i As Integer = 1 To numerosel

                selezionetrovata = False


                For is1 As Integer = 1 To Me.m_btmkt.numero_runners

                    Dim indiceB0SuMBook As Integer = Me.m_btmkt.BTRunner(is1).idB0SuMarketBook

                    ' Only active runners are ranked, which matches numberOfActiveRunners as the
                    ' slot count.
                    If Me.m_btmkt.btMarketbook.runners(indiceB0SuMBook).status = RunnerStatus.ACTIVE Then

                        Select Case tipoposizione
                            Case TbList.PosBetfair
                                ' idB0SuMarketCat is zero-based, so 1 is added to make it
                                ' comparable with the one-based slot i.
                                indice = Me.m_btmkt.BTRunner(is1).idB0SuMarketCat + 1


                            Case TbList.PosQuoteP
                                indice = Me.m_btmkt.BTRunner(is1).PosSelezioneQP


                            Case TbList.PosQuoteB
                                indice = Me.m_btmkt.BTRunner(is1).PosSelezioneQB

                            Case TbList.PosVolume
                                indice = Me.m_btmkt.BTRunner(is1).PosSelezione_V

                            Case TbList.PosUQS
                                indice = Me.m_btmkt.BTRunner(is1).PosSelezione_UQS

                            Case TbList.SaddleClothNumber
                                indice = Me.m_btmkt.BTRunner(is1).PosSelezione_SaddleClothN

                            Case TbList.StallNumber
                                indice = Me.m_btmkt.BTRunner(is1).PosSelezione_StallN

                        End Select

                        If discendente = True Then
                            ' Reverses the rank. With 8 active runners, position 1 becomes 8 and
                            ' position 8 becomes 1.
                            indice = (m_btmkt.btMarketbook.numberOfActiveRunners - indice) + 1
                        End If

                        If indice = i Then

                            'lo sposto dove deve essere...nessun invio ordine

                            Dim dgr As DataGridViewRow = Nothing
                            Dim iscur As Integer = -1

                            ' Each row carries its runner index in Tag. The row's current index
                            ' lets the code skip the move when the row is already in place.
                            For Each gr As DataGridViewRow In DataGridView1.Rows
                                If gr.Tag = is1 Then
                                    dgr = gr
                                    iscur = gr.Index
                                    Exit For
                                End If
                            Next

                            If dgr IsNot Nothing Then

                                ' Slot i is row i-1. The same row object is removed and
                                ' reinserted, so its cells are kept.
                                If iscur <> i - 1 Then
                                    DataGridView1.Rows.Remove(dgr)
                                    DataGridView1.Rows.Insert(i - 1, dgr)
                                End If


                                selnonordinabili.Add(is1)

                                selezionetrovata = True

                                ' Leaves the runner scan once slot i is filled. If the matching
                                ' runner had no row, the scan keeps looking.
                                Exit For

                            End If

                        End If

                    End If

                Next

                ' No runner holds position i, so the positions have a gap. For criteria other than
                ' saddle cloth and stall number, ranking stops here and every remaining active
                ' runner is packed right after the placed rows, in runner order. For saddle cloth
                ' and stall number, the slot is simply skipped.
                If Not selezionetrovata AndAlso tipoposizione <> TbList.SaddleClothNumber AndAlso tipoposizione <> TbList.StallNumber Then
                    For is1 As Integer = 1 To Me.m_btmkt.numero_runners

                        Dim indiceB0SuMBook As Integer = Me.m_btmkt.BTRunner(is1).idB0SuMarketBook

                        If Me.m_btmkt.btMarketbook.runners(indiceB0SuMBook).status = RunnerStatus.ACTIVE Then

                            'forza la selezione al fondo
                            If Not selnonordinabili.Contains(is1) Then

                                Dim r As DataGridViewRow = Nothing

                                For Each nr As DataGridViewRow In Me.DataGridView1.Rows

                                    If nr.Tag = is1 Then
                                        r = nr
                                        Me.DataGridView1.Rows.Remove(nr)
                                        Exit For
                                    End If
                                Next

                                ' Inserting at Count places the row just after those already
                                ' placed. With 3 placed, this runner goes to row 3.
                                Me.DataGridView1.Rows.Insert(selnonordinabili.Count, r)

                                selnonordinabili.Add(is1)

                            End If


                        End If

                    Next

                    ' This path remaps the runners and then returns.
                    rimappaRunners()
                    Return
                End If


            Next

            ' Runs once every slot has been tried, so the runner mapping follows the new row
            ' order.
            rimappaRunners()


        Catch ex As Exception


            Dim meth As Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()


            Dim msg As String = String.Format("{0}.{1}({2})",
            meth.ReflectedType.FullName,
            meth.Name,
            String.Join(",", meth.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))


        End Try


    End Sub

    ''' <summary>
    ''' ordina per posizione 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' 
    Private Sub BtnDoOrdina_Click(sender As Object, e As EventArgs) Handles BtnDoOrdina.Click

        ' Only the volume ranking is reversed. An index outside 0-6 leaves the grid unchanged.
        Select Case Me.cmbOrdinaGrid.SelectedIndex

            Case 0

                OrdinaSelezioniGrigliaPerPosizione(TbList.PosBetfair, False)

            Case 1

                OrdinaSelezioniGrigliaPerPosizione(TbList.PosUQS, False)

            Case 2

                OrdinaSelezioniGrigliaPerPosizione(TbList.PosVolume, True)

            Case 3

                OrdinaSelezioniGrigliaPerPosizione(TbList.PosQuoteB, False)

            Case 4

                OrdinaSelezioniGrigliaPerPosizione(TbList.PosQuoteP, False)

            Case 5

                OrdinaSelezioniGrigliaPerPosizione(TbList.SaddleClothNumber, False)

            Case 6

                OrdinaSelezioniGrigliaPerPosizione(TbList.StallNumber, False)

        End Select


    End Sub


    ''' <summary>
    ''' gestore dei risultati variati
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="idsport"></param>
    Private Sub m_ricevitoreris_RisultatiVariati(ByRef sender As Object, ByVal idsport As String) Handles m_ricevitoreris.RisultatiVariati

        ' Passes each results change on to VariazioneRisFrmDUTCHING, with no arguments.
        VariazioneRisFrmDUTCHING()

    End Sub


End Class
