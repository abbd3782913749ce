<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditNodoCondiz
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditNodoCondiz))
        Me.NUP_Maxcond = New System.Windows.Forms.NumericUpDown()
        Me.NUP_MinCond = New System.Windows.Forms.NumericUpDown()
        Me.lblmaxcond = New System.Windows.Forms.Label()
        Me.lblmincond = New System.Windows.Forms.Label()
        Me.rbMINMAX = New System.Windows.Forms.RadioButton()
        Me.rbOR = New System.Windows.Forms.RadioButton()
        Me.rbAND = New System.Windows.Forms.RadioButton()
        Me.BtnAnnulla = New System.Windows.Forms.Button()
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.chkNegato = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        CType(Me.NUP_Maxcond, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUP_MinCond, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'NUP_Maxcond
        '
        resources.ApplyResources(Me.NUP_Maxcond, "NUP_Maxcond")
        Me.NUP_Maxcond.Name = "NUP_Maxcond"
        Me.NUP_Maxcond.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'NUP_MinCond
        '
        resources.ApplyResources(Me.NUP_MinCond, "NUP_MinCond")
        Me.NUP_MinCond.Name = "NUP_MinCond"
        Me.NUP_MinCond.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblmaxcond
        '
        resources.ApplyResources(Me.lblmaxcond, "lblmaxcond")
        Me.lblmaxcond.Name = "lblmaxcond"
        '
        'lblmincond
        '
        resources.ApplyResources(Me.lblmincond, "lblmincond")
        Me.lblmincond.Name = "lblmincond"
        '
        'rbMINMAX
        '
        resources.ApplyResources(Me.rbMINMAX, "rbMINMAX")
        Me.rbMINMAX.Name = "rbMINMAX"
        Me.rbMINMAX.TabStop = True
        Me.rbMINMAX.UseVisualStyleBackColor = True
        '
        'rbOR
        '
        resources.ApplyResources(Me.rbOR, "rbOR")
        Me.rbOR.Name = "rbOR"
        Me.rbOR.UseVisualStyleBackColor = True
        '
        'rbAND
        '
        resources.ApplyResources(Me.rbAND, "rbAND")
        Me.rbAND.Checked = True
        Me.rbAND.Name = "rbAND"
        Me.rbAND.TabStop = True
        Me.rbAND.UseVisualStyleBackColor = True
        '
        'BtnAnnulla
        '
        resources.ApplyResources(Me.BtnAnnulla, "BtnAnnulla")
        Me.BtnAnnulla.Name = "BtnAnnulla"
        Me.BtnAnnulla.UseVisualStyleBackColor = True
        '
        'BtnOk
        '
        resources.ApplyResources(Me.BtnOk, "BtnOk")
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.UseVisualStyleBackColor = True
        '
        'chkNegato
        '
        resources.ApplyResources(Me.chkNegato, "chkNegato")
        Me.chkNegato.Name = "chkNegato"
        Me.chkNegato.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.NUP_MinCond)
        Me.GroupBox1.Controls.Add(Me.rbAND)
        Me.GroupBox1.Controls.Add(Me.rbOR)
        Me.GroupBox1.Controls.Add(Me.rbMINMAX)
        Me.GroupBox1.Controls.Add(Me.NUP_Maxcond)
        Me.GroupBox1.Controls.Add(Me.lblmincond)
        Me.GroupBox1.Controls.Add(Me.lblmaxcond)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'frmEditNodoCondiz
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnAnnulla
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.chkNegato)
        Me.Controls.Add(Me.BtnAnnulla)
        Me.Controls.Add(Me.BtnOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.Name = "frmEditNodoCondiz"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        CType(Me.NUP_Maxcond, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUP_MinCond, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents NUP_Maxcond As NumericUpDown
    Friend WithEvents NUP_MinCond As NumericUpDown
    Friend WithEvents lblmaxcond As Label
    Friend WithEvents lblmincond As Label
    Friend WithEvents rbMINMAX As RadioButton
    Friend WithEvents rbOR As RadioButton
    Friend WithEvents rbAND As RadioButton
    Friend WithEvents BtnAnnulla As Button
    Friend WithEvents BtnOk As Button
    Friend WithEvents chkNegato As CheckBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents HelpProvider1 As HelpProvider
End Class
