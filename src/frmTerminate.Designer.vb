<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTerminate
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
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTerminate))
        Me.lvTerminate = New System.Windows.Forms.ListView()
        Me.CHId = New System.Windows.Forms.ColumnHeader()
        Me.CHData = New System.Windows.Forms.ColumnHeader()
        Me.CHNazione = New System.Windows.Forms.ColumnHeader()
        Me.CHEvento = New System.Windows.Forms.ColumnHeader()
        Me.CHRis = New System.Windows.Forms.ColumnHeader()
        Me.CHSegno = New System.Windows.Forms.ColumnHeader()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.txtRicercaNazione = New System.Windows.Forms.TextBox()
        Me.txtRicerca = New System.Windows.Forms.TextBox()
        Me.lvcercati = New System.Windows.Forms.ListView()
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader12 = New System.Windows.Forms.ColumnHeader()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.lvstatris = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.lvstatsegni = New System.Windows.Forms.ListView()
        Me.ColumnHeader9 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader10 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader11 = New System.Windows.Forms.ColumnHeader()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.TSB_OnTop = New System.Windows.Forms.ToolStripButton()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lvTerminate
        '
        Me.lvTerminate.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CHId, Me.CHData, Me.CHNazione, Me.CHEvento, Me.CHRis, Me.CHSegno})
        resources.ApplyResources(Me.lvTerminate, "lvTerminate")
        Me.lvTerminate.FullRowSelect = True
        Me.lvTerminate.GridLines = True
        Me.lvTerminate.Name = "lvTerminate"
        Me.lvTerminate.OwnerDraw = True
        Me.lvTerminate.UseCompatibleStateImageBehavior = False
        Me.lvTerminate.View = System.Windows.Forms.View.Details
        '
        'CHId
        '
        resources.ApplyResources(Me.CHId, "CHId")
        '
        'CHData
        '
        resources.ApplyResources(Me.CHData, "CHData")
        '
        'CHNazione
        '
        resources.ApplyResources(Me.CHNazione, "CHNazione")
        '
        'CHEvento
        '
        resources.ApplyResources(Me.CHEvento, "CHEvento")
        '
        'CHRis
        '
        resources.ApplyResources(Me.CHRis, "CHRis")
        '
        'CHSegno
        '
        resources.ApplyResources(Me.CHSegno, "CHSegno")
        '
        'TabControl1
        '
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lvTerminate)
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.txtRicercaNazione)
        Me.TabPage3.Controls.Add(Me.txtRicerca)
        Me.TabPage3.Controls.Add(Me.lvcercati)
        resources.ApplyResources(Me.TabPage3, "TabPage3")
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'txtRicercaNazione
        '
        resources.ApplyResources(Me.txtRicercaNazione, "txtRicercaNazione")
        Me.txtRicercaNazione.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtRicercaNazione.Name = "txtRicercaNazione"
        '
        'txtRicerca
        '
        Me.txtRicerca.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.txtRicerca, "txtRicerca")
        Me.txtRicerca.Name = "txtRicerca"
        '
        'lvcercati
        '
        resources.ApplyResources(Me.lvcercati, "lvcercati")
        Me.lvcercati.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader12})
        Me.lvcercati.FullRowSelect = True
        Me.lvcercati.GridLines = True
        Me.lvcercati.Name = "lvcercati"
        Me.lvcercati.OwnerDraw = True
        Me.lvcercati.UseCompatibleStateImageBehavior = False
        Me.lvcercati.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader4
        '
        resources.ApplyResources(Me.ColumnHeader4, "ColumnHeader4")
        '
        'ColumnHeader5
        '
        resources.ApplyResources(Me.ColumnHeader5, "ColumnHeader5")
        '
        'ColumnHeader6
        '
        resources.ApplyResources(Me.ColumnHeader6, "ColumnHeader6")
        '
        'ColumnHeader7
        '
        resources.ApplyResources(Me.ColumnHeader7, "ColumnHeader7")
        '
        'ColumnHeader8
        '
        resources.ApplyResources(Me.ColumnHeader8, "ColumnHeader8")
        '
        'ColumnHeader12
        '
        resources.ApplyResources(Me.ColumnHeader12, "ColumnHeader12")
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.lvstatris)
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'lvstatris
        '
        Me.lvstatris.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        resources.ApplyResources(Me.lvstatris, "lvstatris")
        Me.lvstatris.FullRowSelect = True
        Me.lvstatris.GridLines = True
        Me.lvstatris.Name = "lvstatris"
        Me.lvstatris.OwnerDraw = True
        Me.lvstatris.UseCompatibleStateImageBehavior = False
        Me.lvstatris.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        resources.ApplyResources(Me.ColumnHeader1, "ColumnHeader1")
        '
        'ColumnHeader2
        '
        resources.ApplyResources(Me.ColumnHeader2, "ColumnHeader2")
        '
        'ColumnHeader3
        '
        resources.ApplyResources(Me.ColumnHeader3, "ColumnHeader3")
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.lvstatsegni)
        resources.ApplyResources(Me.TabPage4, "TabPage4")
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'lvstatsegni
        '
        Me.lvstatsegni.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader9, Me.ColumnHeader10, Me.ColumnHeader11})
        resources.ApplyResources(Me.lvstatsegni, "lvstatsegni")
        Me.lvstatsegni.FullRowSelect = True
        Me.lvstatsegni.GridLines = True
        Me.lvstatsegni.Name = "lvstatsegni"
        Me.lvstatsegni.OwnerDraw = True
        Me.lvstatsegni.UseCompatibleStateImageBehavior = False
        Me.lvstatsegni.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader9
        '
        resources.ApplyResources(Me.ColumnHeader9, "ColumnHeader9")
        '
        'ColumnHeader10
        '
        resources.ApplyResources(Me.ColumnHeader10, "ColumnHeader10")
        '
        'ColumnHeader11
        '
        resources.ApplyResources(Me.ColumnHeader11, "ColumnHeader11")
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSB_OnTop})
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'TSB_OnTop
        '
        Me.TSB_OnTop.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSB_OnTop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_OnTop, "TSB_OnTop")
        Me.TSB_OnTop.Name = "TSB_OnTop"
        '
        'frmTerminate
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "frmTerminate"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lvTerminate As ListView
    Friend WithEvents CHData As ColumnHeader
    Friend WithEvents CHEvento As ColumnHeader
    Friend WithEvents CHRis As ColumnHeader
    Friend WithEvents CHId As ColumnHeader
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents lvstatris As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents CHNazione As ColumnHeader
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents txtRicerca As TextBox
    Friend WithEvents lvcercati As ListView
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents ColumnHeader6 As ColumnHeader
    Friend WithEvents ColumnHeader7 As ColumnHeader
    Friend WithEvents ColumnHeader8 As ColumnHeader
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents TSB_OnTop As ToolStripButton
    Friend WithEvents CHSegno As ColumnHeader
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents lvstatsegni As ListView
    Friend WithEvents ColumnHeader9 As ColumnHeader
    Friend WithEvents ColumnHeader10 As ColumnHeader
    Friend WithEvents ColumnHeader11 As ColumnHeader
    Friend WithEvents ColumnHeader12 As ColumnHeader
    Friend WithEvents txtRicercaNazione As TextBox
End Class
