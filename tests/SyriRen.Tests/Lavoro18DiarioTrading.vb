' Lavoro 18, diario di trading (frmTT): una tabella salvata viene riaperta all'avvio della finestra
' (chiave INI TabellaTrader/lastFile) e ricalcolata: cassa target, cassa reale con depositi e
' prelievi, importo della sessione, rendimento, giorni positivi e negativi.
Imports SyriRen

Public Class Lavoro18DiarioTrading

    Private Function Giorno(data As Date, deposito As Decimal, ParamArray importi() As Decimal) As Object
        Dim g = Activator.CreateInstance(TipoProgramma("SyriRen.modTT+clgiornoTT"), True)
        ImpostaCampo(g, "data", data)
        ImpostaCampo(g, "deposito_prelievo", deposito)
        For Each i In importi
            Dim s = Activator.CreateInstance(TipoProgramma("SyriRen.modTT+clSessioneTT"), True)
            ImpostaCampo(s, "importo", i)
            Campo(g, "sessioni").Add(s)
        Next
        Return g
    End Function

    Private Function ApriTabella(cassa As Decimal, ParamArray giorni() As Object) As Form
        Dim tt = Activator.CreateInstance(TipoProgramma("SyriRen.modTT+clTT"), True)
        ImpostaCampo(tt, "cassaini", cassa)
        ImpostaCampo(tt, "importoperc", 0.05D)
        ImpostaCampo(tt, "targetperc", 0.01D)
        For Each g In giorni
            Campo(tt, "giorniTT").Add(g)
        Next
        Dim nome As String = FileProva("diario.tt")
        SerializzaSuFile(nome, tt)
        AmbienteProva.ScriviINI("TabellaTrader", "lastFile", nome)
        Return AmbienteProva.SuUI(Function() CType(New frmTT(), Form))
    End Function

    Private Function Testo(f As Form, controllo As String) As String
        Return AmbienteProva.SuUI(Function() CType(Campo(f, controllo), Control).Text)
    End Function

    Private Function C2(v As Decimal) As String
        Return v.ToString("C2", BTNUMBERFORMAT)
    End Function

    <Fact>
    Public Sub TabellaRiapertaERicalcolata()
        Dim f = ApriTabella(1000D, Giorno(#1/10/2025#, 0D, 30D, -10D), Giorno(#1/11/2025#, 100D, -50D))
        Dim righe = AmbienteProva.SuUI(Function() CType(Campo(f, "ListTT"), ListView).Items.Cast(Of ListViewItem).ToList())
        Assert.Equal(2, righe.Count)
        ' giorno 1: target 1010, importo 5% di 1020, profitto richiesto 10, guadagno 20, cassa 1020
        Assert.Equal("2", righe(0).SubItems(1).Text)
        Assert.Equal(C2(1010D), righe(0).SubItems(2).Text)
        Assert.Equal(C2(51D), righe(0).SubItems(3).Text)
        Assert.Equal(C2(10D), righe(0).SubItems(4).Text)
        Assert.Equal(C2(20D), righe(0).SubItems(5).Text)
        Assert.Equal(C2(1020D), righe(0).SubItems(6).Text)
        ' giorno 2: target 1020,10, perdita 50 e deposito 100: cassa 1070, scarto sul target 49,90
        Assert.Equal(C2(1020.1D), righe(1).SubItems(2).Text)
        Assert.Equal(C2(1070D), righe(1).SubItems(6).Text)
        Assert.Equal(C2(49.9D), righe(1).SubItems(9).Text)
        Assert.Equal(C2(100D), righe(1).SubItems(10).Text)
        ' rendimento attuale al netto dei depositi: 1070 - 1000 - 100
        Assert.Equal(C2(-30D), Testo(f, "lblRendAtt"))
        Assert.Equal(C2(100D), Testo(f, "lbltotdepositiprel"))
        Assert.Contains("diario.tt", AmbienteProva.SuUI(Function() f.Text))
        AmbienteProva.SuUI(Sub() f.Dispose())
    End Sub

    <Fact>
    Public Sub CassaInizialeNulla_NessunRendimento()
        Dim f = ApriTabella(0D, Giorno(#1/10/2025#, 0D, 10D))
        Assert.Equal("-", Testo(f, "lblRendAtt"))
        Dim riga = AmbienteProva.SuUI(Function() CType(Campo(f, "ListTT"), ListView).Items(0))
        ' senza cassa del giorno prima il rendimento del giorno è 0
        Assert.Equal(FormatNumber(0, 2) & " %", riga.SubItems(7).Text)
        AmbienteProva.SuUI(Sub() f.Dispose())
    End Sub

End Class
