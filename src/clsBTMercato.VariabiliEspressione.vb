' Turns a strategy expression that contains named placeholders into text holding only literal
' values, by replacing each placeholder with current data. The data comes from the market
' catalogue and book, live tennis or basketball scores, signal counters, stored values at market,
' strategy and application level, predefined values and per-runner figures. All replacements are
' plain string substitutions run one after another on the same string, so a token that is a prefix
' of another (M.N against M.NA, M.NNA, M.NAME, M.NWINNERS) is replaced only after the longer ones.
' Decimals are written with a dot, dates between # signs and text between single quotes.
' Per-runner tokens go through SostituiscivariabiliEspressioneSel, and an exception anywhere turns
' the result into an empty string.
Option Infer Off

Imports SyriRen.modApiBetfair
Imports SyriRen.modApiBetfairRace

#Disable Warning IDE0075 ' Semplifica espressione condizionale
#Disable Warning IDE0058
#Disable Warning BC42016 ' Conversione implicita da "Double" a "Single".
#Disable Warning BC42016 ' Conversione implicita da "Decimal()" a "Single()".
#Disable Warning BC42016 ' Conversione implicita da "Decimal" a "Single".

Partial Public Class clsBTMercato

  ''' <summary>
  ''' esecutorechiamante may be Nothing: the S.[ and PV[ tokens then become 0 instead of being
  ''' looked up. The expression is rebuilt step by step and only the final string is returned.
  ''' </summary>
  Public Function SostituisciVariabiliEspressione(ByVal espressione As String, ByRef esecutorechiamante As clsEsecutoreStrat) As String
    ' Possibili variabili nell'espressione:
    ' 1. M.N.*  = valore variabili runner nel mercato: 
    '   R.L<numselezione>.P --> qta a quota uguale o inferiore per puntata Lay RUNNER
    '   R.L<numselezione>.V --> qta a quota uguale o inferiore per Raccolta Lay RUNNER
    '   R.B<numselezione>.P --> qta a quota uguale o inferiore per puntata Back RUNNER
    '   R.B<numselezione>.V --> qta a quota uguale o inferiore per Raccolta Back RUNNER
    '   R.<numselezione>.C--> cashout her
    '   R.<numselezione>.CP --> cashout per
    '   R.<numselezione>.CA --> cashout attraverso
    ' 2. numerosità inuso per numerosità dei runners nel mkt costante
    ' 3. M.WINNERINDEX1 = indice vincente
    ' 4. M.NA numerosità attivi, M.NNA numerosità non attivi
    ' 5. M.CASHOUT
    ' 6. M.BASKET/TENNIS ETC.

    Dim indiceLay As Integer
    Dim indiceBack As Integer
    Dim indiceNumeroScala As Integer
    ' Holds the decimal separator of BTNUMBERFORMAT, which is swapped for a dot after each decimal
    ' value is turned into text.
    Dim OldPointSeparator As String
    Dim indiceRunner As Integer
    ' Keeps its value from one winner to the next: when no runner matches a winner position, the
    ' number found for the previous winner (0 for the first) is written.
    Dim indicevincente As Integer

    Dim NVarSegnaliMercato As Integer
    Dim NVarSegnaliEvento As Integer

    ' Holds a runner token prefix such as R.3. or R.L1., and is later reused as the loop variable
    ' over the suffixes in VariabiliFormulaR.
    Dim StrutturaNomeVariabilePerTipo As String

    ' Read once, before any replacement. For example, with a comma separator a volume of 1234,5 is
    ' written as 1234.5.
    OldPointSeparator = BTNUMBERFORMAT.CurrencyDecimalSeparator
    ' Any failure in the steps below ends in the Catch block, so the caller never receives a
    ' partly substituted expression.
    Try
      '1) Sostituisce i valori delle variabili Evento/Mercato
      ' 2.1 Numero Segnali Attivi per Mercato
      If espressione.Contains("M.SIG_MARKET_COUNT") Then

        ' The signal manager is queried only when the token is present. The count of valid signals
        ' for this market id replaces every occurrence.
        NVarSegnaliMercato = GLOB_GestoreSegnali?.ContaSegnaliValidiMercato(idMercato)

        espressione = espressione.Replace("M.SIG_MARKET_COUNT", NVarSegnaliMercato.ToString)

      End If

      ' 2.2. Numero Segnali Attivi per Evento
      If espressione.Contains("M.SIG_EVENT_COUNT") Then
        ' Same as above, but counted per event id, so signals on sibling markets of the same event
        ' are included.
        NVarSegnaliEvento = GLOB_GestoreSegnali?.ContaSegnaliValidiEvento(idEvento)

        espressione = espressione.Replace("M.SIG_EVENT_COUNT", NVarSegnaliEvento.ToString)

      End If

      ' 3. Ora            A.NOW
      espressione = espressione.Replace("A.NOW", "#" & Now.ToString("G") & "#")


      '5. simulation mode?   A.SIMULATIONMODE
      espressione = espressione.Replace("A.SIMULATIONMODE", ModoSIMULAZIONE.ToString())
      ' 6. Nome mercato     M.NAME 
      espressione = espressione.Replace("M.NAME", "'" & btMarketcatalogue.marketName & "'")

      ' 6bis. Nome competizione M.COMPETITION
      If btMarketcatalogue.competition IsNot Nothing Then
        ' A market without a competition still has its token replaced, with an empty quoted
        ' string.
        espressione = espressione.Replace("M.COMPETITION", "'" & btMarketcatalogue.competition.name & "'")
      Else
        espressione = espressione.Replace("M.COMPETITION", "''")
      End If

      '8. Event name  M.EVENT     
      espressione = espressione.Replace("M.EVENT", "'" & btMarketcatalogue.[event].name & "'")

      ' 7a. Stato mercato M.STATUS
      espressione = espressione.Replace("M.STATUS", "'" & btMarketbook.status.ToString() & "'")
      ' 7. totalvolume matched M.V
      espressione = espressione.Replace("M.V", btMarketbook.totalMatched.ToString.Replace(OldPointSeparator, "."))

      ' 10. Betting bank% punta M.BBP
      If MKT_PercentualePunta = -1 Then
        ' -1 marks a percentage that is not set and is written as 0. Otherwise the stored fraction
        ' is shown as a percentage with two decimals, e.g. 0.125 gives 12.50.
        espressione = espressione.Replace("M.BBP", "0")
      Else
        espressione = espressione.Replace("M.BBP", FormatNumber(MKT_PercentualePunta * 100, 2).Replace(OldPointSeparator, "."))
      End If

      ' 11. Betting bank% banca M.LBP
      If MKT_PercentualeBanca = -1 Then
        espressione = espressione.Replace("M.LBP", "0")
      Else
        espressione = espressione.Replace("M.LBP", FormatNumber(MKT_PercentualeBanca * 100, 2).Replace(OldPointSeparator, "."))
      End If


      ' 12. numerosità vincenti M.NWINNERS
      espressione = espressione.Replace("M.NWINNERS", btMarketbook.numberOfWinners.ToString)

      ' 13. indice cavalli vincenti M.WINNERINDEX1
      If espressione.Contains("WINNERINDEX") Then ' la variabile M.WINNERINDEX è presente

        ' Collects the 0-based positions in btMarketbook.runners of runners whose status is WINNER
        ' or PLACED, in book order.
        Dim IndiceVincitori As New List(Of Integer)
        For indiceStato As Integer = 0 To btMarketbook.runners.Count - 1

          ' Both statuses count, so in a market with several places each placed runner gets its
          ' own WINNERINDEX slot.
          If btMarketbook.runners(indiceStato).status = RunnerStatus.WINNER Or btMarketbook.runners(indiceStato).status = RunnerStatus.PLACED Then
            IndiceVincitori.Add(indiceStato)
          End If
        Next

        Dim numeroVincite As Integer = IndiceVincitori.Count

        ' Example: if book positions 2 and 5 are winners, M.WINNERINDEX1 becomes 3 and
        ' M.WINNERINDEX2 becomes 6, provided a BTRunner carries those positions in
        ' idB0SuMarketCat.
        For index As Integer = 1 To numeroVincite
          For indiceRunner = 1 To numero_runners
            ' idB0SuMarketCat is compared with the 0-based book position, so the number written is
            ' that position plus 1.
            If BTRunner(indiceRunner).idB0SuMarketCat = IndiceVincitori.Item(index - 1) Then
              'trovato
              indicevincente = BTRunner(indiceRunner).idB0SuMarketCat + 1
              Exit For
            End If
          Next indiceRunner
          espressione = espressione.Replace("M.WINNERINDEX" & index.ToString, indicevincente.ToString)
        Next index
        ' Slots beyond the winners found, up to numberOfWinners, become 0. With 3 expected winners
        ' and only 2 settled, M.WINNERINDEX3 becomes 0.
        For index As Integer = IndiceVincitori.Count + 1 To btMarketbook.numberOfWinners
          espressione = espressione.Replace("M.WINNERINDEX" & index.ToString, "0")
        Next index

      End If

      ' 14. numerosità non attivi M.NNA
      espressione = espressione.Replace("M.NNA", (btMarketcatalogue.runners.Count - btMarketbook.numberOfActiveRunners).ToString)
      ' 15. numerosità attivi M.NA
      espressione = espressione.Replace("M.NA", btMarketbook.numberOfActiveRunners.ToString)
      ' 16. numerosita runners nel mkt M.N
      espressione = espressione.Replace("M.N", btMarketcatalogue.runners.Count.ToString)

      ' 17. Liquidità M.LIQ
      espressione = espressione.Replace("M.LIQ", btMarketbook.totalAvailable.ToString.Replace(OldPointSeparator, "."))

      ' 18. bet delay M.BETDELAY
      espressione = espressione.Replace("M.BETDELAY", btMarketbook.betDelay.ToString)

      ' 19. cashout totale M.CASHOUT
      espressione = espressione.Replace("M.CASHOUT", MKT_cashoutTOT.ToString.Replace(OldPointSeparator, "."))

      ' M.BET_IN_PROGRESS
      espressione = espressione.Replace("M.BET_IN_PROGRESS", IIf(ListaIBTRScommesseInCorso.Count > 0, "true", "false").ToString)

      ' M.RACEL_METERS

      espressione = espressione.Replace("M.RACEL_METERS", RACE_LenghtMeters.ToString)

      ' M.RACEL_MILES

      espressione = espressione.Replace("M.RACEL_MILES", RACE_LenghtMiles.ToString)

      ' 10. tennis sets Player A M.TENNIS_SETS_A
      If espressione.Contains("M.TENNIS_SETS_A") Or espressione.Contains("M.TENNIS_SETS_B") Or espressione.Contains("M.TENNIS_GAMES_A") Or espressione.Contains("M.TENNIS_GAMES_B") Or espressione.Contains("M.TENNIS_POINTS_A") Or espressione.Contains("M.TENNIS_POINTS_B") Then
        ' The score is fetched only when one of these tokens appears. When no result exists for
        ' the event, these tokens stay in the text unchanged.
        Dim tb As BFTennisResult = getTBResultsByEventID(idEvento)
        If tb IsNot Nothing Then
          Dim score As TennisScore = tb.score
          ' Sets and games go through BTCint and are written as integers, while points are written
          ' as quoted text.
          espressione = espressione.Replace("M.TENNIS_SETS_A", BTCint(score.home.sets).ToString)
          espressione = espressione.Replace("M.TENNIS_SETS_B", BTCint(score.away.sets).ToString)

          espressione = espressione.Replace("M.TENNIS_GAMES_A", BTCint(score.home.games).ToString)
          espressione = espressione.Replace("M.TENNIS_GAMES_B", BTCint(score.away.games).ToString)

          espressione = espressione.Replace("M.TENNIS_POINTS_A", "'" & score.home.score & "'")
          espressione = espressione.Replace("M.TENNIS_POINTS_B", "'" & score.away.score & "'")
          score = Nothing
        End If
      End If
      ' M.TENNIS_CURRENTSET
      If espressione.Contains("M.TENNIS_CURRENTSET") Then
        ' Unlike the block above, a missing result still replaces the token, here with 0.
        Dim tb As BFTennisResult = getTBResultsByEventID(idEvento)
        If tb IsNot Nothing Then
          espressione = espressione.Replace("M.TENNIS_CURRENTSET", tb.currentSet.ToString)
        Else
          espressione = espressione.Replace("M.TENNIS_CURRENTSET", "0")
        End If
      End If

      ' 11. basket punti Player A M.BASKET_HOME_PTS
      If espressione.Contains("M.BASKET_HOME_PTS") Or
         espressione.Contains("M.BASKET_AWAY_PTS") Or
         espressione.Contains("M.BASKET_HOME_1Q") Or
         espressione.Contains("M.BASKET_AWAY_1Q") Or
         espressione.Contains("M.BASKET_HOME_2Q") Or
         espressione.Contains("M.BASKET_AWAY_2Q") Or
         espressione.Contains("M.BASKET_HOME_3Q") Or
         espressione.Contains("M.BASKET_AWAY_3Q") Or
         espressione.Contains("M.BASKET_HOME_4Q") Or
         espressione.Contains("M.BASKET_AWAY_4Q") Or
         espressione.Contains("M.BASKET_PERIOD") Then
        ' Basketball scores are read through the same BFTennisResult type and lookup by event id.
        ' Total points are written without quotes.
        Dim tb As BFTennisResult = getTBResultsByEventID(idEvento)
        If tb IsNot Nothing Then
          Dim score As TennisScore = tb.score
          espressione = espressione.Replace("M.BASKET_HOME_PTS", score.home.score.ToString)
          espressione = espressione.Replace("M.BASKET_AWAY_PTS", score.away.score.ToString)
          ' Stato della partita
          Select Case tb.status

            ' The status text is mapped to a short code: digits for the four periods, 1HE or 2HE
            ' at half ends, PB for a break, ET for extra time. Any other status removes the token.
            Case "FirstPeriod"
              espressione = espressione.Replace("M.BASKET_PERIOD", "1")
            Case "SecondPeriod"
              espressione = espressione.Replace("M.BASKET_PERIOD", "2")
            Case "FirstHalfEnd"
              espressione = espressione.Replace("M.BASKET_PERIOD", "1HE")
            Case "SecondHalfEnd"
              espressione = espressione.Replace("M.BASKET_PERIOD", "2HE")
            Case "ThirdPeriod"
              espressione = espressione.Replace("M.BASKET_PERIOD", "3")
            Case "FourthPeriod"
              espressione = espressione.Replace("M.BASKET_PERIOD", "4")
            Case "PeriodBreak"
              espressione = espressione.Replace("M.BASKET_PERIOD", "PB")
            Case "ExtraTime"
              espressione = espressione.Replace("M.BASKET_PERIOD", "ET")
            Case Else
              espressione = espressione.Replace("M.BASKET_PERIOD", "")
          End Select

          ' Punti per quarter
          If score.home.quarterByQuarter.Count > 0 Then
            ' Each quarter slot is written only if that many entries exist. Example: with two
            ' entries, the 1Q and 2Q tokens get the scores and 3Q and 4Q become 0.
            espressione = espressione.Replace("M.BASKET_HOME_1Q", score.home.quarterByQuarter(0).ToString)
          Else
            espressione = espressione.Replace("M.BASKET_HOME_1Q", "0")
          End If
          If score.away.quarterByQuarter.Count > 0 Then
            espressione = espressione.Replace("M.BASKET_AWAY_1Q", score.away.quarterByQuarter(0).ToString)
          Else
            espressione = espressione.Replace("M.BASKET_AWAY_1Q", "0")
          End If


          If score.home.quarterByQuarter.Count > 1 Then
            espressione = espressione.Replace("M.BASKET_HOME_2Q", score.home.quarterByQuarter(1).ToString)
          Else
            espressione = espressione.Replace("M.BASKET_HOME_2Q", "0")
          End If
          If score.away.quarterByQuarter.Count > 1 Then
            espressione = espressione.Replace("M.BASKET_AWAY_2Q", score.away.quarterByQuarter(1).ToString)
          Else
            espressione = espressione.Replace("M.BASKET_AWAY_2Q", "0")
          End If

          If score.home.quarterByQuarter.Count > 2 Then
            espressione = espressione.Replace("M.BASKET_HOME_3Q", score.home.quarterByQuarter(2).ToString)
          Else
            espressione = espressione.Replace("M.BASKET_HOME_3Q", "0")
          End If
          If score.away.quarterByQuarter.Count > 2 Then
            espressione = espressione.Replace("M.BASKET_AWAY_3Q", score.away.quarterByQuarter(2).ToString)
          Else
            espressione = espressione.Replace("M.BASKET_AWAY_3Q", "0")
          End If

          If score.home.quarterByQuarter.Count > 3 Then
            espressione = espressione.Replace("M.BASKET_HOME_4Q", score.home.quarterByQuarter(3).ToString)
          Else
            espressione = espressione.Replace("M.BASKET_HOME_4Q", "0")
          End If
          If score.away.quarterByQuarter.Count > 3 Then
            espressione = espressione.Replace("M.BASKET_AWAY_4Q", score.away.quarterByQuarter(3).ToString)
          Else
            espressione = espressione.Replace("M.BASKET_AWAY_4Q", "0")
          End If
          score = Nothing
        End If
      End If

      If espressione.Contains("RACESTATUS") Then

        ' The race status is written only for sport ids 7 and 4339; any other sport gets an empty
        ' string in its place.
        If idSport = "7" Or idSport = "4339" Then
          espressione = espressione.Replace("M.RACESTATUS", MKT_RaceStatus.ToString)
        Else
          espressione = espressione.Replace("M.RACESTATUS", "")
        End If
      End If

      '2.1 Dati STORED VALUES a livello MERCATO
      'M.[STOREDVALUE]
      While espressione.Contains("M.[")
        ' Each pass takes the text after the first M.[ up to the next ], looks that name up, and
        ' replaces every occurrence of the whole bracketed token. The loop ends once no M.[ is
        ' left.
        Dim tipovariabileSV As String = espressione.Substring(espressione.IndexOf("M.[") + 3)

        ' A M.[ with no closing bracket after it stops the loop and stays in the text as it is.
        If tipovariabileSV.IndexOf("]") >= 0 Then

          tipovariabileSV = tipovariabileSV.Substring(0, tipovariabileSV.IndexOf("]"))
          'cerca nella lista stored values del mercato se esiste lo stored value con nome tipovariabileSV
          Dim valoreSV As clBT_StoredValue = MarketStoredValues.Find(Function(x) x.nome = tipovariabileSV)
          ' Names are matched exactly against the market stored values. A name that is not found
          ' is written as 0.
          If valoreSV IsNot Nothing Then 'esiste

            If valoreSV.tipo = STRTG_TipoStoredValue.tipo_decimal Then
              espressione = espressione.Replace("M.[" & tipovariabileSV & "]", valoreSV.valoredec.ToString.Replace(OldPointSeparator, "."))

            ElseIf valoreSV.tipo = STRTG_TipoStoredValue.tipo_integer Then
              espressione = espressione.Replace("M.[" & tipovariabileSV & "]", valoreSV.valoreint.ToString)
            ElseIf valoreSV.tipo = STRTG_TipoStoredValue.tipo_odd Then
              espressione = espressione.Replace("M.[" & tipovariabileSV & "]", valoreSV.valoreodd.ToString.Replace(OldPointSeparator, "."))
            ElseIf valoreSV.tipo = STRTG_TipoStoredValue.tipo_datetime Then
              ' Dates use the general G format between # signs, so their text depends on the
              ' current culture.
              espressione = espressione.Replace("M.[" & tipovariabileSV & "]", "#" & valoreSV.valoredatetime.ToString("G") & "#")
            ElseIf valoreSV.tipo = STRTG_TipoStoredValue.tipo_string Then
              ' Single quotes inside the value are doubled, e.g. O'Neil becomes 'O''Neil', so the
              ' quoted literal is not cut short.
              espressione = espressione.Replace("M.[" & tipovariabileSV & "]", "'" & valoreSV.valorestr.Replace("'", "''") & "'")
            End If


          Else
            espressione = espressione.Replace("M.[" & tipovariabileSV & "]", "0")
          End If
        Else
          Exit While
        End If

      End While

      'S.[
      While espressione.Contains("S.[")
        Dim tipovariabileSV As String = espressione.Substring(espressione.IndexOf("S.[") + 3)

        If tipovariabileSV.IndexOf("]") >= 0 Then
          tipovariabileSV = tipovariabileSV.Substring(0, tipovariabileSV.IndexOf("]"))

          'cerca nella lista stored values della strategia se esiste lo stored value con nome tipovariabileSV
          If esecutorechiamante IsNot Nothing Then
            ' Strategy-level stored values come from the calling executor, with the same
            ' type-to-text rules as the market values.
            Dim valoreSTQ As clBT_StoredValue = esecutorechiamante.ValoriMemorizzatiStrategia.Find(Function(x) x.nome = tipovariabileSV)
            If valoreSTQ IsNot Nothing Then 'esiste
              If valoreSTQ.tipo = STRTG_TipoStoredValue.tipo_decimal Then
                espressione = espressione.Replace("S.[" & tipovariabileSV & "]", valoreSTQ.valoredec.ToString.Replace(OldPointSeparator, "."))
              ElseIf valoreSTQ.tipo = STRTG_TipoStoredValue.tipo_integer Then
                espressione = espressione.Replace("S.[" & tipovariabileSV & "]", valoreSTQ.valoreint.ToString)
              ElseIf valoreSTQ.tipo = STRTG_TipoStoredValue.tipo_odd Then
                espressione = espressione.Replace("S.[" & tipovariabileSV & "]", valoreSTQ.valoreodd.ToString.Replace(OldPointSeparator, "."))
              ElseIf valoreSTQ.tipo = STRTG_TipoStoredValue.tipo_datetime Then
                espressione = espressione.Replace("S.[" & tipovariabileSV & "]", "#" & valoreSTQ.valoredatetime.ToString("G") & "#")
              ElseIf valoreSTQ.tipo = STRTG_TipoStoredValue.tipo_string Then
                espressione = espressione.Replace("S.[" & tipovariabileSV & "]", "'" & valoreSTQ.valorestr.Replace("'", "''") & "'")
              End If
            Else
              espressione = espressione.Replace("S.[" & tipovariabileSV & "]", "0")
            End If
          Else
            ' Without a calling executor there is nothing to look up, so the token becomes 0.
            espressione = espressione.Replace("S.[" & tipovariabileSV & "]", "0")
          End If
        Else
          Exit While
        End If

      End While

      'A.[
      While espressione.Contains("A.[")
        Dim tipovariabileSV As String = espressione.Substring(espressione.IndexOf("A.[") + 3)

        If tipovariabileSV.IndexOf("]") >= 0 Then

          tipovariabileSV = tipovariabileSV.Substring(0, tipovariabileSV.IndexOf("]"))
          'cerca nella lista stored values dell'applicazione se esiste lo stored value con nome tipovariabileSV
          Dim valoreSV As clBT_StoredValue = ValoriMemorizzatiApplicazione.Find(Function(x) x.nome = tipovariabileSV)
          ' Application-wide stored values, looked up after A.NOW has already been replaced, so
          ' that token cannot be mistaken for a bracketed one.
          If valoreSV IsNot Nothing Then 'esiste
            If valoreSV.tipo = STRTG_TipoStoredValue.tipo_decimal Then
              espressione = espressione.Replace("A.[" & tipovariabileSV & "]", valoreSV.valoredec.ToString.Replace(OldPointSeparator, "."))
            ElseIf valoreSV.tipo = STRTG_TipoStoredValue.tipo_integer Then
              espressione = espressione.Replace("A.[" & tipovariabileSV & "]", valoreSV.valoreint.ToString)
            ElseIf valoreSV.tipo = STRTG_TipoStoredValue.tipo_odd Then
              espressione = espressione.Replace("A.[" & tipovariabileSV & "]", valoreSV.valoreodd.ToString.Replace(OldPointSeparator, "."))
            ElseIf valoreSV.tipo = STRTG_TipoStoredValue.tipo_datetime Then
              espressione = espressione.Replace("A.[" & tipovariabileSV & "]", "#" & valoreSV.valoredatetime.ToString("G") & "#")
            ElseIf valoreSV.tipo = STRTG_TipoStoredValue.tipo_string Then
              espressione = espressione.Replace("A.[" & tipovariabileSV & "]", "'" & valoreSV.valorestr.Replace("'", "''") & "'")
            End If
          Else
            espressione = espressione.Replace("A.[" & tipovariabileSV & "]", "0")
          End If
        Else
          Exit While
        End If

      End While

      '2.3 Valori predefiniti 'PV[
      While espressione.Contains("PV[")
        Dim tipovariabilePV As String = espressione.Substring(espressione.IndexOf("PV[") + 3)

        If tipovariabilePV.IndexOf("]") >= 0 Then

          tipovariabilePV = tipovariabilePV.Substring(0, tipovariabilePV.IndexOf("]"))
          If esecutorechiamante IsNot Nothing Then
            ' Predefined values come from the object returned by the executor's default member
            ' with False. Only their decimal value is used, written with a dot.
            Dim valoreVP As clValorePredefinito = esecutorechiamante(False).ValoriPredefiniti.Find(Function(x) x.nome = tipovariabilePV)
            If valoreVP IsNot Nothing Then 'esiste
              espressione = espressione.Replace("PV[" & tipovariabilePV & "]", valoreVP.valoredec.ToString.Replace(OldPointSeparator, "."))
            Else
              espressione = espressione.Replace("PV[" & tipovariabilePV & "]", "0")
            End If
          Else
            espressione = espressione.Replace("PV[" & tipovariabilePV & "]", "0")
          End If
        Else
          Exit While
        End If
      End While

      ' For each runner, tokens are built under several numbering schemes, all pointing at the
      ' same runner: its own index, its lay position, its back position and its volume position.
      For indiceRunner = 1 To numero_runners
        StrutturaNomeVariabilePerTipo = "R." & indiceRunner.ToString & "." ' * sta per l'indice del runner ordinato per volumi(1,2,n)
        espressione = SostituiscivariabiliEspressioneSel(espressione, StrutturaNomeVariabilePerTipo, indiceRunner)

        ' A position of 0 or less means the runner has no lay ranking, so no R.L token is built
        ' for it.
        indiceLay = BTRunner(indiceRunner).PosSelezioneQB
        If indiceLay > 0 Then
          StrutturaNomeVariabilePerTipo = "R.L" & indiceLay.ToString & "."
          espressione = SostituiscivariabiliEspressioneSel(espressione, StrutturaNomeVariabilePerTipo, indiceRunner)
        End If
        indiceBack = BTRunner(indiceRunner).PosSelezioneQP
        If indiceBack > 0 Then
          StrutturaNomeVariabilePerTipo = "R.B" & indiceBack.ToString & "."
          espressione = SostituiscivariabiliEspressioneSel(espressione, StrutturaNomeVariabilePerTipo, indiceRunner)
        End If


        If espressione.Contains("R.V") Then
          ' Volume positions are computed only when an R.V token is present and the ordering is
          ' not yet available.
          If Not ordinamentoVolumiDisp Then CalcolaPosizioniVolumi()
          indiceNumeroScala = BTRunner(indiceRunner).PosSelezione_V 'posizione relativo a numero scala (da 1 a 20)
          If indiceNumeroScala > 0 Then
            StrutturaNomeVariabilePerTipo = "R.V" & indiceNumeroScala.ToString & "."
            espressione = SostituiscivariabiliEspressioneSel(espressione, StrutturaNomeVariabilePerTipo, indiceRunner)
          End If
        End If
      Next

      ' Successivamente devo porre a 0 (zero) tutte le variabili di DECISION MODEL dei runners non ancora sostituite
      For indiceRunner = 1 To btMarketcatalogue.runners.Count
        ' Any R.B, R.L or R.V token still present for indexes up to the catalogue runner count is
        ' set to 0. Example: if no runner has lay position 3, R.L3.P is left over and becomes 0.
        For Each StrutturaNomeVariabilePerTipo In VariabiliFormulaR
          espressione = espressione.Replace("R.B" & indiceRunner.ToString & "." & StrutturaNomeVariabilePerTipo, "0")
          espressione = espressione.Replace("R.L" & indiceRunner.ToString & "." & StrutturaNomeVariabilePerTipo, "0")
          espressione = espressione.Replace("R.V" & indiceRunner.ToString & "." & StrutturaNomeVariabilePerTipo, "0")
        Next
      Next indiceRunner

      ' ODDSHITF
      espressione = espressione.Replace("ODDSHIFT (", "ODDSHIFT(")
      ' Spaces before the bracket were removed just above, so each pass finds the first ODDSHIFT(
      ' call and replaces it with the shifted odd until none is left.
      While espressione.Contains("ODDSHIFT(")
        Dim parametriODDSHT As String() = getParametriFormula("ODDSHIFT", espressione)
        ' Both a dot and a comma are read as the decimal separator, so 2.5 and 2,5 give the same
        ' odd.
        Dim quotaODDSHIFT As Decimal = CDec(parametriODDSHT(0).Replace(".", BTNUMBERFORMAT.CurrencyDecimalSeparator).Replace(",", BTNUMBERFORMAT.CurrencyDecimalSeparator))
        Dim offsetTick As Integer = CInt(parametriODDSHT(1))
        ' The second parameter is a tick offset applied to the odd; 349 is passed as given to
        ' getQuotaConOffset.
        Dim nuovaquotaODDSHIFT As Decimal = getQuotaConOffset(quotaODDSHIFT, offsetTick, 349)

        ' InStr is 1-based, so subtracting 1 yields the 0-based start for Substring. The length
        ' InStr returns for the ")" then includes the bracket itself, giving text such as
        ' ODDSHIFT(2.5,1).
        Dim strTemp As String = espressione.Substring(InStr(espressione, "ODDSHIFT(") - 1)
        strTemp = strTemp.Substring(0, InStr(strTemp, ")"))
        ' The new odd is written with at most two decimals and a dot, e.g. 2.50 becomes 2.5. Every
        ' identical call text in the expression is replaced at once.
        espressione = espressione.Replace(strTemp, nuovaquotaODDSHIFT.ToString("#.##", BTNUMBERFORMAT).Replace(",", "."))
      End While

      ' At this point every known token has been replaced. Any text the steps above did not
      ' recognise is returned as it was.
      SostituisciVariabiliEspressione = espressione

    Catch ex As Exception
      Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
      Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
      ' On any exception the caller receives an empty string instead of the expression.
      SostituisciVariabiliEspressione = ""
    End Try
  End Function

End Class
#Enable Warning IDE0075 ' Semplifica espressione condizionale
#Enable Warning IDE0058
#Enable Warning BC42016 ' Conversione implicita da "Double" a "Single".
#Enable Warning BC42016 ' Conversione implicita da "Decimal()" a "Single()".
#Enable Warning BC42016 ' Conversione implicita da "Decimal" a "Single".
