' Lets the user create or edit a strategy: it fills two checked lists with nations and market
' types and can apply or remove password protection on the strategy. The caller must pass the
' strategy with setStrategia and fill the nation list with ElencaNazioni before using
' selectNazioni or getListaNazioni, because those map list positions to nation codes through
' listaSigle. The password handlers write directly into the strategy object the caller passed in,
' then close the dialog with OK. Buttons hide the form instead of disposing it, so the caller can
' still read the lists afterwards.
Imports System.Reflection
Imports SyriRen.My.Resources.RisorseBT

''' <summary>
''' Finestra di dialogo per la <strong>creazione/modifica</strong> delle strategie. <br></br>
''' La creazione e la modifica sono combinate in un'unica finestra, che gestisce questo dualismo in base alla valorizzazione del parametro <see cref="m_strategia"/>. Il pulsante OK restituirà <c>DialogResult.OK</c>.
''' </summary>
Public Class frmEditStrategia
    ''' <summary>
    ''' Riferimento alla strategia in modifica
    ''' </summary>
    Dim m_strategia As clStrategia
    ''' <summary>
    ''' Per comodità, il database delle nazioni
    ''' </summary>
    Private listaNazioniNonOrd As List(Of NazioneESigla)
    ''' <summary>
    ''' Parallel to the items of listNazioni: index i holds the nation code of item i. It stays
    ''' Nothing until ElencaNazioni builds it.
    ''' </summary>
    Private listaSigle As List(Of String)

    ''' <summary>
    ''' Costruttore del form
    ''' </summary>
    Public Sub New()
        InitializeComponent()  'output del Designer. Viene eseguito per primo
        ' Unsorted nation list, one entry per code in NationsCodes, with the display name
        ' localized to the configured language.
        listaNazioniNonOrd = New List(Of NazioneESigla)
        For Each n As String In NationsCodes
            listaNazioniNonOrd.Add(New NazioneESigla With {.sigla = n, .nome = getNationNameFromCode(n, BTOptions.Generale.language)})
        Next
        'Personalizzazione per Brimetia
        If MODBRIMETIA Then
            ' The help location is stored encrypted and decrypted at run time with the API key.
            ' The branch depends on a build flag, then on the exchange jurisdiction.
            HelpProvider1.HelpNamespace = mod_Cript.AESD("k0IeWsztwFs87r4+kGlAMM==SghESh+chU9+LmBcshudhZ7NTdVAjyKewXniFtBvTfMo5QTBdbW5CLf2+Wh7VAM9ccPWdUjvKpbtbBBsNaJJpbZ/F+Lk4hJAwyg3afKNR3vGBi6A8i4Th21UTovRBxGy1SRWz9l7VKqXaponDU/bqeJxb5XwwnaQsYBRQSeYa4nWMjSs4SOF8JivadToMe5I", mod_Cript.API_KEY)
        Else
            ' "IT" and any jurisdiction not listed here keep the help namespace set in the
            ' designer.
            If ExchangeJurisdiction = "IT" Then
                'mantengo il default
            ElseIf ExchangeJurisdiction = "COM" Then
                HelpProvider1.HelpNamespace = mod_Cript.AESD("VWpxHwe+laPUETaKLsKwBo==+RXEPoDEgZvsUhhpcp1LbRps4PB+sLUjtKBR3e8Dr8vNABJfvsjn+Kev3n3eWDuHEtsPa7e0Y2MAnlkWszEj+dvdP6JN9PMjGLrP8ThRhChhKD5GSDKckoXSBFwKfr0x", mod_Cript.API_KEY)
            ElseIf ExchangeJurisdiction = "ES" Then
                HelpProvider1.HelpNamespace = mod_Cript.AESD("eiNf+KgkXw03Rsnq9sX0oR==b4b5a+O4Nwz2RzcagMgyB8x7X66e8bpk1od7TkDS0aCQJ7XixKGTAbkUVQ26E4/L43rniaBgu5OnTonK2Ve0m2OezRb0RuleAmwxKrCt7M5r1byJHfqlnU5xxMozhkYCeL4QK+RlVQqrE9k15aGbAVgB92O4ASOZTHAc13oPnj++XRImD8TWwjLRutghb5Kb", mod_Cript.API_KEY)
            End If
        End If
        'applica lo schema colori scuro
        If GLOB_ISTEMASCURO Then
            UseImmersiveDarkMode(Me.Handle, True)
            ApplicaSchemaColori(Me, Me.Controls)
            ' With the dark scheme the lock icons are colour-inverted so they stay visible on the
            ' dark background.
            btnApplicaPW.Image = InvertImageColors(My.Resources.RisorseBT._16_locked)
            btnRimuoviPW.Image = InvertImageColors(My.Resources.RisorseBT._16_unlocked)
        Else
            btnApplicaPW.Image = My.Resources.RisorseBT._16_locked
            btnRimuoviPW.Image = My.Resources.RisorseBT._16_unlocked
        End If
        DateTimePicker_Arresta.Value = Date.Today
    End Sub
    ''' <summary>
    ''' Keeps a display name together with its code, so the list can be sorted by name while each
    ''' code stays attached to its name.
    ''' </summary>
    Private Class NazioneESigla
        Public nome As String
        Public sigla As String
    End Class
    ''' <summary>
    ''' Metodo chiamato dalla finestra di dialogo WestraCreaNuovo per selezionare le nazioni, in particolare quando si usa il menu contestuale della tabella
    ''' </summary>
    ''' <param name="listain"></param>
    Public Sub selectNazioni(listain As List(Of String))
        ' The loop counts from 1, so every access uses i - 1. Each item is set explicitly, so any
        ' code missing from listain becomes unchecked. Codes in listain that have no item are
        ' ignored. Example: listain {"FR"} leaves only the item whose code is "FR" checked.
        For i As Integer = 1 To listNazioni.Items.Count
            If listain.Contains(listaSigle(i - 1)) Then
                listNazioni.SetItemChecked(i - 1, True)
            Else
                listNazioni.SetItemChecked(i - 1, False)
            End If
        Next
        ' Setting check states in code does not raise MouseUp, so the counter label is refreshed
        ' here by hand.
        UpdateCounterNAZ()
    End Sub

    ''' <summary>
    ''' Returns the codes of the checked items in list order (alphabetical by name), not in the
    ''' order they were checked. It returns an empty list when nothing is checked.
    ''' </summary>
    Public Function getListaNazioni() As List(Of String)
        Dim elenco As New List(Of String)
        For i As Integer = 1 To listNazioni.Items.Count
            If listNazioni.GetItemChecked(i - 1) Then
                elenco.Add(listaSigle(i - 1))
            End If
        Next
        Return elenco
    End Function

    ''' <summary>
    ''' Metodo <strong>essenziale</strong> che imposta la strategia che sarà aperta.
    ''' </summary>
    ''' <param name="strategia"></param>
    Public Sub setStrategia(ByRef strategia As clStrategia)
        ' Only a reference is kept, so the password handlers change the caller's strategy
        ' directly.
        m_strategia = strategia
        'Verifica se strategia protetta (solo vista)
        If (Not m_strategia.kpw Is Nothing) AndAlso m_strategia.kpw.Length > 0 Then
            TabControl1.TabPages.Remove(tpPassword)
        End If
        ' The remove tab stays only when PWprotected(False) reports MyUnlocked.
        If m_strategia.PWprotected(False) <> STRTG_protectionStatus.MyUnlocked Then
            TabControl1.TabPages.Remove(tpPasswordRemove)
        End If
    End Sub

    Private Sub frmEditStrategia_Load(sender As Object, e As EventArgs) Handles Me.Load
        BtnAnnulla.Image = My.Resources.RisorseBT._16_cancel
        BtnOk.Image = My.Resources.RisorseBT._16_ok
    End Sub

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click
        ' The signature confirmation appears only when the checkbox is both checked and visible.
        ' If the message box returns Cancel, the form stays open and DialogResult is left
        ' unchanged.
        If CheckBox1.Checked And CheckBox1.Visible Then
            If ShowBT_MSGBOX(Me, Firma_Strategia, Avvertenza, BTMSGBoxIcon.question, NO, SI, Nothing, 0, 250, False, "") = MsgBoxResult.Cancel Then Exit Sub
        End If
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub BtnAnnulla_Click(sender As Object, e As EventArgs) Handles BtnAnnulla.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Comando che riempie la <strong>nation list box</strong>, riga per riga.
    ''' </summary>
    Public Sub ElencaNazioni()
        ' Items are added in order of localized name. Each display text and its code are added at
        ' the same index, which keeps listaSigle aligned with the list box. Example: code "FR"
        ' named "Francia" becomes "Francia (FR)".
        listaSigle = New List(Of String)
        With listNazioni.Items
            For Each n As NazioneESigla In listaNazioniNonOrd.OrderBy(Function(e As NazioneESigla) e.nome)
                .Add(n.nome & " (" & n.sigla & ")")
                listaSigle.Add(n.sigla)
            Next
        End With
    End Sub

    ''' <summary>
    ''' Comando che riempie la tableMarketType box, riga per riga.
    ''' </summary>
    Public Sub ElencaTipi()
        With listTipiMercato.Items
            ' Enum names are sorted alphabetically and the NONSELEZIONATO placeholder is skipped.
            ' Each row reads "NAME,  translation".
            For Each t As String In [Enum].GetNames(GetType(STRTG_tipoMercato)).OrderBy(Function(e As String) e)
                If t = "NONSELEZIONATO" Then Continue For
                .Add(t & ",  " & TraduciMarketType(t))
            Next
        End With
    End Sub

    Private Sub listNazioni_MouseUp(sender As Object, e As MouseEventArgs) Handles listNazioni.MouseUp
        UpdateCounterNAZ()
    End Sub

    Private Sub listTipiMercato_MouseUp(sender As Object, e As MouseEventArgs) Handles listTipiMercato.MouseUp
        UpdateCounterMKT()
    End Sub

    Public Sub UpdateCounterMKT()
        ' The counter uses CheckedIndices.Count in the formatted text. When the count is zero, a
        ' separate message replaces it.
        If listTipiMercato.CheckedIndices.Count > 0 Then
            Label2.Text = String.Format(EditStrategia_TipiMKT1, listTipiMercato.CheckedIndices.Count.ToString)
        Else
            Label2.Text = EditStrategia_TipiMKT2
        End If
    End Sub

    Public Sub UpdateCounterNAZ()
        If listNazioni.CheckedIndices.Count > 0 Then
            Label15.Text = String.Format(EditStrategia_NAZIONI1, listNazioni.CheckedIndices.Count.ToString)
        Else
            Label15.Text = EditStrategia_NAZIONI2
        End If
    End Sub

    Private Sub TabControl1_DrawItem(sender As Object, e As DrawItemEventArgs) Handles TabControl1.DrawItem
        Try
            ' The tabs are owner-drawn: the whole control is painted with the theme background,
            ' and the selected tab's rectangle is highlighted. Each caption is inset 3 pixels and
            ' drawn with the shared string format. The calls on sender are late-bound.
            e.Graphics.FillRectangle(temaSelezionato.TabControlBG, sender.clientrectangle)
            For n = 0 To sender.TabPages.Count - 1
                Dim r As Rectangle = sender.GetTabRect(n)
                If sender.SelectedIndex = n Then
                    e.Graphics.FillRectangle(temaSelezionato.TabControlBGSel, r)
                End If
                r.X += 3
                r.Width -= 3
                e.Graphics.DrawString(sender.TabPages(n).Text, e.Font, temaSelezionato.brush_genericFG, r, GLOB_sf_centrosx)
            Next
        Catch ex As Exception
            Dim m As MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", _
                 m.ReflectedType.FullName, _
                 m.Name, _
                 String.Join(",", m.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub
    ''' <summary>
    ''' Controlla e permette di accettare la password per la protezione strategia. In seguito cifra 3 dati: (i) del vendor ID originale -> kOri ; (ii) del vendor ID target kTarget; (iii) della password scelta kpw
    ''' </summary>
    Private Sub btnApplicaPW_Click(sender As Object, e As EventArgs) Handles btnApplicaPW.Click
        ' Snapshot of the protection fields, so the Catch block can put them back if any
        ' encryption step throws.
        Dim oldOriOw As String = m_strategia.kOriOw
        Dim oldCurOw As String = m_strategia.kCurOw
        Dim oldPw As String = m_strategia.kpw
        Dim oldTargetUserID As String = m_strategia.kTargetUserID
        Dim oldK As String = m_strategia.k
        Try
            ' Validation happens before any field is touched. A password of 7 characters, or a
            ' confirmation that differs, shows a warning and leaves the strategy unchanged.
            If txtPw.Text.Length < 8 Then ShowBT_MSGBOX(Me, Errore_PW_8ch, Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "") : Exit Sub
            If txtPw.Text <> txtPw2.Text Then ShowBT_MSGBOX(Me, Errore_PW_Diverse, Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "") : Exit Sub
            'La strategia è nuova, o non contiene ancora la chiave di cifratura?
            m_strategia.InitKey()
            ' The owner ID is encrypted with the strategy key k. The current owner starts out
            ' equal to the original owner.
            m_strategia.kOriOw = AESE(vendorClientid, m_strategia.k)
            m_strategia.kCurOw = m_strategia.kOriOw
            m_strategia.kpw = AESE(txtPw.Text, m_strategia.k)
            ' A target user ID is written only when the specific-ID option is chosen. Otherwise
            ' kTargetUserID keeps its previous value.
            If rbIDSpecifico.Checked Then m_strategia.kTargetUserID = AESE(txtVendorClientID.Text, m_strategia.k)
            ' The protection level is 0, 1 or 2 depending on the checked option. If none is
            ' checked, kFDH is not assigned.
            If rbLivPW0.Checked Then
                m_strategia.kFDH = 0
            ElseIf rbLivPW1.Checked Then
                m_strategia.kFDH = 1
            ElseIf rbLivPW2.Checked Then
                m_strategia.kFDH = 2
            End If
            ShowBT_MSGBOX(Me, PW_Applicata, Avvertenza, BTMSGBoxIcon.info, "", "", Nothing, 0, 0, True, "")
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Hide()

        Catch ex As Exception
            Dim m As MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", _
                 m.ReflectedType.FullName, _
                 m.Name, _
                 String.Join(",", m.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ' Restores the snapshot taken before the Try block, so a failed attempt does not leave
            ' the key fields half updated.
            m_strategia.kOriOw = oldOriOw
            m_strategia.kCurOw = oldCurOw
            m_strategia.kpw = oldPw
            m_strategia.kTargetUserID = oldTargetUserID
            m_strategia.k = oldK
            ShowBT_MSGBOX(Me, ex.Message, Errore, BTMSGBoxIcon.errore, "", "", Nothing, 0, 0, True, "")
        End Try
    End Sub

    ''' <summary>
    ''' Controlla e rimuove la protezione password a una strategia
    ''' </summary>
    Private Sub btnRimuoviPW_Click(sender As Object, e As EventArgs) Handles btnRimuoviPW.Click
        Try
            If txtPwRimuovi.Text.Length < 8 Then ShowBT_MSGBOX(Me, Errore_PW_8ch, Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "") : Exit Sub
            ' Removal goes ahead only when the current vendor ID matches the decrypted original
            ' owner. Otherwise the method exits with no message and the form stays open.
            If vendorClientid = mod_Cript.AESD(m_strategia.kOriOw, m_strategia.k) Then
                ' The typed password is compared with the decrypted stored one. On a match, the
                ' owner and password fields are emptied, while kTargetUserID and k are kept.
                If txtPwRimuovi.Text = mod_Cript.AESD(m_strategia.kpw, m_strategia.k) Then
                    m_strategia.kOriOw = ""
                    m_strategia.kCurOw = ""
                    m_strategia.kpw = ""
                    ShowBT_MSGBOX(Me, Protezione_Rimossa, Avvertenza, BTMSGBoxIcon.info, "", "", Nothing, 0, 0, True, "")
                Else
                    ShowBT_MSGBOX(Me, Errore_PW_NonCorretta, Errore, BTMSGBoxIcon.errore, "", "", Nothing, 0, 0, True, "")
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Hide()
        Catch ex As Exception
            Dim m As MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", _
                 m.ReflectedType.FullName, _
                 m.Name, _
                 String.Join(",", m.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ShowBT_MSGBOX(Me, ex.Message, Errore, BTMSGBoxIcon.errore, "", "", Nothing, 0, 0, True, "")
        End Try
    End Sub


    ''' <summary>
    ''' Unchecks every nation, then refreshes the counter, since no MouseUp occurs.
    ''' </summary>
    Private Sub BtnSelNessunaNaz_Click(sender As Object, e As EventArgs) Handles BtnSelNessunaNaz.Click
        For i As Integer = 1 To listNazioni.Items.Count
            listNazioni.SetItemChecked(i - 1, False)
        Next
        UpdateCounterNAZ()
    End Sub


    ''' <summary>
    ''' Same as for nations, applied to the market-type list and its counter.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        For i As Integer = 1 To listTipiMercato.Items.Count
            listTipiMercato.SetItemChecked(i - 1, False)
        Next
        UpdateCounterMKT()
    End Sub


    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles rbIDSpecifico.CheckedChanged, rbTutti.CheckedChanged
        ' Both radio buttons are wired to this handler, so the ID box is enabled only while the
        ' specific-ID option is selected.
        txtVendorClientID.Enabled = rbIDSpecifico.Checked
    End Sub
End Class
