<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGenericList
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
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(frmGenericList))
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.TSB_OnTop = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSBRipristina = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSL_VolumeMercato = New System.Windows.Forms.ToolStripLabel()
        Me.TSL_Sport = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSL_Mercato = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.lbltimer = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSB_Abbina = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Proponi = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSL_Simulation = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSL_RaceStatus = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListView1
        '
        Me.ListView1.AllowColumnReorder = True
        resources.ApplyResources(Me.ListView1, "ListView1")
        Me.ListView1.GridLines = True
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.OwnerDraw = True
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSB_OnTop, Me.ToolStripSeparator1, Me.ToolStripSeparator6, Me.TSBRipristina, Me.ToolStripSeparator7, Me.TSL_VolumeMercato, Me.TSL_Sport, Me.ToolStripSeparator2, Me.TSL_Mercato, Me.ToolStripSeparator3, Me.lbltimer, Me.ToolStripSeparator4, Me.TSB_Abbina, Me.TSB_Proponi, Me.ToolStripSeparator5, Me.TSL_Simulation, Me.ToolStripSeparator8, Me.TSL_RaceStatus})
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
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        resources.ApplyResources(Me.ToolStripSeparator6, "ToolStripSeparator6")
        '
        'TSBRipristina
        '
        Me.TSBRipristina.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSBRipristina.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSBRipristina, "TSBRipristina")
        Me.TSBRipristina.Name = "TSBRipristina"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        resources.ApplyResources(Me.ToolStripSeparator7, "ToolStripSeparator7")
        '
        'TSL_VolumeMercato
        '
        Me.TSL_VolumeMercato.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSL_VolumeMercato.Name = "TSL_VolumeMercato"
        resources.ApplyResources(Me.TSL_VolumeMercato, "TSL_VolumeMercato")
        '
        'TSL_Sport
        '
        Me.TSL_Sport.Name = "TSL_Sport"
        resources.ApplyResources(Me.TSL_Sport, "TSL_Sport")
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'TSL_Mercato
        '
        Me.TSL_Mercato.Name = "TSL_Mercato"
        resources.ApplyResources(Me.TSL_Mercato, "TSL_Mercato")
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'lbltimer
        '
        resources.ApplyResources(Me.lbltimer, "lbltimer")
        Me.lbltimer.Name = "lbltimer"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'TSB_Abbina
        '
        Me.TSB_Abbina.Checked = True
        Me.TSB_Abbina.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TSB_Abbina.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.TSB_Abbina, "TSB_Abbina")
        Me.TSB_Abbina.Name = "TSB_Abbina"
        '
        'TSB_Proponi
        '
        Me.TSB_Proponi.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.TSB_Proponi, "TSB_Proponi")
        Me.TSB_Proponi.Name = "TSB_Proponi"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        'TSL_Simulation
        '
        resources.ApplyResources(Me.TSL_Simulation, "TSL_Simulation")
        Me.TSL_Simulation.Name = "TSL_Simulation"
        Me.TSL_Simulation.Tag = "simul"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        resources.ApplyResources(Me.ToolStripSeparator8, "ToolStripSeparator8")
        '
        'TSL_RaceStatus
        '
        resources.ApplyResources(Me.TSL_RaceStatus, "TSL_RaceStatus")
        Me.TSL_RaceStatus.Name = "TSL_RaceStatus"
        '
        'frmGenericList
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "frmGenericList"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ListView1 As ListView
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents TSB_OnTop As ToolStripButton
    Friend WithEvents lbltimer As ToolStripLabel
    Friend WithEvents TSL_VolumeMercato As ToolStripLabel
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents TSL_Sport As ToolStripLabel
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents TSL_Mercato As ToolStripLabel
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents TSB_Abbina As ToolStripButton
    Friend WithEvents TSB_Proponi As ToolStripButton
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents TSL_Simulation As ToolStripLabel
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents TSBRipristina As ToolStripButton
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents TSL_RaceStatus As ToolStripLabel
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
End Class
