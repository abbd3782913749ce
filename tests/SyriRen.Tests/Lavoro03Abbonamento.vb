' Lavoro 3: registrazione e rinnovo dell'abbonamento. L'attivazione di un token sul servizio del
' venditore è rifiutata dal sostituto; la finestra di registrazione abilita OK solo con dati validi.
Imports SyriRen

<Collection("Betfair")>
Public Class Lavoro03Abbonamento
    Private ReadOnly amb As AmbienteProva

    Public Sub New(a As AmbienteProva)
        amb = a
    End Sub

    <Fact>
    Public Sub AttivazioneTokenRifiutata()
        amb.Accedi()
        Assert.False(AmbienteProva.SuUIAttendi(Function() modApiBetfairVendor.activateApplicationSubscription("ABCDEFGHIJKLMN")))
    End Sub

    <Fact>
    Public Sub RegistrazioneOkSoloConDatiValidi()
        AmbienteProva.SuUI(Sub()
                               Using f As New frmRegistrazioneBT
                                   f.Show()
                                   f.rbToken.Checked = True
                                   f.chkConferma.Enabled = True
                                   f.chkConferma.Checked = True
                                   f.txtEmail.Text = "mario@esempio.it"
                                   f.TxtConferma.Text = "mario@esempio.it"
                                   f.txtCode.Text = "ABCDEFGHIJKLMNOP"
                                   Assert.True(f.BtnOk.Enabled)
                                   ' codice di 15 caratteri
                                   f.txtCode.Text = "ABCDEFGHIJKLMNO"
                                   Assert.False(f.BtnOk.Enabled)
                                   ' prova: nessun codice, ma le due e-mail devono coincidere
                                   f.rbProva.Checked = True
                                   Assert.True(f.BtnOk.Enabled)
                                   f.TxtConferma.Text = "mario@esempio.com"
                                   Assert.False(f.BtnOk.Enabled)
                                   Assert.True(f.lblErroreEmail.Visible)
                               End Using
                           End Sub)
    End Sub

End Class
