<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTT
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
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice (editor del codice).
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTT))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.TSB_Nuovo = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Apri = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Salva = New System.Windows.Forms.ToolStripButton()
        Me.TSB_SalvaConNome = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSB_NuovoGiorno = New System.Windows.Forms.ToolStripButton()
        Me.TSB_EliminaGiorno = New System.Windows.Forms.ToolStripButton()
        Me.TSB_OnTop = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSB_Copy = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.TSDD_SelectAll = New System.Windows.Forms.ToolStripDropDownButton()
        Me.TSSL_GiorniElencati = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ListTT = New System.Windows.Forms.ListView()
        Me.CHData = New System.Windows.Forms.ColumnHeader()
        Me.CHSessioni = New System.Windows.Forms.ColumnHeader()
        Me.CHTarget = New System.Windows.Forms.ColumnHeader()
        Me.CHImporto = New System.Windows.Forms.ColumnHeader()
        Me.CHProfRich = New System.Windows.Forms.ColumnHeader()
        Me.CHProfReal = New System.Windows.Forms.ColumnHeader()
        Me.CHCassaAtt = New System.Windows.Forms.ColumnHeader()
        Me.CHRendG = New System.Windows.Forms.ColumnHeader()
        Me.CHEsito = New System.Windows.Forms.ColumnHeader()
        Me.CHMargineSuTgt = New System.Windows.Forms.ColumnHeader()
        Me.CHDepPrel = New System.Windows.Forms.ColumnHeader()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TP_Tabella = New System.Windows.Forms.TabPage()
        Me.TP_Grafico = New System.Windows.Forms.TabPage()
        Me.FormsPlot1 = New ScottPlot.FormsPlot()
        Me.TP_Torta_Vincite = New System.Windows.Forms.TabPage()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lbltotdepositiprel = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblRendAttPerc = New System.Windows.Forms.Label()
        Me.lblRendAtt = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblProfittoTot = New System.Windows.Forms.Label()
        Me.lblPeggiorPerdita = New System.Windows.Forms.Label()
        Me.lblNegative = New System.Windows.Forms.Label()
        Me.lblMigliorProfitto = New System.Windows.Forms.Label()
        Me.lblPositive = New System.Windows.Forms.Label()
        Me.FormsPlot2 = New ScottPlot.FormsPlot()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.NUP_ImportoPerc = New SyriRen.ctlUpDownStake()
        Me.NUP_TargetPerc = New SyriRen.ctlUpDownStake()
        Me.NUP_CassaIni = New SyriRen.ctlUpDownStake()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TP_Tabella.SuspendLayout()
        Me.TP_Grafico.SuspendLayout()
        Me.TP_Torta_Vincite.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSB_Nuovo, Me.TSB_Apri, Me.TSB_Salva, Me.TSB_SalvaConNome, Me.ToolStripSeparator1, Me.TSB_NuovoGiorno, Me.TSB_EliminaGiorno, Me.TSB_OnTop, Me.ToolStripSeparator2, Me.TSB_Copy})
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'TSB_Nuovo
        '
        resources.ApplyResources(Me.TSB_Nuovo, "TSB_Nuovo")
        Me.TSB_Nuovo.Name = "TSB_Nuovo"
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
        'TSB_SalvaConNome
        '
        resources.ApplyResources(Me.TSB_SalvaConNome, "TSB_SalvaConNome")
        Me.TSB_SalvaConNome.Name = "TSB_SalvaConNome"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'TSB_NuovoGiorno
        '
        resources.ApplyResources(Me.TSB_NuovoGiorno, "TSB_NuovoGiorno")
        Me.TSB_NuovoGiorno.Name = "TSB_NuovoGiorno"
        '
        'TSB_EliminaGiorno
        '
        resources.ApplyResources(Me.TSB_EliminaGiorno, "TSB_EliminaGiorno")
        Me.TSB_EliminaGiorno.Name = "TSB_EliminaGiorno"
        '
        'TSB_OnTop
        '
        Me.TSB_OnTop.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSB_OnTop.CheckOnClick = True
        Me.TSB_OnTop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_OnTop, "TSB_OnTop")
        Me.TSB_OnTop.Name = "TSB_OnTop"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'TSB_Copy
        '
        Me.TSB_Copy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_Copy, "TSB_Copy")
        Me.TSB_Copy.Name = "TSB_Copy"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSDD_SelectAll, Me.TSSL_GiorniElencati})
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        'TSDD_SelectAll
        '
        resources.ApplyResources(Me.TSDD_SelectAll, "TSDD_SelectAll")
        Me.TSDD_SelectAll.Name = "TSDD_SelectAll"
        Me.TSDD_SelectAll.ShowDropDownArrow = False
        '
        'TSSL_GiorniElencati
        '
        Me.TSSL_GiorniElencati.Name = "TSSL_GiorniElencati"
        resources.ApplyResources(Me.TSSL_GiorniElencati, "TSSL_GiorniElencati")
        '
        'ListTT
        '
        Me.ListTT.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CHData, Me.CHSessioni, Me.CHTarget, Me.CHImporto, Me.CHProfRich, Me.CHProfReal, Me.CHCassaAtt, Me.CHRendG, Me.CHEsito, Me.CHMargineSuTgt, Me.CHDepPrel})
        resources.ApplyResources(Me.ListTT, "ListTT")
        Me.ListTT.FullRowSelect = True
        Me.ListTT.GridLines = True
        Me.ListTT.Name = "ListTT"
        Me.ListTT.OwnerDraw = True
        Me.ListTT.UseCompatibleStateImageBehavior = False
        Me.ListTT.View = System.Windows.Forms.View.Details
        '
        'CHData
        '
        resources.ApplyResources(Me.CHData, "CHData")
        '
        'CHSessioni
        '
        resources.ApplyResources(Me.CHSessioni, "CHSessioni")
        '
        'CHTarget
        '
        resources.ApplyResources(Me.CHTarget, "CHTarget")
        '
        'CHImporto
        '
        resources.ApplyResources(Me.CHImporto, "CHImporto")
        '
        'CHProfRich
        '
        resources.ApplyResources(Me.CHProfRich, "CHProfRich")
        '
        'CHProfReal
        '
        resources.ApplyResources(Me.CHProfReal, "CHProfReal")
        '
        'CHCassaAtt
        '
        resources.ApplyResources(Me.CHCassaAtt, "CHCassaAtt")
        '
        'CHRendG
        '
        resources.ApplyResources(Me.CHRendG, "CHRendG")
        '
        'CHEsito
        '
        resources.ApplyResources(Me.CHEsito, "CHEsito")
        '
        'CHMargineSuTgt
        '
        resources.ApplyResources(Me.CHMargineSuTgt, "CHMargineSuTgt")
        '
        'CHDepPrel
        '
        resources.ApplyResources(Me.CHDepPrel, "CHDepPrel")
        '
        'TabControl1
        '
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Controls.Add(Me.TP_Tabella)
        Me.TabControl1.Controls.Add(Me.TP_Grafico)
        Me.TabControl1.Controls.Add(Me.TP_Torta_Vincite)
        Me.TabControl1.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'TP_Tabella
        '
        Me.TP_Tabella.Controls.Add(Me.ListTT)
        resources.ApplyResources(Me.TP_Tabella, "TP_Tabella")
        Me.TP_Tabella.Name = "TP_Tabella"
        Me.TP_Tabella.UseVisualStyleBackColor = True
        '
        'TP_Grafico
        '
        Me.TP_Grafico.Controls.Add(Me.FormsPlot1)
        resources.ApplyResources(Me.TP_Grafico, "TP_Grafico")
        Me.TP_Grafico.Name = "TP_Grafico"
        Me.TP_Grafico.UseVisualStyleBackColor = True
        '
        'FormsPlot1
        '
        resources.ApplyResources(Me.FormsPlot1, "FormsPlot1")
        Me.FormsPlot1.Name = "FormsPlot1"
        '
        'TP_Torta_Vincite
        '
        Me.TP_Torta_Vincite.Controls.Add(Me.Label7)
        Me.TP_Torta_Vincite.Controls.Add(Me.lbltotdepositiprel)
        Me.TP_Torta_Vincite.Controls.Add(Me.Label8)
        Me.TP_Torta_Vincite.Controls.Add(Me.lblRendAttPerc)
        Me.TP_Torta_Vincite.Controls.Add(Me.lblRendAtt)
        Me.TP_Torta_Vincite.Controls.Add(Me.Label6)
        Me.TP_Torta_Vincite.Controls.Add(Me.lblProfittoTot)
        Me.TP_Torta_Vincite.Controls.Add(Me.lblPeggiorPerdita)
        Me.TP_Torta_Vincite.Controls.Add(Me.lblNegative)
        Me.TP_Torta_Vincite.Controls.Add(Me.lblMigliorProfitto)
        Me.TP_Torta_Vincite.Controls.Add(Me.lblPositive)
        Me.TP_Torta_Vincite.Controls.Add(Me.FormsPlot2)
        resources.ApplyResources(Me.TP_Torta_Vincite, "TP_Torta_Vincite")
        Me.TP_Torta_Vincite.Name = "TP_Torta_Vincite"
        Me.TP_Torta_Vincite.UseVisualStyleBackColor = True
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'lbltotdepositiprel
        '
        resources.ApplyResources(Me.lbltotdepositiprel, "lbltotdepositiprel")
        Me.lbltotdepositiprel.Name = "lbltotdepositiprel"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'lblRendAttPerc
        '
        resources.ApplyResources(Me.lblRendAttPerc, "lblRendAttPerc")
        Me.lblRendAttPerc.Name = "lblRendAttPerc"
        '
        'lblRendAtt
        '
        resources.ApplyResources(Me.lblRendAtt, "lblRendAtt")
        Me.lblRendAtt.Name = "lblRendAtt"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'lblProfittoTot
        '
        resources.ApplyResources(Me.lblProfittoTot, "lblProfittoTot")
        Me.lblProfittoTot.Name = "lblProfittoTot"
        '
        'lblPeggiorPerdita
        '
        resources.ApplyResources(Me.lblPeggiorPerdita, "lblPeggiorPerdita")
        Me.lblPeggiorPerdita.Name = "lblPeggiorPerdita"
        '
        'lblNegative
        '
        resources.ApplyResources(Me.lblNegative, "lblNegative")
        Me.lblNegative.Name = "lblNegative"
        '
        'lblMigliorProfitto
        '
        resources.ApplyResources(Me.lblMigliorProfitto, "lblMigliorProfitto")
        Me.lblMigliorProfitto.Name = "lblMigliorProfitto"
        '
        'lblPositive
        '
        resources.ApplyResources(Me.lblPositive, "lblPositive")
        Me.lblPositive.Name = "lblPositive"
        '
        'FormsPlot2
        '
        resources.ApplyResources(Me.FormsPlot2, "FormsPlot2")
        Me.FormsPlot2.Name = "FormsPlot2"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Controls.Add(Me.NUP_ImportoPerc)
        Me.Panel1.Controls.Add(Me.NUP_TargetPerc)
        Me.Panel1.Controls.Add(Me.NUP_CassaIni)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Name = "Panel1"
        '
        'NUP_ImportoPerc
        '
        Me.NUP_ImportoPerc.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.NUP_ImportoPerc, "NUP_ImportoPerc")
        Me.NUP_ImportoPerc.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NUP_ImportoPerc.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NUP_ImportoPerc.Name = "NUP_ImportoPerc"
        Me.NUP_ImportoPerc.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'NUP_TargetPerc
        '
        Me.NUP_TargetPerc.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.NUP_TargetPerc, "NUP_TargetPerc")
        Me.NUP_TargetPerc.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NUP_TargetPerc.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NUP_TargetPerc.Name = "NUP_TargetPerc"
        Me.NUP_TargetPerc.Value = New Decimal(New Integer() {0, 0, 0, 131072})
        '
        'NUP_CassaIni
        '
        Me.NUP_CassaIni.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.NUP_CassaIni, "NUP_CassaIni")
        Me.NUP_CassaIni.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NUP_CassaIni.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NUP_CassaIni.Name = "NUP_CassaIni"
        Me.NUP_CassaIni.Value = New Decimal(New Integer() {500, 0, 0, 0})
        '
        'frmTT
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "frmTT"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TP_Tabella.ResumeLayout(False)
        Me.TP_Grafico.ResumeLayout(False)
        Me.TP_Torta_Vincite.ResumeLayout(False)
        Me.TP_Torta_Vincite.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents ListTT As ListView
    Friend WithEvents CHData As ColumnHeader
    Friend WithEvents TSB_Nuovo As ToolStripButton
    Friend WithEvents TSB_Apri As ToolStripButton
    Friend WithEvents TSB_Salva As ToolStripButton
    Friend WithEvents CHTarget As ColumnHeader
    Friend WithEvents CHProfRich As ColumnHeader
    Friend WithEvents CHProfReal As ColumnHeader
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TP_Tabella As TabPage
    Friend WithEvents TP_Grafico As TabPage
    Friend WithEvents CHCassaAtt As ColumnHeader
    Friend WithEvents CHImporto As ColumnHeader
    Friend WithEvents CHEsito As ColumnHeader
    Friend WithEvents CHMargineSuTgt As ColumnHeader
    Friend WithEvents CHSessioni As ColumnHeader
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents TSB_NuovoGiorno As ToolStripButton
    Friend WithEvents TSB_EliminaGiorno As ToolStripButton
    Friend WithEvents CHDepPrel As ColumnHeader
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents Panel1 As Panel
    Friend WithEvents CHRendG As ColumnHeader
    Friend WithEvents FormsPlot1 As ScottPlot.FormsPlot
    Friend WithEvents TSB_SalvaConNome As ToolStripButton
    Friend WithEvents TSDD_SelectAll As ToolStripDropDownButton
    Friend WithEvents TSSL_GiorniElencati As ToolStripStatusLabel
    Friend WithEvents TP_Torta_Vincite As TabPage
    Friend WithEvents FormsPlot2 As ScottPlot.FormsPlot
    Friend WithEvents lblPeggiorPerdita As Label
    Friend WithEvents lblNegative As Label
    Friend WithEvents lblMigliorProfitto As Label
    Friend WithEvents lblPositive As Label
    Friend WithEvents TSB_OnTop As ToolStripButton
    Friend WithEvents lblRendAttPerc As Label
    Friend WithEvents lblRendAtt As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents lblProfittoTot As Label
    Friend WithEvents lbltotdepositiprel As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents NUP_ImportoPerc As ctlUpDownStake
    Friend WithEvents NUP_TargetPerc As ctlUpDownStake
    Friend WithEvents NUP_CassaIni As ctlUpDownStake
    Friend WithEvents TSB_Copy As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
End Class
