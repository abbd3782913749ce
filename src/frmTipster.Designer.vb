<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTipster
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTipster))
        FormsPlot1 = New ScottPlot.FormsPlot()
        FormsPlot2 = New ScottPlot.FormsPlot()
        lblScommessaSugg = New Label()
        lblunderover = New Label()
        lblgoals = New Label()
        TabControl1 = New TabControl()
        TabPage1 = New TabPage()
        Label2 = New Label()
        FormsPlot3 = New ScottPlot.FormsPlot()
        TabPage2 = New TabPage()
        lblLeague = New Label()
        Label1 = New Label()
        FormsPlot6 = New ScottPlot.FormsPlot()
        FormsPlot5 = New ScottPlot.FormsPlot()
        FormsPlot4 = New ScottPlot.FormsPlot()
        ListView1 = New ListView()
        CH_Nome = New ColumnHeader()
        TabPage3 = New TabPage()
        lblleagueclass = New Label()
        ListViewClassifica = New ListView()
        ColumnHeader1 = New ColumnHeader()
        ColumnHeader2 = New ColumnHeader()
        ColumnHeader3 = New ColumnHeader()
        ColumnHeader4 = New ColumnHeader()
        ColumnHeader5 = New ColumnHeader()
        ColumnHeader6 = New ColumnHeader()
        ColumnHeader7 = New ColumnHeader()
        ColumnHeader8 = New ColumnHeader()
        ColumnHeader9 = New ColumnHeader()
        ColumnHeader10 = New ColumnHeader()
        ColumnHeader11 = New ColumnHeader()
        HelpProvider1 = New HelpProvider()
        TabControl1.SuspendLayout()
        TabPage1.SuspendLayout()
        TabPage2.SuspendLayout()
        TabPage3.SuspendLayout()
        SuspendLayout()
        ' 
        ' FormsPlot1
        ' 
        resources.ApplyResources(FormsPlot1, "FormsPlot1")
        FormsPlot1.Name = "FormsPlot1"
        HelpProvider1.SetShowHelp(FormsPlot1, CBool(resources.GetObject("FormsPlot1.ShowHelp")))
        ' 
        ' FormsPlot2
        ' 
        resources.ApplyResources(FormsPlot2, "FormsPlot2")
        FormsPlot2.Name = "FormsPlot2"
        HelpProvider1.SetShowHelp(FormsPlot2, CBool(resources.GetObject("FormsPlot2.ShowHelp")))
        ' 
        ' lblScommessaSugg
        ' 
        resources.ApplyResources(lblScommessaSugg, "lblScommessaSugg")
        lblScommessaSugg.Name = "lblScommessaSugg"
        HelpProvider1.SetShowHelp(lblScommessaSugg, CBool(resources.GetObject("lblScommessaSugg.ShowHelp")))
        ' 
        ' lblunderover
        ' 
        resources.ApplyResources(lblunderover, "lblunderover")
        lblunderover.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(192))
        lblunderover.Name = "lblunderover"
        HelpProvider1.SetShowHelp(lblunderover, CBool(resources.GetObject("lblunderover.ShowHelp")))
        ' 
        ' lblgoals
        ' 
        resources.ApplyResources(lblgoals, "lblgoals")
        lblgoals.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(192))
        lblgoals.Name = "lblgoals"
        HelpProvider1.SetShowHelp(lblgoals, CBool(resources.GetObject("lblgoals.ShowHelp")))
        ' 
        ' TabControl1
        ' 
        TabControl1.Controls.Add(TabPage1)
        TabControl1.Controls.Add(TabPage2)
        TabControl1.Controls.Add(TabPage3)
        resources.ApplyResources(TabControl1, "TabControl1")
        TabControl1.DrawMode = TabDrawMode.OwnerDrawFixed
        TabControl1.Name = "TabControl1"
        TabControl1.SelectedIndex = 0
        HelpProvider1.SetShowHelp(TabControl1, CBool(resources.GetObject("TabControl1.ShowHelp")))
        ' 
        ' TabPage1
        ' 
        TabPage1.Controls.Add(Label2)
        TabPage1.Controls.Add(FormsPlot3)
        TabPage1.Controls.Add(FormsPlot1)
        TabPage1.Controls.Add(lblgoals)
        TabPage1.Controls.Add(FormsPlot2)
        TabPage1.Controls.Add(lblunderover)
        TabPage1.Controls.Add(lblScommessaSugg)
        resources.ApplyResources(TabPage1, "TabPage1")
        TabPage1.Name = "TabPage1"
        HelpProvider1.SetShowHelp(TabPage1, CBool(resources.GetObject("TabPage1.ShowHelp")))
        TabPage1.UseVisualStyleBackColor = True
        ' 
        ' Label2
        ' 
        resources.ApplyResources(Label2, "Label2")
        Label2.Name = "Label2"
        HelpProvider1.SetShowHelp(Label2, CBool(resources.GetObject("Label2.ShowHelp")))
        ' 
        ' FormsPlot3
        ' 
        resources.ApplyResources(FormsPlot3, "FormsPlot3")
        FormsPlot3.Name = "FormsPlot3"
        HelpProvider1.SetShowHelp(FormsPlot3, CBool(resources.GetObject("FormsPlot3.ShowHelp")))
        ' 
        ' TabPage2
        ' 
        TabPage2.Controls.Add(lblLeague)
        TabPage2.Controls.Add(Label1)
        TabPage2.Controls.Add(FormsPlot6)
        TabPage2.Controls.Add(FormsPlot5)
        TabPage2.Controls.Add(FormsPlot4)
        TabPage2.Controls.Add(ListView1)
        resources.ApplyResources(TabPage2, "TabPage2")
        TabPage2.Name = "TabPage2"
        HelpProvider1.SetShowHelp(TabPage2, CBool(resources.GetObject("TabPage2.ShowHelp")))
        TabPage2.UseVisualStyleBackColor = True
        ' 
        ' lblLeague
        ' 
        resources.ApplyResources(lblLeague, "lblLeague")
        lblLeague.Name = "lblLeague"
        HelpProvider1.SetShowHelp(lblLeague, CBool(resources.GetObject("lblLeague.ShowHelp")))
        ' 
        ' Label1
        ' 
        resources.ApplyResources(Label1, "Label1")
        Label1.Name = "Label1"
        HelpProvider1.SetShowHelp(Label1, CBool(resources.GetObject("Label1.ShowHelp")))
        ' 
        ' FormsPlot6
        ' 
        resources.ApplyResources(FormsPlot6, "FormsPlot6")
        FormsPlot6.Name = "FormsPlot6"
        HelpProvider1.SetShowHelp(FormsPlot6, CBool(resources.GetObject("FormsPlot6.ShowHelp")))
        ' 
        ' FormsPlot5
        ' 
        resources.ApplyResources(FormsPlot5, "FormsPlot5")
        FormsPlot5.Name = "FormsPlot5"
        HelpProvider1.SetShowHelp(FormsPlot5, CBool(resources.GetObject("FormsPlot5.ShowHelp")))
        ' 
        ' FormsPlot4
        ' 
        resources.ApplyResources(FormsPlot4, "FormsPlot4")
        FormsPlot4.Name = "FormsPlot4"
        HelpProvider1.SetShowHelp(FormsPlot4, CBool(resources.GetObject("FormsPlot4.ShowHelp")))
        ' 
        ' ListView1
        ' 
        resources.ApplyResources(ListView1, "ListView1")
        ListView1.BorderStyle = BorderStyle.None
        ListView1.Columns.AddRange(New ColumnHeader() {CH_Nome})
        ListView1.Name = "ListView1"
        HelpProvider1.SetShowHelp(ListView1, CBool(resources.GetObject("ListView1.ShowHelp")))
        ListView1.UseCompatibleStateImageBehavior = False
        ListView1.View = View.Details
        ' 
        ' CH_Nome
        ' 
        resources.ApplyResources(CH_Nome, "CH_Nome")
        ' 
        ' TabPage3
        ' 
        TabPage3.Controls.Add(lblleagueclass)
        TabPage3.Controls.Add(ListViewClassifica)
        resources.ApplyResources(TabPage3, "TabPage3")
        TabPage3.Name = "TabPage3"
        HelpProvider1.SetShowHelp(TabPage3, CBool(resources.GetObject("TabPage3.ShowHelp")))
        TabPage3.UseVisualStyleBackColor = True
        ' 
        ' lblleagueclass
        ' 
        resources.ApplyResources(lblleagueclass, "lblleagueclass")
        lblleagueclass.Name = "lblleagueclass"
        HelpProvider1.SetShowHelp(lblleagueclass, CBool(resources.GetObject("lblleagueclass.ShowHelp")))
        ' 
        ' ListViewClassifica
        ' 
        resources.ApplyResources(ListViewClassifica, "ListViewClassifica")
        ListViewClassifica.Columns.AddRange(New ColumnHeader() {ColumnHeader1, ColumnHeader2, ColumnHeader3, ColumnHeader4, ColumnHeader5, ColumnHeader6, ColumnHeader7, ColumnHeader8, ColumnHeader9, ColumnHeader10, ColumnHeader11})
        ListViewClassifica.GridLines = True
        ListViewClassifica.Name = "ListViewClassifica"
        ListViewClassifica.OwnerDraw = True
        HelpProvider1.SetShowHelp(ListViewClassifica, CBool(resources.GetObject("ListViewClassifica.ShowHelp")))
        ListViewClassifica.UseCompatibleStateImageBehavior = False
        ListViewClassifica.View = View.Details
        ' 
        ' ColumnHeader1
        ' 
        resources.ApplyResources(ColumnHeader1, "ColumnHeader1")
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
        ' ColumnHeader5
        ' 
        resources.ApplyResources(ColumnHeader5, "ColumnHeader5")
        ' 
        ' ColumnHeader6
        ' 
        resources.ApplyResources(ColumnHeader6, "ColumnHeader6")
        ' 
        ' ColumnHeader7
        ' 
        resources.ApplyResources(ColumnHeader7, "ColumnHeader7")
        ' 
        ' ColumnHeader8
        ' 
        resources.ApplyResources(ColumnHeader8, "ColumnHeader8")
        ' 
        ' ColumnHeader9
        ' 
        resources.ApplyResources(ColumnHeader9, "ColumnHeader9")
        ' 
        ' ColumnHeader10
        ' 
        resources.ApplyResources(ColumnHeader10, "ColumnHeader10")
        ' 
        ' ColumnHeader11
        ' 
        resources.ApplyResources(ColumnHeader11, "ColumnHeader11")
        ' 
        ' HelpProvider1
        ' 
        resources.ApplyResources(HelpProvider1, "HelpProvider1")
        ' 
        ' frmTipster
        ' 
        resources.ApplyResources(Me, "$this")
        AutoScaleMode = AutoScaleMode.Font
        Controls.Add(TabControl1)
        HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), HelpNavigator))
        Name = "frmTipster"
        HelpProvider1.SetShowHelp(Me, CBool(resources.GetObject("$this.ShowHelp")))
        TopMost = True
        TabControl1.ResumeLayout(False)
        TabPage1.ResumeLayout(False)
        TabPage2.ResumeLayout(False)
        TabPage2.PerformLayout()
        TabPage3.ResumeLayout(False)
        TabPage3.PerformLayout()
        ResumeLayout(False)
    End Sub

    Friend WithEvents FormsPlot1 As ScottPlot.FormsPlot
    Friend WithEvents FormsPlot2 As ScottPlot.FormsPlot
    Friend WithEvents lblScommessaSugg As Label
    Friend WithEvents lblunderover As Label
    Friend WithEvents lblgoals As Label
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents ListView1 As ListView
    Friend WithEvents CH_Nome As ColumnHeader
    Friend WithEvents FormsPlot6 As ScottPlot.FormsPlot
    Friend WithEvents FormsPlot5 As ScottPlot.FormsPlot
    Friend WithEvents FormsPlot4 As ScottPlot.FormsPlot
    Friend WithEvents Label1 As Label
    Friend WithEvents FormsPlot3 As ScottPlot.FormsPlot
    Friend WithEvents Label2 As Label
    Friend WithEvents lblLeague As Label
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents ListViewClassifica As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents ColumnHeader6 As ColumnHeader
    Friend WithEvents ColumnHeader7 As ColumnHeader
    Friend WithEvents lblleagueclass As Label
    Friend WithEvents ColumnHeader8 As ColumnHeader
    Friend WithEvents ColumnHeader9 As ColumnHeader
    Friend WithEvents ColumnHeader10 As ColumnHeader
    Friend WithEvents ColumnHeader11 As ColumnHeader
    Friend WithEvents HelpProvider1 As HelpProvider
End Class
