#Region "IMPORTS"

Imports System.Data
Imports System.Drawing
Imports System.Drawing.Color
Imports System.IO
Imports System.IO.Compression
Imports System.Net.Http
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Web.HttpUtility
Imports System.Windows.Forms.ComboBox
Imports Betfair.ESAClient.Auth
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports MimeKit
Imports Newtonsoft.Json

#End Region
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Rebuilds the finished-events window from listaTerminate. It adds one row for each event not
    ''' yet shown and tallies each score in lvstatris. It then drops rows older than three days and
    ''' recomputes the 1/X/2 outcome counts over the whole list. The window work runs only when the
    ''' list exists and GLOB_frmterminate is open.
    ''' </summary>
    Private Sub BTRIS_ProcessaTerminate()

        Try


            If listaTerminate Is Nothing Then Exit Sub

            ' The menu item is updated before the window check, so it reflects whether finished
            ' events exist even while the window is closed.
            TSMI_EventiTerminati.Enabled = listaTerminate.Count > 0

            If GLOB_frmterminate Is Nothing Then Exit Sub

            ' The flag image list is assigned on the first pass to both list views, so that
            ' setting ImageKey to a nation code can show a flag.
            If GLOB_frmterminate.lvTerminate.SmallImageList Is Nothing Then
                GLOB_frmterminate.lvTerminate.SmallImageList = ImlFlags
                GLOB_frmterminate.lvcercati.SmallImageList = ImlFlags
            End If

            Dim nuovoEvento As Boolean = False

            For Each evento As cls_BTRisTerminate In listaTerminate

                ' Rows are keyed by the event id stored in Tag, so only events not already listed
                ' get a row and repeated calls neither duplicate rows nor count a score twice.
                Dim est As ListViewItem = GetLVItembyTag(GLOB_frmterminate.lvTerminate, evento.id.ToString)

                If est Is Nothing Then

                    Dim lvitem As ListViewItem

                    ' The first column starts empty and is filled with a running number further
                    ' down, once new rows exist.
                    lvitem = GLOB_frmterminate.lvTerminate.Items.Add("")
                    lvitem.Tag = evento.id.ToString
                    ' Column 1 holds the date formatted with "g" and BTDATEFORMAT, and the pruning
                    ' loop parses this text back with CDate, so the two formats must agree.
                    lvitem.SubItems.Add(evento.data.ToString("g", BTDATEFORMAT))


                    Dim nnz As String

                    ' If the code maps to a name in the current language, the name is shown and
                    ' the code becomes the flag image key; otherwise the raw code is shown with no
                    ' image.
                    nnz = getNationNameFromCode(evento.nazione, BTOptions.Generale.language)
                    If nnz.Length > 0 Then
                        lvitem.SubItems.Add(nnz)
                        lvitem.ImageKey = evento.nazione
                    Else
                        lvitem.SubItems.Add(evento.nazione)
                    End If

                    lvitem.SubItems.Add(evento.nomeevento)
                    lvitem.SubItems.Add(evento.risultato)

                    ' A score is expected as "home - away" with spaces around the hyphen. "2 - 1"
                    ' splits into {"2","1"} and gives "1"; "1 - 1" gives "X"; "0 - 3" gives "2".
                    ' Any text that does not split into exactly two parts gives an empty sign.
                    Dim Punti() As String = Split(evento.risultato, " - ")
                    Dim segno As String

                    If Punti.Length = 2 Then

                        If BTCint(Punti(0)) > BTCint(Punti(1)) Then
                            segno = "1"
                        ElseIf BTCint(Punti(0)) = BTCint(Punti(1)) Then
                            segno = "X"
                        ElseIf BTCint(Punti(0)) < BTCint(Punti(1)) Then
                            segno = "2"
                        Else
                            segno = ""
                        End If

                    Else
                        segno = ""
                    End If
                    lvitem.SubItems.Add(segno)

                    ' This flag is set only when a row was added, and it gates the percentage,
                    ' title and renumbering updates below.
                    nuovoEvento = True

                    Dim est2 As Boolean = False

                    ' lvstatris keeps one row per distinct score text, with its count in column 1.
                    ' Matching is an exact string comparison, so differently spaced forms of the
                    ' same score end up in separate rows.
                    For Each rgstats As ListViewItem In GLOB_frmterminate.lvstatris.Items
                        If rgstats.Text = evento.risultato Then
                            rgstats.SubItems(1).Text = (CInt(rgstats.SubItems(1).Text) + 1).ToString
                            est2 = True
                            Exit For
                        End If
                    Next

                    ' On the first occurrence of a score the count is 1, and the percentage column
                    ' is left empty to be filled further down.
                    If Not est2 Then
                        With GLOB_frmterminate.lvstatris.Items.Add(evento.risultato)
                            .SubItems.Add("1")
                            .SubItems.Add("")
                        End With

                    End If

                End If

            Next

            ' The cutoff is midnight three days ago. At 15:00 on the 10th, DateAdd gives 15:00 on
            ' the 7th and DateSerial truncates that to 00:00 on the 7th, so rows dated the 7th or
            ' later stay.
            Dim dataLimite As Date = DateAdd(DateInterval.Day, -3, Now)

            dataLimite = DateSerial(dataLimite.Year, dataLimite.Month, dataLimite.Day)

            ' Enumerating a copied list lets rows be removed from the ListView inside the loop
            ' without disturbing the iteration.
            For Each lvi As ListViewItem In GLOB_frmterminate.lvTerminate.Items.Cast(Of ListViewItem).ToList()
                If CDate(lvi.SubItems(1).Text) < dataLimite Then
                    GLOB_frmterminate.lvTerminate.Items.Remove(lvi)
                End If
            Next

            Dim Segno1 As Integer = 0
            Dim SegnoX As Integer = 0
            Dim Segno2 As Integer = 0

            ' lvstatsegni is cleared and rebuilt from the full listaTerminate on every call,
            ' unlike lvstatris, which is incremented. Its counts therefore include any event still
            ' in the list whose row was pruned.
            GLOB_frmterminate.lvstatsegni.Items.Clear()

            For Each evt As cls_BTRisTerminate In listaTerminate

                ' This uses the same split rule as above, and results that do not split into two
                ' parts count toward no sign, so somma can be smaller than the list count.
                Dim risnew() As String = Split(evt.risultato, " - ")

                If risnew.Length = 2 Then

                    If BTCint(risnew(0)) > BTCint(risnew(1)) Then
                        Segno1 += 1
                    ElseIf BTCint(risnew(0)) = BTCint(risnew(1)) Then
                        SegnoX += 1
                    ElseIf BTCint(risnew(0)) < BTCint(risnew(1)) Then
                        Segno2 += 1
                    End If

                End If

            Next


            ' Percentages are relative to somma. With 5 home wins, 3 draws and 2 away wins, somma
            ' is 10 and the rows read 50.00 %, 30.00 % and 20.00 %. When somma is 0 the percentage
            ' column stays empty instead of dividing by zero.
            Dim somma As Integer = Segno1 + Segno2 + SegnoX

            Dim lvi2 As ListViewItem

            lvi2 = GLOB_frmterminate.lvstatsegni.Items.Add("1")
            lvi2.SubItems.Add(Segno1.ToString)
            If somma > 0 Then lvi2.SubItems.Add(FormatNumber((Segno1 / somma) * 100, 2) + " %") Else lvi2.SubItems.Add("")

            lvi2 = GLOB_frmterminate.lvstatsegni.Items.Add("X")
            lvi2.SubItems.Add(SegnoX.ToString)
            If somma > 0 Then lvi2.SubItems.Add(FormatNumber((SegnoX / somma) * 100, 2) + " %") Else lvi2.SubItems.Add("")

            lvi2 = GLOB_frmterminate.lvstatsegni.Items.Add("2")
            lvi2.SubItems.Add(Segno2.ToString)
            If somma > 0 Then lvi2.SubItems.Add(FormatNumber((Segno2 / somma) * 100, 2) + " %") Else lvi2.SubItems.Add("")


            If nuovoEvento Then

                'Statistica risultati più puntati


                If GLOB_frmterminate.lvTerminate.Items.Count > 0 Then
                    ' Each score's share is its count divided by the current number of rows in
                    ' lvTerminate, with one decimal; 3 occurrences among 12 rows gives 25.0 %.
                    For Each rgstrisset As ListViewItem In GLOB_frmterminate.lvstatris.Items
                        rgstrisset.SubItems.Item(2).Text = FormatNumber((CInt(rgstrisset.SubItems(1).Text) / GLOB_frmterminate.lvTerminate.Items.Count) * 100, 1) + " %"

                    Next
                End If

                ' The title resource is a format string that receives the row count.
                GLOB_frmterminate.Text = String.Format(My.Resources.RisorseBT.Eventi_Recenti_Terminati, GLOB_frmterminate.lvTerminate.Items.Count.ToString)
                ' Rows are renumbered 1..n after additions and removals, so the first column stays
                ' contiguous.
                For i As Integer = 1 To GLOB_frmterminate.lvTerminate.Items.Count
                    GLOB_frmterminate.lvTerminate.Items(i - 1).Text = i.ToString
                Next

            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub
    ''' <summary>
    ''' Writes listaTSMarker to TSMarkers.dat in the common folder. FileMode.Create truncates any
    ''' existing file, so the file holds only the current list. When the list is Nothing, nothing is
    ''' written and the previous file remains.
    ''' </summary>
    Private Sub SalvaTSMarkers()
        Try
            If listaTSMarker Is Nothing Then Exit Sub
            Dim fileDeposito As String = GLOBAL_cartellafilescomuni & "TSMarkers.dat"
            Dim binFormatter As New BinaryFormatter
            Using fsdep As New FileStream(fileDeposito, FileMode.Create, FileAccess.Write)
                binFormatter.Serialize(fsdep, listaTSMarker)
            End Using

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            LogError(ex, metodo)
        End Try

    End Sub

    ''' <summary>
    ''' Persists BTOptions.ShortCuts to shortcuts.dat, overwriting it each time, and LeggiShortCuts
    ''' reads it back.
    ''' </summary>
    Private Sub SalvaShortCuts()
        Try

            Dim fileShortCut As String = GLOBAL_cartellafilescomuni & "shortcuts.dat"
            Dim binFF As New BinaryFormatter
            Using fss As New FileStream(fileShortCut, FileMode.Create, FileAccess.Write)
                binFF.Serialize(fss, BTOptions.ShortCuts)
            End Using

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    ''' <summary>
    ''' Persists ListaFiltriMercati to marketfilters.dat, the same file name LeggiListaFiltriMercati
    ''' reads as a list of clFiltroMercati.
    ''' </summary>
    Private Sub SalvaListaFiltri()
        Try


            Dim fileFiltri As String = GLOBAL_cartellafilescomuni & "marketfilters.dat"
            Dim binFiltri As New BinaryFormatter
            Using fsFiltri As New FileStream(fileFiltri, FileMode.Create, FileAccess.Write)
                binFiltri.Serialize(fsFiltri, ListaFiltriMercati)
            End Using

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


    ''' <summary>
    ''' Loads the market filters and limits the deserialized types through BinderTipiConsentiti. A
    ''' missing file gives an empty list. Errors, including a deserialized Nothing that fails in the
    ''' loop, show a warning and reset the list to empty.
    ''' </summary>
    Private Sub LeggiListaFiltriMercati()

        Try
            Dim fileFiltri As String = GLOBAL_cartellafilescomuni & "marketfilters.dat"
            If File.Exists(fileFiltri) Then
                Dim binFiltri As New BinaryFormatter
                binFiltri.Binder = New BinderTipiConsentiti
                Using fsFiltri As New FileStream(fileFiltri, FileMode.Open, FileAccess.Read)
                    fsFiltri.Position = 0
                    ListaFiltriMercati = binFiltri.Deserialize(fsFiltri)
                End Using

                ' This repairs filters saved without an id or a selection list: a missing id gets
                ' a new one from staccaID, and a null selection list becomes an empty one so later
                ' code can iterate it.
                For Each filter As clFiltroMercati In ListaFiltriMercati
                    If filter.id = Nothing Then filter.id = staccaID()

                    If filter.listaFiltriSelezioni Is Nothing Then filter.listaFiltriSelezioni = New List(Of clFiltroSelezioni)
                Next

            Else
                ListaFiltriMercati = New List(Of clFiltroMercati)
            End If

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Errore_File_Filtro_Mercati, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 350, 200, True, "")
            ListaFiltriMercati = New List(Of clFiltroMercati)
        End Try

    End Sub

    ''' <summary>
    ''' A deserialization failure is logged by the inner catch without aborting.
    ''' ShortCuts_CreateMissing, Shortcuts_FillDescriptions and setMainShortCuts therefore run
    ''' whether the file is missing, unreadable or valid. Missing entries are created first, so the
    ''' descriptions and main bindings cover the full set.
    ''' </summary>
    Private Sub LeggiShortCuts()

        Try
            Dim fileShortCut As String = GLOBAL_cartellafilescomuni & "shortcuts.dat"
            If File.Exists(fileShortCut) Then
                Dim binFmr As New BinaryFormatter
                binFmr.Binder = New BinderTipiConsentiti
                Using fsPreferiti As New FileStream(fileShortCut, FileMode.Open, FileAccess.Read)
                    Try
                        fsPreferiti.Position = 0
                        BTOptions.ShortCuts = binFmr.Deserialize(fsPreferiti)
                    Catch exDes As Exception
                        LogError(exDes, System.Reflection.MethodBase.GetCurrentMethod())
                    End Try
                End Using
            End If
            ShortCuts_CreateMissing()

            Shortcuts_FillDescriptions(BTOptions)

            setMainShortCuts()

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    ''' <summary>
    ''' Index 0 of the persistence combo maps to LAPSE, and any other index, including -1 when
    ''' nothing is selected, maps to PERSIST.
    ''' </summary>
    Public Function getTipoPersistenzaSel() As ModApiBetfair.PersistenceType

        If TSCmbPersistenza.SelectedIndex = 0 Then
            Return (ModApiBetfair.PersistenceType.LAPSE)
        Else
            Return (ModApiBetfair.PersistenceType.PERSIST)
        End If

    End Function

    ''' <summary>
    ''' The balance history is stored per client in a file named after vendorClientid with the .bkr
    ''' extension, and nothing is saved without a client id.
    ''' </summary>
    Private Sub SalvaSaldoSuFile()
        Try
            If vendorClientid.Length > 0 Then

                Dim fileBanc As String = GLOBAL_cartellafilescomuni & vendorClientid & ".bkr"
                Dim binFormatterBanc As New BinaryFormatter
                Using fsBanc As New FileStream(fileBanc, FileMode.Create, FileAccess.Write)
                    binFormatterBanc.Serialize(fsBanc, listaSaldo)
                End Using

            End If

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            MessaggioErroreTemporizzato(ex.Message, 350, 200)
        End Try


    End Sub

    Private Sub LeggiSaldoDaFile()

        Try
            ' listaSaldo is replaced with an empty list first, so the previous contents are
            ' discarded even when there is no client id or no file.
            listaSaldo = New List(Of rigaSaldo)

            If vendorClientid.Length = 0 Then
                Exit Sub
            End If

            Dim fileSaldo As String = GLOBAL_cartellafilescomuni & vendorClientid & ".bkr"

            If File.Exists(fileSaldo) Then
                Dim binF As New BinaryFormatter
                binF.Binder = New BinderTipiConsentiti
                Using fs As New FileStream(fileSaldo, FileMode.Open, FileAccess.Read)
                    fs.Position = 0
                    listaSaldo = binF.Deserialize(fs)
                End Using
                If listaSaldo Is Nothing Then listaSaldo = New List(Of rigaSaldo)
            End If

            ' precData starts as DateTime.MinValue, so the first row never matches. A row older
            ' than 120 days is removed when it falls on the same calendar day as the row before it
            ' in list order. For example, of two rows at 09:00 and 18:00 on a day 200 days ago,
            ' the second is removed. Only adjacent rows are compared.
            Dim precData As DateTime = Nothing
            Dim DataCorrente As Date
            Dim rimosso As Boolean = False

            For Each rgs As rigaSaldo In listaSaldo.ToList
                DataCorrente = DateSerial(rgs.data.Year, rgs.data.Month, rgs.data.Day)
                If (DateAndTime.Now - rgs.data).TotalDays > 120 AndAlso DataCorrente = precData Then
                    listaSaldo.Remove(rgs)
                    rimosso = True
                End If
                precData = DataCorrente
            Next

            ' The file is rewritten only when thinning actually removed something.
            If rimosso Then SalvaSaldoSuFile()

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ' After a read failure the in-memory history is reset to empty, while the file itself
            ' is left as it was.
            listaSaldo = New List(Of rigaSaldo)
            Exit Sub
        End Try


    End Sub

    ''' <summary>
    ''' Opens a subscription purchase page in a fixed-size dialog that hosts a WebView. The address
    ''' is chosen by ExchangeJurisdiction and obtained through AESD from a stored string and
    ''' API_KEY.
    ''' </summary>
    Private Sub AcquistoAbbonamentoRapidoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AcquistoAbbonamentoRapidoToolStripMenuItem.Click
        Try
            'Target URI
            Dim targetUri As String


            If ExchangeJurisdiction = "IT" Then
                targetUri = AESD("8NXr7Wa3tSoAQrut5fvGxb==v89VEZJiiqYpLi4y0ewM0I/ikoC861gunJJ0Qxpc6WzxA8dvPYhTGaryY2ogmKoxsL6NP9ZM8Mwcs3V3GKCrKg==", API_KEY)
            ElseIf ExchangeJurisdiction = "ES" Then
                targetUri = AESD("6eePAce5SCPRG6sAfKzIZf==b8lOvHj/quXNA1GhSAibq+lPpya7D+2rcJew1XcJn2plgeR+mbPoFp/o8/1uzttV5y+as2NjZiqsj8mLXIQFTc==", API_KEY)
            ElseIf ExchangeJurisdiction = "COM" Then
                targetUri = AESD("wsB48zUNtNH8aIqXirI+dc==FbM3C9HzcbWwnwxNE1jIAVrfDk+TzUrwbYHlJd2U4Cy1QMsxmVb44N6zrn9YepycpPcgwYj+pYFUjkk7LgsKhm==", API_KEY)
            End If

            Dim abb As New frmVideo()
            ' sender is late-bound here, and the dialog title copies the text of the clicked menu
            ' item.
            abb.Text = sender.text
            abb.ShowIcon = False
            abb.FormBorderStyle = FormBorderStyle.FixedDialog
            abb.MinimizeBox = False
            abb.MaximizeBox = False
            ' The dialog is half the screen's width and height, and the division results are
            ' converted to integers for Size.
            abb.Size = New Size(My.Computer.Screen.Bounds.Size.Width / 2, My.Computer.Screen.Bounds.Size.Height / 2)
            ' Messages are pumped until the form reports inizializzato, so WebView21 is ready
            ' before its Source is set. Source is assigned before ShowDialog, so the page starts
            ' loading as the modal dialog opens.
            Do
                Application.DoEvents()
            Loop Until abb.inizializzato
            abb.MenuStrip1.Hide()
            abb.WebView21.Source = (New Uri(targetUri))
            abb.ShowDialog()


        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

End Class
