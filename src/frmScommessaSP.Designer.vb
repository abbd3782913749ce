<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmScommessaSP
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmScommessaSP))
        Me.lblSelezione = New System.Windows.Forms.Label()
        Me.rbPunta = New System.Windows.Forms.RadioButton()
        Me.rbBanca = New System.Windows.Forms.RadioButton()
        Me.chkSetOddLimit = New System.Windows.Forms.CheckBox()
        Me.lblStake = New System.Windows.Forms.Label()
        Me.UDQuota1 = New System.Windows.Forms.DomainUpDown()
        Me.lblQuota = New System.Windows.Forms.Label()
        Me.BtnAnnulla = New System.Windows.Forms.Button()
        Me.BtnInvia = New System.Windows.Forms.Button()
        Me.lblSV = New System.Windows.Forms.Label()
        Me.lblSP = New System.Windows.Forms.Label()
        Me.lblSV_Valore = New System.Windows.Forms.Label()
        Me.lblSP_Valore = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pbSimboloRunner = New System.Windows.Forms.PictureBox()
        Me.lblValuta = New System.Windows.Forms.Label()
        Me.CtlUpDownStake1 = New SyriRen.ctlUpDownStake()
        Me.chkKeepStake = New System.Windows.Forms.CheckBox()
        Me.chkKeepOdd = New System.Windows.Forms.CheckBox()
        Me.Panel1.SuspendLayout()
        CType(Me.pbSimboloRunner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblSelezione
        '
        resources.ApplyResources(Me.lblSelezione, "lblSelezione")
        Me.lblSelezione.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblSelezione.Name = "lblSelezione"
        '
        'rbPunta
        '
        resources.ApplyResources(Me.rbPunta, "rbPunta")
        Me.rbPunta.Checked = True
        Me.rbPunta.Name = "rbPunta"
        Me.rbPunta.TabStop = True
        Me.rbPunta.UseVisualStyleBackColor = True
        '
        'rbBanca
        '
        resources.ApplyResources(Me.rbBanca, "rbBanca")
        Me.rbBanca.Name = "rbBanca"
        Me.rbBanca.UseVisualStyleBackColor = True
        '
        'chkSetOddLimit
        '
        resources.ApplyResources(Me.chkSetOddLimit, "chkSetOddLimit")
        Me.chkSetOddLimit.Name = "chkSetOddLimit"
        Me.chkSetOddLimit.UseVisualStyleBackColor = True
        '
        'lblStake
        '
        resources.ApplyResources(Me.lblStake, "lblStake")
        Me.lblStake.Name = "lblStake"
        '
        'UDQuota1
        '
        resources.ApplyResources(Me.UDQuota1, "UDQuota1")
        Me.UDQuota1.Name = "UDQuota1"
        '
        'lblQuota
        '
        resources.ApplyResources(Me.lblQuota, "lblQuota")
        Me.lblQuota.BackColor = System.Drawing.Color.Transparent
        Me.lblQuota.Name = "lblQuota"
        '
        'BtnAnnulla
        '
        resources.ApplyResources(Me.BtnAnnulla, "BtnAnnulla")
        Me.BtnAnnulla.Name = "BtnAnnulla"
        Me.BtnAnnulla.UseVisualStyleBackColor = True
        '
        'BtnInvia
        '
        resources.ApplyResources(Me.BtnInvia, "BtnInvia")
        Me.BtnInvia.Name = "BtnInvia"
        Me.BtnInvia.UseVisualStyleBackColor = True
        '
        'lblSV
        '
        resources.ApplyResources(Me.lblSV, "lblSV")
        Me.lblSV.BackColor = System.Drawing.Color.Transparent
        Me.lblSV.Name = "lblSV"
        '
        'lblSP
        '
        resources.ApplyResources(Me.lblSP, "lblSP")
        Me.lblSP.BackColor = System.Drawing.Color.Transparent
        Me.lblSP.Name = "lblSP"
        '
        'lblSV_Valore
        '
        resources.ApplyResources(Me.lblSV_Valore, "lblSV_Valore")
        Me.lblSV_Valore.BackColor = System.Drawing.Color.Transparent
        Me.lblSV_Valore.Name = "lblSV_Valore"
        '
        'lblSP_Valore
        '
        resources.ApplyResources(Me.lblSP_Valore, "lblSP_Valore")
        Me.lblSP_Valore.BackColor = System.Drawing.Color.Transparent
        Me.lblSP_Valore.Name = "lblSP_Valore"
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Panel1.Controls.Add(Me.pbSimboloRunner)
        Me.Panel1.Controls.Add(Me.lblSelezione)
        Me.Panel1.Name = "Panel1"
        '
        'pbSimboloRunner
        '
        Me.pbSimboloRunner.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.pbSimboloRunner, "pbSimboloRunner")
        Me.pbSimboloRunner.Name = "pbSimboloRunner"
        Me.pbSimboloRunner.TabStop = False
        '
        'lblValuta
        '
        resources.ApplyResources(Me.lblValuta, "lblValuta")
        Me.lblValuta.Name = "lblValuta"
        '
        'CtlUpDownStake1
        '
        Me.CtlUpDownStake1.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.CtlUpDownStake1, "CtlUpDownStake1")
        Me.CtlUpDownStake1.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.CtlUpDownStake1.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.CtlUpDownStake1.Name = "CtlUpDownStake1"
        Me.CtlUpDownStake1.Value = New Decimal(New Integer() {0, 0, 0, 131072})
        '
        'chkKeepStake
        '
        resources.ApplyResources(Me.chkKeepStake, "chkKeepStake")
        Me.chkKeepStake.Name = "chkKeepStake"
        Me.chkKeepStake.UseVisualStyleBackColor = True
        '
        'chkKeepOdd
        '
        resources.ApplyResources(Me.chkKeepOdd, "chkKeepOdd")
        Me.chkKeepOdd.Name = "chkKeepOdd"
        Me.chkKeepOdd.UseVisualStyleBackColor = True
        '
        'frmScommessaSP
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnAnnulla
        Me.ControlBox = False
        Me.Controls.Add(Me.chkKeepOdd)
        Me.Controls.Add(Me.chkKeepStake)
        Me.Controls.Add(Me.CtlUpDownStake1)
        Me.Controls.Add(Me.lblValuta)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblSP_Valore)
        Me.Controls.Add(Me.lblSV_Valore)
        Me.Controls.Add(Me.lblSP)
        Me.Controls.Add(Me.lblSV)
        Me.Controls.Add(Me.BtnAnnulla)
        Me.Controls.Add(Me.BtnInvia)
        Me.Controls.Add(Me.UDQuota1)
        Me.Controls.Add(Me.lblQuota)
        Me.Controls.Add(Me.lblStake)
        Me.Controls.Add(Me.chkSetOddLimit)
        Me.Controls.Add(Me.rbBanca)
        Me.Controls.Add(Me.rbPunta)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmScommessaSP"
        Me.Panel1.ResumeLayout(False)
        CType(Me.pbSimboloRunner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblSelezione As Label
    Friend WithEvents rbPunta As RadioButton
    Friend WithEvents rbBanca As RadioButton
    Friend WithEvents chkSetOddLimit As CheckBox
    Friend WithEvents lblStake As Label
    Friend WithEvents UDQuota1 As DomainUpDown
    Friend WithEvents lblQuota As Label
    Friend WithEvents BtnAnnulla As Button
    Friend WithEvents BtnInvia As Button
    Friend WithEvents lblSV As Label
    Friend WithEvents lblSP As Label
    Friend WithEvents lblSV_Valore As Label
    Friend WithEvents lblSP_Valore As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents pbSimboloRunner As PictureBox
    Friend WithEvents lblValuta As Label
    Friend WithEvents CtlUpDownStake1 As ctlUpDownStake
    Friend WithEvents chkKeepStake As CheckBox
    Friend WithEvents chkKeepOdd As CheckBox
End Class
