''' <summary>
''' Shows a message window that can close itself after a timeout and can be dragged by its message
''' label. The constructor applies the dark colour scheme when the global flag is set. Callers must
''' set the public fields before the form loads, because the Load handler reads them. Load records
''' the display time, sets the caption to the current date and time, and starts Timer1. Each tick
''' then advances the progress bar or closes the form. The open button uses the sport, event and
''' market fields to open another window, then closes this one.
''' </summary>
Public Class frmMSG
    Dim firstX As Integer
    Dim firstY As Integer
    Dim lbuttonDown As Boolean

    Public nodatacaption As Boolean

    Dim datashow As DateTime

    ''' <summary>
    ''' Milliseconds before the form closes. It is read on every tick, so changing it takes effect
    ''' at the next tick.
    ''' </summary>
    Public TIMEOUT As Long = 5000
    Public NOTIMEOUT As Boolean = False
    Public mercato As String
    Public evento As String
    Public sport As String

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If GLOB_ISTEMASCURO Then
            UseImmersiveDarkMode(Me.Handle, True)
            ApplicaSchemaColori(Me, Me.Controls)
        End If
    End Sub

    Private Sub BtnOK_Click(sender As Object, e As EventArgs) Handles BtnOK.Click
        Me.Close()
    End Sub

    Private Sub Label1_MouseDown(sender As Object, e As Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            lbuttonDown = True
            firstX = e.X
            firstY = e.Y
        End If
    End Sub

    Private Sub Label1_MouseUp(sender As Object, e As Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            lbuttonDown = False
        End If
    End Sub

    Private Sub Label1_MouseMove(sender As Object, e As Windows.Forms.MouseEventArgs)
        If Me.lbuttonDown Then
            Left = -firstX + PointToScreen(e.Location).X
            Top = -firstY + PointToScreen(e.Location).Y
        End If
    End Sub

    ''' <summary>
    ''' Stores the point where the left button was pressed inside the label. The move handler uses
    ''' it so the window follows the cursor while keeping that grab offset.
    ''' </summary>
    Private Sub lblmsg_MouseDown(sender As Object, e As Windows.Forms.MouseEventArgs) Handles lblmsg.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            lbuttonDown = True
            firstX = e.X
            firstY = e.Y
        End If
    End Sub

    Private Sub lblmsg_MouseUp(sender As Object, e As Windows.Forms.MouseEventArgs) Handles lblmsg.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            lbuttonDown = False
        End If
    End Sub

    Private Sub lblmsg_MouseMove(sender As Object, e As Windows.Forms.MouseEventArgs) Handles lblmsg.MouseMove
        If Me.lbuttonDown Then
            ' The window edge is placed the stored offset away from the cursor's screen position.
            ' For example, with firstX 30 and a cursor at screen X 500, Left becomes 470.
            Left = -firstX + PointToScreen(e.Location).X
            Top = -firstY + PointToScreen(e.Location).Y
        End If
    End Sub

    Private Sub frmMSG_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The countdown starts here, when the form loads, not when it is constructed.
        datashow = Now()
        If nodatacaption = False Then Text = Now().ToString("G", BTDATEFORMAT)
        If NOTIMEOUT = False Then Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Dim dif As TimeSpan = DateAndTime.Now - datashow
        If dif.TotalMilliseconds > TIMEOUT Then
            Me.Close()
            Exit Sub
        End If
        ' This scales the elapsed time to the range 0 to 10000. For example, 2500 ms elapsed of
        ' 5000 gives 5000.
        ProgressBar1.Value = CInt(dif.TotalMilliseconds / TIMEOUT * 10000)
    End Sub

    Private Async Sub BtnApri_Click(sender As Object, e As EventArgs) Handles BtnApri.Click
        ' This waits for the market window to be created before closing this message.
        Await frmMain.creaFinestraMercato(sport, evento, mercato, "", "", modoFinMercato.indefinito)
        Me.Close()
    End Sub
End Class
