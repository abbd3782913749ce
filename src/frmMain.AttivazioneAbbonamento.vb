' frmMain: attivazione dell'abbonamento al login (prova o codice di registrazione) e conferma
' della sottoscrizione in modalità XTrader.
Partial Public Class frmMain

    ''' <summary>
    ''' Chiede all'utente prova o codice, ottiene il token dal server e lo attiva su Betfair.
    ''' 1 = prova attivata, 2 = abbonamento attivato, -1 = annullato o non riuscito.
    ''' </summary>
    Private Async Function BTActivateSub() As Task(Of Integer)
        Dim registrazione As New frmRegistrazioneBT
        Try
            If registrazione.ShowDialog(Me) <> DialogResult.OK Then Return -1
            Dim prova As Boolean = registrazione.rbProva.Checked
            Dim token As String
            If prova Then
                token = BTGetTrialToken(registrazione.txtEmail.Text, registrazione.txtPromoCode.Text)
            Else
                token = BTGetAbbToken(registrazione.txtCode.Text, registrazione.txtEmail.Text)
            End If
            ' i token validi sono di 14 caratteri, le altre risposte sono codici di errore
            If token.Length <> 14 Then Return -1
            If Not Await modApiBetfairVendor.activateApplicationSubscription(token) Then Return -1
            Return If(prova, 1, 2)
        Finally
            registrazione.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' In XTrader la sottoscrizione è confermata come abbonamento, non come prova.
    ''' </summary>
    Private Sub XTConfirmSub()
        BTConfirmSub(False)
    End Sub

End Class
