<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogStrategia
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLogStrategia))
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.CHId = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHData = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHRegola = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHDescrizione = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.TSB_Play = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Stop = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSB_CopiaTab = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSL_StatoStrat = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListView1
        '
        resources.ApplyResources(Me.ListView1, "ListView1")
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CHId, Me.CHData, Me.CHRegola, Me.CHDescrizione})
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.Name = "ListView1"
        Me.ListView1.OwnerDraw = True
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'CHId
        '
        resources.ApplyResources(Me.CHId, "CHId")
        '
        'CHData
        '
        resources.ApplyResources(Me.CHData, "CHData")
        '
        'CHRegola
        '
        resources.ApplyResources(Me.CHRegola, "CHRegola")
        '
        'CHDescrizione
        '
        resources.ApplyResources(Me.CHDescrizione, "CHDescrizione")
        '
        'ToolStrip1
        '
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSB_Play, Me.TSB_Stop, Me.ToolStripSeparator1, Me.TSB_CopiaTab, Me.ToolStripSeparator2, Me.TSL_StatoStrat})
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'TSB_Play
        '
        resources.ApplyResources(Me.TSB_Play, "TSB_Play")
        Me.TSB_Play.Name = "TSB_Play"
        '
        'TSB_Stop
        '
        resources.ApplyResources(Me.TSB_Stop, "TSB_Stop")
        Me.TSB_Stop.Name = "TSB_Stop"
        '
        'ToolStripSeparator1
        '
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'TSB_CopiaTab
        '
        resources.ApplyResources(Me.TSB_CopiaTab, "TSB_CopiaTab")
        Me.TSB_CopiaTab.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_CopiaTab.Name = "TSB_CopiaTab"
        '
        'ToolStripSeparator2
        '
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        '
        'TSL_StatoStrat
        '
        resources.ApplyResources(Me.TSL_StatoStrat, "TSL_StatoStrat")
        Me.TSL_StatoStrat.Name = "TSL_StatoStrat"
        '
        'frmLogStrategia
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "frmLogStrategia"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ListView1 As ListView
    Friend WithEvents CHData As ColumnHeader
    Friend WithEvents CHDescrizione As ColumnHeader
    Friend WithEvents CHId As ColumnHeader
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents TSB_Play As ToolStripButton
    Friend WithEvents TSB_Stop As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents TSB_CopiaTab As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents TSL_StatoStrat As ToolStripLabel
    Friend WithEvents CHRegola As ColumnHeader
End Class
