Option Explicit On

Imports SyriRen.modMain.modoFinMercato
Imports Betfair.ESAClient.Auth
Imports Betfair.ESAClient.Protocol
Imports System.Text
Imports Betfair.ESAClient
Imports Betfair.ESASwagger.Client.Api
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Web
Imports System.Windows.Forms
Imports Newtonsoft.Json
Imports System.Net.Mail
Imports System.ComponentModel
Imports SyriRen.modStrategie
Imports System.Xml.Serialization
Imports Newtonsoft.Json.Linq

Partial Public Module modStrategie

    ''' <summary>
    ''' Plain holder of the ids of a market, its event and its sport, plus a page title and a
    ''' trading mode; it has no behaviour of its own.
    ''' </summary>
    Public Class cl_prenotazFinestra

        Public idmercato As String
        Public idevento As String
        Public idsport As String
        Public titolopagina As String
        Public modotrading As modoFinMercato

    End Class


    ''' <summary>
    ''' One log entry: a timestamp, a text and the name of the rule it belongs to.
    ''' </summary>
    Public Class cl_ElementoLogStrat
        Public data As DateTime
        Public decrizione As String
        Public nomeregola As String
    End Class

    <Serializable>
    Partial Public Class clStrategia
        Implements ICloneable

        'progetto
        Public id As String
        Public nome As String
        Public descrizione As String


        'sistema

        Public versione As String
        Public dataCreazione As DateTime
        Public dataLastSave As DateTime

        'esecutore
        Public ESEC_ListaMercati As List(Of String)
        ''' <summary>
        ''' Pairs with ESEC_StartSelectionHandicap below, so a selection is identified by both the
        ''' id and the handicap.
        ''' </summary>
        Public ESEC_StartSelectionId As Long
        Public ESEC_StartSelectionHandicap As Decimal
        Public ESEC_dicSelIDS As Dictionary(Of String, List(Of Integer))   'dictionary che associa ogni nome ad una lista di idsel da evitare sullo stesso mercato per stabilire idsel: il nome  = tag prodotto dalla funzione FUN("..")

        Public DisapplicaSeChiuso As Boolean
        Public DeltaTDisapplica As TimeSpan

        'vincoli inserimento strategia

        Public VincolaMercati As List(Of String)
        Public VincolaNazioni As List(Of String)

        'valori predefiniti ed elenco selezioni
        Public ValoriPredefiniti As List(Of clValorePredefinito)

        'valori memorizzati stato mercato
        <Obsolete("Deprecato, usare la corrispondente lista in esecutore")>
        Public ValoriMemorizzati As List(Of clBT_StoredValue)

        'file connesso alla strategia 
        Public firmato As Boolean
        Public autoreNome As String
        Public autoreCognome As String
        Public autoreEmail As String
        ''' <summary>
        ''' The constructor sets both limits to 100000; files read back keep whatever value they
        ''' were saved with.
        ''' </summary>
        Public NmaxScommRunner As Long
        Public NmaxScommMercato As Long
        Public NascondiDaMenuApplicazione As Boolean
        <Obsolete("Deprecato, usare indexSelezioniManualiL e indexSelezioniManualiH")>
        Public indexSelezioniManuali(5) As Integer

        ''' <summary>
        ''' Each array has six slots, indexes 0 to 5. LeggiStrategiaDaFile recreates them when a
        ''' loaded file leaves them as Nothing.
        ''' </summary>
        Public indexSelezioniManualiL(5) As Long
        Public indexSelezioniManualiH(5) As Decimal

        Public DisapplicaAllArresto As Boolean

        'campi non salvati su file
        Public FileName As String

        Public kCurOw As String
        Public kOriOw As String
        Public kpw As String
        ''' <summary>
        ''' InitKey fills this with a 15-character random string.
        ''' </summary>
        Public k As String
        Public kFDH As Integer
        Public kTargetUserID As String

        ''' <summary>
        ''' A new strategy gets a fresh id from staccaID, the localized default name and the running
        ''' application's version. Its lists start empty rather than Nothing, so callers can add to
        ''' them straight away.
        ''' </summary>
        Sub New()
            'crea un nuovo clStrategia
            id = modMain.staccaID
            regole = New List(Of clRegola)
            nome = My.Resources.RisorseBT.Strategia
            descrizione = ""
            versione = My.Application.Info.Version.ToString
            ESEC_ListaMercati = New List(Of String)
            ESEC_dicSelIDS = New Dictionary(Of String, List(Of Integer))
            VincolaMercati = New List(Of String)
            VincolaNazioni = New List(Of String)
            ValoriPredefiniti = New List(Of clValorePredefinito)
            dataCreazione = Now
            NmaxScommRunner = 100000
            NmaxScommMercato = 100000
            ' Stays empty until LeggiStrategiaDaFile sets it to the path the strategy was read
            ' from.
            FileName = ""
        End Sub

        ''' <summary>
        ''' Makes a deep copy through a BinaryFormatter round trip. Unlike clRegola.Clone, it keeps
        ''' every id of the source, so the copy's rules, conditions and actions share ids with the
        ''' original. Any serialization failure, such as a non-serializable object in a parameter
        ''' field, returns Nothing.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            'clona la classe
            Try


                Dim m As New System.IO.MemoryStream()
                Dim b As New BinaryFormatter()

                b.Serialize(m, Me)
                ' Serialize leaves the stream at its end, so it must be rewound before Deserialize
                ' can read it.
                m.Seek(0, IO.SeekOrigin.Begin)

                Return CType(b.Deserialize(m), clStrategia)


            Catch ex As Exception
                Return Nothing
            End Try

        End Function

        ''' <summary>
        ''' Adds up the conditions of every rule at all nesting levels. The rule's own attiva flag
        ''' is not checked, so soloattive only filters conditions and nodes. If anything throws, for
        ''' example when regole is Nothing, the result is 0.
        ''' </summary>
        Public Function ContaCondizioni(soloattive As Boolean) As Integer
            'conta il numero di condizioni totali nella strategia
            Try
                Dim tot As Integer = 0
                For Each r In regole

                    ' Passing False for soloprimolivello makes conditions inside child nodes count
                    ' individually instead of counting one per child node.
                    tot += r.nodoCondizioniRegola.contaCondizioniNodo(soloattive, False)

                Next

                Return tot

            Catch ex As Exception
                Return 0
            End Try
        End Function
        ''' <summary>
        ''' Sums clRegola.ContaAzioni over all rules. There is no Try here, so an exception from a
        ''' rule reaches the caller.
        ''' </summary>
        Public Function ContaAzioni(soloattive As Boolean, condizionitrue As Boolean) As Integer
            Dim tot As Integer = 0
            For Each r In regole
                tot += r.ContaAzioni(soloattive, condizionitrue)
            Next
            Return tot
        End Function

        ''' <summary>
        ''' Returns the deepest nesting of condition nodes, where a rule's root node counts as 1.
        ''' For example, a root with a child that has its own child gives 3. With no rules, or with
        ''' rules that have no child nodes, the result is 1.
        ''' </summary>
        Public Function getProfonditaCond() As Integer
            Dim pcorr As Integer = 0
            Dim pmax As Integer = 1

            For Each r In regole

                ' Reset for each rule, while pmax carries the maximum across all rules.
                pcorr = 1
                ITERA_profcond(pcorr, pmax, r.nodoCondizioniRegola)

            Next

            Return pmax

        End Function
        ''' <summary>
        ''' p is passed ByRef and is incremented before each child and decremented after it. This
        ''' keeps it equal to the current depth on return, so siblings start from the same level.
        ''' </summary>
        Private Sub ITERA_profcond(ByRef p As Integer, ByRef pmax As Integer, nodocond As clNodoCondizioni)

            For Each c In nodocond.nodi
                p += 1

                If p > pmax Then pmax = p
                ITERA_profcond(p, pmax, c)
                p -= 1
            Next


        End Sub

        ''' <summary>
        ''' Empties the list for an existing name only. A name not yet in the dictionary is not
        ''' added.
        ''' </summary>
        Public Sub ResetDicIDSel(nome As String)

            If Me.ESEC_dicSelIDS.ContainsKey(nome) Then
                Me.ESEC_dicSelIDS(nome) = New List(Of Integer)
            End If

        End Sub

    End Class

    ''' <summary>
    ''' Returns Nothing when the file does not exist. If an exception occurs, the function also ends
    ''' without a Return and yields Nothing. The caller receives a strategy with FileName set to the
    ''' path it was read from.
    ''' </summary>
    Public Function LeggiStrategiaDaFile(ByVal nomefile As String) As clStrategia
        'legge una strategia da file
        Try

            Dim binary As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            ' Deserialization goes through the binder assigned here rather than the formatter's
            ' default type resolution.
            binary.Binder = New BinderTipiConsentiti

            If System.IO.File.Exists(nomefile) = True Then

                ' Il file va chiuso prima del salvataggio che assegna l'ID, più sotto.
                Dim str As clStrategia
                Using sysfile As New System.IO.FileStream(nomefile, IO.FileMode.Open, IO.FileAccess.Read)
                    str = CType(binary.Deserialize(sysfile), clStrategia)
                End Using

                ' Files saved without these arrays deserialize them as Nothing. They are rebuilt
                ' with six slots so the index lookups elsewhere find an array.
                If str.indexSelezioniManualiL Is Nothing Then str.indexSelezioniManualiL = New Long(5) {}
                If str.indexSelezioniManualiH Is Nothing Then str.indexSelezioniManualiH = New Decimal(5) {}

                'aggiunta gestione per file creati con versioni <= 2_4_2018 prima di aver aggiunto l'elemento "azioneCondTrue"
                For Each r In str.regole
                    ' Each rule's false-branch action list gets the same treatment, so counting or
                    ' iterating it never meets Nothing.
                    If r.azioniCondFalse Is Nothing Then r.azioniCondFalse = New List(Of clAzione)
                Next


                'assegna il nome del file
                str.FileName = nomefile

                'aggiunta ID
                If str.id Is Nothing Then str.id = modMain.staccaID() : SalvaStrategiaSuFile(str.FileName, str)


                Return str

            Else
                Return Nothing
            End If

        Catch ex As Exception
            ' Reached on any exception; nothing is returned from here, so the caller gets Nothing.
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Function

    ''' <summary>
    ''' par is late-bound, so its members are resolved at run time. A parameter object missing any
    ''' of them throws and yields an empty string. The text is the stake part, a bracketed
    ''' stake-type label, and one optional suffix.
    ''' </summary>
    Private Function getDescrizioneParametriStake(par As Object, ByRef strategia As clStrategia, lato As STRTG_tipoLato) As String
        Dim descr As String = ""

        Try

            ' Converted once here for the comparisons below.
            Dim ts As STRTG_tipoStake = CType(par.tipostake, STRTG_tipoStake)

            'descrizione stake
            If ts = STRTG_tipoStake.formula Or ts = STRTG_tipoStake.formulaQM Then

                descr &= par.formulaStake & " [" & GetEnumDescriptionLoc(ts) & "]"

            ElseIf ts = STRTG_tipoStake.valoreMem Then

                ' For a stored value, the text is the value's name and its location, followed by
                ' the type label.
                descr &= par.svStakeNome & ", " & GetEnumDescriptionLoc(CType(par.svStakeDove, [Enum])) & " [" & GetEnumDescriptionLoc(ts) & "]"

            ElseIf par.tipostake <> STRTG_tipoStake.valorepredefinito Then

                ' Percentage types show the number with two decimals and a "%" sign. Every other
                ' non-preset type is shown as currency, so a stake of 5 appears as 5 with two
                ' decimals and BTNUMBERFORMAT's currency symbol.
                If ts = STRTG_tipoStake.perccassa Or ts = STRTG_tipoStake.percsaldo Then
                    descr += CDec(par.stake).ToString("N2", BTNUMBERFORMAT) + "% [" + GetEnumDescriptionLoc(ts) + "]"
                Else
                    descr += CDec(par.stake).ToString("C2", BTNUMBERFORMAT) + " [" + GetEnumDescriptionLoc(ts) + "]"
                End If

            Else

                ' Shows the preset's name and value. If no preset has this id, the lookup returns
                ' an empty string and only the bracketed label remains.
                descr += strategia.getVPNameAndValueFromId(CLng(par.idStakePredef)) + " [" + GetEnumDescriptionLoc(ts) + "]"

            End If


            'aggiunta profitto su responsabilità
            If par.profittoresponsabilita Then
                ' Only the first true flag of the chain adds a suffix. This one reads Profit on
                ' the Punta side and Liability on the other side.
                If lato = STRTG_tipoLato.Punta Then
                    descr += " (" + My.Resources.RisorseBT.Profitto + ")" + vbCrLf
                Else
                    descr += " (" + My.Resources.RisorseBT.Responsabilità + ")" + vbCrLf
                End If
            ElseIf par.profitto1tick Then

                descr += " (" + My.Resources.RisorseBT.Profitto1tick + ")" + vbCrLf

            ElseIf par.payoutstake Then

                descr += " (" + My.Resources.RisorseBT.Payout_Stake + ")" + vbCrLf

            ElseIf par.percsaldo Then

                ' Unlike the other branches, this suffix is not followed by a line break.
                descr += " (" + My.Resources.RisorseBT.LiabilityPerc_Stake + ")"

            Else

                descr += vbCrLf

            End If

            Return descr

        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return ""
        End Try


    End Function

    ''' <summary>
    ''' Builds the odds part of a description. A fixed quota shows only its number. The
    ''' reference-based types listed below show their label, then any formula or stored-value name,
    ''' then the delta and the exclude-my-bets flag. A RifScommessaPrec quota also lists which match
    ''' states are included.
    ''' </summary>
    Private Function getDescrizioneParametriQuota(parquota As STRTG_ParametriQuota) As String

        Try



            Dim descr As String = ""

            If parquota.tipoquota = STRTG_tipoQuotaScommessa.QuotaFissa Then

                ' The "#.##" format drops trailing zeros, so 2.50 shows one decimal digit and 3
                ' shows none.
                descr += My.Resources.RisorseBT.Quota + ": " + parquota.quota.ToString("#.##", BTNUMBERFORMAT) + " [" + GetEnumDescriptionLoc(parquota.tipoquota) + "]" + vbCrLf

            ElseIf parquota.tipoquota = STRTG_tipoQuotaScommessa.MigliorePunta Or parquota.tipoquota = STRTG_tipoQuotaScommessa.MiglioreBanca Or parquota.tipoquota = STRTG_tipoQuotaScommessa.UQS Or parquota.tipoquota = STRTG_tipoQuotaScommessa.QuotaMinScambiata Or parquota.tipoquota = STRTG_tipoQuotaScommessa.QuotaMaxScambiata Or parquota.tipoquota = STRTG_tipoQuotaScommessa.QuotaPiuScambiata Or parquota.tipoquota = STRTG_tipoQuotaScommessa.RifScommessaPrec Or parquota.tipoquota = STRTG_tipoQuotaScommessa.QuotaMediaScPunta Or parquota.tipoquota = STRTG_tipoQuotaScommessa.QuotaMediaScBanca Or parquota.tipoquota = STRTG_tipoQuotaScommessa.Formula Or parquota.tipoquota = STRTG_tipoQuotaScommessa.FormulaQM Or parquota.tipoquota = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then

                descr += My.Resources.RisorseBT.Quota + ": " + GetEnumDescriptionLoc(parquota.tipoquota)

                If parquota.tipoquota = STRTG_tipoQuotaScommessa.Formula Or parquota.tipoquota = STRTG_tipoQuotaScommessa.FormulaQM Then
                    descr += "[" + parquota.formulaquota + "]"
                ElseIf parquota.tipoquota = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                    descr += "[" + parquota.svNome + ", " + GetEnumDescriptionLoc(parquota.svDove) + "]"
                End If



                'delta quota
                If parquota.deltaTipo = STRTG_tipoDeltaQuota.ticks Then

                    ' Uses >= 0, so a tick delta of 0 is described as plus. The decimal deltas
                    ' below use > 0, so a delta of 0 there is described as minus. For example,
                    ' deltaticks -3 produces the minus word followed by "3 ticks".
                    If parquota.deltaticks >= 0 Then
                        descr += " " + My.Resources.RisorseBT.più + " "
                    Else
                        descr += " " + My.Resources.RisorseBT.meno + " "
                    End If
                    descr += Math.Abs(parquota.deltaticks).ToString + " ticks" + vbCrLf

                ElseIf parquota.deltaTipo = STRTG_tipoDeltaQuota.quota Then
                    If parquota.deltaDec > 0 Then
                        descr += " " + My.Resources.RisorseBT.più + " "
                    Else
                        descr += " " + My.Resources.RisorseBT.meno + " "
                    End If
                    descr += Math.Abs(parquota.deltaDec).ToString + vbCrLf

                ElseIf parquota.deltaTipo = STRTG_tipoDeltaQuota.perc_quota Then
                    If parquota.deltaDec > 0 Then
                        descr += " " + My.Resources.RisorseBT.più + " "
                    Else
                        descr += " " + My.Resources.RisorseBT.meno + " "
                    End If
                    descr += Math.Abs(parquota.deltaDec).ToString + "% " + My.Resources.RisorseBT.su_quota + vbCrLf

                ElseIf parquota.deltaTipo = STRTG_tipoDeltaQuota.perc_quota_meno_uno Then
                    If parquota.deltaDec > 0 Then
                        descr += " " + My.Resources.RisorseBT.più + " "
                    Else
                        descr += " " + My.Resources.RisorseBT.meno + " "
                    End If
                    descr += Math.Abs(parquota.deltaDec).ToString + "% " + My.Resources.RisorseBT.su_quota_meno_1 + vbCrLf

                End If

                ' IIf evaluates both resource strings before choosing one, which is harmless here
                ' since both are plain lookups.
                descr &= My.Resources.RisorseBT.STRTG_Escludi_Mie_Scomm & " " & IIf(parquota.escludimiescommesse, My.Resources.RisorseBT.SI, My.Resources.RisorseBT.NO) & vbCrLf

            End If

            'parametri aggiuntivi per la scelta di ABBINAMENTO schedasul_quota
            If parquota.tipoquota = STRTG_tipoQuotaScommessa.RifScommessaPrec Then

                ' Describes which earlier bet is referenced and its side, then lists one line per
                ' match state that is enabled. No line is added when all three flags are False.
                descr += My.Resources.RisorseBT.STRTG_AZ_PIAZZA_Prec & vbCrLf & " " & GetEnumDescriptionLoc(parquota.tiporifprec) & vbCrLf & " " & My.Resources.RisorseBT.Lato & ": " & GetEnumDescriptionLoc(parquota.tiporifprecPB) & vbCrLf
                descr += " " & My.Resources.RisorseBT.Stato_Abbinamento & vbCrLf

                If parquota.RifPrecTotAbb Then descr += "  " & My.Resources.RisorseBT.SC_Abbinate_totalmente & vbCrLf
                If parquota.RifPrecParzAbb Then descr += "  " & My.Resources.RisorseBT.SC_Abbinate_Parzialmente & vbCrLf
                If parquota.RifPrecNonAbb Then descr += "  " & My.Resources.RisorseBT.SC_Non_Abbinate & vbCrLf

            End If

            Return descr
        Catch ex As Exception
            Return ""
        End Try

    End Function


    ''' <summary>
    ''' cop is late-bound, so its members are resolved at run time. On an exception the function
    ''' ends without a Return and yields Nothing.
    ''' </summary>
    Private Function getDescrizioneTipoSelezione(cop As Object) As String
        'restituisce la descrizione del tipo di selezione scelto in clRegola.strutturaCopertura

        Try

            ' Both name-matching modes show the same quoted text, so the description does not tell
            ' them apart.
            If cop.sceltaSelezione = STRTG_tipoSelezione.NomeContiene Or cop.sceltaSelezione = STRTG_tipoSelezione.NomeEsatto Then

                Return " " & Chr(34) & cop.nomecontiene & Chr(34) & vbCrLf

            ElseIf cop.sceltaSelezione = STRTG_tipoSelezione.SceltaManuale Then

                ' The stored index is zero-based and is shown one-based: SelezioneManuale 0
                ' appears as "(sel. 1)".
                Return " (sel. " + (cop.SelezioneManuale + 1).ToString + ")" + vbCrLf

            ElseIf cop.sceltaselezione = STRTG_tipoSelezione.SelezioneApplStratPredef Then

                Return " " + My.Resources.RisorseBT.ENUM_STRTG_tipoSelezione_12 + vbCrLf

            ElseIf cop.sceltaselezione = STRTG_tipoSelezione.Qualsiasi_VM Then

                Return " (" & My.Resources.RisorseBT.Lista_Sel_Da_Condizione & ": " & cop.NomeVMIdSel & ")" & vbCrLf

            ElseIf cop.sceltaselezione = STRTG_tipoSelezione.DaUltimaGiocata Then

                Return " " + My.Resources.RisorseBT.ENUM_STRTG_tipoSelezione_13 + vbCrLf

            Else

                ' Every selection mode not handled above falls here and is described by its
                ' position, with the inverted-order note when invertipos is set.
                Return " (pos. " + cop.valorepos.ToString & IIf(cop.invertipos, " - " + My.Resources.RisorseBT.Ordine_Invertito + ")", ")") & vbCrLf

            End If

        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Function

    ''' <summary>
    ''' The value must be a declared member of its enum, since the field is looked up by the value's
    ''' name. Without a Description attribute, the member's name is returned.
    ''' </summary>
    Public Function GetEnumDescription(ByVal EnumConstant As [Enum]) As String
        'restituisce la descrizione di un enumeratore 

        Dim attr() As DescriptionAttribute = DirectCast(EnumConstant.GetType().GetField(EnumConstant.ToString()).GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())

        Return If(attr.Length > 0, attr(0).Description, EnumConstant.ToString())
    End Function

    Public Function GetEnumDescriptionLoc(ByVal EnumConstant As [Enum]) As String
        'restituisce la descrizione localizzata di un enumeratore 

        Dim attr() As DescriptionAttribute = DirectCast(EnumConstant.GetType().GetField(EnumConstant.ToString()).GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())

        ' The attribute text is used as a resource key, not shown directly. A key missing from
        ' RisorseBT makes ResourceManager.GetString return Nothing.
        Return If(attr.Length > 0, My.Resources.RisorseBT.ResourceManager.GetString(attr(0).Description), EnumConstant.ToString())

    End Function

End Module
