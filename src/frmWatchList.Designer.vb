<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmWatchList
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
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWatchList))
        ToolStrip1 = New ToolStrip()
        TSB_OnTop = New ToolStripButton()
        ToolStripLabel1 = New ToolStripLabel()
        TSCB_Tipo = New ToolStripComboBox()
        ToolStripLabel2 = New ToolStripLabel()
        TSC_Colonne = New ToolStripComboBox()
        ToolStripSeparator1 = New ToolStripSeparator()
        TSB_Abbina = New ToolStripButton()
        TSB_Proponi = New ToolStripButton()
        TSDD_Add = New ToolStripDropDownButton()
        TSB_RemoveAll = New ToolStripButton()
        TSB_RemoveClosed = New ToolStripButton()
        BtnHideLosers = New ToolStripButton()
        TSB_Ordini = New ToolStripButton()
        TSB_BottomPanel = New ToolStripButton()
        TSB_BottomPanel_Hide = New ToolStripButton()
        TSB_CancellaTutte = New ToolStripButton()
        TS_Sep_Simul = New ToolStripSeparator()
        lblSimulazione = New ToolStripLabel()
        TableLayoutPanel1 = New TableLayoutPanel()
        Panel1 = New Panel()
        HelpProvider1 = New HelpProvider()
        ToolStrip1.SuspendLayout()
        Panel1.SuspendLayout()
        SuspendLayout()
        ' 
        ' ToolStrip1
        ' 
        ToolStrip1.GripStyle = ToolStripGripStyle.Hidden
        ToolStrip1.Items.AddRange(New ToolStripItem() {TSB_OnTop, ToolStripLabel1, TSCB_Tipo, ToolStripLabel2, TSC_Colonne, ToolStripSeparator1, TSB_Abbina, TSB_Proponi, TSDD_Add, TSB_RemoveAll, TSB_RemoveClosed, BtnHideLosers, TSB_Ordini, TSB_BottomPanel, TSB_BottomPanel_Hide, TSB_CancellaTutte, TS_Sep_Simul, lblSimulazione})
        resources.ApplyResources(ToolStrip1, "ToolStrip1")
        ToolStrip1.Name = "ToolStrip1"
        HelpProvider1.SetShowHelp(ToolStrip1, CBool(resources.GetObject("ToolStrip1.ShowHelp")))
        ' 
        ' TSB_OnTop
        ' 
        TSB_OnTop.Alignment = ToolStripItemAlignment.Right
        TSB_OnTop.DisplayStyle = ToolStripItemDisplayStyle.Image
        resources.ApplyResources(TSB_OnTop, "TSB_OnTop")
        TSB_OnTop.Name = "TSB_OnTop"
        ' 
        ' ToolStripLabel1
        ' 
        ToolStripLabel1.Name = "ToolStripLabel1"
        resources.ApplyResources(ToolStripLabel1, "ToolStripLabel1")
        ' 
        ' TSCB_Tipo
        ' 
        TSCB_Tipo.DropDownStyle = ComboBoxStyle.DropDownList
        TSCB_Tipo.Name = "TSCB_Tipo"
        resources.ApplyResources(TSCB_Tipo, "TSCB_Tipo")
        ' 
        ' ToolStripLabel2
        ' 
        ToolStripLabel2.Name = "ToolStripLabel2"
        resources.ApplyResources(ToolStripLabel2, "ToolStripLabel2")
        ' 
        ' TSC_Colonne
        ' 
        TSC_Colonne.DropDownStyle = ComboBoxStyle.DropDownList
        TSC_Colonne.Items.AddRange(New Object() {resources.GetString("TSC_Colonne.Items"), resources.GetString("TSC_Colonne.Items1"), resources.GetString("TSC_Colonne.Items2")})
        TSC_Colonne.Name = "TSC_Colonne"
        resources.ApplyResources(TSC_Colonne, "TSC_Colonne")
        ' 
        ' ToolStripSeparator1
        ' 
        ToolStripSeparator1.Alignment = ToolStripItemAlignment.Right
        ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(ToolStripSeparator1, "ToolStripSeparator1")
        ' 
        ' TSB_Abbina
        ' 
        TSB_Abbina.Alignment = ToolStripItemAlignment.Right
        TSB_Abbina.DisplayStyle = ToolStripItemDisplayStyle.Text
        resources.ApplyResources(TSB_Abbina, "TSB_Abbina")
        TSB_Abbina.Name = "TSB_Abbina"
        ' 
        ' TSB_Proponi
        ' 
        TSB_Proponi.Alignment = ToolStripItemAlignment.Right
        TSB_Proponi.Checked = True
        TSB_Proponi.CheckState = CheckState.Checked
        TSB_Proponi.DisplayStyle = ToolStripItemDisplayStyle.Text
        resources.ApplyResources(TSB_Proponi, "TSB_Proponi")
        TSB_Proponi.Name = "TSB_Proponi"
        ' 
        ' TSDD_Add
        ' 
        resources.ApplyResources(TSDD_Add, "TSDD_Add")
        TSDD_Add.Name = "TSDD_Add"
        ' 
        ' TSB_RemoveAll
        ' 
        resources.ApplyResources(TSB_RemoveAll, "TSB_RemoveAll")
        TSB_RemoveAll.Name = "TSB_RemoveAll"
        ' 
        ' TSB_RemoveClosed
        ' 
        resources.ApplyResources(TSB_RemoveClosed, "TSB_RemoveClosed")
        TSB_RemoveClosed.Name = "TSB_RemoveClosed"
        ' 
        ' BtnHideLosers
        ' 
        BtnHideLosers.Name = "BtnHideLosers"
        resources.ApplyResources(BtnHideLosers, "BtnHideLosers")
        ' 
        ' TSB_Ordini
        ' 
        resources.ApplyResources(TSB_Ordini, "TSB_Ordini")
        TSB_Ordini.Name = "TSB_Ordini"
        ' 
        ' TSB_BottomPanel
        ' 
        TSB_BottomPanel.DisplayStyle = ToolStripItemDisplayStyle.Image
        resources.ApplyResources(TSB_BottomPanel, "TSB_BottomPanel")
        TSB_BottomPanel.Name = "TSB_BottomPanel"
        ' 
        ' TSB_BottomPanel_Hide
        ' 
        TSB_BottomPanel_Hide.DisplayStyle = ToolStripItemDisplayStyle.Image
        resources.ApplyResources(TSB_BottomPanel_Hide, "TSB_BottomPanel_Hide")
        TSB_BottomPanel_Hide.Name = "TSB_BottomPanel_Hide"
        ' 
        ' TSB_CancellaTutte
        ' 
        TSB_CancellaTutte.DisplayStyle = ToolStripItemDisplayStyle.Image
        resources.ApplyResources(TSB_CancellaTutte, "TSB_CancellaTutte")
        TSB_CancellaTutte.Name = "TSB_CancellaTutte"
        ' 
        ' TS_Sep_Simul
        ' 
        TS_Sep_Simul.Name = "TS_Sep_Simul"
        resources.ApplyResources(TS_Sep_Simul, "TS_Sep_Simul")
        ' 
        ' lblSimulazione
        ' 
        lblSimulazione.BackColor = Color.DarkOrange
        lblSimulazione.DisplayStyle = ToolStripItemDisplayStyle.Text
        resources.ApplyResources(lblSimulazione, "lblSimulazione")
        lblSimulazione.Name = "lblSimulazione"
        ' 
        ' TableLayoutPanel1
        ' 
        TableLayoutPanel1.AllowDrop = True
        resources.ApplyResources(TableLayoutPanel1, "TableLayoutPanel1")
        TableLayoutPanel1.Name = "TableLayoutPanel1"
        HelpProvider1.SetShowHelp(TableLayoutPanel1, CBool(resources.GetObject("TableLayoutPanel1.ShowHelp")))
        ' 
        ' Panel1
        ' 
        resources.ApplyResources(Panel1, "Panel1")
        Panel1.Controls.Add(TableLayoutPanel1)
        Panel1.Name = "Panel1"
        HelpProvider1.SetShowHelp(Panel1, CBool(resources.GetObject("Panel1.ShowHelp")))
        ' 
        ' frmWatchList
        ' 
        AllowDrop = True
        resources.ApplyResources(Me, "$this")
        AutoScaleMode = AutoScaleMode.Font
        Controls.Add(Panel1)
        Controls.Add(ToolStrip1)
        HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), HelpNavigator))
        Name = "frmWatchList"
        HelpProvider1.SetShowHelp(Me, CBool(resources.GetObject("$this.ShowHelp")))
        ToolStrip1.ResumeLayout(False)
        ToolStrip1.PerformLayout()
        Panel1.ResumeLayout(False)
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents TSB_OnTop As ToolStripButton
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents ToolStripLabel2 As ToolStripLabel
    Friend WithEvents TSC_Colonne As ToolStripComboBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents TSB_Abbina As ToolStripButton
    Friend WithEvents TSB_Proponi As ToolStripButton
    Friend WithEvents TSDD_Add As ToolStripDropDownButton
    Friend WithEvents TSB_RemoveAll As ToolStripButton
    Friend WithEvents BtnHideLosers As ToolStripButton
    Friend WithEvents TSB_RemoveClosed As ToolStripButton
    Friend WithEvents TSB_Ordini As ToolStripButton
    Friend WithEvents HelpProvider1 As HelpProvider
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents TSCB_Tipo As ToolStripComboBox
    Friend WithEvents lblSimulazione As ToolStripLabel
    Friend WithEvents TS_Sep_Simul As ToolStripSeparator
    Friend WithEvents TSB_BottomPanel As ToolStripButton
    Friend WithEvents TSB_BottomPanel_Hide As ToolStripButton
    Friend WithEvents TSB_CancellaTutte As ToolStripButton
End Class
