' Lets the user pick a CSV file of signals and import it into the shared GLOB_GestoreSegnali list.
' The handler shows a file dialog, then reuses frmSegnaliFonteEdit in a reduced layout that asks
' only for the recognition method and language. It builds a cl_Segnali_Fonte from those choices,
' reads every line of the file and passes the lines to ImportaDaRigheCSV. Validation and the list
' refresh run only after the import, and any exception is shown in a warning box instead of being
' propagated.
Imports System.IO
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates
Imports System.Web
Imports SyriRen.modMain


Partial Public Class frmSegnaliLista
    Inherits Form

    Private Async Sub TSB_Apri_Click(sender As Object, e As EventArgs) Handles TSB_Apri.Click
        Try
            With OpenFileDialog1
                .Title = My.Resources.RisorseBT.DIALOG_Apri
                .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                .Filter = My.Resources.RisorseBT.File_CSV_Filter
                .DefaultExt = "csv"
                .FileName = ""
            End With
            If (OpenFileDialog1.ShowDialog = DialogResult.OK) Then
                ' If the chosen file no longer exists when the dialog closes, the handler returns
                ' without any message.
                If Not File.Exists(OpenFileDialog1.FileName) Then Exit Sub
                Using fs As New frmSegnaliFonteEdit
                ' sender is used late-bound, so the edit form's title is taken from the clicked
                ' control's tooltip text.
                fs.Text = sender.tooltiptext
                fs.lblNomeServizio.Visible = False
                fs.txtNomeServizio.Visible = False
                fs.txtNomeFile.Visible = False
                fs.rbUrl.Visible = False
                fs.txtURL.Visible = False
                fs.rbNomeFile.Visible = False
                fs.txtNomeFile.Visible = False
                fs.DateTimePicker1.Visible = False
                fs.chkAggAuto.Visible = False
                fs.chkEscludiNonValidati.Visible = False
                fs.BtnSelFile.Visible = False
                ' With the other inputs hidden, the remaining controls are moved up and the form
                ' is shrunk to 230 pixels high.
                fs.Label2.Top = 5
                fs.CmbRiconosc.Top = 25
                fs.lbllingua.Top = 65
                fs.CmbLingua.Top = 60
                fs.Height = 230
                fs.modoaprifile = True
                ' Pre-selects the language from the application setting, assuming the combo items
                ' are ordered en, it, es; any other language falls back to index 0.
                Select Case (BTOptions.Generale.language.ToLower)
                    Case "en" : fs.CmbLingua.SelectedIndex = 0
                    Case "it" : fs.CmbLingua.SelectedIndex = 1
                    Case "es" : fs.CmbLingua.SelectedIndex = 2
                    Case Else : fs.CmbLingua.SelectedIndex = 0
                End Select
                ' Cancelling returns before any file is read, and the Using block still disposes
                ' the form.
                If fs.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                ' creo un oggetto fonte segnale e leggo i dati 
                Dim newsfonte As New cl_Segnali_Fonte
                newsfonte.nomeservizio = My.Resources.RisorseBT.Segnali_Importati
                newsfonte.id = "-1"
                ' Index 0 selects idmkt_idsel; any other index selects eventname_mkttype_selname.
                If fs.CmbRiconosc.SelectedIndex = 0 Then
                    newsfonte.metodoriconosc = SEGNALI_Riconoscimento.idmkt_idsel
                Else
                    newsfonte.metodoriconosc = SEGNALI_Riconoscimento.eventname_mkttype_selname
                End If
                newsfonte.linguariconosc = fs.CmbLingua.SelectedItem.ToString.ToLower
                Dim righecsv As New List(Of String)
                Using r As StreamReader = File.OpenText(OpenFileDialog1.FileName)
                    While (r.EndOfStream = False)
                        righecsv.Add(r.ReadLine)
                    End While
                    r.Close()
                End Using
                ' An empty file imports nothing and skips validation and the refresh.
                If righecsv.Count > 0 Then
                    GLOB_GestoreSegnali.ImportaDaRigheCSV(righecsv, newsfonte)
                    ' Awaited so that AggiornaListaSegnali runs only after validation has
                    ' finished.
                    Await GLOB_GestoreSegnali.ValidaListasegnali("")
                    AggiornaListaSegnali()
                End If
                End Using
            End If
        Catch ex As Exception
            ShowBT_MSGBOX(Me, ex.Message, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.Warning, "", "", Nothing, 400, 250, True, "")
            ' Writes the method's full name and parameter types to the debug output.
            Debug.Print(System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.FullName + "." + System.Reflection.MethodBase.GetCurrentMethod.Name + "(" + String.Join(",", (From x In System.Reflection.MethodBase.GetCurrentMethod().GetParameters() Select (x.ParameterType.ToString + " " + x.Name)).ToArray) + ")")
        End Try
    End Sub

End Class
