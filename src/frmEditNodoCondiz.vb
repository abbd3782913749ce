''' <summary>
''' Dialog for editing a condition node. The caller shows it and reads DialogResult, which both
''' buttons set before hiding the form. The caller can then read the radio buttons and the two
''' numeric bounds. The constructor applies the dark theme and picks the help namespace. The radio
''' handler enables the bounds only in MINMAX mode, and OK checks their order only in that mode.
''' </summary>
Public Class frmEditNodoCondiz

    Public Sub New()
        InitializeComponent()

        ' Theming runs after InitializeComponent so that every designer control already exists and
        ' receives the color scheme.
        If GLOB_ISTEMASCURO Then
            UseImmersiveDarkMode(Me.Handle, True)
            ApplicaSchemaColori(Me, Me.Controls)
        End If

        ' MODOXTRADER takes precedence over the jurisdiction. A jurisdiction other than IT, ES or
        ' COM leaves the designer's help namespace unchanged.
        If MODOXTRADER = True Then
            Me.HelpProvider1.HelpNamespace = AESD("P1FMaQuwZllqXeaFpi/GMx==iAanEtwBXE6hOaVaLCvT9MFZo/JN3dOJPKfCbqTgQeKVDRidOHW39fORZMNO/3JfGboj056gdlUZeKFyUU/882t1UkwAYbQwOIYWljYBU3KfkWo7FrBr8+mVPtt+0euBKOipC/CV2Ii9+UQGHQ3+e3Sam2ZAuiLas91JTYVKiFt/6LMP2/loxKxfYGXtNBDm", API_KEY)
            'definiamo la nuova directory help XTrader
        Else
            If ExchangeJurisdiction = "IT" Then
                Me.HelpProvider1.HelpNamespace = AESD("7OMcWi/6dqS3GSmdhYAy2h==3JCgdTD15SbcJ/PtvxUnBASD2mzDt3+7wGkmrJCvI9aPVZcsVAkulWohckGNIiKC/GsaMLThnWlzx0sHB4iISBNEWAPq5CaNQt+ipTlyChoY/Dd+OiHxA6A1AKv6GMpxUnGtow+L7v3+yZHn1JHU3mpbjFtU2UMXVwTodcTe18H=", API_KEY)

            ElseIf ExchangeJurisdiction = "ES" Then
                Me.HelpProvider1.HelpNamespace = AESD("KhOzHDHh/EOUvbrWp4z4VW==g6BgSMo8HSeXgAXV/OFsztZotxpLQ4o1dFuOL64GMQEpyoEDadJCSRr4cYSVnzeaKqRB5hCYQTrxaHbufqgc0MSKt8kIk3/vXhaTGnWiq3PfM71NEYj5X/QTAHEVN96X89HSUi/8fBf0qrcljOdPRIeb9d0Uu7pYWBHsdtfqV5o=", API_KEY)
            ElseIf ExchangeJurisdiction = "COM" Then
                Me.HelpProvider1.HelpNamespace = AESD("5gV3U3mByf0RlsDQuP+5og==9cNIWhpVjVuhskexSQhXgEX8HzbEO4Wmfdq2sJ/8eOdTCUl8cU4MDBNBppmqVWG/HhPAJOtF/t1Us72C0be+EU/dMWiFvHr2glcSKk+TknpvBqb1IU9FTMs4+Q9ePnNd", API_KEY)
            End If
        End If
    End Sub

    Private Sub frmEditNodoCondiz_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BtnAnnulla.Image = My.Resources.RisorseBT._16_cancel
        BtnOk.Image = My.Resources.RisorseBT._16_ok
    End Sub

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click

        If rbMINMAX.Checked Then
            ' For example, min 3 and max 2 is rejected and the dialog stays open, while min 2 and
            ' max 2 is accepted.
            If Me.NUP_Maxcond.Value < Me.NUP_MinCond.Value Then
                MsgBox(My.Resources.RisorseBT.ERR_Cond_Min_Max, MsgBoxStyle.Critical, My.Resources.RisorseBT.Errore)
                Exit Sub
            End If
        End If

        Me.DialogResult = DialogResult.OK
        ' Hide leaves the form and its controls intact so the caller can still read the chosen
        ' values.
        Me.Hide()

    End Sub

    Private Sub BtnAnnulla_Click(sender As Object, e As EventArgs) Handles BtnAnnulla.Click
        'annulla
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()

    End Sub

    ''' <summary>
    ''' One handler serves all three radio buttons. Whichever button fires, the bounds follow
    ''' rbMINMAX, so AND and OR leave them disabled.
    ''' </summary>
    Private Sub rbAND_CheckedChanged(sender As Object, e As EventArgs) Handles rbAND.CheckedChanged, rbOR.CheckedChanged, rbMINMAX.CheckedChanged
        Me.NUP_MinCond.Enabled = Me.rbMINMAX.Checked
        Me.NUP_Maxcond.Enabled = Me.rbMINMAX.Checked

    End Sub

End Class
