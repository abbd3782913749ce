<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMSG
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMSG))
        Me.BtnOK = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.lblmsg = New System.Windows.Forms.Label()
        Me.picwarning = New System.Windows.Forms.PictureBox()
        Me.pickey = New System.Windows.Forms.PictureBox()
        Me.ImageList64 = New System.Windows.Forms.ImageList(Me.components)
        Me.PicInfo = New System.Windows.Forms.PictureBox()
        Me.BtnApri = New System.Windows.Forms.Button()
        CType(Me.picwarning, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pickey, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtnOK
        '
        resources.ApplyResources(Me.BtnOK, "BtnOK")
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        '
        'ProgressBar1
        '
        resources.ApplyResources(Me.ProgressBar1, "ProgressBar1")
        Me.ProgressBar1.Maximum = 10000
        Me.ProgressBar1.Name = "ProgressBar1"
        '
        'lblmsg
        '
        resources.ApplyResources(Me.lblmsg, "lblmsg")
        Me.lblmsg.Name = "lblmsg"
        '
        'picwarning
        '
        resources.ApplyResources(Me.picwarning, "picwarning")
        Me.picwarning.Name = "picwarning"
        Me.picwarning.TabStop = False
        '
        'pickey
        '
        resources.ApplyResources(Me.pickey, "pickey")
        Me.pickey.Name = "pickey"
        Me.pickey.TabStop = False
        '
        'ImageList64
        '
        Me.ImageList64.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.ImageList64.ImageStream = CType(resources.GetObject("ImageList64.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList64.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList64.Images.SetKeyName(0, "update")
        '
        'PicInfo
        '
        resources.ApplyResources(Me.PicInfo, "PicInfo")
        Me.PicInfo.Name = "PicInfo"
        Me.PicInfo.TabStop = False
        '
        'BtnApri
        '
        resources.ApplyResources(Me.BtnApri, "BtnApri")
        Me.BtnApri.Name = "BtnApri"
        Me.BtnApri.UseVisualStyleBackColor = True
        '
        'frmMSG
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ControlBox = False
        Me.Controls.Add(Me.BtnApri)
        Me.Controls.Add(Me.PicInfo)
        Me.Controls.Add(Me.picwarning)
        Me.Controls.Add(Me.lblmsg)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.BtnOK)
        Me.Controls.Add(Me.pickey)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmMSG"
        Me.TopMost = True
        CType(Me.picwarning, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pickey, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BtnOK As Windows.Forms.Button
    Friend WithEvents Timer1 As Windows.Forms.Timer
    Friend WithEvents ProgressBar1 As Windows.Forms.ProgressBar
    Friend WithEvents lblmsg As Windows.Forms.Label
    Friend WithEvents picwarning As Windows.Forms.PictureBox
    Friend WithEvents pickey As Windows.Forms.PictureBox
    Friend WithEvents ImageList64 As Windows.Forms.ImageList
    Friend WithEvents PicInfo As Windows.Forms.PictureBox
    Friend WithEvents BtnApri As Windows.Forms.Button
End Class
