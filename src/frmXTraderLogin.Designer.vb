<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmXTraderLogin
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
        Me.BtnAnnulla = New System.Windows.Forms.Button()
        Me.WebView21 = New Microsoft.Web.WebView2.WinForms.WebView2()
        Me.chkDarkMode = New System.Windows.Forms.CheckBox()
        Me.chkSimulationMode = New System.Windows.Forms.CheckBox()
        CType(Me.WebView21, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtnAnnulla
        '
        Me.BtnAnnulla.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAnnulla.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnAnnulla.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.BtnAnnulla.Location = New System.Drawing.Point(326, 594)
        Me.BtnAnnulla.Name = "BtnAnnulla"
        Me.BtnAnnulla.Size = New System.Drawing.Size(79, 40)
        Me.BtnAnnulla.TabIndex = 5
        Me.BtnAnnulla.Text = "Annulla"
        Me.BtnAnnulla.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnAnnulla.UseVisualStyleBackColor = True
        '
        'WebView21
        '
        Me.WebView21.AllowExternalDrop = True
        Me.WebView21.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebView21.CreationProperties = Nothing
        Me.WebView21.DefaultBackgroundColor = System.Drawing.Color.White
        Me.WebView21.Location = New System.Drawing.Point(1, 1)
        Me.WebView21.Name = "WebView21"
        Me.WebView21.Size = New System.Drawing.Size(415, 585)
        Me.WebView21.TabIndex = 6
        Me.WebView21.ZoomFactor = 1.0R
        '
        'chkDarkMode
        '
        Me.chkDarkMode.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkDarkMode.AutoSize = True
        Me.chkDarkMode.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.chkDarkMode.Location = New System.Drawing.Point(12, 619)
        Me.chkDarkMode.Name = "chkDarkMode"
        Me.chkDarkMode.Size = New System.Drawing.Size(212, 19)
        Me.chkDarkMode.TabIndex = 12
        Me.chkDarkMode.Text = "Applica tema scuro per l'interfaccia"
        Me.chkDarkMode.UseVisualStyleBackColor = True
        '
        'chkSimulationMode
        '
        Me.chkSimulationMode.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkSimulationMode.AutoSize = True
        Me.chkSimulationMode.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.chkSimulationMode.Location = New System.Drawing.Point(12, 594)
        Me.chkSimulationMode.Name = "chkSimulationMode"
        Me.chkSimulationMode.Size = New System.Drawing.Size(183, 19)
        Me.chkSimulationMode.TabIndex = 11
        Me.chkSimulationMode.Text = "Inizia in Modalità Simulazione"
        Me.chkSimulationMode.UseVisualStyleBackColor = True
        '
        'frmXTraderLogin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnAnnulla
        Me.ClientSize = New System.Drawing.Size(417, 646)
        Me.ControlBox = False
        Me.Controls.Add(Me.chkDarkMode)
        Me.Controls.Add(Me.chkSimulationMode)
        Me.Controls.Add(Me.WebView21)
        Me.Controls.Add(Me.BtnAnnulla)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmXTraderLogin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Accesso Betfair"
        CType(Me.WebView21, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BtnAnnulla As Button
    Friend WithEvents WebView21 As Microsoft.Web.WebView2.WinForms.WebView2
    Friend WithEvents chkDarkMode As CheckBox
    Friend WithEvents chkSimulationMode As CheckBox
End Class
