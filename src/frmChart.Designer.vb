<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChart
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(frmChart))
        FormsPlot1 = New ScottPlot.FormsPlot()
        MenuStrip1 = New MenuStrip()
        SelezioniToolStripMenuItem = New ToolStripMenuItem()
        SelezionaTutteToolStripMenuItem = New ToolStripMenuItem()
        DeselezionaTutteToolStripMenuItem = New ToolStripMenuItem()
        ToolStripMenuItem2 = New ToolStripSeparator()
        MouseSuLadderToolStripMenuItem = New ToolStripMenuItem()
        ToolStripMenuItem3 = New ToolStripSeparator()
        DatoDaRappresentareToolStripMenuItem1 = New ToolStripMenuItem()
        UltimaQuotaScambiataToolStripMenuItem = New ToolStripMenuItem()
        MigliorPrezzoPuntaToolStripMenuItem = New ToolStripMenuItem()
        MigliorPrezzoBancaToolStripMenuItem = New ToolStripMenuItem()
        SpreadPuntaBancaDellaSelezioneToolStripMenuItem = New ToolStripMenuItem()
        WOMToolStripMenuItem = New ToolStripMenuItem()
        TotaleAbbinateToolStripMenuItem = New ToolStripMenuItem()
        PercentualePuntaBancaDelBook2ToolStripMenuItem = New ToolStripMenuItem()
        OpzioniToolStripMenuItem = New ToolStripMenuItem()
        SempreInPrimoPianoToolStripMenuItem = New ToolStripMenuItem()
        FrequenzaDiAggiornamentoToolStripMenuItem = New ToolStripMenuItem()
        Ogni1TickToolStripMenuItem = New ToolStripMenuItem()
        Ogni2TicksToolStripMenuItem = New ToolStripMenuItem()
        Ogni3TicksToolStripMenuItem = New ToolStripMenuItem()
        Ogni4TicksToolStripMenuItem = New ToolStripMenuItem()
        Ogni5TicksToolStripMenuItem = New ToolStripMenuItem()
        Ogni10TicksToolStripMenuItem = New ToolStripMenuItem()
        MostraLegendaToolStripMenuItem = New ToolStripMenuItem()
        ZoomAutomaticoToolStripMenuItem = New ToolStripMenuItem()
        NessunoToolStripMenuItem = New ToolStripMenuItem()
        TuttiIDatiToolStripMenuItem = New ToolStripMenuItem()
        ToolStripMenuItem1 = New ToolStripSeparator()
        DatiRecentiToolStripMenuItem = New ToolStripMenuItem()
        TS_QTARecenti = New ToolStripComboBox()
        LineeDiMisuraToolStripMenuItem = New ToolStripMenuItem()
        AzioniToolStripMenuItem = New ToolStripMenuItem()
        CentraGraficoToolStripMenuItem = New ToolStripMenuItem()
        SalvaImmagineGraficoToolStripMenuItem1 = New ToolStripMenuItem()
        PercBookToolStripMenuItem = New ToolStripMenuItem()
        PuntaToolStripMenuItem = New ToolStripMenuItem()
        BancaToolStripMenuItem = New ToolStripMenuItem()
        SaveFileDialog1 = New SaveFileDialog()
        MenuStrip1.SuspendLayout()
        SuspendLayout()
        ' 
        ' FormsPlot1
        ' 
        resources.ApplyResources(FormsPlot1, "FormsPlot1")
        FormsPlot1.Name = "FormsPlot1"
        ' 
        ' MenuStrip1
        ' 
        resources.ApplyResources(MenuStrip1, "MenuStrip1")
        MenuStrip1.Items.AddRange(New ToolStripItem() {SelezioniToolStripMenuItem, DatoDaRappresentareToolStripMenuItem1, OpzioniToolStripMenuItem, AzioniToolStripMenuItem, PercBookToolStripMenuItem})
        MenuStrip1.Name = "MenuStrip1"
        ' 
        ' SelezioniToolStripMenuItem
        ' 
        resources.ApplyResources(SelezioniToolStripMenuItem, "SelezioniToolStripMenuItem")
        SelezioniToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {SelezionaTutteToolStripMenuItem, DeselezionaTutteToolStripMenuItem, ToolStripMenuItem2, MouseSuLadderToolStripMenuItem, ToolStripMenuItem3})
        SelezioniToolStripMenuItem.Name = "SelezioniToolStripMenuItem"
        ' 
        ' SelezionaTutteToolStripMenuItem
        ' 
        resources.ApplyResources(SelezionaTutteToolStripMenuItem, "SelezionaTutteToolStripMenuItem")
        SelezionaTutteToolStripMenuItem.Name = "SelezionaTutteToolStripMenuItem"
        ' 
        ' DeselezionaTutteToolStripMenuItem
        ' 
        resources.ApplyResources(DeselezionaTutteToolStripMenuItem, "DeselezionaTutteToolStripMenuItem")
        DeselezionaTutteToolStripMenuItem.Name = "DeselezionaTutteToolStripMenuItem"
        ' 
        ' ToolStripMenuItem2
        ' 
        resources.ApplyResources(ToolStripMenuItem2, "ToolStripMenuItem2")
        ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        ' 
        ' MouseSuLadderToolStripMenuItem
        ' 
        resources.ApplyResources(MouseSuLadderToolStripMenuItem, "MouseSuLadderToolStripMenuItem")
        MouseSuLadderToolStripMenuItem.Name = "MouseSuLadderToolStripMenuItem"
        ' 
        ' ToolStripMenuItem3
        ' 
        resources.ApplyResources(ToolStripMenuItem3, "ToolStripMenuItem3")
        ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        ' 
        ' DatoDaRappresentareToolStripMenuItem1
        ' 
        resources.ApplyResources(DatoDaRappresentareToolStripMenuItem1, "DatoDaRappresentareToolStripMenuItem1")
        DatoDaRappresentareToolStripMenuItem1.DropDownItems.AddRange(New ToolStripItem() {UltimaQuotaScambiataToolStripMenuItem, MigliorPrezzoPuntaToolStripMenuItem, MigliorPrezzoBancaToolStripMenuItem, SpreadPuntaBancaDellaSelezioneToolStripMenuItem, WOMToolStripMenuItem, TotaleAbbinateToolStripMenuItem, PercentualePuntaBancaDelBook2ToolStripMenuItem})
        DatoDaRappresentareToolStripMenuItem1.Name = "DatoDaRappresentareToolStripMenuItem1"
        ' 
        ' UltimaQuotaScambiataToolStripMenuItem
        ' 
        resources.ApplyResources(UltimaQuotaScambiataToolStripMenuItem, "UltimaQuotaScambiataToolStripMenuItem")
        UltimaQuotaScambiataToolStripMenuItem.Name = "UltimaQuotaScambiataToolStripMenuItem"
        ' 
        ' MigliorPrezzoPuntaToolStripMenuItem
        ' 
        resources.ApplyResources(MigliorPrezzoPuntaToolStripMenuItem, "MigliorPrezzoPuntaToolStripMenuItem")
        MigliorPrezzoPuntaToolStripMenuItem.Checked = True
        MigliorPrezzoPuntaToolStripMenuItem.CheckState = CheckState.Checked
        MigliorPrezzoPuntaToolStripMenuItem.Name = "MigliorPrezzoPuntaToolStripMenuItem"
        ' 
        ' MigliorPrezzoBancaToolStripMenuItem
        ' 
        resources.ApplyResources(MigliorPrezzoBancaToolStripMenuItem, "MigliorPrezzoBancaToolStripMenuItem")
        MigliorPrezzoBancaToolStripMenuItem.Name = "MigliorPrezzoBancaToolStripMenuItem"
        ' 
        ' SpreadPuntaBancaDellaSelezioneToolStripMenuItem
        ' 
        resources.ApplyResources(SpreadPuntaBancaDellaSelezioneToolStripMenuItem, "SpreadPuntaBancaDellaSelezioneToolStripMenuItem")
        SpreadPuntaBancaDellaSelezioneToolStripMenuItem.Name = "SpreadPuntaBancaDellaSelezioneToolStripMenuItem"
        ' 
        ' WOMToolStripMenuItem
        ' 
        resources.ApplyResources(WOMToolStripMenuItem, "WOMToolStripMenuItem")
        WOMToolStripMenuItem.Name = "WOMToolStripMenuItem"
        ' 
        ' TotaleAbbinateToolStripMenuItem
        ' 
        resources.ApplyResources(TotaleAbbinateToolStripMenuItem, "TotaleAbbinateToolStripMenuItem")
        TotaleAbbinateToolStripMenuItem.Name = "TotaleAbbinateToolStripMenuItem"
        ' 
        ' PercentualePuntaBancaDelBook2ToolStripMenuItem
        ' 
        resources.ApplyResources(PercentualePuntaBancaDelBook2ToolStripMenuItem, "PercentualePuntaBancaDelBook2ToolStripMenuItem")
        PercentualePuntaBancaDelBook2ToolStripMenuItem.Name = "PercentualePuntaBancaDelBook2ToolStripMenuItem"
        ' 
        ' OpzioniToolStripMenuItem
        ' 
        resources.ApplyResources(OpzioniToolStripMenuItem, "OpzioniToolStripMenuItem")
        OpzioniToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {SempreInPrimoPianoToolStripMenuItem, FrequenzaDiAggiornamentoToolStripMenuItem, MostraLegendaToolStripMenuItem, ZoomAutomaticoToolStripMenuItem, LineeDiMisuraToolStripMenuItem})
        OpzioniToolStripMenuItem.Name = "OpzioniToolStripMenuItem"
        ' 
        ' SempreInPrimoPianoToolStripMenuItem
        ' 
        resources.ApplyResources(SempreInPrimoPianoToolStripMenuItem, "SempreInPrimoPianoToolStripMenuItem")
        SempreInPrimoPianoToolStripMenuItem.Name = "SempreInPrimoPianoToolStripMenuItem"
        ' 
        ' FrequenzaDiAggiornamentoToolStripMenuItem
        ' 
        resources.ApplyResources(FrequenzaDiAggiornamentoToolStripMenuItem, "FrequenzaDiAggiornamentoToolStripMenuItem")
        FrequenzaDiAggiornamentoToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Ogni1TickToolStripMenuItem, Ogni2TicksToolStripMenuItem, Ogni3TicksToolStripMenuItem, Ogni4TicksToolStripMenuItem, Ogni5TicksToolStripMenuItem, Ogni10TicksToolStripMenuItem})
        FrequenzaDiAggiornamentoToolStripMenuItem.Name = "FrequenzaDiAggiornamentoToolStripMenuItem"
        ' 
        ' Ogni1TickToolStripMenuItem
        ' 
        resources.ApplyResources(Ogni1TickToolStripMenuItem, "Ogni1TickToolStripMenuItem")
        Ogni1TickToolStripMenuItem.Name = "Ogni1TickToolStripMenuItem"
        ' 
        ' Ogni2TicksToolStripMenuItem
        ' 
        resources.ApplyResources(Ogni2TicksToolStripMenuItem, "Ogni2TicksToolStripMenuItem")
        Ogni2TicksToolStripMenuItem.Name = "Ogni2TicksToolStripMenuItem"
        ' 
        ' Ogni3TicksToolStripMenuItem
        ' 
        resources.ApplyResources(Ogni3TicksToolStripMenuItem, "Ogni3TicksToolStripMenuItem")
        Ogni3TicksToolStripMenuItem.Checked = True
        Ogni3TicksToolStripMenuItem.CheckState = CheckState.Checked
        Ogni3TicksToolStripMenuItem.Name = "Ogni3TicksToolStripMenuItem"
        ' 
        ' Ogni4TicksToolStripMenuItem
        ' 
        resources.ApplyResources(Ogni4TicksToolStripMenuItem, "Ogni4TicksToolStripMenuItem")
        Ogni4TicksToolStripMenuItem.Name = "Ogni4TicksToolStripMenuItem"
        ' 
        ' Ogni5TicksToolStripMenuItem
        ' 
        resources.ApplyResources(Ogni5TicksToolStripMenuItem, "Ogni5TicksToolStripMenuItem")
        Ogni5TicksToolStripMenuItem.Name = "Ogni5TicksToolStripMenuItem"
        ' 
        ' Ogni10TicksToolStripMenuItem
        ' 
        resources.ApplyResources(Ogni10TicksToolStripMenuItem, "Ogni10TicksToolStripMenuItem")
        Ogni10TicksToolStripMenuItem.Name = "Ogni10TicksToolStripMenuItem"
        ' 
        ' MostraLegendaToolStripMenuItem
        ' 
        resources.ApplyResources(MostraLegendaToolStripMenuItem, "MostraLegendaToolStripMenuItem")
        MostraLegendaToolStripMenuItem.Checked = True
        MostraLegendaToolStripMenuItem.CheckState = CheckState.Checked
        MostraLegendaToolStripMenuItem.Name = "MostraLegendaToolStripMenuItem"
        ' 
        ' ZoomAutomaticoToolStripMenuItem
        ' 
        resources.ApplyResources(ZoomAutomaticoToolStripMenuItem, "ZoomAutomaticoToolStripMenuItem")
        ZoomAutomaticoToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {NessunoToolStripMenuItem, TuttiIDatiToolStripMenuItem, ToolStripMenuItem1, DatiRecentiToolStripMenuItem, TS_QTARecenti})
        ZoomAutomaticoToolStripMenuItem.Name = "ZoomAutomaticoToolStripMenuItem"
        ' 
        ' NessunoToolStripMenuItem
        ' 
        resources.ApplyResources(NessunoToolStripMenuItem, "NessunoToolStripMenuItem")
        NessunoToolStripMenuItem.Checked = True
        NessunoToolStripMenuItem.CheckState = CheckState.Checked
        NessunoToolStripMenuItem.Name = "NessunoToolStripMenuItem"
        ' 
        ' TuttiIDatiToolStripMenuItem
        ' 
        resources.ApplyResources(TuttiIDatiToolStripMenuItem, "TuttiIDatiToolStripMenuItem")
        TuttiIDatiToolStripMenuItem.Name = "TuttiIDatiToolStripMenuItem"
        ' 
        ' ToolStripMenuItem1
        ' 
        resources.ApplyResources(ToolStripMenuItem1, "ToolStripMenuItem1")
        ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        ' 
        ' DatiRecentiToolStripMenuItem
        ' 
        resources.ApplyResources(DatiRecentiToolStripMenuItem, "DatiRecentiToolStripMenuItem")
        DatiRecentiToolStripMenuItem.Name = "DatiRecentiToolStripMenuItem"
        ' 
        ' TS_QTARecenti
        ' 
        resources.ApplyResources(TS_QTARecenti, "TS_QTARecenti")
        TS_QTARecenti.DropDownStyle = ComboBoxStyle.DropDownList
        TS_QTARecenti.Items.AddRange(New Object() {resources.GetString("TS_QTARecenti.Items"), resources.GetString("TS_QTARecenti.Items1"), resources.GetString("TS_QTARecenti.Items2"), resources.GetString("TS_QTARecenti.Items3"), resources.GetString("TS_QTARecenti.Items4"), resources.GetString("TS_QTARecenti.Items5"), resources.GetString("TS_QTARecenti.Items6")})
        TS_QTARecenti.Name = "TS_QTARecenti"
        ' 
        ' LineeDiMisuraToolStripMenuItem
        ' 
        resources.ApplyResources(LineeDiMisuraToolStripMenuItem, "LineeDiMisuraToolStripMenuItem")
        LineeDiMisuraToolStripMenuItem.Name = "LineeDiMisuraToolStripMenuItem"
        ' 
        ' AzioniToolStripMenuItem
        ' 
        resources.ApplyResources(AzioniToolStripMenuItem, "AzioniToolStripMenuItem")
        AzioniToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {CentraGraficoToolStripMenuItem, SalvaImmagineGraficoToolStripMenuItem1})
        AzioniToolStripMenuItem.Name = "AzioniToolStripMenuItem"
        ' 
        ' CentraGraficoToolStripMenuItem
        ' 
        resources.ApplyResources(CentraGraficoToolStripMenuItem, "CentraGraficoToolStripMenuItem")
        CentraGraficoToolStripMenuItem.Name = "CentraGraficoToolStripMenuItem"
        ' 
        ' SalvaImmagineGraficoToolStripMenuItem1
        ' 
        resources.ApplyResources(SalvaImmagineGraficoToolStripMenuItem1, "SalvaImmagineGraficoToolStripMenuItem1")
        SalvaImmagineGraficoToolStripMenuItem1.Name = "SalvaImmagineGraficoToolStripMenuItem1"
        ' 
        ' PercBookToolStripMenuItem
        ' 
        resources.ApplyResources(PercBookToolStripMenuItem, "PercBookToolStripMenuItem")
        PercBookToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {PuntaToolStripMenuItem, BancaToolStripMenuItem})
        PercBookToolStripMenuItem.Name = "PercBookToolStripMenuItem"
        ' 
        ' PuntaToolStripMenuItem
        ' 
        resources.ApplyResources(PuntaToolStripMenuItem, "PuntaToolStripMenuItem")
        PuntaToolStripMenuItem.Checked = True
        PuntaToolStripMenuItem.CheckState = CheckState.Checked
        PuntaToolStripMenuItem.Name = "PuntaToolStripMenuItem"
        ' 
        ' BancaToolStripMenuItem
        ' 
        resources.ApplyResources(BancaToolStripMenuItem, "BancaToolStripMenuItem")
        BancaToolStripMenuItem.Checked = True
        BancaToolStripMenuItem.CheckState = CheckState.Checked
        BancaToolStripMenuItem.Name = "BancaToolStripMenuItem"
        ' 
        ' SaveFileDialog1
        ' 
        resources.ApplyResources(SaveFileDialog1, "SaveFileDialog1")
        ' 
        ' frmChart
        ' 
        resources.ApplyResources(Me, "$this")
        AutoScaleMode = AutoScaleMode.Font
        Controls.Add(FormsPlot1)
        Controls.Add(MenuStrip1)
        Name = "frmChart"
        MenuStrip1.ResumeLayout(False)
        MenuStrip1.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents FormsPlot1 As ScottPlot.FormsPlot
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents OpzioniToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SempreInPrimoPianoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents UltimaQuotaScambiataToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MigliorPrezzoPuntaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MigliorPrezzoBancaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents WOMToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents TotaleAbbinateToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FrequenzaDiAggiornamentoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Ogni1TickToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Ogni2TicksToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Ogni3TicksToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Ogni4TicksToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Ogni5TicksToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Ogni10TicksToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MostraLegendaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PercentualePuntaBancaDelBook2ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AzioniToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CentraGraficoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SalvaImmagineGraficoToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents SpreadPuntaBancaDellaSelezioneToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ZoomAutomaticoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NessunoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TuttiIDatiToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripSeparator
    Friend WithEvents DatiRecentiToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TS_QTARecenti As ToolStripComboBox
    Friend WithEvents LineeDiMisuraToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SelezioniToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SelezionaTutteToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DeselezionaTutteToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As ToolStripSeparator
    Friend WithEvents PercBookToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PuntaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents BancaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DatoDaRappresentareToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents MouseSuLadderToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As ToolStripSeparator
End Class
