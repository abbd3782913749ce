' Localizes the main form at run time and handles several menu commands. ApplyLocaleToControl
' walks the control tree and applies the ComponentResourceManager resources for a culture to each
' control by its Name, and it hands menu items to ApplyLocaleToToolStripItem, which recurses
' through their drop-downs. The connection test pings a set of hosts through pingtest and calls
' BTTestConnection, then shows a status table in a modal frmConnectionTest. The link commands pick
' an argument string by ExchangeJurisdiction and launch explorer.exe with it. The money-management
' command reuses the shared GLOB_frmMM window.
Imports System.Globalization

Partial Public Class frmMain
  Inherits System.Windows.Forms.Form


#Region "Private methods"

  ''' <summary>
  ''' Resources are looked up by the control's Name, so a control with no matching resource entries
  ''' keeps its current values. Any exception ends the walk for this control and for the children it
  ''' has not yet reached.
  ''' </summary>
  Private Sub ApplyLocaleToControl(ByVal ctl As Control, ByVal component_resource_manager As System.ComponentModel.ComponentResourceManager, ByVal culture_info As CultureInfo)
    Try

      component_resource_manager.ApplyResources(ctl, ctl.Name, culture_info)

      ' MenuStrip derives from ToolStrip, so it must be tested first; otherwise the flat ToolStrip
      ' branch below would handle it and skip nested submenus.
      If TypeOf ctl Is MenuStrip Then
        Dim MS As MenuStrip = ctl
        For Each tsi As ToolStripMenuItem In MS.Items
          ApplyLocaleToToolStripItem(tsi, component_resource_manager, culture_info)
        Next
        ' Returning here means the MenuStrip's own Controls collection is not walked.
        Exit Sub
      End If


      If TypeOf ctl Is ToolStrip Then
        Dim TS As ToolStrip = ctl


        For Each tsb As ToolStripButton In TS.Items.OfType(Of ToolStripButton)
          component_resource_manager.ApplyResources(tsb, tsb.Name, culture_info)
        Next

        ' ToolStripStatusLabel derives from ToolStripLabel, so status labels also match the next
        ' loop and get their resources applied twice.
        For Each TSL As ToolStripStatusLabel In TS.Items.OfType(Of ToolStripStatusLabel)
          component_resource_manager.ApplyResources(TSL, TSL.Name, culture_info)
        Next

        For Each TSL As ToolStripLabel In TS.Items.OfType(Of ToolStripLabel)
          component_resource_manager.ApplyResources(TSL, TSL.Name, culture_info)
        Next

        ' Only the first level of each drop-down button's menu is localized here; deeper submenus
        ' are not reached.
        For Each tsb As ToolStripDropDownButton In TS.Items.OfType(Of ToolStripDropDownButton)
          component_resource_manager.ApplyResources(tsb, tsb.Name, culture_info)

          For Each tsi As ToolStripMenuItem In tsb.DropDownItems.OfType(Of ToolStripMenuItem)
            component_resource_manager.ApplyResources(tsi, tsi.Name, culture_info)
          Next

        Next

        For Each tscb As ToolStripComboBox In TS.Items.OfType(Of ToolStripComboBox)
          component_resource_manager.ApplyResources(tscb, tscb.Name, culture_info)
        Next
        Exit Sub
      End If



      ' Containers such as panels and group boxes are localized by recursing into their children.
      ' Strips never reach this point because both branches above exit.
      For Each child_ctl As Control In ctl.Controls
        ApplyLocaleToControl(child_ctl, component_resource_manager, culture_info)
      Next

    Catch ex As Exception
      Dim currentMethod As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
      String.Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name, String.Join(",", currentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray()))

    End Try


  End Sub
  ''' <summary>
  ''' Works on a single strip item, recursing into menu-item drop-downs at any depth, so nested
  ''' submenus get localized as well.
  ''' </summary>
  Private Sub ApplyLocaleToToolStripItem(ByVal item As ToolStripItem, ByVal component_resource_manager As System.ComponentModel.ComponentResourceManager, ByVal culture_info As CultureInfo)
    Try
      component_resource_manager.ApplyResources(item, item.Name, culture_info)

      If TypeOf item Is ToolStripMenuItem Then
        Dim tsmi As ToolStripMenuItem = item
        For Each child_item As ToolStripItem In tsmi.DropDownItems
          ApplyLocaleToToolStripItem(child_item, component_resource_manager, culture_info)
        Next
        Exit Sub
      End If

      ' ToolStripDropDownButton is not a ToolStripMenuItem, so it reaches this branch. Its combo
      ' boxes are localized directly, and its menu items go back through this method so their
      ' submenus are covered too.
      If TypeOf item Is ToolStripDropDownButton Then
        component_resource_manager.ApplyResources(item, item.Name, culture_info)
        Dim tsddb As ToolStripDropDownButton = CType(item, ToolStripDropDownButton)
        For Each tscb As ToolStripComboBox In tsddb.DropDownItems.OfType(Of ToolStripComboBox)
          component_resource_manager.ApplyResources(tscb, tscb.Name, culture_info)
        Next
        For Each ts As ToolStripMenuItem In tsddb.DropDownItems.OfType(Of ToolStripMenuItem)
          ApplyLocaleToToolStripItem(ts, component_resource_manager, culture_info)
        Next
      End If
    Catch ex As Exception
      Dim currentMethod As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
      String.Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name, String.Join(",", currentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray()))

    End Try
  End Sub
  ''' <summary>
  ''' Returns the round-trip time in milliseconds and passes the IPStatus name back through
  ''' risultato. If Send throws, the Catch falls through, so the function returns 0 and risultato
  ''' keeps whatever the caller passed in.
  ''' </summary>
  Private Function pingtest(hostNameOrAddress As String, ByRef risultato As String) As Integer
    Try
      Dim RTT As Integer
      Using Sender As New System.Net.NetworkInformation.Ping
      Dim Reply As System.Net.NetworkInformation.PingReply
      Reply = Sender.Send(hostNameOrAddress)
      risultato = Reply.Status.ToString()
      ' RoundtripTime is a Long and is narrowed to Integer here. It only has meaning when the
      ' status is Success.
      RTT = Reply.RoundtripTime
      Return RTT
      End Using

    Catch ex As Exception
      Dim currentMethod As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
      String.Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name, String.Join(",", currentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray()))

    End Try
  End Function

  ''' <summary>
  ''' Builds a fixed-width report with one row per host. Each row has a label padded to 35
  ''' characters, then a status padded to 10, then the RTT only when the status is Success. For
  ''' example, "Success" with a 23 ms RTT becomes "Success   " followed by "  (23 ms RTT)".
  ''' </summary>
  Private Sub TestConnessioneToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TestConnessioneToolStripMenuItem.Click

    Try
      Dim risultato As String
      Dim risultato_identita As String
      Dim risultato_api As String
      Dim risultato_stream As String
      Dim risultato_btk As String
      Dim myRTT_identita As Integer
      Dim myRTT_api As Integer
      Dim myRTT_stream As Integer
      Dim myRTT_btk As Integer
      ' The pings run one after another on the UI thread, so the wait cursor covers the whole run.
      Me.Cursor = Cursors.WaitCursor
      If IDENTITYSSO IsNot Nothing AndAlso IDENTITYSSO.Length > 0 Then
        ' Anything after the first colon is dropped, so "host:443" is pinged as "host".
        myRTT_identita = pingtest(IDENTITYSSO.Split(":"c)(0), risultato_identita)
      Else
        ' If no jurisdiction matches, no ping is sent and risultato_identita stays Nothing, so
        ' that row shows a blank status with no RTT.
        If ExchangeJurisdiction = "IT" Then
          myRTT_identita = pingtest("identitysso.betfair.it", risultato_identita)
        ElseIf ExchangeJurisdiction = "ES" Then
          myRTT_identita = pingtest("identitysso.betfair.es", risultato_identita)
        ElseIf ExchangeJurisdiction = "COM" Then
          myRTT_identita = pingtest("identitysso.betfair.com", risultato_identita)
        End If

      End If


      myRTT_api = pingtest("api.betfair.com", risultato_api)
      myRTT_stream = pingtest("betfair.com", risultato_stream)
      myRTT_btk = pingtest("services.example", risultato_btk)
      risultato = $"{String.Format("{0,-35}", My.Resources.RisorseBT.TEST_PING_ACCESSO)}" & $"{String.Format("{0,-10}", risultato_identita)}"
      If risultato_identita = "Success" Then risultato = risultato & "  (" & myRTT_identita.ToString & " ms RTT)"
      risultato = risultato & Chr(13) & Chr(10)
      risultato = risultato & $"{String.Format("{0,-35}", My.Resources.RisorseBT.TEST_PING_DATI)}" & $"{String.Format("{0,-10}", risultato_api)}"
      If risultato_api = "Success" Then risultato = risultato & "  (" & myRTT_api.ToString & " ms RTT)"
      risultato = risultato & Chr(13) & Chr(10)
      risultato = risultato & $"{String.Format("{0,-35}", My.Resources.RisorseBT.TEST_PING_DATI_STREAM)}" & $"{String.Format("{0,-10}", risultato_stream)}"
      If risultato_stream = "Success" Then risultato = risultato & "  (" & myRTT_stream.ToString & " ms RTT)"
      risultato = risultato & Chr(13) & Chr(10)
      risultato = risultato & $"{String.Format("{0,-35}", My.Resources.RisorseBT.TEST_PING_RISULTATI)}" & $"{String.Format("{0,-10}", risultato_btk)}"
      If risultato_btk = "Success" Then risultato = risultato & "  (" & myRTT_btk.ToString & " ms RTT)"
      risultato = risultato & Chr(13) & Chr(10)
      risultato = risultato + $"{String.Format("{0,-35}", String.Format(My.Resources.RisorseBT.TEST_SERVIZI_SYRIREN, GLOB_APPNAME))}"
      ' Only the exact string "1" from BTTestConnection counts as success.
      If BTTestConnection() = "1" Then
        risultato = risultato + $"{String.Format("{0,-10}", My.Resources.RisorseBT.Successo)}"
      Else
        risultato = risultato + $"{String.Format("{0,-10}", My.Resources.RisorseBT.Fallito)}"
      End If
      Dim frm_test As New frmConnectionTest
      frm_test.txtTest.Text = risultato
      ' Puts the caret at the start with nothing selected, so the text is not shown highlighted.
      frm_test.txtTest.Select(0, 0)
      frm_test.ShowDialog(Me)
      ' This runs only after the modal dialog closes, because ShowDialog blocks until then.
      Me.Cursor = Cursors.Default
      ' When GLOB_ISTEMASCURO is set and the events window exists, its list view is redrawn
      ' through forzaRidisegnoOltreHeader once the dialog is gone.
      If GLOB_frmeventi IsNot Nothing AndAlso GLOB_ISTEMASCURO Then
        With GLOB_frmeventi
          forzaRidisegnoOltreHeader(.lvEventi)
        End With
      End If
    Catch ex As Exception
      Dim currentMethod As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
      String.Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name, String.Join(",", currentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray()))

    End Try

  End Sub

  Private Sub YoutubeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles YoutubeToolStripMenuItem.Click
    ' Records user activity in the shared LASTACTIVITYTIME timestamp.
    LASTACTIVITYTIME = Now
    Dim mystr As String = ""
    ' The encrypted-looking string is chosen by ExchangeJurisdiction, and for IT also by
    ' MODOXTRADER. AESD turns it, with API_KEY, into the argument given to explorer.exe. If no
    ' jurisdiction matches, mystr stays empty and explorer.exe starts with no argument.
    If ExchangeJurisdiction = "IT" Then
      If MODOXTRADER Then
        mystr = AESD("zGK9hV4CCO/Dh4tRQN08Ze==zYz3K38Z86XvSwnijLfVw2HNSykskT2D1Lo4lCCsZ3R=", API_KEY)
      Else
        mystr = AESD("1dsAHrVJjCxloco6LBDjQC==AwPU1QJpw4fxFZdtOf1UD/0MDsUxytqX0HRvSm4zYq3=", API_KEY)
      End If
    ElseIf ExchangeJurisdiction = "ES" Then
      mystr = AESD("mbqAQ8QbqCHIOZ+aWttMSH==H1/G27uOD/jah7iC0mnmBIj5aYcykJAnfiDaHVXYfl9=", API_KEY)
    ElseIf ExchangeJurisdiction = "COM" Then
      mystr = AESD("eXHGCPQU6N2LxOLATVNjCM==JU2il8sXodu3bBsZlhUrOHP7OAN24tvVHI7lppiSXkJPUEKdBpkpCITGigUZ/Ikd", API_KEY)
    End If
    ' Errors from starting the process are swallowed, so a failed launch gives the user no
    ' message.
    Try
      System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo With {
            .UseShellExecute = True,
            .FileName = "explorer.exe",
            .Arguments = mystr
            })
    Catch ex As Exception
    End Try
  End Sub

  Private Sub AreaClientiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AreaClientiToolStripMenuItem.Click
    LASTACTIVITYTIME = Now
    Dim mystr As String = ""
    ' Same selection as the other link command. Only IT branches on MODOXTRADER.
    If ExchangeJurisdiction = "IT" Then
      If MODOXTRADER Then
        mystr = AESD("e4/4MsoAPvR9KlLf4r2cyC==4PaLiwltrIG4LOltfrupmSjPTC1SUBheISsqm/3kNk7ROvFx7ocFC9t9UeyHvpHE", API_KEY)
      Else
        mystr = AESD("dbpqBDZ9i/KNITWVTLEPnO==6H5seup/86lqe+trJHprZod7j9NBpZLla7f5dZee3BREIK1zQyu65K/1Vc53RY1s", API_KEY)
      End If
    ElseIf ExchangeJurisdiction = "ES" Then
      mystr = AESD("LxLgk07rEc+zlnL4PadDDX==s1zIDmUo0EWYtN9sNo35U4M7Swug0GRTh8PyIIr6QeXxJHsSNZN1KEfyrFfAwJXd", API_KEY)
    ElseIf ExchangeJurisdiction = "COM" Then
      mystr = AESD("vzYpnWnp1C2DCRJFdZG1RM==5qrKQG5Ll/iTuN/KjICdC7bINZ4nGaiApYrjdPb/7qJc2+ztxCYqj/Nm3GFWRAh7", API_KEY)
    End If
    Try
      System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo With {
            .UseShellExecute = True,
            .FileName = "explorer.exe",
            .Arguments = mystr
            })
    Catch ex As Exception
    End Try
  End Sub

  Private Sub BetfairChargesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BetfairChargesToolStripMenuItem.Click
    LASTACTIVITYTIME = Now
    ' Shell execution is set up before the argument is chosen. If no jurisdiction matches,
    ' Arguments stays unset.
    Dim psi As New ProcessStartInfo With {
      .UseShellExecute = True,
      .FileName = "explorer.exe"
      }
    If ExchangeJurisdiction = "IT" Then
      psi.Arguments = AESD("f8BG+fsH2MED25vN++piVs==RZ+6F9qcKheJmZT0voiA/+blWKvYOfiji0eqEPPrcUQYcOm8L5S2UAkNQDdzRsIe", API_KEY)
    ElseIf ExchangeJurisdiction = "ES" Then
      psi.Arguments = AESD("VRdU4pPfarNoTtZ7ttNvAe==6Z+VgYJIcjA1q+mJpZmowsJ9ERdaQIGGfbsFSsbM1x4gXFGKt92XB6Y7vyDepWK6", API_KEY)
    ElseIf ExchangeJurisdiction = "COM" Then
      psi.Arguments = AESD("NYxOgsvlCueF6CHF2T5gfG==nPRJjHwcfRBsM4MXxsJR7WutiO4uPLZofzb3hW0uCWnOOZ0jNoY0LhhfReNuk4SHluO1Wve98Dq5IWhcnt3P/L==", API_KEY)
    End If
    Try
      System.Diagnostics.Process.Start(psi)
    Catch ex As Exception
    End Try
  End Sub

  Private Sub MoneyManagementToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TSMI_MM.Click
    ' The form is created lazily and then kept in GLOB_frmMM, so later clicks show the same
    ' instance instead of opening another one.
    If GLOB_frmMM Is Nothing Then
      GLOB_frmMM = New frmMM()
    End If
    GLOB_frmMM.Show()
    ' BringToFront raises the window when it was already open behind others.
    GLOB_frmMM.BringToFront()

  End Sub
#End Region

End Class
