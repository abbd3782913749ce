' Decides whether a strategy rule can run on the current market by checking that every manually
' chosen selection it refers to has been assigned in m_strategiaMercato. The one function walks
' three lists in order: the rule's active conditions, then its active actions, then its active
' actions for the false branch. For each item it casts the parameters to the class that matches
' the item's type. Any reference set to SceltaManuale whose slot in indexSelezioniManualiL holds
' zero ends the scan with False, and any error is logged and also gives False.
Imports System.Reflection
Imports System.Security.Cryptography
Imports Betfair.ESAClient.Protocol
Imports MimeKit

Partial Public Class clsEsecutoreStrat

    ''' <summary>
    ''' restituisce VERO se tutte le selezioni manuali usate dalla regola sono definite nella strategia del mercato
    ''' </summary>
    Public Function SonoDefiniteSelManualiRegola(ByRef regola As modStrategie.clRegola) As Boolean
        '12/11/2022
        Try
            ' Only conditions flagged attiva are checked, so a disabled condition that points at
            ' an unassigned manual selection does not block the rule. An empty list passes
            ' straight on to the action checks.
            For Each cond As modStrategie.clCondizione In regola.GetListaCondizioniRegola.FindAll(Function(c) c.attiva)
                ' Each group of condition types keeps its selection choice in a different
                ' parameter class, so ParametriCond is cast per case. Condition types with no Case
                ' here are skipped and can never make the method return False.
                Select Case cond.tipo
                    ' These nine condition types share clPC_RiferimentoValore as their parameter
                    ' class, with one selection choice each.
                    Case modStrategie.STRTG_tipoCondizione.QuotaPrimoLivBook,
                         modStrategie.STRTG_tipoCondizione.SpreadPuntaBancaSelezione,
                         modStrategie.STRTG_tipoCondizione.ErisultatoImpossibile,
                         modStrategie.STRTG_tipoCondizione.ProfittoPerdita,
                         modStrategie.STRTG_tipoCondizione.CashoutDisponibile,
                         modStrategie.STRTG_tipoCondizione.PosizioneMieScommesse,
                         modStrategie.STRTG_tipoCondizione.PosizioneTradingSelezione, modStrategie.STRTG_tipoCondizione.ValoreScambiatoSelezione, modStrategie.STRTG_tipoCondizione.VolumePercentuale
                        Dim parametri As modStrategie.clPC_RiferimentoValore
                        parametri = cond.ParametriCond
                        ' The stored manual selection number is shifted by one before the lookup.
                        ' With SelezioneManuale = 2 the code reads indexSelezioniManualiL(3), and
                        ' a zero there means the slot was never filled, so the rule is rejected.
                        ' AndAlso keeps the lookup from running when the choice is not manual.
                        If parametri.sceltaSelezione = modStrategie.STRTG_tipoSelezione.SceltaManuale AndAlso m_strategiaMercato.indexSelezioniManualiL(parametri.SelezioneManuale + 1) = 0 Then
                            Return False 'selezione NON DEFINITA
                        End If
                    ' Liquidity and traded-volume conditions keep the same two fields in
                    ' clPC_VolumeLiquidita and get the same +1 lookup.
                    Case modStrategie.STRTG_tipoCondizione.LiquiditaDisponibile, modStrategie.STRTG_tipoCondizione.VolumeScambiato
                        Dim parametri As modStrategie.clPC_VolumeLiquidita
                        parametri = cond.ParametriCond
                        If parametri.sceltaSelezione = modStrategie.STRTG_tipoSelezione.SceltaManuale AndAlso m_strategiaMercato.indexSelezioniManualiL(parametri.SelezioneManuale + 1) = 0 Then
                            Return False 'selezione NON DEFINITA
                        End If
                    ' Bet-count conditions read their selection from clPC_ContaScommesse. The test
                    ' itself is unchanged.
                    Case modStrategie.STRTG_tipoCondizione.ContaScommesse
                        Dim parametri As modStrategie.clPC_ContaScommesse
                        parametri = cond.ParametriCond
                        If parametri.sceltaSelezione = modStrategie.STRTG_tipoSelezione.SceltaManuale AndAlso m_strategiaMercato.indexSelezioniManualiL(parametri.SelezioneManuale + 1) = 0 Then
                            Return False 'selezione NON DEFINITA
                        End If
                    ' StatoSelezione keeps its selection fields one level down, inside
                    ' ParametriSel, so the check goes through that nested object.
                    Case modStrategie.STRTG_tipoCondizione.StatoSelezione
                        Dim parametri As modStrategie.clPC_StatoSelezione
                        parametri = cond.ParametriCond
                        If parametri.ParametriSel.sceltaSelezione = modStrategie.STRTG_tipoSelezione.SceltaManuale AndAlso m_strategiaMercato.indexSelezioniManualiL(parametri.ParametriSel.SelezioneManuale + 1) = 0 Then
                            Return False 'selezione NON DEFINITA
                        End If
                    ' Comparison conditions refer to two selections, and both are tested on their
                    ' own. Either one being manual and unassigned is enough to return False. For
                    ' example, if sceltaSelezione1 is not manual but sceltaSelezione2 is manual
                    ' with SelezioneManuale2 = 0 and entry 1 is zero, the second test fails.
                    Case modStrategie.STRTG_tipoCondizione.ConfrontaQuoteSelezioni, modStrategie.STRTG_tipoCondizione.ConfrontaVolumeSelezioni
                        Dim parametri As modStrategie.clPC_ConfrontaSelezioni
                        parametri = cond.ParametriCond
                        If parametri.sceltaSelezione1 = modStrategie.STRTG_tipoSelezione.SceltaManuale AndAlso m_strategiaMercato.indexSelezioniManualiL(parametri.SelezioneManuale1 + 1) = 0 Then
                            Return False 'selezione NON DEFINITA
                        End If
                        If parametri.sceltaSelezione2 = modStrategie.STRTG_tipoSelezione.SceltaManuale AndAlso m_strategiaMercato.indexSelezioniManualiL(parametri.SelezioneManuale2 + 1) = 0 Then
                            Return False 'selezione NON DEFINITA
                        End If
                    ' Same two-selection test as above, applied to the historical odds comparison
                    ' parameter class.
                    Case modStrategie.STRTG_tipoCondizione.ConfrontoQuoteStorico
                        Dim parametri As modStrategie.clPC_ConfrontoQuoteStorico
                        parametri = cond.ParametriCond
                        If parametri.sceltaSelezione1 = modStrategie.STRTG_tipoSelezione.SceltaManuale AndAlso m_strategiaMercato.indexSelezioniManualiL(parametri.SelezioneManuale1 + 1) = 0 Then
                            Return False 'selezione NON DEFINITA
                        End If
                        If parametri.sceltaSelezione2 = modStrategie.STRTG_tipoSelezione.SceltaManuale AndAlso m_strategiaMercato.indexSelezioniManualiL(parametri.SelezioneManuale2 + 1) = 0 Then
                            Return False 'selezione NON DEFINITA
                        End If
                    ' The time-since-last-match condition has a single selection choice in
                    ' clPC_DeltaTScommesse.
                    Case modStrategie.STRTG_tipoCondizione.TempoUltimoAbbin
                        Dim parametri As modStrategie.clPC_DeltaTScommesse
                        parametri = cond.ParametriCond
                        If parametri.sceltaSelezione = modStrategie.STRTG_tipoSelezione.SceltaManuale AndAlso m_strategiaMercato.indexSelezioniManualiL(parametri.SelezioneManuale + 1) = 0 Then
                            Return False 'selezione NON DEFINITA
                        End If
                    ' Stored-value conditions use clPC_StoredVaue, spelled as it stands, with the
                    ' same single-selection test.
                    Case modStrategie.STRTG_tipoCondizione.ValoreMemorizzato
                        Dim parametri As modStrategie.clPC_StoredVaue
                        parametri = cond.ParametriCond
                        If parametri.sceltaSelezione = modStrategie.STRTG_tipoSelezione.SceltaManuale AndAlso m_strategiaMercato.indexSelezioniManualiL(parametri.SelezioneManuale + 1) = 0 Then
                            Return False 'selezione NON DEFINITA
                        End If
                End Select
            Next
            ' --- controlla le azioni
            For Each az As modStrategie.clAzione In regola.azioni.FindAll(Function(a) a.attiva)
                ' Actions follow the same rule as conditions, and again only those flagged attiva
                ' are checked. Action types with no Case below are not checked.
                Select Case az.tipo
                    ' Placing a bet and placing a conditional bet each have their own parameter
                    ' class, but both hold the same sceltaSelezione and SelezioneManuale pair.
                    Case modStrategie.STRTG_tipoAzione.PiazzaScommessa
                        Dim parametri As modStrategie.clPA_PiazzaScommessa
                        parametri = az.ParametriAz
                        If parametri.sceltaSelezione = modStrategie.STRTG_tipoSelezione.SceltaManuale AndAlso m_strategiaMercato.indexSelezioniManualiL(parametri.SelezioneManuale + 1) = 0 Then
                            Return False 'selezione NON DEFINITA
                        End If
                    Case modStrategie.STRTG_tipoAzione.PiazzaScCondizionata
                        Dim parametri As modStrategie.clPA_PiazzaScCondizionata
                        parametri = az.ParametriAz
                        If parametri.sceltaSelezione = modStrategie.STRTG_tipoSelezione.SceltaManuale AndAlso m_strategiaMercato.indexSelezioniManualiL(parametri.SelezioneManuale + 1) = 0 Then
                            Return False 'selezione NON DEFINITA
                        End If
                    Case modStrategie.STRTG_tipoAzione.CancellaScommessa
                        Dim parametri As modStrategie.clPA_CancellaScommessa
                        parametri = az.ParametriAz
                        If parametri.sceltaSelezione = modStrategie.STRTG_tipoSelezione.SceltaManuale AndAlso m_strategiaMercato.indexSelezioniManualiL(parametri.SelezioneManuale + 1) = 0 Then
                            Return False 'selezione NON DEFINITA
                        End If
                    ' VoidSelezione and Cashout both read their parameters as clPA_Cashout, so
                    ' both are judged on its sceltaSelezione and SelezioneManuale.
                    Case modStrategie.STRTG_tipoAzione.VoidSelezione, modStrategie.STRTG_tipoAzione.Cashout
                        Dim parametri As modStrategie.clPA_Cashout
                        parametri = az.ParametriAz
                        If parametri.sceltaSelezione = modStrategie.STRTG_tipoSelezione.SceltaManuale AndAlso m_strategiaMercato.indexSelezioniManualiL(parametri.SelezioneManuale + 1) = 0 Then
                            Return False 'selezione NON DEFINITA
                        End If
                    ' The store-value action checks the selection it would read from, through
                    ' clPA_StoredValues.
                    Case modStrategie.STRTG_tipoAzione.MemorizzaValore
                        Dim parametri As modStrategie.clPA_StoredValues
                        parametri = az.ParametriAz
                        If parametri.sceltaSelezione = modStrategie.STRTG_tipoSelezione.SceltaManuale AndAlso m_strategiaMercato.indexSelezioniManualiL(parametri.SelezioneManuale + 1) = 0 Then
                            Return False 'selezione NON DEFINITA
                        End If
                End Select
            Next
            ' The actions run when the rule's conditions are false are checked as well, with the
            ' same cases as the block above. A rule whose true-branch actions are all defined can
            ' still be rejected here.
            For Each az As modStrategie.clAzione In regola.azioniCondFalse.FindAll(Function(a) a.attiva)
                Select Case az.tipo
                    Case modStrategie.STRTG_tipoAzione.PiazzaScommessa
                        Dim parametri As modStrategie.clPA_PiazzaScommessa
                        parametri = az.ParametriAz
                        If parametri.sceltaSelezione = modStrategie.STRTG_tipoSelezione.SceltaManuale AndAlso m_strategiaMercato.indexSelezioniManualiL(parametri.SelezioneManuale + 1) = 0 Then
                            Return False 'selezione NON DEFINITA
                        End If
                    Case modStrategie.STRTG_tipoAzione.PiazzaScCondizionata
                        Dim parametri As modStrategie.clPA_PiazzaScCondizionata
                        parametri = az.ParametriAz
                        If parametri.sceltaSelezione = modStrategie.STRTG_tipoSelezione.SceltaManuale AndAlso m_strategiaMercato.indexSelezioniManualiL(parametri.SelezioneManuale + 1) = 0 Then
                            Return False 'selezione NON DEFINITA
                        End If
                    Case modStrategie.STRTG_tipoAzione.CancellaScommessa
                        Dim parametri As modStrategie.clPA_CancellaScommessa
                        parametri = az.ParametriAz
                        If parametri.sceltaSelezione = modStrategie.STRTG_tipoSelezione.SceltaManuale AndAlso m_strategiaMercato.indexSelezioniManualiL(parametri.SelezioneManuale + 1) = 0 Then
                            Return False 'selezione NON DEFINITA
                        End If
                    Case modStrategie.STRTG_tipoAzione.VoidSelezione, modStrategie.STRTG_tipoAzione.Cashout
                        Dim parametri As modStrategie.clPA_Cashout
                        parametri = az.ParametriAz
                        If parametri.sceltaSelezione = modStrategie.STRTG_tipoSelezione.SceltaManuale AndAlso m_strategiaMercato.indexSelezioniManualiL(parametri.SelezioneManuale + 1) = 0 Then
                            Return False 'selezione NON DEFINITA
                        End If
                    Case modStrategie.STRTG_tipoAzione.MemorizzaValore
                        Dim parametri As modStrategie.clPA_StoredValues
                        parametri = az.ParametriAz
                        If parametri.sceltaSelezione = modStrategie.STRTG_tipoSelezione.SceltaManuale AndAlso m_strategiaMercato.indexSelezioniManualiL(parametri.SelezioneManuale + 1) = 0 Then
                            Return False 'selezione NON DEFINITA
                        End If
                End Select
            Next
            ' This line is reached only after every active condition and action has passed. That
            ' includes a rule with no active items at all.
            Return True
        Catch ex As Exception
            ' A failed cast of ParametriCond or ParametriAz to the expected class, or a lookup
            ' that throws, lands here. The error is logged together with the current method.
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            LogError(ex, metodo)
            ' Errors count as "not defined", so a caller treats a rule that could not be checked
            ' the same way as one with a missing selection.
            Return False
        End Try
    End Function

End Class
