<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAutomazioneExec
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
    'Può essere modificata tramite l'utilizzo di Progettazione Windows Form.  
    'Non utilizzare l'editor del codice per modificarla.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAutomazioneExec))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.MKTtreeStrategia = New System.Windows.Forms.TreeView()
        Me.lblNascosta = New System.Windows.Forms.Label()
        Me.txtDescrStrategia = New System.Windows.Forms.RichTextBox()
        Me.SplitContainerOrizz = New System.Windows.Forms.SplitContainer()
        Me.lvLogStrategia = New System.Windows.Forms.ListView()
        Me.CHData = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ChRegola = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHEvento = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.TSB_OnTop = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSB_ShowTree = New System.Windows.Forms.ToolStripButton()
        Me.TSDD_Seleziona = New System.Windows.Forms.ToolStripDropDownButton()
        Me.TSB_Strat_Apri = New System.Windows.Forms.ToolStripButton()
        Me.TSB_ChiudiStrategia = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Strat_Aggiorna = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.TS_Strat_Play = New System.Windows.Forms.ToolStripButton()
        Me.TS_Strat_Stop = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSB_ApriFileInEditor = New System.Windows.Forms.ToolStripButton()
        Me.TSSep_ApriEditor = New System.Windows.Forms.ToolStripSeparator()
        Me.TSB_RaggruppaNodi = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Espandi = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSBSelTutteR = New System.Windows.Forms.ToolStripButton()
        Me.TSBDeselTuR = New System.Windows.Forms.ToolStripButton()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.TSL_Slot = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSL_Nome_Strat = New System.Windows.Forms.ToolStripLabel()
        Me.TSCMB5 = New System.Windows.Forms.ToolStripComboBox()
        Me.TSCMB4 = New System.Windows.Forms.ToolStripComboBox()
        Me.TSCMB3 = New System.Windows.Forms.ToolStripComboBox()
        Me.TSCMB2 = New System.Windows.Forms.ToolStripComboBox()
        Me.TSCMB1 = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainerOrizz, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerOrizz.Panel1.SuspendLayout()
        Me.SplitContainerOrizz.Panel2.SuspendLayout()
        Me.SplitContainerOrizz.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.MKTtreeStrategia)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblNascosta)
        Me.HelpProvider1.SetShowHelp(Me.SplitContainer1.Panel1, CType(resources.GetObject("SplitContainer1.Panel1.ShowHelp"), Boolean))
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtDescrStrategia)
        Me.HelpProvider1.SetShowHelp(Me.SplitContainer1.Panel2, CType(resources.GetObject("SplitContainer1.Panel2.ShowHelp"), Boolean))
        Me.HelpProvider1.SetShowHelp(Me.SplitContainer1, CType(resources.GetObject("SplitContainer1.ShowHelp"), Boolean))
        '
        'MKTtreeStrategia
        '
        Me.MKTtreeStrategia.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.MKTtreeStrategia.CheckBoxes = True
        resources.ApplyResources(Me.MKTtreeStrategia, "MKTtreeStrategia")
        Me.MKTtreeStrategia.Name = "MKTtreeStrategia"
        Me.HelpProvider1.SetShowHelp(Me.MKTtreeStrategia, CType(resources.GetObject("MKTtreeStrategia.ShowHelp"), Boolean))
        '
        'lblNascosta
        '
        resources.ApplyResources(Me.lblNascosta, "lblNascosta")
        Me.lblNascosta.Name = "lblNascosta"
        Me.HelpProvider1.SetShowHelp(Me.lblNascosta, CType(resources.GetObject("lblNascosta.ShowHelp"), Boolean))
        '
        'txtDescrStrategia
        '
        Me.txtDescrStrategia.BackColor = System.Drawing.Color.WhiteSmoke
        resources.ApplyResources(Me.txtDescrStrategia, "txtDescrStrategia")
        Me.txtDescrStrategia.Name = "txtDescrStrategia"
        Me.txtDescrStrategia.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.txtDescrStrategia, CType(resources.GetObject("txtDescrStrategia.ShowHelp"), Boolean))
        '
        'SplitContainerOrizz
        '
        resources.ApplyResources(Me.SplitContainerOrizz, "SplitContainerOrizz")
        Me.SplitContainerOrizz.Name = "SplitContainerOrizz"
        '
        'SplitContainerOrizz.Panel1
        '
        Me.SplitContainerOrizz.Panel1.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider1.SetShowHelp(Me.SplitContainerOrizz.Panel1, CType(resources.GetObject("SplitContainerOrizz.Panel1.ShowHelp"), Boolean))
        '
        'SplitContainerOrizz.Panel2
        '
        Me.SplitContainerOrizz.Panel2.Controls.Add(Me.lvLogStrategia)
        Me.HelpProvider1.SetShowHelp(Me.SplitContainerOrizz.Panel2, CType(resources.GetObject("SplitContainerOrizz.Panel2.ShowHelp"), Boolean))
        Me.HelpProvider1.SetShowHelp(Me.SplitContainerOrizz, CType(resources.GetObject("SplitContainerOrizz.ShowHelp"), Boolean))
        '
        'lvLogStrategia
        '
        Me.lvLogStrategia.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CHData, Me.ChRegola, Me.CHEvento})
        resources.ApplyResources(Me.lvLogStrategia, "lvLogStrategia")
        Me.lvLogStrategia.GridLines = True
        Me.lvLogStrategia.Name = "lvLogStrategia"
        Me.lvLogStrategia.OwnerDraw = True
        Me.HelpProvider1.SetShowHelp(Me.lvLogStrategia, CType(resources.GetObject("lvLogStrategia.ShowHelp"), Boolean))
        Me.lvLogStrategia.UseCompatibleStateImageBehavior = False
        Me.lvLogStrategia.View = System.Windows.Forms.View.Details
        '
        'CHData
        '
        resources.ApplyResources(Me.CHData, "CHData")
        '
        'ChRegola
        '
        resources.ApplyResources(Me.ChRegola, "ChRegola")
        '
        'CHEvento
        '
        resources.ApplyResources(Me.CHEvento, "CHEvento")
        '
        'ToolStrip2
        '
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSB_OnTop, Me.ToolStripSeparator1, Me.TSB_ShowTree, Me.TSDD_Seleziona, Me.TSB_Strat_Apri, Me.TSB_ChiudiStrategia, Me.TSB_Strat_Aggiorna, Me.ToolStripSeparator3, Me.TS_Strat_Play, Me.TS_Strat_Stop, Me.ToolStripSeparator2, Me.TSB_ApriFileInEditor, Me.TSSep_ApriEditor, Me.TSB_RaggruppaNodi, Me.TSB_Espandi, Me.ToolStripSeparator4, Me.TSBSelTutteR, Me.TSBDeselTuR})
        Me.ToolStrip2.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        resources.ApplyResources(Me.ToolStrip2, "ToolStrip2")
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.HelpProvider1.SetShowHelp(Me.ToolStrip2, CType(resources.GetObject("ToolStrip2.ShowHelp"), Boolean))
        '
        'TSB_OnTop
        '
        Me.TSB_OnTop.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSB_OnTop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_OnTop, "TSB_OnTop")
        Me.TSB_OnTop.Name = "TSB_OnTop"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'TSB_ShowTree
        '
        Me.TSB_ShowTree.Checked = True
        Me.TSB_ShowTree.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TSB_ShowTree.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_ShowTree, "TSB_ShowTree")
        Me.TSB_ShowTree.Name = "TSB_ShowTree"
        '
        'TSDD_Seleziona
        '
        resources.ApplyResources(Me.TSDD_Seleziona, "TSDD_Seleziona")
        Me.TSDD_Seleziona.Name = "TSDD_Seleziona"
        '
        'TSB_Strat_Apri
        '
        resources.ApplyResources(Me.TSB_Strat_Apri, "TSB_Strat_Apri")
        Me.TSB_Strat_Apri.Name = "TSB_Strat_Apri"
        '
        'TSB_ChiudiStrategia
        '
        resources.ApplyResources(Me.TSB_ChiudiStrategia, "TSB_ChiudiStrategia")
        Me.TSB_ChiudiStrategia.Name = "TSB_ChiudiStrategia"
        '
        'TSB_Strat_Aggiorna
        '
        resources.ApplyResources(Me.TSB_Strat_Aggiorna, "TSB_Strat_Aggiorna")
        Me.TSB_Strat_Aggiorna.Name = "TSB_Strat_Aggiorna"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'TS_Strat_Play
        '
        resources.ApplyResources(Me.TS_Strat_Play, "TS_Strat_Play")
        Me.TS_Strat_Play.Name = "TS_Strat_Play"
        '
        'TS_Strat_Stop
        '
        resources.ApplyResources(Me.TS_Strat_Stop, "TS_Strat_Stop")
        Me.TS_Strat_Stop.Name = "TS_Strat_Stop"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'TSB_ApriFileInEditor
        '
        resources.ApplyResources(Me.TSB_ApriFileInEditor, "TSB_ApriFileInEditor")
        Me.TSB_ApriFileInEditor.Name = "TSB_ApriFileInEditor"
        '
        'TSSep_ApriEditor
        '
        Me.TSSep_ApriEditor.Name = "TSSep_ApriEditor"
        resources.ApplyResources(Me.TSSep_ApriEditor, "TSSep_ApriEditor")
        '
        'TSB_RaggruppaNodi
        '
        Me.TSB_RaggruppaNodi.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_RaggruppaNodi, "TSB_RaggruppaNodi")
        Me.TSB_RaggruppaNodi.Name = "TSB_RaggruppaNodi"
        '
        'TSB_Espandi
        '
        Me.TSB_Espandi.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_Espandi, "TSB_Espandi")
        Me.TSB_Espandi.Name = "TSB_Espandi"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'TSBSelTutteR
        '
        Me.TSBSelTutteR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSBSelTutteR, "TSBSelTutteR")
        Me.TSBSelTutteR.Name = "TSBSelTutteR"
        '
        'TSBDeselTuR
        '
        Me.TSBDeselTuR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSBDeselTuR, "TSBDeselTuR")
        Me.TSBDeselTuR.Name = "TSBDeselTuR"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'HelpProvider1
        '
        resources.ApplyResources(Me.HelpProvider1, "HelpProvider1")
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSL_Slot, Me.ToolStripSeparator5, Me.TSL_Nome_Strat, Me.TSCMB5, Me.TSCMB4, Me.TSCMB3, Me.TSCMB2, Me.TSCMB1, Me.ToolStripLabel1})
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.HelpProvider1.SetShowHelp(Me.ToolStrip1, CType(resources.GetObject("ToolStrip1.ShowHelp"), Boolean))
        '
        'TSL_Slot
        '
        resources.ApplyResources(Me.TSL_Slot, "TSL_Slot")
        Me.TSL_Slot.Name = "TSL_Slot"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        'TSL_Nome_Strat
        '
        resources.ApplyResources(Me.TSL_Nome_Strat, "TSL_Nome_Strat")
        Me.TSL_Nome_Strat.Name = "TSL_Nome_Strat"
        '
        'TSCMB5
        '
        Me.TSCMB5.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSCMB5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TSCMB5.DropDownWidth = 120
        Me.TSCMB5.Name = "TSCMB5"
        resources.ApplyResources(Me.TSCMB5, "TSCMB5")
        '
        'TSCMB4
        '
        Me.TSCMB4.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSCMB4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TSCMB4.DropDownWidth = 120
        Me.TSCMB4.Name = "TSCMB4"
        resources.ApplyResources(Me.TSCMB4, "TSCMB4")
        '
        'TSCMB3
        '
        Me.TSCMB3.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSCMB3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TSCMB3.DropDownWidth = 120
        Me.TSCMB3.Name = "TSCMB3"
        resources.ApplyResources(Me.TSCMB3, "TSCMB3")
        '
        'TSCMB2
        '
        Me.TSCMB2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSCMB2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TSCMB2.DropDownWidth = 120
        Me.TSCMB2.Name = "TSCMB2"
        resources.ApplyResources(Me.TSCMB2, "TSCMB2")
        '
        'TSCMB1
        '
        Me.TSCMB1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSCMB1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TSCMB1.DropDownWidth = 120
        Me.TSCMB1.Name = "TSCMB1"
        resources.ApplyResources(Me.TSCMB1, "TSCMB1")
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        resources.ApplyResources(Me.ToolStripLabel1, "ToolStripLabel1")
        '
        'frmAutomazioneExec
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainerOrizz)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.ToolStrip2)
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.Name = "frmAutomazioneExec"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainerOrizz.Panel1.ResumeLayout(False)
        Me.SplitContainerOrizz.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerOrizz, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerOrizz.ResumeLayout(False)
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip2 As ToolStrip
    Friend WithEvents TSB_Strat_Apri As ToolStripButton
    Friend WithEvents TSB_Strat_Aggiorna As ToolStripButton
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents TS_Strat_Play As ToolStripButton
    Friend WithEvents TS_Strat_Stop As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents TSB_ApriFileInEditor As ToolStripButton
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents MKTtreeStrategia As TreeView
    Friend WithEvents txtDescrStrategia As RichTextBox
    Friend WithEvents lvLogStrategia As ListView
    Friend WithEvents CHData As ColumnHeader
    Friend WithEvents CHEvento As ColumnHeader
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents TSB_ChiudiStrategia As ToolStripButton
    Friend WithEvents HelpProvider1 As HelpProvider
    Friend WithEvents TSB_OnTop As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents SplitContainerOrizz As SplitContainer
    Friend WithEvents TSSep_ApriEditor As ToolStripSeparator
    Friend WithEvents TSB_RaggruppaNodi As ToolStripButton
    Friend WithEvents TSB_Espandi As ToolStripButton
    Friend WithEvents TSDD_Seleziona As ToolStripDropDownButton
    Friend WithEvents TSBSelTutteR As ToolStripButton
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents TSBDeselTuR As ToolStripButton
    Friend WithEvents lblNascosta As Label
    Friend WithEvents ChRegola As ColumnHeader
    Friend WithEvents TSB_ShowTree As ToolStripButton
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents TSL_Nome_Strat As ToolStripLabel
    Friend WithEvents TSL_Slot As ToolStripLabel
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents TSCMB2 As ToolStripComboBox
    Friend WithEvents TSCMB1 As ToolStripComboBox
    Friend WithEvents TSCMB4 As ToolStripComboBox
    Friend WithEvents TSCMB3 As ToolStripComboBox
    Friend WithEvents TSCMB5 As ToolStripComboBox
End Class
