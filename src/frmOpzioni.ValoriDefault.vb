' Handles the events of the options form. When the user switches tabs it picks the context help
' target, each settings tab can be put back to its defaults, and a few dependent controls are kept
' in step. Most handlers only raise one of several Boolean flags: editati_suoni, editato_trading,
' editate_colonne_sr, editato_hb, editato_prop_griglia or editati_stakes. Nothing in this file
' ever sets these flags back to False. The Default buttons assign control values directly, so any
' assignment that really changes a value also fires that control's own change handler here, and
' that is how several of them raise their flag. When GLOB_ISTEMASCURO is set, list views are
' passed to forzaRidisegnoOltreHeader after tab switches, reordering and enabling changes.
Partial Public Class frmOpzioni
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Chooses HelpProvider1.HelpNamespace from two keys: the selected page (market window, grid,
    ''' ladder, cash out, or any other page) and the mode. MODOXTRADER takes priority over
    ''' ExchangeJurisdiction. Each namespace is the result of AESD on a fixed argument together with
    ''' API_KEY. If MODOXTRADER is off and ExchangeJurisdiction is neither "COM" nor "ES", no branch
    ''' assigns, and the namespace keeps whatever the previous tab switch set.
    ''' </summary>
    Private Sub TabOpzioni_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabOpzioni.SelectedIndexChanged
        ' sender is typed Object, so SelectedTab is resolved late, at run time, on the control
        ' that raised the event. Each comparison is by reference against the page objects of this
        ' form.
        If sender.SelectedTab Is Page_FinestraMkt Then
            If MODOXTRADER Then
                HelpProvider1.HelpNamespace = AESD("yh/R/BdB25o1yOrz5RhaJk==Gpe0cN3qgkZMNqQ9E17RPV+9MVWnOrVdGwB5jG4TLMyMKnbjiWUsWJmLkONUIJHLqFI+EzRopG7a8OZ7amDo+synJNcD8zWztcQUtrW9RkTa9oPlaEpYU1WbcnP8d9nIVjKmgjsr7BBmojuB+3kCW+lNdIjvkzb7ys3RWFLTukj=", API_KEY)
            ElseIf ExchangeJurisdiction = "COM" Then
                HelpProvider1.HelpNamespace = AESD("kwklrYqf0TWtgSfcs35ZhH==CmxtyfL51famL27ABByXLlZ9WJf/vbOpboL1lHAJ+IXxT7HdOGjiPzYtPCQKuCDmsSjF8//ZZXMxzdZlRjkhgm9LdJ3ws4auPyTe8nV7pCKZDNqzzK01Lhrl1b0spmTmbg/ZMSegVCWdpFJPrImAbH==", API_KEY)
            ElseIf ExchangeJurisdiction = "ES" Then
                HelpProvider1.HelpNamespace = AESD("rZDvkLKvf15Z9UqKCWZrKP==iRaFAU9EsQUFH+rnfATwmipPvRbYx5F3+xGUq+p31VwuWId3oq7pj7o5uKGkYnc/Xmw4qrFr4wTTPcwlUxkLKHMw9yXWD9ZPG61SJRdBNWVALXX4sF3yeNBAv51ydEOsDfiPbCpQ3RslAqixdFqnO3rMOzkS6L9cvC2EXEZGi3y=", API_KEY)
            End If
        ElseIf sender.selectedtab Is Page_Griglia Then
            If MODOXTRADER Then
                HelpProvider1.HelpNamespace = AESD("DHdLBiqC2I7/Urc6+kekif==qLcqm6PfsTmsOk/lyM6twZvKQJY+rKHI9padmgNXuwGgH0yb2WLE1Ld9WAmA/RFu2qAl78dAQg2Kyr5uwY1ATpNY13ajovmcR/p8sKZ9g8bnNHlfuZ2u7d6Nun8Z5xn4pk55nfH40ydAuYVvco1VUa==", API_KEY)
            ElseIf ExchangeJurisdiction = "COM" Then
                HelpProvider1.HelpNamespace = AESD("sZRZtjU6VebeENFWB8TcGx==I3/aG0xnXyTgXdpM/6T1HwbN83GymTXmJ48J1ZyyoMThYczwHt9vngBH2XKuigEkzgnun0dLHb527sOf0Es9vi3YrFQsVPULCrJahIA4lIqx2wSWhKL5iT8CaTHmKChwe7LEr/niLV8Z1kCHA7FHtt==", API_KEY)
            ElseIf ExchangeJurisdiction = "ES" Then
                HelpProvider1.HelpNamespace = AESD("K5uQh9AL1sjEBySHHJ/SoQ==2KauomQTMbx5IbzZ1/UiWZJA08P4+8PIn0GZP+fZDRIY8u73VY9TeqKjuZJOFIT+WMkfN/Gge3N2WkusPlVKU+ZaopMEKexBSao77xlDvmwyGv51zzQ2iGTXFEr8s8uZ9aOwp8/ptip2XH5n1dPVr9tpbGQdSQ+mMHaLSx5IoSA=", API_KEY)
            End If
        ElseIf sender.selectedtab Is PageLadder Then
            If MODOXTRADER Then
                HelpProvider1.HelpNamespace = AESD("TuYoidjgwl2qQkjlcjw/am==TI1e+U0rops44wiOE2JyV98fwjFiIjylSaRrdDfmJGnCL5nccli1+bk4I0jeyOt4SkW2f8ecm9LnYnxT5r3qDHozG3KIE5gTwut0YcjRqB/DuH4KH/HSYR8lCLJDH6ObxBRhXuJMilZtskcqe8UG8K==", API_KEY)
            ElseIf ExchangeJurisdiction = "COM" Then
                HelpProvider1.HelpNamespace = AESD("VLh2zzx+cME6iMZTM7KXFs==FyhkU+1H4Xgqr1/vwWysGdju9jASCUj9Ap1qv/kuuTThdegGA3r20UcvxX7If0HJMdJIO3DnykntFFLhALkVb06EZ0IFIWmsqkPBnQxr6RjXDA8tZAdxAHCaRCL5IeZUiodFk69SkQXvovujUpFVAk==", API_KEY)
            ElseIf ExchangeJurisdiction = "ES" Then
                HelpProvider1.HelpNamespace = AESD("FR4kg/dnUtl4HwOr1Pgbai==B5dTl954eUsqIJyuFzOgTvDhLWju6iww7/apWcBmXih6xSLaE115NFbUjHVuJkbqe8/T4oBqAIFp7cNpXdxD8i02w0yUoj02mnoPonOQeGgEqkIrYX4JeKUGIIZYlIPeLP7uyah4TsL+myTfSijzxKRgfSR5AjUt9vxA+lHXuG1=", API_KEY)
            End If
        ElseIf sender.selectedtab Is Page_CashOut Then
            If MODOXTRADER Then
                HelpProvider1.HelpNamespace = AESD("NpqlkCvAsjE4lLs4KUHRgw==sPb7s2locBEplc6cv1QeAqQhnGlRVFHOHFVjcYVc3oGwXCH945HQWG19LPTPxMAvdhcRAmQsrUIatLNxiir0gNXwZKJAgckUqQBBFCalGltKSiF2vcI4rNqooEGJh8x/Gcz3oE0FuTSEatY4H9nsOC06GoCbm7ObH7mx+KEaBs9=", API_KEY)
            ElseIf ExchangeJurisdiction = "COM" Then
                HelpProvider1.HelpNamespace = AESD("RUs5DYdtgxhyxR9sQf8odi==KbfkOf7j6MW6oLdz41JuNi3O+z0osGKb6Z+HIHgaia12nERTYTJi1wXFxg4OOLpPnbS5qlB/DHTjB+elDhCjvA+RTOOkftA4bWXD4BprnbQU3N5Up8/RRGgfpj1MtUt5ACGGqDC54Na2xFJDZmJ5Ih2EbGfg2lZOrgdAWjv08LR=", API_KEY)
            ElseIf ExchangeJurisdiction = "ES" Then
                HelpProvider1.HelpNamespace = AESD("Navy38pqY/gSD6zWoodXNK==CEBsixtJgkCDFSlRtpRg1+wvGCDZ3phM1974wASq68mYioAgHOlyaqDzbABC4wLdRACWb5weHa5idKM9MoImRWQ0fJsrIjKi/zISyfDAzjRUBmuPf34J2cRmVTCGQREgvgeDjFODZNZ4v6XtF87uJHrUJNdQpBGd79NcOnZSuI1=", API_KEY)
            End If
        Else
            If MODOXTRADER Then
                HelpProvider1.HelpNamespace = AESD("ZQtF4vgKhMDVo2/+aPv32g==rbHxvAuEYH2hyCDv41wTIXlKm8R8U55GIaBTMPuPJ/qkzHzBbhpfg8AJaBlb1efRKeLsNuy0bSFa1SHLgIFbwQderqIfl5wGLfY8oOZbcrLBs5MPRfeELGipquvBVgLk", API_KEY)
            ElseIf ExchangeJurisdiction = "COM" Then
                HelpProvider1.HelpNamespace = AESD("Q4DRsSEUV8b38hfgRqAEOl==wi1J0BKpmYAiwB2yPM6movjSUEtHfpBxEkTZ0GRcc/xB/0PRM4i/IFtWG7Ej0jrWk/jMI0K55AjRaDJiPqY/ujoR0Nq3hoPdyg4R6ErgsvbPQh9T0gcbji4/L39T+Fyb", API_KEY)
            ElseIf ExchangeJurisdiction = "ES" Then
                HelpProvider1.HelpNamespace = AESD("SSToAkaoVPMX/TNum/sTfS==JJYy8xDXyl5sgf881lmmQoytO7R2qo4+PJC2oqmdcPDm46bU0Z8zfOCGNPaM2Al220ip0TKcImt2BakEBh1hcguxPtbKtvm73wVQnlQeD3w3s8XKGyS1a02Y0Pb2KlJm", API_KEY)
            End If
        End If

        ' This runs after the help update and independently of it. Only the log and shortcut pages
        ' pass their list view to forzaRidisegnoOltreHeader, and only in the dark theme.
        If GLOB_ISTEMASCURO Then
            If sender.SelectedTab Is Page_Log Then
                forzaRidisegnoOltreHeader(lvFilesLog)
            ElseIf sender.SelectedTab Is Page_ShortCuts Then
                forzaRidisegnoOltreHeader(lvShortCuts)
            End If
        End If
    End Sub

    Private Sub BtnDefaultFemale10_Click(sender As Object, e As EventArgs) Handles BtnDefaultFemale10.Click
        ' The stored path starts with the literal token [PROGRAMDATA], not an expanded folder. The
        ' voice subfolder and the file name come from the RisorseBT resources, so the female and
        ' male buttons differ only in the middle part. editati_suoni is raised explicitly because
        ' setting a label's text fires no handler in this file.
        lblWav10.Text = "[PROGRAMDATA]\" & GLOB_SOUNDS_FOLDER_NAME & My.Resources.RisorseBT.SOUNDS_FEMALE_VOICES_FOLDER & My.Resources.RisorseBT.NomeFileWav_GoalAnn
        editati_suoni = True
    End Sub

    Private Sub BtnDefaultMale10_Click(sender As Object, e As EventArgs) Handles BtnDefaultMale10.Click
        lblWav10.Text = "[PROGRAMDATA]\" & GLOB_SOUNDS_FOLDER_NAME & My.Resources.RisorseBT.SOUNDS_MALE_VOICES_FOLDER & My.Resources.RisorseBT.NomeFileWav_GoalAnn
        editati_suoni = True
    End Sub

    Private Sub BtnDefaultBeep10_Click(sender As Object, e As EventArgs) Handles BtnDefaultBeep10.Click
        ' Unlike the voice buttons, the file name is a fixed literal placed directly under the
        ' sounds folder, with no voice subfolder.
        lblWav10.Text = "[PROGRAMDATA]\" & GLOB_SOUNDS_FOLDER_NAME & "\beep10.wav"
        editati_suoni = True
    End Sub


    ''' <summary>
    ''' NUD_MonitorAutoRemove and chkAutoRemoveSoloNoSc are usable only while auto-remove is
    ''' checked. When BtnDefaultTrading_Click unchecks it, this handler runs as well and greys them
    ''' out.
    ''' </summary>
    Private Sub chkMonitorAutoRemove_CheckedChanged(sender As Object, e As EventArgs) Handles chkMonitorAutoRemove.CheckedChanged
        NUD_MonitorAutoRemove.Enabled = chkMonitorAutoRemove.Checked
        chkAutoRemoveSoloNoSc.Enabled = chkMonitorAutoRemove.Checked
        editato_trading = True
    End Sub


    Private Sub ListBoxColonneSR_MouseClick(sender As Object, e As MouseEventArgs)
        editate_colonne_sr = True
    End Sub

    Private Sub chkHeartBeat_CheckedChanged(sender As Object, e As EventArgs) Handles chkHeartBeat.CheckedChanged
        editato_hb = True
    End Sub

    ''' <summary>
    ''' One handler serves both column counters, so either counter raises editato_prop_griglia.
    ''' </summary>
    Private Sub UDNColPunta_ValueChanged(sender As Object, e As EventArgs) Handles UDNColPunta.ValueChanged, UDNColBanca.ValueChanged
        editato_prop_griglia = True
    End Sub


    Private Sub rbGraficoGrigliaBarre_CheckedChanged(sender As Object, e As EventArgs) Handles rbGraficoGrigliaLinee.CheckedChanged, rbGraficoGrigliaBarre.CheckedChanged
        editato_prop_griglia = True
    End Sub

    Private Sub cmbTimeFrameGriglia_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTimeFrameGriglia.SelectedIndexChanged
        editato_prop_griglia = True
    End Sub

    ''' <summary>
    ''' Both radio buttons share this handler, so one click that moves the choice can fire it twice,
    ''' once for each button. Setting the flag again is harmless.
    ''' </summary>
    Private Sub rbAbbina_CheckedChanged(sender As Object, e As EventArgs) Handles rbAbbina.CheckedChanged, rbProponi.CheckedChanged
        editato_prop_griglia = True
    End Sub

    ''' <summary>
    ''' Every grid checkbox shares this handler. A new grid option only needs its CheckedChanged
    ''' added to this Handles list for its edits to be flagged.
    ''' </summary>
    Private Sub chkPulsantiStakeGriglia_CheckedChanged(sender As Object, e As EventArgs) Handles chkPulsantiStakeGriglia.CheckedChanged, chkGrigliaMostraSc.CheckedChanged, chkProgressivoGriglia.CheckedChanged, chkGraficoGriglia.CheckedChanged, chkGridShowWOM.CheckedChanged, chkGridColVolumi.CheckedChanged, chkGridColoreNome.CheckedChanged, chkGridColUQS.CheckedChanged, chkGrigliaColScalper.CheckedChanged, chkAutomazioneGriglia.CheckedChanged, chkGrigliaNascSel.CheckedChanged, ChkRigaTitoliGriglia.CheckedChanged, chkGridColPulsCandle.CheckedChanged, chkGrigliaPrevisioneEsito.CheckedChanged
        editato_prop_griglia = True
    End Sub

    Private Sub NUD_Scalper_Back_ValueChanged(sender As Object, e As EventArgs) Handles NUD_Scalper_Back.ValueChanged, NUD_Scalper_Lay.ValueChanged
        editato_prop_griglia = True
    End Sub


    ''' <summary>
    ''' The editor is shown only when exactly one row is selected, and it is loaded from that row's
    ''' second column (SubItems(1)). For example, selecting a row whose second column reads 45 shows
    ''' the editor set to 45. If the converted value is outside the NumericUpDown range, setting
    ''' Value throws ArgumentOutOfRangeException. The empty Catch swallows it, and the editor keeps
    ''' its previous value.
    ''' </summary>
    Private Sub lvRaceTimes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvRaceTimes.SelectedIndexChanged
        Try

            NUD_Race_Time.Visible = lvRaceTimes.SelectedItems.Count = 1

            If lvRaceTimes.SelectedItems.Count = 1 Then
                NUD_Race_Time.Value = BTCint(lvRaceTimes.SelectedItems(0).SubItems(1).Text)
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Writes the editor's value back to the selected row's second column, so changing it to 50
    ''' makes that cell read 50. Loading a row in lvRaceTimes_SelectedIndexChanged also fires this
    ''' handler when the value differs, which rewrites the cell in the editor's own formatting. With
    ''' zero or several rows selected, nothing is written.
    ''' </summary>
    Private Sub NUD_Race_Time_ValueChanged(sender As Object, e As EventArgs) Handles NUD_Race_Time.ValueChanged
        If lvRaceTimes.SelectedItems.Count = 1 Then
            lvRaceTimes.SelectedItems(0).SubItems(1).Text = NUD_Race_Time.Value.ToString
        End If
    End Sub


    Private Sub PageLadder_Click(sender As Object, e As EventArgs) Handles PageLadder.Click

    End Sub

    ''' <summary>
    ''' Moves the single selected column up one place by removing it and reinserting it at the
    ''' previous index. For example, an item at index 2 is removed and then inserted at 1, while an
    ''' item at index 0 stays put. The index is read before Remove because Remove renumbers the
    ''' items after it.
    ''' </summary>
    Private Sub BtnUpColSR_Click(sender As Object, e As EventArgs) Handles BtnUpColSR.Click
        If lv_ColonneSR.SelectedItems.Count = 1 Then
            Dim itm As ListViewItem = lv_ColonneSR.SelectedItems.Item(0)
            Dim p As Integer = itm.Index
            If p > 0 Then
                lv_ColonneSR.Items.Remove(itm)
                lv_ColonneSR.Items.Insert(p - 1, itm)
                ' EnsureVisible scrolls the list so the moved item stays in view after the
                ' reinsert.
                lv_ColonneSR.Items.Item(p - 1).EnsureVisible()
                If GLOB_ISTEMASCURO Then
                    forzaRidisegnoOltreHeader(lv_ColonneSR)
                End If
                editate_colonne_sr = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' This mirrors BtnUpColSR_Click. With 5 items, an item at index 4 fails the test 4 &lt; 4 and
    ''' stays last, while an item at index 1 ends up at index 2.
    ''' </summary>
    Private Sub BtnDownColSR_Click(sender As Object, e As EventArgs) Handles BtnDownColSR.Click
        If lv_ColonneSR.SelectedItems.Count = 1 Then
            Dim itm As ListViewItem = lv_ColonneSR.SelectedItems.Item(0)
            Dim p As Integer = itm.Index
            If p < lv_ColonneSR.Items.Count - 1 Then
                lv_ColonneSR.Items.Remove(itm)
                lv_ColonneSR.Items.Insert(p + 1, itm)
                lv_ColonneSR.Items.Item(p + 1).EnsureVisible()
                If GLOB_ISTEMASCURO Then
                    forzaRidisegnoOltreHeader(lv_ColonneSR)
                End If
                editate_colonne_sr = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any click in the list counts as a column edit, including one that only selects an item.
    ''' </summary>
    Private Sub lv_ColonneSR_Click(sender As Object, e As EventArgs) Handles lv_ColonneSR.Click
        editate_colonne_sr = True
    End Sub

    ''' <summary>
    ''' While the default column set is checked, every control that changes the custom column list
    ''' or its order is disabled, and unchecking enables them again. editate_colonne_sr is not
    ''' raised here.
    ''' </summary>
    Private Sub chkColSRDefault_CheckedChanged(sender As Object, e As EventArgs) Handles chkColSRDefault.CheckedChanged
        BtnTuColSR.Enabled = Not chkColSRDefault.Checked
        BtnNeColSR.Enabled = Not chkColSRDefault.Checked
        lv_ColonneSR.Enabled = Not chkColSRDefault.Checked
        BtnUpColSR.Enabled = Not chkColSRDefault.Checked
        BtnDownColSR.Enabled = Not chkColSRDefault.Checked
        If GLOB_ISTEMASCURO Then
            forzaRidisegnoOltreHeader(lv_ColonneSR)
        End If
    End Sub

    ''' <summary>
    ''' The dark-theme redraw of the column list is also done once, when the form is first shown, in
    ''' addition to the calls after reordering and enabling changes.
    ''' </summary>
    Private Sub frmOpzioni_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If GLOB_ISTEMASCURO Then
            forzaRidisegnoOltreHeader(lv_ColonneSR)
        End If
    End Sub

    ''' <summary>
    ''' Restores the general tab. Both members of each radio pair are assigned, the default one True
    ''' and the others False. No edit flag is raised here.
    ''' </summary>
    Private Sub BtnDefault_Click(sender As Object, e As EventArgs) Handles BtnDefaultGen.Click
        chkplnetto.Checked = True
        chkConfermaChiusura.Checked = True
        chkBarraPulsantiCompatta.Checked = False
        chkConfermaAddMon.Checked = True
        chkConfermaAddPref.Checked = True
        chkAddSignalsToMonitor.Checked = False
        chkOverUnderSR.Checked = True

        rbWOM1.Checked = True
        rbWOM2.Checked = False
        rbWOM3.Checked = False
        chkRegistraDatiStorici.Checked = True
        chkPromemoriaLic.Checked = True
        NUD_MonitorMkt.Value = 50
        rbPercEsposizione.Checked = False
        rbPercSaldo.Checked = True

        chkMessaggiAutomazione.Checked = False

    End Sub

    ''' <summary>
    ''' Restores the market window tab with every section and sub-tab shown, and with markets
    ''' opening in the ladder view rather than the grid or traderscopio views. No edit flag is
    ''' raised.
    ''' </summary>
    Private Sub BtnDefaultMkt_Click(sender As Object, e As EventArgs) Handles BtnDefaultMkt.Click
        chkUnaFinestraMercato.Checked = True
        chkApriMktIngrandita.Checked = True
        chkBarraPulsanti.Checked = True
        chkBarraProb.Checked = True
        chkBarraStato.Checked = True
        chkFMmostraStato.Checked = True
        chkFMmostraMaxMinPL.Checked = True
        chkFMmostraBetDelay.Checked = True
        chkFMmostraLastUpdate.Checked = True
        chkFMmostraLiq.Checked = True
        chkFMFreqAgg.Checked = True
        chkFMmostraAbbinate.Checked = True
        chkFMmostraLastSusp.Checked = True
        chkFMKTSchedaLadder.Checked = True
        chkFMKTSchedaRiepilogo.Checked = True
        chkFMKTPending.Checked = True
        chkFMKTSchedaLog.Checked = True
        chkFMKTSchedaStatistiche.Checked = True
        chkFMKTSchedaTradescopio.Checked = True
        chkFMKTPredictor.Checked = True

        rbOpenGrid.Checked = False
        rbOpenLadder.Checked = True
        rbOpenTraderscopio.Checked = False
    End Sub

    ''' <summary>
    ''' Restores the live results tab with every event type and bar turned on. No edit flag is
    ''' raised.
    ''' </summary>
    Private Sub BtnDefaultLive_Click(sender As Object, e As EventArgs) Handles BtnDefaultLive.Click
        chkLiveResults.Checked = True
        chkTimeBar.Checked = True
        chkEventiGoals.Checked = True
        chkEventiCartellini.Checked = True
        chkEventiTiri.Checked = True
        ChkEventiSostituzioni.Checked = True
        chkEventiCorners.Checked = True
        chkEventiVar.Checked = True
        chkScoreBar.Checked = True
        chkCartelliniBarraRis.Checked = True
        chkRisultatiImposs.Checked = True
        chkBloccaPuntaScImp.Checked = True
    End Sub

    ''' <summary>
    ''' NumericUpDown.Value is Decimal, so the fractional frequencies use the D suffix. editato_hb
    ''' is set at the end even when chkHeartBeat was already unchecked, because in that case its
    ''' CheckedChanged handler does not fire.
    ''' </summary>
    Private Sub BtnDefaultBF_Click(sender As Object, e As EventArgs) Handles BtnDefaultBF.Click
        rbAPIStream.Checked = True
        rbAPING.Checked = False
        NUD_StreamFreq.Value = 0.5D
        NUP_Conflation.Value = 200
        NUD_NGFreq.Value = 0.5D
        NUP_MaxRichiesteSec.Value = 15
        chkESAResubscribe.Checked = False
        chkQuoteVirt.Checked = True

        chkNascondiSaldo.Checked = False
        chkMostraIdUtente.Checked = False


        chksaldo.Checked = True
        CBTimeSaldo.SelectedItem = 60


        chkHeartBeat.Checked = False
        chkGestioneSessione.Checked = False
        chkRegulatorNotAvailable.Checked = False
        editato_hb = True
    End Sub

    ''' <summary>
    ''' Every control set here has a handler that raises editato_prop_griglia, but a handler fires
    ''' only when its value actually changes. The explicit assignment at the end covers the case
    ''' where the grid tab already held all the default values.
    ''' </summary>
    Private Sub BtnDefaultGrid_Click(sender As Object, e As EventArgs) Handles BtnDefaultGrid.Click
        UDNColPunta.Value = 3
        UDNColBanca.Value = 3
        rbGraficoGrigliaBarre.Checked = True
        rbGraficoGrigliaLinee.Checked = False
        cmbTimeFrameGriglia.SelectedIndex = 0
        rbAbbina.Checked = True
        rbProponi.Checked = False
        chkPulsantiStakeGriglia.Checked = True
        chkGrigliaMostraSc.Checked = True
        chkProgressivoGriglia.Checked = True
        chkGridColoreNome.Checked = False
        chkGrigliaNascSel.Checked = True
        ChkRigaTitoliGriglia.Checked = True
        chkGrigliaPrevisioneEsito.Checked = True
        chkGridColPulsCandle.Checked = True
        chkGridColUQS.Checked = True
        chkGridShowWOM.Checked = True
        chkGrigliaColScalper.Checked = False
        NUD_Scalper_Back.Value = 0
        NUD_Scalper_Lay.Value = 0
        chkGridColVolumi.Checked = True
        chkGraficoGriglia.Checked = True
        chkAutomazioneGriglia.Checked = True
        editato_prop_griglia = True
    End Sub

    ''' <summary>
    ''' editato_trading is raised only through the change handlers of the controls assigned here, so
    ''' it stays as it was when they all already held their defaults. Unchecking
    ''' chkMonitorAutoRemove also disables NUD_MonitorAutoRemove and chkAutoRemoveSoloNoSc through
    ''' that checkbox's handler.
    ''' </summary>
    Private Sub BtnDefaultTrading_Click(sender As Object, e As EventArgs) Handles BtnDefaultTrading.Click
        chkConfermaScomm.Checked = True
        chkTrading.Checked = False
        UDTradingOffset.Value = 3
        chkScommesseSmart.Checked = False
        chkIPR.Checked = True
        chkAddToMonitorOnBet.Checked = False
        chkMonitorAutoRemove.Checked = False
        chkAutoRemoveSoloNoSc.Checked = False
        NUD_MonitorAutoRemove.Value = 1
        NUP_liabilitylimit.Value = 1000
        NUP_Market_liabilitylimit.Value = 1000

        ' The ten stake buttons hold their amounts as text, rising from 1 to 200. editati_stakes
        ' is raised explicitly because changing Text fires no handler in this file.
        Button1.Text = 1.ToString
        Button2.Text = 2.ToString
        Button3.Text = 5.ToString
        Button4.Text = 10.ToString
        Button5.Text = 15.ToString
        Button6.Text = 20.ToString
        Button7.Text = 25.ToString
        Button8.Text = 50.ToString
        Button9.Text = 100.ToString
        Button10.Text = 200.ToString
        chkNetButton.Checked = True
        editati_stakes = True
    End Sub

    ''' <summary>
    ''' Restores the cash-out tab. None of these controls has a change handler in this file, and no
    ''' edit flag is raised.
    ''' </summary>
    Private Sub BtnDefaultCO_Click(sender As Object, e As EventArgs) Handles BtnDefaultCO.Click
        chkQuoteLive.Checked = True
        chkConfermaCashOut.Checked = True
        chkCancellaScCashOut.Checked = True
        chkCashoutPercBook.Checked = False
        NUD_PercBanca.Value = 75
        NUD_PercPunta.Value = 125
        chkCOAltraSel.Checked = True

        chkEscludiMieScCashOut.Checked = False
        rb_tq_disponibile.Checked = True

        chkConfermaVoid.Checked = True
        chkCancellaScVoid.Checked = True
        NUP_AutoCashoutSelez.Value = 1
        NUP_AutoCashoutGlob.Value = 1
        rbLadderColCash_Distr.Checked = True

    End Sub


    ''' <summary>
    ''' These defaults are positions in each list, not values. Each combo must hold more items than
    ''' the index given (CmbRSI needs at least 11), or setting SelectedIndex throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Private Sub BtnDefaultGrafici_Click(sender As Object, e As EventArgs) Handles BtnDefaultGrafici.Click

        chkCandleStickVolume.Checked = True
        rbCSZoomAuto1.Checked = True
        CmbChartTimeframe.SelectedIndex = 1
        rbLinZoomAuto1.Checked = True
        CmbChartFreq.SelectedIndex = 2
        CmbRSI.SelectedIndex = 10
        chkRealTimeChartVol.Checked = True
        CmbSecondiRTCharts.SelectedIndex = 2
    End Sub


    ''' <summary>
    ''' The cell width, cell height and chart width combos are chosen by item, so "40", "16" and
    ''' "150" must equal their entries as strings.
    ''' </summary>
    Private Sub BtnDefaultLadder_Click(sender As Object, e As EventArgs) Handles BtnDefaultLadder.Click
        RBColPB1.Checked = True
        RBOrdina1.Checked = True
        rbGraficoLadderScambi.Checked = True
        cmblargcelle.SelectedItem = "40"
        cmbAltCelle.SelectedItem = "16"
        NUP_NLadders.Value = 3

        chkgraficosxladder.Checked = True
        cmbLargGraf.SelectedItem = "150"
        chkladdergrafprob.Checked = True
        cmbTimeFrameGrSX.SelectedIndex = 1

        chkAbbNonAbbLadder.Checked = True
        chkProgressivoLadder.Checked = True
        chkUQSNomeSel.Checked = True
        chkladdervolumeperc.Checked = False
        chkVolumiRec.Checked = True
        UDTimeRec.Value = 600
        cmbquoteTendenza.SelectedIndex = 0

        NudSchedaLadder1.Value = 255
        NudSchedaLadder2.Value = 255
        NudSchedaLadder3.Value = 255
        NudSchedaLadder4.Value = 255
        NudSchedaLadder5.Value = 100

        chkQuotaPiazzaSL.Checked = True
        chkTrackingMouse.Checked = True
        chkStartingPrices.Checked = True

        chkAutoCentraLadders.Checked = False
        chkCentraLadderSosp.Checked = False
        NUD_AutoCentraL.Value = 10

        chkPuntaSX.Checked = False
        chkMostraUVSinRigaUQS.Checked = True

        chkPanel1R.Checked = True
        ' The letter string sets the default order of the toolbar labels. P, W, L and M map to
        ' TSL_Ladder_1R_Pos, TSL_Ladder_1R_Wom, TSL_Ladder_1R_LTP and TSL_Ladder_1R_Matched, in
        ' that order, and any letter without a Case is skipped.
        Dim elementi_1r() = Split("P,W,L,M", ",")
        Dim listalabels As New List(Of ToolStripLabel)
        For Each elemento In elementi_1r
            Select Case elemento
                Case "P"
                    listalabels.Add(TSL_Ladder_1R_Pos)
                Case "W"
                    listalabels.Add(TSL_Ladder_1R_Wom)
                Case "L"
                    listalabels.Add(TSL_Ladder_1R_LTP)
                Case "M"
                    listalabels.Add(TSL_Ladder_1R_Matched)
            End Select
        Next
        ' Clearing the strip before AddRange rebuilds it in exactly the order of listalabels,
        ' instead of appending to the labels already present.
        TS_Ladder1ROrder.Items.Clear()
        TS_Ladder1ROrder.Items.AddRange(listalabels.ToArray)

        chkPanel3R.Checked = True
        chkLadderSintesiSc.Checked = True
        chkMieScommSuColPrezzo.Checked = False
        chkPIQ.Checked = True
        chkColCashout.Checked = True
        chkColonnaVolumi.Checked = True

    End Sub


    ''' <summary>
    ''' The open button is usable only while at least one log file is selected.
    ''' </summary>
    Private Sub lvFilesLog_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvFilesLog.SelectedIndexChanged
        BtnApriLog.Enabled = lvFilesLog.SelectedIndices.Count > 0
    End Sub

    ''' <summary>
    ''' This handler is shared by the trading tab's checkboxes. chkMonitorAutoRemove has its own
    ''' handler, which raises the same flag.
    ''' </summary>
    Private Sub checkboxes_tabTrading(sender As Object, e As EventArgs) Handles chkScommesseSmart.CheckedChanged, chkTrading.CheckedChanged, chkIPR.CheckedChanged, chkAddToMonitorOnBet.CheckedChanged, chkConfermaScomm.CheckedChanged
        editato_trading = True
    End Sub

    Private Sub UDTradingOffset_ValueChanged(sender As Object, e As EventArgs) Handles UDTradingOffset.ValueChanged, NUD_MonitorAutoRemove.ValueChanged
        editato_trading = True
    End Sub

    Private Sub NUP_liabilitylimit_ValueChanged(sender As Object) Handles NUP_liabilitylimit.ValueChanged, NUP_Market_liabilitylimit.ValueChanged
        editato_trading = True
    End Sub

    ''' <summary>
    ''' Both combo boxes are painted by the shared routine BT_COMBO_DrawItem2, which gets the
    ''' raising combo as sender.
    ''' </summary>
    Private Sub cmbConfigurazioni_DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs) Handles cmbConfigurazioni.DrawItem, CmbTipoMercato.DrawItem
        BT_COMBO_DrawItem2(sender, e)
    End Sub
End Class
