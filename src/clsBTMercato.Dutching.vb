' Parte di clsBTMercato con i membri che i chiamanti usano e che nessun altro pezzo della classe
' dichiara: apertura di dutching e scommessa multipla, caricamento di un mercato dal suo id,
' tipi di race timer delle condizioni di strategia.

Partial Public Class clsBTMercato

    ' Indici di CmbTipoRaceTimer (clPC_RaceTimer.tipo)
    Public Const TYPE_RACE_TEMPOTRASCORSO As Integer = 0
    Public Const TYPE_RACE_TEMPORIMANENTE As Integer = 1
    Public Const TYPE_RACE_PERCAVV As Integer = 2
    Public Const TYPE_RACE_PERCRIM As Integer = 3

    ''' <summary>
    ''' Apre frmDutching in modo dutching sul lato dato; tiposelezioni non vuoto preseleziona i
    ''' risultati esatti con lo stake dato. Con OK piazza le scommesse della griglia.
    ''' </summary>
    Public Sub Dutching(ByRef frmchiamante As Form, latoback As Boolean, tiposelezioni As String, stake As Decimal)
        ApriFrmDutching(frmchiamante, True, latoback, tiposelezioni, stake)
    End Sub

    ''' <summary>
    ''' Apre frmDutching in modo scommessa multipla sul lato dato. Con OK piazza le scommesse della
    ''' griglia.
    ''' </summary>
    Public Sub ScommessaMultipla(ByRef frmchiamante As Form, latoback As Boolean)
        ApriFrmDutching(frmchiamante, False, latoback, "", 0D)
    End Sub

    Private Sub ApriFrmDutching(ByRef frmchiamante As Form, mododutching As Boolean, latoback As Boolean, tiposelezioni As String, stake As Decimal)
        Try
            UnTopMostAll()
            Dim f As New frmDutching
            f.rbPunta.Checked = latoback
            f.rbBanca.Checked = Not latoback
            f.SetDati(Me, mododutching)
            If tiposelezioni <> "" Then f.PreselezionaRisEsatto(tiposelezioni, stake)
            If f.ShowDialog() = DialogResult.OK Then
                ' Righe spuntate (colonna 0) con stake positivo; il Tag della riga è l'iBTR
                Dim listaidBTR As New List(Of Integer)
                Dim listastakes As New List(Of Decimal)
                Dim listaquote As New List(Of Decimal)
                For Each r As DataGridViewRow In f.DataGridView1.Rows
                    Dim s As Decimal = ValoreDecDaTXT(CStr(r.Cells(f.COLONNASTAKE).Value))
                    If CBool(r.Cells(0).Value) AndAlso s > 0D Then
                        listaidBTR.Add(CInt(r.Tag))
                        listastakes.Add(s)
                        listaquote.Add(ValoreDecDaTXT(CStr(r.Cells(f.COLONNAQUOTA).Value)))
                    End If
                Next
                Dim resp As String = LanciaDutching(f.chkCancellaSc.Checked, listaidBTR, f.rbPunta.Checked, listastakes, listaquote, "", 0, "", "", "",
                                                    CType(f.cmbPersistenza.SelectedIndex, PersistenceType), f.chkFOK_Istant.Checked)
                ScriviLogFile("Trading", resp, idMercato)
            End If
            f.Close()
            f.Dispose()
            ReTopMostAll(frmchiamante)
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Legge il market catalogue del mercato idmercato_in e crea il mercato (sport ed evento presi
    ''' dal catalogue). False se il mercato non si trova.
    ''' </summary>
    Public Async Function CaricaMarketCataloguebyID(idmercato_in As String, ancherunnermetadata As Boolean) As Task(Of Boolean)
        Dim lista As List(Of MarketCatalogue) = Await ModApiBetfair.ListMarketCatalogue("", Nothing, Nothing, New List(Of String)({idmercato_in}), Nothing, Nothing, Nothing, Nothing, "", 0, "", "", False, False, True, ancherunnermetadata)
        If lista Is Nothing OrElse lista.Count = 0 Then Return False
        Return Await CreaMercato(lista(0).eventType.id, idmercato_in, lista(0).[event].id)
    End Function

    ''' <summary>
    ''' Crea il mercato idmercato_in come CaricaMarketCataloguebyID; se non ha ancora un book
    ''' prende quello già letto (mb).
    ''' </summary>
    Public Async Function GetBTMaybeLocal(idmercato_in As String, mb As MarketBook) As Task(Of Boolean)
        If Not Await CaricaMarketCataloguebyID(idmercato_in, False) Then Return False
        If btMarketbook Is Nothing Then btMarketbook = mb
        Return True
    End Function

End Class
