' Lavoro 17, money management (frmMM): un piano salvato viene riaperto all'avvio della finestra
' (chiave INI MoneyManagement/lastFile) e la tabella ne calcola stake, P/L e cassa per ogni passo;
' poi le regole di calcolo degli stake dei vari tipi di piano. La lista lascia libere le barre.
Imports SyriRen

Public Class Lavoro17MoneyManagement

    Private Const PERCFISSA As Integer = 1, PERCDIVQUOTA As Integer = 2, RECUPERO As Integer = 4
    Private Const POSITIVO As Integer = 1, NEGATIVO As Integer = 2, ERRORE As Integer = 3

    ''' <summary>Un passo del piano: lato punta/banca, quota, esito.</summary>
    Private Function Passo(punta As Boolean, quota As Decimal, esito As Integer) As Object
        Dim t = TipoProgramma("SyriRen.frmMM+cl_BT_MM_Trade")
        Dim p = Activator.CreateInstance(t, True)
        ImpostaCampo(p, "punta", punta)
        ImpostaCampo(p, "quota", quota)
        ImpostaCampo(p, "esito", [Enum].ToObject(t.GetField("esito").FieldType, esito))
        Return p
    End Function

    ''' <summary>Salva il piano, lo indica come ultimo file e apre frmMM, che lo rilegge e lo calcola.</summary>
    Private Function ApriPiano(tipo As Integer, cassa As Decimal, perc As Decimal, commissione As Decimal,
                               ParamArray passi() As Object) As Object
        Dim t = TipoProgramma("SyriRen.frmMM+cl_BT_MM")
        Dim mm = Activator.CreateInstance(t, True)
        ImpostaCampo(mm, "tipopiano", [Enum].ToObject(t.GetField("tipopiano").FieldType, tipo))
        ImpostaCampo(mm, "cassaini", cassa)
        ImpostaCampo(mm, "perc_stake", perc)
        ImpostaCampo(mm, "commissione", commissione)
        ImpostaCampo(mm, "quotamedia", 2D)
        ImpostaCampo(mm, "eventi_recupero", 1)
        For Each p In passi
            Campo(mm, "trades").Add(p)
        Next
        Dim nome As String = FileProva("piano.mmp")
        SerializzaSuFile(nome, mm)
        AmbienteProva.ScriviINI("MoneyManagement", "lastFile", nome)
        Return AmbienteProva.SuUI(Function() New frmMM())
    End Function

    Private Function Stake(f As Object, i As Integer) As Decimal
        Return CDec(Campo(Campo(Campo(f, "m_MM"), "trades")(i), "stake"))
    End Function

    <Fact>
    Public Sub PianoPercentualeFissa_RiapertoECalcolato()
        Dim f = ApriPiano(PERCFISSA, 100D, 10D, 0D, Passo(True, 2D, POSITIVO))
        ' passo 1: 10% di 100 = 10, vinto a quota 2: cassa 110; il piano aggiunge il passo 2 al 10% di 110
        Assert.Equal(2, AmbienteProva.SuUI(Function() CType(Campo(f, "ListMM"), ListView).Items.Count))
        Assert.Equal(10D, Stake(f, 0))
        Assert.Equal(11D, Stake(f, 1))
        ' la finestra mostra il nome del file riaperto
        Assert.Contains("piano.mmp", AmbienteProva.SuUI(Function() CType(f, Form).Text))
        AmbienteProva.SuUI(Sub() CType(f, Form).Dispose())
    End Sub

    <Fact>
    Public Sub StakeDeiPiani_BancaResponsabilitaCommissioneQuotaRecupero()
        ' banca a quota 3: la responsabilità è il 10% di 100 = 10, stake 5; persa: -10, poi il 10% di 90
        Dim f = ApriPiano(PERCFISSA, 100D, 10D, 0D, Passo(False, 3D, NEGATIVO))
        Assert.Equal(5D, Stake(f, 0))
        Assert.Equal(9D, Stake(f, 1))
        ' commissione 5%: la vincita di 10 a quota 2 vale 9,50, il passo dopo è il 10% di 109,50
        f = ApriPiano(PERCFISSA, 100D, 10D, 5D, Passo(True, 2D, POSITIVO))
        Assert.Equal(10.95D, Stake(f, 1))
        ' percentuale divisa per la quota: 10% di 100 / 4 = 2,50
        f = ApriPiano(PERCDIVQUOTA, 100D, 10D, 0D, Passo(True, 4D, 0))
        Assert.Equal(2.5D, Stake(f, 0))
        ' recupero perdite: dopo una perdita di 10 lo stake recupera 10 in un evento (non il 10% di 90)
        f = ApriPiano(RECUPERO, 100D, 10D, 0D, Passo(True, 2D, NEGATIVO))
        Assert.Equal(10D, Stake(f, 1))
        ' recupero in banca: 10 bancati a quota 3 e persi costano 20 (la responsabilità), lo stake dopo recupera 20
        f = ApriPiano(RECUPERO, 100D, 10D, 0D, Passo(False, 3D, NEGATIVO))
        Assert.Equal(20D, Stake(f, 1))
    End Sub

    <Fact>
    Public Sub QuotaNulla_PassoInErrore()
        Dim f = ApriPiano(PERCFISSA, 100D, 10D, 0D, Passo(False, 0D, 0))
        Dim esito = Campo(Campo(Campo(f, "m_MM"), "trades")(0), "esito")
        Assert.Equal(ERRORE, CInt(esito))
    End Sub

    <Fact>
    Public Sub ListaNonCopreLeBarre()
        Dim esito = AmbienteProva.SuUI(Function()
                                           Dim f As New frmMM()
                                           f.Show()
                                           Dim r = (f.ListMM.Bounds.IntersectsWith(f.ToolStrip1.Bounds), f.ListMM.Bounds.IntersectsWith(f.StatusStrip1.Bounds), DentroLaForm(f.ListMM))
                                           f.Dispose()
                                           Return r
                                       End Function)
        Assert.Equal((False, False, True), esito)
    End Sub

End Class
