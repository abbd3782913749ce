<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelColonne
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelColonne))
        Me.BtnAnnulla = New System.Windows.Forms.Button()
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.lvColonneDisponibili = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvColonneVisualizzate = New System.Windows.Forms.ListView()
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.btnUp = New System.Windows.Forms.Button()
        Me.BtnDown = New System.Windows.Forms.Button()
        Me.BtnRemTutte = New System.Windows.Forms.Button()
        Me.btnAddTutte = New System.Windows.Forms.Button()
        Me.BtnDefault = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.BtnInserisciFormula = New System.Windows.Forms.Button()
        Me.BtnEditFormula = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtTitolo3 = New System.Windows.Forms.TextBox()
        Me.txtTitolo2 = New System.Windows.Forms.TextBox()
        Me.txtTitolo1 = New System.Windows.Forms.TextBox()
        Me.BtnCancellaFormula = New System.Windows.Forms.Button()
        Me.lvFormule = New System.Windows.Forms.ListView()
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.CmbCFGSalvate = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BtnNewCFG = New System.Windows.Forms.Button()
        Me.BtnDelete = New System.Windows.Forms.Button()
        Me.BtnRename = New System.Windows.Forms.Button()
        Me.BtnApplica = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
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
        'lvColonneDisponibili
        '
        Me.lvColonneDisponibili.AllowDrop = True
        resources.ApplyResources(Me.lvColonneDisponibili, "lvColonneDisponibili")
        Me.lvColonneDisponibili.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lvColonneDisponibili.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader6})
        Me.lvColonneDisponibili.FullRowSelect = True
        Me.lvColonneDisponibili.GridLines = True
        Me.lvColonneDisponibili.MultiSelect = False
        Me.lvColonneDisponibili.Name = "lvColonneDisponibili"
        Me.lvColonneDisponibili.OwnerDraw = True
        Me.lvColonneDisponibili.UseCompatibleStateImageBehavior = False
        Me.lvColonneDisponibili.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        resources.ApplyResources(Me.ColumnHeader1, "ColumnHeader1")
        '
        'ColumnHeader6
        '
        resources.ApplyResources(Me.ColumnHeader6, "ColumnHeader6")
        '
        'lvColonneVisualizzate
        '
        Me.lvColonneVisualizzate.AllowDrop = True
        resources.ApplyResources(Me.lvColonneVisualizzate, "lvColonneVisualizzate")
        Me.lvColonneVisualizzate.BackColor = System.Drawing.Color.White
        Me.lvColonneVisualizzate.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2, Me.ColumnHeader7})
        Me.lvColonneVisualizzate.FullRowSelect = True
        Me.lvColonneVisualizzate.GridLines = True
        Me.lvColonneVisualizzate.MultiSelect = False
        Me.lvColonneVisualizzate.Name = "lvColonneVisualizzate"
        Me.lvColonneVisualizzate.OwnerDraw = True
        Me.lvColonneVisualizzate.UseCompatibleStateImageBehavior = False
        Me.lvColonneVisualizzate.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader2
        '
        resources.ApplyResources(Me.ColumnHeader2, "ColumnHeader2")
        '
        'ColumnHeader7
        '
        resources.ApplyResources(Me.ColumnHeader7, "ColumnHeader7")
        '
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnRemove
        '
        resources.ApplyResources(Me.btnRemove, "btnRemove")
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'btnUp
        '
        resources.ApplyResources(Me.btnUp, "btnUp")
        Me.btnUp.Name = "btnUp"
        Me.btnUp.UseVisualStyleBackColor = True
        '
        'BtnDown
        '
        resources.ApplyResources(Me.BtnDown, "BtnDown")
        Me.BtnDown.Name = "BtnDown"
        Me.BtnDown.UseVisualStyleBackColor = True
        '
        'BtnRemTutte
        '
        resources.ApplyResources(Me.BtnRemTutte, "BtnRemTutte")
        Me.BtnRemTutte.Name = "BtnRemTutte"
        Me.BtnRemTutte.UseVisualStyleBackColor = True
        '
        'btnAddTutte
        '
        resources.ApplyResources(Me.btnAddTutte, "btnAddTutte")
        Me.btnAddTutte.Name = "btnAddTutte"
        Me.btnAddTutte.UseVisualStyleBackColor = True
        '
        'BtnDefault
        '
        resources.ApplyResources(Me.BtnDefault, "BtnDefault")
        Me.BtnDefault.Name = "BtnDefault"
        Me.BtnDefault.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.TabControl1.ImageList = Me.ImageList1
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lvColonneDisponibili)
        Me.TabPage1.Controls.Add(Me.lvColonneVisualizzate)
        Me.TabPage1.Controls.Add(Me.BtnDown)
        Me.TabPage1.Controls.Add(Me.btnUp)
        Me.TabPage1.Controls.Add(Me.btnAddTutte)
        Me.TabPage1.Controls.Add(Me.btnRemove)
        Me.TabPage1.Controls.Add(Me.BtnRemTutte)
        Me.TabPage1.Controls.Add(Me.btnAdd)
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.BtnInserisciFormula)
        Me.TabPage2.Controls.Add(Me.BtnEditFormula)
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Controls.Add(Me.BtnCancellaFormula)
        Me.TabPage2.Controls.Add(Me.lvFormule)
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'BtnInserisciFormula
        '
        resources.ApplyResources(Me.BtnInserisciFormula, "BtnInserisciFormula")
        Me.BtnInserisciFormula.Name = "BtnInserisciFormula"
        Me.BtnInserisciFormula.UseVisualStyleBackColor = True
        '
        'BtnEditFormula
        '
        resources.ApplyResources(Me.BtnEditFormula, "BtnEditFormula")
        Me.BtnEditFormula.Name = "BtnEditFormula"
        Me.BtnEditFormula.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txtTitolo3)
        Me.GroupBox2.Controls.Add(Me.txtTitolo2)
        Me.GroupBox2.Controls.Add(Me.txtTitolo1)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'txtTitolo3
        '
        resources.ApplyResources(Me.txtTitolo3, "txtTitolo3")
        Me.txtTitolo3.Name = "txtTitolo3"
        '
        'txtTitolo2
        '
        resources.ApplyResources(Me.txtTitolo2, "txtTitolo2")
        Me.txtTitolo2.Name = "txtTitolo2"
        '
        'txtTitolo1
        '
        resources.ApplyResources(Me.txtTitolo1, "txtTitolo1")
        Me.txtTitolo1.Name = "txtTitolo1"
        '
        'BtnCancellaFormula
        '
        resources.ApplyResources(Me.BtnCancellaFormula, "BtnCancellaFormula")
        Me.BtnCancellaFormula.Name = "BtnCancellaFormula"
        Me.BtnCancellaFormula.UseVisualStyleBackColor = True
        '
        'lvFormule
        '
        resources.ApplyResources(Me.lvFormule, "lvFormule")
        Me.lvFormule.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5})
        Me.lvFormule.FullRowSelect = True
        Me.lvFormule.GridLines = True
        Me.lvFormule.Name = "lvFormule"
        Me.lvFormule.OwnerDraw = True
        Me.lvFormule.UseCompatibleStateImageBehavior = False
        Me.lvFormule.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader3
        '
        resources.ApplyResources(Me.ColumnHeader3, "ColumnHeader3")
        '
        'ColumnHeader4
        '
        resources.ApplyResources(Me.ColumnHeader4, "ColumnHeader4")
        '
        'ColumnHeader5
        '
        resources.ApplyResources(Me.ColumnHeader5, "ColumnHeader5")
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "table_selection_column.png")
        Me.ImageList1.Images.SetKeyName(1, "16formula.png")
        '
        'CmbCFGSalvate
        '
        resources.ApplyResources(Me.CmbCFGSalvate, "CmbCFGSalvate")
        Me.CmbCFGSalvate.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbCFGSalvate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCFGSalvate.FormattingEnabled = True
        Me.CmbCFGSalvate.Name = "CmbCFGSalvate"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'BtnNewCFG
        '
        resources.ApplyResources(Me.BtnNewCFG, "BtnNewCFG")
        Me.BtnNewCFG.Name = "BtnNewCFG"
        Me.ToolTip1.SetToolTip(Me.BtnNewCFG, resources.GetString("BtnNewCFG.ToolTip"))
        Me.BtnNewCFG.UseVisualStyleBackColor = True
        '
        'BtnDelete
        '
        resources.ApplyResources(Me.BtnDelete, "BtnDelete")
        Me.BtnDelete.Name = "BtnDelete"
        Me.ToolTip1.SetToolTip(Me.BtnDelete, resources.GetString("BtnDelete.ToolTip"))
        Me.BtnDelete.UseVisualStyleBackColor = True
        '
        'BtnRename
        '
        resources.ApplyResources(Me.BtnRename, "BtnRename")
        Me.BtnRename.Name = "BtnRename"
        Me.ToolTip1.SetToolTip(Me.BtnRename, resources.GetString("BtnRename.ToolTip"))
        Me.BtnRename.UseVisualStyleBackColor = True
        '
        'BtnApplica
        '
        resources.ApplyResources(Me.BtnApplica, "BtnApplica")
        Me.BtnApplica.Image = My.Resources.RisorseBT.up_icon
        Me.BtnApplica.Name = "BtnApplica"
        Me.ToolTip1.SetToolTip(Me.BtnApplica, resources.GetString("BtnApplica.ToolTip"))
        Me.BtnApplica.UseVisualStyleBackColor = True
        '
        'BtnSave
        '
        resources.ApplyResources(Me.BtnSave, "BtnSave")
        Me.BtnSave.Name = "BtnSave"
        Me.ToolTip1.SetToolTip(Me.BtnSave, resources.GetString("BtnSave.ToolTip"))
        Me.BtnSave.UseVisualStyleBackColor = True
        '
        'frmSelColonne
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.BtnSave)
        Me.Controls.Add(Me.BtnApplica)
        Me.Controls.Add(Me.BtnRename)
        Me.Controls.Add(Me.BtnDelete)
        Me.Controls.Add(Me.BtnNewCFG)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CmbCFGSalvate)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.BtnDefault)
        Me.Controls.Add(Me.BtnAnnulla)
        Me.Controls.Add(Me.BtnOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmSelColonne"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BtnAnnulla As Button
    Friend WithEvents BtnOk As Button
    Friend WithEvents lvColonneDisponibili As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents lvColonneVisualizzate As ListView
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents btnAdd As Button
    Friend WithEvents btnRemove As Button
    Friend WithEvents btnUp As Button
    Friend WithEvents BtnDown As Button
    Friend WithEvents BtnRemTutte As Button
    Friend WithEvents btnAddTutte As Button
    Friend WithEvents BtnDefault As Button
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents lvFormule As ListView
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents BtnInserisciFormula As Button
    Friend WithEvents BtnCancellaFormula As Button
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtTitolo3 As TextBox
    Friend WithEvents txtTitolo2 As TextBox
    Friend WithEvents txtTitolo1 As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents BtnEditFormula As Button
    Friend WithEvents ColumnHeader6 As ColumnHeader
    Friend WithEvents ColumnHeader7 As ColumnHeader
    Friend WithEvents CmbCFGSalvate As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents BtnNewCFG As Button
    Friend WithEvents BtnDelete As Button
    Friend WithEvents BtnRename As Button
    Friend WithEvents BtnApplica As Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents BtnSave As Button
End Class
