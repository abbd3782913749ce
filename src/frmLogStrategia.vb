' Shows the rule log of one strategy executor (numbered 1 to 5) belonging to a market object, and
' lets the user start or stop that executor. SetdatiMercato must be called first. It stores the
' market, builds the title, status label and Play/Stop buttons, and replays the executor's
' existing log entries into the list. After that, the market's events add new rows as they arrive
' and refresh the title and status when the strategy is loaded, cancelled, started or stopped.
' Window size is saved to an INI section on close and restored on load, and in dark theme the list
' is repainted after resizes, showing and new rows.
Imports System.ComponentModel
Imports SyriRen.modStrategie

Public Class frmLogStrategia
    ''' <summary>
    ''' INI section under which Closing writes FormWidth and FormHeight and Load reads them back.
    ''' </summary>
    Private Const INISECT As String = "StrategyLog"
    ''' <summary>
    ''' Assigned only in SetdatiMercato. Through WithEvents, that assignment is what connects the
    ''' two EV_AUTOM handlers below, so no market events reach this form before it. The Play/Stop
    ''' handlers also rely on it being set.
    ''' </summary>
    Private WithEvents m_BTMercato As clsBTMercato
    ''' <summary>
    ''' One-based executor number. Every access to EsecutoriStrategia subtracts 1 (executor 1 is
    ''' index 0), and the event handlers compare against it to ignore other executors.
    ''' </summary>
    Public IDESECUTORE1to5 As Integer
    Public idmercato As String
    ''' <summary>
    ''' When True, closing only hides the window, so this instance and the rows it has collected can
    ''' be shown again.
    ''' </summary>
    Public LogDebug As Boolean
    Public Sub New()
        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()
        ' Imposta Property DoubleBuffer di ListView su True utilizzando la Riflessione
        ' per evitare lo sfarfallio.
        GetType(ListView).GetProperty(
                   "DoubleBuffered",
                   System.Reflection.BindingFlags.Instance Or
                   System.Reflection.BindingFlags.NonPublic
                ).SetValue(ListView1, True, Nothing)
        ' Aggiunge eventuali inizializzazioni dopo la chiamata InitializeComponent().

        Me.TSB_CopiaTab.Image = My.Resources.RisorseBT._16_copy

        ' In dark theme the title bar is darkened, control colours are replaced, and gridlines are
        ' turned off.
        If GLOB_ISTEMASCURO Then
            UseImmersiveDarkMode(Me.Handle, True)

            ApplicaSchemaColori(Me, Me.Controls)

            Me.ListView1.GridLines = False

        End If

    End Sub

    ''' <summary>
    ''' Binds the form to one executor of a market. The title is built as strategy resource,
    ''' executor number, log resource, strategy name, then the market title in brackets, for example
    ''' "… 2 | … | name --&gt; [title]". Play is enabled only while the executor is stopped and Stop
    ''' only while it runs, so exactly one of them is active.
    ''' </summary>
    Public Sub SetdatiMercato(ByRef btmercato As clsBTMercato, IDESEC1to5 As Integer)
        Try
            m_BTMercato = btmercato
            IDESECUTORE1to5 = IDESEC1to5
            Me.idmercato = btmercato.idMercato
            Me.Text = My.Resources.RisorseBT.Strategia & " " &
                      IDESECUTORE1to5.ToString & " | " &
                      My.Resources.RisorseBT.Log_Strategia & " | " &
                      m_BTMercato.EsecutoriStrategia(IDESECUTORE1to5 - 1).Strategia(False).nome & " --> [" & m_BTMercato.getTitoloMercato(False) & "]"

            TSB_Play.Enabled = Not m_BTMercato.EsecutoriStrategia(IDESECUTORE1to5 - 1).StatoStrategia
            TSB_Stop.Enabled = m_BTMercato.EsecutoriStrategia(IDESECUTORE1to5 - 1).StatoStrategia

            If m_BTMercato.EsecutoriStrategia(IDESECUTORE1to5 - 1).StatoStrategia Then
                Me.TSL_StatoStrat.Text = My.Resources.RisorseBT.Strategia_In_Esecuzione
            Else
                Me.TSL_StatoStrat.Text = My.Resources.RisorseBT.Strategia_arrestata
            End If

            ' The inner Try means a failure while replaying the log keeps the rows added so far,
            ' along with the title and buttons set above.
            Try
                For Each el In btmercato.EsecutoriStrategia(IDESECUTORE1to5 - 1).logStrategia

                    ' Rows are numbered Count+1, so numbering runs 1, 2, 3… in insertion order.
                    ' Turning off UseItemStyleForSubItems lets each column be styled on its own by
                    ' the custom subitem drawing.
                    Dim lvi As ListViewItem = ListView1.Items.Add((ListView1.Items.Count + 1).ToString)
                    lvi.UseItemStyleForSubItems = False
                    ' Columns are row number, timestamp in general "G" format using BTDATEFORMAT,
                    ' rule name, and description.
                    lvi.SubItems.Add(el.data.ToString("G", BTDATEFORMAT))
                    lvi.SubItems.Add(el.nomeregola)
                    lvi.SubItems.Add(el.decrizione)

                Next
            Catch

            End Try
        Catch ex As Exception
            Dim strMessaggio As String = String.Format("{0}.{1}({2})",
                                 System.Reflection.MethodInfo.GetCurrentMethod().ReflectedType.FullName,
                                 System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                 String.Join(",", System.Reflection.MethodInfo.GetCurrentMethod().GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub
    ''' <summary>
    ''' The market raises this for every executor, so rows are added only when the sender's
    ''' indiceEsecutore1to5 matches this form's executor. The timestamp is Now at the moment the
    ''' event arrives. With 3 rows already listed, the new row is numbered "4", and EnsureVisible
    ''' scrolls to it.
    ''' </summary>
    Private Sub m_BTMercato_EV_AUTOM_Log(ByRef sender As Object, ByRef esecutore As Object, nomeregola As String, testo As String) Handles m_BTMercato.EV_AUTOM_Log
        Try
            ' Implicit conversion from Object. If esecutore is not a clsEsecutoreStrat, it throws
            ' and the Catch skips the row.
            Dim eseco As clsEsecutoreStrat = esecutore

            If eseco.indiceEsecutore1to5 = IDESECUTORE1to5 Then

                Dim lvi As ListViewItem = ListView1.Items.Add((ListView1.Items.Count + 1).ToString)
                lvi.UseItemStyleForSubItems = False
                lvi.SubItems.Add(Now.ToString("G", BTDATEFORMAT))
                lvi.SubItems.Add(nomeregola)
                lvi.SubItems.Add(testo)

                lvi.EnsureVisible()

                ' In dark theme the list area below the header is forced to redraw after each new
                ' row.
                If GLOB_ISTEMASCURO Then
                    forzaRidisegnoOltreHeader(ListView1)
                End If

            End If
        Catch ex As Exception
            Dim strMessaggio As String = String.Format("{0}.{1}({2})",
                                 System.Reflection.MethodInfo.GetCurrentMethod().ReflectedType.FullName,
                                 System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                 String.Join(",", System.Reflection.MethodInfo.GetCurrentMethod().GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub
    ''' <summary>
    ''' Reacts only to changes of this form's executor. For annullata the title loses the strategy
    ''' name, the list empties and the status shows no strategy. For caricata the title is rebuilt
    ''' with the new strategy name and the status comes from StatoStrategia. For arrestata and
    ''' avviata only the label changes. Buttons are recomputed from StatoStrategia for every kind.
    ''' </summary>
    Private Sub m_BTMercato_EV_AUTOM_VariataStrategia(ByRef sender As Object, indice1to5 As Integer, tipovariazione As eventiVariazioneStrategia) Handles m_BTMercato.EV_AUTOM_VariataStrategia
        Try
            If indice1to5 = IDESECUTORE1to5 Then

                If tipovariazione = eventiVariazioneStrategia.annullata Then
                    Me.Text = My.Resources.RisorseBT.Strategia & " " &
                               IDESECUTORE1to5.ToString & " | " &
                              My.Resources.RisorseBT.Log_Strategia & " | " &
                              m_BTMercato.getTitoloMercato(False)
                    ' Clearing also restarts row numbering, because new rows take Count+1 and so
                    ' start again at 1.
                    Me.ListView1.Items.Clear()
                    Me.TSL_StatoStrat.Text = My.Resources.RisorseBT.Nessuna_Strategia_Applicata
                ElseIf tipovariazione = eventiVariazioneStrategia.caricata Then
                    Me.Text = My.Resources.RisorseBT.Strategia & " " &
                              IDESECUTORE1to5.ToString & " | " &
                              My.Resources.RisorseBT.Log_Strategia & " | " &
                              m_BTMercato.EsecutoriStrategia(IDESECUTORE1to5 - 1).Strategia(False).nome & " --> [" & m_BTMercato.getTitoloMercato(False) & "]"

                    If m_BTMercato.EsecutoriStrategia(IDESECUTORE1to5 - 1).StatoStrategia Then
                        Me.TSL_StatoStrat.Text = My.Resources.RisorseBT.Strategia_In_Esecuzione
                    Else
                        Me.TSL_StatoStrat.Text = My.Resources.RisorseBT.Strategia_arrestata
                    End If
                ElseIf tipovariazione = eventiVariazioneStrategia.arrestata Then
                    Me.TSL_StatoStrat.Text = My.Resources.RisorseBT.Strategia_arrestata
                ElseIf tipovariazione = eventiVariazioneStrategia.avviata Then
                    Me.TSL_StatoStrat.Text = My.Resources.RisorseBT.Strategia_In_Esecuzione
                End If

                TSB_Play.Enabled = Not m_BTMercato.EsecutoriStrategia(IDESECUTORE1to5 - 1).StatoStrategia
                TSB_Stop.Enabled = m_BTMercato.EsecutoriStrategia(IDESECUTORE1to5 - 1).StatoStrategia

            End If
        Catch ex As Exception
            Dim strMessaggio As String = String.Format("{0}.{1}({2})",
                                 System.Reflection.MethodInfo.GetCurrentMethod().ReflectedType.FullName,
                                 System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                 String.Join(",", System.Reflection.MethodInfo.GetCurrentMethod().GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub

    ''' <summary>
    ''' Only sets StatoStrategia. This handler does not touch the buttons or the label; they change
    ''' when EV_AUTOM_VariataStrategia arrives.
    ''' </summary>
    Private Sub TSB_Play_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TSB_Play.Click
        Try

            m_BTMercato.EsecutoriStrategia(IDESECUTORE1to5 - 1).StatoStrategia = True

        Catch ex As Exception
            Dim strMessaggio As String = String.Format("{0}.{1}({2})",
                                 System.Reflection.MethodInfo.GetCurrentMethod().ReflectedType.FullName,
                                 System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                 String.Join(",", System.Reflection.MethodInfo.GetCurrentMethod().GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub
    ''' <summary>
    ''' Counterpart of Play. It only clears StatoStrategia and leaves the buttons and label to the
    ''' variation event.
    ''' </summary>
    Private Sub TSB_Stop_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TSB_Stop.Click
        Try

            m_BTMercato.EsecutoriStrategia(IDESECUTORE1to5 - 1).StatoStrategia = False

        Catch ex As Exception
            Dim strMessaggio As String = String.Format("{0}.{1}({2})",
                                 System.Reflection.MethodInfo.GetCurrentMethod().ReflectedType.FullName,
                                 System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                 String.Join(",", System.Reflection.MethodInfo.GetCurrentMethod().GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub

    ''' <summary>
    ''' Size is saved on every close attempt, including one that ends in hiding. With LogDebug set,
    ''' cancelling the close keeps the form and its rows alive.
    ''' </summary>
    Private Sub frmLogStrategia_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        Try
            scriviChiaveINI(INISECT, "FormWidth", Me.Width.ToString)
            scriviChiaveINI(INISECT, "FormHeight", Me.Height.ToString)

            If Me.LogDebug Then
                Me.Hide()
                e.Cancel = True
            End If

        Catch ex As Exception
            Dim strMessaggio As String = String.Format("{0}.{1}({2})",
                                 System.Reflection.MethodInfo.GetCurrentMethod().ReflectedType.FullName,
                                 System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                 String.Join(",", System.Reflection.MethodInfo.GetCurrentMethod().GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub

    ''' <summary>
    ''' Passes the column's DisplayIndex, so header drawing follows the on-screen order when columns
    ''' are reordered rather than their creation order.
    ''' </summary>
    Private Sub ListView1_DrawColumnHeader(ByVal sender As Object, e As DrawListViewColumnHeaderEventArgs) Handles ListView1.DrawColumnHeader
        BT_LV_DrawColumnHeader(sender, e, sender.Columns(e.ColumnIndex).DisplayIndex)
    End Sub

    Private Sub ListView1_DrawItem(ByVal sender As Object, e As DrawListViewItemEventArgs) Handles ListView1.DrawItem
        e.DrawDefault = True
    End Sub

    Private Sub ListView1_DrawSubItem(ByVal sender As Object, e As DrawListViewSubItemEventArgs) Handles ListView1.DrawSubItem
        lv_DrawSubItemCustom(sender, e, True, False, 0, False, False, False)
    End Sub

    ''' <summary>
    ''' Builds tab-separated text, with the column headers on the first line and then one line per
    ''' row, each field followed by a tab and each line by CRLF. SubItems(0) holds the same text as
    ''' lvi.Text, so it is skipped to avoid writing the row number twice. A row gives
    ''' "1⇥date⇥rule⇥text⇥" plus CRLF. With no rows, only the header line is copied.
    ''' </summary>
    Private Sub TSB_CopiaTab_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TSB_CopiaTab.Click
        Try
            Dim strHead As String = ""
            For Each ch As ColumnHeader In ListView1.Columns
                strHead &= ch.Text & vbTab
            Next
            strHead &= vbCrLf
            For Each lvi As ListViewItem In ListView1.Items
                strHead &= lvi.Text & vbTab
                For Each lvsi As ListViewItem.ListViewSubItem In lvi.SubItems
                    If lvsi IsNot lvi.SubItems(0) Then
                        strHead &= lvsi.Text & vbTab
                    End If
                Next
                strHead &= vbCrLf
            Next
            Clipboard.SetText(strHead)
        Catch ex As Exception

            Dim strMessaggio As String = String.Format("{0}.{1}({2})",
                                 System.Reflection.MethodInfo.GetCurrentMethod().ReflectedType.FullName,
                                 System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                 String.Join(",", System.Reflection.MethodInfo.GetCurrentMethod().GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))

        End Try

    End Sub

    Private Sub frmLogStrategia_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If GLOB_ISTEMASCURO Then
            forzaRidisegnoOltreHeader(ListView1)
        End If
    End Sub

    ''' <summary>
    ''' Repaints only when the form becomes visible, not when it is hidden.
    ''' </summary>
    Private Sub frmLogStrategia_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        Try
            If Me.Visible Then
                If GLOB_ISTEMASCURO Then
                    forzaRidisegnoOltreHeader(ListView1)
                End If
            End If
        Catch ex As Exception
            Dim strMessaggio As String = String.Format("{0}.{1}({2})",
                           System.Reflection.MethodInfo.GetCurrentMethod().ReflectedType.FullName,
                           System.Reflection.MethodInfo.GetCurrentMethod().Name,
                           String.Join(",", System.Reflection.MethodInfo.GetCurrentMethod().GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub
    ''' <summary>
    ''' Each stored size is read with the current size as its default, so a missing key keeps the
    ''' designer size. A converted value of 0 or less leaves that dimension unchanged.
    ''' </summary>
    Private Sub frmLogStrategia_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Dim i As Integer
            i = BTCint(leggiChiaveINI(INISECT, "FormWidth", Me.Width.ToString))
            If i > 0 Then
                Me.Width = i
            End If

            i = BTCint(leggiChiaveINI(INISECT, "FormHeight", Me.Height.ToString))
            If i > 0 Then
                Me.Height = i
            End If
        Catch ex As Exception
            Dim strMessaggio As String = String.Format("{0}.{1}({2})",
                                 System.Reflection.MethodInfo.GetCurrentMethod().ReflectedType.FullName,
                                 System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                 String.Join(",", System.Reflection.MethodInfo.GetCurrentMethod().GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub

End Class
