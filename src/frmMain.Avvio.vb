' Sets up the main window at startup in two stages. The constructor fixes the Italian UI culture
' and picks names, folders and encrypted values by product (MODOXTRADER) and ExchangeJurisdiction.
' It stops the process if the shared data folder is missing, reads pre-form settings, shows a
' loading form during the update check, and fills menus and combo boxes. The Load handler
' registers the form globally, offers to end a second running instance and embeds the events form
' in the left split panel. It then reads the full configuration and applies trading options,
' colours and log cleanup.
Option Explicit On
Imports SyriRen.Strategie
Imports ScottPlot
Imports System.Globalization
Imports System.Threading
Partial Public Class frmMain
    Inherits Form

    'NEWSBAR
    Private m_NewsBarSeconds As Integer = 15
    ''' <summary>
    ''' These three timestamps start at Date.MinValue, so any comparison with the current time finds
    ''' them far in the past.
    ''' </summary>
    Private m_NewsBarActivationDate As DateTime = Date.MinValue
    Private m_LastTryAccountCurrencyRate As DateTime = Date.MinValue
    Private m_xtLastChk As DateTime = Date.MinValue

    Public Sub New()
        ' Set before InitializeComponent so that every resource lookup, including the form's own
        ' localized resources, resolves against Italian.
        Thread.CurrentThread.CurrentUICulture = CultureInfo.GetCultureInfo("it", False)
        InitializeComponent()

        DatiLicenzaXTTSMI.Visible = MODOXTRADER
        ChatsToolStripMenuItem.Visible = False
        ToolStripMenuItem8.Visible = False

        ' Nine shared StringFormat objects are built once here, one for each pairing of horizontal
        ' and vertical alignment (Near, Center, Far), and reused by drawing code.
        GLOB_sf_centrato = New StringFormat() With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
        GLOB_sf_centrosx = New StringFormat() With {.Alignment = StringAlignment.Near, .LineAlignment = StringAlignment.Center}
        GLOB_sf_centrodx = New StringFormat() With {.Alignment = StringAlignment.Far, .LineAlignment = StringAlignment.Center}
        GLOB_sf_altocentro = New StringFormat() With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Near}
        GLOB_sf_altosx = New StringFormat() With {.Alignment = StringAlignment.Near, .LineAlignment = StringAlignment.Near}
        GLOB_sf_altodx = New StringFormat() With {.Alignment = StringAlignment.Far, .LineAlignment = StringAlignment.Near}
        GLOB_sf_bassocentro = New StringFormat() With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Far}
        GLOB_sf_bassosx = New StringFormat() With {.Alignment = StringAlignment.Near, .LineAlignment = StringAlignment.Far}
        GLOB_sf_bassodx = New StringFormat() With {.Alignment = StringAlignment.Far, .LineAlignment = StringAlignment.Far}

        If MODOXTRADER = True Then
            GLOB_APPNAME = "XTrader"
            GLOBAL_nomefileini = "XTrader.ini"
        Else
            GLOB_APPNAME = "SyriRen"
            GLOBAL_nomefileini = "SyriRen.ini"
        End If

        Dim bkf As frmLoading
        ' Milliseconds elapsed since 1 January 1970, measured from local time (DateTime.Now)
        ' rather than UTC.
        idUnivoco = (DateTime.Now - New DateTime(1970, 1, 1)).TotalMilliseconds()

        ' Each jurisdiction sets its own URLBASE, shared-folder path, localized folder names and
        ' inactivity limit; COM allows 720 minutes against 20 for IT and ES.
        If ExchangeJurisdiction = "IT" Then
            If MODOXTRADER Then
                URLBASE = AESD("bOmgalpp4erzi5tpkP/7Vm==S13R2Sw5HCvwPYNlH1rwyMvQ3NpJk0scbi0yK3/qIgs=", API_KEY)
                GLOBAL_cartellafilescomuni = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\XTrader\"
            Else
                URLBASE = AESD("Z9V2fV7voRuXxdnQ2YHajW==BKN0hoI1Iw3L4gSIvZVLFq219vxqb8CXKrJJXXfr7Zh=", API_KEY)
                GLOBAL_cartellafilescomuni = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\SyriRen\"
            End If
            GLOB_STRATEGIES_FOLDER_NAME = "Strategie"
            GLOB_Cartella_TT_FOLDER_NAME = "TabellaTrader"
            GLOB_SOUNDS_FOLDER_NAME = "Suoni"
            INACTIVITYMINUTES = 20
        ElseIf ExchangeJurisdiction = "ES" Then
            URLBASE = AESD("awPptDj9K5zXXALtBY76OX==vrSiPxp7/seAJoYBEDQapx8pc2wlxCqlexsGM1SwaFT=", API_KEY)
            GLOBAL_cartellafilescomuni = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\SyriRen España\"
            GLOB_STRATEGIES_FOLDER_NAME = "Estrategias"
            GLOB_Cartella_TT_FOLDER_NAME = "TablaTrader"
            GLOB_SOUNDS_FOLDER_NAME = "Sonidos"
            INACTIVITYMINUTES = 20
        ElseIf ExchangeJurisdiction = "COM" Then
            URLBASE = AESD("OlcPqx2FqYSRX3n/VjuGHa==bY18K3EeGBBFBDlNV2FUAmKy4/j3Be7SdQsSUNnCy3yuY2NGc4qeABAm2JpJ5XL1", API_KEY)
            GLOBAL_cartellafilescomuni = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\SyriRen International\"
            GLOB_STRATEGIES_FOLDER_NAME = "Strategies"
            GLOB_Cartella_TT_FOLDER_NAME = "TradersTable"
            GLOB_SOUNDS_FOLDER_NAME = "Sounds"
            INACTIVITYMINUTES = 720
        End If

        GLOB_SETTINGS_FOLDER_NAME = "Settings"


        ' Without the shared folder the program cannot continue: after the message, End terminates
        ' the process before any settings are read.
        If Not System.IO.Directory.Exists(GLOBAL_cartellafilescomuni) Then
            ShowBT_MSGBOX(Me, My.Resources.RisorseBT.MSG_Cartella_Files_Comuni & vbNewLine & vbNewLine & GLOBAL_cartellafilescomuni & vbNewLine & vbNewLine & My.Resources.RisorseBT.MSG_Reinstallare, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.errore, "", "", Nothing, 400, 320, True, "")
            End
        End If

        ' Runs after GLOBAL_cartellafilescomuni is known, and before GLOB_ISTEMASCURO and the
        ' other options are read later in this constructor.
        ConfigLeggiPreForm()
        AddHandler SplitContainerMain.Panel2.DragEnter, AddressOf Panel2_DragEnter    ' Add event handler.
        AddHandler SplitContainerMain.Panel2.DragDrop, AddressOf Panel2_DragDrop    ' Add event handler.

        If ExchangeJurisdiction = "IT" Then
            ApiKey = "Arlw9dztq3os6EtBOFeWbF==XNIlD+9Whc7hpYtq3PSOkvD7dMugFNCeavl0h9u8E9M="
        ElseIf ExchangeJurisdiction = "COM" Then
            ApiKey = "B+ypAnYt1aCvtYXWZ+p5vi==KhWIQGm8IG4/hc9w4Xoer/KwRtcXDL3SIv0V3M1FuY1="
        ElseIf ExchangeJurisdiction = "ES" Then
            ApiKey = "AlFtRw4H3rNjOsMG7MAjCF==46mviJIIcgfwwVXcqXVOGIOj6hDPyNdSBYSfIUkPwOM="
        End If

        ' The jurisdiction-specific string chosen above is passed through AESD with API_KEY and
        ' stored back into ApiKey.
        ApiKey = AESD(ApiKey, API_KEY)
        LASTACTIVITYTIME = Now
        bkf = New frmLoading
        ' The loading form is shown and the constructor pumps messages in a loop until bkf reports
        ' onesecond; the same form is then handed to the update check and closed only after setup
        ' ends.
        With bkf
            .Visible = False
            .lblmessage.Text = My.Resources.RisorseBT.Inizializzazione_In_Corso
            .TopLevel = True
            .Show()
            Do
                Application.DoEvents()
            Loop Until .onesecond = True

        End With
        If MODOXTRADER Then
            Me.Icon = Icon.FromHandle(New Bitmap(My.Resources.RisorseBT.xt96).GetHicon())
        End If

        BTXTCheckForUpdates(bkf)

        ' Builds 349 entries, "1 tick" then "2 ticks" up to "349 ticks", so entry index = tick
        ' count − 1; Load relies on this mapping.
        For xTick As Integer = 1 To 349
            ComboOffset.Items.Add(xTick.ToString & " tick" & IIf(xTick > 1, "s", ""))
        Next
        TSMI_Preferiti.Image = My.Resources.RisorseBT._16_fav_win
        InformazioniBFTSMI.Image = GuidaExchangeTSMI.Image
        BetfairChargesToolStripMenuItem.Image = GuidaExchangeTSMI.Image
        TSB_Automazione.Image = My.Resources.RisorseBT._16_automaz
        TSCB_Ripetizioni.Items.Add(My.Resources.RisorseBT.Nessuna_Ripetizione)
        DatiLicenzaXTTSMI.Image = InserisciChiaveDiRegistrazioneToolStripMenuItem.Image
        TSB_TabelloneMercati.Image = TSMI_TabelloneMercati.Image

        ' Index 0 holds the "no repetition" entry and index n holds the text of n, so the selected
        ' index equals the repetition count up to 500.
        For xripi As Integer = 1 To 500
            TSCB_Ripetizioni.Items.Add(xripi.ToString)
        Next
        TSCB_Ripetizioni.SelectedIndex = 0

        ToolStrip1.Visible = False
        ' Mono sizes a tool strip text box on its text, so a stake of "1" would leave it 18 px wide: the
        ' layout width is its minimum.
        TSPUNTAText.TextBox.MinimumSize = TSPUNTAText.Size
        TSBANCAText.TextBox.MinimumSize = TSBANCAText.Size
        CreaMappeRighePrezzo()
        ScriviLogFile("", String.Format(My.Resources.RisorseBT.LOG_NUOVASESSIONE, GLOB_APPNAME, My.Application.Info.Version.ToString() & " " & ExchangeJurisdiction), "")

        PrecalcolaFattoriale()
        GiocoResponsabileToolStripMenuItem.Visible = (ExchangeJurisdiction = "IT")
        GuidaExchangeTSMI.Visible = (ExchangeJurisdiction = "IT") And Not MODOXTRADER
        InformazioniBFTSMI.Visible = (ExchangeJurisdiction = "IT") And Not MODOXTRADER
        BetfairChargesToolStripMenuItem.Visible = Not MODOXTRADER

        ' Both themes prepare their graphic resources whichever one is active.
        temaScuro.initializeGraphicResourses()
        temaStandard.initializeGraphicResourses()
        If MODOXTRADER Then
            PicLogoBF.Visible = False

            If GLOB_ISTEMASCURO Then
                picLogoBT.Image = InvertImageColors(My.Resources.RisorseBT.xtrader_logo4)
            Else
                picLogoBT.Image = My.Resources.RisorseBT.xtrader_logo4
            End If
            lblsuggerimento.Text = "Accedi con le tue credenziali Betfair per utilizzare XTrader." & vbNewLine & "Non hai ancora un account Betfair? Aprilo qui."
            ' Start and Length are character offsets into the text above, with vbNewLine counting
            ' as two characters: 104 through 108 are the last five characters, a space and "qui.".
            ' Editing the text moves the link.
            lblsuggerimento.LinkArea = New LinkArea() With {.Length = 5, .Start = 104}
            TSMI_GuidaDelProgramma.Text = "Guida Online di XTrader"
        End If

        ' The loading form stays open until every constructor step above has run.
        bkf.Hide()
        bkf.Close()
        If GLOB_ISTEMASCURO Then
            UseImmersiveDarkMode(Me.Handle, True)
            ApplicaSchemaColori(Me, Me.Controls)
        End If
        AggiornaIconeDarkNormal()

        Encript_TSMI.Visible = False
        DecriptToolStripMenuItem.Visible = False
    End Sub

    ''' <summary>
    ''' Sets menu and status icons for the current theme: in dark mode the same resources are passed
    ''' through InvertImageColors, so both branches set the same eight items.
    ''' </summary>
    Private Sub AggiornaIconeDarkNormal()

        Try
            'Icone menu principale
            SegnaliMenuTSMI.Image = My.Resources.RisorseBT._16_segnale
            ChiudiTutteLeFinestreMercatoToolStripMenuItem.Image = My.Resources.RisorseBT._16_window_close


            'icone tutti i suoni abilitati e disabilitati
            DisabilitaTuttiISuoniTSMI.Checked = False


            If GLOB_ISTEMASCURO Then
                TSMI_AggiornaSaldo.Image = InvertImageColors(My.Resources.RisorseBT._24_wallet_black)
                Status_Account.Image = InvertImageColors(My.Resources.RisorseBT._24_wallet_black)
                TSMI_EventiTerminati.Image = InvertImageColors(My.Resources.RisorseBT._16_finish)
                TSMI_StatoRisultatiLive.Image = InvertImageColors(My.Resources.RisorseBT._16_score)
                TSMI_Login.Image = InvertImageColors(My.Resources.RisorseBT._16_login)
                TSMI_Logout.Image = InvertImageColors(My.Resources.RisorseBT._16_logout)
                TSSL_Sounds.Image = InvertImageColors(My.Resources.RisorseBT._16_sounds_on)
                TSB_CancNonAbbSel.Image = InvertImageColors(My.Resources.RisorseBT._16_trash)


            Else
                TSMI_AggiornaSaldo.Image = My.Resources.RisorseBT._24_wallet_black
                Status_Account.Image = My.Resources.RisorseBT._24_wallet_black
                TSMI_EventiTerminati.Image = My.Resources.RisorseBT._16_finish
                TSMI_StatoRisultatiLive.Image = My.Resources.RisorseBT._16_score
                TSMI_Login.Image = My.Resources.RisorseBT._16_login
                TSMI_Logout.Image = My.Resources.RisorseBT._16_logout
                TSSL_Sounds.Image = My.Resources.RisorseBT._16_sounds_on
                TSB_CancNonAbbSel.Image = My.Resources.RisorseBT._16_trash

            End If
            ' Forces the tool strip to repaint with the new images.
            ToolStrip1.Invalidate()

        Catch ex As Exception
            Dim xmsgerror As String = String.Format("{0}.{1}({2})", System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, String.Join(",", (From x In System.Reflection.MethodBase.GetCurrentMethod.GetParameters() Select $"{x.ParameterType} {x.Name}").ToArray))
        End Try

    End Sub

    ''' <summary>
    ''' Deletes *.txt files in the top level of the Log folder whose last write is more than
    ''' BTOptions.Log.DeleteLogDays days old.
    ''' </summary>
    Private Sub CancellaLogObsoleti()

        Try

            If System.IO.Directory.Exists(GLOBAL_cartellafilescomuni & "Log\") Then
                Dim di As New System.IO.DirectoryInfo(GLOBAL_cartellafilescomuni & "Log\")
                Dim fiArr As System.IO.FileInfo() = di.GetFiles("*.txt")
                For Each fri As System.IO.FileInfo In fiArr
                    ' DateDiff with DateInterval.Day counts calendar-day boundaries crossed: with
                    ' DeleteLogDays = 7, a file written 8 days ago is deleted and one written 7
                    ' days ago is kept.
                    If DateDiff(DateInterval.Day, fri.LastWriteTime, Now) > BTOptions.Log.DeleteLogDays Then fri.Delete()
                Next
            End If

        Catch ex As Exception
            Dim xmsgerror As String = String.Format("{0}.{1}({2})", System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, String.Join(",", (From x In System.Reflection.MethodBase.GetCurrentMethod.GetParameters() Select $"{x.ParameterType} {x.Name}").ToArray))
        End Try

    End Sub

    ''' <summary>
    ''' A click counts as user activity before the monitor form is created.
    ''' </summary>
    Private Sub TSMI_MonitorMercati_Click(sender As Object, e As EventArgs) Handles TSMI_MonitorMercati.Click
        LASTACTIVITYTIME = Now
        CreaFrmMonitor(True)
    End Sub

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles Me.Load

        Try
            ' Assigned first so that code run later in this handler can reach the main form
            ' through the global.
            GLOB_MAINFORM = Me

            If MODOXTRADER Then
                Me.Text = "XTrader"
                InformazioniSuSyriRenToolStripMenuItem.Text = "Informazioni su XTrader..."
            ElseIf ExchangeJurisdiction = "IT" Then
                Me.Text = "SyriRen Italia"
            ElseIf ExchangeJurisdiction = "ES" Then
                Me.Text = "SyriRen España"
            ElseIf ExchangeJurisdiction = "COM" Then
                Me.Text = "SyriRen"
            End If

            ' The version suffix is appended to whichever title the branch above chose.
            Me.Text = Me.Text & " - " & My.Resources.RisorseBT.Versione & ": " & My.Application.Info.Version.ToString()

            If MODOXTRADER Then
                HelpProvider1.HelpNamespace = AESD("cf5vHqXZmjHOpLnIsMtb1J==1ls0Z1hCCNLIe2sJgepUrjAi6HObAYAwVdXm7/W1OyyFeI/1jpy3GWJjoYnnRh51", API_KEY)
            ElseIf ExchangeJurisdiction = "IT" Then
                HelpProvider1.HelpNamespace = AESD("5Vv6qPqbHKZUeJ2p1JshaB==0yZKogmRFyn4RyOGkls5JVwWHK+Fo1NHqKDCw1h9g9D=", API_KEY)
            ElseIf ExchangeJurisdiction = "ES" Then
                HelpProvider1.HelpNamespace = AESD("uuexhqd/HRvklrS4cz76ut==+GURZK8WQvsrGuvBwNDTPXWWUwUmNpZegkG0xSsOKNW=", API_KEY)
            ElseIf ExchangeJurisdiction = "COM" Then
                HelpProvider1.HelpNamespace = AESD("Ng/R1GCn1rAb5GTZtDsgrz==Ze2A8AkPFOk/j6lpaQFm4AfoMG9qOtUdRoqGAx7tkp3=", API_KEY)
            End If

            ' Counts running processes named after the entry assembly's file; more than one means
            ' another session is already open. The process is killed only when the dialog returns
            ' MsgBoxResult.Cancel.
            If Process.GetProcessesByName(System.IO.Path.GetFileNameWithoutExtension(System.Reflection.Assembly.GetEntryAssembly.Location)).Count > 1 Then
                If ShowBT_MSGBOX(Me, String.Format(My.Resources.RisorseBT.Avviso_Sessioni_Multiple_Testo, GLOB_APPNAME, vbNewLine & vbNewLine), String.Format(My.Resources.RisorseBT.Avviso_Sessioni_Multiple_Titolo, GLOB_APPNAME), BTMSGBoxIcon.warning, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 0, 320, False, "") = MsgBoxResult.Cancel Then
                    Process.GetCurrentProcess.Kill()
                End If
            End If


            TSSTimerSessione.Text = My.Resources.RisorseBT.Eseguire_Accesso
            ' Called before Panel1 is collapsed: a distance set on a collapsed panel is lost when
            ' the panel opens again under Mono.
            tryLoadAndSetSplitter()
            ' The events form is hosted inside Panel1: TopLevel must be False before it can be
            ' added to another control's Controls collection.
            GLOB_frmeventi = New frmEventi

            With GLOB_frmeventi
                .lbltitolomercati.Text = ""
                .lblTitoloEventi.Text = ""
                .lblcompetizione.Text = ""
                .AutoSize = False
                .WindowState = FormWindowState.Normal
                .TopLevel = False

                ' Panel1 starts collapsed, after the splitter distance has already been set.
                SplitContainerMain.Panel1Collapsed = True

                SplitContainerMain.Panel1.Controls.Add(GLOB_frmeventi)
                .Dock = DockStyle.Fill
                .Show()
            End With

            ' Interface is set up with False before the form is shown.
            setInterfaccia(False)
            Me.Show()


            'Fase di gestione files setup deprecati
            VerificaFilesSetupObsoleti()
            BTXTCheckForNews()
            tmrConnectionStatus.Start()

            TSL_Simulazione.ForeColor = IdealTextColor(TSL_Simulazione.BackColor)
            TSSL_Processors.ForeColor = IdealTextColor(TSSL_Processors.BackColor)
            ' The full configuration is read only after the form is visible; the steps below use
            ' the options it loads.
            ConfigLeggi()

            ' Maps the tick count to the combo index built in the constructor: TRADING_TICKS = 3
            ' selects index 2, "3 ticks". A value outside 1–349 throws, and the Catch skips every
            ' later step.
            ComboOffset.SelectedIndex = BTOptions.Trading.TRADING_TICKS - 1
            ' Repetition count restarts at zero each session.
            BTOptions.Trading.RIP_NUMERO = 0

            If BTOptions.Log.DeleteLog = True Then CancellaLogObsoleti()

            ' Stake boxes take the configured back and lay colours, with IdealTextColor choosing a
            ' readable text colour for each background.
            TSPUNTAText.BackColor = BTOptions.Colori.COLORESFONDOPUNTA
            TSBANCAText.BackColor = BTOptions.Colori.COLORESFONDOBANCA
            TSPUNTAText.ForeColor = IdealTextColor(TSPUNTAText.BackColor)
            TSBANCAText.ForeColor = IdealTextColor(TSBANCAText.BackColor)

        Catch ex As Exception
            Dim xmsgerror As String = String.Format("{0}.{1}({2})", System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, String.Join(",", (From x In System.Reflection.MethodBase.GetCurrentMethod.GetParameters() Select $"{x.ParameterType} {x.Name}").ToArray))
            ' Any failure in Load is logged as the method signature followed by the exception
            ' message, and the remaining steps are skipped.
            ScriviLogFile("Error", xmsgerror, "")
            ScriviLogFile("Error", ex.Message, "")
        End Try

    End Sub

    Private Sub tryLoadAndSetSplitter()
        Try
            ' The stored width (default "400") is capped at a third of the client width: a
            ' 900-pixel-wide window gives at most 300. On an exception the distance keeps its
            ' previous value.
            SplitContainerMain.SplitterDistance = Math.Min(BTCint(leggiChiaveINI("UI", "SplitMainWindow", "400")), CInt(ClientRectangle.Width / 3))
        Catch ex As Exception
            Dim xmsgerror As String = String.Format("{0}.{1}({2})", System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, String.Join(",", (From x In System.Reflection.MethodBase.GetCurrentMethod.GetParameters() Select $"{x.ParameterType} {x.Name}").ToArray))
        End Try
    End Sub

End Class
