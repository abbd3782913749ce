<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMyMarkets
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(frmMyMarkets))
        lvMyMarkets = New ListView()
        CHTipoEvento = New ColumnHeader()
        CHEvento = New ColumnHeader()
        CHMercato = New ColumnHeader()
        CH_A = New ColumnHeader()
        CH_P = New ColumnHeader()
        CH_E = New ColumnHeader()
        CHMinPL = New ColumnHeader()
        CHMaxPL = New ColumnHeader()
        ToolStrip1 = New ToolStrip()
        TSB_OnTop = New ToolStripButton()
        TSL_Contatore = New ToolStripLabel()
        TSB_CancellaTutte = New ToolStripButton()
        Timer1 = New Timer(components)
        ToolStrip1.SuspendLayout()
        SuspendLayout()
        ' 
        ' lvMyMarkets
        ' 
        lvMyMarkets.Columns.AddRange(New ColumnHeader() {CHTipoEvento, CHEvento, CHMercato, CH_A, CH_P, CH_E, CHMinPL, CHMaxPL})
        resources.ApplyResources(lvMyMarkets, "lvMyMarkets")
        lvMyMarkets.FullRowSelect = True
        lvMyMarkets.GridLines = True
        lvMyMarkets.Name = "lvMyMarkets"
        lvMyMarkets.OwnerDraw = True
        lvMyMarkets.UseCompatibleStateImageBehavior = False
        lvMyMarkets.View = View.Details
        ' 
        ' CHTipoEvento
        ' 
        resources.ApplyResources(CHTipoEvento, "CHTipoEvento")
        ' 
        ' CHEvento
        ' 
        resources.ApplyResources(CHEvento, "CHEvento")
        ' 
        ' CHMercato
        ' 
        resources.ApplyResources(CHMercato, "CHMercato")
        ' 
        ' CH_A
        ' 
        resources.ApplyResources(CH_A, "CH_A")
        ' 
        ' CH_P
        ' 
        resources.ApplyResources(CH_P, "CH_P")
        ' 
        ' CH_E
        ' 
        resources.ApplyResources(CH_E, "CH_E")
        ' 
        ' CHMinPL
        ' 
        resources.ApplyResources(CHMinPL, "CHMinPL")
        ' 
        ' CHMaxPL
        ' 
        resources.ApplyResources(CHMaxPL, "CHMaxPL")
        ' 
        ' ToolStrip1
        ' 
        ToolStrip1.GripStyle = ToolStripGripStyle.Hidden
        ToolStrip1.Items.AddRange(New ToolStripItem() {TSB_OnTop, TSL_Contatore, TSB_CancellaTutte})
        resources.ApplyResources(ToolStrip1, "ToolStrip1")
        ToolStrip1.Name = "ToolStrip1"
        ' 
        ' TSB_OnTop
        ' 
        TSB_OnTop.Alignment = ToolStripItemAlignment.Right
        TSB_OnTop.DisplayStyle = ToolStripItemDisplayStyle.Image
        resources.ApplyResources(TSB_OnTop, "TSB_OnTop")
        TSB_OnTop.Name = "TSB_OnTop"
        ' 
        ' TSL_Contatore
        ' 
        resources.ApplyResources(TSL_Contatore, "TSL_Contatore")
        TSL_Contatore.Name = "TSL_Contatore"
        ' 
        ' TSB_CancellaTutte
        ' 
        TSB_CancellaTutte.DisplayStyle = ToolStripItemDisplayStyle.Image
        resources.ApplyResources(TSB_CancellaTutte, "TSB_CancellaTutte")
        TSB_CancellaTutte.Name = "TSB_CancellaTutte"
        ' 
        ' Timer1
        ' 
        Timer1.Enabled = True
        Timer1.Interval = 1000
        ' 
        ' frmMyMarkets
        ' 
        resources.ApplyResources(Me, "$this")
        AutoScaleMode = AutoScaleMode.Font
        Controls.Add(lvMyMarkets)
        Controls.Add(ToolStrip1)
        Name = "frmMyMarkets"
        ToolStrip1.ResumeLayout(False)
        ToolStrip1.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents lvMyMarkets As ListView
    Friend WithEvents CHTipoEvento As ColumnHeader
    Friend WithEvents CHEvento As ColumnHeader
    Friend WithEvents CHMercato As ColumnHeader
    Friend WithEvents CHMinPL As ColumnHeader
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents TSB_OnTop As ToolStripButton
    Friend WithEvents CHMaxPL As ColumnHeader
    Friend WithEvents Timer1 As Timer
    Friend WithEvents TSL_Contatore As ToolStripLabel
    Friend WithEvents TSB_CancellaTutte As ToolStripButton
    Friend WithEvents CH_A As ColumnHeader
    Friend WithEvents CH_P As ColumnHeader
    Friend WithEvents CH_E As ColumnHeader
End Class
