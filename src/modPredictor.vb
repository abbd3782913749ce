Public Module modPredictor


    'PREDCITOR GOAL 
    Public Const NMAXGOLPOISSON = 10 'definisce l'entità massima che si può passare ai fattoriali ed alle formule di poisson
    ''' <summary>
    ''' Eleven entries, indices 0 to 10. Until PrecalcolaFattoriale runs, every entry is 0.
    ''' </summary>
    Public Precalc_Fattoriale(NMAXGOLPOISSON) As Long

    ''' <summary>
    ''' Declared without New, so it is Nothing until assigned.
    ''' </summary>
    Public idMercatiLambdaNotificati As List(Of String) 'contiene l'elenco dei mercati per i quali sono state già inviate le email che segnalano che il lambda è cambiato

    Public Function ProbNGTRIM(lambdamod As Decimal, ng As Integer) As Double
        '----------------------------------
        'Calcola Poisson per manipolare le probabilità Nogoal
        'data la quantità di gol attesi nel mercato trimmed
        ' riceve in ingresso l'aspettativa del mercato trimmed ed un numero intero di probabilità richieste, con 0 ci si riferisce al trimmed, con uno al trimmed meno 1 gol....
        'ritorna la probabilità richiesta
        '----------------------------------
        Try
            ' Poisson e^-λ·λ^ng/ng!. With λ 1.5 and ng 2: 0.2231·2.25/2 ≈ 0.251. An ng outside
            ' 0..10 is caught and returns 0; a zero table entry gives Infinity instead of an
            ' exception.
            ProbNGTRIM = ((Math.Exp(1) ^ (-lambdamod)) * (lambdamod ^ ng)) / (Precalc_Fattoriale(ng))

        Catch ex As Exception
            ProbNGTRIM = 0
        End Try
    End Function
    Public Sub PrecalcolaFattoriale()
        '----------------------------------
        'popola i fattoriali da zero fino al numero massimo, ovviamente è eseguita durante l'inizializzazione 
        '----------------------------------
        For i = 0 To NMAXGOLPOISSON
            Precalc_Fattoriale(i) = Fattoriale(i)
        Next
    End Sub
    ''' <summary>
    ''' The result fits Long up to 20!; from 21 on the multiplication overflows. An input of zero or
    ''' below returns 1.
    ''' </summary>
    Public Function Fattoriale(numero As Integer) As Long
        '----------------------------------
        'calcola il fattoriale di un numero passato in ingresso
        '----------------------------------
        Dim K As Integer
        Fattoriale = 1
        For K = 1 To numero
            Fattoriale = Fattoriale * K
        Next
    End Function
    Private Function Combinazioni(N As Integer, K As Integer) As Double
        '----------------------------------
        'calcola il numero delle combinazioni fra N elementi con K di questi sottoinsiemi
        'se eseguita con il parametro di classe ritorna un risultato in decimale senza arrotondamento
        '----------------------------------
        Combinazioni = 1
        ' Dividing at each step keeps the running value a whole binomial; for C(5,2), 4/1=4, then
        ' 4·5/2=10. A K above N returns 0.
        For J As Double = 1 To K
            Combinazioni = Combinazioni * (N - (K - J))
            Combinazioni = Combinazioni / J
        Next J
    End Function
    Public Function BINOM_ESATT_X_IN_N(p As Decimal, x As Integer, n As Integer) As Decimal
        ' With p 0.5, x 2 and n 4: 6·0.25·0.25 = 0.375.
        Return Combinazioni(n, x) * (p ^ x) * ((1 - p) ^ (n - x))
    End Function
    Public Function BINOM_ALMENO_X_IN_N(p As Decimal, x As Integer, n As Integer) As Decimal
        BINOM_ALMENO_X_IN_N = 0
        ' An x above n returns 0; each term is converted to Decimal before it is added.
        For J = x To n
            BINOM_ALMENO_X_IN_N = BINOM_ALMENO_X_IN_N + BINOM_ESATT_X_IN_N(p, J, n)
        Next
    End Function

End Module
