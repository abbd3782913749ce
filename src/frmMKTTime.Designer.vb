<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMKTTime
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
    'Non modificare nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMKTTime))
        Me.lbltime = New System.Windows.Forms.Label()
        Me.lblNomeMkt = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.lblnomeevento = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblDate = New System.Windows.Forms.Label()
        Me.lblingioco = New System.Windows.Forms.Label()
        Me.lblRaceRis = New System.Windows.Forms.Label()
        Me.lblmin = New System.Windows.Forms.Label()
        Me.lblmax = New System.Windows.Forms.Label()
        Me.lblincorso = New System.Windows.Forms.Label()
        Me.lblPercPunta = New System.Windows.Forms.Label()
        Me.lblPercBanca = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lbltime
        '
        resources.ApplyResources(Me.lbltime, "lbltime")
        Me.lbltime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbltime.Name = "lbltime"
        '
        'lblNomeMkt
        '
        resources.ApplyResources(Me.lblNomeMkt, "lblNomeMkt")
        Me.lblNomeMkt.Name = "lblNomeMkt"
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.Name = "Button1"
        Me.ToolTip1.SetToolTip(Me.Button1, resources.GetString("Button1.ToolTip"))
        Me.Button1.UseVisualStyleBackColor = True
        '
        'lblStatus
        '
        resources.ApplyResources(Me.lblStatus, "lblStatus")
        Me.lblStatus.Name = "lblStatus"
        '
        'lblnomeevento
        '
        resources.ApplyResources(Me.lblnomeevento, "lblnomeevento")
        Me.lblnomeevento.Name = "lblnomeevento"
        '
        'lblDate
        '
        resources.ApplyResources(Me.lblDate, "lblDate")
        Me.lblDate.Name = "lblDate"
        '
        'lblingioco
        '
        resources.ApplyResources(Me.lblingioco, "lblingioco")
        Me.lblingioco.Name = "lblingioco"
        '
        'lblRaceRis
        '
        resources.ApplyResources(Me.lblRaceRis, "lblRaceRis")
        Me.lblRaceRis.Name = "lblRaceRis"
        '
        'lblmin
        '
        resources.ApplyResources(Me.lblmin, "lblmin")
        Me.lblmin.Name = "lblmin"
        '
        'lblmax
        '
        resources.ApplyResources(Me.lblmax, "lblmax")
        Me.lblmax.Name = "lblmax"
        '
        'lblincorso
        '
        resources.ApplyResources(Me.lblincorso, "lblincorso")
        Me.lblincorso.Name = "lblincorso"
        '
        'lblPercPunta
        '
        resources.ApplyResources(Me.lblPercPunta, "lblPercPunta")
        Me.lblPercPunta.Name = "lblPercPunta"
        '
        'lblPercBanca
        '
        resources.ApplyResources(Me.lblPercBanca, "lblPercBanca")
        Me.lblPercBanca.Name = "lblPercBanca"
        '
        'frmMKTTime
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblPercBanca)
        Me.Controls.Add(Me.lblPercPunta)
        Me.Controls.Add(Me.lblmax)
        Me.Controls.Add(Me.lblmin)
        Me.Controls.Add(Me.lblRaceRis)
        Me.Controls.Add(Me.lblingioco)
        Me.Controls.Add(Me.lblDate)
        Me.Controls.Add(Me.lblnomeevento)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.lblNomeMkt)
        Me.Controls.Add(Me.lbltime)
        Me.Controls.Add(Me.lblincorso)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmMKTTime"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lbltime As Label
    Friend WithEvents lblNomeMkt As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents lblStatus As Label
    Friend WithEvents lblnomeevento As Label

    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents lblDate As Label
    Friend WithEvents lblingioco As Label
    Friend WithEvents lblRaceRis As Label
    Friend WithEvents lblmin As Label
    Friend WithEvents lblmax As Label
    Friend WithEvents lblincorso As Label
    Friend WithEvents lblPercPunta As Label
    Friend WithEvents lblPercBanca As Label
End Class
