' Builds the market's trading grid: it works out where each optional column sits, then adds and
' formats the columns, then fills one row per runner that is shown. The column-index fields set at
' the start (a value of -1 means the column is absent) are the same indices used below to add,
' size and tooltip columns, so the order of the Columns.Add calls has to match the order in which
' those indices are given out. Runner data comes from the market book (status, active count) and
' the market catalogue (names, metadata) through each runner's two lookup indices. The last
' handlers clear any grid selection and hold off the parent's layout while the form is being
' resized.
Imports System.Reflection
Imports Betfair.ESAClient.Cache
Imports Betfair.ESAClient.Protocol
Imports Betfair.ESASwagger.Model
Imports SyriRen.modOpzioni
Imports Microsoft.VisualBasic.ApplicationServices
Imports New_WebView
Imports WindowsFormsApp7

Partial Public Class frmMercato
    Inherits Form

    '' COLONNE GRIGLIA


    '' ORDINECOLONNAED

    Public Sub InizializzaGriglia()

        Try

            ' With no market loaded there is nothing to build, so the grid is left as it is.
            If m_btmercato Is Nothing Then Exit Sub

            ' The optional chart-button column takes index 0 and pushes the selection and cash-out
            ' columns one place to the right. For example, with it shown, selection is 1 and
            ' cash-out is 2; without it they are 0 and 1.
            If BTOptions.TradingGrid.Colonna_CandleStickBtn Then
                GRIGLIACOLPULSANTEGRAF = 0
                GRIGLIACOLSELEZIONE = 1
                GRIGLIACOLCASHOUT = 2

            Else

                GRIGLIACOLPULSANTEGRAF = -1
                GRIGLIACOLSELEZIONE = 0
                GRIGLIACOLCASHOUT = 1
            End If

            ' The back-price block starts right after cash-out, or after UVS when that column is
            ' shown. With chart button and UVS both on: UVS is 3 and PRIMACOLONNAPUNTA is 4.
            If BTOptions.TradingGrid.Colonna_UVS Then
                GRIGLIACOLONNAUVS = GRIGLIACOLCASHOUT + 1
                PRIMACOLONNAPUNTA = GRIGLIACOLONNAUVS + 1

            Else
                GRIGLIACOLONNAUVS = -1
                PRIMACOLONNAPUNTA = GRIGLIACOLCASHOUT + 1

            End If

            ' Markets with fewer than 4 runners get taller rows (50 instead of 45).
            If m_numero_runners < 4 Then
                ALTEZZARIGHEGRIGLIA = 50
            Else
                ALTEZZARIGHEGRIGLIA = 45
            End If

            ' The WOM column sits between the back and lay blocks, so its index is the first back
            ' index plus the number of back columns. With PRIMACOLONNAPUNTA 4 and 3 back columns,
            ' back is at 4–6 and WOM at 7.
            GRIGLIACOLONNAWOM = BTOptions.TradingGrid.NUMCOLONNEPUNTA + PRIMACOLONNAPUNTA
            'Contatore colonne
            Dim k As Integer = BTOptions.TradingGrid.NUMCOLONNEPUNTA + BTOptions.TradingGrid.NUMCOLONNEBANCA + PRIMACOLONNAPUNTA

            ' k starts at the last lay column (4+3+3=10 in the example), and each enabled trailing
            ' column takes the next index and moves k forward: scalper 11, volume 12, and so on.
            ' Disabled columns get -1 and use no index.
            If BTOptions.TradingGrid.Colonna_Scalper Then
                GRIGLIACOLONNASCALPER = k + 1
                k = GRIGLIACOLONNASCALPER
            Else
                GRIGLIACOLONNASCALPER = -1
            End If

            If BTOptions.TradingGrid.Colonna_Volumi Then
                GRIGLIACOLONNAVOLUME = k + 1
                k = GRIGLIACOLONNAVOLUME
            Else
                GRIGLIACOLONNAVOLUME = -1
            End If

            If BTOptions.TradingGrid.Colonna_Grafico Then
                GRIGLIACOLONNAGRAFICO = k + 1
                k = GRIGLIACOLONNAGRAFICO
            Else
                GRIGLIACOLONNAGRAFICO = -1
            End If

            If BTOptions.TradingGrid.Colonna_Automazione Then
                GRIGLIACOLONNAAUTOMAZIONE = k + 1
                k = GRIGLIACOLONNAAUTOMAZIONE
            Else
                GRIGLIACOLONNAAUTOMAZIONE = -1
            End If

            With griglia

                .ColumnHeadersDefaultCellStyle.BackColor = temaSelezionato.listviewSfondoIntestazione
                .ColumnHeadersDefaultCellStyle.ForeColor = temaSelezionato.listviewTesto
                .AllowUserToResizeColumns = True
                .ColumnHeadersVisible = BTOptions.TradingGrid.mostraTitoliColonne
                ' Columns are cleared first so the grid can be rebuilt from scratch with a new
                ' layout.
                .Columns.Clear()

                If GRIGLIACOLPULSANTEGRAF > -1 Then .Columns.Add("PULSGRAFICO", "")
                'Intestazioni colonne
                If m_btmercato.numero_runners_AWLP < m_btmercato.btMarketbook.runners.Count Then
                    .Columns.Add(My.Resources.RisorseBT.SELEZIONI, My.Resources.RisorseBT.SELEZIONI_ATTIVE & " [" & m_btmercato.btMarketbook.numberOfActiveRunners.ToString & "/" & m_btmercato.btMarketbook.runners.Count.ToString & "]")
                Else
                    .Columns.Add(My.Resources.RisorseBT.SELEZIONI, My.Resources.RisorseBT.SELEZIONI_ATTIVE & " [" & m_btmercato.btMarketbook.numberOfActiveRunners.ToString & "]")
                End If

                ' Columns.Add takes the name first and the header text second, so this column and
                ' the price columns have a name but a blank header.
                .Columns.Add("Cash Out / Prob", Nothing)

                If BTOptions.TradingGrid.Colonna_UVS Then .Columns.Add(My.Resources.RisorseBT.UQS_UVS, My.Resources.RisorseBT.UQS_UVS)

                Dim colore As Color
                Dim strtesto As String
                Dim strtesto2 As String

                ' rbAbbina chooses which side fills the left block: back colours and text with
                ' Griglia_NAP = 1, or lay with Griglia_NAP = 2. The right block then gets the
                ' other side.
                If rbAbbina.Checked Then
                    colore = BTOptions.Colori.COLORESFONDOPUNTA
                    strtesto = My.Resources.RisorseBT.STRTG_tipoLato_PUNTA
                    Griglia_NAP = 1
                Else
                    colore = BTOptions.Colori.COLORESFONDOBANCA
                    strtesto = My.Resources.RisorseBT.STRTG_tipoLato_BANCA
                    Griglia_NAP = 2
                End If

                ' The left block is added in descending order, so the column next to WOM is i=1
                ' with brightness change 0. With 3 columns the factors from left to right are 0.4,
                ' 0.2 and 0. The "ATB" tag marks these columns.
                For i = BTOptions.TradingGrid.NUMCOLONNEPUNTA To 1 Step -1

                    .Columns.Add(strtesto & " " & i.ToString, Nothing)

                    .Columns(.Columns.Count - 1).Tag = "ATB"
                    .Columns(.Columns.Count - 1).DefaultCellStyle.BackColor = ChangeColorBrightness(colore, (i - 1) * 0.2)


                Next i

                .Columns.Add("WOM", "WOM")

                If rbAbbina.Checked Then
                    colore = BTOptions.Colori.COLORESFONDOBANCA
                    strtesto2 = My.Resources.RisorseBT.STRTG_tipoLato_BANCA
                Else
                    colore = BTOptions.Colori.COLORESFONDOPUNTA
                    strtesto2 = My.Resources.RisorseBT.STRTG_tipoLato_PUNTA
                End If

                ' The right block is added in ascending order, so its brightness factors grow
                ' outward from WOM (0, 0.2, 0.4). The "ATL" tag marks these columns.
                For i = 1 To BTOptions.TradingGrid.NUMCOLONNEBANCA

                    .Columns.Add(strtesto2 & " " & i, Nothing)

                    .Columns(.Columns.Count - 1).Tag = "ATL"
                    .Columns(.Columns.Count - 1).DefaultCellStyle.BackColor = ChangeColorBrightness(colore, (i - 1) * 0.2)


                Next i

                ' In a single-line If, every colon-separated statement depends on the condition,
                ' so alignment is set only on the scalper column that was just added.
                If BTOptions.TradingGrid.Colonna_Scalper Then .Columns.Add("SCALPER", "") : .Columns(.Columns.Count - 1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                'Intestazione colonna volume matched
                If BTOptions.TradingGrid.Colonna_Volumi Then .Columns.Add(My.Resources.RisorseBT.VOLUME, Nothing)

                If BTOptions.TradingGrid.Colonna_Grafico Then .Columns.Add(My.Resources.RisorseBT.GRAFICO, Nothing)

                If BTOptions.TradingGrid.Colonna_Automazione Then .Columns.Add(My.Resources.RisorseBT.Automazione.ToUpper, Nothing) : .Columns(.Columns.Count - 1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                'Formatta colonne
                If GRIGLIACOLPULSANTEGRAF > -1 Then
                    .Columns(GRIGLIACOLPULSANTEGRAF).Width = 20
                    .Columns(GRIGLIACOLPULSANTEGRAF).MinimumWidth = 18
                    .Columns(GRIGLIACOLPULSANTEGRAF).ToolTipText = My.Resources.RisorseBT.Mostra_Grafico

                End If

                .Columns(GRIGLIACOLSELEZIONE).DefaultCellStyle.Font = font10bold
                .Columns(GRIGLIACOLSELEZIONE).DefaultCellStyle.WrapMode = DataGridViewTriState.True
                .Columns(GRIGLIACOLSELEZIONE).DefaultCellStyle.Alignment = ORDINICOLONNAEDIT
                .Columns(GRIGLIACOLSELEZIONE).DefaultCellStyle.Font = font10bold
                .Columns(GRIGLIACOLSELEZIONE).Width = 220
                .Columns(GRIGLIACOLSELEZIONE).MinimumWidth = 100

                .Columns(GRIGLIACOLCASHOUT).Width = 100
                .Columns(GRIGLIACOLCASHOUT).MinimumWidth = 80

                If GRIGLIACOLONNAUVS >= 0 Then
                    .Columns(GRIGLIACOLONNAUVS).DefaultCellStyle.Font = New Font(.DefaultCellStyle.Font, FontStyle.Bold)
                    .Columns(GRIGLIACOLONNAUVS).DefaultCellStyle.ForeColor = temaSelezionato.testoLVblu
                    .Columns(GRIGLIACOLONNAUVS).Width = 65
                    .Columns(GRIGLIACOLONNAUVS).MinimumWidth = 65
                End If

                If BTOptions.TradingGrid.Colonna_Volumi Then
                    .Columns(GRIGLIACOLONNAVOLUME).Width = 120
                    .Columns(GRIGLIACOLONNAVOLUME).MinimumWidth = 60

                End If
                For i = PRIMACOLONNAPUNTA To BTOptions.TradingGrid.NUMCOLONNEPUNTA + BTOptions.TradingGrid.NUMCOLONNEBANCA + PRIMACOLONNAPUNTA
                    .Columns(i).Width = 60
                    .Columns(i).MinimumWidth = 50

                Next

                If BTOptions.TradingGrid.Colonna_Grafico Then .Columns(GRIGLIACOLONNAGRAFICO).Width = 280 : .Columns(GRIGLIACOLONNAGRAFICO).MinimumWidth = 80 : .Columns(GRIGLIACOLONNAGRAFICO).ToolTipText = MaiuscolaIniziale(My.Resources.RisorseBT.GRAFICO.ToLower)

                If BTOptions.TradingGrid.Colonna_Automazione Then .Columns(GRIGLIACOLONNAAUTOMAZIONE).Width = 120 : .Columns(GRIGLIACOLONNAAUTOMAZIONE).MinimumWidth = 100

                ' The Else part resizes WOM to 5 pixels instead of removing it, which keeps all
                ' later indices valid.
                If BTOptions.TradingGrid.Colonna_WOM Then .Columns(GRIGLIACOLONNAWOM).Width = 60 : .Columns(GRIGLIACOLONNAWOM).ToolTipText = "WOM" Else .Columns(GRIGLIACOLONNAWOM).Width = 5 : .Columns(GRIGLIACOLONNAWOM).ToolTipText = ""

                If BTOptions.TradingGrid.Colonna_Scalper Then .Columns(GRIGLIACOLONNASCALPER).Width = 50 : .Columns(GRIGLIACOLONNASCALPER).MinimumWidth = 50 : .Columns(GRIGLIACOLONNASCALPER).ToolTipText = My.Resources.RisorseBT.Scalp_All

                ' pos counts only the rows actually added, because runners that are skipped leave
                ' no row.
                Dim pos As Integer = 0
                'Visualizza runners attivi
                For index = 1 To m_numero_runners
                    Dim indiceQuotazioni As Integer = m_btmercato.BTRunner(index).idB0SuMarketCat
                    Dim stato As RunnerStatus = m_btmercato.btMarketbook.runners.Item(m_btmercato.BTRunner(index).idB0SuMarketBook).status

                    ' And binds tighter than Or, so only LOSER runners depend on chkHideLosers.
                    ' Active, placed and winner runners are always shown.
                    If stato = RunnerStatus.ACTIVE Or stato = RunnerStatus.PLACED Or stato = RunnerStatus.WINNER Or stato = RunnerStatus.LOSER And chkHideLosers.Checked = False Then

                            ' The row's Tag stores the runner index, because after skipped runners
                            ' the row number and the runner index no longer match.
                            .Rows.Add({""})
                            pos += 1

                            .Rows(pos - 1).Tag = index

                            ' Names longer than altezzasingolastat switch to the smaller
                            ' font7bold.
                            If m_btmercato.BTRunner(index).selectionNameWH.Length > altezzasingolastat Then
                                .Rows(pos - 1).Cells(GRIGLIACOLSELEZIONE).Style.Font = font7bold
                            End If

                            .Rows(pos - 1).Cells(GRIGLIACOLSELEZIONE).Value = m_btmercato.BTRunner(index).selectionNameWH


                            ' For sport id "7", the tooltip adds catalogue metadata found through
                            ' idB0SuMarketCat. Other sports show only the name.
                            If m_btmercato.idSport = "7" Then
                                .Rows(pos - 1).Cells(GRIGLIACOLSELEZIONE).ToolTipText = _
                                    m_btmercato.BTRunner(index).selectionNameWH & " | Official Rating: " &
                                    m_btmercato.btMarketcatalogue.runners(indiceQuotazioni).metadata.OFFICIAL_RATING &
                                    " | " & My.Resources.RisorseBT.Età & ": " & m_btmercato.btMarketcatalogue.runners(indiceQuotazioni).metadata.AGE & " | Sex: " &
                                    m_btmercato.btMarketcatalogue.runners(indiceQuotazioni).metadata.SEX_TYPE & " | " & My.Resources.RisorseBT.Giorni_dall_ultima_corsa & ": " &
                                    m_btmercato.btMarketcatalogue.runners(indiceQuotazioni).metadata.DAYS_SINCE_LAST_RUN & " | " & My.Resources.RisorseBT.Peso & ": " & m_btmercato.btMarketcatalogue.runners(indiceQuotazioni).metadata.WEIGHT_VALUE & " " &
                                    m_btmercato.btMarketcatalogue.runners(indiceQuotazioni).metadata.WEIGHT_UNITS
                            Else
                                .Rows(pos - 1).Cells(GRIGLIACOLSELEZIONE).ToolTipText = m_btmercato.BTRunner(index).selectionNameWH
                            End If

                            .Rows(pos - 1).Height = ALTEZZARIGHEGRIGLIA
                            .Rows(pos - 1).Cells(GRIGLIACOLCASHOUT).ToolTipText = ""

                            If GRIGLIACOLONNASCALPER > -1 Then .Rows(pos - 1).Cells(GRIGLIACOLONNASCALPER).ToolTipText = "SCALPER"

                            ' Back-side tooltips run from PRIMACOLONNAPUNTA for NUMCOLONNEPUNTA
                            ' columns. The lay loop below starts one past WOM, so WOM keeps its
                            ' own tooltip.
                            For c = PRIMACOLONNAPUNTA To PRIMACOLONNAPUNTA - 1 + BTOptions.TradingGrid.NUMCOLONNEPUNTA
                                .Rows(pos - 1).Cells(c).ToolTipText = strtesto
                            Next

                            For c = PRIMACOLONNAPUNTA + 1 + BTOptions.TradingGrid.NUMCOLONNEPUNTA To PRIMACOLONNAPUNTA + BTOptions.TradingGrid.NUMCOLONNEPUNTA + BTOptions.TradingGrid.NUMCOLONNEBANCA
                                .Rows(pos - 1).Cells(c).ToolTipText = strtesto2
                            Next

                            If BTOptions.TradingGrid.Colonna_Volumi Then .Rows(pos - 1).Cells(GRIGLIACOLONNAVOLUME).ToolTipText = MaiuscolaIniziale(My.Resources.RisorseBT.VOLUME.ToLower)
                            If BTOptions.TradingGrid.Colonna_WOM Then
                                ' With chkSP checked, the WOM column is described as starting
                                ' prices instead of weight of money.
                                If chkSP.Checked = True Then
                                    .Rows(pos - 1).Cells(GRIGLIACOLONNAWOM).ToolTipText = "Starting Prices"
                                Else
                                    .Rows(pos - 1).Cells(GRIGLIACOLONNAWOM).ToolTipText = "Weight Of Money"
                                End If

                            Else
                                .Rows(pos - 1).Cells(GRIGLIACOLONNAWOM).ToolTipText = ""
                            End If
                            If BTOptions.TradingGrid.Colonna_Grafico Then .Rows(pos - 1).Cells(GRIGLIACOLONNAGRAFICO).ToolTipText = MaiuscolaIniziale(My.Resources.RisorseBT.GRAFICO.ToLower)
                            If BTOptions.TradingGrid.Colonna_Automazione Then .Rows(pos - 1).Cells(GRIGLIACOLONNAAUTOMAZIONE).ToolTipText = ""
                    End If

                Next index
            End With

        Catch ex As Exception

            ' Any error is logged with the method name and not rethrown, so the grid can stay
            ' partly built.
            LogError(ex, MethodBase.GetCurrentMethod())

        End Try
    End Sub
    ''' <summary>
    ''' The selection is cleared whenever it changes, so the grid never shows a highlighted cell.
    ''' </summary>
    Private Sub griglia_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles griglia.SelectionChanged
        griglia.ClearSelection()
    End Sub
    ''' <summary>
    ''' Suspending the parent's layout for the whole drag avoids repeated relayouts. The
    ''' null-conditional skips this when the form has no parent.
    ''' </summary>
    Private Sub frmMercato_ResizeBegin(sender As Object, e As EventArgs) Handles Me.ResizeBegin
        Me.Parent?.SuspendLayout()
    End Sub

    ''' <summary>
    ''' This must match the suspend made in ResizeBegin, or the parent's layout stays suspended.
    ''' </summary>
    Private Sub frmMercato_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        Me.Parent?.ResumeLayout()
    End Sub

End Class
