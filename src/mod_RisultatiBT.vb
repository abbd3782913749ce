' Risultati live, partite terminate, tipsters, classifiche e scontri diretti che cl_ricevitoreRIS
' riceve dal server risultati del programma: tipi dei dati, liste globali, il client HTTP dedicato
' e le funzioni di ricerca usate da mercati, strategie e finestre.
Imports System.Net.Http
Imports System.Reflection

''' <summary>
''' Module holding the shared results state: global lists filled elsewhere and read through the
''' lookup functions. It also holds the score rules that decide whether a correct-score or
''' half-time/full-time runner is already ruled out, is the current score, or is one goal away.
''' </summary>
Public Module mod_RisultatiBT

    ''' <summary>
    ''' Client dedicato alle richieste risultati, creato da CreateClientRIS al login. L'indirizzo del
    ''' server risultati è la chiave INI General/ServerRisultati ("host:porta"); senza la chiave il
    ''' client non ha indirizzo base e le richieste falliscono nei Catch dei chiamanti.
    ''' </summary>
    Public HTTPClientRIS As HttpClient

    Public BTRIS_Header As cls_BTHeaderRisultati
    Public BTRIS_TipstersHeader As cls_BTHeaderRisultati
    Public BTRIS_StandingsHeader As cls_BTHeaderRisultati
    Public BTTerminate_Header As cls_BTHeaderRisultati

    Public BTRIS_RisultatiBTDisponibili As Boolean
    Public BTRIS_RisultatiBFDisponibili As Boolean

    ''' <summary>
    ''' These lists stay Nothing until first assigned. Each get* lookup below checks for that and
    ''' returns Nothing instead of throwing, so callers get Nothing both before the first load and
    ''' when the id is absent.
    ''' </summary>
    Public ListaBTRis As List(Of cls_BTRis)
    Public listaTerminate As List(Of cls_BTRisTerminate)
    Public BTListaTipsters As List(Of clTipsters)
    Public BTListaStandings As List(Of BT_LeagueStandings)
    Public BTListaH2H As List(Of BT_H2HDiEvento)

    ''' <summary>
    ''' Declared without explicit values, so goal is 0 and the rest follow in order up to var as 7.
    ''' Reordering the members changes the numeric value of every EventoNelTempo.tipo.
    ''' </summary>
    Public Enum tipoeventibarratempo
        goal
        cartellinogiallo
        cartellinorosso
        cartellinogiallorosso
        tiroinporta
        corner
        sostituzione
        var
    End Enum

    Public Class cls_BTHeaderRisultati
        Public Property dataris As Date
        Public Property aggfreqsec As Integer
    End Class

    Public Class EventoNelTempo
        Public Property tipo As tipoeventibarratempo
        Public Property sottotipo As String
        Public Property home As Boolean
        Public Property tempo As Integer
        Public Property tempoextra As Integer
        Public Property tempostringa As String
        Public Property nomegiocatore As String
    End Class

    Public Class Giocatore
        Public Property nome As String
        Public Property numeromaglia As Integer
        Public Property ruolo As Integer
        Public Property titolare As Boolean
        Public Property rating As Decimal
        Public Property passaggi As Integer
        Public Property NGoals As Integer
        Public Property NY As Integer
        Public Property NR As Integer
        Public Property sostituito As Boolean
        Public Property sostituitominuto As Integer
        Public Property entrato As Boolean
        Public Property entratominuto As Integer
    End Class

    ''' <summary>
    ''' Risultato live di un evento di calcio. I goal del primo tempo e i contatori statistici
    ''' valgono -1 finché nessuna fonte li ha forniti.
    ''' </summary>
    Public Class cls_BTRis
        ''' <summary>
        ''' idevento is the key every lookup in this module matches with plain string equality, so
        ''' an id differing in case or padding finds nothing.
        ''' </summary>
        Public Property idevento As String
        Public Property idsport As String = "1"
        Public Property idfonte As Integer
        Public Property idMercatoRisFinale As String
        Public Property dataelab As Date
        Public Property elaborato As Boolean

        Public Property StatoPartita As String = ""
        ''' <summary>
        ''' ERisultatoImpossibile2 and ERisultatoAttuale treat any value above 1 as past the first
        ''' half. With 0 or 1 the first-half goals are not used.
        ''' </summary>
        Public Property tempopartita As Integer
        Public Property MinutoBarra As Integer
        Public Property MinutoVero As Integer

        ''' <summary>
        ''' Current goals default to 0, not -1 like the fields below, so a record with no data reads
        ''' as 0-0 and GetRisultato gives "0 - 0".
        ''' </summary>
        Public Property GoalAtt_H As Integer
        Public Property GoalAtt_A As Integer
        ''' <summary>
        ''' Both first-half fields must be above -1 before the half-time/full-time checks use them.
        ''' With either still -1, ERisultatoAttuale falls back to the current score and
        ''' ERisultatoImpossibile2 answers False.
        ''' </summary>
        Public Property GoalF1T_H As Integer = -1
        Public Property GoalF1T_A As Integer = -1
        Public Property GoalPenalties_H As Integer
        Public Property GoalPenalties_A As Integer

        ''' <summary>
        ''' The same -1 convention holds for every statistic down to GoalsExpected. A comparison on
        ''' these must exclude -1, or an unknown count reads as lower than a real 0.
        ''' </summary>
        Public Property CartelliniGialli_H As Integer = -1
        Public Property CartelliniGialli_A As Integer = -1
        Public Property CartelliniRossi_H As Integer = -1
        Public Property CartelliniRossi_A As Integer = -1
        Public Property CalciDAngolo_H As Integer = -1
        Public Property CalciDAngolo_A As Integer = -1
        Public Property TiriInPorta_H As Integer = -1
        Public Property TiriInPorta_A As Integer = -1
        Public Property TiriFuori_H As Integer = -1
        Public Property TiriFuori_A As Integer = -1
        Public Property TiriTotali_H As Integer = -1
        Public Property TiriTotali_A As Integer = -1
        Public Property Falli_H As Integer = -1
        Public Property Falli_A As Integer = -1
        Public Property FuoriGioco_H As Integer = -1
        Public Property FuoriGioco_A As Integer = -1
        Public Property GKSaves_H As Integer = -1
        Public Property GKSaves_A As Integer = -1
        Public Property Passaggi_H As Integer = -1
        Public Property Passaggi_A As Integer = -1
        Public Property PassaggiAcc_H As Integer = -1
        Public Property PassaggiAcc_A As Integer = -1
        Public Property RIS_possperc_home As Integer = -1
        Public Property RIS_possperc_away As Integer = -1
        Public Property GoalsExpected_H As Decimal = -1
        Public Property GoalsExpected_A As Decimal = -1

        Public Property Arbitro As String
        Public Property NomeStadio As String
        Public Property SistemaGiocoH As String
        Public Property SistemaGiocoA As String
        Public Property urlgagliardettoh As String
        Public Property urlgagliardettoa As String
        ''' <summary>
        ''' Initialised to empty lists so a new record can be filled or enumerated without a Nothing
        ''' check.
        ''' </summary>
        Public Property FormazioneH As List(Of Giocatore) = New List(Of Giocatore)
        Public Property FormazioneA As List(Of Giocatore) = New List(Of Giocatore)
        Public Property allenatoreH As Giocatore
        Public Property allenatoreA As Giocatore
        Public Property eventi As List(Of EventoNelTempo) = New List(Of EventoNelTempo)

        Public Property lambda1 As Decimal
        Public Property lambda2 As Decimal
        Public Property quotastart1B As Decimal
        Public Property quotastart2B As Decimal
        Public Property quotastartXB As Decimal
        Public Property quotastart1L As Decimal
        Public Property quotastart2L As Decimal
        Public Property quotastartXL As Decimal

        ''' <summary>
        ''' Il punteggio nella forma dei nomi runner di Betfair, per esempio "2 - 1".
        ''' </summary>
        Public Function GetRisultato() As String
            ' Example: GoalAtt_H 2 and GoalAtt_A 1 give "2 - 1", the same form
            ' LeggiPunteggioRunner splits on " - ".
            Return GoalAtt_H.ToString & " - " & GoalAtt_A.ToString
        End Function
    End Class

    Public Class cls_BTRisTerminate
        Public Property id As String
        Public Property data As Date
        Public Property nazione As String
        Public Property nomeevento As String
        Public Property risultato As String
    End Class

    Public Class clTipsters
        Public Property idevento As String
        Public Property leagueID As String
        Public Property leagueName As String
        Public Property leagueSeason As Integer
        Public Property idH As String
        Public Property idA As String
        ''' <summary>
        ''' The prediction and form strings default to "" rather than Nothing, so they can be
        ''' concatenated or compared without a check. The numeric counters default to 0.
        ''' </summary>
        Public Property perc1 As String = ""
        Public Property percx As String = ""
        Public Property perc2 As String = ""
        Public Property advice As String = ""
        Public Property prev_underover As String = ""
        Public Property prev_goals_h As String = ""
        Public Property prev_goals_a As String = ""
        Public Property last5_form_H As String = ""
        Public Property last5_att_H As String = ""
        Public Property last5_def_H As String = ""
        Public Property last5_form_A As String = ""
        Public Property last5_att_A As String = ""
        Public Property last5_def_A As String = ""
        Public Property H_goals_F As Integer
        Public Property H_goals_S As Integer
        Public Property A_goals_F As Integer
        Public Property A_goals_S As Integer
        Public Property H_matches_WH As Integer
        Public Property H_matches_WA As Integer
        Public Property H_matches_DH As Integer
        Public Property H_matches_DA As Integer
        Public Property H_matches_LH As Integer
        Public Property H_matches_LA As Integer
        Public Property A_matches_WH As Integer
        Public Property A_matches_WA As Integer
        Public Property A_matches_DH As Integer
        Public Property A_matches_DA As Integer
        Public Property A_matches_LH As Integer
        Public Property A_matches_LA As Integer
        Public Property sequence_H As String = ""
        Public Property sequence_A As String = ""
    End Class

    Public Class BT_LeagueStandings
        Public Property leagueID As String
        ''' <summary>
        ''' Initialised empty so a league with no rows gives an empty list rather than Nothing.
        ''' </summary>
        Public Property dati As List(Of BT_RigaClassifica) = New List(Of BT_RigaClassifica)
    End Class

    Public Class BT_RigaClassifica
        Public Property rank As Integer
        Public Property teamID As String
        Public Property TeamName As String
        Public Property Points As Integer
        Public Property Win As Integer
        Public Property Draw As Integer
        Public Property Lose As Integer
        Public Property goalsF As Integer
        Public Property goalsS As Integer
        Public Property Form As String
    End Class

    Public Class BT_H2HDiEvento
        Public Property idevento As String
        Public Property listah2h As List(Of BT_MatchH2H) = New List(Of BT_MatchH2H)
    End Class

    Public Class BT_MatchH2H
        Public Property data_evento As Date
        Public Property leaguename As String
        Public Property teams_swap As Boolean
        Public Property goalH As Integer
        Public Property goalA As Integer
        Public Property stadio As String
        Public Property luogo As String
    End Class

    ''' <summary>
    ''' Crea il client risultati. Con la chiave General/ServerRisultati assente il client resta
    ''' senza indirizzo base.
    ''' </summary>
    Public Sub CreateClientRIS()
        Try
            ' A new client is built on every call, replacing any previous one in HTTPClientRIS.
            ' Each request waits at most 12 seconds.
            HTTPClientRIS = New HttpClient With {.Timeout = TimeSpan.FromSeconds(12)}
            Dim server As String = leggiChiaveINI("General", "ServerRisultati", "")
            If server <> "" Then
                ' If the key's text does not form a valid URI, the Uri constructor throws after
                ' the client was already assigned. HTTPClientRIS then exists without a base
                ' address, the same state as a missing key.
                HTTPClientRIS.BaseAddress = New Uri("http://" & server & "/")
            End If
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Public Function getRisBTEvento(ByVal idevento As String) As cls_BTRis
        ' Find returns the first result whose idevento matches, or Nothing when none does; any
        ' later duplicates are never returned.
        If ListaBTRis Is Nothing Then Return Nothing
        Return ListaBTRis.Find(Function(r) r.idevento = idevento)
    End Function

    Public Function getTipsterByEventID(ByVal idevento As String) As clTipsters
        ' Same first-match rule, keyed on the tipster record's event id.
        If BTListaTipsters Is Nothing Then Return Nothing
        Return BTListaTipsters.Find(Function(t) t.idevento = idevento)
    End Function

    Public Function getStandingsByLeagueID(ByVal idleague As String) As BT_LeagueStandings
        ' Standings are keyed by league id, not by event id, so an event id passed here finds
        ' nothing.
        If BTListaStandings Is Nothing Then Return Nothing
        Return BTListaStandings.Find(Function(s) s.leagueID = idleague)
    End Function

    Public Function getH2HByEventID(ByVal idevento As String) As BT_H2HDiEvento
        ' First head-to-head block whose event id matches, or Nothing.
        If BTListaH2H Is Nothing Then Return Nothing
        Return BTListaH2H.Find(Function(h) h.idevento = idevento)
    End Function

    ''' <summary>
    ''' I nomi delle due squadre, casa per primo, dal nome evento ("Casa v Ospite"; "Ospite @ Casa"
    ''' per gli sport americani). Accetta anche l'id di un evento aperto. Nothing se il nome non
    ''' contiene due squadre.
    ''' </summary>
    Public Function getNomiSqByEvento(ByVal evento As String) As String()
        Try
            ' The argument may be an event id. The first open market with that idEvento and a
            ' loaded catalogue supplies its event name; otherwise the text is split as given.
            If BTListaMercati IsNot Nothing Then
                Dim m As clsBTMercato = BTListaMercati.Find(Function(b) b.idEvento = evento)
                If m IsNot Nothing AndAlso m.btMarketcatalogue IsNot Nothing Then evento = m.btMarketcatalogue.event.name
            End If
            ' Split on " v " must give exactly two parts: "A v B" returns {"A", "B"} unchanged. A
            ' name without the separator, or with it twice, goes on to the " @ " test.
            Dim sq() As String = Split(evento, " v ")
            If sq.Length = 2 Then Return sq
            sq = Split(evento, " @ ")
            ' Here the home team comes second in the name, so the parts are swapped: "A @ B"
            ' returns {"B", "A"}.
            If sq.Length = 2 Then Return New String() {sq(1), sq(0)}
            ' Nothing when neither separator yields exactly two parts, so callers must check
            ' before indexing.
            Return Nothing
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ' On any exception the result is Nothing, the same as for a name that cannot be split.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Legge un nome runner di risultato esatto ("2 - 1"). False per i runner "Any Other ...".
    ''' </summary>
    Private Function LeggiPunteggioRunner(ByVal nomerunner As String, ByRef gh As Integer, ByRef ga As Integer) As Boolean
        ' "2 - 1" splits into "2" and "1". "Any Other Home Win" has no " - " and gives one part,
        ' so False.
        Dim p() As String = Split(nomerunner, " - ")
        If p.Length <> 2 Then Return False
        ' AndAlso stops at the first failed parse, so on False gh and ga may hold 0 or a half-read
        ' value and must not be used.
        Return Integer.TryParse(p(0), gh) AndAlso Integer.TryParse(p(1), ga)
    End Function

    ''' <summary>
    ''' Segno (1 casa, 0 pareggio, 2 ospite) del runner n (1-9) di HALF_TIME_FULL_TIME, ordinato
    ''' casa/casa, casa/pareggio, casa/ospite, pareggio/casa ... ospite/ospite.
    ''' </summary>
    Private Function SegnoHTFT(ByVal idrunnercatb1 As Integer, ByVal primotempo As Boolean) As Integer
        ' For the first half the runner's row is (n-1)\3; for full time its column is (n-1) Mod 3.
        ' Runner 6 gives 5\3 = 1 and 5 Mod 3 = 2, so draw at half time and away at full time. A
        ' row above 2 (runner 10 or more) also maps to 2.
        Dim i As Integer = If(primotempo, (idrunnercatb1 - 1) \ 3, (idrunnercatb1 - 1) Mod 3)
        Return If(i = 0, 1, If(i = 1, 0, 2))
    End Function

    Private Function Segno(ByVal gh As Integer, ByVal ga As Integer) As Integer
        ' 2-1 gives 1, 1-1 gives 0, 0-3 gives 2: the same coding as SegnoHTFT, so the two results
        ' can be compared directly.
        Return If(gh > ga, 1, If(gh = ga, 0, 2))
    End Function

    ''' <summary>
    ''' No result for the event means False: an unknown score never rules a runner out.
    ''' </summary>
    Public Function ERisultatoImpossibile(ByVal idevento As String, ByVal nomerunner As String, ByVal tipomercato As String, ByVal idrunnercatb1 As Integer) As Boolean
        Dim ris As cls_BTRis = getRisBTEvento(idevento)
        If ris Is Nothing Then Return False
        Return ERisultatoImpossibile2(ris, nomerunner, tipomercato, idrunnercatb1)
    End Function

    ''' <summary>
    ''' True quando il punteggio attuale esclude il runner: un risultato esatto già superato, o un
    ''' parziale/finale il cui primo tempo è già finito diversamente.
    ''' </summary>
    Public Function ERisultatoImpossibile2(ByRef ris As cls_BTRis, ByVal nomerunner As String, ByVal tipomercato As String, ByVal idrunnercatb1 As Integer) As Boolean
        Dim gh, ga As Integer
        Select Case tipomercato
            Case "CORRECT_SCORE", "CORRECT_SCORE_IT"
                If LeggiPunteggioRunner(nomerunner, gh, ga) Then
                    ' A runner is impossible once either team has more goals than it names. With
                    ' 1-1 on the board, "1 - 0" is True (0 < 1) and "2 - 1" is False.
                    Return gh < ris.GoalAtt_H Or ga < ris.GoalAtt_A
                End If
            Case "HALF_TIME_FULL_TIME"
                ' tempopartita 1 è il primo tempo; ogni altra fase viene dopo l'intervallo
                If ris.tempopartita > 1 AndAlso ris.GoalF1T_H > -1 AndAlso ris.GoalF1T_A > -1 Then
                    Return SegnoHTFT(idrunnercatb1, True) <> Segno(ris.GoalF1T_H, ris.GoalF1T_A)
                End If
        End Select
        ' Reached for other market types, for names that do not parse (such as "Any Other ..."),
        ' and for HTFT while the first half is still on or its goals are unknown.
        Return False
    End Function

    ''' <summary>
    ''' True quando il runner corrisponde al punteggio attuale dell'evento.
    ''' </summary>
    Public Function ERisultatoAttuale(ByVal idevento As String, ByVal nomerunner As String, ByVal tipomercato As String, ByVal idrunnercatb1 As Integer) As Boolean
        ' As in ERisultatoImpossibile, no result for the event gives False.
        Dim ris As cls_BTRis = getRisBTEvento(idevento)
        If ris Is Nothing Then Return False
        Dim gh, ga As Integer
        Select Case tipomercato
            Case "CORRECT_SCORE", "CORRECT_SCORE_IT"
                If LeggiPunteggioRunner(nomerunner, gh, ga) Then
                    ' Exact equality with the current goals: at 1-0 only "1 - 0" is True.
                    Return gh = ris.GoalAtt_H And ga = ris.GoalAtt_A
                End If
            Case "HALF_TIME_FULL_TIME"
                ' Until the first half is over and its goals are known, the current score gives
                ' the half-time segno. At 1-0 in the first half, runner 1 (home/home) is current.
                ' After a 0-0 half and 1-0 now, runner 4 (draw/home) is current.
                Dim segno1T As Integer = If(ris.tempopartita > 1 AndAlso ris.GoalF1T_H > -1 AndAlso ris.GoalF1T_A > -1, Segno(ris.GoalF1T_H, ris.GoalF1T_A), Segno(ris.GoalAtt_H, ris.GoalAtt_A))
                Return SegnoHTFT(idrunnercatb1, True) = segno1T And SegnoHTFT(idrunnercatb1, False) = Segno(ris.GoalAtt_H, ris.GoalAtt_A)
        End Select
        ' Other market types and unparsed names are never reported as current.
        Return False
    End Function

    ''' <summary>
    ''' True quando il runner di risultato esatto è a un goal dal punteggio attuale.
    ''' </summary>
    Public Function ERisultatoProssimo(ByVal goalH As Integer, ByVal goalA As Integer, ByVal nomerunner As String, ByVal tipomercato As String) As Boolean
        ' Takes the goals as arguments instead of looking up the event, so any score can be
        ' tested, not only the stored one.
        Dim gh, ga As Integer
        If (tipomercato = "CORRECT_SCORE" Or tipomercato = "CORRECT_SCORE_IT") AndAlso LeggiPunteggioRunner(nomerunner, gh, ga) Then
            ' Exactly one side one goal higher: at 1-0 the next scores are "2 - 0" and "1 - 1",
            ' while "2 - 1" is two goals away and gives False.
            Return (gh = goalH + 1 And ga = goalA) Or (gh = goalH And ga = goalA + 1)
        End If
        ' Other market types and names like "Any Other ..." are never the next score.
        Return False
    End Function

End Module
