<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmTSMarkers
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
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTSMarkers))
        BtnAnnulla = New Button()
        BtnOk = New Button()
        ListView1 = New ListView()
        ColumnHeader1 = New ColumnHeader()
        ColumnHeader2 = New ColumnHeader()
        ColumnHeader3 = New ColumnHeader()
        DUD_Quota = New DomainUpDown()
        Label1 = New Label()
        ColorDialog1 = New ColorDialog()
        BtnColore = New Button()
        BtnAdd = New Button()
        BtnDelete = New Button()
        BtnDeleteAll = New Button()
        GroupBox1 = New GroupBox()
        rbTipoMKTQuesto = New RadioButton()
        rbTipoMKTQualsiasi = New RadioButton()
        GroupBox1.SuspendLayout()
        SuspendLayout()
        ' 
        ' BtnAnnulla
        ' 
        resources.ApplyResources(BtnAnnulla, "BtnAnnulla")
        BtnAnnulla.Name = "BtnAnnulla"
        BtnAnnulla.UseVisualStyleBackColor = True
        ' 
        ' BtnOk
        ' 
        resources.ApplyResources(BtnOk, "BtnOk")
        BtnOk.Name = "BtnOk"
        BtnOk.UseVisualStyleBackColor = True
        ' 
        ' ListView1
        ' 
        resources.ApplyResources(ListView1, "ListView1")
        ListView1.Columns.AddRange(New ColumnHeader() {ColumnHeader1, ColumnHeader2, ColumnHeader3})
        ListView1.FullRowSelect = True
        ListView1.GridLines = True
        ListView1.HeaderStyle = ColumnHeaderStyle.None
        ListView1.MultiSelect = False
        ListView1.Name = "ListView1"
        ListView1.UseCompatibleStateImageBehavior = False
        ListView1.View = View.Details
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
        ' DUD_Quota
        ' 
        resources.ApplyResources(DUD_Quota, "DUD_Quota")
        DUD_Quota.Name = "DUD_Quota"
        ' 
        ' Label1
        ' 
        resources.ApplyResources(Label1, "Label1")
        Label1.Name = "Label1"
        ' 
        ' BtnColore
        ' 
        resources.ApplyResources(BtnColore, "BtnColore")
        BtnColore.Name = "BtnColore"
        BtnColore.UseVisualStyleBackColor = True
        ' 
        ' BtnAdd
        ' 
        resources.ApplyResources(BtnAdd, "BtnAdd")
        BtnAdd.Name = "BtnAdd"
        BtnAdd.UseVisualStyleBackColor = True
        ' 
        ' BtnDelete
        ' 
        resources.ApplyResources(BtnDelete, "BtnDelete")
        BtnDelete.Name = "BtnDelete"
        BtnDelete.UseVisualStyleBackColor = True
        ' 
        ' BtnDeleteAll
        ' 
        resources.ApplyResources(BtnDeleteAll, "BtnDeleteAll")
        BtnDeleteAll.Name = "BtnDeleteAll"
        BtnDeleteAll.UseVisualStyleBackColor = True
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(rbTipoMKTQuesto)
        GroupBox1.Controls.Add(rbTipoMKTQualsiasi)
        resources.ApplyResources(GroupBox1, "GroupBox1")
        GroupBox1.Name = "GroupBox1"
        GroupBox1.TabStop = False
        ' 
        ' rbTipoMKTQuesto
        ' 
        resources.ApplyResources(rbTipoMKTQuesto, "rbTipoMKTQuesto")
        rbTipoMKTQuesto.Name = "rbTipoMKTQuesto"
        rbTipoMKTQuesto.UseVisualStyleBackColor = True
        ' 
        ' rbTipoMKTQualsiasi
        ' 
        resources.ApplyResources(rbTipoMKTQualsiasi, "rbTipoMKTQualsiasi")
        rbTipoMKTQualsiasi.Checked = True
        rbTipoMKTQualsiasi.Name = "rbTipoMKTQualsiasi"
        rbTipoMKTQualsiasi.TabStop = True
        rbTipoMKTQualsiasi.UseVisualStyleBackColor = True
        ' 
        ' frmTSMarkers
        ' 
        resources.ApplyResources(Me, "$this")
        AutoScaleMode = AutoScaleMode.Font
        CancelButton = BtnAnnulla
        ControlBox = False
        Controls.Add(GroupBox1)
        Controls.Add(BtnDeleteAll)
        Controls.Add(BtnDelete)
        Controls.Add(BtnAdd)
        Controls.Add(BtnColore)
        Controls.Add(Label1)
        Controls.Add(DUD_Quota)
        Controls.Add(ListView1)
        Controls.Add(BtnAnnulla)
        Controls.Add(BtnOk)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Name = "frmTSMarkers"
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents BtnAnnulla As Button
    Friend WithEvents BtnOk As Button
    Friend WithEvents ListView1 As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents DUD_Quota As DomainUpDown
    Friend WithEvents Label1 As Label
    Friend WithEvents ColorDialog1 As ColorDialog
    Friend WithEvents BtnColore As Button
    Friend WithEvents BtnAdd As Button
    Friend WithEvents BtnDelete As Button
    Friend WithEvents BtnDeleteAll As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents rbTipoMKTQuesto As RadioButton
    Friend WithEvents rbTipoMKTQualsiasi As RadioButton
    Friend WithEvents ColumnHeader3 As ColumnHeader
End Class
