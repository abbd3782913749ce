''' <summary>
''' Dialog for editing a rule: the constructor fills the before/after and time-unit combo boxes,
''' applies the dark theme when enabled and picks a help namespace. OK and Cancel set DialogResult
''' and only hide the form, so the caller can still read every control after ShowDialog returns. Two
''' matching radio-button groups, one for start and one for stop, each drive a single handler. That
''' handler enables or shows the date picker, offset controls and explanatory label that fit the
''' current choice. The tab strip is owner-drawn with the selected theme's brushes, and a colour
''' button lets the user pick a rule colour.
''' </summary>
Public Class frmEditRegola
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Each entry's index follows the order of these Add calls, so index 0 is the before entry
        ' and 1 the after entry, with before preselected.
        Me.CmbPrimaDopo.Items.Add(My.Resources.RisorseBT.STRTG_prima_di)
        Me.CmbPrimaDopo.Items.Add(My.Resources.RisorseBT.STRTG_dopo)
        Me.CmbPrimaDopo.SelectedIndex = 0
        Me.CmbPrimaDopo2.Items.Add(My.Resources.RisorseBT.STRTG_prima_di)
        Me.CmbPrimaDopo2.Items.Add(My.Resources.RisorseBT.STRTG_dopo)
        Me.CmbPrimaDopo2.SelectedIndex = 0
        ' The units get indexes 0, 1 and 2 for seconds, minutes and hours, and seconds is the
        ' default.
        Me.CmbUnita.Items.Add(My.Resources.RisorseBT.TIME_Secondi)
        Me.CmbUnita.Items.Add(My.Resources.RisorseBT.TIME_Minuti)
        Me.CmbUnita.Items.Add(My.Resources.RisorseBT.TIME_Ore)
        Me.CmbUnita.SelectedIndex = 0
        Me.CmbUnita2.Items.Add(My.Resources.RisorseBT.TIME_Secondi)
        Me.CmbUnita2.Items.Add(My.Resources.RisorseBT.TIME_Minuti)
        Me.CmbUnita2.Items.Add(My.Resources.RisorseBT.TIME_Ore)
        Me.CmbUnita2.SelectedIndex = 0

        ' The icon is taken by key "R" from the image list on the frmMain default instance.
        PictureBox1.Image = frmMain.imlStrategia.Images.Item("R")

        'dark
        If GLOB_ISTEMASCURO Then
            ' Reading Me.Handle forces the window handle to exist. ApplicaSchemaColori then
            ' recolours the form and its controls.
            UseImmersiveDarkMode(Me.Handle, True)
            ApplicaSchemaColori(Me, Me.Controls)
        End If

        ' MODOXTRADER takes priority over the jurisdiction. If the jurisdiction is not IT, ES or
        ' COM, HelpNamespace keeps whatever value it already had.
        If MODOXTRADER Then
            HelpProvider1.HelpNamespace = mod_Cript.AESD("9tIrVXh5PuOk26mtEY2RHU==LDRk6tAtLS+XglupM94+bm5J9gL0d06hPWBEJ/Ib9AO5y/z0s+Mo+o2xb+dsnP2MTIiYqph1WRwMm5w77FQ3d8n0NOzIcbdEaqsI29qg1GErHvMHxunRsI/1wvr5CGha2Ls1jdSxvvNorcT2U1StDPh9fW1ApVdABM7Q4vnPt2a=", API_KEY)
        Else
            If ExchangeJurisdiction = "IT" Then
                HelpProvider1.HelpNamespace = mod_Cript.AESD("1NOywHbyp7c3lScMdWvRPM==L5+28L9u3jjMJkzCE6qeNevsqqEt7uBjE0wtNjBw858ctMony8WgMwKRjDmqFS+OJnU3joqy5T9SAkVH0vHUgTHG3x7GojwqzYrRAGz18zLi8F10Fc0g2w5ArXmNLVGhvctDggcu7JAHvXQ1yX+PrYwpCLZ2PGRIkL5Ms9FztWR1TsBdi3NOr6uPMttQ+4p2qdTmOGA/oVZQ5nyb/zp6w1H+bsXcu94pFUCD1zOqNiHd347Kfc/3IbeNwQ+xkW7GgmB3IZeLNK3FdndJqr1vqU==", API_KEY)
            ElseIf ExchangeJurisdiction = "ES" Then
                HelpProvider1.HelpNamespace = mod_Cript.AESD("M3JrYGNkQIZWuPAeNl+l2F==5lRmXcGUg3WewHuq0CVlQHtzuoljfvNt8abN61kuaZcKeGMEOd++EQAvDSW4OoObtwzuuQCdYekIPqqiYdprbfNVXo0EXsvV+4NRqHV9fiEitK+AllpruIdsSmIsFAXDg2Xtdg7/mcuL20Q6t5qC7GGUrMVKeqZ6Pz8x9+ifDlp=", API_KEY)
            ElseIf ExchangeJurisdiction = "COM" Then
                HelpProvider1.HelpNamespace = mod_Cript.AESD("dN5aET2YTqyXLDBYy6rZUr==x8/PeLEVFiMkO5j7aZq1/vGmjW/MVlQzuKhOYGlra5I1YsWHx++Kis5eMULqXyCfhkC1RehhF0voTO8l53wuS5JjuJX7lEkZFM6Mz1tY2At2Q6nRu6v1TiNRZVaUxVA+RcSX3Lfg21sRxqcA/cy1rt==", API_KEY)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Despite its name, this is bound to this form's own Load event through Handles MyBase.Load.
    ''' </summary>
    Private Sub frmEditStrategia_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BtnAnnulla.Image = My.Resources.RisorseBT._16_cancel
        Me.BtnOk.Image = My.Resources.RisorseBT._16_ok
    End Sub
    Private Sub BtnAnnulla_Click(sender As Object, e As EventArgs) Handles BtnAnnulla.Click
        ' Hide rather than Close keeps the instance and its control values alive. Under
        ' ShowDialog, setting DialogResult ends the modal loop.
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub
    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub
    Private Sub chkAvvio_CheckedChanged(sender As Object, e As EventArgs) Handles chkAvvio.CheckedChanged
        ' Disabling the group box disables all of its child controls together.
        Me.GroupBox1.Enabled = Me.chkAvvio.Checked
    End Sub
    Private Sub chkStop_CheckedChanged(sender As Object, e As EventArgs) Handles chkStop.CheckedChanged
        Me.GroupBox2.Enabled = Me.chkStop.Checked
    End Sub

    ''' <summary>
    ''' One handler serves all six start options. Switching options raises CheckedChanged on both
    ''' the old and the new button, so it runs twice per click. Each run recomputes everything from
    ''' the current state, so the order of the two calls does not matter.
    ''' </summary>
    Private Sub rbOrarioFisso_CheckedChanged(sender As Object, e As EventArgs) Handles rbOrarioFisso.CheckedChanged, rbInGioco.CheckedChanged, rbInizioEvento.CheckedChanged, rbPrimaEsecRegola.CheckedChanged, rbTornaAperto.CheckedChanged, rbAvvioStrategia.CheckedChanged
        Me.DateTimePicker1.Enabled = Me.rbOrarioFisso.Checked

        Me.CmbPrimaDopo.Visible = Me.rbInizioEvento.Checked

        ' The offset controls are enabled for every option except fixed time. For example,
        ' choosing rbInGioco enables CmbUnita and NUP_UnitaTStart, while CmbPrimaDopo stays hidden
        ' because it is shown only for event start.
        Me.CmbUnita.Enabled = Me.rbInizioEvento.Checked Or Me.rbInGioco.Checked Or Me.rbTornaAperto.Checked Or Me.rbPrimaEsecRegola.Checked Or Me.rbAvvioStrategia.Checked
        Me.NUP_UnitaTStart.Enabled = Me.rbInizioEvento.Checked Or Me.rbInGioco.Checked Or Me.rbTornaAperto.Checked Or Me.rbPrimaEsecRegola.Checked Or Me.rbAvvioStrategia.Checked

        Me.lblInizioEvento.Visible = Me.rbInizioEvento.Checked
        ' lblInizioEvento and lblDopoStart are shown for disjoint options. For fixed time or event
        ' start, the If chain below leaves the label text unchanged, since lblDopoStart is hidden
        ' then.
        Me.lblDopoStart.Visible = Me.rbInGioco.Checked Or Me.rbTornaAperto.Checked Or Me.rbPrimaEsecRegola.Checked Or Me.rbAvvioStrategia.Checked

        If Me.rbInGioco.Checked Then
            Me.lblDopoStart.Text = My.Resources.RisorseBT.STRTG_dopo_ritorna_gioco
        ElseIf Me.rbTornaAperto.Checked Then
            Me.lblDopoStart.Text = My.Resources.RisorseBT.STRTG_Dopo_Ritorna_Aperto
        ElseIf Me.rbPrimaEsecRegola.Checked Then
            Me.lblDopoStart.Text = My.Resources.RisorseBT.STRTG_Dopo_Esec_Regola
        ElseIf Me.rbAvvioStrategia.Checked Then
            Me.lblDopoStart.Text = My.Resources.RisorseBT.STRTG_dopo_avvioStrategia
        End If

        ' The quick-set time buttons are usable only with a fixed time.
        Me.BtnAdesso1.Enabled = Me.rbOrarioFisso.Checked
        Me.BtnPiu101.Enabled = Me.rbOrarioFisso.Checked
        Me.BtnAdd1h1.Enabled = Me.rbOrarioFisso.Checked
    End Sub
    ''' <summary>
    ''' This mirrors the start handler for the stop group, with the same visibility and enabling
    ''' rules applied to the stop controls.
    ''' </summary>
    Private Sub rbOrarioFissoStop_CheckedChanged(sender As Object, e As EventArgs) Handles rbOrarioFissoStop.CheckedChanged, rbIngiocoStop.CheckedChanged, rbInizioEventoStop.CheckedChanged, rbPrimaEsecRegolaStop.CheckedChanged, rbTornaApertoStop.CheckedChanged, rbAvvioStrategiaStop.CheckedChanged
        Me.DateTimePicker2.Enabled = Me.rbOrarioFissoStop.Checked

        Me.CmbPrimaDopo2.Visible = Me.rbInizioEventoStop.Checked

        Me.CmbUnita2.Enabled = Me.rbInizioEventoStop.Checked Or Me.rbIngiocoStop.Checked Or Me.rbTornaApertoStop.Checked Or Me.rbPrimaEsecRegolaStop.Checked Or Me.rbAvvioStrategiaStop.Checked
        Me.NUP_UnitaTStop.Enabled = Me.rbInizioEventoStop.Checked Or Me.rbIngiocoStop.Checked Or Me.rbTornaApertoStop.Checked Or Me.rbPrimaEsecRegolaStop.Checked Or Me.rbAvvioStrategiaStop.Checked

        Me.lblDopoStop.Visible = Me.rbIngiocoStop.Checked Or Me.rbTornaApertoStop.Checked Or Me.rbPrimaEsecRegolaStop.Checked Or Me.rbAvvioStrategiaStop.Checked

        If Me.rbIngiocoStop.Checked Then
            Me.lblDopoStop.Text = My.Resources.RisorseBT.STRTG_dopo_ritorna_gioco
        ElseIf Me.rbTornaApertoStop.Checked Then
            Me.lblDopoStop.Text = My.Resources.RisorseBT.STRTG_Dopo_Ritorna_Aperto
        ElseIf Me.rbPrimaEsecRegolaStop.Checked Then
            Me.lblDopoStop.Text = My.Resources.RisorseBT.STRTG_Dopo_Esec_Regola
        ElseIf Me.rbAvvioStrategiaStop.Checked Then
            Me.lblDopoStop.Text = My.Resources.RisorseBT.STRTG_dopo_avvioStrategia
        End If

        Me.lblinizioevento2.Visible = Me.rbInizioEventoStop.Checked

        Me.BtnAdesso2.Enabled = Me.rbOrarioFissoStop.Checked
        Me.BtnPiu102.Enabled = Me.rbOrarioFissoStop.Checked
        Me.BtnAdd1h2.Enabled = Me.rbOrarioFissoStop.Checked
    End Sub
    Private Sub chkNumeroIllimitatoEsec_CheckedChanged(sender As Object, e As EventArgs) Handles chkNumeroIllimitatoEsec.CheckedChanged
        ' Checking unlimited disables both the count and the option about executions with a false
        ' condition. Unchecking it re-enables both.
        Me.NUP_NEsec.Enabled = Not Me.chkNumeroIllimitatoEsec.Checked
        Me.chkConsideraEsecCondFalse.Enabled = Not Me.chkNumeroIllimitatoEsec.Checked
    End Sub
    Private Sub BtnAdesso1_Click(sender As Object, e As EventArgs) Handles BtnAdesso1.Click
        ' Now is local time, so the picker jumps to the current local date and time.
        Me.DateTimePicker1.Value = Now
    End Sub
    Private Sub BtnAdesso2_Click(sender As Object, e As EventArgs) Handles BtnAdesso2.Click
        Me.DateTimePicker2.Value = Now
    End Sub
    Private Sub BtnPiu101_Click(sender As Object, e As EventArgs) Handles BtnPiu101.Click
        ' Five minutes are added to the picker's current value, not to the present time, so clicks
        ' accumulate: 14:00 becomes 14:05, then 14:10.
        Me.DateTimePicker1.Value = Me.DateTimePicker1.Value.AddMinutes(5)
    End Sub
    Private Sub BtnPiu102_Click(sender As Object, e As EventArgs) Handles BtnPiu102.Click
        Me.DateTimePicker2.Value = Me.DateTimePicker2.Value.AddMinutes(5)
    End Sub
    Private Sub BtnAdd1h1_Click(sender As Object, e As EventArgs) Handles BtnAdd1h1.Click
        ' One hour is added to the current picker value, so 14:05 becomes 15:05.
        Me.DateTimePicker1.Value = Me.DateTimePicker1.Value.AddHours(1)
    End Sub
    Private Sub BtnAdd1h2_Click(sender As Object, e As EventArgs) Handles BtnAdd1h2.Click
        Me.DateTimePicker2.Value = Me.DateTimePicker2.Value.AddHours(1)
    End Sub
    ''' <summary>
    ''' The whole client area is painted with TabControlBG first. Then each tab header is drawn over
    ''' it, and only the selected tab gets TabControlBGSel. Because sender is typed Object, its
    ''' members are resolved late-bound.
    ''' </summary>
    Private Sub TabControl1_DrawItem(sender As Object, e As DrawItemEventArgs) Handles TabControl1.DrawItem
        Try
            e.Graphics.FillRectangle(temaSelezionato.TabControlBG, sender.clientrectangle)

            For x As Integer = 0 To sender.TabPages.Count - 1
                Dim r As Rectangle = sender.GetTabRect(x)
                If sender.SelectedIndex = x Then e.Graphics.FillRectangle(temaSelezionato.TabControlBGSel, r)
                ' The text rectangle moves right by 3 pixels and shrinks by the same amount, so
                ' its right edge stays put. For example, X=2, Width=80 becomes X=5, Width=77.
                r.X += 3 : r.Width -= 3

                e.Graphics.DrawString(sender.TabPages(x).Text, e.Font, temaSelezionato.brush_genericFG, r, GLOB_sf_centrosx)
            Next
        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    Private Sub BtnColore_Click(sender As Object, e As EventArgs) Handles BtnColore.Click
        Try
            ' The button's current colour is converted to a Win32 colour value and becomes the
            ' only entry in the dialog's custom-colour palette.
            Dim customColors() As Integer = {ColorTranslator.ToWin32(sender.BackColor)}
            ColorDialog1.CustomColors = customColors
            ColorDialog1.FullOpen = True
            ' Preselecting the current colour means cancelling the dialog loses nothing, because
            ' the button is changed only on OK.
            ColorDialog1.Color = sender.BackColor 'preimposto colore

            If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The foreground is recomputed from the new background with IdealTextColor, so the
                ' caption stays readable on the chosen colour.
                sender.BackColor = ColorDialog1.Color
                'form fg
                sender.ForeColor = IdealTextColor(sender.backcolor)
            End If

        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' When the option is switched off, the button's colour resets to the theme's treeview
    ''' background, dropping any previously chosen colour from the button.
    ''' </summary>
    Private Sub chkCOLORE_CheckedChanged(sender As Object, e As EventArgs) Handles chkCOLORE.CheckedChanged
        Me.BtnColore.Enabled = Me.chkCOLORE.Checked
        If Not Me.BtnColore.Enabled Then
            Me.BtnColore.BackColor = temaSelezionato.treeviewBG
        End If
    End Sub
End Class
