Imports System.ComponentModel
Imports System.Globalization

Partial Public Module modMain

  ''' <summary>
  ''' Sceglie il file audio di un'etichetta che ne tiene il percorso con i segnaposti [APPLICATION]\ e
  ''' [PROGRAMDATA]\. La finestra si apre nella cartella dei suoni, col file attuale scelto se esiste
  ''' ancora. Il file scelto torna con i segnaposti, confrontati senza distinzione di maiuscole e con
  ''' il resto del percorso com'è, così resta valido se la cartella si sposta.
  ''' </summary>
  Public Sub ScegliFileSuono(dialogo As OpenFileDialog, lbl As Label)
    Dim testo As String = Replace(lbl.Text, "[APPLICATION]\", Application.StartupPath)
    testo = Replace(testo, "[PROGRAMDATA]\", GLOBAL_cartellafilescomuni)
    dialogo.InitialDirectory = GLOBAL_cartellafilescomuni & GLOB_SOUNDS_FOLDER_NAME
    dialogo.FileName = If(IO.File.Exists(testo), testo, "")
    dialogo.Filter = My.Resources.RisorseBT.File_Audio_Filter
    If dialogo.ShowDialog = DialogResult.OK Then
      testo = Replace(dialogo.FileName, Application.StartupPath, "[APPLICATION]\", 1, -1, CompareMethod.Text)
      lbl.Text = Replace(testo, GLOBAL_cartellafilescomuni, "[PROGRAMDATA]\", 1, -1, CompareMethod.Text)
    End If
  End Sub

  '''<summary>
  '''Ritorna un intero da una stringa numerica
  '''</summary>
  Public Function BTCint(stringa As String) As Integer

    Try

      ' CInt rounds to even, so "2.5" gives 2. Values outside Integer range throw and return 0.
      If stringa Is Nothing OrElse stringa = "" OrElse Not IsNumeric(stringa) Then Return 0

      Return CInt(stringa)

    Catch ex As Exception
      Return 0

    End Try

  End Function


  ''' <summary>
  ''' Genera una stringa racchiudendo con doppio apice una lista di stringhe separate da virgola
  '''</summary>
  Public Function GetStringaVirgoletteFromList(listain As List(Of String)) As String
    Try

      If listain Is Nothing Then Return ""

      Dim num As String = ""
      For Each str As String In listain
        num &= """" & str & ""","
      Next

      ' Removes the trailing comma, so a and b give "a","b". An empty list gives "".
      If num.Length > 0 Then num = Left(num, num.Length - 1)

      Return num

    Catch ex As Exception
      Return ""
    End Try
  End Function

  '''<summary>
  '''Assumendo una vincita, ritorna lo stake corretto per ottenerla ad un dato prezzo
  '''</summary>
  Function getStakeFromPayout(payout As Decimal, price As Decimal) As Decimal
    If price > 0 Then
      ' For example, a payout of 100 at price 4.0 gives a stake of 25.00. A zero or negative price
      ' gives 0.
      Return Math.Round(payout / price, 2)
    Else
      Return 0
    End If
  End Function

  '''<summary>
  '''Calcola lo stake necessario ad ottenere un profit corrispondente ad un movimento di numeroticks da un prezzo dato
  '''</summary>
  Public Function getStakeFrom1TickProfit(RigaLadderMax As Long, profit As Decimal, betside As ModApiBetfair.Side, price As Decimal, numeroticks As Integer, Optional smart As Boolean = False) As Decimal

    Try

      ' The second argument is True only when RigaLadderMax is 349. The bounds checks below always
      ' use 349 as the top row, whatever RigaLadderMax is.
      Dim riga As Long = getRigaQuota(price, RigaLadderMax = 349)
      ' The profit argument is per tick. For example, a profit of 2 over 3 ticks targets 6.
      profit *= numeroticks

      If betside = ModApiBetfair.Side.BACK Then
        ' A move past the last ladder row cannot be priced, so the stake is 0.
        If riga + numeroticks > 349 Then Return 0
        Dim newprice As Decimal = getQuotaRiga(riga + numeroticks, RigaLadderMax = 349)
        If smart Then
          ' Smart sizing divides by the price ratio. For example, price 2.02 and newprice 2.00
          ' give 1.01 - 1 = 0.01, so a profit of 1 needs a stake of 100.00.
          Return Math.Round(profit / ((price / newprice) - 1), 2)
        Else
          ' With price 2.02 and newprice 2.00, a profit of 1 gives 1 / 0.02 = 50.00. Equal prices
          ' make Decimal division throw, which returns 0.
          Return Math.Round(profit / (price - newprice), 2)
        End If
      Else
        ' A move below row 0 cannot be priced, so the stake is 0.
        If riga - numeroticks < 0 Then Return 0
        Dim newprice As Decimal = getQuotaRiga(riga - numeroticks, RigaLadderMax = 349)
        If smart Then
          Return Math.Round(profit / (1 - (price / newprice)), 2)
        Else
          Return Math.Round(profit / (newprice - price), 2)
        End If
      End If

    Catch ex As Exception
      Return 0
    End Try

  End Function

  '''<summary>
  '''Ritorna la enumerazione corrispondente alla stringa data e al tipo passato come template
  '''</summary>
  Public Function GetEnumFromDescriptionAttribute(Of T)(ByVal description As String) As T

    Try

      Dim type = GetType(T)
      'Enumerazione è enum?
      If Not type.IsEnum Then
        Throw New InvalidOperationException()
      End If

      'enum non standard ( esempio: Public Enum temp (Of description("Label di prova")) ... chiave)

      For Each field As Object In type.GetFields()

        ' A field with a Description is matched only by its description, never by its name.
        Dim attr = TryCast(Attribute.GetCustomAttribute(field, GetType(DescriptionAttribute)), DescriptionAttribute)
        If (attr IsNot Nothing) Then
          If attr.Description <> description Then Continue For
          Return CType(field.GetValue(Nothing), T)

          'enum standardizzato
        Else
          If field.Name <> description Then Continue For
          Return CType(field.GetValue(Nothing), T)
        End If
      Next

      ' No match, a non-enum T or any error returns the default of T, which cannot be told apart
      ' from the zero member.
      Return Nothing

    Catch ex As Exception
      Return Nothing
    End Try

  End Function

  '''<summary>
  '''Visualizza il messaggio nel form passato come parametro, determinando dinamicamente l'altezza della form stessa
  '''</summary>
  Public Function ShowBT_MSGBOX(ByRef wowner As Form, testo As String, titolo As String, icona As BTMSGBoxIcon,
                                Optional testoPulsante1 As String = "", Optional testoPulsante2 As String = "", Optional imagecancel As Image = Nothing, Optional larghezza As Integer = 0, Optional altezza As Integer = 0, Optional hidepulsante1 As Boolean = False, Optional testocheckbox As String = "") As MsgBoxResult

    Try


      Dim frm As New frmBTMsgBox

      frm.Label1.Text = testo
      ' Text-based sizing is skipped when a height is given. Explicit sizes set below override it.
      If altezza = 0 Then frm.ResizeToText()

      'Testi pulsanti
      If hidepulsante1 Then
        frm.BtnAnnulla.Visible = False
      ElseIf testoPulsante1.Length > 0 Then
        frm.BtnAnnulla.Text = testoPulsante1
      End If
      If testocheckbox.Length > 0 Then
        frm.BTMSG_CheckBox.Text = testocheckbox
        frm.BTMSG_CheckBox.Visible = True
      End If
      If testoPulsante2.Length > 0 Then
        frm.BtnOk.Text = testoPulsante2
      End If

      If imagecancel Is Nothing Then
        frm.BtnAnnulla.Image = My.Resources.RisorseBT._16_cancel
      Else
        frm.BtnAnnulla.Image = imagecancel
      End If


      Select Case icona
        Case BTMSGBoxIcon.info
          frm.PictureBox1.Image = My.Resources.RisorseBT._48_info
        Case BTMSGBoxIcon.warning
          frm.PictureBox1.Image = My.Resources.RisorseBT._48_warning
        Case BTMSGBoxIcon.question
          frm.PictureBox1.Image = My.Resources.RisorseBT._48_question
        Case BTMSGBoxIcon.errore
          frm.PictureBox1.Image = My.Resources.RisorseBT._48_error
      End Select

      frm.Text = titolo

      If altezza > 0 Then frm.Height = altezza
      If larghezza > 0 Then frm.Width = larghezza

      frm.PictureBox1.Top = frm.Label1.Top
      frm.Label1.AutoSize = False
      ' SESSIONTIMEMIN (20) acts here as a 20-pixel right margin.
      frm.Label1.Width = frm.Panel1.Width - frm.Label1.Left - SESSIONTIMEMIN
      frm.Label1.Height = frm.Panel1.Height - frm.Label1.Top


      frm.ShowDialog(wowner)

      ' The answer is read after the modal dialog returns. If an exception occurs earlier, the
      ' default MsgBoxResult is returned.
      ShowBT_MSGBOX = frm.risposta
      frm.Close()
      Call frm.Invalidate()
      frm.Dispose()

      'Genera deselect
      If GLOB_MAINFORM IsNot Nothing Then GLOB_MAINFORM.Select()
      If wowner IsNot Nothing Then wowner.BringToFront()

    Catch ex As Exception
    End Try


  End Function

  '''<summary>
  '''ritorna una stringa con iniziale maiuscola
  '''</summary>
  Public Function MaiuscolaIniziale(stringa As String) As String
    Try
      ' ToTitleCase capitalises every word and leaves all-caps words as they are. Nothing throws
      ' and returns "".
      Return CultureInfo.CurrentCulture.TextInfo.ToTitleCase(stringa)

    Catch ex As Exception
      Return ""
    End Try
  End Function

  '''<summary>
  '''ritorna True se il sessToken è valorizzato
  '''</summary>
  Public Function ValidSession() As Boolean
    Try
      Return sessToken IsNot Nothing AndAlso sessToken.Length > 0

    Catch ex As Exception
      Return False
    End Try
  End Function

  Public Sub AddLogDebug(descrizione As String)
    Try

      If GLOB_Log_Debug Is Nothing Then Exit Sub
      ' The row number is one more than the current row count, so it starts at 1.
      Dim lvi As ListViewItem = GLOB_Log_Debug.ListView1.Items.Add((GLOB_Log_Debug.ListView1.Items.Count + 1).ToString)

      lvi.SubItems.Add(Now.ToString("G"))
      lvi.SubItems.Add(descrizione)
      lvi.EnsureVisible()
    Catch ex As Exception
    End Try
  End Sub

  '''<summary>
  '''ritorna una stringa univoca utilizzata per rendere univoco l'handle associato ad un callback o tick
  '''</summary>
  Public Function staccaID() As String
    ' Ids start at "1" and are unique only within this process run.
    idUnivoco += 1
    Return idUnivoco.ToString
  End Function

  Public Function ModificaStakeDaToolBar(nrorigheladdermax As Long, lato As ModApiBetfair.Side, quota As Decimal, stake As Decimal, forzaticks1 As Boolean) As Decimal
    Try

      Dim tipostake As String
      Dim vai As Decimal

      'Calcola il valore corrispondente inserito a tipo e lato della scommessa
      If lato = ModApiBetfair.Side.BACK Then
        tipostake = CStr(GLOB_MAINFORM.TSDD_TipoStakePunta.Tag)
        ' Tag codes with no case here pass the stake through unchanged.
        Select Case tipostake
          Case "P"
            vai = getStakeXResponsabilita(quota, stake)
          Case "T"
            ' Configured ticks and smart sizing apply only when trading is active and forzaticks1
            ' is False. Otherwise the stake targets a single tick with plain sizing.
            vai = If(BTOptions.Trading.TRADING_ATTIVO And Not forzaticks1, getStakeFrom1TickProfit(nrorigheladdermax, stake, ModApiBetfair.Side.BACK, quota, BTOptions.Trading.TRADING_TICKS, BTOptions.Trading.TRADING_SMART), getStakeFrom1TickProfit(nrorigheladdermax, stake, ModApiBetfair.Side.BACK, quota, 1))
          Case "Y"
            vai = getStakeFromPayout(stake, quota)
          Case "D"
            ' "D" is a percentage of the balance. For example, 5 with a balance of 200 gives
            ' 10.00.
            vai = Math.Round(stake / 100 * GLOB_AccountSaldo, 2)
          Case Else
            vai = stake
        End Select

      Else
        tipostake = CStr(GLOB_MAINFORM.TSDD_TipoStakeBanca.Tag)
        Select Case tipostake
          Case "L"
            vai = getStakeXResponsabilita(quota, stake)
          Case "T"
            vai = If(BTOptions.Trading.TRADING_ATTIVO And Not forzaticks1, getStakeFrom1TickProfit(nrorigheladdermax, stake, ModApiBetfair.Side.LAY, quota, BTOptions.Trading.TRADING_TICKS, BTOptions.Trading.TRADING_SMART), getStakeFrom1TickProfit(nrorigheladdermax, stake, ModApiBetfair.Side.LAY, quota, 1))
          Case "Y"
            vai = getStakeFromPayout(stake, quota)
          Case "D"
            ' On the lay side, the percentage of the balance is treated as liability and converted
            ' to a stake.
            vai = getStakeXResponsabilita(quota, stake / 100 * GLOB_AccountSaldo)
          Case Else
            vai = stake
        End Select

      End If

      Return vai

    Catch ex As Exception
      Return 0
    End Try
  End Function


  '''<summary>
  '''Ritorna la descrizione del tipo di persistenza della scommessa
  '''</summary>
  Public Function getDescrPersistenza(persistenza As ModApiBetfair.PersistenceType) As String
    Try

      Select Case persistenza
        Case ModApiBetfair.PersistenceType.LAPSE
          Return My.Resources.RisorseBT.LAPSE
        Case ModApiBetfair.PersistenceType.PERSIST
          Return My.Resources.RisorseBT.PERSIST
        Case ModApiBetfair.PersistenceType.MARKET_ON_CLOSE
          Return My.Resources.RisorseBT.MARKET_ON_CLOSE
        Case Else
          Return ""
      End Select
    Catch ex As Exception
      Return ""
    End Try

  End Function

  '''<summary>
  '''ritorna una stringa con il tipo scommessa condensato per visualizzazione in area bet
  '''</summary>
  Public Function getDescrBreveTipoScommessa(tipo As ModApiBetfair.OrderType) As String
    Try
      If tipo = ModApiBetfair.OrderType.LIMIT Then
        Return "EX | LIM"
      ElseIf tipo = ModApiBetfair.OrderType.LIMIT_ON_CLOSE Then
        Return "SP | LOC"
      ElseIf tipo = ModApiBetfair.OrderType.MARKET_ON_CLOSE Then
        Return "SP | MOC"
      Else
        Return ""
      End If

    Catch ex As Exception
      Return ""
    End Try


  End Function

  Public Function InvertImageColors(p As System.Drawing.Image) As System.Drawing.Image

    Try
      If p Is Nothing Then Return Nothing

      ' Pixels are changed on a new Bitmap, not on the passed image.
      Dim bm As New Bitmap(p)

      For y As Integer = 0 To bm.Height - 1
        For x As Integer = 0 To bm.Width - 1

          Dim clr As Color = bm.GetPixel(x, y)
          ' Alpha is kept. For example, RGB (10,200,30) becomes (245,55,225).
          clr = Color.FromArgb(clr.A, 255 - clr.R, 255 - clr.G, 255 - clr.B)
          bm.SetPixel(x, y, clr)
        Next
      Next
      Return bm

    Catch ex As Exception
      Return Nothing
    End Try

  End Function

End Module
