' Handles clicks and selections from the main form's menus, toolbar buttons and status-strip
' items. Most handlers do one of two things. Some open a secondary form, often one held in a
' global variable and created on first use. Others pass a string to explorer.exe, chosen by
' ExchangeJurisdiction and, for IT, by MODOXTRADER. Trading toggles write their state to
' BTOptions.Trading and to the INI file through scriviChiaveINIBool. SetLanguage derives a culture
' from the jurisdiction and reapplies the form's localized resources, and many handlers stamp
' LASTACTIVITYTIME and end silently on any exception.
Imports System.Globalization
Imports System.Threading

Partial Public Class frmMain
	Inherits Form

	''''''''''''                   menu principale            ''''''''

	Private Sub lblsuggerimento_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblsuggerimento.LinkClicked
		LASTACTIVITYTIME = Now
		Dim sito As String = ""
		' sito stays empty when ExchangeJurisdiction is none of IT, ES or COM, and explorer.exe is
		' still started with that empty argument.
		If ExchangeJurisdiction = "IT" Then
			If MODOXTRADER Then
				sito = AESD("FviaxpGKRKM+o3jdkz6w+B==2qtMSjWKzST5/DiqHOGL5wGnS6hj0Fg9qmKmbPKlxgG=", API_KEY)
			Else
				sito = AESD("82zN+rcBzQXsEATNmc9ZAf==OwV2GzrdnH56a6INPf6lcQU0PGE8AGV9lb3i1z73CMFeQ3mJiWX7zdJajsOfbMrO", API_KEY)
			End If
		ElseIf ExchangeJurisdiction = "ES" Then
			sito = AESD("V8DvzOwGRpcfaErOnFxCBe==Q/wVWCvqiNc/gh+OL0lnlJ0Fd1O0Qd3K3JHSdBJcxXiqkXdly7gE1vojn8weY4kt", API_KEY)
		ElseIf ExchangeJurisdiction = "COM" Then
			sito = AESD("YS8gr54gPzxtp57GfCheMb==ToQMarB5lhB+ksnjJt3DGqIjR/3fG21s6/S8cUL2QJoZPZvDMPras4q0isw6Mp8o", API_KEY)
		End If
		' The string returned by AESD for the chosen literal and API_KEY is handed to explorer.exe
		' through the shell, and a failed start is caught and ignored.
		Dim pinfo As New ProcessStartInfo
		pinfo.UseShellExecute = True
		pinfo.FileName = "explorer.exe"
		pinfo.Arguments = sito
		Try
			Process.Start(pinfo)
		Catch ex As Exception
		End Try
	End Sub

	Private Sub TSStatoDati_Click(sender As Object, e As EventArgs) Handles TSStatoDati.Click
		MainRicevitoreRIS.Scrivifrmdatilive()
		GLOB_frmdatilive.Show()
	End Sub

	Private Sub TSMI_StatoRisultatiLive_Click(sender As Object, e As EventArgs) Handles TSMI_StatoRisultatiLive.Click
		Try
			' The form is only refreshed and shown when live results are enabled in the options
			' and a receiver object exists; otherwise the click does nothing.
			If BTOptions.Risultati.RisultatiLiveAttivi AndAlso MainRicevitoreRIS IsNot Nothing Then
				MainRicevitoreRIS.Scrivifrmdatilive()
				GLOB_frmdatilive.Show()
			End If
		Catch ex As Exception
		End Try
	End Sub

	Private Sub TSMI_DettagliMercatiMonitorati_Click(sender As Object, e As EventArgs) Handles TSMI_TabelloneMercati.Click
		Try


			InvocaFormWatchList()

		Catch ex As Exception
		End Try
	End Sub

	Private Sub TSSL_Monitorati_Click(sender As Object, e As EventArgs) Handles TSSL_Monitorati.Click
		LASTACTIVITYTIME = Now
		CreaFrmMonitor(True)
	End Sub


	Private Sub CalcolatriceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CalcolatriceToolStripMenuItem.Click
		Try
			Process.Start("calc.exe")
		Catch ex As Exception

		End Try
	End Sub

	Private Sub Encript_TSMI_Click(sender As Object, e As EventArgs) Handles Encript_TSMI.Click

	End Sub

	Private Sub DecriptToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DecriptToolStripMenuItem.Click
	End Sub

	Private Sub TSMI_News_Click(sender As Object, e As EventArgs) Handles TSMI_News.Click
		LASTACTIVITYTIME = Now
		Dim sito As String = ""
		' Uses the same jurisdiction and MODOXTRADER selection as the suggestion link, but with
		' different encoded strings.
		If ExchangeJurisdiction = "IT" Then
			If MODOXTRADER Then
				sito = AESD("LO0exIWU3v+/S1VVxTFvAD==Rmu7XS0nf/8Kn3Vgl0hw0hg0lnSVVQoaEzDcjDRZoqY=", API_KEY)
			Else
				sito = AESD("+mJd2Myfud6MB+vcGVd5MC==Mng6ZCcV6xdAf0q0P95RN0dGKyvDlkD4U2cTGcYRyQK=", API_KEY)
			End If
		ElseIf ExchangeJurisdiction = "ES" Then
			sito = AESD("/jSUyjmL3V5knh0sypCvJx==2TG2eaKMUKTG4wUD2FYSyuINpRAq4Vf+JZwmrP2oCan=", API_KEY)
		ElseIf ExchangeJurisdiction = "COM" Then
			sito = AESD("QJjAhQtHVO3k9dUMc66EwI==ToLY6Vg8qsvj+JQMXkzp7rtJT5T0wT1Brn+CWRsOanc=", API_KEY)
		End If
		Dim pinfo As New ProcessStartInfo
		pinfo.UseShellExecute = True
		pinfo.FileName = "explorer.exe"
		pinfo.Arguments = sito
		Try
			Process.Start(pinfo)
		Catch ex As Exception
		End Try
	End Sub


	Private Sub TSCB_Ripetizioni_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TSCB_Ripetizioni.SelectedIndexChanged
		Try


			' The selected index is the repetition count itself, so item 0 means no repetition.
			' For example, choosing index 3 sets RIP_NUMERO to 3, shows "3" on the drop-down
			' button, switches fill-or-kill off and saves that, and paints the button gold.
			BTOptions.Trading.RIP_NUMERO = TSCB_Ripetizioni.SelectedIndex

			TSDDB_Ripeti.Text = BTOptions.Trading.RIP_NUMERO.ToString

			' Repetition and fill-or-kill exclude each other. A count above zero forces FOK off
			' and persists it, and the FOK button stays disabled until the count is back to 0.
			If BTOptions.Trading.RIP_NUMERO > 0 Then
				' If the button was checked, unchecking it here also raises
				' TSB_Fillorkill_CheckedChanged, which writes the same value to BTOptions and the
				' INI file.
				TSB_Fillorkill.Checked = False
				BTOptions.Trading.FOK_ATTIVO = False
				scriviChiaveINIBool("Trading", "FillOrKillON", BTOptions.Trading.FOK_ATTIVO)
			End If
			TSB_Fillorkill.Enabled = (BTOptions.Trading.RIP_NUMERO = 0)
			If TSCB_Ripetizioni.SelectedIndex = 0 Then
				TSDDB_Ripeti.BackColor = SystemColors.Control
			Else
				TSDDB_Ripeti.BackColor = Color.Gold
			End If
			' The text colour is derived from whichever background was just chosen, so it is
			' recalculated for both the gold and the system colour.
			TSDDB_Ripeti.ForeColor = IdealTextColor(TSDDB_Ripeti.BackColor)
			TSDDB_Ripeti.HideDropDown()
		Catch ex As Exception
		End Try
	End Sub


	Private Sub TSB_StopLoss_CheckedChanged(sender As Object, e As EventArgs) Handles TSB_StopLoss.CheckedChanged
		' The new state is saved at once, so the INI value follows every check or uncheck of the
		' button.
		BTOptions.Trading.SL_ATTIVO = TSB_StopLoss.Checked
		scriviChiaveINIBool("Trading", "StopLossOn", BTOptions.Trading.SL_ATTIVO)
	End Sub


	Private Sub TSB_Fillorkill_CheckedChanged(sender As Object, e As EventArgs) Handles TSB_Fillorkill.CheckedChanged
		BTOptions.Trading.FOK_ATTIVO = TSB_Fillorkill.Checked
		scriviChiaveINIBool("Trading", "FillOrKillON", BTOptions.Trading.FOK_ATTIVO)
	End Sub

	Private Sub TSMI_TT_Click(sender As Object, e As EventArgs) Handles TSMI_TT.Click
		' A single frmTT instance is created on first use and reused afterwards; BringToFront
		' lifts it when it is already open behind other windows.
		If GLOB_frmTT Is Nothing Then GLOB_frmTT = New frmTT
		GLOB_frmTT.Show()
		GLOB_frmTT.BringToFront()
	End Sub

	Private Sub TSB_TT_Click(sender As Object, e As EventArgs) Handles TSB_TT.Click
		' The toolbar button reuses the menu item's handler, so both entry points follow the same
		' path.
		TSMI_TT.PerformClick()
	End Sub

	Private Sub ChiudiTutteLeFinestreMercatoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ChiudiTutteLeFinestreMercatoToolStripMenuItem.Click
		Dim required As Boolean
		Try
			' Closing a form changes Application.OpenForms, which would break an ongoing For Each,
			' so each pass closes one frmMercato and restarts until a pass finds none.
			Do
				required = False
				For Each frm As frmMercato In Application.OpenForms.OfType(Of frmMercato)()
					frm.Close()
					required = True
					Exit For
				Next

			Loop While required
		Catch ex As Exception
		End Try

	End Sub

	Private Sub TSL_Simulazione_MouseDown(sender As Object, e As MouseEventArgs) Handles TSL_Simulazione.MouseDown
		Try
			LASTACTIVITYTIME = Now
			' Only a double click counts: it unchecks the simulation menu item before calling
			' SimulationModeSwitch.
			If e.Clicks = 2 Then
				TSMI_ModalitàSimulazione.Checked = False
				SimulationModeSwitch(True, False)
			End If
		Catch ex As Exception
		End Try
	End Sub

	Private Sub TSB_Notizia_Click(sender As Object, e As EventArgs) Handles TSB_Notizia.Click
		LASTACTIVITYTIME = Now
		Try
			' The button's Tag holds the argument for explorer.exe, and nothing is launched while
			' Tag is Nothing.
			If TSB_Notizia.Tag IsNot Nothing Then
				Dim pinfo As New ProcessStartInfo
				pinfo.UseShellExecute = True
				pinfo.FileName = "explorer.exe"
				pinfo.Arguments = CStr(TSB_Notizia.Tag)
				Process.Start(pinfo)
			End If
		Catch ex As Exception
		End Try

	End Sub

	Private Sub StakePuntaToolStripMenuItem_Click(sender As Object, e As EventArgs) _
		Handles StakePuntaToolStripMenuItem.Click,
			ProfittoToolStripMenuItem.Click,
			ProfittoTickToolStripMenuItemP.Click,
			PayoutPToolStripMenuItem.Click, SaldoPuntaToolStripMenuItem.Click

		' sender is read through late binding, so any clicked item exposing Text, Tag and Image
		' works. The drop-down then shows the chosen stake type, and its Tag carries the item's
		' value.
		TSDD_TipoStakePunta.Text = sender.text
		TSDD_TipoStakePunta.Tag = sender.tag
		TSDD_TipoStakePunta.Image = sender.image


	End Sub

	Private Sub StakeBancaToolStripMenuItem_Click(sender As Object, e As EventArgs) _
		Handles StakeBancaToolStripMenuItem.Click,
			ResponsabilitàToolStripMenuItem.Click,
			ProfittoTickToolStripMenuItemB.Click,
			PayoutBToolStripMenuItem.Click,
			SaldoBancaToolStripMenuItem.Click

		TSDD_TipoStakeBanca.Text = sender.text
		TSDD_TipoStakeBanca.Tag = sender.tag
		TSDD_TipoStakeBanca.Image = sender.image
	End Sub

	Private Sub btnAccedi_Click(sender As Object, e As EventArgs) Handles btnAccedi.Click
		' The button is hidden before DoLogin runs, so it cannot be pressed again during the login
		' call.
		btnAccedi.Visible = False
		DoLogin()
	End Sub

	Private Sub TSMI_Preferiti_Click(sender As Object, e As EventArgs) Handles TSMI_Preferiti.Click
		If GLOB_frmpreferiti Is Nothing Then GLOB_frmpreferiti = New frmPreferiti
		GLOB_frmpreferiti.Show()
		GLOB_frmpreferiti.BringToFront()
		If GLOB_ISTEMASCURO Then
			forzaRidisegnoOltreHeader(GLOB_frmpreferiti.ListPreferiti)
		End If
	End Sub

	Private Sub SetLanguage()
		Try

			Dim cult As System.Globalization.CultureInfo
			' IT and ES force their own language. COM follows BTOptions.Generale.language and
			' falls back to en-GB for unknown values, and any other jurisdiction gets en.
			If ExchangeJurisdiction = "IT" Then
				' GetCultureInfo returns a read-only shared culture, so a clone gives a separate
				' instance that is assigned to the thread and stored.
				cult = CType(CultureInfo.GetCultureInfo("it").Clone, CultureInfo)
			ElseIf ExchangeJurisdiction = "ES" Then
				cult = CType(CultureInfo.GetCultureInfo("es").Clone, CultureInfo)
			ElseIf ExchangeJurisdiction = "COM" Then
				Select Case BTOptions.Generale.language
					Case "en"
						cult = CType(CultureInfo.GetCultureInfo("en-GB", False).Clone, CultureInfo)
					Case "it"
						cult = CType(CultureInfo.GetCultureInfo("it", False).Clone, CultureInfo)
					Case "es"
						cult = CType(CultureInfo.GetCultureInfo("es", False).Clone, CultureInfo)
					Case Else
						cult = CType(CultureInfo.GetCultureInfo("en-GB", False).Clone, CultureInfo)
				End Select
			Else
				cult = CType(CultureInfo.GetCultureInfo("en", False).Clone, CultureInfo)
			End If
			' The thread cultures must be set before resources are applied and before My.Resources
			' is read below, because both lookups depend on the current UI culture.
			Thread.CurrentThread.CurrentUICulture = cult
			Thread.CurrentThread.CurrentCulture = cult

			BTDATEFORMAT = cult.DateTimeFormat
			BTNUMBERFORMAT = cult.NumberFormat

			' Reapplies the form's own localized resources for the chosen culture, then walks each
			' top-level control through ApplyLocaleToControl.
			Dim resources As New System.ComponentModel.ComponentResourceManager(Me.GetType())
			resources.ApplyResources(Me, "$this", cult)
			For Each ctl As Control In Me.Controls
				ApplyLocaleToControl(ctl, resources, cult)
			Next ctl

			' The combo items come from code rather than the form resources, so they are rebuilt
			' from RisorseBT in the new language, with LAPSE first and PERSIST second.
			With TSCmbPersistenza
				.Items.Clear()
				.Items.Add(My.Resources.RisorseBT.PersistenzaLAPSE)
				.Items.Add(My.Resources.RisorseBT.PersistenzaPERSIST)
				.ToolTipText = My.Resources.RisorseBT.Persistenza
			End With

		Catch ex As Exception
		End Try

	End Sub


End Class
