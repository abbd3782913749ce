<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmConnectionTest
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConnectionTest))
        Me.txtTest = New System.Windows.Forms.TextBox()
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.BtnCopy = New System.Windows.Forms.Button()
        Me.lbldescr = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'txtTest
        '
        resources.ApplyResources(Me.txtTest, "txtTest")
        Me.txtTest.Name = "txtTest"
        Me.txtTest.ReadOnly = True
        '
        'BtnOk
        '
        resources.ApplyResources(Me.BtnOk, "BtnOk")
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.UseVisualStyleBackColor = True
        '
        'BtnCopy
        '
        resources.ApplyResources(Me.BtnCopy, "BtnCopy")
        Me.BtnCopy.Name = "BtnCopy"
        Me.BtnCopy.UseVisualStyleBackColor = True
        '
        'lbldescr
        '
        resources.ApplyResources(Me.lbldescr, "lbldescr")
        Me.lbldescr.Name = "lbldescr"
        '
        'frmConnectionTest
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.lbldescr)
        Me.Controls.Add(Me.BtnCopy)
        Me.Controls.Add(Me.BtnOk)
        Me.Controls.Add(Me.txtTest)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmConnectionTest"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtTest As TextBox
    Friend WithEvents BtnOk As Button
    Friend WithEvents BtnCopy As Button
    Friend WithEvents lbldescr As Label
End Class
