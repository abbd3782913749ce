<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmCashoutAv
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
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(frmCashoutAv))
        Me.BtnOk = New Windows.Forms.Button()
        Me.rtfGiocata = New Windows.Forms.RichTextBox()
        Me.TrackBar1 = New Windows.Forms.TrackBar()
        Me.ListView1 = New Windows.Forms.ListView()
        Me.CHRapporto = CType(New Windows.Forms.ColumnHeader(), Windows.Forms.ColumnHeader)
        Me.CHSeVince = CType(New Windows.Forms.ColumnHeader(), Windows.Forms.ColumnHeader)
        Me.CHSePerde = CType(New Windows.Forms.ColumnHeader(), Windows.Forms.ColumnHeader)
        Me.lblRapporto = New Windows.Forms.Label()
        Me.lblSV = New Windows.Forms.Label()
        Me.lblSP = New Windows.Forms.Label()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtnOk
        '
        resources.ApplyResources(Me.BtnOk, "BtnOk")
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.UseVisualStyleBackColor = True
        '
        'rtfGiocata
        '
        resources.ApplyResources(Me.rtfGiocata, "rtfGiocata")
        Me.rtfGiocata.BackColor = System.Drawing.SystemColors.Control
        Me.rtfGiocata.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtfGiocata.Name = "rtfGiocata"
        Me.rtfGiocata.ReadOnly = True
        '
        'TrackBar1
        '
        resources.ApplyResources(Me.TrackBar1, "TrackBar1")
        Me.TrackBar1.Maximum = 100
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.TickFrequency = 10
        Me.TrackBar1.TickStyle = Windows.Forms.TickStyle.Both
        Me.TrackBar1.Value = 50
        '
        'ListView1
        '
        resources.ApplyResources(Me.ListView1, "ListView1")
        Me.ListView1.Activation = Windows.Forms.ItemActivation.OneClick
        Me.ListView1.Columns.AddRange(New Windows.Forms.ColumnHeader() {Me.CHRapporto, Me.CHSeVince, Me.CHSePerde})
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.HeaderStyle = Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListView1.Items.AddRange(New Windows.Forms.ListViewItem() {CType(resources.GetObject("ListView1.Items"), Windows.Forms.ListViewItem), CType(resources.GetObject("ListView1.Items1"), Windows.Forms.ListViewItem), CType(resources.GetObject("ListView1.Items2"), Windows.Forms.ListViewItem), CType(resources.GetObject("ListView1.Items3"), Windows.Forms.ListViewItem), CType(resources.GetObject("ListView1.Items4"), Windows.Forms.ListViewItem)})
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.OwnerDraw = True
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = Windows.Forms.View.Details
        '
        'CHRapporto
        '
        resources.ApplyResources(Me.CHRapporto, "CHRapporto")
        '
        'CHSeVince
        '
        resources.ApplyResources(Me.CHSeVince, "CHSeVince")
        '
        'CHSePerde
        '
        resources.ApplyResources(Me.CHSePerde, "CHSePerde")
        '
        'lblRapporto
        '
        resources.ApplyResources(Me.lblRapporto, "lblRapporto")
        Me.lblRapporto.Name = "lblRapporto"
        '
        'lblSV
        '
        resources.ApplyResources(Me.lblSV, "lblSV")
        Me.lblSV.Name = "lblSV"
        '
        'lblSP
        '
        resources.ApplyResources(Me.lblSP, "lblSP")
        Me.lblSP.Name = "lblSP"
        '
        'frmCashoutAv
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblSP)
        Me.Controls.Add(Me.lblSV)
        Me.Controls.Add(Me.lblRapporto)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.TrackBar1)
        Me.Controls.Add(Me.rtfGiocata)
        Me.Controls.Add(Me.BtnOk)
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmCashoutAv"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BtnOk As Windows.Forms.Button
    Friend WithEvents rtfGiocata As Windows.Forms.RichTextBox
    Friend WithEvents TrackBar1 As Windows.Forms.TrackBar
    Friend WithEvents ListView1 As Windows.Forms.ListView
    Friend WithEvents CHRapporto As Windows.Forms.ColumnHeader
    Friend WithEvents CHSeVince As Windows.Forms.ColumnHeader
    Friend WithEvents CHSePerde As Windows.Forms.ColumnHeader
    Friend WithEvents lblRapporto As Windows.Forms.Label
    Friend WithEvents lblSV As Windows.Forms.Label
    Friend WithEvents lblSP As Windows.Forms.Label
End Class
