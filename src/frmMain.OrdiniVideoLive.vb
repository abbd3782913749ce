' Handlers on the main form cancel all market orders, refresh live video data on a four-hour
' throttle, and open a market window from dropped text. Each handler catches its own exceptions.
Imports SyriRen.ModApiBetfair
Imports SyriRen.modBetfair
Imports SyriRen.modConfig
Imports SyriRen.modMain
Imports SyriRen.modStrategie
Imports SyriRen.My.Resources

Partial Public Class frmMain
    Inherits Form

    Private Async Sub CancellaTuttiGliOrdiniSuiMercatiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CancellaTuttiGliOrdiniSuiMercatiTSMI.Click
        Try
            Dim rc As Integer
            ' CancellaTutte's result is read as the number of cancelled bets: a positive value
            ' shows that count, while zero or less shows the "none cancelled" message.
            rc = Await CancellaTutte()
            ' chiude tutte le scommesse condizionate aperte
            For Each m As clsBTMercato In BTListaMercati
                ' This runs whatever rc is, so conditional bets and trading stop losses are
                ' cleared on every market even when no order was cancelled.
                m.DeleteScommessaCond("")
                m.DeleteStopLossTrading("")
            Next
            If rc > 0 Then
                MessaggioErroreTemporizzato(String.Format(RisorseBT.Cancellate_N_Scommesse, rc.ToString), 300, 220)
            Else
                MessaggioErroreTemporizzato(RisorseBT.Nessuna_Scommessa_Cancellata)
            End If
        Catch ex As Exception
            Dim mb As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
            MessaggioErroreTemporizzato(ex.Message)
        End Try
    End Sub

    Private Async Sub LeggiVideoLive_async()
        Try
            If ValidSession() Then
                ' The timestamp is set before the await, so a repeated call during the read fails
                ' the four-hour check and is skipped.
                If Now - lastLiveVideo >= TimeSpan.FromHours(4) Then
                    lastLiveVideo = Now
                    Dim esito As Boolean = Await readLiveVideoString()
                    If Not esito Then
                        ' Backdating by 230 minutes leaves 10 minutes to the 240-minute gate, so a
                        ' failed read is retried after about ten minutes.
                        lastLiveVideo = Now.AddMinutes(-230)
                    End If
                End If
            End If
        Catch ex As Exception
            ' An exception gets the same ten-minute retry as a failed read.
            lastLiveVideo = Now.AddMinutes(-230)
            Dim mb As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub

    Private Async Sub Panel2_DragDrop(sender As Object, e As DragEventArgs)
        Try
            Dim mData As String = CStr(e.Data.GetData(DataFormats.StringFormat))
            ' The payload must start with "MKT" and split on "~" into exactly six parts. For
            ' example, "MKT~a~b~c~d~e" passes a, b and c to creaFinestraMercato.
            If mData.Length > 0 AndAlso mData.StartsWith("MKT") Then
                Dim d() As String = mData.Split("~")
                If d.Length = 6 Then
                    Await creaFinestraMercato(d(1), d(2), d(3))
                End If
            End If
        Catch ex As Exception
            Dim mb As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub

End Class
