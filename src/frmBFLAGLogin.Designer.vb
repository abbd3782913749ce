<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmBFLAGLogin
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
        WebView21 = New Microsoft.Web.WebView2.WinForms.WebView2()
        BtnAnnulla = New Button()
        chkDarkMode = New CheckBox()
        chkSimulationMode = New CheckBox()
        CType(WebView21, System.ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' WebView21
        ' 
        WebView21.AllowExternalDrop = True
        WebView21.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        WebView21.CreationProperties = Nothing
        WebView21.DefaultBackgroundColor = Color.White
        WebView21.Location = New Point(0, 0)
        WebView21.Name = "WebView21"
        WebView21.Size = New Size(360, 355)
        WebView21.TabIndex = 0
        WebView21.ZoomFactor = 1R
        ' 
        ' BtnAnnulla
        ' 
        BtnAnnulla.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        BtnAnnulla.ImageAlign = ContentAlignment.TopCenter
        BtnAnnulla.ImeMode = ImeMode.NoControl
        BtnAnnulla.Location = New Point(269, 371)
        BtnAnnulla.Name = "BtnAnnulla"
        BtnAnnulla.Size = New Size(79, 40)
        BtnAnnulla.TabIndex = 5
        BtnAnnulla.Text = "Annulla"
        BtnAnnulla.TextAlign = ContentAlignment.BottomCenter
        BtnAnnulla.UseVisualStyleBackColor = True
        ' 
        ' chkDarkMode
        ' 
        chkDarkMode.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        chkDarkMode.AutoSize = True
        chkDarkMode.ImeMode = ImeMode.NoControl
        chkDarkMode.Location = New Point(12, 392)
        chkDarkMode.Name = "chkDarkMode"
        chkDarkMode.Size = New Size(212, 19)
        chkDarkMode.TabIndex = 12
        chkDarkMode.Text = "Applica tema scuro per l'interfaccia"
        chkDarkMode.UseVisualStyleBackColor = True
        ' 
        ' chkSimulationMode
        ' 
        chkSimulationMode.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        chkSimulationMode.AutoSize = True
        chkSimulationMode.ImeMode = ImeMode.NoControl
        chkSimulationMode.Location = New Point(12, 367)
        chkSimulationMode.Name = "chkSimulationMode"
        chkSimulationMode.Size = New Size(183, 19)
        chkSimulationMode.TabIndex = 11
        chkSimulationMode.Text = "Inizia in Modalità Simulazione"
        chkSimulationMode.UseVisualStyleBackColor = True
        ' 
        ' frmBFLAGLogin
        ' 
        AutoScaleDimensions = New SizeF(7F, 15F)
        AutoScaleMode = AutoScaleMode.Font
        CancelButton = BtnAnnulla
        ClientSize = New Size(360, 423)
        ControlBox = False
        Controls.Add(chkDarkMode)
        Controls.Add(chkSimulationMode)
        Controls.Add(BtnAnnulla)
        Controls.Add(WebView21)
        FormBorderStyle = FormBorderStyle.FixedSingle
        Name = "frmBFLAGLogin"
        StartPosition = FormStartPosition.CenterScreen
        Text = "Accesso Conto BetFlag"
        TopMost = True
        CType(WebView21, System.ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents WebView21 As Microsoft.Web.WebView2.WinForms.WebView2
    Friend WithEvents BtnAnnulla As Button
    Friend WithEvents chkDarkMode As CheckBox
    Friend WithEvents chkSimulationMode As CheckBox
End Class
