''' <summary>
''' Loading window that, in MODOXTRADER mode, shows a centered logo, inverting its colors under the
''' dark theme. Its border color and width depend on simulation mode. Timer1 acts as a one-shot: its
''' tick sets onesecond and stops the timer, and restartsecond clears the flag and starts the timer
''' again, so callers can poll whether a tick has happened since the last restart.
''' </summary>
Public Class frmLoading
    Public onesecond As Boolean

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If MODOXTRADER Then
            PictureBox1.Top = 2
            PictureBox1.Width = 120
            PictureBox1.Height = 120
            ' Centers the 120-pixel logo horizontally, e.g. a client width of 300 gives Left =
            ' (300 - 120) / 2 = 90.
            PictureBox1.Left = (Me.ClientRectangle.Width - PictureBox1.Width) / 2
            If GLOB_ISTEMASCURO Then
                PictureBox1.Image = InvertImageColors(My.Resources.RisorseBT.xtrader_logo3)
            Else
                PictureBox1.Image = My.Resources.RisorseBT.xtrader_logo3
            End If
        End If

        If GLOB_ISTEMASCURO Then
            UseImmersiveDarkMode(Me.Handle, True)
            ApplicaSchemaColori(Me, Me.Controls)
        End If
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        onesecond = True
        Timer1.Stop()
    End Sub

    Public Sub restartsecond()
        onesecond = False
        Timer1.Start()
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Try
            MyBase.OnPaintBackground(e)
            ' Subtracting one from the width and height keeps the right and bottom edges of the
            ' border inside the client area.
            Dim rect As Rectangle = New Rectangle(0, 0, Me.ClientSize.Width - 1, Me.ClientSize.Height - 1)

            ' A 2-pixel orange border is drawn only when ModoSIMULAZIONE is on and
            ' NoSimulationDetails is off; every other case gets a 1-pixel gray border.
            If Not ModoSIMULAZIONE Or NoSimulationDetails Then


                Using pen As Pen = New Pen(Brushes.DarkGray, 1.0F)  'cambiare il colore
                    e.Graphics.DrawRectangle(pen, rect)
                End Using
            Else
                Using pen As Pen = New Pen(Brushes.DarkOrange, 2.0F)  'cambiare il colore
                    e.Graphics.DrawRectangle(pen, rect)
                End Using
            End If

        Catch ex As Exception
            Dim mi As Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim s As String = String.Format("{0}.{1}({2})", mi.ReflectedType.FullName, mi.Name, String.Join(",", (From a In mi.GetParameters() Select String.Format("{0} {1}", a.ParameterType, a.Name)).ToArray()))
        End Try
    End Sub

End Class
