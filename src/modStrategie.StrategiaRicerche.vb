Public Module modStrategie

#Region "CORE"
    Partial Class clStrategia
        Implements System.ICloneable

#Region "GESTIONE STRATEGIA"
        Public Sub AddIDSelToDic(ByVal nome As String, ByVal idselB1 As Integer)
            If ESEC_dicSelIDS.ContainsKey(nome) Then                                                                                           'ESEC_dicSelIDS contiene già il nome passato?
                Dim listselid As List(Of Integer) = ESEC_dicSelIDS.Item(nome)                                                               'esiste già una lista associata a quel nome??
                If listselid Is Nothing Then
                    Dim listnew As New List(Of Integer)                                                                                     'aggiunta nuova lista vuota per quel nome
                    listnew.Add(idselB1)
                    ESEC_dicSelIDS.Item(nome) = listnew
                Else
                    If listselid.Contains(idselB1) = False Then                                                                             'lista già esistente per quel nome, aggiunta dell'idsel?
                        listselid.Add(idselB1)
                    End If
                End If
            Else                                                                                                                            'ESEC_dicSelIDS non contiene ancora il nome passato-> aggiunta nome (e lista nuova non vuota)
                Dim listnew As New List(Of Integer)
                listnew.Add(idselB1)
                ESEC_dicSelIDS.Add(nome, listnew)
            End If
        End Sub
        Public Function getRegolaById(ByVal idregola As String) As clRegola
            Return regole.Find(Function(x) x.id = idregola)
        End Function
        ''' <param name="chiedipw">Indica se la routine può richiedere la pw nel caso di stato non definibile</param>
        Public Function PWprotected(ByVal chiedipw As Boolean) As STRTG_protectionStatus

            Try
                If kpw Is Nothing Then
                    Return STRTG_protectionStatus.Free
                Else
                    If kpw = "" Then
                        Return STRTG_protectionStatus.Free
                    Else
                        If AESD(kCurOw, k) = vendorClientid And (kTargetUserID = "" OrElse AESD(kTargetUserID, k) = vendorClientid) Then
                            If AESD(kOriOw, k) = vendorClientid Then
                                Return STRTG_protectionStatus.MyUnlocked
                            Else
                                Return STRTG_protectionStatus.Unlocked
                            End If
                        Else
                            If chiedipw Then
                                Dim frm As New frmPW
                                frm.ShowDialog()
                                If frm.DialogResult = DialogResult.OK Then
                                    If frm.TextBox1.Text.Length > 0 Then
                                        'deve corrispondere al source che la sblocca
                                        If AESD(kpw, k) = frm.TextBox1.Text Then
                                            'la sblocca
                                            If kTargetUserID = "" Then                                                                  'sblocca tutti
                                                kCurOw = AESE(vendorClientid, k)
                                                SalvaStrategiaSuFile(FileName, Me)                                                      'uso filename che è univoco su ogni macchina
                                                frm.Close()
                                                frm.Dispose()
                                                Return STRTG_protectionStatus.Unlocked
                                            Else                                                                                        'sblocca solo gli indicati
                                                If AESD(kTargetUserID, k) = vendorClientid Or AESD(kOriOw, k) = vendorClientid Then
                                                    kCurOw = AESE(vendorClientid, k)
                                                    SalvaStrategiaSuFile(FileName, Me)                                                  'uso filename che è univoco su ogni macchina
                                                    frm.Close()
                                                    frm.Dispose()
                                                    Return STRTG_protectionStatus.Unlocked
                                                Else
                                                    frm.Close()
                                                    frm.Dispose()
                                                    Return STRTG_protectionStatus.Locked
                                                End If
                                            End If
                                        Else
                                            frm.Close()
                                            frm.Dispose()
                                            Return STRTG_protectionStatus.Locked
                                        End If
                                    Else
                                        frm.Close()
                                        frm.Dispose()
                                        Return STRTG_protectionStatus.Locked
                                    End If
                                Else
                                    frm.Close()
                                    frm.Dispose()
                                    Return STRTG_protectionStatus.Locked
                                End If
                            Else
                                Return STRTG_protectionStatus.Locked
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
                Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
                Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
                Return STRTG_protectionStatus.Locked
            End Try
        End Function
#End Region


#Region "RICERCHE"

        Public Function getAzioneById(ByVal idAzione As String) As clAzione
            'ricerca nella danza delle regole/azioni
            Try
                For Each regola In regole
                    For Each azione In regola.azioni                                                    'cerca nelle azioni
                        If azione.id = idAzione Then                                                               'azione trovata-> ritorna l'oggetto
                            Return azione
                        End If
                    Next
                    For Each azione In regola.azioniCondFalse                                           'cerca nelle azioniCondFalse
                        If azione.id = idAzione Then                                                               'azione trovata-> ritorna l'oggetto
                            Return azione
                        End If
                    Next
                Next
                Return Nothing    'non trovato-> ritorna nothing
            Catch ex As Exception
                Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
                Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
                Return Nothing
            End Try
        End Function
        Public Function getCondizioneById(ByVal idcondizione As String) As clCondizione
            'ricerca nella danza delle regole/condizioni

            Try
                For Each regola In regole
                    Dim rs As clCondizione = RicercaRicorsivaCondInNodoCond(idcondizione, regola.nodoCondizioniRegola)
                    If rs Is Nothing = False Then
                        Return rs
                    End If
                Next
                Return Nothing    'non trovato-> ritorna nothing
            Catch ex As Exception
                Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
                Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
                Return Nothing
            End Try
        End Function
        Private Function RicercaRicorsivaCondInNodoCond(ByVal idcond As String, ByRef nodo As clNodoCondizioni) As clCondizione
            Try
                'ricerca in nodo
                Dim temp As clCondizione = nodo.condizioni.Find(Function(x) x.id = idcond)
                If temp Is Nothing = False Then Return temp

                'ricerca nei nodi interni
                For Each cc As clNodoCondizioni In nodo.nodi
                    Dim temp2 As clCondizione = RicercaRicorsivaCondInNodoCond(idcond, cc)
                    If temp2 Is Nothing = False Then Return temp2
                Next
                'non trovato
                Return Nothing
            Catch ex As Exception
                Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
                Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
                Return Nothing
            End Try
        End Function

#End Region

#Region "ACCESSO ALLE LISTE"
        Public Function ContaValoriPredefiniti(ByVal tipo As STRTG_tipoValorePredef) As Integer
            Try
                Dim contatore = 0
                If Me.ValoriPredefiniti Is Nothing = False Then
                    For Each vp As clValorePredefinito In Me.ValoriPredefiniti
                        If vp.tipo = tipo Then
                            contatore += 1
                        End If
                    Next
                End If
                Return contatore
            Catch ex As Exception
                Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
                Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
                Return 0
            End Try
        End Function
        ''' <summary>
        '''     Dato l'indice del valore predefinito B1 (es 1,2,3..) dei valori predefiniti ne ritorna l'ID
        '''     o 0 se il valore predefinito non esiste
        '''     N.B. DIFFICILMENTE VIENE USATO IL ID. DATO CHE PER L'UTENTE IL VALORE PREDEFINITO HA UN INDICE (analogamente al runner)
        '''          SONO QUESTO INDICE E IL VALORE PREDEFINITO CHE LO UTILIZZA GLI UNICI PARAMETRI IN JUNIOR. TUTTAVIA SUL VALORE PREDEFINITO E' AGGANCIATO UN ID INTERNO.
        '''          PER CUI L'UTILIZZATORE PREDILIGE SEMPRE IL VP.
        ''' </summary>
        Public Function getVPIDFromIndexB1(ByVal indiceB1 As Integer, ByVal tipo As STRTG_tipoValorePredef) As Long
            Try
                Dim indice = 0
                For Each vp As clValorePredefinito In Me.ValoriPredefiniti.FindAll(Function(x) x.tipo = tipo) 'tutti i valori predefiniti di un determinato tipo
                    indice += 1
                    If indice = indiceB1 Then
                        Return vp.id
                    End If
                Next
                Return 0
            Catch ex As Exception
                Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
                Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
                Return 0
            End Try
        End Function
        ''' <summary>
        ''' Torna l'indice B1 (es 1,2,3..) del parametro passato o 0 se il parametro non esiste
        ''' </summary>
        Public Function getIndexB1VPFromID(ByVal idVP As Long, ByVal tipo As STRTG_tipoValorePredef) As Integer
            Try
                Dim indice = 0
                For Each vp As clValorePredefinito In Me.ValoriPredefiniti.FindAll(Function(x) x.tipo = tipo) 'tutti i valori predefiniti di un determinato tipo
                    indice += 1
                    If vp.id = idVP Then
                        Return indice
                    End If
                Next
                Return 0
            Catch ex As Exception
                Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
                Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
                Return 0
            End Try
        End Function
        Public Function getRegolaDaNodoCondizioni(ByVal idnodocond As Long) As clRegola
            For Each regola As clRegola In Me.regole
                If ITERA_CeNodoCondInNodoCond(regola.nodoCondizioniRegola, idnodocond) Then
                    Return regola
                End If
            Next
            Return Nothing
        End Function
        Private Function ITERA_CeNodoCondInNodoCond(ByVal nodo As clNodoCondizioni, ByVal idnodocond As Long) As Boolean
            Try
                If nodo.id = idnodocond Then
                    Return True
                End If
                For Each cc As clNodoCondizioni In nodo.nodi
                    If cc.id = idnodocond Then
                        Return True
                    End If
                Next
                For Each cc As clNodoCondizioni In nodo.nodi
                    If ITERA_CeNodoCondInNodoCond(cc, idnodocond) Then
                        Return True
                    End If
                Next
                Return False
            Catch ex As Exception
                Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
                Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
                Return False
            End Try
        End Function
        Public Function StrategiaRichiedePLChiuse() As Boolean
            'ABBIAMO IL PROBLEMA CONDIZIONI PL X EVENTO:
            '1
            ' - flussi di strategia con [pl su evento]-< abilitazione [pl gioc. chiuse] in flusso simulazione (per campo pl evento)
            ' - flussi di strategia senza [pl su evento]-< abilitazione [pl gioc. chiuse] in flusso simulazione (pl mercato)
            '
            '2
            '   flussi di strategia 
            '       A) CON CONDIZIONI [pl su evento]-< FORZATURA [pl gioc. chiuse] in flusso simulazione (per campo pl evento (anche se non è stato richiesto)
            '
            '       B) SENZA CONDIZIONI PL EVENTO, MA PL EVENTO ACCANTO SE CHIUSURA
            '           +SENZA CONDIZIONI [pl su evento]-< NO [pl gioc. chiuse] in flusso simulazione (pl mercato)
            '           +CON ALMENO UNA CONDIZIONE [pl su evento]-< FORZATURA [pl gioc. chiuse] in flusso simulazione

            '  IN SINTESI:
            '   abilita_pl gioc_chiuse BIND NO pl evento
            '   pl effettivo = se pl gioc. chiuse -> pl totle evento, altrimenti PL mercato

            'ALG.
            'RICERCA SE C'E'FLUSSO DI STRATEGIA CON [pl su evento]


            Try
                For Each regola In Me.regole
                    Dim listaCond = regola.GetListaCondizioniRegola
                    For Each cond In listaCond
                        Select Case cond.tipo
                            Case STRTG_tipoCondizione.PL_Conto
                                Return True
                        End Select
                    Next
                Next
                Return False
            Catch ex As Exception
                Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
                Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
                Return False
            End Try


        End Function
#End Region

    End Class


#End Region

End Module
