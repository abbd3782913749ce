' Lavoro 16, opzioni: i valori cambiati nella finestra delle opzioni (un suono, le colonne della
' griglia, un colore) passano nelle opzioni come dopo OK, si scrivono nell'INI e la lettura della
' configurazione all'avvio li rilegge.
Imports System.Drawing
Imports SyriRen

<Collection("Betfair")>
Public Class Lavoro16Opzioni
    Private ReadOnly amb As AmbienteProva

    Public Sub New(a As AmbienteProva)
        amb = a
    End Sub

    <Fact>
    Public Sub OpzioniScritteNellINIERilette()
        amb.Accedi()
        Dim f As frmMain = Principale()
        Dim suono As Boolean = AmbienteProva.SuUI(Function()
                                                     Dim opz As New frmOpzioni
                                                     opz.Inizializza()
                                                     DaSetOpzioniAFRMOpzioni(opz, BTOptions)
                                                     Dim chk As CheckBox = Campo(opz, "ChkSuonaPlaced")
                                                     chk.Checked = Not chk.Checked
                                                     CType(Campo(opz, "lblWav2"), Label).Text = "[PROGRAMDATA]\Suoni\prova.wav"
                                                     CType(Campo(opz, "UDNColPunta"), NumericUpDown).Value = 2
                                                     CType(Campo(opz, "lvColoriGL"), ListView).Items(1).SubItems(0).BackColor = Color.FromArgb(1, 2, 3)
                                                     ImpostaCampo(opz, "editati_colori", True)
                                                     DaFRMOpzioniASetOpzioni(opz, BTOptions, True)
                                                     opz.Dispose()
                                                     Return chk.Checked
                                                 End Function)
        Assert.Equal(If(suono, "1", "0"), leggiChiaveINI("Sounds", "DoSoundPlaced"))
        Assert.Equal("2", leggiChiaveINI("Grid", "NColBack"))
        Assert.Equal("#010203", leggiChiaveINI("Colors", "LayBackground"))

        BTOptions.Suoni.Suono2_placed_MKT = Not suono
        BTOptions.TradingGrid.NUMCOLONNEPUNTA = 5
        AmbienteProva.SuUI(Sub() Chiama(f, "ConfigLeggi"))
        Assert.Equal(suono, BTOptions.Suoni.Suono2_placed_MKT)
        Assert.Equal("[PROGRAMDATA]\Suoni\prova.wav", BTOptions.Suoni.FileWav2)
        Assert.Equal(2, BTOptions.TradingGrid.NUMCOLONNEPUNTA)
        Assert.Equal(Color.FromArgb(1, 2, 3).ToArgb, BTOptions.Colori.COLORESFONDOPUNTA.ToArgb)
    End Sub

End Class
