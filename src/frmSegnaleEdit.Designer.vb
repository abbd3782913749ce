<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSegnaleEdit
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSegnaleEdit))
        Me.BtnAnnulla = New System.Windows.Forms.Button()
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.MarketId = New System.Windows.Forms.Label()
        Me.txtMarketId = New System.Windows.Forms.TextBox()
        Me.txtMarketName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmbSelezione = New System.Windows.Forms.ComboBox()
        Me.txtSelectionId = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtSelectionName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.gbLato = New System.Windows.Forms.GroupBox()
        Me.rbBanca = New System.Windows.Forms.RadioButton()
        Me.rbPunta = New System.Windows.Forms.RadioButton()
        Me.txtEventName = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtEventId = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.NUD_Handicap = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtMarketType = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblStartTime = New System.Windows.Forms.Label()
        Me.txtProvider = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.UDPrice = New System.Windows.Forms.DomainUpDown()
        Me.chkPrice = New System.Windows.Forms.CheckBox()
        Me.chkMinPrice = New System.Windows.Forms.CheckBox()
        Me.UDMinPrice = New System.Windows.Forms.DomainUpDown()
        Me.chkMaxPrice = New System.Windows.Forms.CheckBox()
        Me.UDMaxPrice = New System.Windows.Forms.DomainUpDown()
        Me.gbStrategia = New System.Windows.Forms.GroupBox()
        Me.BtnReset = New System.Windows.Forms.Button()
        Me.txtDataOra = New System.Windows.Forms.TextBox()
        Me.txtStrategia = New System.Windows.Forms.TextBox()
        Me.txtBetId = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.CmbLingua = New System.Windows.Forms.ComboBox()
        Me.lbllingua = New System.Windows.Forms.Label()
        Me.CmbRiconosc = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.NUD_Points = New System.Windows.Forms.NumericUpDown()
        Me.chkPoints = New System.Windows.Forms.CheckBox()
        Me.gbLato.SuspendLayout()
        CType(Me.NUD_Handicap, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbStrategia.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.NUD_Points, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'MarketId
        '
        resources.ApplyResources(Me.MarketId, "MarketId")
        Me.MarketId.Name = "MarketId"
        '
        'txtMarketId
        '
        resources.ApplyResources(Me.txtMarketId, "txtMarketId")
        Me.txtMarketId.Name = "txtMarketId"
        '
        'txtMarketName
        '
        resources.ApplyResources(Me.txtMarketName, "txtMarketName")
        Me.txtMarketName.Name = "txtMarketName"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'CmbSelezione
        '
        resources.ApplyResources(Me.CmbSelezione, "CmbSelezione")
        Me.CmbSelezione.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbSelezione.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSelezione.FormattingEnabled = True
        Me.CmbSelezione.Name = "CmbSelezione"
        '
        'txtSelectionId
        '
        resources.ApplyResources(Me.txtSelectionId, "txtSelectionId")
        Me.txtSelectionId.Name = "txtSelectionId"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'txtSelectionName
        '
        resources.ApplyResources(Me.txtSelectionName, "txtSelectionName")
        Me.txtSelectionName.Name = "txtSelectionName"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'gbLato
        '
        resources.ApplyResources(Me.gbLato, "gbLato")
        Me.gbLato.Controls.Add(Me.rbBanca)
        Me.gbLato.Controls.Add(Me.rbPunta)
        Me.gbLato.Name = "gbLato"
        Me.gbLato.TabStop = False
        '
        'rbBanca
        '
        resources.ApplyResources(Me.rbBanca, "rbBanca")
        Me.rbBanca.Name = "rbBanca"
        Me.rbBanca.UseVisualStyleBackColor = True
        '
        'rbPunta
        '
        resources.ApplyResources(Me.rbPunta, "rbPunta")
        Me.rbPunta.Checked = True
        Me.rbPunta.Name = "rbPunta"
        Me.rbPunta.TabStop = True
        Me.rbPunta.UseVisualStyleBackColor = True
        '
        'txtEventName
        '
        resources.ApplyResources(Me.txtEventName, "txtEventName")
        Me.txtEventName.Name = "txtEventName"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'txtEventId
        '
        resources.ApplyResources(Me.txtEventId, "txtEventId")
        Me.txtEventId.Name = "txtEventId"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'NUD_Handicap
        '
        resources.ApplyResources(Me.NUD_Handicap, "NUD_Handicap")
        Me.NUD_Handicap.DecimalPlaces = 2
        Me.NUD_Handicap.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NUD_Handicap.Minimum = New Decimal(New Integer() {1000, 0, 0, -2147483648})
        Me.NUD_Handicap.Name = "NUD_Handicap"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'txtMarketType
        '
        resources.ApplyResources(Me.txtMarketType, "txtMarketType")
        Me.txtMarketType.Name = "txtMarketType"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'lblStartTime
        '
        resources.ApplyResources(Me.lblStartTime, "lblStartTime")
        Me.lblStartTime.Name = "lblStartTime"
        '
        'txtProvider
        '
        resources.ApplyResources(Me.txtProvider, "txtProvider")
        Me.txtProvider.Name = "txtProvider"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'UDPrice
        '
        resources.ApplyResources(Me.UDPrice, "UDPrice")
        Me.UDPrice.Name = "UDPrice"
        '
        'chkPrice
        '
        resources.ApplyResources(Me.chkPrice, "chkPrice")
        Me.chkPrice.Name = "chkPrice"
        Me.chkPrice.UseVisualStyleBackColor = True
        '
        'chkMinPrice
        '
        resources.ApplyResources(Me.chkMinPrice, "chkMinPrice")
        Me.chkMinPrice.Name = "chkMinPrice"
        Me.chkMinPrice.UseVisualStyleBackColor = True
        '
        'UDMinPrice
        '
        resources.ApplyResources(Me.UDMinPrice, "UDMinPrice")
        Me.UDMinPrice.Name = "UDMinPrice"
        '
        'chkMaxPrice
        '
        resources.ApplyResources(Me.chkMaxPrice, "chkMaxPrice")
        Me.chkMaxPrice.Name = "chkMaxPrice"
        Me.chkMaxPrice.UseVisualStyleBackColor = True
        '
        'UDMaxPrice
        '
        resources.ApplyResources(Me.UDMaxPrice, "UDMaxPrice")
        Me.UDMaxPrice.Name = "UDMaxPrice"
        '
        'gbStrategia
        '
        resources.ApplyResources(Me.gbStrategia, "gbStrategia")
        Me.gbStrategia.Controls.Add(Me.BtnReset)
        Me.gbStrategia.Controls.Add(Me.txtDataOra)
        Me.gbStrategia.Controls.Add(Me.txtStrategia)
        Me.gbStrategia.Controls.Add(Me.txtBetId)
        Me.gbStrategia.Controls.Add(Me.Label12)
        Me.gbStrategia.Controls.Add(Me.Label11)
        Me.gbStrategia.Controls.Add(Me.Label10)
        Me.gbStrategia.Name = "gbStrategia"
        Me.gbStrategia.TabStop = False
        '
        'BtnReset
        '
        resources.ApplyResources(Me.BtnReset, "BtnReset")
        Me.BtnReset.Name = "BtnReset"
        Me.BtnReset.UseVisualStyleBackColor = True
        '
        'txtDataOra
        '
        resources.ApplyResources(Me.txtDataOra, "txtDataOra")
        Me.txtDataOra.Name = "txtDataOra"
        Me.txtDataOra.ReadOnly = True
        '
        'txtStrategia
        '
        resources.ApplyResources(Me.txtStrategia, "txtStrategia")
        Me.txtStrategia.Name = "txtStrategia"
        Me.txtStrategia.ReadOnly = True
        '
        'txtBetId
        '
        resources.ApplyResources(Me.txtBetId, "txtBetId")
        Me.txtBetId.Name = "txtBetId"
        Me.txtBetId.ReadOnly = True
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'CmbLingua
        '
        resources.ApplyResources(Me.CmbLingua, "CmbLingua")
        Me.CmbLingua.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbLingua.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbLingua.FormattingEnabled = True
        Me.CmbLingua.Items.AddRange(New Object() {resources.GetString("CmbLingua.Items"), resources.GetString("CmbLingua.Items1"), resources.GetString("CmbLingua.Items2")})
        Me.CmbLingua.Name = "CmbLingua"
        '
        'lbllingua
        '
        resources.ApplyResources(Me.lbllingua, "lbllingua")
        Me.lbllingua.Name = "lbllingua"
        '
        'CmbRiconosc
        '
        resources.ApplyResources(Me.CmbRiconosc, "CmbRiconosc")
        Me.CmbRiconosc.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbRiconosc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbRiconosc.FormattingEnabled = True
        Me.CmbRiconosc.Items.AddRange(New Object() {resources.GetString("CmbRiconosc.Items"), resources.GetString("CmbRiconosc.Items1")})
        Me.CmbRiconosc.Name = "CmbRiconosc"
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.CmbRiconosc)
        Me.GroupBox1.Controls.Add(Me.lbllingua)
        Me.GroupBox1.Controls.Add(Me.CmbLingua)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'NUD_Points
        '
        resources.ApplyResources(Me.NUD_Points, "NUD_Points")
        Me.NUD_Points.DecimalPlaces = 2
        Me.NUD_Points.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.NUD_Points.Name = "NUD_Points"
        '
        'chkPoints
        '
        resources.ApplyResources(Me.chkPoints, "chkPoints")
        Me.chkPoints.Name = "chkPoints"
        Me.chkPoints.UseVisualStyleBackColor = True
        '
        'frmSegnaleEdit
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.chkPoints)
        Me.Controls.Add(Me.NUD_Points)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.gbStrategia)
        Me.Controls.Add(Me.chkMaxPrice)
        Me.Controls.Add(Me.UDMaxPrice)
        Me.Controls.Add(Me.chkMinPrice)
        Me.Controls.Add(Me.UDMinPrice)
        Me.Controls.Add(Me.chkPrice)
        Me.Controls.Add(Me.UDPrice)
        Me.Controls.Add(Me.txtProvider)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.lblStartTime)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtMarketType)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.NUD_Handicap)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtEventName)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtEventId)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.gbLato)
        Me.Controls.Add(Me.txtSelectionName)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtSelectionId)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CmbSelezione)
        Me.Controls.Add(Me.txtMarketName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtMarketId)
        Me.Controls.Add(Me.MarketId)
        Me.Controls.Add(Me.BtnAnnulla)
        Me.Controls.Add(Me.BtnOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmSegnaleEdit"
        Me.gbLato.ResumeLayout(False)
        Me.gbLato.PerformLayout()
        CType(Me.NUD_Handicap, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbStrategia.ResumeLayout(False)
        Me.gbStrategia.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.NUD_Points, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BtnAnnulla As Button
    Friend WithEvents BtnOk As Button
    Friend WithEvents MarketId As Label
    Friend WithEvents txtMarketId As TextBox
    Friend WithEvents txtMarketName As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents CmbSelezione As ComboBox
    Friend WithEvents txtSelectionId As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtSelectionName As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents gbLato As GroupBox
    Friend WithEvents rbPunta As RadioButton
    Friend WithEvents rbBanca As RadioButton
    Friend WithEvents txtEventName As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtEventId As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents NUD_Handicap As NumericUpDown
    Friend WithEvents Label7 As Label
    Friend WithEvents txtMarketType As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents lblStartTime As Label
    Friend WithEvents txtProvider As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents UDPrice As DomainUpDown
    Friend WithEvents chkPrice As CheckBox
    Friend WithEvents chkMinPrice As CheckBox
    Friend WithEvents UDMinPrice As DomainUpDown
    Friend WithEvents chkMaxPrice As CheckBox
    Friend WithEvents UDMaxPrice As DomainUpDown
    Friend WithEvents gbStrategia As GroupBox
    Friend WithEvents txtBetId As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents txtDataOra As TextBox
    Friend WithEvents txtStrategia As TextBox
    Friend WithEvents BtnReset As Button
    Friend WithEvents CmbLingua As ComboBox
    Friend WithEvents lbllingua As Label
    Friend WithEvents CmbRiconosc As ComboBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents NUD_Points As NumericUpDown
    Friend WithEvents chkPoints As CheckBox
End Class
