' Models a strategy's rules and the lookups over them. A rule holds one root condition node, an
' action list for the true outcome and one for the false outcome. A condition node holds its own
' conditions plus child nodes, so conditions form a tree of any depth. The clStrategia members
' search that tree across every rule, either by a condition's id or by a node's id, and also build
' a rule-independent random key. Rules, nodes, conditions and actions are cloned by a binary
' serialization round trip followed by fresh ids from staccaID, so every object they can reach,
' including the parameter objects, must stay marked Serializable.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Partial Public Module modStrategie

    Partial Public Class clStrategia
        Implements ICloneable

        ''' <summary>
        ''' Finds the first predefined value in ValoriPredefiniti with the given id and formats it
        ''' as name, " | ", then the decimal value. For example, nome "Stake" with valoredec 2.5
        ''' gives "Stake | 2.5". An empty string comes back both when no id matches and when an
        ''' exception occurs, so callers cannot tell the two apart.
        ''' </summary>
        Public Function getVPNameAndValueFromId(id As Long) As String
            Try
                Dim VP As clValorePredefinito = ValoriPredefiniti.Find(Function(v) v.id = id)
                If VP IsNot Nothing Then
                    ' Decimal.ToString uses the current culture, so the separator may be a comma
                    ' instead of a dot.
                    Return VP.nome & " | " & VP.valoredec.ToString
                Else
                    Return ""
                End If
            Catch ex As Exception
                Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
                Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
                Return ""
            End Try
        End Function

        'ottiene il nodo-condizione per una data idcond
        Public Function getNodoCondByIdCond(idcond As String) As clNodoCondizioni
            Try
                ' Rules are scanned in list order and the first hit is returned, so if a condition
                ' id appeared in two rules the earlier rule wins. The result is Nothing when
                ' nothing matches.
                For Each r As clRegola In regole
                    Dim NodoTrovato As clNodoCondizioni = RicercaRicorsivaNodoConddaIDCond(idcond, r.nodoCondizioniRegola)
                    If NodoTrovato IsNot Nothing Then
                        Return NodoTrovato
                    End If
                Next
                Return Nothing
            Catch ex As Exception
                Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
                Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
                Return Nothing
            End Try
        End Function
        ''' <summary>
        ''' Depth-first search. A node's own conditions are checked before its children, so the node
        ''' returned is the direct parent of the matching condition, which may be the rule's root
        ''' node.
        ''' </summary>
        Private Function RicercaRicorsivaNodoConddaIDCond(idcond As String, ByRef nodo As clNodoCondizioni) As clNodoCondizioni
            Try
                For Each c As clCondizione In nodo.condizioni
                    ' c.id is a Long and idcond is a String, so VB converts the string to a number
                    ' for this comparison. A non-numeric idcond throws, and the catch below turns
                    ' that into Nothing.
                    If c.id = idcond Then
                        Return nodo
                    End If
                Next
                For Each n As clNodoCondizioni In nodo.nodi
                    Dim NodoTrovato As clNodoCondizioni = RicercaRicorsivaNodoConddaIDCond(idcond, n)
                    If NodoTrovato IsNot Nothing Then
                        Return NodoTrovato
                    End If
                Next
                Return Nothing
            Catch ex As Exception
                Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
                Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
                Return Nothing
            End Try
        End Function

        'ottiene il nodo-condizione per un dato id nodocond
        Public Function getNodoCondById(idnodocond As String) As clNodoCondizioni
            Try
                For Each r As clRegola In regole
                    ' The root is compared here because RicercaRicorsivaNodoCondizioni only
                    ' compares the children of the node it is given, never that node itself.
                    If r.nodoCondizioniRegola.id = idnodocond Then
                        Return r.nodoCondizioniRegola
                    End If
                    Dim NodoTrovato As clNodoCondizioni = RicercaRicorsivaNodoCondizioni(idnodocond, r.nodoCondizioniRegola)
                    If NodoTrovato IsNot Nothing Then
                        Return NodoTrovato
                    End If
                Next
                Return Nothing
            Catch ex As Exception
                Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
                Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
                Return Nothing
            End Try
        End Function
        ''' <summary>
        ''' At each level, every direct child is compared first and only then does the search
        ''' descend. A match one level down therefore beats a deeper match under an earlier sibling.
        ''' The passed node itself is never compared; callers must check it themselves, as
        ''' getNodoCondById does.
        ''' </summary>
        Private Function RicercaRicorsivaNodoCondizioni(idnodocond As String, nodo As clNodoCondizioni) As clNodoCondizioni
            Try
                ' List.Find returns the first child with the id, so if ids were duplicated among
                ' siblings only the earliest is reachable.
                Dim trovato As clNodoCondizioni = nodo.nodi.Find(Function(n) n.id = idnodocond)
                If trovato IsNot Nothing Then
                    Return trovato
                End If
                For Each n As clNodoCondizioni In nodo.nodi
                    Dim trovato2 As clNodoCondizioni = RicercaRicorsivaNodoCondizioni(idnodocond, n)
                    If trovato2 IsNot Nothing Then
                        Return trovato2
                    End If
                Next
                Return Nothing
            Catch ex As Exception
                Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
                Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Builds a 15-character key from the 62 letters and digits and stores it in k, replacing
        ''' any previous key.
        ''' </summary>
        Public Sub InitKey()
            Try
                Dim Generator As System.Random = New System.Random()
                Dim chars = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789"

                Dim sb As New System.Text.StringBuilder
                For i As Integer = 1 To 15
                    ' Random.Next excludes its upper bound, so idx always lies between 0 and 61
                    ' and Substring stays in range.
                    Dim idx As Integer = Generator.Next(0, chars.Length)
                    sb.Append(chars.Substring(idx, 1))
                Next
                Me.k = sb.ToString
            Catch ex As Exception
                Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
                Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
            End Try
        End Sub

    End Class

    <Serializable>
    Public Class clValorePredefinito
        ''' <summary>
        ''' The id comes from staccaID when the object is constructed; getVPNameAndValueFromId looks
        ''' values up by it.
        ''' </summary>
        Public id As Long = staccaID()
        Public nome As String
        Public valoredec As Decimal
        Public tipo As STRTG_tipoValorePredef
    End Class

    <Serializable>
    Public Class clRegola
        Implements ICloneable

        Public id As Long = staccaID()
        Public nome As String
        Public attiva As Boolean = True
        Public EDIT_ColoreSfondo As Color = Nothing

        ''' <summary>
        ''' Every new rule starts with an empty, active root node rather than Nothing, so the tree
        ''' searches and counts can walk it without a null check.
        ''' </summary>
        Public nodoCondizioniRegola As New clNodoCondizioni()
        Public azioni As New List(Of clAzione)
        Public azioniCondFalse As New List(Of clAzione)

        'ATTIVAZIONE
        Public inizioimpostato As Boolean
        Public tipoAttivazione As STRTG_tipoTempoRegola
        Public dataorafissaATT As Date
        Public deltatATT As TimeSpan
        Public unitamisuraATT As STRTG_tipoUnitaTempo

        'DISATTIVAZIONE
        Public fineimpostata As Boolean
        Public tipoDisattivazione As STRTG_tipoTempoRegola
        Public dataorafissaDISATT As Date
        Public deltatDISATT As TimeSpan
        Public unitamisuraDISATT As STRTG_tipoUnitaTempo

        'NUMERO ESECUZIONI
        Public NumeroEsecuzioni As Long = 1 ' = -1: esecuzione illimitata; = n: n° di esecuzioni (se solo alcune azioni rimangono eseguibili la regola si disattiva)
        Public NumeroIllimitatoEsecuzioni As Boolean
        Public ESEC_NumeroEsecEffettive As Long = 0 'numero di esecuzioni effettuate (è comprensivo anche delle esecuzioni che NON hanno eseguito tutte le azioni)
        Public ESEC_NumeroEsecEffettiveFalse As Long = 0 'numero di esecuzioni effettuate su ramo condizioni false (ConteggiaRegoleCondFalse deve essere True)
        Public ConteggiaRegoleCondFalse As Boolean
        Public AttesaDopoEsecuzione As Integer = 10 'attesa in minuti prima che la regola sia nuovamente eseguibile (dopo una esecuzione)


        'AREA ESECUZIONE - NON INTERESSATA DA CLONAZIONE!
        Public ESEC_dataoraultimaesec As Date 'data ora della ultima esecuzione
        Public ESEC_Inibita As Boolean 'la regola è stata esclusa dal countdown e dall'esecuzione
        Public ESEC_SospesaFinoA As Date = Nothing


        Public descrizione As String

        ''' <summary>
        ''' Produces an independent deep copy: the whole object graph, including the ParametriCond
        ''' and ParametriAz objects, is written to memory and read back. There is no catch here, so
        ''' a non-serializable member makes Serialize throw to the caller.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Dim mstream As New MemoryStream()
            Dim mbformatter As New BinaryFormatter()
            mbformatter.Serialize(mstream, Me)
            ' The stream must be rewound after writing, otherwise Deserialize would start reading
            ' at the end and fail.
            mstream.Seek(0, System.IO.SeekOrigin.Begin)
            Dim clonato As clRegola = CType(mbformatter.Deserialize(mstream), clRegola)
            ' The deserialized copy carries the original ids, so the rule, every node, every
            ' condition and every action get new ones. Without this, the searches by id would
            ' return the original's objects or the copy's depending on list order.
            clonato.id = staccaID()
            'preparo il clone sostituendo gli id e gestendo le specificità del caso:
            '---CONDIZIONI---
            clonato.nodoCondizioniRegola.setNuoviIdCondizioni()
            clonato.nodoCondizioniRegola.setNuoviIdNodiCondizioni()
            '---AZIONI---
            For Each az As clAzione In clonato.azioni
                az.id = staccaID()
            Next
            For Each az As clAzione In clonato.azioniCondFalse
                az.id = staccaID()
            Next
            Return clonato
        End Function

        ''' <summary>
        ''' condizionitrue chooses between azioni and azioniCondFalse. When soloattive is False,
        ''' every action counts. For example, three actions with one inactive give 2 when soloattive
        ''' is True and 3 when it is False.
        ''' </summary>
        Public Function ContaAzioni(soloattive As Boolean, condizionitrue As Boolean) As Integer
            Dim nAz As Integer = 0
            If condizionitrue Then
                For Each az As clAzione In azioni
                    If az.attiva Or Not soloattive Then nAz += 1
                Next
            Else
                For Each az As clAzione In azioniCondFalse
                    If az.attiva Or Not soloattive Then nAz += 1
                Next
            End If
            Return nAz
        End Function

        ''' <summary>
        ''' Returns the rule's conditions flattened in tree order: a node's own conditions first,
        ''' then each child subtree in turn. Inactive conditions and conditions inside inactive
        ''' nodes are included. The list holds the rule's own objects, not copies, so changing an
        ''' item changes the rule.
        ''' </summary>
        Public Function GetListaCondizioniRegola() As List(Of clCondizione)
            Dim mialista As New List(Of clCondizione)
            ITERA_ElencaCondizioniRegola(Me.nodoCondizioniRegola, mialista)
            Return mialista
        End Function

        ''' <summary>
        ''' Recursive helper that appends into the caller's list. Recursion depth equals the depth
        ''' of the node tree.
        ''' </summary>
        Private Sub ITERA_ElencaCondizioniRegola(nodo As clNodoCondizioni, ByRef mialista As List(Of clCondizione))
            For Each c As clCondizione In nodo.condizioni
                Dim cond As clCondizione = c
                mialista.Add(cond)
            Next
            For Each figlio As clNodoCondizioni In nodo.nodi
                ITERA_ElencaCondizioniRegola(figlio, mialista)
            Next
        End Sub

    End Class

    <Serializable>
    Public Class clBT_StoredValue
        ''' <summary>
        ''' Unlike the other classes, this id is typed String, so the value from staccaID is
        ''' converted on assignment.
        ''' </summary>
        Public id As String = staccaID()
        Public nome As String
        Public tipo As STRTG_TipoStoredValue
        Public valoreint As Integer
        Public valoredec As Decimal 'si usa anche per tipo Date che viene assegnato come oadate).tostring
        Public valorestr As String
        Public valoreodd As Decimal
        Public valoredatetime As Date
        Public nota As String
        Public dataoramod As Date
        Public modificatoda As String
    End Class

    <Serializable>
    Public Class clNodoCondizioni
        Implements ICloneable

        Public id As Long = staccaID()
        Public attivo As Boolean
        ''' <summary>
        ''' New nodes combine their conditions with AND unless a caller changes legameCondizioni.
        ''' </summary>
        Public legameCondizioni As STRTG_tipoLegameCond = STRTG_tipoLegameCond.legameAND
        Public NumeroCondEsatteMin As Integer
        Public NumeroCondEsatteMax As Integer
        Public condizioni As New List(Of clCondizione)
        Public nodi As New List(Of clNodoCondizioni)
        Public negato As Boolean ' se True, il risultato della valutazione del nodo è INVERTITO! (non vale per nodo principale di regola)

        ''' <summary>
        ''' Nodes start active. Nodes rebuilt by deserialization get their stored attivo value
        ''' instead.
        ''' </summary>
        Public Sub New()
            attivo = True
        End Sub

        ''' <summary>
        ''' Deep-copies this node and its whole subtree, then renews the id of this node, every
        ''' descendant node and every contained condition.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Dim mstream As New MemoryStream()
            Dim mbformatter As New BinaryFormatter()
            mbformatter.Serialize(mstream, Me)
            mstream.Seek(0, System.IO.SeekOrigin.Begin)
            Dim clonato As clNodoCondizioni = CType(mbformatter.Deserialize(mstream), clNodoCondizioni)
            ' Node ids and condition ids are renewed independently of each other, so the order of
            ' these two calls does not matter.
            clonato.setNuoviIdNodiCondizioni()
            clonato.setNuoviIdCondizioni()
            Return clonato
        End Function

        ''' <summary>
        ''' Gives this node and, recursively, every descendant node a new id; conditions keep
        ''' theirs.
        ''' </summary>
        Public Sub setNuoviIdNodiCondizioni()
            Me.id = staccaID()
            'imposto nuovi id a tutti i nodi condizione contenuti ricorsivamente in questo nodo e nei nodi figli
            For Each n As clNodoCondizioni In nodi
                n.setNuoviIdNodiCondizioni()
            Next
        End Sub

        ''' <summary>
        ''' Recursion covers this node's conditions and every condition in every descendant node, at
        ''' any depth.
        ''' </summary>
        Public Sub setNuoviIdCondizioni()
            'imposto nuovi id a tutte le condizioni contenute ricorsivamente in questo nodo
            For Each c As clCondizione In condizioni
                c.id = staccaID()
            Next
            For Each n As clNodoCondizioni In nodi
                'richiamo la procedura per tutti i nodi figli
                n.setNuoviIdCondizioni()
            Next
        End Sub

        ''' <summary>
        ''' When soloprimolivello is True, each counted child node adds exactly 1 whatever it
        ''' contains. Otherwise, each child adds its own recursive condition count and the node
        ''' itself adds nothing. When soloattive is True, an inactive child is skipped with its
        ''' whole subtree. Example: 2 conditions (1 inactive) plus one active child holding 3 active
        ''' conditions give 2 for (True, True), 4 for (True, False) and 5 for (False, False).
        ''' </summary>
        Public Function contaCondizioniNodo(soloattive As Boolean, soloprimolivello As Boolean) As Integer
            Try
                Dim Count As Integer = 0
                For Each c As clCondizione In condizioni
                    If c.attiva Or Not soloattive Then Count += 1
                Next
                For Each n As clNodoCondizioni In nodi
                    If n.attivo Or Not soloattive Then
                        If soloprimolivello = True Then Count += 1 Else Count += n.contaCondizioniNodo(soloattive, soloprimolivello)
                    End If
                Next
                Return Count
            Catch ex As Exception
                ' Any exception discards the partial count and reports 0.
                Return 0
            End Try
        End Function
    End Class

    <Serializable>
    Public Class clCondizione
        Implements ICloneable

        Public id As Long = staccaID()
        Public nome As String
        Public attiva As Boolean = True
        Public tipo As STRTG_tipoCondizione
        ''' <summary>
        ''' Holds a parameter object whose class depends on tipo. Because of cloning, that class
        ''' must be Serializable as well.
        ''' </summary>
        Public ParametriCond As Object 'classe PC_...  in dipendenza del tipo di condizione

        Public RISArrestaSeND As Boolean 'se TRUE ARRESTA la strategia SE NON DEFINITO

        Public nega As Boolean
        Public autorename As Boolean 'variabile da usare al momento per rendere unica la descrizione della condizione (vedi ad esempio se stesso mercato)
        Public AltroMercato As Boolean
        Public AltroMercatoTipo As STRTG_tipoMercato
        Public EXEC_AltroMercatoId As String

        ''' <summary>
        ''' Deep copy with a new id for the condition only. Its ParametriCond object is copied along
        ''' with it, so the clone does not share parameters with the original.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Dim mstream As New MemoryStream()
            Dim mbformatter As New BinaryFormatter()
            mbformatter.Serialize(mstream, Me)
            mstream.Seek(0, System.IO.SeekOrigin.Begin)
            Dim clonato As clCondizione = CType(mbformatter.Deserialize(mstream), clCondizione)
            clonato.id = staccaID()
            Return clonato
        End Function

    End Class

    <Serializable>
    Public Class clAzione
        Implements ICloneable

        Public id As Long = staccaID()
        Public priorita As Integer
        Public nome As String
        Public attiva As Boolean = True
        Public nolog As Boolean
        Public tipo As STRTG_tipoAzione
        Public ParametriAz As Object    'classe PA_...  in dipendenza del tipo di Azione
        Public AltroMercato As Boolean
        Public AltroMercatoTipo As STRTG_tipoMercato 'non definito se AltroMercato=False - se AltroMercato=True0 Is Nothing se diverso da mercato della regola
        Public TuttiMercatiMonitor As Boolean
        Public EXEC_AltroMercatoId As String
        Public autorename As Boolean = True

        ''' <summary>
        ''' Same round trip as for conditions: the clone gets a new id and its own copy of
        ''' ParametriAz.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Dim mstream As New MemoryStream()
            Dim mbformatter As New BinaryFormatter()
            mbformatter.Serialize(mstream, Me)
            mstream.Seek(0, System.IO.SeekOrigin.Begin)
            Dim clonato As clAzione = CType(mbformatter.Deserialize(mstream), clAzione)
            clonato.id = staccaID()
            Return clonato
        End Function

    End Class

    ''' <summary>
    ''' Plain data holder with no behaviour. It is marked Serializable so it can travel inside a
    ''' cloned condition.
    ''' </summary>
    <Serializable>
    Public Class clPC_StoredVaue
        Public MemSuStrategia As Boolean
        Public MemSuApplicazione As Boolean
        Public valoredelmercato As Boolean
        Public tipovalore As STRTG_TipoStoredValue
        Public nome As String
        Public operatore As STRTG_tipoOperatoreConfronto
        Public operatoretesto As STRTG_tipoOperatoreConfrontoTesto
        Public valorerifint As Integer
        Public valorerifdec As Decimal
        Public valoreriftxt As String
        Public valorerifodd As Decimal
        Public valorerifdatetime As Date
        Public tiporifdata As Integer
        Public piuomenodata As Integer
        Public deltat As TimeSpan
        Public sceltaSelezione As STRTG_tipoSelezione
        Public SelezioneManuale As Integer
        Public valorepos As Integer
        Public nomecontiene As String
        Public invertipos As Boolean
        Public NomeVMIdSel As String 'nome della variabile-selezione VMSel da usare per la condizione (durante l'esecuzione sarà = al SelIdId globale!)
    End Class

    <Serializable>
    Public Class clPC_RaceStatus
        Public marketracestatus As RaceStatus
    End Class

    <Serializable>
    Public Class clPC_RaceTimer
        Public tipo As Integer
        Public ValoreRif As Integer ' in Minuti
        Public operatore As STRTG_tipoOperatoreConfronto
    End Class

    <Serializable>
    Public Class clPC_PosSelOrd
        Public tipoOrd As STRTG_tipoSelezione
        Public ValoreRif As Integer
        Public operatore As STRTG_tipoOperatoreConfronto
        Public inverti As Boolean
        ''' <summary>
        ''' Each instance creates its own STRTG_ParametriSelezione, and cloning copies it, so two
        ''' conditions never share selection parameters.
        ''' </summary>
        Public ParametriSel As New STRTG_ParametriSelezione
        Public NomeVMIdSel As String 'nome della variabile-selezione VMSel da usare per la condizione (durante l'esecuzione sarà = al SelIdId globale!)
    End Class

End Module
