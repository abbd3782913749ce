' Event handlers for the market options on the condition editor form, which enable, disable or
' hide controls as the check boxes and radio buttons change.
Imports System.Reflection
Imports SyriRen.modStrategie

Partial Public Class frmEditCondizione
    Inherits System.Windows.Forms.Form

#Region "Mercato"

    ''' <summary>
    ''' One handler serves seven check boxes, so the selection panel follows only the box that last
    ''' changed, read late-bound through sender.
    ''' </summary>
    Private Sub AttivaDisattivaPanelSelezione(sender As Object, e As EventArgs) Handles chkLiqComplMercato.CheckedChanged, chkVolComplMercato.CheckedChanged, chkTuttoMKTTempoSc.CheckedChanged, chkCashoutTotaleMKT.CheckedChanged, chkContaScommTuttoMercato.CheckedChanged, chkScInCorsoTuttoMercato.CheckedChanged, chkCashoutGlob.CheckedChanged
        Try
            PanelSelezione.Enabled = Not sender.Checked
            ' The global cashout box and the market cashout total box lock each other, so at most
            ' one can be ticked.
            chkCashoutGlob.Enabled = Not chkCashoutTotaleMKT.Checked
            chkCashoutTotaleMKT.Enabled = Not chkCashoutGlob.Checked
            ' The enum name is compared as a string. The market group is hidden under global
            ' cashout only for this condition type.
            If CmbTipoCondizione.SelectedItem.idSelezione = STRTG_tipoCondizione.CashoutDisponibile.ToString Then
                GroupMercato.Visible = Not chkCashoutGlob.Checked
            End If
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
        End Try
    End Sub
    Private Sub rbQuestoMercato_CheckedChanged(sender As Object, e As EventArgs) Handles rbAltroMercato.CheckedChanged, rbQuestoMercato.CheckedChanged
        ' Both radio buttons share this handler, so the market combo is enabled only while "other
        ' market" is chosen.
        CmbSceltaMercato.Enabled = rbAltroMercato.Checked
    End Sub
    Private Sub chkprofittoperditamkt_CheckedChanged(sender As Object, e As EventArgs) Handles chkprofittoperditamkt.CheckedChanged
        gbMaxMinPL.Enabled = chkprofittoperditamkt.Checked
        PanelSelezione.Enabled = Not chkprofittoperditamkt.Checked
    End Sub
#End Region
    Private Sub BtnCreaNome_Click(sender As Object, e As EventArgs) Handles BtnCreaNome.Click
        ' Overwrites any typed name with the generated description.
        txtNomeCondizione.Text = getDescrizioneCondizione()
    End Sub
End Class
