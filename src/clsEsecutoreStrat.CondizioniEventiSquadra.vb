' Evaluates one strategy action and three strategy conditions for the rule executor: the action
' plays a configured sound, and the conditions compare live football statistics, football goal
' differences or tennis scores against configured reference values. Each routine converts the
' generic parameter object of its action or condition to the expected parameter class. It reports
' a readable summary through the ByRef summary string and sets stopparegola when the rule must
' halt. The conditions look up live results for the event of the current market
' (m_mercato.idEvento). When results are missing they return False, and they stop the rule only if
' the condition's RISArrestaSeND flag is set. Any exception becomes a False result, with the
' exception message as the summary and the rule stopped.
Imports System.Net.Http
Imports System.Reflection
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.CloseButton
Imports BetfairNG
Imports BetfairNG.Authentication
Imports BetfairNG.BetfairAPI
Imports BetfairNG.Data
Imports BetfairNG.ESAObjects
Imports BFEsaClientNG
Imports Betfair.ESASwagger.Model
Imports MailKit.Net.Smtp
Imports MimeKit
Imports Newtonsoft.Json
Imports System.Web.HttpUtility
Imports SyriRen.mod_RisultatiBT

Partial Public Class clsEsecutoreStrat

#Region "Strategia_azioni"

    ''' <summary>
    ''' Returns True whenever no exception occurs, even when sounds are globally disabled or the
    ''' file is absent, so a missing sound never blocks the rest of the rule's actions.
    ''' </summary>
    Private Function Azione_RiproduciSuono(ByRef az As modStrategie.clAzione, ByRef stopparegola As Boolean, ByRef sintesiazione As String) As Boolean

        Try
            Dim pa As modStrategie.clPA_Suono
            ' The assignment converts ParametriAz to the sound parameter class; an object of
            ' another type throws here and ends in the Catch block with the rule stopped.
            pa = az.ParametriAz

            ' Expands the two path placeholders so that a configured path can point into the
            ' application folder or the shared program-data folder; paths without placeholders
            ' pass through unchanged.
            Dim strPercorsoFile As String = Replace(pa.percorso, "[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni)

            ' Plays the sound only when the global switch allows it and the expanded path points
            ' to an existing file; otherwise the action silently does nothing but still succeeds.
            If Not GLOB_DisabilitaSuoni AndAlso System.IO.File.Exists(strPercorsoFile) Then
                PlayWavAsync(strPercorsoFile)
            End If
            ' The summary shows the path as configured, with its placeholders, not the expanded
            ' path that was actually checked.
            sintesiazione = My.Resources.RisorseBT.Riproduzione_suono & ": " & pa.percorso
            Return True
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
            ' Any failure stops the rule, and the summary carries the exception text so that the
            ' caller can log why the action failed.
            stopparegola = True
            sintesiazione = ex.Message
            Return False
        End Try
    End Function

#End Region
#Region "Condizioni"

    ''' <summary>
    ''' Selects a team statistic of the event by pc.idrif (1 to 8, each reading a home/away pair
    ''' from the results object). It then picks the home value, the away value or their sum by
    ''' RiferimentoLng (Casa, Ospite, Totale) and compares it with the configured reference using
    ''' pc.operatore. Cases 1 to 7 compare integers against RiferimentoInt; case 8 compares decimals
    ''' against RiferimentoDec.
    ''' </summary>
    Private Function Condizione_CalcioEventiSquadra(ByRef co As modStrategie.clCondizione, ByRef stopparegola As Boolean, ByRef sintesi As String, nomeregola As String) As Boolean
        ' Both holders start at 0 and keep that value when the chosen pair is unavailable or no
        ' branch matches. Example: idrif 1 with CartelliniGialli_H = -1, operator Minore and
        ' RiferimentoInt 1 compares 0 < 1 and returns True.
        Dim valoreStatistica As Int32
        Dim valoreStatisticaDec As Decimal
        Try
            Dim pc As modStrategie.clPC_RiferimentoValore
            pc = co.ParametriCond
            Dim risbt As cls_BTRis
            ' Fetches the results object for the event of the current market; it may be Nothing
            ' when no data has arrived for that event.
            risbt = getRisBTEvento(m_mercato.idEvento)
            ' Results count as missing when neither global availability flag is set or no object
            ' was found. Or evaluates both sides, but the Is Nothing test dereferences nothing, so
            ' this is harmless.
            If Not (BTRIS_RisultatiBTDisponibili Or BTRIS_RisultatiBFDisponibili) Or risbt Is Nothing Then
                ' RISArrestaSeND decides whether missing data halts the whole rule or only makes
                ' this condition fail.
                If co.RISArrestaSeND Then
                    addLogStrategia(My.Resources.RisorseBT.MSGERR_RisultatiNonDisponibili.Replace("%1", co.nome), nomeregola)
                    stopparegola = True
                End If
                Return False
            End If
            Select Case pc.idrif
                Case 1
                    ' A value of -1 on either side marks the statistic as unavailable. Both sides
                    ' must be present even when only one team is checked; otherwise the summary is
                    ' left untouched and the value stays 0.
                    If risbt.CartelliniGialli_H > -1 And risbt.CartelliniGialli_A > -1 Then
                        sintesi = My.Resources.RisorseBT.STRTG_COND_EVENTI_GIALLI & " "
                        If pc.RiferimentoLng = RisultatoPuntata.Casa Then
                            valoreStatistica = risbt.CartelliniGialli_H
                            sintesi &= My.Resources.RisorseBT.STRTG_EVENTI_SQ_CASA & ": " & valoreStatistica.ToString
                        ElseIf pc.RiferimentoLng = RisultatoPuntata.Ospite Then
                            valoreStatistica = risbt.CartelliniGialli_A
                            sintesi &= My.Resources.RisorseBT.STRTG_EVENTI_SQ_OSPITE & ": " & valoreStatistica.ToString
                        ElseIf pc.RiferimentoLng = RisultatoPuntata.Totale Then
                            ' Totale adds both teams, e.g. 2 for the home team and 3 for the away
                            ' team give 5.
                            valoreStatistica = risbt.CartelliniGialli_H + risbt.CartelliniGialli_A
                            sintesi &= My.Resources.RisorseBT.STRTG_EVENTI_TOT_PARTITA & ": " & valoreStatistica.ToString
                        End If
                        ' The summary ends with the operator's description and the integer
                        ' reference, so a log line shows the value, the operator and the threshold
                        ' together.
                        sintesi &= GetEnumDescription(pc.operatore) & " " & pc.RiferimentoInt.ToString
                    End If
                Case 2
                    If risbt.CartelliniRossi_H > -1 And risbt.CartelliniRossi_A > -1 Then
                        sintesi = My.Resources.RisorseBT.STRTG_COND_EVENTI_ROSSI & " "
                        If pc.RiferimentoLng = RisultatoPuntata.Casa Then
                            valoreStatistica = risbt.CartelliniRossi_H
                            sintesi &= My.Resources.RisorseBT.STRTG_EVENTI_SQ_CASA & ": " & valoreStatistica.ToString
                        ElseIf pc.RiferimentoLng = RisultatoPuntata.Ospite Then
                            valoreStatistica = risbt.CartelliniRossi_A
                            sintesi &= My.Resources.RisorseBT.STRTG_EVENTI_SQ_OSPITE & ": " & valoreStatistica.ToString
                        ElseIf pc.RiferimentoLng = RisultatoPuntata.Totale Then
                            valoreStatistica = risbt.CartelliniRossi_H + risbt.CartelliniRossi_A
                            sintesi &= My.Resources.RisorseBT.STRTG_EVENTI_TOT_PARTITA & ": " & valoreStatistica.ToString
                        End If
                        sintesi &= GetEnumDescription(pc.operatore) & " " & pc.RiferimentoInt.ToString
                    End If
                Case 3
                    If risbt.CalciDAngolo_H > -1 And risbt.CalciDAngolo_A > -1 Then
                        sintesi = My.Resources.RisorseBT.Statistiche_calci_d_angolo & " "
                        If pc.RiferimentoLng = RisultatoPuntata.Casa Then
                            valoreStatistica = risbt.CalciDAngolo_H
                            sintesi &= My.Resources.RisorseBT.STRTG_EVENTI_SQ_CASA & ": " & valoreStatistica.ToString
                        ElseIf pc.RiferimentoLng = RisultatoPuntata.Ospite Then
                            valoreStatistica = risbt.CalciDAngolo_A
                            sintesi &= My.Resources.RisorseBT.STRTG_EVENTI_SQ_OSPITE & ": " & valoreStatistica.ToString
                        ElseIf pc.RiferimentoLng = RisultatoPuntata.Totale Then
                            valoreStatistica = risbt.CalciDAngolo_H + risbt.CalciDAngolo_A
                            sintesi &= My.Resources.RisorseBT.STRTG_EVENTI_TOT_PARTITA & ": " & valoreStatistica.ToString
                        End If
                        sintesi &= GetEnumDescription(pc.operatore) & " " & pc.RiferimentoInt.ToString
                    End If
                Case 4
                    If risbt.TiriInPorta_H > -1 And risbt.TiriInPorta_A > -1 Then
                        sintesi = My.Resources.RisorseBT.Statistiche_Tiri_In_Porta & " "
                        If pc.RiferimentoLng = RisultatoPuntata.Casa Then
                            valoreStatistica = risbt.TiriInPorta_H
                            sintesi &= My.Resources.RisorseBT.STRTG_EVENTI_SQ_CASA & ": " & valoreStatistica.ToString
                        ElseIf pc.RiferimentoLng = RisultatoPuntata.Ospite Then
                            valoreStatistica = risbt.TiriInPorta_A
                            sintesi &= My.Resources.RisorseBT.STRTG_EVENTI_SQ_OSPITE & ": " & valoreStatistica.ToString
                        ElseIf pc.RiferimentoLng = RisultatoPuntata.Totale Then
                            valoreStatistica = risbt.TiriInPorta_H + risbt.TiriInPorta_A
                            sintesi &= My.Resources.RisorseBT.STRTG_EVENTI_TOT_PARTITA & ": " & valoreStatistica.ToString
                        End If
                        sintesi &= GetEnumDescription(pc.operatore) & " " & pc.RiferimentoInt.ToString
                    End If
                Case 5
                    If risbt.TiriFuori_H > -1 And risbt.TiriFuori_A > -1 Then
                        sintesi = My.Resources.RisorseBT.Statistiche_Tiri_Fuori & " "
                        If pc.RiferimentoLng = RisultatoPuntata.Casa Then
                            valoreStatistica = risbt.TiriFuori_H
                            sintesi &= My.Resources.RisorseBT.STRTG_EVENTI_SQ_CASA & ": " & valoreStatistica.ToString
                        ElseIf pc.RiferimentoLng = RisultatoPuntata.Ospite Then
                            valoreStatistica = risbt.TiriFuori_A
                            sintesi &= My.Resources.RisorseBT.STRTG_EVENTI_SQ_OSPITE & ": " & valoreStatistica.ToString
                        ElseIf pc.RiferimentoLng = RisultatoPuntata.Totale Then
                            valoreStatistica = risbt.TiriFuori_H + risbt.TiriFuori_A
                            sintesi &= My.Resources.RisorseBT.STRTG_EVENTI_TOT_PARTITA & ": " & valoreStatistica.ToString
                        End If
                        sintesi &= GetEnumDescription(pc.operatore) & " " & pc.RiferimentoInt.ToString
                    End If
                Case 6
                    If risbt.TiriTotali_H > -1 And risbt.TiriTotali_A > -1 Then
                        sintesi = My.Resources.RisorseBT.Statistiche_Tiri_Totali & " "
                        If pc.RiferimentoLng = RisultatoPuntata.Casa Then
                            valoreStatistica = risbt.TiriTotali_H
                            sintesi &= My.Resources.RisorseBT.STRTG_EVENTI_SQ_CASA & ": " & valoreStatistica.ToString
                        ElseIf pc.RiferimentoLng = RisultatoPuntata.Ospite Then
                            valoreStatistica = risbt.TiriTotali_A
                            sintesi &= My.Resources.RisorseBT.STRTG_EVENTI_SQ_OSPITE & ": " & valoreStatistica.ToString
                        ElseIf pc.RiferimentoLng = RisultatoPuntata.Totale Then
                            valoreStatistica = risbt.TiriTotali_H + risbt.TiriTotali_A
                            sintesi &= My.Resources.RisorseBT.STRTG_EVENTI_TOT_PARTITA & ": " & valoreStatistica.ToString
                        End If
                        sintesi &= GetEnumDescription(pc.operatore) & " " & pc.RiferimentoInt.ToString
                    End If
                Case 7
                    ' Possession is read as percentages from the RIS_possperc_home and
                    ' RIS_possperc_away fields, again with -1 meaning unavailable.
                    If risbt.RIS_possperc_home > -1 And risbt.RIS_possperc_away > -1 Then
                        sintesi = My.Resources.RisorseBT.Possesso_palla & " % "
                        If pc.RiferimentoLng = RisultatoPuntata.Casa Then
                            valoreStatistica = risbt.RIS_possperc_home
                            sintesi &= My.Resources.RisorseBT.STRTG_EVENTI_SQ_CASA & ": " & valoreStatistica.ToString
                        ElseIf pc.RiferimentoLng = RisultatoPuntata.Ospite Then
                            valoreStatistica = risbt.RIS_possperc_away
                            sintesi &= My.Resources.RisorseBT.STRTG_EVENTI_SQ_OSPITE & ": " & valoreStatistica.ToString
                        ElseIf pc.RiferimentoLng = RisultatoPuntata.Totale Then
                            ' For Totale, the possession case uses a fixed 100 instead of adding
                            ' the two percentages, so the comparison is against a constant.
                            valoreStatistica = 100
                            sintesi &= My.Resources.RisorseBT.STRTG_EVENTI_TOT_PARTITA & ": " & valoreStatistica.ToString
                        End If
                        sintesi &= GetEnumDescription(pc.operatore) & " " & pc.RiferimentoInt.ToString
                    End If
                Case 8
                    ' Case 8 is the only case that fills the decimal holder, so its values can
                    ' carry fractions, e.g. 1.4 for the home team.
                    If risbt.GoalsExpected_H > -1 And risbt.GoalsExpected_A > -1 Then
                        sintesi = My.Resources.RisorseBT.Statistiche_Goals_Previsti
                        If pc.RiferimentoLng = RisultatoPuntata.Casa Then
                            valoreStatisticaDec = risbt.GoalsExpected_H
                            sintesi &= My.Resources.RisorseBT.STRTG_EVENTI_SQ_CASA & ": " & valoreStatisticaDec.ToString
                        ElseIf pc.RiferimentoLng = RisultatoPuntata.Ospite Then
                            valoreStatisticaDec = risbt.GoalsExpected_A
                            sintesi &= My.Resources.RisorseBT.STRTG_EVENTI_SQ_OSPITE & ": " & valoreStatisticaDec.ToString
                        ElseIf pc.RiferimentoLng = RisultatoPuntata.Totale Then
                            valoreStatisticaDec = risbt.GoalsExpected_H + risbt.GoalsExpected_A
                            sintesi &= My.Resources.RisorseBT.STRTG_EVENTI_TOT_PARTITA & ": " & valoreStatisticaDec.ToString
                        End If
                        ' The summary shows RiferimentoDec here, matching the decimal reference
                        ' used in the comparison below.
                        sintesi &= GetEnumDescription(pc.operatore) & " " & pc.RiferimentoDec.ToString
                    End If
            End Select
            ' idrif 8 must be compared through the decimal holder, because the integer holder is
            ' still 0 in that case. Example: GoalsExpected_H 1.4, MaggioreUguale and
            ' RiferimentoDec 1.5 give 1.4 >= 1.5 = False.
            If pc.idrif = 8 Then
                Select Case pc.operatore
                    Case modStrategie.STRTG_tipoOperatoreConfronto.Minore : Return valoreStatisticaDec < pc.RiferimentoDec
                    Case modStrategie.STRTG_tipoOperatoreConfronto.MinoreUguale : Return valoreStatisticaDec <= pc.RiferimentoDec
                    Case modStrategie.STRTG_tipoOperatoreConfronto.Uguale : Return valoreStatisticaDec = pc.RiferimentoDec
                    Case modStrategie.STRTG_tipoOperatoreConfronto.MaggioreUguale : Return valoreStatisticaDec >= pc.RiferimentoDec
                    Case modStrategie.STRTG_tipoOperatoreConfronto.Maggiore : Return valoreStatisticaDec > pc.RiferimentoDec
                    Case modStrategie.STRTG_tipoOperatoreConfronto.Diverso : Return valoreStatisticaDec <> pc.RiferimentoDec
                End Select
            Else
                ' Example: Totale corners 5, Maggiore and RiferimentoInt 4 give 5 > 4 = True.
                Select Case pc.operatore
                    Case modStrategie.STRTG_tipoOperatoreConfronto.Minore : Return valoreStatistica < pc.RiferimentoInt
                    Case modStrategie.STRTG_tipoOperatoreConfronto.MinoreUguale : Return valoreStatistica <= pc.RiferimentoInt
                    Case modStrategie.STRTG_tipoOperatoreConfronto.Uguale : Return valoreStatistica = pc.RiferimentoInt
                    Case modStrategie.STRTG_tipoOperatoreConfronto.MaggioreUguale : Return valoreStatistica >= pc.RiferimentoInt
                    Case modStrategie.STRTG_tipoOperatoreConfronto.Maggiore : Return valoreStatistica > pc.RiferimentoInt
                    Case modStrategie.STRTG_tipoOperatoreConfronto.Diverso : Return valoreStatistica <> pc.RiferimentoInt
                End Select
            End If

            ' Reached only when pc.operatore matches none of the six comparison operators.
            Return False
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
            stopparegola = True
            sintesi = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Compares the home goals with the away goals shifted by a signed margin, using pc.operatore.
    ''' It reads either the GoalF1T_ pair or the GoalAtt_ pair, depending on pc.tuttoilmercato. The
    ''' margin is RiferimentoInt and is negated when RiferimentoLng equals 1.
    ''' </summary>
    Private Function Condizione_CalcioRelazGoals(ByRef co As modStrategie.clCondizione, ByRef stopparegola As Boolean, ByRef sintesi As String, nomeregola As String) As Boolean
        Dim risbt As cls_BTRis
        Try
            Dim pc As modStrategie.clPC_RiferimentoValore
            pc = co.ParametriCond

            Dim vantaggioinput As Int32 = pc.RiferimentoInt
            ' Example: RiferimentoInt 1 with RiferimentoLng 1 gives a margin of -1, so a 2-1 score
            ' tested with Maggiore checks 2 > 1 + (-1) = 0, which is True.
            If pc.RiferimentoLng = 1 Then vantaggioinput = 0 - vantaggioinput
            risbt = getRisBTEvento(m_mercato.idEvento)
            ' Same missing-results rule as the team statistics condition: the result is always
            ' False, and the rule stops only when RISArrestaSeND is set.
            If Not (BTRIS_RisultatiBTDisponibili Or BTRIS_RisultatiBFDisponibili) Or risbt Is Nothing Then
                If co.RISArrestaSeND Then
                    addLogStrategia(My.Resources.RisorseBT.MSGERR_RisultatiNonDisponibili.Replace("%1", co.nome), nomeregola)
                    stopparegola = True
                End If
                Return False
            End If
            ' When tuttoilmercato is set, the GoalF1T_ pair is used instead of the GoalAtt_ pair.
            If pc.tuttoilmercato Then
                ' If either GoalF1T_ value is -1, the condition fails without stopping the rule
                ' and without writing a summary.
                If risbt.GoalF1T_H > -1 And risbt.GoalF1T_A > -1 Then
                    'verifico in base al tipo di operatore scelto la condiz.
                    sintesi = My.Resources.RisorseBT.Fine_Primo_Tempo & "  " & My.Resources.RisorseBT.STRTG_GOAL_HOME & ": " & risbt.GoalF1T_H.ToString & " " & GetEnumDescription(pc.operatore) & My.Resources.RisorseBT.STRTG_GOAL_AWAY & " " & risbt.GoalF1T_A.ToString & IIf(pc.RiferimentoLng = RisultatoPuntata.Casa, " + ", " - ").ToString & pc.RiferimentoInt.ToString
                    Select Case pc.operatore
                        ' The margin is always added to the away side. Example: GoalF1T_H 0,
                        ' GoalF1T_A 1, margin 0 and Minore give 0 < 1 = True.
                        Case modStrategie.STRTG_tipoOperatoreConfronto.Minore : Return risbt.GoalF1T_H < risbt.GoalF1T_A + vantaggioinput
                        Case modStrategie.STRTG_tipoOperatoreConfronto.MinoreUguale : Return risbt.GoalF1T_H <= risbt.GoalF1T_A + vantaggioinput
                        Case modStrategie.STRTG_tipoOperatoreConfronto.Uguale : Return risbt.GoalF1T_H = risbt.GoalF1T_A + vantaggioinput
                        Case modStrategie.STRTG_tipoOperatoreConfronto.MaggioreUguale : Return risbt.GoalF1T_H >= risbt.GoalF1T_A + vantaggioinput
                        Case modStrategie.STRTG_tipoOperatoreConfronto.Maggiore : Return risbt.GoalF1T_H > risbt.GoalF1T_A + vantaggioinput
                        Case modStrategie.STRTG_tipoOperatoreConfronto.Diverso : Return risbt.GoalF1T_H <> risbt.GoalF1T_A + vantaggioinput
                    End Select
                Else
                    Return False
                End If
            Else
                ' If either GoalAtt_ value is -1, the condition fails quietly, as in the GoalF1T_
                ' branch.
                If risbt.GoalAtt_H > -1 And risbt.GoalAtt_A > -1 Then
                    'verifico in base al tipo di operatore scelto la condiz.
                    sintesi = My.Resources.RisorseBT.STRTG_GOAL_HOME & ": " & risbt.GoalAtt_H.ToString & " " & GetEnumDescription(pc.operatore) & My.Resources.RisorseBT.STRTG_GOAL_AWAY & " " & risbt.GoalAtt_A.ToString & IIf(pc.RiferimentoLng = RisultatoPuntata.Casa, " + ", " - ").ToString & pc.RiferimentoInt.ToString
                    Select Case pc.operatore
                        ' Example: GoalAtt_H 3, GoalAtt_A 1, margin 2 and Uguale give 3 = 1 + 2,
                        ' which is True.
                        Case modStrategie.STRTG_tipoOperatoreConfronto.Minore : Return risbt.GoalAtt_H < risbt.GoalAtt_A + vantaggioinput
                        Case modStrategie.STRTG_tipoOperatoreConfronto.MinoreUguale : Return risbt.GoalAtt_H <= risbt.GoalAtt_A + vantaggioinput
                        Case modStrategie.STRTG_tipoOperatoreConfronto.Uguale : Return risbt.GoalAtt_H = risbt.GoalAtt_A + vantaggioinput
                        Case modStrategie.STRTG_tipoOperatoreConfronto.MaggioreUguale : Return risbt.GoalAtt_H >= risbt.GoalAtt_A + vantaggioinput
                        Case modStrategie.STRTG_tipoOperatoreConfronto.Maggiore : Return risbt.GoalAtt_H > risbt.GoalAtt_A + vantaggioinput
                        Case modStrategie.STRTG_tipoOperatoreConfronto.Diverso : Return risbt.GoalAtt_H <> risbt.GoalAtt_A + vantaggioinput
                    End Select
                Else
                    Return False
                End If
            End If
            ' Reached only when pc.operatore is none of the six handled operators.
            Return False
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
            stopparegola = True
            sintesi = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Compares a home tennis score with the away score plus a signed margin: pc.idrif 0 compares
    ''' sets, 1 compares games and 2 compares points in the current game. The margin is
    ''' RiferimentoInt, negated when RiferimentoLng equals 1, as in the football goals condition.
    ''' </summary>
    Private Function Condizione_TennisPTRel(ByRef co As modStrategie.clCondizione, ByRef stopparegola As Boolean, ByRef sintesi As String, nomeregola As String) As Boolean
        ' Both values start at 0, so an idrif outside 0 to 2 compares 0 with 0 and leaves the
        ' summary unchanged.
        Dim valoreOspiteConMargine As Integer
        Dim valoreCasa As Int32

        Try
            Dim pc As modStrategie.clPC_RiferimentoValore
            pc = co.ParametriCond
            Dim vantaggioinput As Int32 = pc.RiferimentoInt
            If pc.RiferimentoLng = 1 Then vantaggioinput = 0 - vantaggioinput
            ' Tennis results come from a separate lookup by event id, and the global availability
            ' flags used by the football conditions are not checked here.
            Dim risbt As BFTennisResult = modBFTennisScores.getTBResultsByEventID(m_mercato.idEvento)
            ' Only a missing results object counts as unavailable. RISArrestaSeND again decides
            ' whether the rule is stopped.
            If risbt Is Nothing Then
                If co.RISArrestaSeND Then
                    addLogStrategia(My.Resources.RisorseBT.MSGERR_RisultatiNonDisponibili.Replace("%1", co.nome), nomeregola)
                    stopparegola = True
                End If
                Return False
            End If
            Select Case pc.idrif
                Case 0
                    ' Sets and games are converted with BTCint before the margin is added to the
                    ' away side.
                    valoreOspiteConMargine = BTCint(risbt.score.away.sets) + vantaggioinput
                    valoreCasa = BTCint(risbt.score.home.sets)
                    sintesi = "Sets: " & risbt.score.home.sets.ToString & " " & GetEnumDescription(pc.operatore) & " " & risbt.score.away.sets.ToString & IIf(pc.RiferimentoLng = RisultatoPuntata.Casa, " + ", " - ").ToString & pc.RiferimentoInt.ToString
                Case 1
                    valoreOspiteConMargine = BTCint(risbt.score.away.games) + vantaggioinput
                    valoreCasa = BTCint(risbt.score.home.games)
                    sintesi = "Games: " & risbt.score.home.games.ToString & " " & GetEnumDescription(pc.operatore) & " " & risbt.score.away.games.ToString & IIf(pc.RiferimentoLng = RisultatoPuntata.Casa, " + ", " - ").ToString & pc.RiferimentoInt.ToString
                Case 2
                    ' Maps the point labels "0", "15", "30", "40" and "A" to 0 to 4, so that they
                    ' compare in order. Example: away "40" is 3 and home "A" is 4, so with margin
                    ' 0 Maggiore gives 4 > 3 = True.
                    Select Case risbt.score.away.score
                        Case "0" : valoreOspiteConMargine = 0 + vantaggioinput
                        Case "15" : valoreOspiteConMargine = 1 + vantaggioinput
                        Case "30" : valoreOspiteConMargine = 2 + vantaggioinput
                        Case "40" : valoreOspiteConMargine = 3 + vantaggioinput
                        Case "A" : valoreOspiteConMargine = 4 + vantaggioinput
                        Case Else
                            ' Any other numeric text is taken as its number. Non-numeric text
                            ' leaves the away value at 0, with no margin added.
                            If IsNumeric(risbt.score.away.score) Then valoreOspiteConMargine = BTCint(risbt.score.away.score) + vantaggioinput
                    End Select
                    Select Case risbt.score.home.score
                        Case "0" : valoreCasa = 0
                        Case "15" : valoreCasa = 1
                        Case "30" : valoreCasa = 2
                        Case "40" : valoreCasa = 3
                        Case "A" : valoreCasa = 4
                        Case Else
                            ' Non-numeric home text other than the known labels leaves valoreCasa
                            ' at 0.
                            If IsNumeric(risbt.score.home.score) Then valoreCasa = BTCint(risbt.score.home.score)
                    End Select

                    ' The summary shows the raw point labels rather than the mapped numbers,
                    ' followed by the margin with its printed sign.
                    sintesi = My.Resources.RisorseBT.Tennis_Punti & ": " & risbt.score.home.score & " " & GetEnumDescription(pc.operatore) & " " & risbt.score.away.score & IIf(pc.RiferimentoLng = RisultatoPuntata.Casa, " + ", " - ").ToString & pc.RiferimentoInt.ToString
            End Select

            ' The single comparison below serves all three idrif cases, because each one has
            ' already filled valoreCasa and valoreOspiteConMargine.
            Select Case pc.operatore
                Case modStrategie.STRTG_tipoOperatoreConfronto.Minore : Return valoreCasa < valoreOspiteConMargine
                Case modStrategie.STRTG_tipoOperatoreConfronto.MinoreUguale : Return valoreCasa <= valoreOspiteConMargine
                Case modStrategie.STRTG_tipoOperatoreConfronto.Uguale : Return valoreCasa = valoreOspiteConMargine
                Case modStrategie.STRTG_tipoOperatoreConfronto.MaggioreUguale : Return valoreCasa >= valoreOspiteConMargine
                Case modStrategie.STRTG_tipoOperatoreConfronto.Maggiore : Return valoreCasa > valoreOspiteConMargine
                Case modStrategie.STRTG_tipoOperatoreConfronto.Diverso : Return valoreCasa <> valoreOspiteConMargine
                ' An unknown operator returns False explicitly, so every path through the Try
                ' block returns a value.
                Case Else : Return False
            End Select
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
            ' Exceptions, such as an unexpected type of ParametriCond or a missing score
            ' sub-object, stop the rule and put the exception message into the summary.
            stopparegola = True
            sintesi = ex.Message
            Return False
        End Try
    End Function
#End Region

End Class
