<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSegnaliFonteEdit
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSegnaliFonteEdit))
        Me.chkAggAuto = New System.Windows.Forms.CheckBox()
        Me.txtNomeServizio = New System.Windows.Forms.TextBox()
        Me.lblNomeServizio = New System.Windows.Forms.Label()
        Me.rbUrl = New System.Windows.Forms.RadioButton()
        Me.rbNomeFile = New System.Windows.Forms.RadioButton()
        Me.txtURL = New System.Windows.Forms.TextBox()
        Me.txtNomeFile = New System.Windows.Forms.TextBox()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.BtnAnnulla = New System.Windows.Forms.Button()
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.BtnSelFile = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.chkEscludiNonValidati = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CmbRiconosc = New System.Windows.Forms.ComboBox()
        Me.lbllingua = New System.Windows.Forms.Label()
        Me.CmbLingua = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'chkAggAuto
        '
        resources.ApplyResources(Me.chkAggAuto, "chkAggAuto")
        Me.chkAggAuto.Name = "chkAggAuto"
        Me.chkAggAuto.UseVisualStyleBackColor = True
        '
        'txtNomeServizio
        '
        resources.ApplyResources(Me.txtNomeServizio, "txtNomeServizio")
        Me.txtNomeServizio.Name = "txtNomeServizio"
        '
        'lblNomeServizio
        '
        resources.ApplyResources(Me.lblNomeServizio, "lblNomeServizio")
        Me.lblNomeServizio.Name = "lblNomeServizio"
        '
        'rbUrl
        '
        resources.ApplyResources(Me.rbUrl, "rbUrl")
        Me.rbUrl.Checked = True
        Me.rbUrl.Name = "rbUrl"
        Me.rbUrl.TabStop = True
        Me.rbUrl.UseVisualStyleBackColor = True
        '
        'rbNomeFile
        '
        resources.ApplyResources(Me.rbNomeFile, "rbNomeFile")
        Me.rbNomeFile.Name = "rbNomeFile"
        Me.rbNomeFile.UseVisualStyleBackColor = True
        '
        'txtURL
        '
        resources.ApplyResources(Me.txtURL, "txtURL")
        Me.txtURL.Name = "txtURL"
        '
        'txtNomeFile
        '
        resources.ApplyResources(Me.txtNomeFile, "txtNomeFile")
        Me.txtNomeFile.Name = "txtNomeFile"
        '
        'DateTimePicker1
        '
        resources.ApplyResources(Me.DateTimePicker1, "DateTimePicker1")
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.ShowUpDown = True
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
        'BtnSelFile
        '
        resources.ApplyResources(Me.BtnSelFile, "BtnSelFile")
        Me.BtnSelFile.Name = "BtnSelFile"
        Me.BtnSelFile.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'chkEscludiNonValidati
        '
        resources.ApplyResources(Me.chkEscludiNonValidati, "chkEscludiNonValidati")
        Me.chkEscludiNonValidati.Name = "chkEscludiNonValidati"
        Me.chkEscludiNonValidati.UseVisualStyleBackColor = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'CmbRiconosc
        '
        Me.CmbRiconosc.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbRiconosc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbRiconosc.FormattingEnabled = True
        Me.CmbRiconosc.Items.AddRange(New Object() {resources.GetString("CmbRiconosc.Items"), resources.GetString("CmbRiconosc.Items1")})
        resources.ApplyResources(Me.CmbRiconosc, "CmbRiconosc")
        Me.CmbRiconosc.Name = "CmbRiconosc"
        '
        'lbllingua
        '
        resources.ApplyResources(Me.lbllingua, "lbllingua")
        Me.lbllingua.Name = "lbllingua"
        '
        'CmbLingua
        '
        Me.CmbLingua.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbLingua.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbLingua.FormattingEnabled = True
        Me.CmbLingua.Items.AddRange(New Object() {resources.GetString("CmbLingua.Items"), resources.GetString("CmbLingua.Items1"), resources.GetString("CmbLingua.Items2")})
        resources.ApplyResources(Me.CmbLingua, "CmbLingua")
        Me.CmbLingua.Name = "CmbLingua"
        '
        'frmSegnaliFonteEdit
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.CmbLingua)
        Me.Controls.Add(Me.lbllingua)
        Me.Controls.Add(Me.CmbRiconosc)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.chkEscludiNonValidati)
        Me.Controls.Add(Me.BtnSelFile)
        Me.Controls.Add(Me.BtnAnnulla)
        Me.Controls.Add(Me.BtnOk)
        Me.Controls.Add(Me.DateTimePicker1)
        Me.Controls.Add(Me.txtNomeFile)
        Me.Controls.Add(Me.txtURL)
        Me.Controls.Add(Me.rbNomeFile)
        Me.Controls.Add(Me.rbUrl)
        Me.Controls.Add(Me.lblNomeServizio)
        Me.Controls.Add(Me.txtNomeServizio)
        Me.Controls.Add(Me.chkAggAuto)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmSegnaliFonteEdit"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkAggAuto As CheckBox
    Friend WithEvents txtNomeServizio As TextBox
    Friend WithEvents lblNomeServizio As Label
    Friend WithEvents rbUrl As RadioButton
    Friend WithEvents rbNomeFile As RadioButton
    Friend WithEvents txtURL As TextBox
    Friend WithEvents txtNomeFile As TextBox
    Friend WithEvents DateTimePicker1 As DateTimePicker
    Friend WithEvents BtnAnnulla As Button
    Friend WithEvents BtnOk As Button
    Friend WithEvents BtnSelFile As Button
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents chkEscludiNonValidati As CheckBox
    Friend WithEvents Label2 As Label
    Friend WithEvents CmbRiconosc As ComboBox
    Friend WithEvents lbllingua As Label
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents CmbLingua As ComboBox
End Class
