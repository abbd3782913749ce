' Lets the user check whether one strategy condition, held in condizionedatestare, holds right
' now, and shows the result. FillMarkets fills the market combo with running markets sorted by
' home name. It puts a placeholder first and keeps a parallel id list, so combo index i maps to id
' index i-1. The test button works one of two ways. Account-level conditions are checked with no
' market. Other conditions use the chosen market: the code checks that the condition kind fits the
' market's sport, then passes both to an executor whose description and boolean fill the text box
' and outcome label.
Imports System.ComponentModel
Imports System.Reflection
Imports SyriRen.My.Resources.RisorseBT

Public Class frmTesterCondizione

    ''' <summary>
    ''' Starts as Nothing and is read on every click, so the caller must assign it first; otherwise
    ''' the click handler's catch shows the exception message.
    ''' </summary>
    Public condizionedatestare As clCondizione = Nothing
    ''' <summary>
    ''' Parallel to the combo items but shifted by one for the placeholder, so combo item 3 maps to
    ''' entry 2.
    ''' </summary>
    Dim listaidmercatitest As List(Of String)

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        If GLOB_ISTEMASCURO Then
            ' The dark theme is applied after InitializeComponent so the controls it recolours
            ' already exist.
            UseImmersiveDarkMode(Me.Handle, True)
            ApplicaSchemaColori(Me, Me.Controls)
        End If
    End Sub

#Region "Helper Functions"

#Region "Inserimento Mercati Fonte Dati"
    Sub FillMarkets()
        'riempie il combo di selezione dei mercati di test
        'con la lista dei mercati in corso disponibili
        Try
            listaidmercatitest = New List(Of String)
            With cmbMercatoTest
                .Items.Add(("<" + Selezionare + ">"))
                Dim mercati As List(Of clsBTMercato)
                mercati = (From m In BTListaMercati
                           Where m.isRunning
                           Order By m.NomeHome).ToList
                ' The title and id are added in the same pass, which keeps the combo and the id
                ' list aligned.
                For Each mercato As clsBTMercato In mercati
                    .Items.Add(mercato.getTitoloMercato(False))
                    listaidmercatitest.Add(mercato.idMercato)
                Next
                .SelectedIndex = 0
                ' Only the placeholder means no market is running, and then the button is disabled
                ' for every condition kind.
                If .Items.Count = 1 Then
                    txtRisTest.Text = TestCond_No_Mercati
                    BtnTest.Enabled = False
                End If
            End With
        Catch ex As Exception
            Dim msg As String = String.Format("{0}.{1}({2})", MethodBase.GetCurrentMethod().ReflectedType.FullName, MethodBase.GetCurrentMethod().Name, String.Join(",", (From p As ParameterInfo In MethodBase.GetCurrentMethod().GetParameters Select $"{p.ParameterType} {p.Name}").ToArray))
        End Try
    End Sub

#End Region
#Region "Disegno Combo Mercati"
    ''' <summary>
    ''' Drawing is handed to a shared routine so this combo colours its entries like the other
    ''' market combos.
    ''' </summary>
    Private Sub cmbMercatoTest_DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs) Handles cmbMercatoTest.DrawItem
        'gestisce il colore delle voci dei combo box che visualizzano il mercato
        BT_COMBO_DrawItem(sender, e)
    End Sub
#End Region

#End Region

#Region "Test della condizione"
    Private Sub BtnTest_Click(sender As Object, e As EventArgs) Handles BtnTest.Click
        Try
            ' These two kinds are evaluated with a Nothing market and offset 0, so they ignore the
            ' combo selection.
            If condizionedatestare.tipo = STRTG_tipoCondizione.PL_Conto Or condizionedatestare.tipo = STRTG_tipoCondizione.SaldoContoBetfair Then
                'test su condizioni secche
                Dim esecutore As New clsEsecutoreStrat(Nothing, 0)
                Dim desccond As String = ""
                Dim risultato As Boolean = esecutore.verificaSingolaCondizione(condizionedatestare, desccond)
                txtRisTest.Text = desccond
                If risultato Then
                    lblEsito.Text = TestCond_VERIFICATA
                    lblEsito.ForeColor = temaSelezionato.testoLVverde
                Else
                    lblEsito.Text = TestCond_NON_VERIFICATA
                    lblEsito.ForeColor = temaSelezionato.testoLVrosso
                End If
            Else
                'su mercato
                If cmbMercatoTest.SelectedIndex = 0 Then
                    txtRisTest.Text = TestCond_Selezionare_Mercato
                    lblEsito.Text = "..."
                    lblEsito.ForeColor = temaSelezionato.labelFG
                    Exit Sub
                ElseIf condizionedatestare.tipo = STRTG_tipoCondizione.NumeroEsecRegola Then
                    txtRisTest.Text = TestCond_Condizione_Non_Testabile
                    lblEsito.Text = "..."
                    lblEsito.ForeColor = temaSelezionato.labelFG
                    Exit Sub
                End If
                ' SelectedIndex - 1 undoes the placeholder offset; Find returns Nothing if the
                ' market has left BTListaMercati since the combo was filled.
                Dim rifmercatoditest As clsBTMercato = BTListaMercati.Find(Function(b) (b.idMercato = listaidmercatitest(cmbMercatoTest.SelectedIndex - 1)))
                If rifmercatoditest IsNot Nothing Then
                    ' Sport ids are compared as strings: Tennis* kinds need "2", the match and
                    ' goal kinds need "1", and the race kinds accept "7" or "4339". For example,
                    ' TennisServizio on a market with idSport "1" stops here.
                    If ((condizionedatestare.tipo = STRTG_tipoCondizione.TennisPunteggio Or condizionedatestare.tipo = STRTG_tipoCondizione.TennisServizio Or condizionedatestare.tipo = STRTG_tipoCondizione.TennisPunteggioRel Or condizionedatestare.tipo = STRTG_tipoCondizione.TennisPuntoVinto) AndAlso rifmercatoditest.idSport <> "2") Or
                       ((condizionedatestare.tipo = STRTG_tipoCondizione.TempoPartita Or condizionedatestare.tipo = STRTG_tipoCondizione.RelazioneGoals Or condizionedatestare.tipo = STRTG_tipoCondizione.NumeroGoalsPartita Or condizionedatestare.tipo = STRTG_tipoCondizione.EventiSquadra Or condizionedatestare.tipo = STRTG_tipoCondizione.RisultatoPartita Or condizionedatestare.tipo = STRTG_tipoCondizione.CalcioGoalSegnato) AndAlso rifmercatoditest.idSport <> "1") Or
                       ((condizionedatestare.tipo = STRTG_tipoCondizione.Racestatus Or condizionedatestare.tipo = STRTG_tipoCondizione.RaceTimer) AndAlso (rifmercatoditest.idSport <> "7") AndAlso (rifmercatoditest.idSport <> "4339")) Then
                        txtRisTest.Text = TestCond_Sport_Non_Corretto
                        lblEsito.Text = "..."
                        lblEsito.ForeColor = temaSelezionato.labelFG
                        Exit Sub
                    End If
                    Dim esecutore As New clsEsecutoreStrat(rifmercatoditest, 0)
                    Dim desccond As String = ""
                    Dim risultato As Boolean = esecutore.verificaSingolaCondizione(condizionedatestare, desccond)
                    ' The executor's description uses " | " as a separator, which becomes line
                    ' breaks for the multiline box.
                    desccond = desccond.Replace(" | ", vbNewLine)
                    ' The market's time label comes first, so the result shows the moment the
                    ' condition was evaluated.
                    txtRisTest.Text = rifmercatoditest.TIMELABEL_testo & vbNewLine & vbNewLine & desccond
                    If risultato Then
                        lblEsito.Text = TestCond_VERIFICATA
                        lblEsito.ForeColor = temaSelezionato.testoLVverde
                    Else
                        lblEsito.Text = TestCond_NON_VERIFICATA
                        lblEsito.ForeColor = temaSelezionato.testoLVrosso
                    End If
                Else
                    txtRisTest.Text = Mercato_Non_Disponibile
                    lblEsito.Text = "..."
                    lblEsito.ForeColor = temaSelezionato.labelFG
                End If
            End If
        Catch ex As Exception
            ' Errors are logged, their message is shown in place of a result, and the label goes
            ' back to the neutral "..." state.
            LogError(ex, MethodBase.GetCurrentMethod())
            txtRisTest.Text = ex.Message
            lblEsito.Text = "..."
            lblEsito.ForeColor = temaSelezionato.labelFG
        End Try
    End Sub

#End Region


End Class
