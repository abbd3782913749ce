' Keeps a shared in-memory list of favourite markets, each keyed by sport, event and market id,
' and saves it to and loads it from binary files. Every method works on m_BTPreferiti, which stays
' Nothing until PREF_LeggiPreferiti has run, so loading must come first. Methods that change the
' list raise AggiornatiPreferiti so other forms can refresh. Editing a note raises
' AggiornatoNotePreferiti instead. m_FilePreferitiIlleggibile links loading and saving: a file
' that failed to load is not overwritten until it has been read successfully.
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary

Public Module modPreferiti

#Region "Preferiti"

    Private m_BTPreferiti As List(Of clPreferito)
    ''' <summary>
    ''' Holds the path of the last file that failed to load outside an import; PREF_ScriviPreferiti
    ''' skips that path, and a later successful read of it clears the value.
    ''' </summary>
    Private m_FilePreferitiIlleggibile As String = ""

    Public Event AggiornatiPreferiti()
    Public Event AggiornatoNotePreferiti()


    'Serve a ritriggerare l'evento aggiornamento nei pannelli dei preferiti negli altri form
    Public Sub PREF_InvocaAggPref()
        RaiseEvent AggiornatiPreferiti()
    End Sub

    ''' <summary>
    ''' Returns True only when the sport/event/market triple was not already present and has been
    ''' added. Returns False for a duplicate or on any exception. No event is raised here, so
    ''' callers must call PREF_InvocaAggPref themselves if forms need to refresh.
    ''' </summary>
    Public Function PREF_AddPreferito(idsport As String, idevento As String, idmercato As String, nomeMercato As String, datainizioLocal As Date, nota As String) As Boolean
        Try

            If PREF_GiaPreferito(idsport, idevento, idmercato) = False Then
                m_BTPreferiti.Add(New clPreferito With {.idMercato = idmercato, .idEvento = idevento, .idSport = idsport,
                                                  .nota = nota, .nomeMercato = nomeMercato, .EventStartTime = datainizioLocal})
                Return True
            Else
                Return False
            End If

        Catch ex As Exception

        End Try
        Return False
    End Function

    Public Function PREF_GetPreferito(idevento As String, idmercato As String) As clPreferito
        Try

            ' Matches on event and market only, ignoring the sport, and returns the first match or
            ' Nothing.
            Return m_BTPreferiti.Find(Function(p) p.idEvento = idevento AndAlso p.idMercato = idmercato)

        Catch ex As Exception
        End Try
        Return Nothing
    End Function

    Public Function PREF_GetPreferiti(idsport As String) As List(Of clPreferito)
        ' An empty sport returns the shared list itself, so callers that change it change the
        ' module state. A sport filter returns a new list holding the same clPreferito objects.
        If idsport = "" Then Return m_BTPreferiti

        Return m_BTPreferiti.FindAll(Function(p) p.idSport = idsport)

    End Function

    'Toggle preferito. Se presente lo toglie altrimenti lo aggiunge
    'Ritorna True se aggiunto e False se rimosso
    Public Function PREF_Toggle(idsport As String, idevento As String, idmercato As String, nomeMercato As String, datainizioLocal As Date, raise As Boolean) As Boolean
        Try
            ' The match uses all three ids, the same key PREF_GiaPreferito uses. A favourite added
            ' here gets no note, so nota stays Nothing.
            Dim mer = m_BTPreferiti.Find(Function(p) p.idSport = idsport AndAlso p.idEvento = idevento AndAlso p.idMercato = idmercato)
            If Not mer Is Nothing Then
                m_BTPreferiti.Remove(mer)
                If raise Then RaiseEvent AggiornatiPreferiti()
                ' A return of False means "removed", but the method also returns False after a
                ' swallowed exception.
                Return False
            Else
                m_BTPreferiti.Add(New clPreferito With {.idSport = idsport, .idEvento = idevento, .idMercato = idmercato, .nomeMercato = nomeMercato, .EventStartTime = datainizioLocal})
                If raise Then RaiseEvent AggiornatiPreferiti()
                Return True
            End If
        Catch ex As Exception
        End Try
        Return False
    End Function

    Public Sub PREF_EliminaListaId(listaidEventiMercati As List(Of Tuple(Of String, String)))
        Try
            For Each t In listaidEventiMercati
                ' Item1 is taken as the event id and Item2 as the market id, and the sport is
                ' ignored. Only the first match per tuple is removed.
                Dim pref = m_BTPreferiti.Find(Function(p) p.idMercato = t.Item2 And p.idEvento = t.Item1)
                If Not pref Is Nothing Then
                    m_BTPreferiti.Remove(pref)
                End If
            Next

            ' Raised once after the whole batch, even when nothing matched.
            RaiseEvent AggiornatiPreferiti()

        Catch ex As Exception
        End Try
    End Sub

    Public Function PREF_GiaPreferito(idsport As String, idevento As String, idmercato As String) As Boolean
        Try
            For Each preferito In m_BTPreferiti
                If preferito.idSport = idsport AndAlso preferito.idEvento = idevento AndAlso preferito.idMercato = idmercato Then
                    Return True
                End If
            Next

            Return False
        Catch ex As Exception
        End Try

        Return False
    End Function

    Public Sub PREF_PreferitiAlarmsCheck()
        Try
            If Not m_BTPreferiti Is Nothing Then
                Dim DoNotif As Boolean = False
                ' Only favourites with the reminder on are checked. Clearing alarm afterwards
                ' makes each reminder fire once.
                For Each pref In m_BTPreferiti.FindAll(Function(p) p.alarm)
                    ' Seconds still remaining until the event starts. For example, with a start at
                    ' 20:00:00, alarmseconds 300 and a check at 19:55:30, the difference is 270,
                    ' which is at most 300, so the reminder fires. Events that have already
                    ' started give a negative difference and also fire.
                    If DateDiff(DateInterval.Second, Now, pref.EventStartTime) <= pref.alarmseconds Then
                        pref.alarm = False
                        Dim msg As New frmMSG
                        msg.mercato = pref.idMercato
                        msg.evento = pref.idEvento
                        msg.sport = pref.idSport
                        msg.PicInfo.Visible = True
                        msg.TIMEOUT = 20000
                        msg.lblmsg.Text = String.Format(My.Resources.RisorseBT.Preferiti_Notifica, pref.nomeMercato, pref.EventStartTime.ToString("T", BTDATEFORMAT))
                        If pref.nota.Length > 0 Then
                            msg.lblmsg.Text &= vbNewLine & My.Resources.RisorseBT.Nota & ":" & vbNewLine & pref.nota
                        End If
                        msg.Height = 250
                        msg.Width = 350
                        msg.BtnApri.Visible = True
                        ' Shown modelessly, so several reminders can be open at once and the loop
                        ' does not wait for them.
                        msg.Show()
                        msg = Nothing
                        DoNotif = True
                    End If
                Next

                ' The refresh event is raised only if at least one reminder fired in this pass.
                If DoNotif Then

                    RaiseEvent AggiornatiPreferiti()
                End If


            End If

        Catch ex As Exception
        End Try
    End Sub

    Public Sub PREF_LeggiPreferiti(nomefile As String, idsport As String, perimportazione As Boolean)

        Try
            Dim PreferitiDaImportare As List(Of clPreferito)

            ' With an empty sport and no file, this starts an empty list. With a specific sport
            ' and no file, the existing list is left untouched.
            If idsport = "" AndAlso Not IO.File.Exists(nomefile) Then m_BTPreferiti = New List(Of clPreferito)

            If IO.File.Exists(nomefile) Then
                Dim nImportati As Integer = 0
                Dim formatter As New BinaryFormatter
                ' The binder restricts which types the stream may contain; see PreferitiBinder.
                formatter.Binder = New PreferitiBinder

                Using fstream As System.IO.FileStream = New System.IO.FileStream(nomefile, IO.FileMode.Open, IO.FileAccess.Read)
                    If Not fstream Is Nothing Then
                        fstream.Position = 0
                        PreferitiDaImportare = formatter.Deserialize(fstream)
                    End If
                End Using
                ' Read back: the file may be overwritten again.
                If nomefile = m_FilePreferitiIlleggibile Then m_FilePreferitiIlleggibile = ""

                ' Iterates over a copy so items can be removed from PreferitiDaImportare inside
                ' the loop. An empty sport keeps everything.
                For Each preferito In PreferitiDaImportare.ToList
                    If preferito.idSport <> idsport And idsport <> "" Then
                        PreferitiDaImportare.Remove(preferito)
                    End If
                Next

                ' A full load with an empty sport replaces the list, while a per-sport call merges
                ' into the current list. The reset comes after deserialization, so a failed read
                ' leaves the old list in place.
                If idsport = "" Then m_BTPreferiti = New List(Of clPreferito)

                For Each preferito In PreferitiDaImportare
                    ' Duplicate keys are skipped. For example, if the file holds 5 favourites, 2
                    ' of them for the requested sport and 1 of those already present, nImportati
                    ' ends at 1.
                    If PREF_GiaPreferito(preferito.idSport, preferito.idEvento, preferito.idMercato) = False Then
                        m_BTPreferiti.Add(preferito)
                        nImportati += 1
                    End If
                Next


                If perimportazione Then

                    If nImportati = 0 Then
                        MsgBox(String.Format(My.Resources.RisorseBT.No_Nuovi_Preferiti, vbNewLine, getSportNameById(idsport)), MsgBoxStyle.Information, My.Resources.RisorseBT.Avvertenza)
                    Else
                        MsgBox(String.Format(My.Resources.RisorseBT.Si_Nuovi_Preferiti, nImportati.ToString, getSportNameById(idsport)), MsgBoxStyle.Information, My.Resources.RisorseBT.Avvertenza)
                    End If

                End If

                ' No event is raised when nothing new was added.
                If nImportati > 0 Then RaiseEvent AggiornatiPreferiti()
            End If

        Catch ex As Exception
            LogError(ex, System.Reflection.MethodBase.GetCurrentMethod())
            ' Ensures later calls never see a Nothing list, even after a failed first load.
            If m_BTPreferiti Is Nothing Then m_BTPreferiti = New List(Of clPreferito)
            If perimportazione Then
                ShowBT_MSGBOX(GLOB_MAINFORM, ex.Message, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
            Else
                ' PREF_ScriviPreferiti leaves the unreadable file as it is.
                m_FilePreferitiIlleggibile = nomefile
                MessaggioErroreTemporizzato(ex.Message)
            End If
        End Try
    End Sub

    'Consente la deserializzazione dei soli tipi della lista dei preferiti
    Private Class PreferitiBinder
        Inherits SerializationBinder

        ''' <summary>
        ''' Returning Nothing lets the formatter resolve the type its default way. This is allowed
        ''' only for clPreferito, its array, or a generic List of it; the assembly name is not
        ''' checked. Any other type throws, which aborts deserialization into the caller's Catch.
        ''' </summary>
        Public Overrides Function BindToType(assemblyName As String, typeName As String) As Type
            Dim nomePref As String = GetType(clPreferito).FullName
            If typeName = nomePref OrElse typeName = nomePref & "[]" OrElse
               (typeName.StartsWith("System.Collections.Generic.List`1[[" & nomePref & ",") AndAlso typeName.EndsWith("]]")) Then
                Return Nothing
            End If
            Throw New SerializationException(typeName)
        End Function
    End Class

    ''' <summary>
    ''' The file is overwritten. A sport with no favourites writes an empty list.
    ''' Nothing is written while the list is Nothing or while the file could not be read at load.
    ''' </summary>
    Public Sub PREF_ScriviPreferiti(nomefile As String, idsport As String)

        Dim listaScriovere As List(Of clPreferito)

        If Not m_BTPreferiti Is Nothing AndAlso nomefile <> m_FilePreferitiIlleggibile Then

            ' With an empty sport, every favourite is written. Otherwise only that sport's
            ' favourites go into this file.
            listaScriovere = New List(Of clPreferito)

            For Each preferito In m_BTPreferiti
                If idsport = "" Or idsport = preferito.idSport Then listaScriovere.Add(preferito)
            Next

            Try
                Dim myf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
                ' Serialization happens in memory first, so if it throws, the existing file is not
                ' touched. Only WriteAllBytes replaces it.
                Using mstream As New System.IO.MemoryStream()
                    myf.Serialize(mstream, listaScriovere)
                    System.IO.File.WriteAllBytes(nomefile, mstream.ToArray())
                End Using
            Catch ex As Exception
                ' Also called from timers (logout at session expiry): no modal box.
                LogError(ex, System.Reflection.MethodBase.GetCurrentMethod())
                MessaggioErroreTemporizzato(ex.Message)
            End Try
        End If

    End Sub

    Public Sub PREF_EditaNotaPreferito(ByRef frmchiamante As System.Windows.Forms.Form, idmkt As String, nomeevento As String, nomemercato As String, datainizio As Date)
        Try
            ' The lookup is by market id alone and takes the first match.
            Dim pref = m_BTPreferiti.Find(Function(p) p.idMercato = idmkt)

            If Not pref Is Nothing Then
                Using frmN As New frmEditPreferito

                    frmN.lbldescr.Text = datainizio.ToString("G", BTDATEFORMAT) & vbNewLine & nomeevento & " | " & vbNewLine & nomemercato

                    frmN.txtNota.Text = pref.nota
                    frmN.NUD_Secondi.Value = pref.alarmseconds
                    frmN.chkPromemoria.Checked = pref.alarm

                    ' Topmost windows are lowered around the modal dialog and restored relative to
                    ' the calling form afterwards.
                    UnTopMostAll()

                    frmN.ShowDialog(frmchiamante)

                    ReTopMostAll(frmchiamante)

                    ' Note and reminder values are committed only when the dialog returns OK; any
                    ' other result leaves the favourite unchanged.
                    If frmN.DialogResult = Windows.Forms.DialogResult.OK Then
                        pref.nota = frmN.txtNota.Text
                        pref.alarm = frmN.chkPromemoria.Checked
                        pref.alarmseconds = frmN.NUD_Secondi.Value

                        RaiseEvent AggiornatoNotePreferiti()

                    End If

                End Using

            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Sub PREF_AddMarketsToFavorites(sportid As String, ByRef frmchiamante As System.Windows.Forms.Form, ByVal listaid As List(Of clSimpleMarketIDS))
        Try
            Dim totaggiunti As Integer = 0
            Dim listanongiuntiNomi As New List(Of String)

            For Each el In listaid

                If PREF_GiaPreferito(sportid, el.idevento, el.idmercato) = False Then
                    ' Entries added here carry no note, name or start time, so EventStartTime
                    ' keeps its default of Date.MaxValue.
                    m_BTPreferiti.Add(New clPreferito With {.idMercato = el.idmercato, .idEvento = el.idevento, .idSport = sportid})
                    totaggiunti += 1
                Else
                    ' Already-present markets are collected by display name to be listed in the
                    ' confirmation or warning box.
                    listanongiuntiNomi.Add(el.descr_evento & " | " & el.descr_mercato)
                End If
            Next

            If totaggiunti > 0 Then
                RaiseEvent AggiornatiPreferiti()

                If BTOptions.Generale.MostraConfermaAddPref Then

                    ' A Cancel result from this confirmation box is the path that opens the
                    ' favourites window. The window is created on first use and reused afterwards.
                    If ShowBT_MSGBOX(frmchiamante, String.Format(My.Resources.RisorseBT.Preferiti_Aggiunta_Nro, totaggiunti.ToString) & IIf(listanongiuntiNomi.Count > 0, vbNewLine & vbNewLine & My.Resources.RisorseBT.Preferiti_Gia_Presenti & vbNewLine & String.Join(vbNewLine, listanongiuntiNomi), ""), My.Resources.RisorseBT.Preferiti, BTMSGBoxIcon.info, My.Resources.RisorseBT.Preferiti, "", My.Resources.RisorseBT._16_fav_win, 0, 0, False, "") = MsgBoxResult.Cancel Then
                        If GLOB_frmpreferiti Is Nothing Then
                            GLOB_frmpreferiti = New frmPreferiti
                        End If

                        GLOB_frmpreferiti.Show()
                        GLOB_frmpreferiti.BringToFront()
                        ' Under the dark theme, the favourites list is forced to redraw beyond its
                        ' header.
                        If GLOB_ISTEMASCURO Then
                            With GLOB_frmpreferiti
                                forzaRidisegnoOltreHeader(.ListPreferiti)
                            End With
                        End If
                    End If

                End If
            Else
                ' When nothing was added, a warning appears only if the confirmation option is on
                ' and at least one market was already present.
                If BTOptions.Generale.MostraConfermaAddPref Then
                    If listanongiuntiNomi.Count > 0 Then
                        ShowBT_MSGBOX(frmchiamante, My.Resources.RisorseBT.Preferiti_Gia_Presenti & vbNewLine & String.Join(vbNewLine, listanongiuntiNomi), My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, My.Resources.RisorseBT.Preferiti, "", My.Resources.RisorseBT._16_pref, 0, 0, False, "")
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Instances are written whole by BinaryFormatter, so renaming, retyping or removing a public
    ''' field can make existing favourites files unreadable. EventStartTime defaults to
    ''' Date.MaxValue when no start time is set.
    ''' </summary>
    <Serializable()>
    Public Class clPreferito

        Public idSport As String
        Public idMercato As String
        Public idEvento As String
        Public nota As String
        Public EventStartTime As Date = Date.MaxValue
        Public nomeMercato As String
        Public alarm As Boolean
        ''' <summary>
        ''' A Long holding the number of seconds before EventStartTime at which the reminder fires;
        ''' it is compared against DateDiff in seconds.
        ''' </summary>
        Public alarmseconds As Long
    End Class
#End Region

End Module
