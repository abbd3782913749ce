Option Infer On
Option Explicit On
Imports System.Math
Public Module modLadder
    Public GLOB_QuotaDaRigaCLASSIC(349) As Decimal
    Public GLOB_QuotaDaRigaFINEST(99899) As Decimal
    ''' <summary>
    ''' Indexed by price×100. Prices off the ladder read 0, which is also the row of 1000.
    ''' </summary>
    Public GLOB_RigaDaQuotax100(100000) As Long
    Public GLOB_RigaDaQuotax100FINEST(100000) As Long
    Function getQuotaRiga(riga As Long, classicLadder As Boolean) As Decimal
        Try
            If riga > -1 Then
                If classicLadder Then
                    ' A row past the array end throws, which the Catch turns into 0.
                    getQuotaRiga = GLOB_QuotaDaRigaCLASSIC(riga)

                Else
                    getQuotaRiga = GLOB_QuotaDaRigaFINEST(riga)

                End If

            Else
                getQuotaRiga = 0
            End If
        Catch ex As Exception
            getQuotaRiga = 0
        End Try
    End Function

    Function getRigaQuota(quota As Decimal, classicLadder As Boolean) As Long
        Try
            If classicLadder Then
                ' The Decimal price×100 is converted to a Long index. A price above 1000 or below
                ' 0 throws and returns -1, while an off-ladder price in range returns 0.
                getRigaQuota = GLOB_RigaDaQuotax100(quota * 100)
            Else
                getRigaQuota = GLOB_RigaDaQuotax100FINEST(quota * 100)

            End If

        Catch ex As Exception
            getRigaQuota = -1
        End Try
    End Function

    Function getQuotaConOffset(ByVal quotadipartenza As Decimal, ByVal offsetTicks As Integer, ByVal nrigamax As Long) As Decimal
        Try

            Dim riga As Integer
            ' The ladder is classic only when nrigamax is 349; any other value uses the finest
            ' ladder.
            riga = getRigaQuota(Round(quotadipartenza, 2), nrigamax = 349)
            ' Positive offsets subtract rows and so raise the price. Example on the classic
            ' ladder: 2.00 is row 250, so offset 1 gives row 249 (2.02) and offset -1 gives row
            ' 251 (1.99).
            If riga - offsetTicks <= nrigamax And riga - offsetTicks >= 0 Then
                If nrigamax = 349 Then
                    getQuotaConOffset = GLOB_QuotaDaRigaCLASSIC(riga - offsetTicks)
                Else
                    getQuotaConOffset = GLOB_QuotaDaRigaFINEST(riga - offsetTicks)

                End If

            Else
                getQuotaConOffset = 0
            End If
        Catch ex As Exception
            getQuotaConOffset = 0
        End Try
    End Function

    Function eQuotaValida(testo As String, ladderclassica As Boolean) As Boolean
        Try


            Dim mynumero As Decimal = ValoreDecDaTXT(testo)
            If mynumero = 0 Then
                eQuotaValida = False
                Exit Function
            ElseIf Round(mynumero, 2) <> mynumero Then
                eQuotaValida = False
                Exit Function

            End If
            If ladderclassica Then
                ' The = 1000 test is needed because 1000 sits at row 0 and would fail the > 0
                ' check. Example: 2.03 is invalid on the classic ladder but valid on the finest.
                eQuotaValida = GLOB_RigaDaQuotax100(mynumero * 100) > 0 Or mynumero = 1000
            Else
                eQuotaValida = GLOB_RigaDaQuotax100FINEST(mynumero * 100) > 0 Or mynumero = 1000
            End If

            Exit Function
        Catch ex As Exception
        End Try

        eQuotaValida = False


    End Function
    Function QuotaValidaPiuVicina(ByVal quotain As Decimal, ladderclassica As Boolean) As Decimal
        Try

            ' Values outside the ladder are clamped to its ends, 1.01 and 1000.
            If quotain >= 1000 Then
                QuotaValidaPiuVicina = 1000
                Exit Function
            ElseIf quotain <= 1.01 Then
                QuotaValidaPiuVicina = 1.01
                Exit Function
            End If
            Dim ic As Integer
            If ladderclassica Then
                For ic = 1 To 349  ' NUMERO DI ARRAY QUOTE
                    Dim spreadinf As Decimal = GLOB_QuotaDaRigaCLASSIC(ic - 1)
                    Dim spreadsup As Decimal = GLOB_QuotaDaRigaCLASSIC(ic)
                    ' Adjacent rows are compared: ic-1 holds the higher price and ic the lower. A
                    ' tie goes to the lower price, so 2.03 between 2.02 and 2.04 gives 2.02, and a
                    ' price already on the ladder returns itself.
                    If quotain > spreadsup And quotain <= spreadinf Then
                        If quotain - spreadsup > spreadinf - quotain Then
                            QuotaValidaPiuVicina = spreadinf
                        Else
                            QuotaValidaPiuVicina = spreadsup
                        End If

                        Exit Function
                    End If

                Next

            Else
                ' The finest ladder has every 0.01 step, so rounding to two decimals (default
                ' to-even rounding) suffices.
                QuotaValidaPiuVicina = Round(quotain, 2)
            End If


            Exit Function
        Catch ex As Exception
        End Try

        QuotaValidaPiuVicina = 0


    End Function

    Sub CreaMappeRighePrezzo()
        listaQuoteValideClassicLadder = New List(Of Decimal)
        Dim quotacorrente As Decimal = 1000

        Dim ic As Integer
        For ic = 0 To 349

            listaQuoteValideClassicLadder.Add(quotacorrente)

            GLOB_QuotaDaRigaCLASSIC(ic) = quotacorrente

            ' Without the per-step rounding below, an accumulated drift could index the wrong
            ' slot.
            GLOB_RigaDaQuotax100(quotacorrente * 100) = ic


            ' The steps shrink as the price falls: 10 above 100, down to 0.01 at 2 and below.
            ' After 349 steps, row 349 is exactly 1.01.
            If quotacorrente > 100 Then
                quotacorrente -= 10
            ElseIf quotacorrente > 50 Then
                quotacorrente -= 5
            ElseIf quotacorrente > 30 Then
                quotacorrente -= 2
            ElseIf quotacorrente > 20 Then
                quotacorrente -= 1
            ElseIf quotacorrente > 10 Then
                quotacorrente -= 0.5
            ElseIf quotacorrente > 6 Then
                quotacorrente -= 0.2
            ElseIf quotacorrente > 4 Then
                quotacorrente -= 0.1
            ElseIf quotacorrente > 3 Then
                quotacorrente -= 0.05
            ElseIf quotacorrente > 2 Then
                quotacorrente -= 0.02
            Else
                quotacorrente -= 0.01
            End If
            quotacorrente = Math.Round(quotacorrente, 2)


        Next

        quotacorrente = 1000

        ' 99900 rows in 0.01 steps take 1000 down to 1.01 at row 99899.
        For ic = 0 To 99899

            GLOB_QuotaDaRigaFINEST(ic) = quotacorrente

            GLOB_RigaDaQuotax100FINEST(quotacorrente * 100) = ic

            quotacorrente -= 0.01
            quotacorrente = Math.Round(quotacorrente, 2)
        Next

    End Sub
End Module
