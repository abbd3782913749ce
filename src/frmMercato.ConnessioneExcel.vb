' Asks the user whether to link the current market to a new or an existing Excel workbook, then
' drives Excel through COM interop to lay out a sheet for that market. ExcelConnect starts an
' Excel instance or reuses the one in GLOB_ExcelApp, opens or creates a workbook, and keeps it and
' its first worksheet in myExcelBook and myExcelSheet. It then writes the fixed layout: header
' labels in rows 1 to 10 and a two-row block for each runner from row 11 down. Only after the
' whole layout is written does it show Excel and set m_ExcelConnected. Any exception is logged and
' reported, and the function returns False.
Imports SyriRen.modMain
Imports Betfair.ESAClient.Enums
Imports Betfair.ESAClient.Cache
Imports Betfair.ESAClient.Protocol
Imports Betfair.ESAClient.Orders
Imports SyriRen.frmTools
Imports System.Drawing.Drawing2D
Imports SyriRen.modOpzioni
Imports System.Math
Imports System.Threading.Timer
Imports System.Data.SqlTypes
Imports Newtonsoft.Json.Linq
Imports Betfair.ESAClient.Auth
Imports SyriRen.CoreTradingLib.Miscellaneous.reflController
Imports Excel = Microsoft.Office.Interop.Excel


Partial Public Class frmMercato
    Inherits Form

    ''' <summary>
    ''' Returns True only when the sheet has been fully laid out. It reads m_numero_runners,
    ''' m_btmercato and runners 1 to m_numero_runners, so these must be set for the current market
    ''' before the call.
    ''' </summary>
    Private Function ExcelConnect() As Boolean
        Try
            Dim sPathFile As String = ""
            ' The generic message box doubles as a chooser: combo index 0 means a new workbook and
            ' index 1 means an existing file.
            Dim tfrm As New frmBTMsgBox

            tfrm.Label1.AutoSize = False
            tfrm.PictureBox1.Image = My.Resources.RisorseBT._48_info
            tfrm.PictureBox1.Top = tfrm.Label1.Top
            tfrm.Text = My.Resources.RisorseBT.Excel_Attivazione_Titolo
            tfrm.Label1.Text = String.Format(My.Resources.RisorseBT.Excel_Attivazione_Testo, GLOB_APPNAME)
            tfrm.resizelabel1()
            tfrm.ComboBox1.Visible = True
            tfrm.ComboBox1.Items.Add(My.Resources.RisorseBT.Excel_Scelta_Nuovo_File)
            tfrm.ComboBox1.Items.Add(My.Resources.RisorseBT.Excel_Scelta_File_Esistente)
            ' Index 0 is preselected, so a plain Ok creates a new workbook.
            tfrm.ComboBox1.SelectedIndex = 0
            tfrm.ShowDialog(Me)

            ' Any answer other than Ok disposes the dialog and returns False without touching
            ' Excel.
            If tfrm.risposta = MsgBoxResult.Ok Then
                ' Only the existing-file choice sets sPathFile. It stays empty for a new workbook,
                ' and that empty value picks Workbooks.Add further down.
                If tfrm.ComboBox1.SelectedIndex = 1 Then
                    OpenFileDialog1.InitialDirectory = GLOBAL_cartellafilescomuni & "Excel"
                    OpenFileDialog1.FileName = ""
                    OpenFileDialog1.Filter = My.Resources.RisorseBT.File_Excel_Filter
                    OpenFileDialog1.DefaultExt = "xlsx"
                    ' Cancelling the file dialog returns False before any Excel instance is
                    ' created.
                    If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                        sPathFile = OpenFileDialog1.FileName
                    Else
                        tfrm.Close()
                        tfrm.Dispose()
                        tfrm = Nothing
                        Return False
                    End If
                End If

                ' An instance left in GLOB_ExcelApp by an earlier call is reused. If creating a
                ' new one throws, control goes to the Catch block.
                If GLOB_ExcelApp Is Nothing Then GLOB_ExcelApp = New Excel.Application

                If GLOB_ExcelApp Is Nothing Then
                    tfrm.Close()
                    tfrm.Dispose()
                    tfrm = Nothing
                    ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Excel_Errore_Creazione, My.Resources.RisorseBT.Errore, BTMSGBoxIcon.errore, "", "", Nothing, 0, 0, True, "")
                    Return False
                End If

                ' The third argument of Workbooks.Open is ReadOnly, so an existing file is opened
                ' writable.
                If sPathFile.Length > 0 Then
                    myExcelBook = GLOB_ExcelApp.Workbooks.Open(sPathFile, , False)
                Else
                    myExcelBook = GLOB_ExcelApp.Workbooks.Add
                End If
                ' Only the first worksheet is used. Excel raises an error if another sheet in the
                ' book already has the name GLOB_APPNAME, and that error ends up in the Catch
                ' block.
                myExcelSheet = myExcelBook.Worksheets(1)
                With myExcelSheet
                    .Name = GLOB_APPNAME
                    ' Each runner takes two rows starting at row 11. With 3 runners the last block
                    ' starts at 11 + 2*2 = 15, so this range is A1:J15.
                    .Range(.Cells(1, 1), .Cells(11 + (m_numero_runners - 1) * 2, 10)).Interior.Color = Color.WhiteSmoke 'colora lo sfondo 
                    .Range("A1").ColumnWidth = 35
                    .Range("B1").ColumnWidth = 18
                    .Range("J1").ColumnWidth = 20
                    .Range("A10", "J10").Interior.Color = Color.LightGray

                    ' The text format "@" stores the title and labels as text, so Excel does not
                    ' read them as numbers or dates.
                    .Range("A1").NumberFormat = "@"
                    .Range("A1").Value = m_btmercato.getTitoloMercato(False)
                    .Range("A1").Font.Bold = True
                    .Range("A1").Font.Size = 20
                    ' B2, beside the last-update label in A2, gets a date-time format but no value
                    ' here.
                    .Range("B2").NumberFormat = "dd/mm/yyyy HH:mm:ss"

                    .Range("A2").NumberFormat = "@"
                    .Range("A2").Value = My.Resources.RisorseBT.Ultimo_aggiornamento

                    .Range("A3").NumberFormat = "@"
                    .Range("A3").Value = My.Resources.RisorseBT.Stato & ":"
                    .Range("A5").NumberFormat = "@"
                    .Range("A5").Value = My.Resources.RisorseBT.Abbinate & ":"
                    .Range("A6").NumberFormat = "@"
                    .Range("A6").Value = My.Resources.RisorseBT.SELEZIONI & ":"
                    .Range("A7").NumberFormat = "@"
                    .Range("A7").Value = My.Resources.RisorseBT.SELEZIONI_ATTIVE & ":"
                    .Range("A8").NumberFormat = "@"
                    .Range("A8").Value = My.Resources.RisorseBT.Scommesse & ":"
                    .Range("F8").NumberFormat = "@"
                    .Range("F8").Value = "(" & My.Resources.RisorseBT.SC_Non_Abbinate & "/" & My.Resources.RisorseBT.SC_Abbinate_Parzialmente & "/" & My.Resources.RisorseBT.SC_Abbinate_totalmente & ")"

                    ' B3 and B4 are prepared as centred text cells, but no value is written to
                    ' them here.
                    .Range("B3").NumberFormat = "@"
                    .Range("B3").HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
                    .Range("B4").NumberFormat = "@"
                    .Range("B4").HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter

                    .Range("A9").NumberFormat = "@"
                    ' In simulation mode A9 shows an orange banner. Otherwise it is cleared, which
                    ' also removes a leftover banner when an existing file is reused.
                    If ModoSIMULAZIONE Then
                        .Range("A9").Value = My.Resources.RisorseBT.Simul_Attivata
                        .Range("A9").Interior.Color = Color.Orange
                    Else
                        .Range("A9").Value = ""
                        .Range("A9").Interior.Color = Color.Transparent
                    End If

                    .Range("A10").Font.Bold = True
                    .Range("A10").NumberFormat = "@"
                    .Range("A10").Value = My.Resources.RisorseBT.SELEZIONI
                    .Range("A10").Borders.LineStyle = Excel.XlLineStyle.xlContinuous
                    .Range("B10").NumberFormat = "@"
                    .Range("B10").Font.Bold = True
                    .Range("B10").Value = My.Resources.RisorseBT.Se_vince
                    .Range("B10").Borders.LineStyle = Excel.XlLineStyle.xlContinuous

                    .Range("I10").NumberFormat = "@"
                    .Range("I10").Font.Bold = True
                    .Range("I10").Value = My.Resources.RisorseBT.Ultima_Quota_Scambiata_Abbr
                    .Range("I10").Borders.LineStyle = Excel.XlLineStyle.xlContinuous
                    .Range("J10").NumberFormat = "@"
                    .Range("J10").Font.Bold = True
                    .Range("J10").Value = My.Resources.RisorseBT.Abbinate
                    .Range("J10").Borders.LineStyle = Excel.XlLineStyle.xlContinuous


                    .Range("C10").NumberFormat = "@"
                    .Range("C10").Value = My.Resources.RisorseBT.STRTG_tipoLato_PUNTA
                    .Range("F10").NumberFormat = "@"
                    .Range("F10").Value = My.Resources.RisorseBT.STRTG_tipoLato_BANCA

                    .Range("C10").HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
                    .Range("C10").Font.Bold = True
                    .Range("F10").HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
                    .Range("F10").Font.Bold = True

                    ' The back and lay captions are written to C10 and F10 before the merge
                    ' because a merge keeps only the top-left value.
                    .Range("C10", "E10").Merge()
                    .Range("C10", "E10").Borders.LineStyle = Excel.XlLineStyle.xlContinuous
                    .Range("F10", "H10").Merge()
                    .Range("F10", "H10").Borders.LineStyle = Excel.XlLineStyle.xlContinuous

                    ' The result and time labels in E2:E3, and the centring of F2:F3, are added
                    ' only when risCalcio is set.
                    If risCalcio IsNot Nothing Then
                        .Range("E2").NumberFormat = "@"
                        .Range("E2").Value = "Res:"
                        .Range("E3").NumberFormat = "@"
                        .Range("E3").Value = "Time:"
                        .Range("F2").NumberFormat = "@"
                        .Range("F2").HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
                        .Range("F3").HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
                    End If

                    ' B5, the matched amount, gets a currency format only for EUR, USD or GBP. Any
                    ' other currency keeps Excel's default format, and the same applies inside the
                    ' runner loop.
                    If ACCOUNTCURRENCY = "EUR" Then
                        .Range("B5").NumberFormat = "#0.00 " & BTNUMBERFORMAT.CurrencySymbol
                    ElseIf ACCOUNTCURRENCY = "USD" Then
                        .Range("B5").NumberFormat = "$#0.00"
                    ElseIf ACCOUNTCURRENCY = "GBP" Then
                        .Range("B5").NumberFormat = ChrW("&HA3") & "#0.00"
                    End If

                    Dim io As Integer
                    ' For runner i the top row is 11 + (i-1)*2 and the bottom row is the one below
                    ' it. For example, i = 2 uses rows 13 and 14.
                    For i = 1 To m_numero_runners

                        .Range(.Cells(11 + (i - 1) * 2, 1), .Cells(11 + (i - 1) * 2, 1)).NumberFormat = "@"
                        ' The runner name goes into column A of the top row, which the loop below
                        ' merges with the row beneath it.
                        .Cells(11 + (i - 1) * 2, 1) = m_btmercato.BTRunner(i).selectionNameWH

                        For io = 1 To 2
                            With .Range(.Cells(11 + (i - 1) * 2, io), .Cells(11 + (i - 1) * 2 + 1, io))
                                .VerticalAlignment = Excel.XlVAlign.xlVAlignCenter
                                .Merge()
                                .Borders.LineStyle = Excel.XlLineStyle.xlContinuous
                            End With
                        Next io

                        For io = 9 To 10
                            With .Range(.Cells(11 + (i - 1) * 2, io), .Cells(11 + (i - 1) * 2 + 1, io))
                                .VerticalAlignment = Excel.XlVAlign.xlVAlignCenter
                                .Merge()
                                .Borders.LineStyle = Excel.XlLineStyle.xlContinuous
                            End With
                        Next io

                        ' The top row of C:H is bold, while the bottom row of those columns gets
                        ' the currency format (the stake cells).
                        .Range(.Cells(11 + (i - 1) * 2, 3), .Cells(11 + (i - 1) * 2, 8)).Font.Bold = True

                        If ACCOUNTCURRENCY = "EUR" Then
                            For io = 3 To 8 'formattiamo celle relative alla puntata
                                .Range(.Cells(11 + (i - 1) * 2 + 1, io), .Cells(11 + (i - 1) * 2 + 1, io)).NumberFormat = "#0.00 " & BTNUMBERFORMAT.CurrencySymbol
                            Next
                            .Range(.Cells(11 + (i - 1) * 2, 9), .Cells(11 + (i - 1) * 2, 10)).NumberFormat = "#0.00 " & BTNUMBERFORMAT.CurrencySymbol
                            .Range(.Cells(11 + (i - 1) * 2, 2), .Cells(11 + (i - 1) * 2, 2)).NumberFormat = "#0.00 " & BTNUMBERFORMAT.CurrencySymbol
                        ElseIf ACCOUNTCURRENCY = "USD" Then
                            For io = 3 To 8
                                .Range(.Cells(11 + (i - 1) * 2 + 1, io), .Cells(11 + (i - 1) * 2 + 1, io)).NumberFormat = "$#0.00"
                            Next
                            .Range(.Cells(11 + (i - 1) * 2, 9), .Cells(11 + (i - 1) * 2, 10)).NumberFormat = "$#0.00"
                            .Range(.Cells(11 + (i - 1) * 2, 2), .Cells(11 + (i - 1) * 2, 2)).NumberFormat = "$#0.00"
                        ElseIf ACCOUNTCURRENCY = "GBP" Then
                            For io = 3 To 8
                                .Range(.Cells(11 + (i - 1) * 2 + 1, io), .Cells(11 + (i - 1) * 2 + 1, io)).NumberFormat = ChrW("&HA3") & "#0.00"
                            Next
                            .Range(.Cells(11 + (i - 1) * 2, 9), .Cells(11 + (i - 1) * 2, 10)).NumberFormat = ChrW("&HA3") & "#0.00"
                            .Range(.Cells(11 + (i - 1) * 2, 2), .Cells(11 + (i - 1) * 2, 2)).NumberFormat = ChrW("&HA3") & "#0.00"
                        End If

                        ' 6 - io walks through E, D and C with brightness factors 0, 0.2 and 0.4,
                        ' so the back shades start beside the centre and step outward.
                        For io = 1 To 3
                            .Range(.Cells(11 + (i - 1) * 2, 6 - io), .Cells(11 + (i - 1) * 2, 6 - io)).Interior.Color = ChangeColorBrightness(BTOptions.Colori.COLORESFONDOPUNTA, (io - 1) * 0.2)
                            .Range(.Cells(11 + (i - 1) * 2 + 1, 6 - io), .Cells(11 + (i - 1) * 2 + 1, 6 - io)).Interior.Color = ChangeColorBrightness(BTOptions.Colori.COLORESFONDOPUNTA, (io - 1) * 0.2)
                        Next
                        ' 5 + io walks through F, G and H with the same factors 0, 0.2 and 0.4, so
                        ' the lay shades mirror the back shades across the E/F boundary.
                        For io = 1 To 3
                            .Range(.Cells(11 + (i - 1) * 2, 5 + io), .Cells(11 + (i - 1) * 2, 5 + io)).Interior.Color = ChangeColorBrightness(BTOptions.Colori.COLORESFONDOBANCA, (io - 1) * 0.2)
                            .Range(.Cells(11 + (i - 1) * 2 + 1, 5 + io), .Cells(11 + (i - 1) * 2 + 1, 5 + io)).Interior.Color = ChangeColorBrightness(BTOptions.Colori.COLORESFONDOBANCA, (io - 1) * 0.2)
                        Next
                        ' A bottom border under C:H on the second row closes each runner block.
                        .Range(.Cells(11 + (i - 1) * 2 + 1, 3), .Cells(11 + (i - 1) * 2 + 1, 8)).Borders(Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Excel.XlLineStyle.xlContinuous

                    Next

                    'imposta bordo destro a tutte le celle 
                    .Range(.Cells(11, 5), .Cells(11 + (m_numero_runners - 1) * 2 + 1, 5)).Borders(Excel.XlBordersIndex.xlEdgeRight).LineStyle = Excel.XlLineStyle.xlContinuous

                End With
                ' Excel becomes visible only after the layout is complete.
                GLOB_ExcelApp.Visible = True
                ' The flag is set only on this success path. Every return False path, and the
                ' Catch block, leaves it unchanged.
                m_ExcelConnected = True 'diciamo con questa variabile che ExCEL è connesso ed è allora possibile accedervi per modificare la scheda

                ' The chooser dialog is closed and disposed on every normal exit. The Catch block
                ' does not dispose it.
                tfrm.Close()
                tfrm.Dispose()
                tfrm = Nothing
                Return True
            Else
                tfrm.Close()
                tfrm.Dispose()
                tfrm = Nothing
                Return False
            End If
        Catch ex As Exception
            ' On failure Excel is made visible if it exists, so a partly formatted workbook is not
            ' left running hidden. The user then sees the creation error, and the function returns
            ' False.
            DMsg(ex.ToString)
            If GLOB_ExcelApp IsNot Nothing Then GLOB_ExcelApp.Visible = True
            ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Excel_Errore_Creazione, My.Resources.RisorseBT.Errore, BTMSGBoxIcon.errore, "", "", Nothing, 0, 0, True, "")
            Return False

        End Try
    End Function


End Class
