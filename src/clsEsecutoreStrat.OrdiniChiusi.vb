' Reloads closed orders from the past 24 hours into a class field.
Partial Public Class clsEsecutoreStrat

    Private Async Sub RIleggiOrdiniChiusi24()
        Dim l = Await ModApiBetfair.BTLeggiScommesseChiuse24h
        ' Replaced only after the await finishes; callers cannot await this Async Sub.
        BTlistaOrdiniChiusi = l
    End Sub
End Class
