<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmPreferiti
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.TSC_Sport = New System.Windows.Forms.ToolStripComboBox()
        Me.TSB_Ontop = New System.Windows.Forms.ToolStripButton()
        Me.ListPreferiti = New System.Windows.Forms.ListView()
        Me.CHInizio = New System.Windows.Forms.ColumnHeader()
        Me.CHMercato = New System.Windows.Forms.ColumnHeader()
        Me.CHNota = New System.Windows.Forms.ColumnHeader()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSC_Sport, Me.TSB_Ontop})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(584, 25)
        Me.ToolStrip1.TabIndex = 0
        '
        'TSC_Sport
        '
        Me.TSC_Sport.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TSC_Sport.Name = "TSC_Sport"
        Me.TSC_Sport.Size = New System.Drawing.Size(180, 25)
        '
        'TSB_Ontop
        '
        Me.TSB_Ontop.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSB_Ontop.CheckOnClick = True
        Me.TSB_Ontop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSB_Ontop.Name = "TSB_Ontop"
        Me.TSB_Ontop.Size = New System.Drawing.Size(90, 22)
        Me.TSB_Ontop.Text = "In primo piano"
        '
        'ListPreferiti
        '
        Me.ListPreferiti.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CHInizio, Me.CHMercato, Me.CHNota})
        Me.ListPreferiti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListPreferiti.FullRowSelect = True
        Me.ListPreferiti.HideSelection = False
        Me.ListPreferiti.Location = New System.Drawing.Point(0, 25)
        Me.ListPreferiti.MultiSelect = False
        Me.ListPreferiti.Name = "ListPreferiti"
        Me.ListPreferiti.Size = New System.Drawing.Size(584, 336)
        Me.ListPreferiti.TabIndex = 1
        Me.ListPreferiti.UseCompatibleStateImageBehavior = False
        Me.ListPreferiti.View = System.Windows.Forms.View.Details
        '
        'CHInizio
        '
        Me.CHInizio.Text = "Inizio"
        Me.CHInizio.Width = 110
        '
        'CHMercato
        '
        Me.CHMercato.Text = "Mercato"
        Me.CHMercato.Width = 300
        '
        'CHNota
        '
        Me.CHNota.Text = "Nota"
        Me.CHNota.Width = 150
        '
        'frmPreferiti
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 361)
        Me.Controls.Add(Me.ListPreferiti)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "frmPreferiti"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Preferiti"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents TSC_Sport As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TSB_Ontop As System.Windows.Forms.ToolStripButton
    Friend WithEvents ListPreferiti As System.Windows.Forms.ListView
    Friend WithEvents CHInizio As System.Windows.Forms.ColumnHeader
    Friend WithEvents CHMercato As System.Windows.Forms.ColumnHeader
    Friend WithEvents CHNota As System.Windows.Forms.ColumnHeader
End Class
