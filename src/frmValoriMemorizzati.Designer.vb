<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmValoriMemorizzati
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmValoriMemorizzati))
        ToolStrip1 = New ToolStrip()
        TS_OnTop = New ToolStripButton()
        TSB_Nuovo = New ToolStripButton()
        ToolStripSeparator1 = New ToolStripSeparator()
        TSB_Edit = New ToolStripButton()
        ToolStripSeparator2 = New ToolStripSeparator()
        TSB_Elimina = New ToolStripButton()
        ToolStripSeparator4 = New ToolStripSeparator()
        TSB_elimina_tutti = New ToolStripButton()
        listVM = New ListView()
        ColumnHeader2 = New ColumnHeader()
        ColumnHeader3 = New ColumnHeader()
        ColumnHeader4 = New ColumnHeader()
        ColumnHeader1 = New ColumnHeader()
        ColumnHeader5 = New ColumnHeader()
        ColumnHeader6 = New ColumnHeader()
        ToolStrip1.SuspendLayout()
        SuspendLayout()
        ' 
        ' ToolStrip1
        ' 
        resources.ApplyResources(ToolStrip1, "ToolStrip1")
        ToolStrip1.GripStyle = ToolStripGripStyle.Hidden
        ToolStrip1.Items.AddRange(New ToolStripItem() {TS_OnTop, TSB_Nuovo, ToolStripSeparator1, TSB_Edit, ToolStripSeparator2, TSB_Elimina, ToolStripSeparator4, TSB_elimina_tutti})
        ToolStrip1.Name = "ToolStrip1"
        ' 
        ' TS_OnTop
        ' 
        resources.ApplyResources(TS_OnTop, "TS_OnTop")
        TS_OnTop.Alignment = ToolStripItemAlignment.Right
        TS_OnTop.DisplayStyle = ToolStripItemDisplayStyle.Image
        TS_OnTop.Name = "TS_OnTop"
        ' 
        ' TSB_Nuovo
        ' 
        resources.ApplyResources(TSB_Nuovo, "TSB_Nuovo")
        TSB_Nuovo.Name = "TSB_Nuovo"
        ' 
        ' ToolStripSeparator1
        ' 
        resources.ApplyResources(ToolStripSeparator1, "ToolStripSeparator1")
        ToolStripSeparator1.Name = "ToolStripSeparator1"
        ' 
        ' TSB_Edit
        ' 
        resources.ApplyResources(TSB_Edit, "TSB_Edit")
        TSB_Edit.Name = "TSB_Edit"
        ' 
        ' ToolStripSeparator2
        ' 
        resources.ApplyResources(ToolStripSeparator2, "ToolStripSeparator2")
        ToolStripSeparator2.Name = "ToolStripSeparator2"
        ' 
        ' TSB_Elimina
        ' 
        resources.ApplyResources(TSB_Elimina, "TSB_Elimina")
        TSB_Elimina.Name = "TSB_Elimina"
        ' 
        ' ToolStripSeparator4
        ' 
        resources.ApplyResources(ToolStripSeparator4, "ToolStripSeparator4")
        ToolStripSeparator4.Name = "ToolStripSeparator4"
        ' 
        ' TSB_elimina_tutti
        ' 
        resources.ApplyResources(TSB_elimina_tutti, "TSB_elimina_tutti")
        TSB_elimina_tutti.Name = "TSB_elimina_tutti"
        ' 
        ' listVM
        ' 
        resources.ApplyResources(listVM, "listVM")
        listVM.Columns.AddRange(New ColumnHeader() {ColumnHeader2, ColumnHeader3, ColumnHeader4, ColumnHeader1, ColumnHeader5, ColumnHeader6})
        listVM.FullRowSelect = True
        listVM.GridLines = True
        listVM.Name = "listVM"
        listVM.OwnerDraw = True
        listVM.UseCompatibleStateImageBehavior = False
        listVM.View = View.Details
        ' 
        ' ColumnHeader2
        ' 
        resources.ApplyResources(ColumnHeader2, "ColumnHeader2")
        ' 
        ' ColumnHeader3
        ' 
        resources.ApplyResources(ColumnHeader3, "ColumnHeader3")
        ' 
        ' ColumnHeader4
        ' 
        resources.ApplyResources(ColumnHeader4, "ColumnHeader4")
        ' 
        ' ColumnHeader1
        ' 
        resources.ApplyResources(ColumnHeader1, "ColumnHeader1")
        ' 
        ' ColumnHeader5
        ' 
        resources.ApplyResources(ColumnHeader5, "ColumnHeader5")
        ' 
        ' ColumnHeader6
        ' 
        resources.ApplyResources(ColumnHeader6, "ColumnHeader6")
        ' 
        ' frmValoriMemorizzati
        ' 
        resources.ApplyResources(Me, "$this")
        AutoScaleMode = AutoScaleMode.Font
        Controls.Add(listVM)
        Controls.Add(ToolStrip1)
        Name = "frmValoriMemorizzati"
        ToolStrip1.ResumeLayout(False)
        ToolStrip1.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents listVM As ListView
    Friend WithEvents TS_OnTop As ToolStripButton
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents ColumnHeader6 As ColumnHeader
    Friend WithEvents TSB_Nuovo As ToolStripButton
    Friend WithEvents TSB_Edit As ToolStripButton
    Friend WithEvents TSB_Elimina As ToolStripButton
    Friend WithEvents TSB_elimina_tutti As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
End Class
