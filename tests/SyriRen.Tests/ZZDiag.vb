Imports SyriRen
<Collection("Betfair")>
Public Class ZZDiag
    Private amb As AmbienteProva
    Public Sub New(a As AmbienteProva)
        amb = a
    End Sub
    <Fact>
    Public Sub Diag()
        amb.Accedi()
        AmbienteProva.FormPrincipale()
        Dim m As New clsBTMercato
        Dim ok = AmbienteProva.SuUIAttendi(Function() m.CreaMercato("1", "1.200000001", "33000001"))
        Console.WriteLine("crea=" & ok & " cat=" & (m.btMarketcatalogue IsNot Nothing))
        Dim ok2 = AmbienteProva.SuUIAttendi(Function() m.M_AggiornaDATIbookAsync(True))
        Console.WriteLine("book=" & ok2)
        Console.WriteLine(AmbienteProva.UscitaServer())
    End Sub
End Class
