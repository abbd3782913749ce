' Resets every filter control on the selector form to its default, either clearing checks or
' reloading saved values from the INI section, then requests one delayed list refresh. Blocking
' flags are raised around each bulk change. The dependent lists are handled in order: countries
' are cleared, then venues or competitions are rebuilt and cleared, then market types are rebuilt
' and cleared.
Imports System.Xml.Serialization
Imports ScottPlot
Imports System.Windows
Imports System.Net.Http
Imports System.Reflection

Partial Public Class frmSelettore
    Inherits System.Windows.Forms.Form

    Private Async Sub ResetAllFilters()

        Try
            ' Raised while every country is unchecked and lowered right after, so the ItemChecked
            ' work is skipped during the bulk change.
            m_blocca_listanaz_ItemChecked = True
            Dim count As Integer = listaNazioni.Items.Count
            For i As Integer = 1 To count
                listaNazioni.Items.Item(i - 1).Checked = False
            Next
            m_blocca_listanaz_ItemChecked = False

            ' Sport ids "7" and "4339" get a venue list; every other id gets a competition list.
            If m_idsport = "7" Or m_idsport = "4339" Then
                Await CreaListaVenues(False)
            Else
                Await CreaListaCompetizioni(False)
            End If

            ' The list is rebuilt before unchecking, so the items cleared here are the freshly
            ' created ones.
            m_blocca_listacomp_ItemChecked = True
            count = listCompetizioni.Items.Count
            For i As Integer = 1 To count
                listCompetizioni.SetItemChecked(i - 1, False)
            Next
            m_blocca_listacomp_ItemChecked = False

            Await CreaListatipimercati(False)

            m_blocca_listatipimkt_ItemChecked = True
            count = listTipiMercato.Items.Count
            For i As Integer = 1 To count
                listTipiMercato.SetItemChecked(i - 1, False)
            Next
            m_blocca_listatipimkt_ItemChecked = False

            ' Held True while the remaining controls change and lowered just before the single
            ' refresh request below.
            m_blocca_aggLista = True
            RBTime3.Checked = True
            cmbOperativita.SelectedIndex = 0

            ' Only 0, 1 and 2 select an in-play option; any other value leaves the radio buttons
            ' unchanged. Without a saved choice both are shown.
            Dim inp = ValoreDecDaTXT(leggiChiaveINI(MKTSELCFGSEC, "InPlay", "2"))
            If inp = 0 Then
                rbInGiocoNo.Checked = True
            ElseIf inp = 1 Then
                rbInGiocoSi.Checked = True
            ElseIf inp = 2 Then
                rbInGiocoEntrambi.Checked = True
            End If

            txtNomeEvento.Text = ""
            chkPiuAbbinate.Checked = False
            ' CBool on the INI text accepts "True"/"False" or a number (zero gives False); any
            ' other text throws and lands in the Catch.
            chkMieScommesse.Checked = CBool(leggiChiaveINI(MKTSELCFGSEC, "OnlyMyBets", "0"))
            chkSegnali.Checked = CBool(leggiChiaveINI(MKTSELCFGSEC, "Signals", "0"))
            chkDynamic.Checked = False

            chkPassive.Checked = False
            rbBSPTutti.Checked = True
            chkRTBumper.Checked = False
            chkRTChase.Checked = False
            chkRTFlat.Checked = False
            chkRTHarness.Checked = False
            chkRTHurdle.Checked = False
            chkRTNHFlat.Checked = False
            ChkRTNovalue.Checked = False
            ChkRTSteeple.Checked = False

            ' A saved value outside the control's Minimum–Maximum range throws, which skips the
            ' remaining resets.
            NUP_Abbinate.Value = ValoreDecDaTXT(leggiChiaveINI(MKTSELCFGSEC, "MatchedMinimum", "0"))

            chkLiveStream.Checked = False
            m_blocca_aggLista = False

            BtnFiltroSelezioni.BackColor = temaSelezionato.buttonBG
            BtnFiltroSelezioni.ForeColor = temaSelezionato.buttonFG

            RequestAggiornaListaSelettore(DefaultAggiornaDelayMs)
            QuestoFiltroMercati = New clFiltroMercati
        Catch ex As Exception
            ' Lowers the refresh block even on failure.
            m_blocca_aggLista = False
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            ' Builds a signature such as "Namespace.frmSelettore.ResetAllFilters()" from
            ' reflection.
            Dim info As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

End Class
