<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmOrdini
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()>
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

    Friend WithEvents listAttuali As ListView
    Friend WithEvents CH_Selezione As ColumnHeader
    Friend WithEvents CHQuota As ColumnHeader
    Friend WithEvents CHStake As ColumnHeader
    Friend WithEvents CHPersistenza As ColumnHeader
    Friend WithEvents BtnAggiorna As Button
    Friend WithEvents CH_BackLay As ColumnHeader
    Friend WithEvents CH_Evento As ColumnHeader
    Friend WithEvents CHStato As ColumnHeader
    Friend WithEvents CHQTAESEG As ColumnHeader
    Friend WithEvents CHQTARIM As ColumnHeader
    Friend WithEvents CH_Data_Piazzata As ColumnHeader
    Friend WithEvents CH_Data_Esecuzione As ColumnHeader
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents BtnAggiornaChiuse As Button
    Friend WithEvents listchiuse As ListView
    Friend WithEvents CHDataCreaz As ColumnHeader
    Friend WithEvents CHEventoCH As ColumnHeader
    Friend WithEvents CHSelezioneCH As ColumnHeader
    Friend WithEvents CHPBCH As ColumnHeader
    Friend WithEvents CHPersistCH As ColumnHeader
    Friend WithEvents CHQRICHCH As ColumnHeader
    Friend WithEvents CHStakeCH As ColumnHeader
    Friend WithEvents CHQUotaESEGCH As ColumnHeader
    Friend WithEvents CHEsitoCH As ColumnHeader
    Friend WithEvents CHDataesecCH As ColumnHeader
    Friend WithEvents CHPLCH As ColumnHeader
    Friend WithEvents CHMercatoCH As ColumnHeader
    Friend WithEvents BtnCancTutte As Button
    Friend WithEvents CHQuotaEff As ColumnHeader
    Friend WithEvents lblRendValore As Label
    Friend WithEvents lblrendtitolo As Label
    Friend WithEvents lblNumTotScommesse As Label
    Friend WithEvents rbLast90 As RadioButton
    Friend WithEvents rbOggi As RadioButton
    Friend WithEvents lbltotscommaperte As Label
    Friend WithEvents HelpProvider1 As HelpProvider
    Friend WithEvents rbIeri As RadioButton
    Friend WithEvents rblast7days As RadioButton
    Friend WithEvents CHAP_Mercato As ColumnHeader
    Friend WithEvents CH_CANCELLA As ColumnHeader
    Friend WithEvents CH_SPORT As ColumnHeader
    Friend WithEvents CHTipoSport As ColumnHeader
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents TSB_OnTop As ToolStripButton
    Friend WithEvents TSB_CopiaTab As ToolStripButton
    Friend WithEvents CH_TAG As ColumnHeader
    Friend WithEvents CHTAG As ColumnHeader
    Friend WithEvents TSB_Cancella As ToolStripButton
    Friend WithEvents CH_TIPO_BET As ColumnHeader
    Friend WithEvents CHTipoBet As ColumnHeader
    Friend WithEvents DateTimePicker2 As DateTimePicker
    Friend WithEvents DateTimePicker1 As DateTimePicker
    Friend WithEvents rbDateRange As RadioButton
    Friend WithEvents CHValid As ColumnHeader
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents rbVoided As RadioButton
    Friend WithEvents rbSettled As RadioButton
    Friend WithEvents CHPriceReduced As ColumnHeader
    Friend WithEvents TSLSIMUL As ToolStripLabel
    Friend WithEvents CHStrat As ColumnHeader
    Friend WithEvents CH_Strat As ColumnHeader
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents TSDD_Strat As ToolStripDropDownButton
    Friend WithEvents BtnGrafico As Button
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents chkGroupByMarket As CheckBox
End Class
