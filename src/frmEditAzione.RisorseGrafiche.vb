' Creates and releases four solid brushes held in form fields, and relabels the 45 items of the
' dutching position list. initializeGraphicResources must run before the brushes are used.
' disposeGraphicResources frees each brush and sets its field to Nothing, so a second call does
' nothing. ScriviNomiSelDutching finds the market named in the combo within BTListaMercati and
' writes one label per list item.
Option Explicit On

Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports Betfair.ESAClient
Imports Betfair.ESAClient.Cache
Imports Betfair.ESAClient.Auth
Imports Betfair.ESAClient.Protocol
Imports Betfair.ESAClient.Enums
Imports Betfair.ESAClient.Utils
Imports Newtonsoft.Json
Imports System.Diagnostics.Eventing.Reader
Imports System.Linq
Imports System.Reflection.Metadata.Ecma335
Imports System.Net.Security
Imports Betfair.ESAClient.Exceptions
Imports ScottPlot

Partial Public Class frmEditAzione
    Inherits System.Windows.Forms.Form


    Private Sub initializeGraphicResources()

        Try

            ' Any exception here is swallowed, so later fields may stay Nothing; the dispose step
            ' checks each field before use.
            m_brush_azione_scommessa = New SolidBrush(Color.FromArgb(255, 255, 200))
            m_brush_azione_messaggio = New SolidBrush(Color.FromArgb(255, 255, 150))
            m_brush_azione_strategia = New SolidBrush(Color.FromArgb(222, 222, 255))
            m_brush_azione_preferiti = New SolidBrush(Color.FromArgb(150, 255, 150))

        Catch ex As Exception

        End Try

    End Sub

    Private Sub disposeGraphicResources()

        Try

            If Me.m_brush_azione_scommessa IsNot Nothing Then
                Me.m_brush_azione_scommessa.Dispose()
                Me.m_brush_azione_scommessa = Nothing
            End If
            If Me.m_brush_azione_messaggio IsNot Nothing Then
                Me.m_brush_azione_messaggio.Dispose()
                Me.m_brush_azione_messaggio = Nothing
            End If
            If Me.m_brush_azione_strategia IsNot Nothing Then
                Me.m_brush_azione_strategia.Dispose()
                Me.m_brush_azione_strategia = Nothing
            End If
            If Me.m_brush_azione_preferiti IsNot Nothing Then
                Me.m_brush_azione_preferiti.Dispose()
                Me.m_brush_azione_preferiti = Nothing
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub ScriviNomiSelDutching()

        Dim index As Integer
        Dim trovato As Boolean

        Try

            ' Runner names are used only when the second criterion entry is selected; any other
            ' choice falls through to plain numbers.
            If cmbCriterioSelezioniDutching.SelectedIndex = 1 Then

                For Each mercato As clsBTMercato In BTListaMercati
                    If mercato.getTitoloMercato(False) = cmbNomiMercatiDutching.Text Then
                        ' A market with more than 45 runners ends the search without setting
                        ' trovato, so the list falls back to plain numbers.
                        If mercato.btMarketcatalogue.runners.Count > 45 Then
                            Exit For
                        End If
                        For index = 1 To Math.Min(mercato.btMarketcatalogue.runners.Count, 45)
                            If chkInvertiDutching.Checked = True Then
                                ' Inverted order counts from the last runner: with 10 runners,
                                ' item 1 shows runner index 9 and item 10 shows index 0.
                                chkListPosizioniDutching.Items(index - 1) = index.ToString & " - " & mercato.btMarketcatalogue.runners(mercato.btMarketcatalogue.runners.Count - index).runnerName
                            Else
                                chkListPosizioniDutching.Items(index - 1) = index.ToString & " - " & mercato.btMarketcatalogue.runners(index - 1).runnerName
                            End If
                        Next

                        ' Pads the remaining items with bare numbers; with 10 runners, items 11 to
                        ' 45 show only their position. The list must already hold 45 items.
                        For index = Math.Min(mercato.btMarketcatalogue.runners.Count, 45) + 1 To 45
                            chkListPosizioniDutching.Items(index - 1) = index.ToString
                        Next
                        trovato = True
                        Exit For
                    End If
                Next
            End If

            ' Reached when no market matched or names weren't requested, so every position shows
            ' only its number.
            If Not trovato Then
                For index = 1 To 45
                    chkListPosizioniDutching.Items(index - 1) = index.ToString
                Next
            End If

        Catch ex As Exception

        End Try

    End Sub

End Class
