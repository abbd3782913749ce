' Handles strategy menus and a few toolbar and market actions for the control.
' CreaMenuCartellaStrategie walks a strategy folder recursively and fills a ToolStrip collection,
' one submenu per subfolder and one item per .bts file, each tagged with its file path.
' MenuStrategie_Clicked reads that path back from the Tag and applies the strategy through
' m_btmercato. A partial-match event plays a sound in board mode. Other handlers open a chart
' window or a market window for the current m_btmercato.
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Web.HttpUtility
Imports System.Net.Http
Imports System.Reflection
Imports System.Runtime.ConstrainedExecution
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar

Partial Public Class ctlTraderscopio
    Inherits System.Windows.Forms.UserControl


    Private Sub m_btmercato_OrdineParzialmenteAbbinato(ByRef sender As Object, idScommessa As String, quantitaeseguitaOra As Decimal, quantitarimanente As Decimal, quota As Decimal, idrunner As Integer, latoback As Boolean) Handles m_btmercato.OrdineParzialmenteAbbinato
        Try

            ' The sound is played only in board mode, and only when all of these hold: more than 5
            ' seconds have passed since dataCAMBIOSIMULAZIONE, sounds are not globally disabled,
            ' the option is on, the control is visible and the WAV file exists.
            If m_modotabellone Then
                Dim x As clsBTMercato = CType(sender, clsBTMercato)

                ' The placeholders are swapped for real folders before use, so
                ' "[PROGRAMDATA]\a.wav" becomes GLOBAL_cartellafilescomuni & "a.wav". The same
                ' substitution is repeated for the play call.
                If (Now - dataCAMBIOSIMULAZIONE).TotalSeconds > 5 AndAlso Not GLOB_DisabilitaSuoni AndAlso BTOptions.Suoni.Suono8_partmatched_MON And Me.Visible AndAlso File.Exists(BTOptions.Suoni.FileWav8.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni)) AndAlso
                    Not GiaSuonatoEvento("0", "ABBPARZ", 1000) Then
                    ' The event is recorded under the same pair of keys that GiaSuonatoEvento
                    ' checked, so that later checks can see it.
                    addRegistroSuoni("0", "ABBPARZ")
                    PlayWavAsync(BTOptions.Suoni.FileWav8.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni))
                End If
            End If

        Catch ex As Exception
            String.Format("{0}.{1}({2})", MethodBase.GetCurrentMethod().ReflectedType.FullName, MethodBase.GetCurrentMethod().Name, String.Join(",", (From x As System.Reflection.ParameterInfo In MethodBase.GetCurrentMethod().GetParameters() Select $"{x.ParameterType} {x.Name}").ToArray()))
        End Try
    End Sub


    ''' <summary>
    ''' Pairs a drawn rectangle with a bet id.
    ''' </summary>
    Private Class clTS_ordinetraderscopio
        Public rect As Rectangle
        Public betid As String

    End Class

    Private Sub MenuStrategie_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' The Tag holds the strategy file path set by CreaMenuCartellaStrategie. An item
            ' without a Tag leaves nomestr as Nothing, and the Length call then throws into the
            ' Catch.
            Dim nomestr As String = CType(CType(sender, ToolStripItem).Tag, String)
            If nomestr.Length > 0 Then
                ' The file is checked again at click time, because it may have been removed after
                ' the menu was built.
                If IO.File.Exists(nomestr) Then
                    m_btmercato.ApplicaImmStrategia(MenuStrategie.Tag, nomestr, ibtr_cliccato_Strategia, True)
                End If
            End If

        Catch ex As Exception
            String.Format("{0}.{1}({2})", MethodBase.GetCurrentMethod().ReflectedType.FullName, MethodBase.GetCurrentMethod().Name, String.Join(",", (From x As System.Reflection.ParameterInfo In MethodBase.GetCurrentMethod().GetParameters() Select $"{x.ParameterType} {x.Name}").ToArray()))
        End Try
    End Sub

    Private Sub CreaMenuCartellaStrategie(ByVal cartella As String, ByRef dditems As ToolStripItemCollection)
        Try
            Dim dictStratSearch As New Dictionary(Of String, String)
            ' Subfolders are added first, each filled by a recursive call, so folder submenus come
            ' before the strategies at every level.
            For Each s As String In Directory.GetDirectories(cartella)
                Dim TSMO As ToolStripMenuItem = CType(dditems.Add(Path.GetFileName(s)), ToolStripMenuItem)
                TSMO.Image = My.Resources.RisorseBT._16_folder
                TSMO.ForeColor = temaSelezionato.menuItemFG
                TSMO.BackColor = temaSelezionato.menuItemBG
                TSMO.ImageScaling = ToolStripItemImageScaling.None
                CreaMenuCartellaStrategie(s, TSMO.DropDownItems)
            Next

            ' Files are read in path order. Each readable strategy that is not locked and not
            ' hidden goes into the dictionary, keyed by path and valued by display name.
            For Each nfstr As String In (From x As String In Directory.GetFiles(cartella, "*.bts") Order By x).ToList

                Dim strat As clStrategia = LeggiStrategiaDaFile(nfstr)
                If strat IsNot Nothing AndAlso strat.PWprotected(False) <> STRTG_protectionStatus.Locked AndAlso strat.NascondiDaMenuApplicazione = False Then
                    If strat.StrategiaRichiedeStartDaSelezione Then
                        ' A trailing comma marks strategies that need a start from a selection.
                        ' Keys are paths ending in ".bts", so the marker cannot clash with a real
                        ' key.
                        nfstr &= ","
                    End If
                    dictStratSearch.Add(nfstr, strat.nome)
                End If
            Next

            ' Items are sorted by strategy name, not file name. Two files with the same name both
            ' appear, because the key is the unique path.
            For Each coppiak As KeyValuePair(Of String, String) In (From x As KeyValuePair(Of String, String) In dictStratSearch Order By x.Value)
                Dim itemk As ToolStripItem = dditems.Add(coppiak.Value)
                Dim marker As Boolean = False

                Dim keystr As String = coppiak.Key
                ' For example, "C:\s\a.bts," gives Tag "C:\s\a.bts" and marker True.
                If keystr.EndsWith(",") Then
                    marker = True
                    keystr = keystr.TrimEnd(","c)
                End If

                itemk.Tag = keystr
                Dim ilim As Image
                ' The path is lowercased before comparing, so an entry in GLOB_strategieImmediate
                ' matches only if it is stored in lowercase. Slots 1 to 5 get their own icons, and
                ' every other strategy gets the generic one.
                If keystr.ToLower = GLOB_strategieImmediate(1) Then
                    ilim = My.Resources.RisorseBT._16_strat1
                ElseIf keystr.ToLower = GLOB_strategieImmediate(2) Then
                    ilim = My.Resources.RisorseBT._16_strat2
                ElseIf keystr.ToLower = GLOB_strategieImmediate(3) Then
                    ilim = My.Resources.RisorseBT._16_strat3
                ElseIf keystr.ToLower = GLOB_strategieImmediate(4) Then
                    ilim = My.Resources.RisorseBT._16_strat4
                ElseIf keystr.ToLower = GLOB_strategieImmediate(5) Then
                    ilim = My.Resources.RisorseBT._16_strat5
                Else
                    ilim = My.Resources.RisorseBT._16_automaz
                End If
                If marker Then
                    ' An "S" badge is drawn over the lower-right 10x10 area of the icon to flag
                    ' strategies that need a selection.
                    Dim G As Graphics = Graphics.FromImage(ilim)
                    Dim rec As Rectangle
                    rec.X = 6
                    rec.Y = 6
                    rec.Width = 10
                    rec.Height = 10
                    G.FillRectangle(Brushes.LightCoral, rec)
                    G.DrawRectangle(Pens.DarkRed, rec)
                    G.DrawString("S", m_font8bold, Brushes.White, rec, New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center})
                    G.Dispose()
                End If


                itemk.Image = ilim
                ' With no scaling, the 16-pixel icons keep their native size.
                itemk.ImageScaling = ToolStripItemImageScaling.None
                itemk.ForeColor = temaSelezionato.menuItemFG
                itemk.BackColor = temaSelezionato.menuItemBG
                AddHandler itemk.Click, AddressOf MenuStrategie_Clicked
            Next



        Catch ex As Exception
            String.Format("{0}.{1}({2})", MethodBase.GetCurrentMethod().ReflectedType.FullName, MethodBase.GetCurrentMethod().Name, String.Join(",", (From x As System.Reflection.ParameterInfo In MethodBase.GetCurrentMethod().GetParameters() Select $"{x.ParameterType} {x.Name}").ToArray()))
        End Try
    End Sub

    Private Async Sub ApriGraficoBF(ibtr As Integer)
        Try

            ' An open chart window for the same market, selection id and handicap is reused
            ' instead of opening a duplicate. All three values are compared as strings.
            For Each frm As frmDetached In Application.OpenForms.OfType(Of frmDetached)
                If frm.grafico_idmercato = m_btmercato.idMercato AndAlso frm.grafico_idsel = m_btmercato.BTRunner(ibtr).selectionId.ToString AndAlso frm.grafico_handicapsel = m_btmercato.BTRunner(ibtr).handicap.ToString Then
                    frm.Show()
                    frm.BringToFront()
                    Exit Sub
                End If
            Next
            Dim frmc As New frmDetached
            frmc.StartPosition = FormStartPosition.Manual

            frmc.Text = m_btmercato.BTRunner(ibtr).selectionNameWH & " | " & m_btmercato.getTitoloMercato
            frmc.MinimumSize = New Size(200, 200)
            frmc.Width = 340
            frmc.Height = 300
            ' These identifiers are set before Show, so the loop above can find this window on
            ' later calls.
            frmc.grafico_idmercato = m_btmercato.idMercato
            frmc.grafico_handicapsel = m_btmercato.BTRunner(ibtr).handicap.ToString
            frmc.grafico_idsel = m_btmercato.BTRunner(ibtr).selectionId.ToString
            frmc.rifCTLTS = Me
            frmc.Show()
            frmc.BringToFront()
            frmc.TopMost = True

            frmc.tipo = modMain.tipoFinestraStaccata.graficoBF

            ' The timer starts only after the first chart image has loaded. Being Async Sub, the
            ' caller does not wait for this.
            Await frmc.LoadImageGrafico
            frmc.Timer1.Start()

        Catch ex As System.Exception
            String.Format("{0}.{1}({2})", MethodBase.GetCurrentMethod().ReflectedType.FullName, MethodBase.GetCurrentMethod().Name, String.Join(",", (From x As System.Reflection.ParameterInfo In MethodBase.GetCurrentMethod().GetParameters() Select $"{x.ParameterType} {x.Name}").ToArray()))
        End Try
    End Sub

    Private Async Sub TSB_ApriFrmMkt_Click(sender As Object, e As EventArgs) Handles TSB_ApriFrmMkt.Click

        Try
            ' After the market window is created, focus returns to this control and its parent
            ' form is brought forward. If ParentForm is Nothing, the CType call throws into the
            ' Catch.
            Await GLOB_MAINFORM.creaFinestraMercato(m_btmercato.idSport, m_btmercato.idEvento, m_btmercato.idMercato, "", "", modoFinMercato.indefinito)
            Me.Select()
            CType(Me.ParentForm, Form).BringToFront()

        Catch ex As Exception
            String.Format("{0}.{1}({2})", MethodBase.GetCurrentMethod().ReflectedType.FullName, MethodBase.GetCurrentMethod().Name, String.Join(",", (From x As System.Reflection.ParameterInfo In MethodBase.GetCurrentMethod().GetParameters() Select $"{x.ParameterType} {x.Name}").ToArray()))

        End Try
    End Sub
End Class
