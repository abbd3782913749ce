<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMM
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

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMM))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.TSB_Nuovo = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Edit = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Apri = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Salva = New System.Windows.Forms.ToolStripButton()
        Me.TSB_SalvaCN = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSB_EsitoPositivo = New System.Windows.Forms.ToolStripButton()
        Me.TSB_EsitoNegativo = New System.Windows.Forms.ToolStripButton()
        Me.TSB_EliminaTrade = New System.Windows.Forms.ToolStripButton()
        Me.TSB_OnTop = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Copia = New System.Windows.Forms.ToolStripButton()
        Me.ListMM = New System.Windows.Forms.ListView()
        Me.CHPasso = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHQuota = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHCassaIni = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHStake = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHLato = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHEsitoTrade = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHPL = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHCassaFin = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHPositivi = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ChNegativi = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.TSSL_Descrizione = New System.Windows.Forms.ToolStripStatusLabel()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.HelpProvider1.SetHelpKeyword(Me.ToolStrip1, resources.GetString("ToolStrip1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ToolStrip1, CType(resources.GetObject("ToolStrip1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ToolStrip1, resources.GetString("ToolStrip1.HelpString"))
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSB_Nuovo, Me.TSB_Edit, Me.TSB_Apri, Me.TSB_Salva, Me.TSB_SalvaCN, Me.ToolStripSeparator1, Me.TSB_EsitoPositivo, Me.TSB_EsitoNegativo, Me.TSB_EliminaTrade, Me.TSB_OnTop, Me.TSB_Copia})
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'TSB_Nuovo
        '
        resources.ApplyResources(Me.TSB_Nuovo, "TSB_Nuovo")
        Me.TSB_Nuovo.Name = "TSB_Nuovo"
        '
        'TSB_Edit
        '
        resources.ApplyResources(Me.TSB_Edit, "TSB_Edit")
        Me.TSB_Edit.Name = "TSB_Edit"
        '
        'TSB_Apri
        '
        resources.ApplyResources(Me.TSB_Apri, "TSB_Apri")
        Me.TSB_Apri.Name = "TSB_Apri"
        '
        'TSB_Salva
        '
        resources.ApplyResources(Me.TSB_Salva, "TSB_Salva")
        Me.TSB_Salva.Name = "TSB_Salva"
        '
        'TSB_SalvaCN
        '
        resources.ApplyResources(Me.TSB_SalvaCN, "TSB_SalvaCN")
        Me.TSB_SalvaCN.Name = "TSB_SalvaCN"
        '
        'ToolStripSeparator1
        '
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'TSB_EsitoPositivo
        '
        resources.ApplyResources(Me.TSB_EsitoPositivo, "TSB_EsitoPositivo")
        Me.TSB_EsitoPositivo.Name = "TSB_EsitoPositivo"
        '
        'TSB_EsitoNegativo
        '
        resources.ApplyResources(Me.TSB_EsitoNegativo, "TSB_EsitoNegativo")
        Me.TSB_EsitoNegativo.Name = "TSB_EsitoNegativo"
        '
        'TSB_EliminaTrade
        '
        resources.ApplyResources(Me.TSB_EliminaTrade, "TSB_EliminaTrade")
        Me.TSB_EliminaTrade.Name = "TSB_EliminaTrade"
        '
        'TSB_OnTop
        '
        resources.ApplyResources(Me.TSB_OnTop, "TSB_OnTop")
        Me.TSB_OnTop.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSB_OnTop.CheckOnClick = True
        Me.TSB_OnTop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_OnTop.Name = "TSB_OnTop"
        '
        'TSB_Copia
        '
        resources.ApplyResources(Me.TSB_Copia, "TSB_Copia")
        Me.TSB_Copia.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_Copia.Name = "TSB_Copia"
        '
        'ListMM
        '
        resources.ApplyResources(Me.ListMM, "ListMM")
        Me.ListMM.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CHPasso, Me.CHQuota, Me.CHCassaIni, Me.CHStake, Me.CHLato, Me.CHEsitoTrade, Me.CHPL, Me.CHCassaFin, Me.CHPositivi, Me.ChNegativi})
        Me.ListMM.FullRowSelect = True
        Me.ListMM.GridLines = True
        Me.HelpProvider1.SetHelpKeyword(Me.ListMM, resources.GetString("ListMM.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ListMM, CType(resources.GetObject("ListMM.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ListMM, resources.GetString("ListMM.HelpString"))
        Me.ListMM.Name = "ListMM"
        Me.ListMM.OwnerDraw = True
        Me.ListMM.UseCompatibleStateImageBehavior = False
        Me.ListMM.View = System.Windows.Forms.View.Details
        '
        'CHPasso
        '
        resources.ApplyResources(Me.CHPasso, "CHPasso")
        '
        'CHQuota
        '
        resources.ApplyResources(Me.CHQuota, "CHQuota")
        '
        'CHCassaIni
        '
        resources.ApplyResources(Me.CHCassaIni, "CHCassaIni")
        '
        'CHStake
        '
        resources.ApplyResources(Me.CHStake, "CHStake")
        '
        'CHLato
        '
        resources.ApplyResources(Me.CHLato, "CHLato")
        '
        'CHEsitoTrade
        '
        resources.ApplyResources(Me.CHEsitoTrade, "CHEsitoTrade")
        '
        'CHPL
        '
        resources.ApplyResources(Me.CHPL, "CHPL")
        '
        'CHCassaFin
        '
        resources.ApplyResources(Me.CHCassaFin, "CHCassaFin")
        '
        'CHPositivi
        '
        resources.ApplyResources(Me.CHPositivi, "CHPositivi")
        '
        'ChNegativi
        '
        resources.ApplyResources(Me.ChNegativi, "ChNegativi")
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        resources.ApplyResources(Me.OpenFileDialog1, "OpenFileDialog1")
        '
        'SaveFileDialog1
        '
        resources.ApplyResources(Me.SaveFileDialog1, "SaveFileDialog1")
        '
        'StatusStrip1
        '
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.HelpProvider1.SetHelpKeyword(Me.StatusStrip1, resources.GetString("StatusStrip1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.StatusStrip1, CType(resources.GetObject("StatusStrip1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.StatusStrip1, resources.GetString("StatusStrip1.HelpString"))
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSSL_Descrizione})
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        'TSSL_Descrizione
        '
        resources.ApplyResources(Me.TSSL_Descrizione, "TSSL_Descrizione")
        Me.TSSL_Descrizione.Name = "TSSL_Descrizione"
        '
        'HelpProvider1
        '
        resources.ApplyResources(Me.HelpProvider1, "HelpProvider1")
        '
        'frmMM
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ListMM)
        Me.Controls.Add(Me.ToolStrip1)
        Me.HelpProvider1.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me, resources.GetString("$this.HelpString"))
        Me.Name = "frmMM"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents TSB_Nuovo As ToolStripButton
    Friend WithEvents TSB_Apri As ToolStripButton
    Friend WithEvents TSB_Salva As ToolStripButton
    Friend WithEvents TSB_EliminaTrade As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents TSB_EsitoPositivo As ToolStripButton
    Friend WithEvents TSB_EsitoNegativo As ToolStripButton
    Friend WithEvents TSB_OnTop As ToolStripButton
    Friend WithEvents ListMM As ListView
    Friend WithEvents CHPasso As ColumnHeader
    Friend WithEvents CHQuota As ColumnHeader
    Friend WithEvents CHCassaIni As ColumnHeader
    Friend WithEvents CHStake As ColumnHeader
    Friend WithEvents CHEsitoTrade As ColumnHeader
    Friend WithEvents CHCassaFin As ColumnHeader
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents CHPL As ColumnHeader
    Friend WithEvents TSB_Edit As ToolStripButton
    Friend WithEvents CHPositivi As ColumnHeader
    Friend WithEvents ChNegativi As ColumnHeader
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents TSSL_Descrizione As ToolStripStatusLabel
    Friend WithEvents TSB_SalvaCN As ToolStripButton
    Friend WithEvents CHLato As ColumnHeader
    Friend WithEvents TSB_Copia As ToolStripButton
    Friend WithEvents HelpProvider1 As HelpProvider
End Class
