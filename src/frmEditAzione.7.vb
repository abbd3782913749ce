Imports System.Net.Http.Headers
Imports Betfair.ESAClient.Protocol
Imports Newtonsoft.Json

Partial Public Class frmEditAzione
    Inherits Form

    ''' <summary>
    ''' Both radio buttons share this handler, and it reads their Checked states rather than sender.
    ''' Either event therefore gives the same layout. The hand-pick controls show only with
    ''' rbListaSelIndicate, and the list-name box only with rbListaSelDaCond. If neither is checked,
    ''' all are hidden.
    ''' </summary>
    Private Sub rbListaSelIndicate_CheckedChanged(sender As Object, e As EventArgs) Handles rbListaSelDaCond.CheckedChanged, rbListaSelIndicate.CheckedChanged
        Try
            chkListPosizioniDutching.Visible = rbListaSelIndicate.Checked
            BtnSelTutte.Visible = rbListaSelIndicate.Checked
            BtnSelNessuna.Visible = rbListaSelIndicate.Checked
            lblDutchingNomiRif.Visible = rbListaSelIndicate.Checked
            cmbNomiMercatiDutching.Visible = rbListaSelIndicate.Checked
            lblNotaDutching.Visible = rbListaSelIndicate.Checked
            lblNomeListaIdDutching.Visible = rbListaSelDaCond.Checked
            txtDutchingNomeListaId.Visible = rbListaSelDaCond.Checked
        Catch ex As Exception
            Dim method As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim CurrentMethod As String = $"{method.ReflectedType.FullName}.{method.Name}({String.Join(",", method.GetParameters.Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())})"
        End Try

    End Sub

    ''' <summary>
    ''' The fixed-price control shows only with rbSpostaQuota, and the tick label and count only
    ''' with rbSpostaTicks. If neither is checked, both groups stay hidden.
    ''' </summary>
    Private Sub rbSpostaQuota_CheckedChanged(sender As Object, e As EventArgs) Handles rbSpostaTicks.CheckedChanged, rbSpostaQuota.CheckedChanged
        Quota_Sposta_A.Visible = rbSpostaQuota.Checked
        labelSpostaTicks.Visible = rbSpostaTicks.Checked
        NUD_SpostaTicks.Visible = rbSpostaTicks.Checked
    End Sub

    ''' <summary>
    ''' The starting-price control and its label show only with rbSpostaDaQuota. Checking
    ''' rbSpostaDaTag hides them.
    ''' </summary>
    Private Sub rbSpostaDaQuota_CheckedChanged(sender As Object, e As EventArgs) Handles rbSpostaDaQuota.CheckedChanged, rbSpostaDaTag.CheckedChanged
        Try
            Quota_Sposta_Da.Visible = rbSpostaDaQuota.Checked
            lbl_sposta_DA.Visible = rbSpostaDaQuota.Checked
        Catch ex As Exception
            Dim method As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim CurrentMethod As String = $"{method.ReflectedType.FullName}.{method.Name}({String.Join(",", method.GetParameters.Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())})"
        End Try
    End Sub

End Class
