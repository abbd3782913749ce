<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCashOUTTot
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCashOUTTot))
		Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Me.BtnOk = New System.Windows.Forms.Button()
		Me.BtnAnnulla = New System.Windows.Forms.Button()
		Me.DataGridView1 = New System.Windows.Forms.DataGridView()
		Me.UD_Quota = New System.Windows.Forms.DomainUpDown()
		Me.chkCancellaScomm = New System.Windows.Forms.CheckBox()
		Me.lblNomeEvento = New System.Windows.Forms.Label()
		Me.BtnSelTu = New System.Windows.Forms.Button()
		Me.BtnSelNe = New System.Windows.Forms.Button()
		Me.CmbTipoQuotaLive = New System.Windows.Forms.ComboBox()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.lbltime = New System.Windows.Forms.Label()
		Me.chkConsentiAltraSel = New System.Windows.Forms.CheckBox()
		CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'BtnOk
		'
		resources.ApplyResources(Me.BtnOk, "BtnOk")
		Me.BtnOk.Name = "BtnOk"
		Me.BtnOk.UseVisualStyleBackColor = True
		'
		'BtnAnnulla
		'
		resources.ApplyResources(Me.BtnAnnulla, "BtnAnnulla")
		Me.BtnAnnulla.Name = "BtnAnnulla"
		Me.BtnAnnulla.UseVisualStyleBackColor = True
		'
		'DataGridView1
		'
		resources.ApplyResources(Me.DataGridView1, "DataGridView1")
		Me.DataGridView1.AllowUserToResizeColumns = False
		Me.DataGridView1.AllowUserToResizeRows = False
		Me.DataGridView1.BackgroundColor = System.Drawing.Color.Gainsboro
		Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		DataGridViewCellStyle1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
		DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
		DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
		Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.DataGridView1.Name = "DataGridView1"
		'
		'UD_Quota
		'
		resources.ApplyResources(Me.UD_Quota, "UD_Quota")
		Me.UD_Quota.Name = "UD_Quota"
		'
		'chkCancellaScomm
		'
		resources.ApplyResources(Me.chkCancellaScomm, "chkCancellaScomm")
		Me.chkCancellaScomm.Checked = True
		Me.chkCancellaScomm.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkCancellaScomm.Name = "chkCancellaScomm"
		Me.chkCancellaScomm.UseVisualStyleBackColor = True
		'
		'lblNomeEvento
		'
		resources.ApplyResources(Me.lblNomeEvento, "lblNomeEvento")
		Me.lblNomeEvento.BackColor = System.Drawing.Color.WhiteSmoke
		Me.lblNomeEvento.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblNomeEvento.Name = "lblNomeEvento"
		'
		'BtnSelTu
		'
		resources.ApplyResources(Me.BtnSelTu, "BtnSelTu")
		Me.BtnSelTu.Name = "BtnSelTu"
		Me.BtnSelTu.UseVisualStyleBackColor = True
		'
		'BtnSelNe
		'
		resources.ApplyResources(Me.BtnSelNe, "BtnSelNe")
		Me.BtnSelNe.Name = "BtnSelNe"
		Me.BtnSelNe.UseVisualStyleBackColor = True
		'
		'CmbTipoQuotaLive
		'
		resources.ApplyResources(Me.CmbTipoQuotaLive, "CmbTipoQuotaLive")
		Me.CmbTipoQuotaLive.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
		Me.CmbTipoQuotaLive.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CmbTipoQuotaLive.FormattingEnabled = True
		Me.CmbTipoQuotaLive.Name = "CmbTipoQuotaLive"
		'
		'Label1
		'
		resources.ApplyResources(Me.Label1, "Label1")
		Me.Label1.Name = "Label1"
		'
		'lbltime
		'
		resources.ApplyResources(Me.lbltime, "lbltime")
		Me.lbltime.BackColor = System.Drawing.Color.WhiteSmoke
		Me.lbltime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lbltime.Name = "lbltime"
		'
		'chkConsentiAltraSel
		'
		resources.ApplyResources(Me.chkConsentiAltraSel, "chkConsentiAltraSel")
		Me.chkConsentiAltraSel.Name = "chkConsentiAltraSel"
		Me.chkConsentiAltraSel.UseVisualStyleBackColor = True
		'
		'frmCashOUTTot
		'
		resources.ApplyResources(Me, "$this")
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.CancelButton = Me.BtnAnnulla
		Me.ControlBox = False
		Me.Controls.Add(Me.chkConsentiAltraSel)
		Me.Controls.Add(Me.lbltime)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.CmbTipoQuotaLive)
		Me.Controls.Add(Me.BtnSelNe)
		Me.Controls.Add(Me.BtnSelTu)
		Me.Controls.Add(Me.lblNomeEvento)
		Me.Controls.Add(Me.chkCancellaScomm)
		Me.Controls.Add(Me.UD_Quota)
		Me.Controls.Add(Me.DataGridView1)
		Me.Controls.Add(Me.BtnAnnulla)
		Me.Controls.Add(Me.BtnOk)
		Me.Name = "frmCashOUTTot"
		CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents BtnOk As Button
	Friend WithEvents BtnAnnulla As Button
	Friend WithEvents DataGridView1 As DataGridView
	Friend WithEvents UD_Quota As DomainUpDown
	Friend WithEvents chkCancellaScomm As CheckBox
	Friend WithEvents lblNomeEvento As Label
	Friend WithEvents BtnSelTu As Button
	Friend WithEvents BtnSelNe As Button
	Friend WithEvents CmbTipoQuotaLive As ComboBox
	Friend WithEvents Label1 As Label
	Friend WithEvents lbltime As Label
	Friend WithEvents chkConsentiAltraSel As CheckBox
End Class
